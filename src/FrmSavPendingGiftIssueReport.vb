' FrmSavPendingGiftIssueReport: the open savings accounts joined between the dates that have had
' no gift yet (no gift issue date on the account and no live gift issue row in GiftTrans), with
' their instalments and amount paid. Opened by MnuSavingsPendingGiftIssue.
Partial Public Class FrmSavPendingGiftIssueReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The dates and scheme list are set up by the shared start routine before any view.
    ''' </summary>
    Private Sub FrmSavPendingGiftIssueReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SavingsReportStart(CboScheme, DtpFrDate, DtpToDate)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' The savings code is the CusCode that marks receipt rows. A code of 0 stops here, before
        ' any query runs.
        Dim SavCode As Double = Val(SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
        If SavCode = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
        ' The scheme code is the number after the backtick, so "Gold`12" gives 12. A label without
        ' a backtick is read whole and gives 0, which drops the scheme filter.
        Dim Scheme As Integer = Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))
        ' The fragment closes its own subquery bracket. The count and the sum share it, so both
        ' read the same live SavTran receipts, with no date limit.
        Dim Paid As String = " from SavTran T where T.SavNo=M.SavNo and T.SchemeCode=M.SchemeCode and T.CusCode=@SavCode and T.RecIss='R' and isnull(T.de,'')<>'Y')"
        ' An account with no receipts still lists, with PaidIns 0 and PaidAmount 0.
        Dim Dt As DataTable = SKTable("select M.SavNo,C.CusName Name,C.Cell,S.SchemeName,M.JDate,M.Amount,(select count(*)" & Paid & " PaidIns,(select isnull(sum(T.Amount),0)" & Paid & " PaidAmount" &
            " from SavMaster M inner join " & MAINDB & ".dbo.Customer C on C.CusCode=M.Cuscode inner join " & MAINDB & ".dbo.Scheme S on S.SchemeCode=M.SchemeCode" &
            " where isnull(M.de,'')<>'Y' and isnull(M.closed,'')<>'Y' and M.GiftIssueDate is null and M.JDate between @FrDate and @ToDate" &
            " and not exists (select * from GiftTrans G where G.Savno=M.SavNo and isnull(G.de,'')<>'Y' and G.RecIss='I')" & IIf(Scheme = 0, "", " and M.SchemeCode=@Scheme") & " order by M.SavNo",
            TranStr, "@SavCode", SavCode, "@FrDate", DtpFrDate.Value.Date, "@ToDate", DtpToDate.Value.Date, "@Scheme", Scheme)
        If Dt.Rows.Count = 0 Then MsgBox("No Records Found") : Exit Sub
        Msf.DataSource = Dt
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
