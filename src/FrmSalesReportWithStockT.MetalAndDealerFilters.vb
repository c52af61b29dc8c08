' Handles the keyboard navigation and filter lists for a sales-with-stock report form. Pressing
' Enter moves focus through a fixed chain, DtpStock to ChkBranch to ChkNilSales to ChkWithNilSales
' to RadioProduct, and then on to CmdView. A second chain runs from LstMetal to CboCategory to
' LstDealer to LstProName. Along the way each list reloads the next one from the database: the
' metal choice sets the product list, and the category sets the dealer list. Focus changes call
' BackColorSk with 1 on entry, and with 2 (check boxes and radio buttons) or 0 (lists and the
' combo box) on leave.
Partial Public Class FrmSalesReportWithStockT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter skips straight to the branch check box, the start of the check-box chain.
    ''' </summary>
    Private Sub DtpStock_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpStock.KeyDown
        If e.KeyCode = Keys.Enter Then ChkBranch.Focus()
    End Sub

    Private Sub DtpStock_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpStock.ValueChanged

    End Sub

    Private Sub ChkWithNilSales_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkWithNilSales.CheckedChanged

    End Sub

    Private Sub ChkWithNilSales_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkWithNilSales.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkWithNilSales_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkWithNilSales.KeyDown
        If e.KeyCode = Keys.Enter Then RadioProduct.Focus()
    End Sub

    Private Sub ChkWithNilSales_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkWithNilSales.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkBranch.KeyDown
        If e.KeyCode = Keys.Enter Then ChkNilSales.Focus()
    End Sub

    Private Sub ChkBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBranch.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkNilSales_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNilSales.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkNilSales_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkNilSales.KeyDown
        If e.KeyCode = Keys.Enter Then ChkWithNilSales.Focus()
    End Sub

    Private Sub ChkNilSales_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNilSales.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub LstMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter builds the product list from the metal checks and the counter combo. Ctrl+A checks
    ''' every metal and Ctrl+R clears them all. F1 reloads the metal list itself. The modifier test
    ''' is an exact match, so Ctrl+Shift+A does nothing.
    ''' </summary>
    Private Sub LstMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstMetal.KeyDown
        Dim i As Integer
        Dim j As Integer
        Dim strlist As String
        Dim strList1 As String
        If e.KeyCode = Keys.Enter Then
            strlist = ""
            strList1 = ""
            ' A checked first item means no metal filter is applied, whatever the other items
            ' show.
            If LstMetal.Items(0).Checked Then
            Else
                For j = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(j).Checked = True Then
                        If Trim(strList1) <> "" Then strList1 = strList1 & ","
                        ' The code is the text after the first backtick. "Gold `G1" gives 'G1',
                        ' and with a second item "Silver `S2" the list becomes 'G1','S2'. If an
                        ' item has no backtick, InStr returns 0, so the whole text is used.
                        strList1 = strList1 & "'" & Trim(Mid(LstMetal.Items(j).Text, InStr(Trim(LstMetal.Items(j).Text), "`") + 1)) & "'"
                    End If
                Next j
                ' With nothing checked, the method leaves without reloading products or moving
                ' focus, so the old product list stays.
                If Trim(strList1) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                ' Wraps the codes into a SQL IN clause, for example " and isnull(P.Metal,'')
                ' in('G1','S2') ".
                strList1 = " and isnull(P.Metal,'') in(" & Trim(strList1) & ") "
            End If
            strlist = strList1
            ' StrStr is overwritten from scratch here, so nothing left over from an earlier query
            ' carries into this one.
            StrStr = "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' "
            StrStr = StrStr & strlist
            ' Blank or ALL adds no counter filter. Otherwise Val reads the number after the
            ' backtick, so "Main `3" filters PCounter=3. Text with no digits gives Val 0, which
            ' matches rows where PCounter is null or 0.
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            StrStr = StrStr & " order by ProName"
            ' The list view that FillListView returns is assigned back into LstProName.
            LstProName = FillListView(LstProName, 550, StrStr, MainCon, "ALL")
            CboCategory.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            With LstMetal
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            With LstMetal
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads every metal whose active flag is not 'N', ordered by name.
            LstMetal = FillListView(LstMetal, 550, "select MetalName Name,MetalCode Code from Metal where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.SelectedIndexChanged

    End Sub

    Private Sub LstDealer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDealer.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter only moves focus to the product list and does not reload anything. Ctrl+A and Ctrl+R
    ''' check or clear every dealer.
    ''' </summary>
    Private Sub LstDealer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstDealer.KeyDown
        Dim i As Integer
        If e.KeyCode = Keys.Enter Then
            LstProName.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            With LstDealer
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            With LstDealer
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' This is the same dealer query that Enter on CboCategory runs. It joins AcHeadMaster
            ' on TranCon with the customer table in the MAINDB database, and drops rows flagged
            ' de='Y' in either table. A blank category adds no category filter, and single quotes
            ' in the category are doubled so the text stays one SQL literal.
            LstDealer = FillListView(LstDealer, 550, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By B.CusName", TranCon, "ALL")
        End If

    End Sub

    Private Sub LstDealer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDealer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Dealers are reloaded for the current category before focus moves to the dealer list,
            ' so the list always matches what the combo box shows.
            LstDealer = FillListView(LstDealer, 550, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By B.CusName", TranCon, "ALL")
            LstDealer.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists the distinct customer categories, limited to customers that also have an
            ' active AcHeadMaster row in the TRANDB database.
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstSubProName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.SelectedIndexChanged

    End Sub

    Private Sub LstProName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.SelectedIndexChanged

    End Sub

    Private Sub LstDealer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDealer.SelectedIndexChanged

    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
    Private Sub RadioProduct_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioProduct.CheckedChanged

    End Sub

    Private Sub RadioProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on any of the three report-type radio buttons goes straight to CmdView.
    ''' </summary>
    Private Sub RadioProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

    Private Sub RadioProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioProduct.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioDealer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioDealer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioDealer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioDealer.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

    Private Sub RadioDealer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioDealer.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioProductDealer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioProductDealer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioProductDealer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioProductDealer.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

    Private Sub RadioProductDealer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioProductDealer.Leave
        BackColorSk(sender, 2)
    End Sub

    ''' <summary>
    ''' The form is minimized rather than closed, so its filter settings survive for the next visit.
    ''' Picture1 on MainForm is shown before the minimize, and ViewSet is called after it.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()

    End Sub

End Class
