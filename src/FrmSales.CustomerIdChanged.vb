' Hooks the TxtCusID control's TextChanged event to a handler whose body is empty.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub TxtCusID_TextChanged(sender As Object, e As EventArgs) Handles TxtCusID.TextChanged

    End Sub

End Class
