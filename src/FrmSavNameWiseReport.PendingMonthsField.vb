' Highlights the pending-months box when it gains focus; pressing Enter copies its text into
' TxtPendTo and moves focus there.
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    Private Sub LstSavNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstSavNo.SelectedIndexChanged

    End Sub
    Private Sub TxtPendingMonths_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPendingMonths.Enter
        TxtPendingMonths.BackColor = Color.Aqua
    End Sub
    Private Sub TxtPendingMonths_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPendingMonths.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The copy happens before the focus change, so TxtPendTo already holds the same value
            ' when the user reaches it.
            TxtPendTo.Text = TxtPendingMonths.Text
            TxtPendTo.Focus()
        End If
    End Sub
End Class
