' Handlers for the gift check box: Enter and Leave call BackColorSk with 1 and then 0, and the
' Enter key hides the collection frame and moves focus to the amount box.
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    Private Sub CboCollDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCollDay.SelectedIndexChanged
    End Sub

    Private Sub ChkGift_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkGift.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkGift_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkGift.KeyDown
        ' Key code 13 is Enter; other keys do nothing here.
        If e.KeyCode = 13 Then
            FrameColl.Visible = False
            ' The amount box is refilled from EAmount only when EntMode is 2.
            If EntMode = 2 Then TxtAmount.Text = EAmount
            TxtAmount.Focus()
        End If
    End Sub

    Private Sub ChkGift_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkGift.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
