Partial Public Class FrmSectionWiseStockSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The section-wise stock summary: opening, receipts, issues and closing of the tags in the
    ''' period, per stock group under each section (or the one section chosen), for the chosen
    ''' branch.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Branch As String = SKPickCode(CboBranch.Text)
        Dim Section As String = IIf(UCase(Trim(CboSectionName.Text)) = "ALL", "", Trim(CboSectionName.Text))
        SKStockSummaryGrid(Msf, "SECTION", "STOCKGROUP", IIf(Branch = "", "", Val(Branch)), "", Section,
                           DtpFrDate.Value, DtpToDate.Value, "GRSWEIGHT", ChkNil.Checked)
        Msf.Focus()
    End Sub
End Class
