' Lists a sending branch's tags that are marked for another branch and not yet sent, then sends
' them all in one database transaction. Marked holds the shared filter; both the list and the save
' use it, so the tags saved are the ones matching the filter at save time, not the rows shown in
' the grid. The save reads the next numbers from BControl, writes them back, copies the tags into
' TagedBranch, and then stamps Taged. One SqlCommand carries a single parameter set through all of
' these statements.
Imports System.Data.SqlClient

' Branch issue (MnuBranchIssue): sends the tags marked for a branch (FrmJewelleryBranchIssueT) to
' it. The tags leave the stock of the sending branch (Taged: IDate, IType BI, the issue number
' from BControl BranchIssueNo and SendRefNo) and go on, with their transport details, to
' TagedBranch, where the receiving branch's screen (FrmJewelleryBranchReceiptsTaged) finds them:
' sent (SendRefNo) and not yet received (BRecdRefNo), of type BI, issued by the sending branch
' (IBranch), between the companies of the two branches (CompCode, TransCompCode).
Public Class FrmJewelleryBranchSendTaged

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmJewelleryBranchSendTaged_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both combos list the same branches, and a null Active flag counts as active.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by BranchCode", MainCon, "")
        CboToBranch = FillComboBox(CboToBranch, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by BranchCode", MainCon, "")
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        ' Any form's load takes the latest session date for ProjectCode 4. If there is none, the
        ' picker keeps its value and only a message is shown.
        Dim Rs As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read AndAlso Trim(Rs("Dates") & "") <> "" Then DtpDate.Value = Rs("Dates") Else MsgBox("Date Session Failed")
        Rs.Close()
    End Sub

    ''' <summary>The filter of the tags marked for the chosen branch and not yet sent.</summary>
    Private Function Marked(ByVal Cmd As SqlCommand) As String
        ' This adds @From and @To to the command it is given, so it must be called only once per
        ' command.
        Cmd.Parameters.AddWithValue("@From", CInt(CodePart(CboBranch.Text)))
        Cmd.Parameters.AddWithValue("@To", CInt(CodePart(CboToBranch.Text)))
        ' The text starts with the FROM clause, so callers put their own column list before it.
        ' CmdSave also strips this prefix and the "T." aliases to reuse the same WHERE clause on
        ' Taged.
        Return " from Taged T where isnull(T.TransBranch,0)=@To and T.Branch=@From and isnull(T.IDate,'')='' and isnull(T.de,'')<>'Y' and isnull(T.SendRefNo,0)=0"
    End Function

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        If CodePart(CboToBranch.Text) <= 0 Or CodePart(CboBranch.Text) <= 0 Then MsgBox("Invalid Branch") : CboToBranch.Focus() : Exit Sub
        Dim Da As New SqlDataAdapter("", TranStr)
        ' Marked adds its parameters to SelectCommand, the same command the adapter runs.
        Da.SelectCommand.CommandText = "select T.TagId,(select top 1 SubProName from " & MAINDB & ".dbo.SubProduct where SubCode=T.SubCode) SubProName,T.Pieces,T.GrsWeight,T.NetWeight,T.LRNo,T.TransPort" & Marked(Da.SelectCommand) & " order by T.TagId"
        Dim Dt As New DataTable
        Da.Fill(Dt)
        Msf.DataSource = Dt
        ' On an empty result, Compute gives DBNull, which prints as blank text.
        LblTotal.Text = "Tags : " & Dt.Rows.Count & "   Pieces : " & Dt.Compute("sum(Pieces)", "") & "   Weight : " & Dt.Compute("sum(GrsWeight)", "")
    End Sub

    ''' <summary>Sends the listed tags under the next branch issue number.</summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' This refreshes the list first, so the check below sees current data.
        CmdView_Click(CmdView, e)
        If Msf.Rows.Count <= 1 Then MsgBox("No Record Found") : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.Solsatro") <> MsgBoxResult.Yes Then Exit Sub
        Dim Con As New SqlConnection(TranStr), Tr As SqlTransaction = Nothing, IssNo As Double
        Try
            Con.Open()
            Tr = Con.BeginTransaction()
            ' The counters are read inside the transaction. For example, stored RefNo 41 and
            ' BranchIssueNo 7 give 42 and 8. With no BControl row, both stay 1 and YearControl
            ' stays empty.
            Dim Cmd As New SqlCommand("select isnull(RefNo,0)+1,isnull(BranchIssueNo,0)+1,isnull(YearControl,'') from BControl", Con, Tr)
            Dim Rd As SqlDataReader = Cmd.ExecuteReader()
            Dim RefNo As Double = 1, YearControl As String = ""
            IssNo = 1
            If Rd.Read Then RefNo = Rd(0) : IssNo = Rd(1) : YearControl = Rd(2)
            Rd.Close()
            ' Calling Marked once here puts @From and @To on Cmd for all three statements below.
            Dim Filter As String = Marked(Cmd)
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.Parameters.AddWithValue("@IssNo", IssNo)
            Cmd.Parameters.AddWithValue("@YearControl", YearControl)
            ' For example, issue 8, YearControl "A" and branch 3 give "BI8-A3".
            Cmd.Parameters.AddWithValue("@BillNo", "BI" & IssNo & "-" & YearControl & CodePart(CboBranch.Text))
            Cmd.Parameters.AddWithValue("@Date", DtpDate.Value.Date)
            Cmd.Parameters.AddWithValue("@CompCode", UCase(Trim(compcode)))
            Cmd.Parameters.AddWithValue("@Node", Node_ID)
            Cmd.Parameters.AddWithValue("@Staff", Val(frmSKSUNMAIN.lblusercode.Text))
            ' Parts are not zero-padded, so 9:05:07 is stored as "9:5:7".
            Cmd.Parameters.AddWithValue("@Time", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            Cmd.CommandText = "update BControl set RefNo=@RefNo,BranchIssueNo=@IssNo"
            Cmd.ExecuteNonQuery()
            ' This insert must run before the Taged update, because that update fills IDate and
            ' SendRefNo, and afterwards the filter matches no tags.
            Cmd.CommandText = "insert into TagedBranch (Itype,tagno,IDate,Procode,De,SubCode,TAGID,GrsWeight,LessWeight,lotno,OrderRepairNo,pieces,SizeCode,TagType,CompCode,MAKER,McFix,McGm,McPcs,McPer,RateId,PurRate,TransCompCode,WasGm,WasPer,WasFix,WasPcs,HMFix,HMGm,HMPcs,HMPer,Counter,DiamondAmt,DiamondWt,StoneAmt,StoneWt,IBranch,MarketRate,Node_Id,SendRefNo,RecIssNo,Branch,NetWeight,OpenCloseSet,PictPath,Remarks,BillNo,TransBranch,FormType,FormNo,LRDate,LRNo,No_Bags,TransPort)" &
                " select 'BI',TagNo,@Date,Procode,'N',SubCode,TagId,GrsWeight,LessWeight,LotNo,OrderRepairNo,Pieces,SizeCode,TagType,isnull(CompCode,@CompCode),Maker,McFix,McGm,McPcs,McPer,RateId,PurRate,TransCompCode,WasGm,WasPer,WasFix,WasPcs,HMFix,HMGm,HMPcs,HMPer,Counter,DiamondAmt,DiamondWt,StoneAmt,StoneWt,@From,MarketRate,@Node,@RefNo,@IssNo,Branch,NetWeight,OpenCloseSet,PictPath,Remarks,@BillNo,TransBranch,FormType,FormNo,LRDate,LRNo,No_Bags,TransPort" & Filter
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "update Taged set Transfered='',IDate=@Date,IType='BI',IBranch=@From,RecIssNo=@IssNo,IRefNo=@RefNo,IYearControl=@YearControl,SendRefNo=@RefNo,BillNo=@BillNo,INode_Id=@Node,IStaff=@Staff,IUpDated=@Date,IUpTime=@Time" & Replace(Filter, " from Taged T ", " ").Replace("T.", "")
            Cmd.ExecuteNonQuery()
            Tr.Commit()
        Catch ex As Exception
            ' Exit Sub skips the issue-number message and the refresh, while Finally still closes
            ' the connection.
            If Tr IsNot Nothing AndAlso Tr.Connection IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message)
            Exit Sub
        Finally
            Con.Close()
        End Try
        MsgBox("Issue No : " & IssNo, MsgBoxStyle.Information, "S.Solsatro")
        ' After a commit, the sent tags no longer match the filter, so this refresh drops them
        ' from the list.
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
