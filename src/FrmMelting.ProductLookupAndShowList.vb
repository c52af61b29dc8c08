' Lets the user pick a sub-product for the current row of the entry grid MsfBarCode from the popup
' grid MsfSaProduct, and lists past melting issue bills in MsfShow. Double-clicking column 1, or
' clicking CboSASubName, builds a per-node table of net weights and then fills the popup with the
' active sub-products of the metal in CboMetal. Typing in CboSASubName moves the popup selection
' by prefix, and Enter copies the chosen row into MsfBarCode and passes the key on to
' MsfBarCode_KeyDown. RadioShow loads the bill list, and clicking, entering a cell or
' double-clicking in it calls FillDatas.
Imports System.Data.SqlClient
Partial Public Class FrmMelting
    Inherits System.Windows.Forms.Form

    Private Sub MsfBarCode_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfBarCode.MouseDoubleClick
        If MsfBarCode.Col = 1 Then
            Dim MSFVEN As C1.Win.C1FlexGrid.C1FlexGrid
            MSFVEN = MsfSaProduct
            Dim MyRow As Integer
            MyRow = 0
            MyRow = Val(MsfBarCode.Row)
            ' The header row 0 is treated as row 1, so the popup opens below the first data row;
            ' row 3 gives Top = 3*17 + 187 = 238.
            If MyRow = 0 Then MyRow = 1
            MSFVEN.Top = ((MyRow * 17) + (142 + 45))
            MSFVEN.Width = 550
            MSFVEN.Height = 225
            MSFVEN.Left = 650
            ' The position is reset on every double-click, but an already visible popup is not
            ' queried again.
            If MSFVEN.Visible = True Then Exit Sub
            MSFVEN.Visible = True
            Dim SSQL As String
            Dim ConSKOp = New SqlClient.SqlConnection
            ConSKOp.ConnectionString = MainStr
            ConSKOp.Open()
            SSQL = ""
            ' The table name carries Node_ID so each node has its own copy, and it is cleared
            ' first because SELECT INTO fails when the table already exists.
            SKCLEAR("SKOldSumCh" & Trim(Node_ID), BackCon)
                ' Net weight per SubCode: in meltingtrans receipts add and issues subtract, while
                ' in DPurchase rows with flag P add on issue. UNION ALL can give one SubCode two
                ' rows, which the Weight subquery below sums.
                SSQL = "select sum(case when RecIss='R' then Weight Else -Weight end) Weight,SubCode into SKOldSumCh" & Trim(Node_ID) & " from " & TRANDB & ".Dbo.meltingtrans D where isnull(de,'')<>'Y' "
                SSQL = SSQL & " group by Subcode "
                SSQL = SSQL & " union all select sum(case when RecIss='I' then Weight Else -Weight end) Weight,SubCode from " & TRANDB & ".Dbo.DPurchase D where isnull(de,'')<>'Y' and Flag='P' "
                SSQL = SSQL & " group by SubCode "

            If SKCREATE(SSQL, BackCon) = False Then
                ConSKOp.Dispose() : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Melting") : Exit Sub
            End If

            ' Column order is Sno, Item, Description, ProCode, Purity, Weight, SubCode,
            ' CategoryCode, MetalType, and the Enter handler reads them by these positions. Purity
            ' is found through Product, ProductGroup, StockGroup and StockType.
            SSQL = "Select 0 Sno,SubShName Item,SubProName Description,ProCode,(select top 1 Purity from StockType where StockTypeCode="
            SSQL = SSQL & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
            SSQL = SSQL & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
            SSQL = SSQL & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))) Purity,"
            SSQL = SSQL & "(Select sum(Weight) from " & BACKDB & ".Dbo.SKOldSumCh" & Trim(Node_ID) & " where Subcode=D.SubCode) Weight,SubCode,"
            SSQL = SSQL & "(Select Top 1 Category from " & MAINDB & ".Dbo.Product where Procode=D.Procode) CategoryCode,"
            SSQL = SSQL & "(Select Top 1 MetalType from " & MAINDB & ".Dbo.Product where Procode=D.Procode) MetalType "
            SSQL = SSQL & " From SubProduct D where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName)) "
            SSQL = SSQL & " order by Item"
            Dim CmdSKOp As New SqlClient.SqlDataAdapter(SSQL, ConSKOp)
            ' The metal name goes in as a parameter, not as text inside the query.
            CmdSKOp.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            Dim DSSKOp As New DataSet
            CmdSKOp.Fill(DSSKOp, "SKOldItems" & Node_ID)
            ConSKOp.Dispose()
            MSFVEN.DataSource = Nothing
            MSFVEN.DataSource = DSSKOp.Tables("SKOldItems" & Node_ID)
            ' ProCode and SubCode are hidden.
            MSFVEN.Cols(0).Width = 30
            MSFVEN.Cols(1).Width = 90
            MSFVEN.Cols(2).Width = 240
            MSFVEN.Cols(3).Visible = False
            MSFVEN.Cols(4).Width = 50
            MSFVEN.Cols(5).Width = 90
            MSFVEN.Cols(6).Visible = False
            MSFVEN.Refresh()

            Dim I As Integer
            I = 0
            ' The query returns 0 for every Sno, so the rows are numbered 1, 2, 3 here.
            For I = 1 To MSFVEN.Rows.Count - 1
                MSFVEN.Item(I, 0) = I
            Next I
            ' Focus moves to the combo so that typing searches the popup.
            CboSASubName.Focus()
            MSFVEN = Nothing
        End If
    End Sub

    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = 13 Then
            ' Enter copies Item to column 1, ProCode to 7, Purity to 5, Weight to 2, SubCode to 9,
            ' CategoryCode to 10 and MetalType to 11. A weight of 12.5 shows as 12.500, and an
            ' empty weight becomes 0.000 through Val.
            MsfBarCode.Item(MsfBarCode.Row, 1) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            MsfBarCode.Item(MsfBarCode.Row, 7) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
            MsfBarCode.Item(MsfBarCode.Row, 5) = Format(Val(MsfSaProduct.Item(MsfSaProduct.Row, 4) & ""), "0.00")
            MsfBarCode.Item(MsfBarCode.Row, 2) = Format(Val(MsfSaProduct.Item(MsfSaProduct.Row, 5) & ""), "0.000")
            MsfBarCode.Item(MsfBarCode.Row, 9) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 6) & "")
            MsfBarCode.Item(MsfBarCode.Row, 10) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 7) & "")
            MsfBarCode.Item(MsfBarCode.Row, 11) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 8) & "")

            ' The same Enter event is replayed so that MsfBarCode's own Enter handling runs after
            ' the row is filled.
            MsfBarCode_KeyDown(MsfBarCode, e)
            MsfBarCode.Focus()
            MsfSaProduct.Visible = False
        End If
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        ' This reuses the double-click handler, so it only opens the popup while MsfBarCode is on
        ' column 1.
        MsfBarCode_MouseDoubleClick(MsfBarCode, e)
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = 13 Then
            ' Enter accepts the highlighted popup row, and Down arrow (40) moves focus into the
            ' popup.
            If MsfSaProduct.Visible = True Then MsfSaProduct_KeyDown(MsfSaProduct, e)
        ElseIf e.KeyCode = 40 Then
            If MsfSaProduct.Visible = True Then MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible = True Then
            Dim I As Integer
            With MsfSaProduct
                I = 0
                For I = 1 To .Rows.Count - 1
                    On Error Resume Next
                    ' This is a case-insensitive prefix match on Item, so "ri" selects the first
                    ' item starting with RING, and only the first match is taken.
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(I, 1) & ""), 1, Len(CboSASubName.Text))) Then
                        .Row = I
                        .Col = 1
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub

    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        Dim MSFVEN As C1.Win.C1FlexGrid.C1FlexGrid
        MSFVEN = MsfShow
        ' The flag is false while the grid is rebound and true again once binding and layout are
        ' done.
        ViewShowTF = False
        MSFVEN.Visible = True
        Dim SSQL As String
        Dim ConSKOp = New SqlClient.SqlConnection
        ConSKOp.ConnectionString = TranStr
        ConSKOp.Open()
        SSQL = ""
        ' Gives one row per bill, summing Weight per Metal and bill keys, with the date as
        ' dd/mm/yyyy (style 103). Only undeleted melting issues are listed, newest first.
        SSQL = "Select RecIssNo BillNo,convert(varchar,RDate,103) Dates,BillNo BillNos,RDate,YearControl,Branch,RefNo,Metal,sum (Weight) Weight From Melting D "

        SSQL = SSQL & " where isnull(de,'')<>'Y' and  Entrypoint='MELTING' and RecIss='I' and Flag='MT' and BType='MT' "

        SSQL = SSQL & " Group By Metal,RecIssNo,BillNo,RDate,YearControl,Branch,RefNo order by RDate Desc, RecIssNo Desc"
        Dim CmdSKOp As New SqlClient.SqlDataAdapter(SSQL, ConSKOp)
        Dim DSSKOp As New DataSet
        CmdSKOp.Fill(DSSKOp, "SKMeltS" & Node_ID)
        ConSKOp.Dispose()

        MSFVEN.DataSource = Nothing
        MSFVEN.DataSource = DSSKOp.Tables("SKMeltS" & Node_ID)

        ' Only BillNo, Dates, Metal and Weight stay visible.
        MSFVEN.Cols(0).Width = 100
        MSFVEN.Cols(0).TextAlign = Global.C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        MSFVEN.Cols(1).Width = 100
        MSFVEN.Cols(2).Visible = False
        MSFVEN.Cols(3).Visible = False
        MSFVEN.Cols(4).Visible = False
        MSFVEN.Cols(5).Visible = False
        MSFVEN.Cols(6).Visible = False

        MSFVEN.Refresh()
        ViewShowTF = True
        MSFVEN.Focus()
        MSFVEN = Nothing

    End Sub

    Private Sub MsfShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.Click
        ' Click, EnterCell and DoubleClick all call FillDatas, so moving the selection reloads the
        ' data.
        FillDatas()
    End Sub

    Private Sub MsfShow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.DoubleClick
        FillDatas()
        MsfShow.Visible = False
        MsfBarCode.Focus()
    End Sub

    Private Sub MsfShow_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnterCell
        FillDatas()
    End Sub

    Private Sub MsfShow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfShow.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfShow.Visible = False
        ElseIf e.KeyCode = 13 Then
            ' Marking Enter as handled keeps the grid from acting on it before focus returns to
            ' MsfBarCode.
            e.Handled = True
            MsfShow.Visible = False
            MsfBarCode.Focus()
        End If
    End Sub
End Class
