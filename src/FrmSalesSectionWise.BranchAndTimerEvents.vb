' Highlights the branch box while it has focus, sets the help text, moves focus on Enter, closes
' the form on exit, and ends the application from a timer once the main form's from-date is past
' its to-date.
Partial Public Class FrmSalesSectionWise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pattern 1 gives aqua and any other value gives white; Str is late-bound, so whatever is
    ''' passed must expose a backcolor member.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH [F4] EXPAND/SHRINK"
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter steps focus along the entry order, from branch to from-date.
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        LblHelp.Text = "[P] PRINT [F4] EXCEL POSTING "
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            ' The timer is disabled before the modal message so no further tick fires while it
            ' waits; End then stops the whole program.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
End Class
