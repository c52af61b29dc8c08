' Handles focus and key events for the ChkOpe check box and the TxtOWt text box on the delivery
' challan form. On entering either control, it calls BackColorSk with the control and 1. On
' leaving, ChkOpe passes 2 while TxtOWt passes 0. Pressing Enter on ChkOpe moves focus on to
' CmbParty, and TxtOWt marks every key event handled so its text cannot be typed in.
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub ChkOpe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOpe.CheckedChanged

    End Sub

    Private Sub ChkOpe_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpe.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub ChkOpe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkOpe.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only Enter moves focus here, and other keys keep the check box's default behaviour.
            CmbParty.Focus()
        End If
    End Sub

    Private Sub ChkOpe_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles ChkOpe.Layout

    End Sub

    Private Sub ChkOpe_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpe.Leave
        Call BackColorSk(sender, 2)
    End Sub

    Private Sub TxtOWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOWt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOWt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtOWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOWt.KeyPress
        ' Marking each KeyPress handled drops every typed character before the text box inserts
        ' it.
        e.Handled = True
    End Sub

    Private Sub TxtOWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOWt.Leave
        ' This passes 0, not the 2 that ChkOpe_Leave uses, so the two controls make different
        ' BackColorSk calls on leaving.
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOWt.TextChanged

    End Sub

    Private Sub CboStSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStSize.SelectedIndexChanged

    End Sub

    Private Sub CboStSubcode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStSubcode.SelectedIndexChanged

    End Sub

End Class
