' FrmSavingsOnlineAccept: the closed savings accounts that a sales bill took (its Collection row of
' flag CH names the savings number) and that are not yet linked to it, between the dates. Accept
' (or Enter on a row) links the account to the bill as the closed-savings report's F3 does
' (SavMaster.OnLineAdjt and the bill's branch, number, RefNo, date, year and node, in TRAN and
' BACK). Opened by MnuSavingsOnlineAccept.
Partial Public Class FrmSavingsOnlineAccept
    Inherits System.Windows.Forms.Form

    Private Sub FrmSavingsOnlineAccept_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        VFrmSavingsOnlineAccept = True
        DtpFrDate.Value = ServerDate : DtpToDate.Value = ServerDate
    End Sub

    Private Sub FrmSavingsOnlineAccept_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        VFrmSavingsOnlineAccept = False
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Dt As DataTable = SKTable("select C.SavNo,(select top 1 CusName from " & MAINDB & ".dbo.Customer where CusCode=M.Cuscode) Name,C.RDate,C.RecIssNo,C.RefNo,C.Branch,C.YearControl,C.Node_Id,C.Amount,C.updated" &
            " from Collection C inner join SavMaster M on M.SavNo=C.SavNo where isnull(C.de,'')<>'Y' and isnull(C.Flag,'')='CH' and isnull(M.de,'')<>'Y' and isnull(M.closed,'')='Y' and isnull(M.OnRefNo,0)=0" &
            " and C.RDate between @FrDate and @ToDate order by C.RDate,C.RecIssNo", TranStr, "@FrDate", DtpFrDate.Value.Date, "@ToDate", DtpToDate.Value.Date)
        Msf.DataSource = Dt
        If Dt.Rows.Count = 0 Then MsgBox("No Records Found") : Exit Sub
        Msf.Focus()
    End Sub

    Private Sub CmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAccept.Click
        If Msf.DataSource Is Nothing OrElse Msf.Row < 1 OrElse Trim(Msf.Item(Msf.Row, "SavNo") & "") = "" Then MsgBox("Select the Savings") : Exit Sub
        Dim R As DataRow = CType(Msf.DataSource, DataTable).Rows(Msf.Row - 1)
        Dim Values() As Object = {"@SavNo", R("SavNo"), "@Branch", Val(R("Branch") & ""), "@RecIssNo", Val(R("RecIssNo") & ""), "@RefNo", Val(R("RefNo") & ""),
                                  "@UpDated", If(IsDBNull(R("updated")), CObj(R("RDate")), R("updated")), "@YearControl", Trim(R("YearControl") & ""), "@NodeId", Trim(R("Node_Id") & "")}
        For Each Db As String In New String() {"", BACKDB & ".Dbo."}
            SKExecute("update " & Db & "SavMaster set Transfered='',OnLineAdjt='Y',OnBranch=@Branch,OnRecIssNo=@RecIssNo,OnRefNo=@RefNo,OnUpDated=@UpDated,OnYearControl=@YearControl,OnNode_Id=@NodeId" &
                      " where SavNo=@SavNo and isnull(OnRefNo,0)=0 and isnull(closed,'')='Y'", TranStr, Values)
        Next
        MsgBox("UpDate Success.")
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Enter Then CmdAccept.PerformClick()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
