' Whenever the form is activated, it resets its size and state, enables key preview, copies the
' current user's details from the main form and calls VisibleSep.
Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    Public WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents CmdStart As System.Windows.Forms.Button
    Public WithEvents Button4 As System.Windows.Forms.Button

    Private Sub frmTagedPCUpDate_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1020
        Me.Height = 555
        Me.KeyPreview = True
        ' This runs on every activation, so the labels pick up whatever the main form shows at
        ' that moment.
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub frmTagedPCUpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    End Sub

End Class
