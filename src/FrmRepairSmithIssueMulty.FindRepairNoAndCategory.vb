' Handles focus, key and double-click events for three lookup inputs on a repair-issue form: a
' staff-name picker, a repair number and a customer category filter. Each control calls
' BackColorSk with 1 on Enter and 0 on Leave. Double-clicking TxtStaffName shows PanelFind and
' fills CboFind with operators. Enter or Escape in CboFind hides the panel and returns focus to
' TxtStaffName. Enter in TxtRepairNo loads products for that number, and Enter in CboCategory
' fills CmbParty with customers.
Partial Public Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape clears FindResult so that an earlier pick does not remain.
            FindResult = ""
            PanelFind.Visible = False
            TxtStaffName.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            FindResult = CboFind.Text
            PanelFind.Visible = False
            ' The staff name is the trimmed text after the first backtick. With no backtick, InStr
            ' returns 0 and Mid starts at 1, so the whole text is used; for example, "A`Ravi"
            ' gives "Ravi".
            TxtStaffName.Text = Trim(Mid(CboFind.Text, InStr(CboFind.Text, "`") + 1))
            TxtStaffName.Focus()
        End If
    End Sub
    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtStaffName_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtStaffName.MouseDoubleClick
        With PanelFind
            .Width = 380
            .Height = 200
            .Top = 96
            .Left = 332
            .Visible = True
            .Refresh()
            ' Operators whose de or Retd flag is 'Y' are left out, and isnull makes a missing flag
            ' count as not set.
            CboFind = FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
            CboFind.Focus()
        End With
    End Sub
    Private Sub TxtRepairNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRepairNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRepairNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A grid holding at most one row gets one more row, so the cursor is set on its last
            ' row.
            If MsfSA.Rows.Count <= 1 Then
                MsfSA.Rows.Count = MsfSA.Rows.Count + 1
            End If
            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 1
            FillProduct(TxtRepairNo.Text)
            ' Row 1 is selected only if FillProduct left more than one row, while column 2 is set
            ' in every case.
            If MsfSaProduct.Rows.Count > 1 Then MsfSaProduct.Row = 1
            MsfSaProduct.Col = 2
            MsfSaProduct.Focus()
        End If
    End Sub
    Private Sub TxtRepairNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty category drops the filter. Otherwise single quotes are doubled to keep the
            ' text a SQL literal, so O'Neil becomes O''Neil. Only heads with Metals G, S, P, O or
            ' D are listed.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  " & _
                                 "where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  and isnull(A.Metals,'') in('G','S','P','O','D')  " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By B.CusName", TranCon, "", 1)

            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list with distinct categories of customers who have a non-deleted
            ' account head in the TRANDB database.
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        End If
    End Sub
    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
