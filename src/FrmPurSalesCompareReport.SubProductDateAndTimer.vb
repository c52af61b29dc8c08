' Keeps focus moving through the report's filters and highlights the sub-product combo while it
' has focus: Enter steps from the combo to the from-date, then the to-date, then the view button.
' F1 reloads the combo from the SubProduct table and opens its dropdown. A timer compares the main
' form's two date pickers and, once the from-date is later, stops the whole application.
Partial Public Class FrmPurSalesCompareReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late-bound, so any control with a BackColor works; Pattern 1 gives Aqua and every
    ''' other value, such as 0, gives White.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.BackColor = Color.Aqua
        Else
            Str.BackColor = Color.White
        End If
    End Sub

    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' isnull keeps rows whose active is null, so only rows marked 'N' are excluded.
            CboSubProName = conset.FillComboBox1(CboSubProName, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N'  order by Name", conset.MainCon, "ALL", 1)
            ' F4 opens the dropdown of the combo that has focus, showing the reloaded list.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The view button is enabled only here, after Enter on the to-date.
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub

    Private Sub SKTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            ' The timer is stopped before the modal message box so that later ticks don't open
            ' more boxes; End then closes the process without the usual form closing.
            SKTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

End Class
