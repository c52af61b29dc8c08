' FrmSavWeightReport: the weight the savings accounts bought between the dates (receipts on the
' savings code in SavTran, the closing entry left out), per account: instalments, amount, weight
' and the average rate, with the total. Opened by MnuSavingsPurchaseWeightReport.
Partial Public Class FrmSavWeightReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load prepares the scheme list and date range through SavingsReportStart. View checks the
    ''' savings code and runs one parameterised, grouped query over SavTran. It then adds an
    ''' average-rate column and a TOTAL row before binding the table to Msf. Nothing is shown unless
    ''' some account has receipts in the range.
    ''' </summary>
    Private Sub FrmSavWeightReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SavingsReportStart(CboScheme, DtpFrDate, DtpToDate)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim SavCode As Double = Val(SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
        ' Receipts are matched on this code, so a zero or unset value stops before any query runs.
        If SavCode = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
        ' A zero scheme code adds no scheme condition, so every scheme is included.
        Dim Scheme As Integer = Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))
        Dim Dt As DataTable = SKTable("select T.SavNo,max(C.CusName) Name,max(S.SchemeName) SchemeName,count(*) Ins,sum(T.Amount) Amount,sum(T.Weight) Weight" &
            " from SavTran T inner join " & MAINDB & ".dbo.Customer C on C.CusCode=T.TCusCode inner join " & MAINDB & ".dbo.Scheme S on S.SchemeCode=T.SchemeCode" &
            " where T.CusCode=@SavCode and T.RecIss='R' and isnull(T.de,'')<>'Y' and isnull(T.Remarks,'')<>'Savings Closed' and T.RecDate between @FrDate and @ToDate" &
            IIf(Scheme = 0, "", " and T.SchemeCode=@Scheme") & " group by T.SavNo order by T.SavNo",
            TranStr, "@SavCode", SavCode, "@FrDate", DtpFrDate.Value.Date, "@ToDate", DtpToDate.Value.Date, "@Scheme", Scheme)
        If Dt.Rows.Count = 0 Then MsgBox("No Records Found") : Exit Sub
        Dt.Columns.Add("AvgRate", GetType(Double))
        Dim Total As DataRow = Dt.NewRow
        Total("SavNo") = "TOTAL" : Total("Ins") = 0 : Total("Amount") = 0 : Total("Weight") = 0
        For Each R As DataRow In Dt.Rows
            ' Rate is amount per unit weight, rounded to two places: 10000 over 2.5 gives 4000.
            ' Rows with zero weight keep AvgRate empty.
            If Val(R("Weight") & "") <> 0 Then R("AvgRate") = Math.Round(Val(R("Amount") & "") / Val(R("Weight") & ""), 2)
            Total("Ins") += R("Ins") : Total("Amount") += R("Amount") : Total("Weight") += R("Weight")
        Next
        ' The total's rate divides summed amount by summed weight rather than averaging the row
        ' rates.
        If Val(Total("Weight") & "") <> 0 Then Total("AvgRate") = Math.Round(Val(Total("Amount") & "") / Val(Total("Weight") & ""), 2)
        ' Added only after the loop, so the TOTAL row never sums itself.
        Dt.Rows.Add(Total)
        Msf.DataSource = Dt
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
