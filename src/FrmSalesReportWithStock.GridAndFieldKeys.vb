Imports System.Data.SqlClient
' More handlers of the screen's controls, as its sibling screens handle the same controls.
Partial Public Class FrmSalesReportWithStock
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Every typed character is marked handled, so grid cells cannot be edited by typing.
        e.Handled = True
    End Sub

    Private Sub Msf_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Leave
        LblHelp.Text = ""
    End Sub

    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub
End Class
