' Lets the user pick a sub-product for the separating grid MsfSeperate from a popup grid
' MsfSaProduct, and browse earlier separating entries in MsfShow. Double-clicking column 1 of
' MsfSeperate rebuilds a per-Node_ID temp table of net weights, loads sub-products of the metal
' chosen in CboMetal into the popup and focuses CboSASubName. Typing there jumps the popup to the
' first item whose name starts with the typed text. Enter copies that row into MsfSeperate and
' passes the key on to MsfSeperate_KeyDown. RadioShow loads the entry list, and selecting a row
' loads that entry through FillDatas.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Object
Imports System.Text.RegularExpressions
Imports C1.Win.C1FlexGrid


Partial Public Class FrmSeperating
    Inherits System.Windows.Forms.Form

   
    ''' <summary>
    ''' Only column 1 opens the picker. The popup sits below the current row: row 3 gives Top = 3*17
    ''' + 177 = 228, and row 0 is treated as row 1.
    ''' </summary>
    Private Sub MsfSeperate_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSeperate.MouseDoubleClick
        If MsfSeperate.Col = 1 Then
            With MsfSaProduct
                Dim tCon As SqlConnection
                Dim dsOld As DataSet
                Dim StrOld As String
                Dim daOld As SqlDataAdapter
                Dim I As Integer
                Dim LastRow As Integer
                LastRow = 0
                LastRow = Val(MsfSeperate.Row)
                If LastRow = 0 Then LastRow = 1
                .Top = LastRow * 17 + 142 + 35
                .Width = 585
                .Height = 225
                .Left = 650

                ' The popup is moved before this check, so a repeat call while it is open only
                ' moves it and does not reload the data.
                If MsfSaProduct.Visible = True Then Exit Sub
                MsfSaProduct.Visible = True

                tCon = New SqlConnection
                tCon.ConnectionString = MainStr
                tCon.Open()
                StrOld = ""


                ' SELECT ... INTO fails if the table already exists, so the Node_ID-suffixed table
                ' is dropped first.
                SKCLEAR("SKOldSumCh" & Trim(Node_ID), BackCon)
                ' Net weight per SubCode: 'R' rows add and other rows subtract, so R 10 and I 4
                ' give 6. Rows with de='Y' are skipped. The union part adds old-bill smith issues,
                ' which are 'I' rows and so always count as negative.
                StrOld = "select sum(case when RecIss='R' then Weight Else -Weight end) Weight,Subcode into SKOldSumCh" & Trim(Node_ID) & " from " & TRANDB & ".Dbo.meltingtrans D where isnull(de,'')<>'Y' "
                StrOld = StrOld & " group by SubCode "
                StrOld = StrOld & " union all select sum(case when RecIss='R' then Weight Else -Weight end) Weight,Subcode from " & TRANDB & ".Dbo.DPurchase D where isnull(de,'')<>'Y' and RecIss='I' and Flag='D' and EntryPoint='SMITH ISSUE'  and isnull(BillType,'')='OLD' "
                StrOld = StrOld & " group by subCode "
                ' On failure the popup is hidden again, so the visibility check above does not
                ' block the next try.
                If SKCREATE(StrOld, BackCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Devan")
                    tCon.Close()
                    MsfSaProduct.Visible = False
                    Exit Sub
                End If
                ' Purity follows Product to ProductGroup to StockGroup to StockType, taking the
                ' top 1 at each step. Weight sums both union rows for the SubCode from the temp
                ' table. Only active sub-products of the chosen metal are listed.
                StrOld = "Select 0 Sno,SubShName Item,SubProName Description,ProCode," &
                    "(select top 1 Purity from StockType where StockTypeCode="
                StrOld = StrOld & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                StrOld = StrOld & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                StrOld = StrOld & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity," &
                    "(Select sum(Weight) from " & BACKDB & ".Dbo.SKOldSumCh" & Trim(Node_ID) & " where SubCode=D.SubCode) Weight,SubCode," &
                    "(Select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category," &
                    "(Select top 1 MetalType from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) MetalType " &
                    " From SubProduct D where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName))  order by Item"


                daOld = New SqlDataAdapter(StrOld, tCon)
                ' The metal name is passed as a parameter and is not joined into the SQL text.
                daOld.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
                dsOld = New DataSet
                daOld.Fill(dsOld, "SKOldItems" & Node_ID)
                tCon.Close()
                .DataSource = Nothing
                .DataSource = dsOld.Tables("SKOldItems" & Node_ID)
                ' Bound columns are Sno 0, Item 1, Description 2, ProCode 3, Purity 4, Weight 5,
                ' SubCode 6, Category 7, MetalType 8. ProCode and SubCode are hidden but still
                ' read on Enter.
                .Cols(0).Width = 30
                .Cols(1).Width = 100

                .Cols(2).Width = 290
                .Cols(3).Visible = False
                .Cols(4).Width = 50
                .Cols(5).Width = 90
                .Cols(6).Visible = False

                .Refresh()

                I = 0
                ' Row 0 is the header, so each data row's Sno column gets its row number in place
                ' of the query's 0.
                For I = 1 To .Rows.Count - 1
                    .Item(I, 0) = I
                Next I
                CboSASubName.Focus()
            End With
        End If
    End Sub

   
    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' Copies item name to column 1, ProCode to 7, purity with two decimals to 5 (91.6
            ' becomes "91.60"), SubCode to 9, Category to 11 and MetalType to 12. Weight is not
            ' copied.
            MsfSeperate.Item(MsfSeperate.Row, 1) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            MsfSeperate.Item(MsfSeperate.Row, 7) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
            MsfSeperate.Item(MsfSeperate.Row, 5) = Format(Val(MsfSaProduct.Item(MsfSaProduct.Row, 4) & ""), "0.00")
            MsfSeperate.Item(MsfSeperate.Row, 9) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 6) & "")
            MsfSeperate.Item(MsfSeperate.Row, 11) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 7) & "")
            MsfSeperate.Item(MsfSeperate.Row, 12) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 8) & "")
            ' The same Enter event is forwarded, so MsfSeperate processes it as if Enter had been
            ' pressed there.
            MsfSeperate_KeyDown(MsfSeperate, e)
            MsfSeperate.Focus()
            MsfSaProduct.Visible = False
        End If
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        ' Reuses the double-click path. It only acts while MsfSeperate is on column 1, and it only
        ' moves the popup if the popup is already open.
        MsfSeperate_MouseDoubleClick(MsfSeperate, e)

    End Sub

    Private Sub CboSASubName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Enter
        ' Sends F4 to open the combo's drop-down as soon as it gains focus.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        ' Enter commits the highlighted popup row and Down moves focus into the popup, but only
        ' while the popup is shown.
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible = True Then
                MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then
                MsfSaProduct.Focus()
            End If
        End If
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged

        ' Case-insensitive prefix match on the Item column, so "ri" selects "RING". The first
        ' match wins, and no match leaves the selection unchanged. Errors on a row are skipped by
        ' On Error Resume Next.
        If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible = True Then
            Dim I As Integer = 0
            With MsfSaProduct
                For I = 1 To .Rows.Count - 1
                    On Error Resume Next
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(I, 1) & ""), 1, Len(CboSASubName.Text))) Then
                        .Row = I
                        .Col = 1
                        Exit For
                    End If
                Next I
            End With
        End If
    End Sub

    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        StrDates = ""
        With MsfShow
            ' ViewShowTF stays False while the grid is rebound and is set True once loading is
            ' done.
            ViewShowTF = False
            .Visible = True
            Dim Cn As SqlConnection
            Dim da As SqlDataAdapter
            Dim ds As DataSet
            Dim Str As String

            Cn = New SqlConnection
            Cn.ConnectionString = TranStr
            Cn.Open()
            Str = ""
            ' Returns one row per entry, newest first, with the date as dd/mm/yyyy (style 103).
            ' That text format is what the date search below compares against.
            Str = "Select distinct RecIssNo BillNo,convert(varchar,RDate,103) Dates,BillNo BillNos,RDate,YearControl,Branch,RefNo,Metal,IssBranch From Melting D "
            Str = Str & " where isnull(de,'')<>'Y' and  Entrypoint='SEPERATING' and Flag='MELT' "
            Str = Str & " Group By Metal,RecIssNo,BillNo,RDate,YearControl,Branch,RefNo,IssBranch order by RDate Desc, RecIssNo Desc"

            da = New SqlDataAdapter(Str, Cn)
            ds = New DataSet
            da.Fill(ds, "SKMeltS" & Node_ID)
            Cn.Close()
            .DataSource = Nothing
            .DataSource = ds.Tables("SKMeltS" & Node_ID)
            .Cols(0).Width = 100
            .Cols(0).TextAlign = TextAlignEnum.LeftCenter
            .Cols(1).Width = 100
            ' Columns 2 to 6 are hidden, leaving bill number, date, Metal and IssBranch visible.
            .Cols(2).Visible = False
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Refresh()

            ViewShowTF = True
            .Focus()
        End With
    End Sub

    Private Sub MsfShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.Click
        ' Clicking, entering a cell or double-clicking all reload the selected entry through
        ' FillDatas. Double-click also closes the list.
        Call FillDatas()
    End Sub

    Private Sub MsfShow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.DoubleClick
        Call FillDatas()
        MsfShow.Visible = False
        MsfSeperate.Focus()
    End Sub

    Private Sub MsfShow_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnterCell
        Call FillDatas()
    End Sub

    Private Sub MsfShow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfShow.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfShow.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' Marks Enter handled so the grid does not process it further before the list closes.
            e.Handled = True
            MsfShow.Visible = False
            MsfSeperate.Focus()
        ElseIf e.KeyCode = Keys.F And e.Modifiers = Keys.Control Then
            With MsfShow
                Dim I As Integer
                I = 0
                ' Ctrl+F searches the current column. In column 0 it asks for a bill number and
                ' scans from row 1. Non-numeric input gives 0 and is rejected.
                If .Col = 0 Then
                    Dim Bno As Integer
                    Bno = Val(InputBox("ENTER THE BILL NO", , , , ))
                    If Val(Bno) <= 0 Then
                        MsgBox("Invalid BillNo")
                        Exit Sub
                    End If
                    For I = 1 To .Rows.Count - 1
                        If Val(.Item(I, 0) & "") = Val(Bno) Then
                            .Row = I
                            .Col = 0
                            .Focus()
                            Exit Sub
                        End If
                    Next
                ElseIf .Col = 1 Then
                    MsgReturn = ""
                    MsgMessage = "ENTER THE BILL DATE"
                    MsgTitle = "M.Devan"
                    ' The current row's date text seeds the date dialog through chkdate.
                    SKDateMachineNew(.Item(.Row, 1))

                    FrmMsgBox.DtpFrDate.Value = Format(chkdate, "dd/MMM/yyyy")
                    MsgShow = "4"
                    FrmMsgBox.ShowDialog()

                    If Trim(MsgReturn) = "" Then
                        MsgBox("Invalid Date")
                        Exit Sub
                    Else
                        Dim BillDate As DateTime
                        ' The returned text is converted to DateTime. The search runs from the
                        ' current row downward and compares against dd/MM/yyyy text. If nothing
                        ' matches, the selection stays where it was.
                        BillDate = Trim(MsgReturn)
                        For I = .Row To .Rows.Count - 1
                            If Trim(.Item(I, 1) & "") = BillDate.ToString("dd'/'MM'/'yyyy") Then
                                .Row = I
                                .Col = 1
                                .Focus()
                                Exit Sub
                            End If
                        Next
                    End If
                End If

            End With
        End If
    End Sub
End Class
