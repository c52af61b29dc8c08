' FrmSavPendingDueReport: the open savings accounts joined between the dates whose instalments
' paid up to the To date (receipts on the savings code in SavTran and SavTranL, the closing entry
' left out) are fewer than the months due by then (one a month from joining, at most the
' scheme's number of instalments), with the instalments and amount pending. Opened by
' MnuSavingsPendingDueReport.
Partial Public Class FrmSavPendingDueReport
    Inherits System.Windows.Forms.Form

    Private Sub FrmSavPendingDueReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SavingsReportStart(CboScheme, DtpFrDate, DtpToDate)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim SavCode As Double = Val(SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
        If SavCode = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
        Dim Scheme As Integer = Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))
        Dim Paid As String = " from {0} T where T.SavNo=M.SavNo and T.SchemeCode=M.SchemeCode and T.CusCode=@SavCode and T.RecIss='R' and isnull(T.de,'')<>'Y' and isnull(T.Remarks,'')<>'Savings Closed' and T.RecDate<=@ToDate)"
        Dim Dt As DataTable = SKTable("select M.SavNo,C.CusName Name,C.Cell,S.SchemeName,M.JDate,M.Amount,S.No_Ins," &
            "(select count(*)" & String.Format(Paid, "SavTran") & "+(select count(*)" & String.Format(Paid, "SavTranL") & " PaidIns," &
            "(select max(T.RecDate)" & String.Format(Paid, "SavTran") & " LastPaid" &
            " from SavMaster M inner join " & MAINDB & ".dbo.Customer C on C.CusCode=M.Cuscode inner join " & MAINDB & ".dbo.Scheme S on S.SchemeCode=M.SchemeCode" &
            " where isnull(M.de,'')<>'Y' and isnull(M.closed,'')<>'Y' and M.JDate between @FrDate and @ToDate" & IIf(Scheme = 0, "", " and M.SchemeCode=@Scheme") & " order by M.SavNo",
            TranStr, "@SavCode", SavCode, "@FrDate", DtpFrDate.Value.Date, "@ToDate", DtpToDate.Value.Date, "@Scheme", Scheme)
        Dt.Columns.Add("DueIns", GetType(Integer)) : Dt.Columns.Add("Pending", GetType(Integer)) : Dt.Columns.Add("PendingAmount", GetType(Double))
        For Each R As DataRow In Dt.Select()
            Dim Due As Integer = DateDiff(DateInterval.Month, CDate(R("JDate")), DtpToDate.Value.Date) + 1
            If Val(R("No_Ins") & "") > 0 And Due > Val(R("No_Ins") & "") Then Due = Val(R("No_Ins") & "")
            R("DueIns") = Due
            R("Pending") = Due - Val(R("PaidIns") & "")
            R("PendingAmount") = CInt(R("Pending")) * Val(R("Amount") & "")
            If CInt(R("Pending")) <= 0 Then R.Delete()
        Next
        Dt.AcceptChanges()
        If Dt.Rows.Count = 0 Then MsgBox("No Records Found") : Exit Sub
        Msf.DataSource = Dt
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
