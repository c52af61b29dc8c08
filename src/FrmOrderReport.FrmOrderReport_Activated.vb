' Whenever the form gains focus, its Activated handler resets it to 1250 by 600 pixels in the
' normal window state, then calls VisibleSep.
Partial Public Class FrmOrderReport
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdOK As System.Windows.Forms.Button

    Private Sub FrmOrderReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
End Class
