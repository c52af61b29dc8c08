' When the sender control loses focus, this passes it to BackColorSk with 0.
Imports System.Data.SqlClient

Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtSalManCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub
End Class
