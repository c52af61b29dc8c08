' Hides the wastage frame on the order estimate form when Button2 is clicked.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Only hides the frame, leaving its controls' values as they are.
        FrameWastage.Visible = False
    End Sub
End Class
