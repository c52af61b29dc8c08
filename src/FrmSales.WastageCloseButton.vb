' Clicking Button2 hides the FrameWastage panel on the sales form by setting its visibility, not
' closing the form.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        FrameWastage.Visible = False
    End Sub
End Class
