' Each timer tick refreshes the clock, node id and gold, silver and platinum rates for the bill
' date, and closes the form once DateValid is false.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        TxtEstTime.Text = Date.Now.ToLongTimeString
        TxtNodeId.Text = Trim(Node_ID)
        ' The bill date is formatted as dd/MMM/yyyy and parsed back with CDate, which drops its
        ' time of day before the rate lookup.
        TxtGoldRate.Text = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
        ' Read back from the text boxes so the stored rates match the two-decimal values on
        ' screen.
        ServerGRate = Format(Val(TxtGoldRate.Text), "0.00")
        ServerSRate = Format(Val(TxtSilverRate.Text), "0.00")
        ServerPRate = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGPLATINUMRATECODE", "ParamDouble")), "SRate")), "0.00")
        If DateValid = False Then Me.Close()
    End Sub

    Private Sub MsfSalEstimate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSA.Click
    End Sub

    Private Sub MsfSA_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.DoubleClick
    End Sub
End Class
