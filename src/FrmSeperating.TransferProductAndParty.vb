' Runs the separating form's item picker for the transfer grid and its party and category
' selectors. Double-clicking the item column of MsfTransfer builds a per-node temporary table of
' net old-stock weight by sub code. It then fills the MsfTransferProduct popup with active sub
' products of the chosen metal. Typing in CboTransferSubName jumps the popup to a matching item,
' and Enter copies the chosen row into the current transfer row. Party entries are held as a name
' and a code joined by a backtick; they are filled by F1 or by Enter on the category box, and
' parsed back on Enter to query TranCon and MainCon.
Imports System.Data.SqlClient
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Partial Public Class FrmSeperating
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when the double-click is on column 1. A picker that is already visible is moved to
    ''' the current row but not reloaded, so the temp table and the item query run once each time
    ''' the picker opens.
    ''' </summary>
    Private Sub MsfTransfer_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfTransfer.MouseDoubleClick
        If MsfTransfer.Col = 1 Then
            With MsfTransferProduct
                Dim cn As SqlConnection, STR As String, da As SqlDataAdapter, ds As DataSet
                Dim I As Integer, ii As Integer
                ii = 0
                ii = Val(MsfTransfer.Row)
                ' Row 0 is the header, so it is treated as row 1 and the popup never covers it.
                ' For example, row 3 gives a Top of 3*17+177 = 228.
                If ii = 0 Then ii = 1
                .Top = (ii * 17) + 142 + 35
                .Width = 585
                .Height = 225
                .Left = 650
                If .Visible = True Then Exit Sub
                .Visible = True
                cn = New SqlConnection
                cn.ConnectionString = CONSET.MainStr
                cn.Open()
                STR = ""
                ' The table name carries Node_ID, so each node works on its own copy. SKCLEAR runs
                ' first because SELECT INTO cannot create a table that already exists.
                SKCLEAR("SKOldSumCh" + Trim(Node_ID), BackCon)
                ' Receipts count as positive and issues as negative, so each SubCode gets its net
                ' balance; rows with de='Y' are left out. The INTO on the first branch takes the
                ' whole UNION ALL result, so one SubCode can have a row from each source.
                STR = "select sum(case when RecIss='R' then Weight Else -Weight end) Weight,Subcode into SKOldSumCh" + Trim(Node_ID) + " from " & TRANDB & ".Dbo.meltingtrans D where isnull(de,'')<>'Y' "
                STR = STR + " group by SubCode "
                ' Only old-bill smith issues pass this filter, so each row summed here adds minus
                ' its weight.
                STR = STR + " union all select sum(case when RecIss='R' then Weight Else -Weight end) Weight,Subcode from " & TRANDB & ".Dbo.DPurchase D where isnull(de,'')<>'Y' and RecIss='I' and Flag='D' and EntryPoint='SMITH ISSUE'  and isnull(BillType,'')='OLD' "
                STR = STR + " group by subCode "
                ' On failure the popup is hidden again, so the next double-click gets past the
                ' Visible check and retries.
                If SKCREATE(STR, BackCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand") : cn.Close() : .Visible = False : Exit Sub
                End If
                ' The column order is fixed: 0 Sno, 1 Item, 2 Description, 3 ProCode, 4 Purity, 5
                ' Weight, 6 SubCode, 7 Category, 8 MetalType. The widths below and the Enter
                ' handler read columns by these indexes. Purity walks Product, ProductGroup,
                ' StockGroup and StockType, taking the first match at each step.
                STR = "Select 0 Sno,SubShName Item,SubProName Description,ProCode,(select top 1 Purity from StockType where StockTypeCode="
                STR = STR + "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                STR = STR + "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                ' Weight adds up both temp-table rows of the SubCode, and a sub code with no rows
                ' gets NULL. Only sub products not marked 'N' whose product belongs to the metal
                ' named in CboMetal are listed, sorted by item.
                STR = STR + "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,(Select sum(Weight) from " & BACKDB & ".Dbo.SKOldSumCh" + Trim(Node_ID) + " where SubCode=D.SubCode) Weight,SubCode,(Select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category,(Select top 1 MetalType from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) MetalType  From SubProduct D where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName))  order by Item"
                da = New SqlDataAdapter(STR, cn)
                da.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
                ds = New DataSet
                da.Fill(ds, "SKOldItems" + Node_ID)
                cn.Close()
                .DataSource = Nothing
                .DataSource = ds.Tables("SKOldItems" + Node_ID)
                .Cols(0).Width = 30
                .Cols(1).Width = 100
                .Cols(2).Width = 290
                ' ProCode and SubCode are hidden but are still read when a row is chosen.
                .Cols(3).Visible = False
                .Cols(4).Width = 50
                .Cols(5).Width = 90
                .Cols(6).Visible = False
                .Refresh()
                I = 0
                ' Sno was selected as 0 for every row, so the data rows are numbered 1 to n here.
                For I = 1 To .Rows.Count - 1
                    .Item(I, 0) = I
                Next
                ' Focus goes to the search combo so that typing can move through the picker.
                CboTransferSubName.Focus()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Escape hides the picker and changes nothing. Enter copies the item name to column 1, ProCode
    ''' to 7, SubCode to 9, Category to 11 and MetalType to 12. It formats purity into column 5
    ''' (91.6 becomes "91.60"), then passes the same Enter on to MsfTransfer's key handler before
    ''' hiding.
    ''' </summary>
    Private Sub MsfTransferProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTransferProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfTransferProduct.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            MsfTransfer.Item(MsfTransfer.Row, 1) = MsfTransferProduct.Item(MsfTransferProduct.Row, 1) & ""
            MsfTransfer.Item(MsfTransfer.Row, 7) = Val(MsfTransferProduct.Item(MsfTransferProduct.Row, 3) & "")
            MsfTransfer.Item(MsfTransfer.Row, 5) = Format(Val(MsfTransferProduct.Item(MsfTransferProduct.Row, 4) & ""), "0.00")
            MsfTransfer.Item(MsfTransfer.Row, 9) = Val(MsfTransferProduct.Item(MsfTransferProduct.Row, 6) & "")
            MsfTransfer.Item(MsfTransfer.Row, 11) = Trim(MsfTransferProduct.Item(MsfTransferProduct.Row, 7) & "")
            MsfTransfer.Item(MsfTransfer.Row, 12) = Trim(MsfTransferProduct.Item(MsfTransferProduct.Row, 8) & "")
            MsfTransfer_KeyDown(MsfTransfer, e)
            MsfTransfer.Focus()
            MsfTransferProduct.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Calls the double-click handler. When the picker is already visible, this only repositions
    ''' it.
    ''' </summary>
    Private Sub CboTransferSubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTransferSubName.Click
        MsfTransfer_MouseDoubleClick(MsfTransfer, e)
    End Sub
    Private Sub CboTransferSubName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTransferSubName.Enter
        ' F4 drops the combo's list open on entry.
        System.Windows.Forms.SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' Enter commits the selected popup row by reusing its Enter handler with this key event. Down
    ''' moves focus into the popup so arrow keys can select.
    ''' </summary>
    Private Sub CboTransferSubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTransferSubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfTransferProduct.Visible = True Then MsfTransferProduct_KeyDown(MsfTransferProduct, e)
        ElseIf e.KeyCode = Keys.Down Then
            If MsfTransferProduct.Visible = True Then MsfTransferProduct.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs a prefix search. The typed text is compared, ignoring case, with the same number of
    ''' leading characters of each trimmed item name, and the first match becomes the current row;
    ''' "RIN" matches "Ring 22". Empty text or a hidden popup leaves the selection alone.
    ''' </summary>
    Private Sub CboTransferSubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTransferSubName.TextChanged
        Dim I As Integer
        If Trim(CboTransferSubName.Text) <> "" And MsfTransferProduct.Visible = True Then
            With MsfTransferProduct
                I = 0
                For I = 1 To .Rows.Count - 1
                    ' An error in any comparison moves on to the next statement, so the loop keeps
                    ' going.
                    On Error Resume Next
                    If UCase(CboTransferSubName.Text) = UCase(Mid(Trim(.Item(I, 1) & ""), 1, Len(CboTransferSubName.Text))) Then
                        .Row = I
                        .Col = 1
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub

    Private Sub dtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpFrDate.KeyDown
        ' Enter moves from the start date to the end date.
        If e.KeyCode = Keys.Enter Then dtpToDate.Focus()
    End Sub

    Private Sub dtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFrDate.ValueChanged

    End Sub

    Private Sub DtpBillDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBillDate.KeyDown

    End Sub

    Private Sub DtpBillDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpBillDate.ValueChanged

    End Sub

    Private Sub dtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then cls()
    End Sub
    Private Sub TxtMDWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMDWt.Enter

    End Sub

    ''' <summary>
    ''' Enter recalculates through Calc before moving to the amount; Enter on the amount
    ''' recalculates again.
    ''' </summary>
    Private Sub TxtMDWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMDWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            Calc()
            TxtMDAmt.Focus()
        End If
    End Sub
    Private Sub TxtMDAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMDAmt.KeyDown
        If e.KeyCode = Keys.Enter Then Calc()
    End Sub

    ''' <summary>
    ''' Enter needs a backtick in the party text. The code is Val of the text after the first
    ''' backtick, so "ABC`15" gives 15. Text without a backtick is rejected and focus stays on the
    ''' combo.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim COMMP As String, drr As SqlDataReader, I As Double
        If e.KeyCode = Keys.Enter Then
            COMMP = ""
            COMMP = ""
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            End If
            ' Gets the net opening amount and pure weight for project 4; the row that is read is
            ' not kept.
            MainForm.StrSql = New SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", TranCon)
            ' State is nonzero unless the connection is closed, so the shared connection is closed
            ' and reopened before each command.
            If MainForm.StrSql.Connection.State Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read Then
            End If
            ' Issued pure weight of a converted purchase is divided by the party's purity as a
            ' fraction (92 gives 0.92); a null purity reads as 100 and no AcHeadMaster row leaves 1.
            MainForm.StrSql = New SqlCommand("select isnull(Purity,100) Purity from AcHeadMaster where cuscode=@CusCode", TranCon)
            MainForm.StrSql.Parameters.AddWithValue("@CusCode", Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))))
            If MainForm.StrSql.Connection.State Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            drr = MainForm.StrSql.ExecuteReader
            I = 1
            If drr.Read Then I = drr.Item("Purity") / 100
            drr.Close()
            ' For Amount, '' and 'WC' count receipts as positive, 'WR' counts issues as positive,
            ' and any other ConvertString adds 0. For Weight, only WC, WR and CW count: receipts
            ' add their pure weight, and issues subtract it divided by I, rounded to 3 places. For
            ' example, with purity 92, an issue of 9.2 subtracts round(9.2/0.92,3) = 10.000.
            MainForm.StrSql = New SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount" + _
                                                    ",Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(I) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(I) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(I) & ",3) END)    else 0 End) Weight " + _
                                                     " from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y' ", TranCon)
            If MainForm.StrSql.Connection.State Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read Then

            End If
            MainForm.RSS.Close()
            ' The customer row is opened and closed without being read, then focus moves to MsfPu.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
            If MainForm.StrSql.Connection.State Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            MainForm.RSS.Close()
            MsfPu.Focus()
            Exit Sub
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the party list with "name`code" entries, the format that Enter parses.
            ' The category filter applies only when CboCategory has text, but the parameter is
            ' added either way.
            Dim CmB As ComboBox
            CmB = CmbParty
            CmB.Items.Clear()
            MainForm.StrSql = New SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster " & _
                    " A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode " & _
                    " where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')=@Category") & " Order By B.CusName", TranCon)
            MainForm.StrSql.Parameters.AddWithValue("@Category", Trim(CboCategory.Text))
            If MainForm.StrSql.Connection.State Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' r counts the entries added. With none, a message shows and the list is not opened.
            r = 0
            Do While MainForm.RSS.Read
                CmB.Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                r = r + 1
            Loop
            If r > 0 Then
                CmB.Focus()
                System.Windows.Forms.SendKeys.Send("{F4}")
            Else
                MsgBox("Party Name Empty")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
    End Sub

    ''' <summary>
    ''' Enter builds the same party list as F1 on CmbParty, but only focuses it without opening the
    ''' list. F1 here fills CboCategory with the distinct categories of non-deleted customers that
    ''' have non-deleted account heads.
    ''' </summary>
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim CmB As ComboBox
            CmB = CmbParty
            CmB.Items.Clear()
            MainForm.StrSql = New SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster " & _
                    " A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode " & _
                    " where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')=@Category") & " Order By B.CusName", TranCon)
            MainForm.StrSql.Parameters.AddWithValue("@Category", Trim(CboCategory.Text))
            If MainForm.StrSql.Connection.State Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            r = 0
            Do While MainForm.RSS.Read
                CmB.Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                r = r + 1
            Loop
            If r > 0 Then
                CmB.Focus()
            Else
                MsgBox("Party Name Empty")
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        End If

    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave

    End Sub

End Class
