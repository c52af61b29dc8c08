' FrmChitCollectorReport: the savings receipts between the dates that a chit collector took on the
' hand-held machine (SavTran.ChitCollectorID, which the machine's import writes), by collector,
' with the total. Opened by MnuChitCollectorIDReport.
Partial Public Class FrmChitCollectorReport
    Inherits System.Windows.Forms.Form

    Private Sub FrmChitCollectorReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SavingsReportStart(CboScheme, DtpFrDate, DtpToDate)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' The receipts are read under the CusCode held in the SAVINGSCODE parameter, and a missing
        ' or zero value stops the report before any query runs.
        Dim SavCode As Double = Val(SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
        If SavCode = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
        ' The scheme code follows the backtick in the combo text, so "GOLD PLAN`4" gives 4, while
        ' a code of 0 leaves out the scheme condition and lists every scheme.
        Dim Scheme As Integer = Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))
        Dim Dt As DataTable = SKTable("select T.ChitCollectorID CollectorID,T.SavNo,C.CusName Name,T.RecDate,T.RecIssNo,T.Amount,T.Weight" &
            " from SavTran T inner join " & MAINDB & ".dbo.Customer C on C.CusCode=T.TCusCode" &
            " where T.CusCode=@SavCode and T.RecIss='R' and isnull(T.de,'')<>'Y' and isnull(T.ChitCollectorID,0)<>0 and T.RecDate between @FrDate and @ToDate" &
            IIf(Scheme = 0, "", " and T.SchemeCode=@Scheme") & " order by T.ChitCollectorID,T.RecDate,T.RecIssNo",
            TranStr, "@SavCode", SavCode, "@FrDate", DtpFrDate.Value.Date, "@ToDate", DtpToDate.Value.Date, "@Scheme", Scheme)
        If Dt.Rows.Count = 0 Then MsgBox("No Records Found") : Exit Sub
        ' The total row is appended only after the empty check, so it never stands alone. Its
        ' label sits in SavNo, and it sums Amount and Weight, so amounts of 500 and 1000 give
        ' 1500.
        Dim Total As DataRow = Dt.NewRow
        Total("SavNo") = "TOTAL" : Total("Amount") = 0 : Total("Weight") = 0
        For Each R As DataRow In Dt.Rows
            Total("Amount") += R("Amount") : Total("Weight") += R("Weight")
        Next
        Dt.Rows.Add(Total)
        Msf.DataSource = Dt
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
