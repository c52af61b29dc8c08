' Turns on key preview every time this form is activated.
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdClear As System.Windows.Forms.Button

    Private Sub FrmDeliveryChallan_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ' Makes the form's key events fire before those of the focused control.
        KeyPreview = True
    End Sub

End Class
