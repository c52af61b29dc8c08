' Clicking Button2 closes the wastage panel on this form by hiding FrameWastage.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Hiding leaves the frame's controls and their entered values intact for reopening.
        FrameWastage.Visible = False
    End Sub
End Class
