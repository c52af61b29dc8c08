' Wires a click handler for MsfSummary into the form; clicking it performs no action.
Imports System.Data.SqlClient
Partial Public Class FrmJewelleryBranchReceiptsTaged
    Inherits System.Windows.Forms.Form

    Private Sub MsfSummary_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles MsfSummary.Click

    End Sub
End Class
