Partial Public Class frmSavingsAbstruct
    Inherits System.Windows.Forms.Form

    ' The handlers the screen's controls had lost. Nothing to do on these: the report reads the
    ' lists and the grid when it runs.
    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged, CboScheme.SelectedIndexChanged, LstRecdType.SelectedIndexChanged, MsfReport.Click
    End Sub

    Private Sub ChkNewSavingsOnly_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkNewSavingsOnly.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOk.Focus()
    End Sub
End Class
