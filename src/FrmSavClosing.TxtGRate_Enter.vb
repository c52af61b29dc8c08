' When TxtGRate gains focus, its handler passes that box and 1 to BackColorSk.
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    Private Sub TxtGRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGRate.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
