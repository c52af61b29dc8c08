' Each time the window gains focus it is reset to a fixed 729 by 650 size in normal state, and on
' closing MainForm's Picture1 is shown and MainForm.ViewSet is called.
Partial Public Class FrmPurchaseDetail
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdShow As System.Windows.Forms.Button

    Private Sub FrmPurchaseDetail_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires whenever the form regains focus, so any resize, minimize or maximize by
        ' the user is undone then.
        Me.Width = 729 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub FrmPurchaseDetail_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub FrmPurchaseDetail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

End Class
