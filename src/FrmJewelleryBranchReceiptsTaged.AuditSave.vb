' Stamps audit date, time and staff on branch-transfer stock rows in the receiving company's
' database once the user confirms. AuditSave first reads the working date from DateSession and
' checks the form's selections. It then works out the remote database prefixes from the Branch and
' ParamControl tables. Finally it runs four joined UPDATEs inside transactions on two connections,
' committing both or rolling both back in one shared exit block.
Imports System
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class FrmJewelleryBranchReceiptsTaged
    Inherits System.Windows.Forms.Form

    Private StkCompCode As String
    Dim r As Integer
    ''' <summary>
    ''' Branch number compared with TransBranch in every audit update.
    ''' </summary>
    Private StkBranch As Integer
    ''' <summary>
    ''' Set True only when DateSession returns a non-blank date; the failure paths set it False or
    ''' close the form.
    ''' </summary>
    Dim DateValid As Boolean
    Private TransferCompCode As String

    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker

#Region "Audit Cation"
    Private Sub AuditSave()
        If Trim(cboOnlineType.Text) = "" Then MsgBox("Invalid Receipt Type") : Exit Sub

        Dim RSTran As SqlClient.SqlDataReader
        ' The latest session date for ProjectCode 4 becomes the bill date. That value is later
        ' written as AuditDate, so the audit is dated by the session and not by the clock.
        RSTran = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If RSTran.Read Then
            If Trim(RSTran!Dates & "") <> "" Then
                DTPBillDate.Value = Format(RSTran!Dates, "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                RSTran.Close()
                Me.Close()
                Exit Sub
            End If
            RSTran.Close()
        Else
            RSTran.Close()
            MsgBox("Date Session Failed")
            Me.Close() : Exit Sub
        End If

        Dim AuditCon, ReAuditCon As SqlClient.SqlConnection 'New added on 03-03-2016
        Dim AuditCMD, ReAuditCMD As SqlClient.SqlCommand 'New added on 03-03-2016
        Dim AuditRs, ReAuditRs As SqlClient.SqlDataReader 'new added on 03-03-2016
        Dim AuditTran, ReAuditTran As SqlClient.SqlTransaction 'new added on 03-03-2016
        Dim SERVERNAME, TRANTABLE, TODBNAME, TRANTABLE2 As String
        Dim Billenti1, billenti2 As String
        Dim BillSno As Long, Con2 As Double
        Dim Con1 As Integer, TrnCount As Integer, Errtrap As Integer
        SERVERNAME = ""
        TRANTABLE2 = ""
        TODBNAME = ""
        Con1 = 0 : TrnCount = 0
        Con2 = 1

        ' Combo items carry their number after a backtick. For "Main`12", InStr returns 5, Mid
        ' starts at 6 and Val gives 12. Text with no backtick makes InStr 0, so Mid returns the
        ' whole text and Val("Main") is 0, which is rejected.
        If Val(Trim(Mid(cboBranch.Text, InStr(Trim(cboBranch.Text), "`") + 1))) = 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Val(Trim(Mid(cboToBranch.Text, InStr(Trim(cboToBranch.Text), "`") + 1))) = 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Trim(StkCompCode) = "" Then MsgBox("Invalid Branch") : Exit Sub
        If Trim(TransferCompCode) = "" Then MsgBox("Invalid Branch") : Exit Sub
        If Val(Trim(Mid(CmbPartyP.Text, InStr(Trim(CmbPartyP.Text), "`") + 1))) = 0 Then MsgBox("Invalid PartyName") : Exit Sub
        ' The grid must have more than two rows before anything is audited.
        If msf.Rows.Count <= 2 Then MsgBox("Invalid Items") : Exit Sub

        LblProcessing.Text = "Processing " & vbCrLf & "Check the Datas..." : LblProcessing.Refresh()

        SERVERNAME = ""
        Dim TranRs As SqlClient.SqlDataReader
        ' The transfer branch is found by the first five characters of TransferTranDB, matched
        ' against Branch.CompCode through MainCon.
        TranRs = SKDATA("Select * from .dbo.Branch with (nolock) where CompCode='" & Mid(Trim(TransferTranDB), 1, 5) & "'", MainCon)
        If TranRs.Read Then
            SERVERNAME = Trim(TranRs!ServerName & "")
            TranRs.Close()
        Else
            MsgBox("Transfer Branch Not Exitst") : LblProcessing.Text = "" : TranRs.Close() : Exit Sub
        End If
        If Trim(SERVERNAME) = "" Then MsgBox("Invalid Transfer Server") : LblProcessing.Text = "" : Exit Sub

        ''Transfer Server Name

        SERVERNAME = "[" & Trim(SERVERNAME) & "]"
        TranRs = SKDATA("Select * from ParamControl where ParamCode='ESTIMATECODE'", TransferMainCon)
        If TranRs.Read Then
            If Trim(TranRs!ParamText & "") = "" Then
                GoTo JAI
            End If
            ' With an ESTIMATECODE value, the target database is that text plus the last four
            ' characters of TranDB. For TranDB "XYZ1234" the length is 7, so Mid starts at 4 and
            ' appends "1234".
            TRANTABLE = SERVERNAME & "." & Trim(TranRs!ParamText & "") & Mid(Trim(TranDB), Len(Trim(TranDB)) - 3) & ".Dbo."
            TODBNAME = Trim(TranRs!ParamText & "") & Mid(Trim(TranDB), Len(Trim(TranDB)) - 3) & ".Dbo."
            TranRs.Close()
        Else
' Reached both when ParamControl has no row and when its ParamText is blank. Either way the reader
' is closed here and TransferTranDB is used directly.
JAI:
            TranRs.Close()
            TRANTABLE = SERVERNAME & "." & Trim(TransferTranDB) & ".Dbo."
            TODBNAME = Trim(TransferTranDB) & ".Dbo."
        End If

        TranRs = SKDATA("select * from .dbo.Branch with (nolock) where compcode='" & Trim(CompCode) & "'", TransferMainCon)
        If TranRs.Read Then
            ' Prefix for the local company's own server and database. It locates the received-tags
            ' table that every update joins against. If no Branch row matches, it stays empty and
            ' the table name has no server prefix.
            TRANTABLE2 = "[" & Trim(TranRs!ServerName & "") & "]." & TranDB & ".Dbo."
        End If
        TranRs.Close()

        Dim StrEST As String
        StrEST = Trim(StrEstimate)
        EntMode = 1

        'MODIFIED ON 06-03-2016
        Billenti1 = MsgBox("Do You Want Audit", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.SOLSATRO")


        'Modified on 06-03-2016
        If Billenti1 = vbYes Then

            LblProcessing.Text = "Processing " & vbCrLf & "Start..." : LblProcessing.Refresh()

            Errtrap = 0

            ' From here any runtime error jumps to AuditErr, which is also where normal execution
            ' falls through to. Err.Description is what tells the two cases apart.
            On Error GoTo AuditErr

            AuditCon = New SqlClient.SqlConnection(TransferTranStr) 'New added on 03-03-2016
            ReAuditCon = New SqlClient.SqlConnection(TranStr) 'New added on 03-03-2016
            AuditCon.Open() 'New added on 03-03-2016
            ReAuditCon.Open() 'New added on 03-03-2016
            ' A throwaway query on the transfer connection whose reader is closed at once.
            AuditCMD = New SqlClient.SqlCommand("Select * from sysobjects", AuditCon) 'New added on 03-03-2016
            AuditRs = AuditCMD.ExecuteReader 'New added on 03-03-2016
            If AuditRs.IsClosed = False Then AuditRs.Close() 'New added on 03-03-2016

            ReAuditCMD = New SqlClient.SqlCommand("select * from Bcontrol", ReAuditCon)
            ReAuditRs = ReAuditCMD.ExecuteReader
            If ReAuditRs.Read Then
                If (ReAuditRs!RefNo Is DBNull.Value) = False Then
                    Con2 = ReAuditRs!RefNo + 1
                End If
            End If
            If ReAuditRs.IsClosed = False Then ReAuditRs.Close()

            AuditTran = AuditCon.BeginTransaction 'New added on 03-03-2016
            ReAuditTran = ReAuditCon.BeginTransaction 'New added on 03-03-2016

            ' Errors before this point happen before any transaction exists, so AuditErr only
            ' rolls back when Errtrap is 1.
            Errtrap = 1

            MainForm.RSS = SKDATA("select * from " & TranDB & ".Dbo.BControl", MainCon)
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

            MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & TranDB & ".Dbo.BControl", MainCon)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            BillSno = 1 : Con2 = 1 : billenti2 = ""
            If MainForm.RSS.Read Then
                If (MainForm.RSS!RefNo Is DBNull.Value) = False Then Con2 = MainForm.RSS!RefNo + 1
                billenti2 = IIf(MainForm.RSS!YearControl & "" = "", "", MainForm.RSS!YearControl)
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

            AuditCMD = New SqlClient.SqlCommand("select * from DPurchase where 1=2", AuditCon)
            AuditCMD.Transaction = AuditTran
            ReAuditCMD = New SqlClient.SqlCommand("select * from DPurchase where 1=2", ReAuditCon)
            ReAuditCMD.Transaction = ReAuditTran

            ' A no-op update on BControl inside ReAuditTran. It makes the transaction write to
            ' those rows, so they stay locked until commit or rollback.
            ReAuditCMD.CommandText = "update BControl set RefNo=RefNo"
            ReAuditCMD.ExecuteNonQuery()

            ' Both commands get 720-second timeouts because the cross-server joined updates can
            ' run long.
            ReAuditCMD.CommandTimeout = 720
            AuditCMD.CommandTimeout = 720

            AuditCMD.Parameters.AddWithValue("@StkCompCode", Trim(StkCompCode))
            AuditCMD.Parameters.AddWithValue("@TransferCompCode", TransferCompCode)

            ' Marks tagged rows that were sent but not yet branch-received and not flagged 'Y' in
            ' De, matched on TagId, Procode, Subcode and IDate. AuditTime is built without
            ' padding, so 9:05:07 is stored as "9:5:7".
            AuditCMD.CommandText = "UpDate " & TODBNAME & "TagedBranch set AuditDate='" & Format(DTPBillDate.Value, "dd/MMM/yyyy") & "',AuditTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',AuditStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & " from " & TODBNAME & "TagedBranch T," & TRANTABLE2 & "SKTAGEDBRANCHRecdSKSKSK" & Trim(Node_ID) & " S with (nolock) where  S.TagId=T.TagId and S.Procode=T.Procode and S.Subcode=T.Subcode and T.IDate=S.IDate and TransBranch=" & Val(StkBranch) & " and isnull(SendRefNo,0)<>0 and isnull(De,'')<>'Y' and isnull(BRecdRefNo,0)=0  and isnull(TransCompCode,'')=@StkCompCode and CompCode=@TransferCompCode "
            AuditCMD.ExecuteNonQuery()

            ' Same stamp and filters, applied to the tag stone table.
            AuditCMD.CommandText = "UpDate " & TODBNAME & "TagStoneBranch set AuditDate='" & Format(DTPBillDate.Value, "dd/MMM/yyyy") & "',AuditTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',AuditStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & " from " & TODBNAME & "TagStoneBranch T," & TRANTABLE2 & "SKTAGEDBRANCHRecdSKSKSK" & Trim(Node_ID) & " S with (nolock)  where S.TagId=T.TagId and S.Procode=T.Procode and S.Subcode=T.Subcode and T.IDate=S.IDate   and TransBranch=" & Val(StkBranch) & " and isnull(SendRefNo,0)<>0 and isnull(De,'')<>'Y' and isnull(BRecdRefNo,0)=0  and isnull(TransCompCode,'')=@StkCompCode and CompCode=@TransferCompCode "
            AuditCMD.ExecuteNonQuery()

            ' Same stamp and filters, applied to the non-tagged table.
            AuditCMD.CommandText = "UpDate " & TODBNAME & "NonTagedBranch set AuditDate='" & Format(DTPBillDate.Value, "dd/MMM/yyyy") & "',AuditTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',AuditStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & " from " & TODBNAME & "NonTagedBranch T," & TRANTABLE2 & "SKTAGEDBRANCHRecdSKSKSK" & Trim(Node_ID) & " S  with (nolock)where S.TagId=T.TagId and S.Procode=T.Procode and S.Subcode=T.Subcode and T.IDate=S.IDate   and TransBranch=" & Val(StkBranch) & " and isnull(SendRefNo,0)<>0 and isnull(De,'')<>'Y' and isnull(BRecdRefNo,0)=0  and isnull(TransCompCode,'')=@StkCompCode and CompCode=@TransferCompCode "
            AuditCMD.ExecuteNonQuery()

            ' Same stamp and filters, applied to the non-tagged stone table, the last of the four
            ' updates.
            AuditCMD.CommandText = "UpDate " & TODBNAME & "NonTagStoneBranch set AuditDate='" & Format(DTPBillDate.Value, "dd/MMM/yyyy") & "',AuditTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',AuditStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & " from " & TODBNAME & "NonTagStoneBranch T," & TRANTABLE2 & "SKTAGEDBRANCHRecdSKSKSK" & Trim(Node_ID) & " S  with (nolock) where S.TagId=T.TagId and S.Procode=T.Procode and S.Subcode=T.Subcode and T.IDate=S.IDate   and TransBranch=" & Val(StkBranch) & " and isnull(SendRefNo,0)<>0 and isnull(De,'')<>'Y' and isnull(BRecdRefNo,0)=0  and isnull(TransCompCode,'')=@StkCompCode and CompCode=@TransferCompCode "
            AuditCMD.ExecuteNonQuery()

AuditErr:
            ' An empty description means all four updates ran without error. Both transactions
            ' then commit and the view is refreshed through CmdView_Click.
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                If Errtrap = 1 Then
                    ' The local transaction is rolled back before the transfer one, mirroring the
                    ' commit order below.
                    ReAuditTran.Rollback()
                    AuditTran.Rollback()
                    LblProcessing.Text = "Error Kindly ReTry"
                End If
            Else
                ReAuditTran.Commit()
                AuditTran.Commit()
                Errtrap = 0
                LblProcessing.Text = "Audit Completed"
                LblProcessing.Refresh()
                MsgBox("Audit Over")
                CmdView_Click(CmdView, SKClick)
            End If
            ' Both connections are closed whatever the outcome, once the transactions have been
            ' committed or rolled back.
            If ReAuditCon IsNot Nothing Then ReAuditCon.Close()
            If AuditCon IsNot Nothing Then AuditCon.Close()
        End If

    End Sub

#End Region


End Class
