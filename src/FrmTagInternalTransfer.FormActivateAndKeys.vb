' Each activation resets the form's size and window state, copies the user name and code shown on
' frmSKSUNMAIN, and calls VisibleSep.
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub FrmTagInternalTransfer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 600
        ' KeyPreview lets the form's KeyDown handler see key presses before the focused control
        ' does.
        Me.KeyPreview = True
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text

        Me.WindowState = FormWindowState.Normal

        Call VisibleSep()
    End Sub

    Private Sub FrmTagInternalTransfer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub

End Class
