' Closes this form when its close button is clicked.
Partial Class FrmListOfInventory
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
