' Chains Enter-key focus through the date range: Enter on the closing checkbox moves to the
' from-date, and Enter there copies it into the to-date and moves on.
Partial Class FrmDailyTransactionReport
    Inherits System.Windows.Forms.Form

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' The from-date goes through a day-month-year string before being assigned, which drops
        ' its time of day, so the range starts as a single day.
        If e.KeyCode = Keys.Enter Then DtpToDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy") : DtpToDate.Focus()
    End Sub

    Private Sub ChkClosing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkClosing.CheckedChanged
    End Sub
    Private Sub ChkClosing_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkClosing.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub ChkClosing_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkClosing.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub
End Class
