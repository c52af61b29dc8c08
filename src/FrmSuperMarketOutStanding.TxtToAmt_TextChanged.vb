Imports ADODB
Imports System.Data.SqlClient
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fires on every edit to TxtToAmt; typing here changes nothing.
    ''' </summary>
    Private Sub TxtToAmt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.TextChanged

    End Sub
End Class
