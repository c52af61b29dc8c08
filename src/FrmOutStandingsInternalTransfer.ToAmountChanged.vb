Imports System.Data.OleDb
Partial Public Class FrmOutStandingsInternalTransfer
	Inherits System.Windows.Forms.Form
	
	Private Sub TxtToAmt_TextChanged(sender As Object, e As EventArgs) Handles TxtToAmt.TextChanged
		
	End Sub
End Class
