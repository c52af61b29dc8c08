' Handles focus and keyboard events for several form controls, and several of those handlers are
' empty. ChkOpe and TxtOWt call BackColorSk with 1 when they gain focus and with a different code
' when they lose it. Pressing Enter in ChkOpe moves focus to CmbParty. TxtOWt blocks typed keys,
' so only code sets its text.
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged
    End Sub

    Private Sub ChkOpe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOpe.CheckedChanged
    End Sub

    Private Sub ChkOpe_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpe.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkOpe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkOpe.KeyDown
        ' Only the Enter key moves focus. Every other key keeps its normal handling because
        ' e.Handled stays False.
        If e.KeyCode = Keys.Enter Then CmbParty.Focus()
    End Sub

    Private Sub ChkOpe_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles ChkOpe.Layout
    End Sub

    Private Sub ChkOpe_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpe.Leave

        ' Leaving passes 2, while TxtOWt_Leave passes 0, so the two controls are restored with
        ' different codes.
        BackColorSk(sender, 2)

    End Sub

#Region " Double Tag "

    Private Sub TxtOWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOWt.KeyDown
        ' Marking both KeyDown and KeyPress as handled stops typed characters from reaching the
        ' box.
        e.Handled = True
    End Sub

    Private Sub TxtOWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtOWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOWt.TextChanged
    End Sub

#End Region


    Private Sub CboStSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSize.SelectedIndexChanged
    End Sub

    Private Sub CboStSubcode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSubcode.SelectedIndexChanged
    End Sub

End Class
