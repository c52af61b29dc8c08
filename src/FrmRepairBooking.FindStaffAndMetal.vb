' Runs a staff lookup panel, a metal picker and a jump to customer entry for the repair booking
' form. Double-clicking the staff name opens a panel whose combo is filled from the operator
' table. In that combo, Enter copies the part after the backtick into the staff name and Escape
' clears FindResult, and both hide the panel. Enter on a non-empty metal moves to the grid's last
' row and calls FillProduct, while F1 reloads the metals.
Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            FindResult = ""
            PanelFind.Visible = False : TxtStaffName.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            FindResult = CboFind.Text
            PanelFind.Visible = False
            ' InStr gives the first backtick's position, so "A ` B" yields "B". With no backtick,
            ' InStr returns 0, Mid starts at 1 and the whole trimmed text is kept.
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
            ' Only operators not flagged 'Y' in de or Retd are loaded, sorted by name, and the
            ' list is rebuilt on each double-click.
            CboFind = FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
            CboFind.Focus()
        End With
    End Sub

    Private Sub TxtStaffName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.TextChanged
    End Sub

    Private Sub cmdNewAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewAddress.Click
        ReturnSet = "REPAIR BOOKING" : TxtNames.Focus()
        Call MainForm.VISIBLES()
        ' The VfrmCustomerForm flag stops Show being called again once the form is open, and
        ' ReturnSet names this form as the caller.
        If VfrmCustomerForm = False Then frmCustomerForm.Show()
        VfrmCustomerForm = True
        frmCustomerForm.WindowState = FormWindowState.Normal
        Call frmCustomerForm.CmdAdd_Click(frmCustomerForm.CmdAdd, SKClick)
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboMetal.Text) = "" Then MsgBox("Invalid Metal") : Exit Sub
            ' A count of 1 or less is raised by one, so a row exists after row 0, and editing
            ' always starts on the last row.
            If MsfSA.Rows.Count <= 1 Then MsfSA.Rows.Count = MsfSA.Rows.Count + 1
            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 1
            Call FillProduct()
            MsfSA.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
