' Turns the entry grid and the header combos of this form into database rows, passing state
' through shared members rather than parameters. EntMode and the E-prefixed fields (ERecIssNo,
' ERefno, EBillNo, EYearControl, ERDate, ELotNo) describe the entry being replaced. MainForm.RSS,
' MainForm.StrSql, MainForm.StrSqlT and TRANS hold the reader, commands and transaction used on
' MainCon and TranCon. Counters and lookups are read on MainCon, while every write goes through
' the single StrSqlT command bound to TRANS, so all inserts and updates of one attempt commit or
' roll back together. Control moves by labels: L1 restarts a whole attempt, and herr is reached
' after the last write as well as on error, where Err.Description chooses between rollback and
' commit.
Partial Public Class FrmDeaSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the grid as one receipt or issue. It validates the header and takes the next numbers
    ''' from BControl. In edit mode it flags the old rows as deleted. It writes two DPurchase lines
    ''' per grid row and adds a NonTaged issue row for non-tagged subproducts. It clears Lok,
    ''' commits everything on TranCon, then overwrites Print.txt with a summary.
    ''' </summary>
    Private Sub SAVE()
        ' Grid row index for all three passes over Msf. VB names are case-insensitive, so the
        ' lowercase i used inside the first two loops is this same variable.
        Dim I As Integer = 0
        ' Set to 1 only once BeginTransaction has run. The error handler reads it to decide
        ' whether TRANS exists for this attempt and can be rolled back.
        Dim TranFlag As Integer
        ' Lot number written to every DPurchase row. Only receipts read it from BControl in new
        ' mode. A new issue keeps the default of 1 set below, so each of its rows stores LotNo 1.
        Dim LotNo As Double
        ' Reference number shared by every row this save writes: both DPurchase lines, the
        ' NonTaged rows and the outstanding call. The edit path finds the old rows by their
        ' previous value, ERefno.
        Dim RefNo As Double
        ' Receipt or issue number shown to the user and printed. In edit mode it is the edited
        ' entry's ERecIssNo rather than a new counter value.
        Dim RecNo As Long
        ' Receives the MsgBox result converted to text and is only tested against vbYes, so a
        ' value that was never set falls through to the No branch.
        Dim ANS As String
        ' Holds BControl's YearControl value, not a bill number. It goes into each row's
        ' YearControl column, is passed to SaveDealerOutstanding and is printed under the
        ' YearControl label.
        Dim BillNo As String
        Dim EFlag As Boolean
        ' Bill number written into the BillNo column of every inserted row through the @EdtBillNo
        ' parameter. It is set from EBillNo in edit mode or built from the header in new mode, and
        ' both happen before the parameter is added.
        Dim EdtBillNo As String = ""
        ' Edit reason typed by the user. Single quotes in it are doubled wherever it is
        ' concatenated into the flagging statements.
        Dim Reason As String = ""
        ' Server clock as six HHmmss digits, used as the time part of a new bill number.
        Dim ServerTime As String = ""
        ' Reused reader: first for the server clock, later for each grid row's SubProduct lookup.
        ' Both reads run on MainCon.
        Dim Rs_Time As SqlClient.SqlDataReader
        '------------------------------------------------
        Dim SetAmount As Boolean = False
        ' The loops start at row 1, so row 0 is never saved.
        If Msf.Rows.Count < 2 Then
            ' A grid holding only its first row has Rows.Count 1, so the check stops before any
            ' prompt or database access.
            MsgBox("Invalid Details")
            Exit Sub
        End If
        ANS = ""
        ' Combo items hold text, a backtick, then a code. The text after the backtick is taken, so
        ' "MAIN`C1" gives "C1". With no backtick, InStr returns 0 and the whole text is used.
        If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then
            ' An item that ends in a backtick leaves nothing after it, so the trimmed code is
            ' empty and the save stops here.
            MsgBox("Invalid CashCounter")
            Exit Sub
        End If
        ' Val of a non-numeric branch code is 0, which is rejected along with negative codes.
        If Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) <= 0 Then
            ' An item ending in `2 passes with branch 2. One ending in `X gives Val 0 and is
            ' refused.
            MsgBox("Invalid Branch")
            Exit Sub
        End If
        ' Dates after ToDate are refused.
        If DtpTranDate.Value > ToDate Then
            MsgBox("Not Accept Future Date ")
            ' Focus goes back to the transaction date picker so the user can correct it. Nothing
            ' has been written yet.
            DtpTranDate.Focus()
            Exit Sub
        End If
        ServerTime = ""
        ' This reader must be closed before MainCon is used for the counter read below.
        Rs_Time = SKDATA("Select GetDate() ServerDates from Code", MainCon)
        ' GetDate comes from the database server, not the workstation, so every terminal builds
        ' bill numbers from the same clock. For example, 14:25:30 becomes 142530.
        If Rs_Time.Read Then
            ServerTime = Format(Rs_Time("ServerDates"), "HHmmss")
        Else
            ' The reader is closed on this early exit too, so MainCon is not left holding an open
            ' reader for the next save.
            Rs_Time.Close()
            ' No transaction exists yet at this point, so there is nothing to undo before leaving.
            MsgBox("Generate Error Kindly ReTry")
            Exit Sub
        End If
        Rs_Time.Close()
        ' An EntMode of 0 is treated as a new entry. EntMode 2 means edit.
        If EntMode = 0 Then EntMode = 1
        EFlag = False
        'added for seting cash code for tranamount 
        Dim CashAcCode As Double
        ' The save will not proceed while the CASHCODE parameter is missing or zero.
        CashAcCode = Val(SKPARAMCONTROL("CASHCODE", "PARAMLONG"))
        If Val(CashAcCode) = 0 Then
            ' This check runs before the confirmation prompt, so a missing parameter stops the
            ' save without asking the user anything.
            MsgBox("Please Fill ParamControl Set Cash Account Code")
            Exit Sub
        End If
        If EntMode = 1 Then
            ' Only new entries see this prompt. Edits get their own question below, with a warning
            ' icon.
            ANS = MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.ANAND")
        End If
        If EntMode = 2 Then
            ' An edit must be confirmed here and then needs a reason, so the user gives two
            ' answers before any rows are flagged.
            ANS = MsgBox("Do You Want Edit", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "R.ANAND")
        End If
        ' ANS stays empty when EntMode is neither 1 nor 2, so the save goes straight to "No Record
        ' Save".
        If ANS = vbYes Then
            If EntMode = 2 Then
                ' The reason is asked for only after the edit is confirmed. It is stored on every
                ' flagged DPurchase, Outstanding, MetalTrans, TagStone and Taged row.
                Reason = InputBox("Enter the Edit Reason")
                ' The reason must be at least 5 characters after trimming. A cancelled InputBox
                ' returns an empty string and is rejected.
                If Len(Trim(Reason)) < 5 Then
                    ' "err" trims to three characters and is refused, while "wrong qty" has nine
                    ' and is accepted.
                    MsgBox("Invalid Edit Reason")
                    Exit Sub
                End If
            End If
            ' Any runtime error from here on jumps to herr, which offers a rollback and a retry.
            On Error GoTo herr
' Retry entry point. Everything from here is rebuilt, including the counter read and the
' transaction.
L1:
            With Msf
                ' Reset on every pass through L1. After a retry the previous TRANS has already
                ' been rolled back, and an error raised before the new BeginTransaction must not
                ' roll it back a second time.
                TranFlag = 0
                ' RSS and StrSql live on MainForm and are shared. An open reader on MainCon must
                ' be closed before another reader is opened on it, including after a retry from
                ' L1.
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                ' State is a ConnectionState value and Closed is 0, so this test is true for any
                ' other state and closes MainCon before it is reopened below.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                'Table for update using TranCon
                MainForm.StrSqlT = New SqlClient.SqlCommand("select * from DPurchase where 1=2", TranCon)
                If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
                ' Closing TranCon first means each attempt, including a retry, starts from a
                ' freshly opened connection.
                MainForm.StrSqlT.Connection.Open()
                ' This runs before BeginTransaction, so the command needs no Transaction set.
                MainForm.StrSqlT.ExecuteNonQuery()
                ' TRANS is a shared member. The commit, the rollbacks in herr and the Transaction
                ' property of the write command all refer to this instance.
                TRANS = TranCon.BeginTransaction
                TranFlag = 1
                ' The counters are read through MainCon, outside TRANS. Only the writes go through
                ' the transaction.
                MainForm.StrSql = New SqlClient.SqlCommand("Select GetDate() ServerDates,* from " & TRANDB & ".Dbo.BControl", MainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' These are the defaults when BControl has no row or a counter is null, so the
                ' first number issued is 1.
                RecNo = 1
                RefNo = 1
                BillNo = ""
                LotNo = 1
                ' When BControl returns no row, the defaults above stand and ServerTime keeps the
                ' value read before the prompt.
                If MainForm.RSS.Read Then
                    ' The server time is taken again here, so on a retry the bill number uses the
                    ' latest reading rather than the one taken before the prompt.
                    ServerTime = Format(MainForm.RSS("ServerDates"), "HHmmss")
                    If EFlag = True Then
                        If Trim(CboRecIss.Text) = "RECEIPT" Then
                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "OT" Then
                                If MainForm.RSS("LotNo") IsNot DBNull.Value Then LotNo = MainForm.RSS("LotNo") + 1
                                If MainForm.RSS("DPurRecOTNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurRecOTNo") + 1
                            Else
                                If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                                    If MainForm.RSS("LotNo") IsNot DBNull.Value Then LotNo = MainForm.RSS("LotNo") + 1
                                    If MainForm.RSS("DPurRecPUNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurRecPUNo") + 1
                                Else
                                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                                        If MainForm.RSS("LotNo") IsNot DBNull.Value Then LotNo = MainForm.RSS("LotNo") + 1
                                        If MainForm.RSS("DPurRecPRNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurRecPRNo") + 1
                                    Else
                                        If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                                            If MainForm.RSS("LotNo") IsNot DBNull.Value Then LotNo = MainForm.RSS("LotNo") + 1
                                            If MainForm.RSS("DPurRecSANo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurRecSANo") + 1
                                        Else
                                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "RE" Then
                                                If MainForm.RSS("LotNo") IsNot DBNull.Value Then LotNo = MainForm.RSS("LotNo") + 1
                                                If MainForm.RSS("DPurRecRENo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurRecRENo") + 1
                                            Else
                                                If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "AP" Then
                                                    If MainForm.RSS("LotNo") IsNot DBNull.Value Then LotNo = MainForm.RSS("LotNo") + 1
                                                    If MainForm.RSS("DPurRecAPNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurRecAPNo") + 1
                                                Else
                                                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "BR" Then
                                                        If MainForm.RSS("LotNo") IsNot DBNull.Value Then LotNo = MainForm.RSS("LotNo") + 1
                                                        If MainForm.RSS("DPurRecBRNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurRecBRNo") + 1
                                                    Else
                                                        If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "MF" Then
                                                            If MainForm.RSS("LotNo") IsNot DBNull.Value Then LotNo = MainForm.RSS("LotNo") + 1
                                                            If MainForm.RSS("DPurRecNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurRecNo") + 1
                                                        Else
                                                            If MainForm.RSS("LotNo") IsNot DBNull.Value Then LotNo = MainForm.RSS("LotNo") + 1
                                                            If MainForm.RSS("DPurRecNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurRecNo") + 1
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "OT" Then
                                If MainForm.RSS("DPurIssOTNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurIssOTNo") + 1
                            Else
                                If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                                    If MainForm.RSS("DPurIssPUNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurIssPUNo") + 1
                                Else
                                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                                        If MainForm.RSS("DPurRetNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurRetNo") + 1
                                    Else
                                        If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                                            If MainForm.RSS("DPurIssSANo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurIssSANo") + 1
                                        Else
                                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "RE" Then
                                                If MainForm.RSS("DPurIssRENo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurIssRENo") + 1
                                            Else
                                                If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "AP" Then
                                                    If MainForm.RSS("DPurIssAPNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurIssAPNo") + 1
                                                Else
                                                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "BR" Then
                                                        If MainForm.RSS("DPurIssBRNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurIssBRNo") + 1
                                                    Else
                                                        If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "MF" Then
                                                            If MainForm.RSS("DPurIssNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurIssNo") + 1
                                                        Else
                                                            If MainForm.RSS("DPurIssNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurIssNo") + 1
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Receipts take LotNo + 1 and DPurRecNo + 1. Issues take DPurRetNo + 1 for
                        ' type PR, otherwise DPurIssNo + 1. For example, a stored DPurRecNo of 41
                        ' gives RecNo 42. The column read here must match the one updated below,
                        ' or numbers repeat.
                        If Trim(CboRecIss.Text) = "RECEIPT" Then
                            If MainForm.RSS("LotNo") IsNot DBNull.Value Then LotNo = MainForm.RSS("LotNo") + 1
                            If MainForm.RSS("DPurRecNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurRecNo") + 1
                        Else
                            ' The type code is the text after the backtick in CboTrantype. In new
                            ' mode, only PR changes which issue counter is used.
                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                                If MainForm.RSS("DPurRetNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurRetNo") + 1
                            Else
                                If MainForm.RSS("DPurIssNo") IsNot DBNull.Value Then RecNo = MainForm.RSS("DPurIssNo") + 1
                            End If
                        End If
                    End If
                    ' RefNo is one counter shared by receipts, issues and edits, and it advances
                    ' on every save.
                    If MainForm.RSS("RefNo") IsNot DBNull.Value Then RefNo = MainForm.RSS("RefNo") + 1
                    ' BillNo here holds the YearControl value, not the bill number, and is empty
                    ' when the column is null. The bill number itself is EdtBillNo.
                    BillNo = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
                End If
                ' Closing the reader here frees MainCon for the SubProduct lookups that SKDATA
                ' runs later in the same save.
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                'Updation for only TRANDB
                MainForm.StrSqlT = New SqlClient.SqlCommand("select * from DPurchase", TranCon)
                ' TranCon has an open local transaction, and ADO.NET refuses to run a command on
                ' such a connection unless its Transaction property is set to that transaction.
                MainForm.StrSqlT.Transaction = TRANS
                '------------------------------------------------------------------------------
                If EntMode = 2 Then
                    ' An edit keeps the original RecIssNo and bill number, but RefNo is still the
                    ' newly read value, so the replacement rows get a fresh RefNo. LotNo comes
                    ' from the edited entry. When that is blank or zero, Val gives 0 and the new
                    ' RefNo is used instead.
                    RecNo = ERecIssNo
                    EdtBillNo = EBillNo
                    ' These three values are bound once and reused by every flagging UPDATE below.
                    ' ERDate is bound as trimmed text and compared with the RDate or IDate
                    ' columns.
                    MainForm.StrSqlT.Parameters.AddWithValue("@EYearControl", Trim(EYearControl))
                    MainForm.StrSqlT.Parameters.AddWithValue("@EBillNo", Trim(EBillNo))
                    MainForm.StrSqlT.Parameters.AddWithValue("@ERDate", Trim(ERDate))
                    LotNo = Val(ELotNo)
                    If LotNo = 0 Then
                        LotNo = RefNo
                    End If
                    ' In edit mode only RefNo advances in BControl. The receipt and issue counters
                    ' keep their values because the old RecIssNo is reused.
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNo
                    ' This runs inside TRANS, so a later failure and rollback also restores the
                    ' previous RefNo.
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' Old rows are never deleted. They are marked de='Y' and Edi='R', with the
                    ' reason, staff, date and time. New rows are then inserted alongside them.
                    ' Rows are matched on the old RecIssNo, old RefNo, YearControl and BillNo.
                    MainForm.StrSqlT.CommandText = "Update Dpurchase set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',de='Y',Edi='R',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefno) & " and YearControl =@EYearControl and BillNo=@EBillNo"
                    ' DEtime is built from unpadded parts, so 09:05:07 is stored as 9:5:7. The
                    ' same pattern is used for every uptime and DeTime this routine writes.
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' Outstanding is matched on RDate instead of BillNo, using the original entry
                    ' date passed in @ERDate.
                    MainForm.StrSqlT.CommandText = "Update Outstanding set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',de='Y',Edi='R',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefno) & " and YearControl =@EYearControl and RDate=@ERDate"
                    ' As with DPurchase, Transfered is emptied on each flagged row here and in the
                    ' tables that follow.
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' MetalTrans rows are matched exactly like DPurchase rows: on RecIssNo, RefNo,
                    ' YearControl and the original bill number.
                    MainForm.StrSqlT.CommandText = "Update MetalTrans set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',de='Y',Edi='R',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefno) & " and YearControl =@EYearControl and BillNo=@EBillNo"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' NonTaged and NonTagStone get the fixed reason 'EDIT' instead of the typed
                    ' one. Their staff code comes from lblusercode rather than UserCode.
                    MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "NonTaged set Transfered='',DelReason='EDIT',de='Y',Edi='R',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(ERefno) & " and RecIssNo=" & Val(ERecIssNo) & " and YearControl=@EYearControl and RDate=@ERDate"
                    ' StrEstimate is put in front of the table name for NonTaged, NonTagStone,
                    ' TagStone and Taged, both here and in the NonTaged insert further down.
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "NonTagStone set Transfered='',DelReason='EDIT',de='Y',Edi='R',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(ERefno) & " and RecIssNo=" & Val(ERecIssNo) & " and YearControl=@EYearControl and RDate=@ERDate"
                    ' NonTagStone uses the same match as NonTaged: refno, RecIssNo, YearControl
                    ' and RDate.
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' Tag rows are not flagged as deleted. Only IDate is set to Null on rows whose
                    ' Irefno, RecIssNo, IYearControl and IDate match the edited entry.
                    MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',IDate=Null where Irefno=" & Val(ERefno) & " and RecIssNo=" & Val(ERecIssNo) & " and IYearControl=@EYearControl and IDate=@ERDate"
                    ' On these rows only Transfered, DelReason and IDate change, and the match
                    ' uses the I-prefixed columns IRefno, IYearControl and IDate.
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "Taged set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',IDate=Null where Irefno=" & Val(ERefno) & " and RecIssNo=" & Val(ERecIssNo) & " and IYearControl=@EYearControl and IDate=@ERDate"
                    ' Taged receives the same change as TagStone, with the same match.
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    ' New bill number is TranType, then cash counter code, then bill date as
                    ' ddMMyy, then server time as HHmmss, then branch number, with no separators.
                    ' For example, SA, C1, the date digits, 142530 and branch 2 are run together.
                    ' Two saves with the same type, counter, date and branch in the same second
                    ' produce the same bill number.
                    EdtBillNo = Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Format(DtpBillDate.Value, "ddMMyy") & ServerTime & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    If EFlag = True Then
                        If Trim(CboRecIss.Text) = "RECEIPT" Then
                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "OT" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecOTNo=" & RecNo & ",RefNo=" & RefNo & ",LotNo=" & LotNo
                            Else
                                If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecPUNo=" & RecNo & ",RefNo=" & RefNo & ",LotNo=" & LotNo
                                Else
                                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                                        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecPRNo=" & RecNo & ",RefNo=" & RefNo & ",LotNo=" & LotNo
                                    Else
                                        If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                                            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecSANo=" & RecNo & ",RefNo=" & RefNo & ",LotNo=" & LotNo
                                        Else
                                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "RE" Then
                                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecRENo=" & RecNo & ",RefNo=" & RefNo & ",LotNo=" & LotNo
                                            Else
                                                If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "AP" Then
                                                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecAPNo=" & RecNo & ",RefNo=" & RefNo & ",LotNo=" & LotNo
                                                Else
                                                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "BR" Then
                                                        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecBRNo=" & RecNo & ",RefNo=" & RefNo & ",LotNo=" & LotNo
                                                    Else
                                                        If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "MF" Then
                                                            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecNo=" & RecNo & ",RefNo=" & RefNo & ",LotNo=" & LotNo
                                                        Else
                                                            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecNo=" & RecNo & ",RefNo=" & RefNo & ",LotNo=" & LotNo
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "OT" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssOTNo=" & RecNo & ",RefNo=" & RefNo
                            Else
                                If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssPUNo=" & RecNo & ",RefNo=" & RefNo
                                Else
                                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                                        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRetNo=" & RecNo & ",RefNo=" & RefNo
                                    Else
                                        If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                                            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssSANo=" & RecNo & ",RefNo=" & RefNo
                                        Else
                                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "RE" Then
                                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssRENo=" & RecNo & ",RefNo=" & RefNo
                                            Else
                                                If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "AP" Then
                                                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssAPNo=" & RecNo & ",RefNo=" & RefNo
                                                Else
                                                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "BR" Then
                                                        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssBRNo=" & RecNo & ",RefNo=" & RefNo
                                                    Else
                                                        If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "MF" Then
                                                            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssNo=" & RecNo & ",RefNo=" & RefNo
                                                        Else
                                                            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssNo=" & RecNo & ",RefNo=" & RefNo
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' New entries write back the same counter column that was read, so the
                        ' next save starts from this number. Receipts store DPurRecNo, RefNo and
                        ' LotNo. Issues store DPurRetNo for PR, otherwise DPurIssNo, and leave
                        ' LotNo alone. Lok is set to Y until the end of the save.
                        If Trim(CboRecIss.Text) = "RECEIPT" Then
                            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecNo=" & RecNo & ",RefNo=" & RefNo & ",LotNo=" & LotNo
                        Else
                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRetNo=" & RecNo & ",RefNo=" & RefNo
                            Else
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssNo=" & RecNo & ",RefNo=" & RefNo
                            End If
                        End If
                    End If
                    ' This UPDATE has no WHERE clause and so applies to every BControl row, while
                    ' the counters were read from the first row returned.
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                ' These parameters are added once to the shared command and used by every insert
                ' that follows. They must not be added again inside the loops, or the command
                ' would carry duplicate names.
                MainForm.StrSqlT.Parameters.AddWithValue("@EdtBillNo", Trim(EdtBillNo))
                ' TranType and the cash counter code are bound as parameters and reused by every
                ' insert in all three passes, including the NonTaged rows.
                MainForm.StrSqlT.Parameters.AddWithValue("@TranType", Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)))
                MainForm.StrSqlT.Parameters.AddWithValue("@CashCounter", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                OutStAmt = 0
                ' First pass: one DPurchase row per grid row with Flag 'D', the party in CusCode
                ' and RecIss matching the form's choice. The second pass writes a matching 'P' row
                ' for each grid row.
                For I = 1 To .Rows.Count - 1
                    StrColumn = "CusCode,"
                    ' The party code is the text after the backtick in CmbParty. Val turns a
                    ' missing or non-numeric code into 0 rather than raising an error.
                    StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn += "RDate,"
                    ' RDate takes the transaction date, while BillDate and InvDate take the bill
                    ' date. All three are written as dd/MMM/yyyy text inside quotes.
                    StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn += "BillDate,"
                    StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn += "BillNo,"
                    ' The bill number comes from the @EdtBillNo parameter, so the same value lands
                    ' on every row of this save.
                    StrInsert += "@EdtBillNo,"
                    StrColumn += "InvDate,"
                    StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn += "InvoiceNo,"
                    ' InvoiceNo keeps the number typed in TxtBillNo, upper-cased with single
                    ' quotes doubled, while BillNo carries the generated or edited bill number.
                    StrInsert += "'" & Replace(UCase(Trim(TxtBillNo.Text)), "'", "''") & "',"
                    StrColumn += "TaxType,"
                    StrInsert += "'" & Replace(UCase(Trim(CboTaxType.Text)), "'", "''") & "',"
                    StrColumn += "Bullion,"
                    StrInsert += "0,"
                    StrColumn += "ProCode,"
                    ' Grid columns read by number: 2, 4, 6 and 8 give ProCode, SubCode, StyleCode
                    ' and SizeCode. Columns 9 and 10 give pieces and weight, 11, 12 and 13 give
                    ' Categorycode, Metal and MetalType, and 14 and 15 give PurchaseCode and
                    ' PTaxCode. Appending "" turns an empty cell into a string, so Val yields 0
                    ' instead of failing.
                    StrInsert += "" & Val(.Item(i, 2) & "") & ","
                    StrColumn += "SubCode,"
                    StrInsert += "" & Val(.Item(i, 4) & "") & ","
                    StrColumn += "StyleCode,"
                    StrInsert += "" & Val(.Item(i, 6) & "") & ","
                    StrColumn += "SizeCode,"
                    StrInsert += "" & Val(.Item(i, 8) & "") & ","
                    StrColumn += "Purity,"
                    ' With purity fixed at 100, PureWeight, Weight and NetWeight all equal the
                    ' grid weight. For example, 12.5 is stored as 12.500.
                    StrInsert += "100,"
                    StrColumn += "Pieces,"
                    ' Pieces is formatted with three decimals like the weights, so 3 is written as
                    ' 3.000.
                    StrInsert += "" & Format(Val(.Item(i, 9) & ""), "0.000") & ","
                    StrColumn += "Weight,"
                    StrInsert += "" & Format(Val(.Item(i, 10) & ""), "0.000") & ","
                    StrColumn += "PureWeight,"
                    StrInsert += "" & Format(Val(.Item(i, 10) & ""), "0.000") & ","
                    StrColumn += "Rate,"
                    ' Rate, MakCharge, Others, Amount and TotalAmt are all written as 0, as are
                    ' the tax and stone fields below. Only pieces and weights carry values from
                    ' the grid.
                    StrInsert += "0,"
                    StrColumn += "MakCharge,"
                    StrInsert += "0,"
                    StrColumn += "Others,"
                    StrInsert += "0,"
                    StrColumn += "Amount,"
                    StrInsert += "0,"
                    StrColumn += "TotalAmt,"
                    StrInsert += "0,"
                    StrColumn += "Wastage,"
                    StrInsert += "0,"
                    StrColumn += "Alloy,"
                    StrInsert += "0,"
                    StrColumn += "DealerTagID,"
                    StrInsert += "'',"
                    StrColumn += "LessWeight,"
                    StrInsert += "0,"
                    StrColumn += "NetWeight,"
                    ' NetWeight equals Weight because LessWeight is written as 0.
                    StrInsert += "" & Format(Val(.Item(i, 10) & ""), "0.000") & ","
                    StrColumn += "Hallmark,"
                    StrInsert += "0,"
                    StrColumn += "IntLineSet,"
                    ' The grid row index is stored on both the 'D' line and the 'P' line. This
                    ' pairs the two lines of the same row within one RefNo.
                    StrInsert += "" & i & ","
                    StrColumn += "TranType,"
                    StrInsert += "@TranType,"
                    StrColumn += "McFix,"
                    StrInsert += "0,"
                    StrColumn += "McGm,"
                    StrInsert += "0,"
                    StrColumn += "McPcs,"
                    StrInsert += "0,"
                    StrColumn += "McPer,"
                    StrInsert += "0,"
                    StrColumn += "HmFix,"
                    StrInsert += "0,"
                    StrColumn += "HmGm,"
                    StrInsert += "0,"
                    StrColumn += "HmPcs,"
                    StrInsert += "0,"
                    StrColumn += "HmPer,"
                    StrInsert += "0,"
                    StrColumn += "WasFix,"
                    StrInsert += "0,"
                    StrColumn += "WasGm,"
                    StrInsert += "0,"
                    StrColumn += "WasPcs,"
                    StrInsert += "0,"
                    StrColumn += "WasPer,"
                    StrInsert += "0,"
                    StrColumn += "StoneAmt,"
                    StrInsert += "0,"
                    StrColumn += "DiamondAmt,"
                    StrInsert += "0,"
                    StrColumn += "TaxPer,"
                    StrInsert += "0,"
                    StrColumn += "TcsPer,"
                    StrInsert += "0,"
                    StrColumn += "TdsPer,"
                    StrInsert += "0,"
                    StrColumn += "Metal,"
                    ' Metal, MetalType and Categorycode are stored as text from grid columns 12,
                    ' 13 and 11, with single quotes doubled.
                    StrInsert += "'" & Replace(Trim(.Item(i, 12) & ""), "'", "''") & "',"
                    StrColumn += "StoneTax,"
                    StrInsert += "0,"
                    StrColumn += "DiamondTax,"
                    StrInsert += "0,"
                    StrColumn += "DiaWt,"
                    StrInsert += "0,"
                    StrColumn += "DiaWtCt,"
                    StrInsert += "0,"
                    StrColumn += "DiaWtGm,"
                    StrInsert += "0,"
                    StrColumn += "StnWt,"
                    StrInsert += "0,"
                    StrColumn += "StnWtCt,"
                    StrInsert += "0,"
                    StrColumn += "StnWtGm,"
                    StrInsert += "0,"
                    StrColumn += "OthRemarks,"
                    StrInsert += "'',"
                    StrColumn += "Remarks,"
                    StrInsert += "'',"
                    StrColumn += "ThreadWeight,"
                    StrInsert += "0,"
                    StrColumn += "StonePcs,"
                    StrInsert += "0,"
                    StrColumn += "DiamondPcs,"
                    StrInsert += "0,"
                    StrColumn += "ProductPurity,"
                    StrInsert += "100,"
                    StrColumn += "MetalType,"
                    StrInsert += "'" & Replace(Trim(.Item(i, 13) & ""), "'", "''") & "',"
                    StrColumn += "Categorycode,"
                    StrInsert += "'" & Replace(Trim(.Item(i, 11) & ""), "'", "''") & "',"
                    StrColumn += "PurchaseCode,"
                    StrInsert += "" & Val(.Item(i, 14) & "") & ","
                    StrColumn += "PTaxCode,"
                    StrInsert += "" & Val(.Item(i, 15) & "") & ","
                    StrColumn += "Tax,"
                    StrInsert += "0,"
                    StrColumn += "Tcs,"
                    StrInsert += "0,"
                    StrColumn += "Tds,"
                    StrInsert += "0,"
                    StrColumn += "Flag,"
                    ' 'D' marks the first line of each pair. The second pass writes 'P' with the
                    ' same IntLineSet.
                    StrInsert += "'D',"
                    StrColumn += "ConvertString,"
                    StrInsert += "'WC',"
                    StrColumn += "pcg,"
                    StrInsert += "'G',"
                    StrColumn += "Node_ID,"
                    ' Node_ID is a shared member and is trimmed here. The NonTaged insert writes
                    ' it untrimmed.
                    StrInsert += "'" & Trim(Node_ID) & "',"
                    'added for escaping insert cashcountercode empty values
                    StrColumn += "CashCounterCode,"
                    StrInsert += "@CashCounter,"
                    '-------------------------------------------------------------
                    StrColumn += "RefNo,"
                    ' RefNo, RecIssNo and YearControl identify the entry. The edit path matches
                    ' old rows on these same columns together with BillNo.
                    StrInsert += "" & RefNo & ","
                    StrColumn += "RecIssNo,"
                    StrInsert += "" & RecNo & ","
                    StrColumn += "YearControl,"
                    StrInsert += "'" & BillNo & "',"
                    StrColumn += "Branch,"
                    ' The branch code is parsed from CboBranch again for every row. It was already
                    ' checked to be above 0.
                    StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn += "IssBranch,"
                    ' IssBranch is fixed at 0 on both lines of the pair.
                    StrInsert += "0,"
                    StrColumn += "upstaff,"
                    ' upstaff takes the code shown in frmSKSUNMAIN.lblusercode, whereas the edit
                    ' path stamps DESTAFF from UserCode on DPurchase, Outstanding and MetalTrans.
                    StrInsert += "" & Val(frmSKSUNMAIN.lblusercode.Text) & ","
                    StrColumn += "updated,"
                    StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn += "uptime,"
                    StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn += "edi,"
                    ' Rows written by an edit carry edi='Y', and new entries carry 'N'.
                    If EntMode = 2 Then
                        StrInsert += "'Y',"
                    Else
                        StrInsert += "'N',"
                    End If
                    StrColumn += "de,"
                    ' New rows start live with de='N'. A later edit of this entry is what turns de
                    ' to 'Y' on them.
                    StrInsert += "'N',"
                    StrColumn += "Projectcode,"
                    StrInsert += "4,"
                    StrColumn += "Gri7,"
                    StrInsert += "'',"
                    StrColumn += "Gri13,"
                    StrInsert += "'',"
                    StrColumn += "Gri18,"
                    StrInsert += "'',"
                    StrColumn += "Gri34,"
                    StrInsert += "'',"
                    StrColumn += "Gri35,"
                    StrInsert += "'',"
                    StrColumn += "Gri42,"
                    StrInsert += "'',"
                    StrColumn += "Gri43,"
                    StrInsert += "'',"
                    StrColumn += "Gri59,"
                    StrInsert += "'',"
                    StrColumn += "EntryPoint,"
                    ' The same literal is passed to SaveDealerOutstanding and written to NonTaged
                    ' in both Remarks and EntryPoint.
                    StrInsert += "'" & "DEASALES" & "',"
                    StrColumn += "LotNo,"
                    ' LotNo is the receipt lot, the edited entry's lot or 1 for a new issue, and
                    ' both lines of a pair carry the same value.
                    StrInsert += "" & LotNo & ","
                    ' RecIss is the last column, so it has no trailing comma. A column added after
                    ' it needs a comma placed before it.
                    StrColumn += "RecIss"
                    ' Any CboRecIss text other than RECEIPT, including an empty one, is written as
                    ' an issue.
                    If Trim(CboRecIss.Text) = "RECEIPT" Then
                        StrInsert += "'R'"
                    Else
                        StrInsert += "'I'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                    ' Each insert runs inside TRANS. If one fails, both choices in herr roll back
                    ' the inserts of earlier rows as well, so a failed attempt leaves none of this
                    ' grid's rows.
                    MainForm.StrSqlT.ExecuteNonQuery()
                Next
                ' Second pass: the counterpart line for each grid row, with the same RefNo,
                ' RecIssNo, bill number and IntLineSet as its 'D' line.
                For I = 1 To .Rows.Count - 1
                    StrColumn = "CusCode,"
                    ' On this line CusCode is the PurchaseCode from grid column 14, and the party
                    ' moves to AgainstCusCode. For example, party 120 with purchase code 35 gives
                    ' a 'D' row with CusCode 120 and a 'P' row with CusCode 35 and AgainstCusCode
                    ' 120.
                    StrInsert = Val(.Item(i, 14) & "") & ","
                    StrColumn += "RDate,"
                    StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn += "AgainstCusCode,"
                    StrInsert += "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn += "BillDate,"
                    StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn += "BillNo,"
                    StrInsert += "@EdtBillNo,"
                    StrColumn += "InvDate,"
                    StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn += "InvoiceNo,"
                    StrInsert += "'" & Replace(UCase(Trim(TxtBillNo.Text)), "'", "''") & "',"
                    StrColumn += "TaxType,"
                    StrInsert += "'" & Replace(UCase(Trim(CboTaxType.Text)), "'", "''") & "',"
                    StrColumn += "Bullion,"
                    StrInsert += "0,"
                    StrColumn += "ProCode,"
                    StrInsert += "" & Val(.Item(i, 2) & "") & ","
                    StrColumn += "SubCode,"
                    StrInsert += "" & Val(.Item(i, 4) & "") & ","
                    StrColumn += "StyleCode,"
                    StrInsert += "" & Val(.Item(i, 6) & "") & ","
                    StrColumn += "SizeCode,"
                    StrInsert += "" & Val(.Item(i, 8) & "") & ","
                    StrColumn += "Purity,"
                    StrInsert += "100,"
                    StrColumn += "Pieces,"
                    StrInsert += "" & Format(Val(.Item(i, 9) & ""), "0.000") & ","
                    StrColumn += "Weight,"
                    StrInsert += "" & Format(Val(.Item(i, 10) & ""), "0.000") & ","
                    ' Columns come in a different order from the first pass. This causes no harm
                    ' because each name and its value are appended at the same step, but a new
                    ' column must be added to StrColumn and StrInsert together.
                    StrColumn += "Wastage,"
                    StrInsert += "0,"
                    StrColumn += "Alloy,"
                    StrInsert += "0,"
                    StrColumn += "DealerTagID,"
                    StrInsert += "'',"
                    StrColumn += "LessWeight,"
                    StrInsert += "0,"
                    StrColumn += "NetWeight,"
                    StrInsert += "" & Format(Val(.Item(i, 10) & ""), "0.000") & ","
                    StrColumn += "Hallmark,"
                    StrInsert += "0,"
                    StrColumn += "IntLineSet,"
                    StrInsert += "" & i & ","
                    StrColumn += "TranType,"
                    StrInsert += "@TranType,"
                    StrColumn += "McFix,"
                    StrInsert += "0,"
                    StrColumn += "McGm,"
                    StrInsert += "0,"
                    StrColumn += "McPcs,"
                    StrInsert += "0,"
                    StrColumn += "McPer,"
                    StrInsert += "0,"
                    StrColumn += "HmFix,"
                    StrInsert += "0,"
                    StrColumn += "HmGm,"
                    StrInsert += "0,"
                    StrColumn += "HmPcs,"
                    StrInsert += "0,"
                    StrColumn += "HmPer,"
                    StrInsert += "0,"
                    StrColumn += "WasFix,"
                    StrInsert += "0,"
                    StrColumn += "WasGm,"
                    StrInsert += "0,"
                    StrColumn += "WasPcs,"
                    StrInsert += "0,"
                    StrColumn += "WasPer,"
                    StrInsert += "0,"
                    StrColumn += "StoneAmt,"
                    StrInsert += "0,"
                    StrColumn += "DiamondAmt,"
                    StrInsert += "0,"
                    StrColumn += "TaxPer,"
                    StrInsert += "0,"
                    StrColumn += "TcsPer,"
                    StrInsert += "0,"
                    StrColumn += "TdsPer,"
                    StrInsert += "0,"
                    StrColumn += "Metal,"
                    StrInsert += "'" & Replace(Trim(.Item(i, 12) & ""), "'", "''") & "',"
                    StrColumn += "StoneTax,"
                    StrInsert += "0,"
                    StrColumn += "DiamondTax,"
                    StrInsert += "0,"
                    StrColumn += "DiaWt,"
                    StrInsert += "0,"
                    StrColumn += "DiaWtCt,"
                    StrInsert += "0,"
                    StrColumn += "DiaWtGm,"
                    StrInsert += "0,"
                    StrColumn += "StnWt,"
                    StrInsert += "0,"
                    StrColumn += "StnWtCt,"
                    StrInsert += "0,"
                    StrColumn += "StnWtGm,"
                    StrInsert += "0,"
                    StrColumn += "OthRemarks,"
                    StrInsert += "'',"
                    StrColumn += "Remarks,"
                    StrInsert += "'',"
                    StrColumn += "ThreadWeight,"
                    StrInsert += "0,"
                    StrColumn += "StonePcs,"
                    StrInsert += "0,"
                    StrColumn += "DiamondPcs,"
                    StrInsert += "0,"
                    StrColumn += "ProductPurity,"
                    StrInsert += "100,"
                    StrColumn += "MetalType,"
                    StrInsert += "'" & Replace(Trim(.Item(i, 13) & ""), "'", "''") & "',"
                    ' PureWeight, like Weight and NetWeight, repeats the grid weight from column
                    ' 10.
                    StrColumn += "PureWeight,"
                    StrInsert += "" & Format(Val(.Item(i, 10) & ""), "0.000") & ","
                    StrColumn += "Rate,"
                    StrInsert += "0,"
                    StrColumn += "MakCharge,"
                    StrInsert += "0,"
                    StrColumn += "Others,"
                    StrInsert += "0,"
                    StrColumn += "Amount,"
                    StrInsert += "0,"
                    StrColumn += "TotalAmt,"
                    StrInsert += "0,"
                    StrColumn += "Categorycode,"
                    StrInsert += "'" & Replace(Trim(.Item(i, 11) & ""), "'", "''") & "',"
                    StrColumn += "PurchaseCode,"
                    StrInsert += "" & Val(.Item(i, 14) & "") & ","
                    StrColumn += "PTaxCode,"
                    StrInsert += "" & Val(.Item(i, 15) & "") & ","
                    StrColumn += "Tax,"
                    StrInsert += "0,"
                    StrColumn += "Tcs,"
                    StrInsert += "0,"
                    StrColumn += "Tds,"
                    StrInsert += "0,"
                    StrColumn += "Flag,"
                    ' 'P' marks the counterpart line of the pair.
                    StrInsert += "'P',"
                    StrColumn += "ConvertString,"
                    StrInsert += "'WC',"
                    StrColumn += "pcg,"
                    StrInsert += "'G',"
                    StrColumn += "Node_ID,"
                    StrInsert += "'" & Trim(Node_ID) & "',"
                    'added for escaping insert cashcountercode empty values
                    StrColumn += "CashCounterCode,"
                    StrInsert += "@CashCounter,"
                    '-------------------------------------------------------------
                    StrColumn += "RefNo,"
                    StrInsert += "" & RefNo & ","
                    StrColumn += "RecIssNo,"
                    StrInsert += "" & RecNo & ","
                    StrColumn += "YearControl,"
                    StrInsert += "'" & BillNo & "',"
                    StrColumn += "Branch,"
                    StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn += "IssBranch,"
                    StrInsert += "0,"
                    StrColumn += "upstaff,"
                    StrInsert += "" & Val(frmSKSUNMAIN.lblusercode.Text) & ","
                    StrColumn += "updated,"
                    StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn += "uptime,"
                    StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn += "edi,"
                    If EntMode = 2 Then
                        StrInsert += "'Y',"
                    Else
                        StrInsert += "'N',"
                    End If
                    StrColumn += "de,"
                    StrInsert += "'N',"
                    StrColumn += "Projectcode,"
                    StrInsert += "4,"
                    ' AdjFlag 'R' and CreditDays 0 are written only on the 'P' line. The 'D'
                    ' insert does not name those columns.
                    StrColumn += "AdjFlag,"
                    StrInsert += "'R',"
                    StrColumn += "Gri7,"
                    StrInsert += "'',"
                    StrColumn += "Gri13,"
                    StrInsert += "'',"
                    StrColumn += "Gri18,"
                    StrInsert += "'',"
                    StrColumn += "Gri34,"
                    StrInsert += "'',"
                    StrColumn += "Gri35,"
                    StrInsert += "'',"
                    StrColumn += "Gri42,"
                    StrInsert += "'',"
                    StrColumn += "Gri43,"
                    StrInsert += "'',"
                    StrColumn += "Gri59,"
                    StrInsert += "'',"
                    StrColumn += "EntryPoint,"

                    StrInsert += "'" & "DEASALES" & "',"
                    StrColumn += "LotNo,"
                    StrInsert += "" & LotNo & ","
                    StrColumn += "CreditDays,"
                    StrInsert += "0,"
                    StrColumn += "RecIss"
                    ' RecIss is reversed on this line: a receipt writes 'I' and an issue writes
                    ' 'R', so each pair holds one 'R' row and one 'I' row.
                    If Trim(CboRecIss.Text) = "RECEIPT" Then
                        StrInsert += "'I'"
                    Else
                        StrInsert += "'R'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                    ' Once both passes finish, DPurchase holds two rows per grid row under the
                    ' same RefNo.
                    MainForm.StrSqlT.ExecuteNonQuery()

                Next
            End With
            ' The party's outstanding row, which the edit above and the delete mark deleted.
            SaveDealerOutstanding(MainForm.StrSqlT, "DEASALES", Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), IIf(Trim(CboRecIss.Text) = "RECEIPT", "R", "I"), Msf, RefNo, RecNo, BillNo, EdtBillNo, TxtBillNo.Text,
                                  DtpTranDate.Value, DtpBillDate.Value, Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), IIf(EntMode = 2, "Y", "N"))
            '=================================================================
            MainForm.StrSqlT.CommandText = "UpDate " & MAINDB & ".Dbo.Customer set Transfered='',LastEntryDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & Now.ToString("hh:mm tt") & "' where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            ' The outstanding call just above is handed StrSqlT, the command bound to TRANS, along
            ' with the RefNo, RecNo, YearControl and bill number used on the DPurchase rows.
            ' LastEntryDate here gets the transaction date followed by the current time in 12-hour
            ' form, such as 02:30 PM.
            MainForm.StrSqlT.ExecuteNonQuery()
            'Insertion taking place in non stock
            With Msf
                '-----------------------013-------------------------------

                For I = 1 To .Rows.Count - 1
                    '---------(SUBPRODUCT)---------------
                    If Val(.Item(I, 4) & "") <> 0 Then
                        '==============================================================================

                        If Rs_Time.IsClosed = False Then Rs_Time.Close()
                        ' The lookup runs on MainCon, outside TRANS, and relies on the BControl
                        ' reader having been closed. Grid rows with SubCode 0 skip it.
                        Rs_Time = SKDATA("Select * from " & MAINDB & ".Dbo.SubProduct where Subcode=" & Val(.Item(I, 4) & "") & " and isnull(Taged,'')<>'Y'", MainCon)
                        ' Only subproducts not marked Taged='Y' get a NonTaged row. Rows with
                        ' SubCode 0 are skipped.
                        If Rs_Time.Read Then
                            StrColumn = "Rdate,"
                            StrInsert = "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            '-----------------------------------

                            StrColumn += "GrsWeight,"
                            ' GrsWeight and NetWeight both take the grid weight and LessWeight is
                            ' 0, so a row of 12.5 stores 12.500 in both columns.
                            StrInsert += "" & Format(Val(.Item(I, 10) & ""), "0.000") & ","
                            StrColumn += "NetWeight,"
                            StrInsert += "" & Format(Val(.Item(I, 10) & ""), "0.000") & ","
                            StrColumn += "LessWeight,"
                            StrInsert += "0,"
                            StrColumn += "Pieces,"
                            StrInsert += "" & Format(Val(.Item(I, 9) & ""), "0.000") & ","
                            StrColumn += "IDate,"
                            ' IDate repeats the transaction date, the same value written to Rdate.
                            StrInsert += "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn += "IBranch,"
                            StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                            StrColumn += "IType,"
                            ' IType is always 'SA' and RecIss is always 'I' here, whether the
                            ' entry is a receipt or an issue.
                            StrInsert += "'SA',"
                            StrColumn += "MCfix,"
                            StrInsert += "0,"

                            StrColumn += "MCgm,"
                            StrInsert += "0,"
                            StrColumn += "MCpcs,"
                            StrInsert += "0,"
                            StrColumn += "MCper,"
                            StrInsert += "0,"
                            StrColumn += "HMfix,"
                            StrInsert += "0,"
                            StrColumn += "HMgm,"
                            StrInsert += "0,"
                            StrColumn += "HMpcs,"
                            StrInsert += "0,"
                            StrColumn += "HMper,"
                            StrInsert += "0,"
                            StrColumn += "Wasfix,"
                            StrInsert += "0,"
                            StrColumn += "Wasgm,"
                            StrInsert += "0,"
                            StrColumn += "Waspcs,"
                            StrInsert += "0,"
                            StrColumn += "Wasper,"
                            StrInsert += "0,"
                            StrColumn += "TagNo,"
                            ' Non-tagged stock has no tag of its own, so TagNo and TagId both
                            ' carry the SubCode.
                            StrInsert += "" & Val(.Item(I, 4) & "") & ","

                            StrColumn += "TagId,"
                            StrInsert += "'" & Val(.Item(I, 4) & "") & "',"
                            StrColumn += "Wastage,"
                            StrInsert += "0,"
                            StrColumn += "Makcharge,"
                            StrInsert += "0,"
                            StrColumn += "HM,"
                            StrInsert += "0,"
                            StrColumn += "ProCode,"
                            StrInsert += "" & Val(.Item(I, 2) & "") & ","
                            StrColumn += "SubCode,"
                            StrInsert += "" & Val(.Item(I, 4) & "") & ","
                            StrColumn += "StyleCode,"
                            StrInsert += "" & Val(.Item(I, 6) & "") & ","
                            StrColumn += "SizeCode,"
                            StrInsert += "" & Val(.Item(I, 8) & "") & ","
                            StrColumn += "Node_Id,"
                            ' Node_Id is written untrimmed here, unlike in DPurchase.
                            StrInsert += "'" & Node_ID & "',"
                            StrColumn += "StoneLine,"
                            ' StoneLine holds the grid row index, the same number written to
                            ' IntLineSet in DPurchase.
                            StrInsert += "" & I & ","
                            '---------------------------------
                            StrColumn += "RateId,"
                            StrInsert += "0,"
                            StrColumn += "TagType,"
                            StrInsert += "0,"
                            StrColumn += "StoneWt,"
                            StrInsert += "0,"
                            StrColumn += "diamondWt,"
                            StrInsert += "0,"
                            StrColumn += "diaWt,"
                            StrInsert += "0,"
                            StrColumn += "diaWtCt,"
                            StrInsert += "0,"
                            StrColumn += "diaWtGm,"
                            StrInsert += "0,"
                            StrColumn += "StnWt,"
                            StrInsert += "0,"
                            StrColumn += "StnWtCt,"
                            StrInsert += "0,"
                            StrColumn += "StnWtGm,"
                            StrInsert += "0,"
                            StrColumn += "DealerTagID,"
                            StrInsert += "'',"


                            StrColumn += "DiamondPcs,"
                            StrInsert += "0,"
                            StrColumn += "StonePcs,"
                            StrInsert += "0,"
                            StrColumn += "Certificate,"
                            StrInsert += "'N',"
                            StrColumn += "PurRate,"
                            StrInsert += "0,"
                            StrColumn += "SalesMan,"
                            ' SalesMan and upStaff both take the logged-in user's code from
                            ' frmSKSUNMAIN.lblusercode.
                            StrInsert += "" & Val(frmSKSUNMAIN.lblusercode.Text) & ","
                            StrColumn += "upStaff,"
                            StrInsert += "" & Val(frmSKSUNMAIN.lblusercode.Text) & ","
                            StrColumn += "updated,"
                            StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn += "uptime,"
                            StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn += "edi,"
                            ' edi is 'N' here in both modes, unlike the DPurchase rows, which get
                            ' 'Y' when written by an edit.
                            StrInsert += "'N',"
                            StrColumn += "de,"
                            StrInsert += "'N',"
                            StrColumn += "StoneAmt,"
                            StrInsert += "0,"
                            StrColumn += "DiamondAmt,"
                            StrInsert += "0,"
                            StrColumn += "RecIss,"
                            StrInsert += "'I',"
                            StrColumn += "Remarks,"
                            StrInsert += "'" & "DEASALES" & "',"
                            'added for escaping insert cashcountercode empty values
                            StrColumn += "CashCounterCode,"
                            StrInsert += "@CashCounter,"
                            '-------------------------------------------------------------
                            StrColumn += "Branch,"
                            StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                            StrColumn += "ProjectCode,"
                            StrInsert += "4,"
                            StrColumn += "RefNo,"
                            ' RefNo, RecIssNo, YearControl and Rdate are the four values the edit
                            ' path matches when it flags this entry's NonTaged rows.
                            StrInsert += "" & RefNo & ","
                            StrColumn += "TCusCode,"
                            StrInsert += "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                            StrColumn += "RecIssNo,"
                            StrInsert += "" & RecNo & ","
                            StrColumn += "BillNo,"
                            StrInsert += "@EdtBillNo,"
                            StrColumn += "Release,"
                            ' Release takes the trimmed text of the shared TimeCaption member.
                            StrInsert += "'" & Trim(TimeCaption) & "',"
                            '----------------
                            StrColumn += "EntryPoint,"
                            StrInsert += "'" & "DEASALES" & "',"
                            ' YearControl is the last column here, so it carries no trailing
                            ' comma. Its value is the trimmed YearControl read from BControl.
                            StrColumn += "YearControl"
                            StrInsert += "'" & Trim(BillNo) & "'"
                            '------------------------------------
                            MainForm.StrSqlT.CommandText = "insert into " & StrEstimate & "NonTaged(" & StrColumn & ") values (" & StrInsert & ")"
                            MainForm.StrSqlT.ExecuteNonQuery()
                            '---------------------------------------
                        End If
                        ' The reader is closed per row so the next row's SKDATA call can open a
                        ' new one on MainCon. A row whose lookup returns nothing also reaches this
                        ' close.
                        Rs_Time.Close()
                        '------------------------------------------------------------------------------------

                    End If
                Next

                '=================================================================
            End With
            ' Lok is cleared inside the same transaction. A rollback therefore also undoes the
            ' Lok='Y' set earlier.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            ' This is the last statement of a successful attempt. Control then falls through into
            ' herr with no error text.
            MainForm.StrSqlT.ExecuteNonQuery()
' Execution reaches this label on success as well as on error. An empty Err.Description means
' nothing failed, so the transaction is committed. Any other text means a statement raised an
' error and the transaction must be undone.
herr:
            If Trim(Err.Description) <> "" Then
                ' Yes rolls back and restarts from L1, which reads the counters again and rebuilds
                ' every row. Rollback runs only when TranFlag shows the transaction was begun. No
                ' rolls back and leaves the sub with no further message.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    ' Rollback undoes the counter updates, the flagging and every insert of this
                    ' attempt, so the retry starts from the committed state.
                    If TranFlag = 1 Then TRANS.Rollback()
                    ' Clearing the text matters because herr is also the success path. Leftover
                    ' text would make the next pass through herr treat a clean run as a failure.
                    Err.Description = ""
                    ' Resume clears the error state and restarts at L1, which rebuilds the
                    ' commands and begins a new transaction.
                    Resume L1
                Else
                    If TranFlag = 1 Then TRANS.Rollback()
                    ' The grid and header keep their contents because cls is not called, so the
                    ' user can correct the input and save again.
                    Err.Description = ""
                End If
            Else
                ' The commit happens before the messages and the print file are written.
                TRANS.Commit()
                ' Errors after the commit no longer reach herr, where they would try to roll back
                ' a transaction that has already been committed. A failed message, file write or
                ' reset is skipped instead.
                On Error Resume Next
                If Trim(CboRecIss.Text) = "RECEIPT" Then
                    ' RecNo is the new counter value for a new entry and the original number for
                    ' an edit.
                    MsgBox("Receipt No : " & RecNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Anand")
                Else
                    MsgBox("Issue No : " & RecNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Anand")
                End If
                ' Print.txt is overwritten on every save. Labels are padded to 12 characters, for
                ' example "RefNo" plus 7 spaces and "YearControl" plus 1 space, so the colons line
                ' up.
                FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' For example, RefNo 901 produces "RefNo", seven spaces, then ":901".
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RecNo))
                If Trim(CboRecIss.Text) = "RECEIPT" Then
                    PrintLine(1, "BillType" & Space(4) & ":R")
                Else
                    PrintLine(1, "BillType" & Space(4) & ":I")
                End If
                ' This line prints BillNo, which holds YearControl. The generated bill number
                ' EdtBillNo is not printed.
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(BillNo))
                ' The BillDate line takes the transaction date from DtpTranDate, not the value of
                ' the bill date picker.
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                ' The form is cleared and put back into add mode for the next entry.
                Call cls()
                cmdAdd.Focus()
                ' The add handler is called directly with SKClick as its event arguments,
                ' preparing the form for a new entry as if the button had been pressed.
                Call cmdAdd_Click(cmdAdd, SKClick)
            End If
        Else
            ' Reached when the user answers No, or when there was nothing to ask.
            MsgBox("No Record Save")
        End If
    End Sub
End Class
