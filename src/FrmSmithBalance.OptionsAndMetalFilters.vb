' Handles focus and keyboard events for the report's option check boxes and its metal and
' transaction-type combo filters. Each control calls BackColorSk with 1 when it gains focus. Check
' boxes call it with 2 when they lose focus, and combos call it with 0. The Enter key moves the
' user through a fixed path: metal, then transaction type, then type. The option check boxes jump
' to the from-date. Pressing Enter on the to-date runs the CmdSpecial click handler.
Partial Public Class FrmSmithBalance
    Inherits System.Windows.Forms.Form

    Private Sub ChkTransaction_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkTransaction.Leave
        ' Check boxes pass 2 on leave, while the combo boxes below pass 0, so the two kinds of
        ' control are left in different states.
        BackColorSk(sender, 2)
    End Sub
    Private Sub ChkCategoryWise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCategoryWise.CheckedChanged

    End Sub
    Private Sub ChkCategoryWise_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkCategoryWise.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkCategoryWise_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkCategoryWise.KeyDown
        ' Enter skips straight to the from-date picker rather than to the next option. The
        ' gross-weight box does the same.
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub
    Private Sub ChkCategoryWise_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkCategoryWise.Leave
        BackColorSk(sender, 2)
    End Sub
    Private Sub ChkGrsWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkGrsWt.CheckedChanged

    End Sub
    Private Sub ChkGrsWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkGrsWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkGrsWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkGrsWt.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub
    Private Sub ChkGrsWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkGrsWt.Leave
        BackColorSk(sender, 2)
    End Sub
    Private Sub ChkClosing_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkClosing.Leave
        BackColorSk(sender, 2)
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        ' Calls the CmdSpecial click handler directly, with CmdSpecial as sender and SKClick as
        ' the event args, so finishing the to-date by keyboard acts like clicking the button.
        If e.KeyCode = Keys.Enter Then CmdSpecial_Click(CmdSpecial, SKClick)
    End Sub
    Private Sub CboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboType.SelectedIndexChanged

    End Sub
    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        ' F1 reloads the metal list from the Metal table, sorted by name, through MainCon.
        ' CboMetal is then reassigned to whatever FillComboBoxNormal returns.
        If e.KeyCode = Keys.Enter Then CboTranType.Focus() Else If e.KeyCode = Keys.F1 Then CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
    End Sub
    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged

    End Sub
    Private Sub CboTranType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboTranType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranType.KeyDown
        ' Enter carries the chain that began at CboMetal on to CboType.
        If e.KeyCode = Keys.Enter Then CboType.Focus()
    End Sub
    Private Sub CboTranType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboTranType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranType.SelectedIndexChanged

    End Sub

End Class
