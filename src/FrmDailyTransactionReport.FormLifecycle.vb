' Builds the daily transaction report window, fixes its size each time it is activated, and on
' close hands the display back to the main form.
Partial Public Class FrmDailyTransactionReport
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdSpecial As System.Windows.Forms.Button

    Dim r As Integer = 0

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub FrmDailyTransactionReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, so any resize the user made is undone whenever the window
        ' regains focus.
        Me.Width = 1024
        Me.Height = 768
    End Sub

    Private Sub FrmDailyTransactionReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        ' The flag is cleared before ViewSet runs, so any check of it there already finds the
        ' report closed.
        VFrmDailyTransactionReport = False
        MainForm.ViewSet()
    End Sub
End Class
