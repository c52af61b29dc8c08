' Receives outstanding balances transferred from another branch when Enter is pressed in the party
' combo, and fills that combo with parties on F1. The Enter path checks the form, finds the
' sending branch's server and database name, reserves new reference and receipt numbers, and
' copies pending OutstandingBranch rows into a per-node scratch table. It then rewrites those rows
' as local receipts, appends them to the local Outstanding table, posts a pair of Collection rows
' for each grouped result, and stamps the source rows as received. The GetRef and Checktable
' writes run inside two SqlClient transactions, one on each connection. The handler at label 1
' commits both when no error was raised and rolls both back otherwise.
Partial Public Class FrmOutstandingsTransferReceived
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter runs the whole receive-and-post sequence and F1 reloads the party list; any other key
    ''' does nothing.
    ''' </summary>
    Private Sub CmbPartyP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbPartyP.KeyDown
        Dim rs As ADODB.Recordset
        If e.KeyCode = Keys.Enter Then
            If Trim(cboOnlineType.Text) = "" Then MsgBox("Invalid Receipt Type") : Exit Sub
            ' The bill date is not left to the user but forced to the latest session date for
            ' ProjectCode 4. Without a row, or with an empty date, the form closes so nothing is
            ' posted outside a session.
            Dim RsData As SqlClient.SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
            If RsData.Read = True Then
                If Trim(RsData!Dates & "") <> "" Then
                    DtpBillDate.Value = Format(RsData!Dates, "dd/MMM/yyyy")
                    DateValid = True
                Else
                    MsgBox("Date Session Failed") : DateValid = False : Me.Close() : Exit Sub
                End If
            Else
                MsgBox("Date Session Failed") : Me.Close() : Exit Sub
            End If
            Dim SelStr As String = ""
            Dim TranSelect As String = ""
            Dim OrgTable As String = ""
            Dim i As Integer = 0
            Dim RefNo As Integer = 0
            Dim RecIssNo As Long
            Dim StrsSelect As String = ""
            Dim StrSelect As String
            Dim RefNoDate As Double = 1
            rs = New ADODB.Recordset
            ' Combo texts hold 'Name`Code', and the code is the text after the backtick. For
            ' 'North`3', InStr returns 6 and Mid from 7 yields '3'. Without a backtick InStr is 0,
            ' Mid starts at 1, and Val of a name is 0, so the entry is rejected.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then : MsgBox("Invalid Branch") : Exit Sub : End If
            If Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 0 Then : MsgBox("Invalid Branch") : Exit Sub : End If
            If Trim(StkCompCode) = "" Then : MsgBox("Invalid Branch") : Exit Sub : End If
            If Trim(TransferCompCode) = "" Then : MsgBox("Invalid Branch") : Exit Sub : End If
            If Val(Trim(Mid(CmbPartyP.Text, InStr(Trim(CmbPartyP.Text), "`") + 1))) = 0 Then : MsgBox("Invalid PartyName") : Exit Sub : End If
            ' The grid must have at least three rows, counting any fixed header rows, before
            ' anything is posted.
            If Msf.Rows.Count <= 2 Then : MsgBox("Invalid Items") : Exit Sub : End If
            ' Refresh repaints the label at once, because the work below runs on the UI thread
            ' without yielding.
            LblProcessing.Text = "Processing " & vbNewLine & "Check the Datas"
            LblProcessing.Refresh()
            ' Column list shared by the pull into the scratch table and the copy into Outstanding.
            ' Both INSERT … SELECT statements use it for target and source, so all three tables
            ' must carry these columns. A blank list stops the run.
            StrsSelect = FetchCol("OutStanding", "T", TranCon, 1)
            If Trim(StrsSelect) = "" Then : MsgBox("DATA MISMATCHING") : LblProcessing.Text = "" : Exit Sub : End If
            SelStr = ""
            ' The first five characters of TransferTranDB serve as the company code for finding
            ' the sending branch's server. The name is then bracketed so it can prefix four-part
            ' table names.
            RsData = SKDATA("Select * from .dbo.Branch with (nolock) where CompCode='" & Mid(Trim(TransferTranDB), 1, 5) & "'", MainCon)
            If RsData.Read = True Then
                SelStr = Trim(RsData!ServerName & "")
            Else
                MsgBox("Transfer Branch Not Exitst") : LblProcessing.Text = "" : Exit Sub
            End If
            If Trim(SelStr) = "" Then : MsgBox("Invalid Transfer Server") : LblProcessing.Text = "" : Exit Sub : End If
            SelStr = "[" & Trim(SelStr) & "]"
            ' When the sending side defines ESTIMATECODE, the database name becomes that text plus
            ' the last four characters of TRANDB. For TRANDB 'TRN1234', Mid from position 4 gives
            ' '1234'. SelStr carries the server prefix for the cross-server read, while OrgTable
            ' holds only database and schema for the update run on the transfer connection.
            RsData = SKDATA("Select * from ParamControl where ParamCode='ESTIMATECODE'", TransferMainCon)
            If RsData.Read = True Then
                If Trim(RsData!ParamText & "") <> "" Then
                    SelStr = SelStr & "." & Trim(RsData!ParamText & "") & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
                    OrgTable = Trim(RsData!ParamText & "") & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
                Else : GoTo OK1
                End If
            Else
' Fallback when ESTIMATECODE is missing or blank: the transfer database name itself is used for
' both prefixes.
OK1:            SelStr = SelStr & "." & Trim(TransferTranDB) & ".Dbo." : OrgTable = Trim(TransferTranDB) & ".Dbo."
            End If
            ' TranSelect addresses this branch's own database through its server, so the final
            ' update on the transfer connection can join back to the scratch table. It stays empty
            ' when no Branch row matches compcode.
            RsData = SKDATA("select * from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "'", TransferMainCon)
            If RsData.Read = True Then
                TranSelect = "[" & Trim(RsData!ServerName & "") & "]." & TRANDB & ".Dbo."
            End If
            Dim OTag As String
            ' OTag prefixes every local table written below: the scratch table, Outstanding and
            ' Collection.
            OTag = Trim(StrEstimate)
            EntMode = 1
            LblProcessing.Text = "Processing " & vbNewLine & "Confirmation Messages"
            LblProcessing.Refresh()
            ' Nothing is written to the database before this confirmation, and answering No ends
            ' the handler.
            Dim StrN As String = MsgBox("Do You Want Save", vbQuestion + vbYesNo, "R.PRAKASH")
            If StrN = vbYes Then
                LblProcessing.Text = "Processing " & vbNewLine & "Start" : LblProcessing.Refresh() : i = 0
                ' From here on, any runtime error jumps to label 1. Normal completion also falls
                ' through to that label, with an empty Err.Description, and that emptiness is what
                ' selects commit over rollback.
                On Error GoTo 1
                ' TransTranCon is opened with TransferTranStr and TransferCon with TranStr. GetRef
                ' always runs on TransferCon and Checktable on TransTranCon.
                Dim TransTranCon As New SqlClient.SqlConnection(TransferTranStr)
                Dim TransferCon As New SqlClient.SqlConnection(TranStr)
                Dim Checktable As SqlClient.SqlCommand
                Dim Checkreader As SqlClient.SqlDataReader
                TransTranCon.Open()
                TransferCon.Open()
                ' A query on the transfer connection, run before any transaction begins, so an
                ' unreachable or unusable transfer database raises its error while there is
                ' nothing to roll back.
                Checktable = New SqlClient.SqlCommand("Select * from sysobjects", TransTranCon)
                Checkreader = Checktable.ExecuteReader
                If Not Checkreader.IsClosed Then Checkreader.Close()
                Dim GetRef As New SqlClient.SqlCommand("select * from Bcontrol", TransferCon)
                Dim GetReadRef As SqlClient.SqlDataReader
                GetReadRef = GetRef.ExecuteReader
                If GetReadRef.Read = True Then
                    If Not IsDBNull(GetReadRef!RefNo) Then RefNoDate = (GetReadRef!RefNo) + 1
                End If
                If Not GetReadRef.IsClosed Then GetReadRef.Close()

                Dim InsTran As SqlClient.SqlTransaction
                Dim InsTransfer As SqlClient.SqlTransaction
                InsTran = TransTranCon.BeginTransaction
                InsTransfer = TransferCon.BeginTransaction
                ' i = 1 marks that both transactions exist. The handler rolls back only when i is
                ' 1, so an error while opening connections does not try to roll back transactions
                ' that were never started.
                i = 1
                MainForm.RSS = SKDATA("select * from " & TRANDB & ".Dbo.BControl", MainCon)
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' Both counters default to 1 when BControl has no row or holds nulls. Otherwise
                ' each is the stored value plus one, so a stored RefNo of 57 gives 58. These are
                ' the values posted below.
                RecIssNo = 1 : RefNoDate = 1
                Dim YearControl As String = ""
                If MainForm.RSS.Read Then
                    If IsDBNull(MainForm.RSS!RefNo) = False Then RefNoDate = MainForm.RSS!RefNo + 1
                    If Not IsDBNull(MainForm.RSS!OutStandTransferReceiptNo) Then RecIssNo = (MainForm.RSS!OutStandTransferReceiptNo + 1)
                    YearControl = IIf(MainForm.RSS!YearControl & "" = "", "", MainForm.RSS!YearControl)
                End If
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                ' Both commands start with placeholder SELECTs and are bound to their connection's
                ' transaction, because SqlClient refuses to execute a command on a connection with
                ' a pending local transaction unless Transaction is set. CommandText is replaced
                ' before each use.
                Checktable = New SqlClient.SqlCommand("select * from DPurchase where 1=2", TransTranCon)
                Checktable.Transaction = InsTran
                GetRef = New SqlClient.SqlCommand("select * from DPurchase where 1=2", TransferCon)
                GetRef.Transaction = InsTransfer
                ' The advanced counters are written inside InsTransfer, so a rollback also
                ' releases the reserved RefNo and receipt number. RefNo goes to BControl in
                ' TransferCon's own database, and the receipt number goes to TRANDB's BControl.
                GetRef.CommandText = "update BControl set RefNo=" & Val(RefNoDate)
                GetRef.ExecuteNonQuery()
                ' The 720-second timeout covers the long cross-server statements that follow. The
                ' RefNo update above ran with the default timeout.
                GetRef.CommandTimeout = 720
                Checktable.CommandTimeout = 720
                GetRef.CommandText = "update " & TRANDB & ".Dbo.BControl set OutStandTransferReceiptNo=" & RecIssNo & " "
                GetRef.ExecuteNonQuery()
                With Msf
                    Dim CurStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
                    CurStyle = .Styles.Add("Yellow")
                    CurStyle.BackColor = Color.Yellow
                ' The Node_ID suffix keeps each workstation's scratch table apart. The table is
                ' passed to SKCLEAR and then recreated empty from Outstanding's structure, since
                ' SELECT INTO with 1=2 copies the columns but no rows. Both calls go through
                ' TranCon, not through either transactional connection.
                SKCLEAR(OTag & "OutstandingSRR" & Trim(Node_ID), TranCon)
                SKCREATE("Select * into " & OTag & "OutstandingSRR" & Trim(Node_ID) & " From Outstanding where 1=2", TranCon)
                LblProcessing.Text = "Processing " & vbNewLine & "Datas Download"
                LblProcessing.Refresh()
                GetRef.Parameters.Clear()
                GetRef.Parameters.AddWithValue("@StkCompCode", Trim(StkCompCode))
                GetRef.Parameters.AddWithValue("@TransferCompCode", TransferCompCode & "")
                ' Pulls only rows that the sending side addressed to this branch (TransBranch =
                ' StkBranch, TransCompCode = StkCompCode). The rows must also belong to the
                ' transfer company, not be deleted, and not yet be received (BRecdRefNo null or
                ' 0).
                GetRef.CommandText = "Insert Into " & OTag & "OutstandingSRR" & Trim(Node_ID) & "(" & StrsSelect & ") Select " & StrsSelect & " from " & SelStr & "OutstandingBranch T with (nolock) where TransBranch=" & Val(StkBranch) & " and isnull(De,'')<>'Y' and isnull(BRecdRefNo,0)=0  and isnull(TransCompCode,'')=@StkCompCode and CompCode=@TransferCompCode "
                GetRef.ExecuteNonQuery()

                LblProcessing.Text = "Processing " & vbNewLine & "Datas Update "
                LblProcessing.Refresh()
                GetRef.Parameters.Clear()
                GetRef.Parameters.AddWithValue("@YearControl", YearControl)
                GetRef.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                ' SQL Server evaluates every SET expression against the row's values before the
                ' update. So the Adjt* columns keep the original RefNo, RecIssNo, RDate, times and
                ' YearControl, and the CompCode/TransCompCode and Branch/TransBranch pairs are
                ' swapped: a row with CompCode 'A' and TransCompCode 'B' ends with 'B' and 'A'.
                ' UpTime is written unpadded, e.g. 9:5:7.
                GetRef.CommandText = "UpDate " & OTag & "OutstandingSRR" & Trim(Node_ID) & " set CompCode=TransCompCode,Branch=TransBranch,RecIssNo=" & RecIssNo & ",YearControl=@YearControl,CashCounterCode=@CashCounterCode,UpStaff='" & Val(frmSKSUNMAIN.lblusercode.Text) & "',Btype='BR',Transfered='',RDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',RefNo=" & RefNoDate & ",AdjtRefNo=RefNo,AdjtRecIssNo=RecIssNo,AdjtDated=RDate,AdjtUpTime=UpTime,AdjtUpDated=UpDated,AdjtYearControl=YearControl,UpDated='" & Now.Date.ToString("dd/MMM/yyyy") & "',UpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',TransBranch=Branch,TransCompCode=CompCode"
                GetRef.ExecuteNonQuery()

                LblProcessing.Text = "Processing " & vbNewLine & "Datas Finalizing "
                LblProcessing.Refresh()
                ' Appends the rewritten rows to the local Outstanding table inside InsTransfer.
                ' The scratch table is kept for the final join that marks the source rows.
                GetRef.CommandText = "Insert Into " & OTag & "OutStanding(" & StrsSelect & ") Select " & StrsSelect & " from " & OTag & "OutstandingSRR" & Trim(Node_ID) & " T "
                GetRef.ExecuteNonQuery()

                Dim CusStr As String
                Dim TotalWt As Double
                Dim Amount As Double
                Dim BType As String
                Dim fn As String
                Dim xFlag As String
                Dim Metal As Double
                Dim Rate As Double
                Dim BCheckCode As Double
                Dim Timno As Double
                Dim Pcs As Integer
                CusStr = ""
                Dim TCusCode As Double
                ' One bill number is shared by every Collection row of this run: 'TR', then the
                ' cash counter code, receipt number, '-', YearControl and from-branch code.
                ' Counter 2, receipt 15, YearControl 'AB' and branch 3 give 'TR215-AB3'.
                fn = "TR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecIssNo) & "-" & YearControl & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                xFlag = "CR"
                ' Selects the Outstanding rows carrying this run's date, RefNo, receipt number,
                ' year, to-branch code and cash counter. It groups them by customer, counter
                ' customer, flag, direction, bill type, metal, rate, invoice and order, summing
                ' amount and weight. The command runs on TranCon, not on either transactional
                ' connection.
                CusStr = "select InvoiceNo,RecIss,flag,BType BillType,ISNULL(CusCode,0) TCusCode,AgainstCusCode Code,sum(isnull(amount,0)) Amount,ISNULL(sum(ISNULL(weight,0)),0) Wt,Metal,Rate,OrderNo from " & OTag & "OutStanding D with (nolock) where RDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and refno=" & RefNoDate & " and recissno=" & RecIssNo & " and yearcontrol=@YearControl and branch=" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & " and cashcountercode=@CashCounterCode group by cuscode,AgainstCusCode,Flag,RecIss,BType,Metal,Rate,InvoiceNo,OrderNo "
                Dim CusCmd As New SqlClient.SqlCommand(CusStr, TranCon)
                CusCmd.Parameters.AddWithValue("@YearControl", YearControl)
                CusCmd.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                If CusCmd.Connection.State <> 0 Then CusCmd.Connection.Close()
                CusCmd.Connection.Open()
                RsData = CusCmd.ExecuteReader
                BType = "BR"
                r = 0
                While RsData.Read
                    ' Every working value is reset for each group, so a null column in one row
                    ' cannot carry the previous row's value forward.
                    TCusCode = 0 : BCheckCode = 0 : Amount = 0 : TotalWt = 0 : Metal = 0 : Rate = 0 : Timno = 0 : Pcs = 0 : xFlag = "" : BType = ""
                    If Not IsDBNull(RsData!tcuscode) Then TCusCode = RsData!tcuscode
                    If Not IsDBNull(RsData!code) Then BCheckCode = RsData!code
                    If Not IsDBNull(RsData!amount) Then Amount = RsData!amount
                    If Not IsDBNull(RsData!wt) Then TotalWt = RsData!wt
                    If Not IsDBNull(RsData!flag) Then xFlag = RsData!flag
                    If Not IsDBNull(RsData!BillType) Then BType = RsData!BillType
                    ' The receipt type picks the flag for the customer-side entry. ADVANCE gives
                    ' ADR for R rows and ADI otherwise, ORDERADVANCE gives OR, WORNOUT gives WO,
                    ' and anything else gives CR. Every branch overwrites the flag read from the
                    ' row.
                    If UCase(Trim(cboOnlineType.Text)) = "ADVANCE" Then
                        If Trim(UCase(RsData!RecIss & "")) = "R" Then : xFlag = "ADR" : Else : xFlag = "ADI" : End If
                    Else
                        If UCase(Trim(cboOnlineType.Text)) = "ORDERADVANCE" Then
                            xFlag = "OR"
                        Else
                            If UCase(Trim(cboOnlineType.Text)) = "WORNOUT" Then
                                xFlag = "WO"
                            Else
                                xFlag = "CR"
                            End If
                        End If
                    End If
                    ' First entry, for the selected party: CusCode is the party, AgainstCusCode
                    ' and TCusCode are the group's CusCode, and Flag is TRAN. StrsSelect is reused
                    ' as the column list and built in lockstep with StrSelect, so a column added
                    ' to one must be added to the other at the same position.
                    StrsSelect = "CusCode,"
                    StrSelect = Val(Trim(Mid(CmbPartyP.Text, InStr(Trim(CmbPartyP.Text), "`") + 1))) & ","

                    StrsSelect = StrsSelect & "RDate,"
                    StrSelect = StrSelect & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrsSelect = StrsSelect & "AgainstCusCode,"
                    StrSelect = StrSelect & Val(TCusCode) & ","

                    StrsSelect = StrsSelect & "TCusCode,"
                    StrSelect = StrSelect & Val(TCusCode) & ","

                    StrsSelect = StrsSelect & "BillDate,"
                    StrSelect = StrSelect & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrsSelect = StrsSelect & "InvDate,"
                    StrSelect = StrSelect & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrsSelect = StrsSelect & "BillNo,"
                    StrSelect = StrSelect & "@BillNo,"

                    StrsSelect = StrsSelect & "OrderNo,"
                    StrSelect = StrSelect & "@OrderNo,"

                    StrsSelect = StrsSelect & "BType,"
                    StrSelect = StrSelect & "'TRAN',"

                    StrsSelect = StrsSelect & "InvoiceNo,"
                    StrSelect = StrSelect & "@InvoiceNo,"


                    StrsSelect = StrsSelect & "Weight,"
                    ' Weight is written with one decimal and amount with two, so 12.34 becomes
                    ' 12.3 and 1234.5 becomes 1234.50.
                    StrSelect = StrSelect & Format(Val(TotalWt), "0.0") & ","

                    StrsSelect = StrsSelect & "Amount,"
                    StrSelect = StrSelect & Format(Val(RsData!Amount & ""), "0.00") & ","

                    StrsSelect = StrsSelect & "Flag,"
                    StrSelect = StrSelect & "'TRAN',"

                    StrsSelect = StrsSelect & "RefNo,"
                    StrSelect = StrSelect & Val(RefNoDate) & ","

                    StrsSelect = StrsSelect & "RecIssNo,"
                    StrSelect = StrSelect & Val(RecIssNo) & ","

                    StrsSelect = StrsSelect & "YearControl,"
                    StrSelect = StrSelect & "@YearControl,"

                    StrsSelect = StrsSelect & "Branch,"
                    ' Branch is this branch's StkBranch, while IssBranch and TransBranch below
                    ' carry the from-branch code parsed from CboBranch.
                    StrSelect = StrSelect & Val(StkBranch) & ","

                    StrsSelect = StrsSelect & "IssBranch,"
                    StrSelect = StrSelect & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrsSelect = StrsSelect & "CashCounterCode,"
                    StrSelect = StrSelect & "@CashCounterCode,"

                    StrsSelect = StrsSelect & "Node_Id,"
                    StrSelect = StrSelect & "@NodeId,"

                    StrsSelect = StrsSelect & "upstaff,"
                    StrSelect = StrSelect & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                    StrsSelect = StrsSelect & "updated,"
                    StrSelect = StrSelect & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                    StrsSelect = StrsSelect & "uptime,"
                    StrSelect = StrSelect & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrsSelect = StrsSelect & "edi,"
                    StrSelect = StrSelect & "'N',"

                    StrsSelect = StrsSelect & "de,"
                    StrSelect = StrSelect & "'N',"

                    StrsSelect = StrsSelect & "Projectcode,"
                    StrSelect = StrSelect & "4,"

                    StrsSelect = StrsSelect & "BillType,"
                    StrSelect = StrSelect & "'TRAN',"

                    StrsSelect = StrsSelect & "EntryPoint,"
                    StrSelect = StrSelect & "@EntryPoint ,"

                    StrsSelect = StrsSelect & "TransBranch,"
                    StrSelect = StrSelect & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrsSelect = StrsSelect & "TransCompCode,"
                    StrSelect = StrSelect & "@TransCompCode,"

                    StrsSelect = StrsSelect & "Remarks,"
                    StrSelect = StrSelect & "@Remarks,"

                    StrsSelect = StrsSelect & "RecIss"
                    If UCase(Trim(RsData!RecIss & "")) = "R" Then
                        StrSelect = StrSelect & "'I'"
                    Else
                        StrSelect = StrSelect & "'R'"
                    End If
                    ' Parameters are cleared and re-added for each insert because GetRef is reused
                    ' for every statement on its connection.
                    GetRef.Parameters.Clear()
                    GetRef.Parameters.AddWithValue("@BillNo", fn)
                    GetRef.Parameters.AddWithValue("@OrderNo", Trim(RsData!OrderNo & ""))
                    GetRef.Parameters.AddWithValue("@InvoiceNo", Trim(RsData!InvoiceNo & ""))
                    GetRef.Parameters.AddWithValue("@YearControl", YearControl)
                    GetRef.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                    GetRef.Parameters.AddWithValue("@NodeId", Node_ID & "")
                    GetRef.Parameters.AddWithValue("@EntryPoint", "TransferRecd(" & Trim(cboOnlineType.Text) & ")")
                    GetRef.Parameters.AddWithValue("@TransCompCode", Trim(TransferCompCode))
                    ' Remarks read 'from To to', using the names left of the backtick: 'North`3'
                    ' and 'South`5' give 'North To South'.
                    GetRef.Parameters.AddWithValue("@Remarks", Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)) & " To " & Trim(Mid(CboToBranch.Text, 1, InStr(Trim(CboToBranch.Text), "`") - 1)))
                    GetRef.CommandText = "insert into " & OTag & "Collection(" & StrsSelect & ") values (" & StrSelect & ")"
                    GetRef.ExecuteNonQuery()

                    ' Second entry, for the original customer: CusCode is the group's
                    ' AgainstCusCode, AgainstCusCode is the selected party, Flag is the value
                    ' derived from the receipt type, and RecIss keeps the group's own direction.
                    StrsSelect = "CusCode,"
                    StrSelect = Val(Trim(RsData!Code & "")) & ","

                    StrsSelect = StrsSelect & "RDate,"
                    StrSelect = StrSelect & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrsSelect = StrsSelect & "AgainstCusCode,"
                    StrSelect = StrSelect & Val(Trim(Mid(CmbPartyP.Text, InStr(Trim(CmbPartyP.Text), "`") + 1))) & ","

                    StrsSelect = StrsSelect & "TCusCode,"
                    StrSelect = StrSelect & Val(TCusCode) & ","

                    StrsSelect = StrsSelect & "BillDate,"
                    StrSelect = StrSelect & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrsSelect = StrsSelect & "InvDate,"
                    StrSelect = StrSelect & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrsSelect = StrsSelect & "BillNo,"
                    StrSelect = StrSelect & "@BillNo,"

                    StrsSelect = StrsSelect & "OrderNo,"
                    StrSelect = StrSelect & "@OrderNo,"

                    StrsSelect = StrsSelect & "BType,"
                    StrSelect = StrSelect & "'TRAN',"

                    StrsSelect = StrsSelect & "InvoiceNo,"
                    StrSelect = StrSelect & "@InvoiceNo,"


                    StrsSelect = StrsSelect & "Weight,"
                    StrSelect = StrSelect & Format(Val(TotalWt), "0.0") & ","

                    StrsSelect = StrsSelect & "Amount,"
                    StrSelect = StrSelect & Format(Val(RsData!Amount & ""), "0.00") & ","

                    StrsSelect = StrsSelect & "Flag,"
                    StrSelect = StrSelect & "@Flag,"

                    StrsSelect = StrsSelect & "RefNo,"
                    StrSelect = StrSelect & Val(RefNoDate) & ","

                    StrsSelect = StrsSelect & "RecIssNo,"
                    StrSelect = StrSelect & Val(RecIssNo) & ","

                    StrsSelect = StrsSelect & "YearControl,"
                    StrSelect = StrSelect & "@YearControl,"

                    StrsSelect = StrsSelect & "Branch,"
                    StrSelect = StrSelect & Val(StkBranch) & ","

                    StrsSelect = StrsSelect & "IssBranch,"
                    StrSelect = StrSelect & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrsSelect = StrsSelect & "CashCounterCode,"
                    StrSelect = StrSelect & "@CashCounterCode,"

                    StrsSelect = StrsSelect & "Node_Id,"
                    StrSelect = StrSelect & "@NodeId,"

                    StrsSelect = StrsSelect & "upstaff,"
                    StrSelect = StrSelect & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                    StrsSelect = StrsSelect & "updated,"
                    StrSelect = StrSelect & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                    StrsSelect = StrsSelect & "uptime,"
                    StrSelect = StrSelect & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrsSelect = StrsSelect & "edi,"
                    StrSelect = StrSelect & "'N',"

                    StrsSelect = StrsSelect & "de,"
                    StrSelect = StrSelect & "'N',"

                    StrsSelect = StrsSelect & "Projectcode,"
                    StrSelect = StrSelect & "4,"

                    StrsSelect = StrsSelect & "BillType,"
                    StrSelect = StrSelect & "'TRAN',"

                    StrsSelect = StrsSelect & "EntryPoint,"
                    StrSelect = StrSelect & "@EntryPoint ,"

                    StrsSelect = StrsSelect & "TransBranch,"
                    StrSelect = StrSelect & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrsSelect = StrsSelect & "TransCompCode,"
                    StrSelect = StrSelect & "@TransCompCode,"

                    StrsSelect = StrsSelect & "Remarks,"
                    StrSelect = StrSelect & "@Remarks,"

                    StrsSelect = StrsSelect & "RecIss"
                    If UCase(Trim(RsData!RecIss & "")) = "R" Then
                        StrSelect = StrSelect & "'R'"
                    Else
                        StrSelect = StrSelect & "'I'"
                    End If

                    GetRef.Parameters.Clear()
                    GetRef.Parameters.AddWithValue("@BillNo", fn)
                    GetRef.Parameters.AddWithValue("@OrderNo", Trim(RsData!OrderNo & ""))
                    GetRef.Parameters.AddWithValue("@InvoiceNo", Trim(RsData!InvoiceNo & ""))
                    GetRef.Parameters.AddWithValue("@Flag", xFlag)
                    GetRef.Parameters.AddWithValue("@YearControl", YearControl)
                    GetRef.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                    GetRef.Parameters.AddWithValue("@NodeId", Node_ID & "")
                    GetRef.Parameters.AddWithValue("@EntryPoint", "TransferRecd(" & Trim(cboOnlineType.Text) & ")")
                    GetRef.Parameters.AddWithValue("@TransCompCode", Trim(TransferCompCode))
                    GetRef.Parameters.AddWithValue("@Remarks", Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)) & " To " & Trim(Mid(CboToBranch.Text, 1, InStr(Trim(CboToBranch.Text), "`") - 1)))
                    GetRef.CommandText = "insert into " & OTag & "Collection(" & StrsSelect & ") values (" & StrSelect & ")"
                    GetRef.ExecuteNonQuery()
                    r = r + 1
                End While
                End With
                Checktable.Parameters.Clear()
                Checktable.Parameters.AddWithValue("@StkCompCode", Trim(StkCompCode))
                Checktable.Parameters.AddWithValue("@TransferCompCode", TransferCompCode & "")
                ' Stamps the sending branch's source rows as received with this run's RefNo, date
                ' and time. The join to the scratch table uses bill number, customer, and the
                ' original date kept in AdjtDated. The same pending filters as the pull limit it
                ' to rows still open, and it runs inside InsTran on the transfer connection.
                Checktable.CommandText = "UpDate " & OrgTable & "OutstandingBranch set BRecdRefNo=" & RefNoDate & ",BRecdDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',BRecdTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',BRecdBranch=T.Branch,BRecdCompCode=T.CompCode from " & OrgTable & "OutstandingBranch T," & TranSelect & "OutstandingSRR" & Trim(Node_ID) & " S with (nolock) where  S.BillNo=T.BillNo and S.CusCode=T.CusCode and T.RDate=S.AdjtDated and T.TransBranch=" & Val(StkBranch) & " and isnull(T.De,'')<>'Y' and isnull(T.BRecdRefNo,0)=0  and isnull(T.TransCompCode,'')=@StkCompCode and T.CompCode=@TransferCompCode "
                Checktable.ExecuteNonQuery()

1:
                ' Reached both after an error and on normal completion; only a non-empty
                ' Err.Description counts as failure.
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    If i = 1 Then
                        InsTransfer.Rollback()
                        InsTran.Rollback()
                        LblProcessing.Text = "Error Kindly ReTry"
                    End If
                Else
                    ' The local transaction commits first, then the transfer one. CmdView_Click
                    ' then reloads the view.
                    InsTransfer.Commit()
                    InsTran.Commit()
                    LblProcessing.Text = "Processing Completed"
                    LblProcessing.Refresh()
                    MsgBox("UpDate Over")
                    CmdView_Click(CmdView, SKClick)
                End If
                ' Both connections are disposed after either outcome.
                If TransTranCon IsNot Nothing Then TransTranCon.Dispose()
                If TransferCon IsNot Nothing Then TransferCon.Dispose()
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            With CmbPartyP
                .Items.Clear()
                ' Rebuilds the list from account heads joined to the customer master in MAINDB,
                ' skipping rows deleted in either table. Entries use the same 'Name`Code' form
                ' that the Enter path parses.
                MainForm.StrSql = New SqlClient.SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", TranCon)
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.RSS = MainForm.StrSql.ExecuteReader : r = 0
                While MainForm.RSS.Read
                    .Items.Add(IIf(Trim(MainForm.RSS!CusName & "") = "", "", Trim(MainForm.RSS!CusName & "")) & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode))
                    r = r + 1
                End While
                MainForm.RSS.Close()
                ' Opens the drop-down with F4 so a party can be picked at once; with no parties, a
                ' message is shown instead.
                If r > 0 Then
                    .Focus()
                    SendKeys.Send("{F4}")
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

End Class
