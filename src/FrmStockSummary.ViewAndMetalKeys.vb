Partial Public Class FrmStockSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The stock summary of the chosen branch and metal: opening, receipts, issues and closing of
    ''' the tags in the period, per product group under each metal, in the weight CboWeight names.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Branch As String = SKPickCode(CboBranch.Text)
        SKStockSummaryGrid(Msf, "METAL", "PRODUCTGROUP", IIf(Branch = "", "", Val(Branch)), SKPickCode(cboMetal.Text), "",
                           DtpFrDate.Value, DtpToDate.Value, CboWeight.Text, ChkNil.Checked)
        EntMode = 1
        DataFind = Msf.Rows.Count > 1
        Msf.Focus()
    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = 13 Then
            CboBranch.Focus()
        End If
    End Sub
End Class
