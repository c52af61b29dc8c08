Partial Public Class FrmSavTrialBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>Run and Exit, the buttons beside OK and Exit.</summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        CmdOk_Click(CmdOk, e)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboProject.Enter, DtpFrDate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave, CboProject.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter goes on from the projects to the branches and on to the from date.</summary>
    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProject.KeyDown, CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If sender Is CboProject Then CboBranch.Focus() Else DtpFrDate.Focus()
        End If
    End Sub

    ''' <summary>Escape goes back to the To date.</summary>
    Private Sub CmdOk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmdOk.KeyDown
        If e.KeyCode = Keys.Escape Then DtpToDate.Focus()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then Msf.Visible = False
    End Sub

    ''' <summary>A double click opens the account's ledger as Enter does.</summary>
    Private Sub MsfReport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.DoubleClick
        MsfReport_KeyDown(MsfReport, New KeyEventArgs(Keys.Enter))
    End Sub

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click
    End Sub

    Private Sub MsfReport_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Enter
        LblHelp.Text = "[Enter] Ledger  [Ctrl+P] Print  [F4] Excel"
    End Sub
End Class
