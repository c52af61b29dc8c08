' Binds the save button's click event to a handler with an empty body.
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click

    End Sub
End Class
