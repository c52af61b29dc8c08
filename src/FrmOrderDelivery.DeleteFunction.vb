' Marks the order or repair bill selected in DataView as deleted across the sales, stock, order
' and ledger tables, after a chain of checks. The row's date is compared with the latest session
' date to choose which password parameter to ask for. View type, user access, a backup check and a
' separation check can each then stop the delete before anything is written. Writes run under two
' transactions, TRANS on TranCon and RTRANS on a fresh connection built from RTranStr, and are
' guarded by the Lok flag in BControl. Most rows get de='Y' instead of being removed, others have
' their links to the bill cleared, and label L1 is both the success exit and the error handler
' that commits, rolls back or restarts from RETRY.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WOStock = True limits the writes to Sales, SalesStone, Collection and CardTrans. False also
    ''' touches the estimate-side stock tables, orders, points, coupons, outstanding and savings
    ''' rows.
    ''' </summary>
    Private Sub DeleteFunction(ByVal WOStock As Boolean)
        Dim RSQ As SqlDataReader
        Dim SqlCmd As SqlCommand
        Dim DateStr As String = ""
        ' Max over DateSession returns one row even when nothing matches, with a NULL value, so
        ' the empty-text test below is what catches a missing session date; the Else branch covers
        ' a read that returns no row at all.
        RSQ = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        If RSQ.Read Then
            ' Appending "" turns a DBNull into an empty string, so Trim can run on it without
            ' raising an error.
            If Trim(RSQ("Dates") & "") <> "" Then
                ' Formatting to dd/MMM/yyyy keeps only the day, so the comparison with the grid
                ' row below ignores any time of day stored in either value.
                DateStr = Format(RSQ("Dates"), "dd/MMM/yyyy")
            Else
                MsgBox("Date Session Failed")
                Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            Exit Sub
        End If
        ' Rows dated on any day other than the current session day need the previous-date
        ' password, and rows of the session day need the ordinary delete password; both prompts
        ' apply only to the same seven company codes.
        If Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") <> DateStr Then
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                ' MsgMessage, MsgTitle and MsgShow are shared values set before FrmMsgBox is
                ' shown, and the typed text is read back from MsgReturn once the dialog closes.
                MsgMessage = "Enter the Password for Previous Date Delete"
                MsgTitle = "J.Doe"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                ' The mask is cleared straight after the dialog closes so later uses of the shared
                ' FrmMsgBox do not hide what is typed.
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' Both sides are upper-cased, so the password check ignores case; only the typed
                ' text is trimmed, not the stored parameter.
                If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("PREVDATEDELETEPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
        Else
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                MsgMessage = "Enter the Password for Delete"
                MsgTitle = "J.Doe"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' Same check as the previous-date branch, but against the ORDERDELETEPASSWORD
                ' parameter.
                If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("ORDERDELETEPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
        End If
        Dim TrnRefNo As String = "", RetryAns As String, RRS As SqlDataReader, RCount As Integer
        Dim RS3 As SqlDataReader
        ' This check runs after the password prompt, so a user can pass the password and still be
        ' stopped here; the view type also decides later which JewelOrder update runs.
        If Trim(CboViewType.Text) = "" Then
            MsgBox("Fill View Type")
            Exit Sub
        Else
            ' Val turns the user-code label into a number, so a blank or non-numeric label is
            ' checked as user 0.
            If Not SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) Then
                MsgBox("You Are Not Authorised")
                Exit Sub
            End If
        End If
        ' TrnRefNo is reused as a SQL text holder. The bill is identified by RefNo, BillNo
        ' (matched to RecIssNo), YearControl and the day of RDate, with quotes in YearControl
        ' doubled so the literal stays closed. A collection row with bckup='Y' blocks the delete.
        TrnRefNo = "select * from collection C with (nolock) where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y'"
        RRS = SKDATA(TrnRefNo, TranCon)
        If RRS.Read = True Then
            MsgBox("Not Allow Delete")
            RRS.Close()
            Exit Sub
        End If
        ' A received, not yet deleted, non-SR sales row with a non-zero MelRefNo means the bill is
        ' already tied to a separation entry, whose MelNo is shown in the refusal.
        TrnRefNo = "Select * from Sales where isnull(billtype,'') not in('SR') and reciss='R' and ISNULL(de,'')<>'Y'  and isnull(MelRefNo,0)<>0 and refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' "
        RRS = SKDATA(TrnRefNo, TranCon)
        If RRS.Read = True Then
            MsgBox("Not Allow Delete. Because This Bill Already Seperating [No : " & Trim(RRS.Item("MelNo") & "") & "]")
            Exit Sub
        End If
        ' Answering No to the confirmation falls through to the "Failed" message at the end
        ' without touching the database.
        If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "J.Doe") = vbYes Then
            Dim TranFlag As Boolean = False, Nrec As Integer, Reason As String = ""
            Reason = InputBox("Enter the Reason", "")
            ' Reasons shorter than five characters after trimming are refused; a cancelled
            ' InputBox returns an empty string, so it is refused here as well.
            If Len(Trim(Reason)) < 5 Then
                MsgBox("Invalid Reason")
                Exit Sub
            Else
                ' Quotes are doubled once here because Reason is embedded as a SQL literal in the
                ' DelReason updates and in the log message.
                Reason = Replace(Reason, "'", "''")
                ' From here any runtime error jumps to L1, which can roll back both transactions
                ' and restart at RETRY without asking again for the password or reason.
                On Error GoTo L1
                SqlCmd = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
RETRY:
                ' Nrec is reset on every attempt so L1 only rolls back when transactions were
                ' begun in the current pass; it becomes 1 just after both BeginTransaction calls.
                Nrec = 0
                MainForm.RSS = SKDATA("Select * from BControl", TranCon)
                ' An open reader would block the next command on the same connection, so it is
                ' closed before TranCon is reused.
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
                ' ConnectionState.Closed is 0 and converts to False, so any other state closes the
                ' connection before it is reopened, giving each retry a freshly opened TranCon.
                If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
                MainForm.StrSqlT.Connection.Open()
                MainForm.StrSqlT.ExecuteNonQuery()
                RCount = 0
' The loop goes on only when BControl has at least one row whose Lok is not 'Y'. The delete itself
' sets Lok='Y' inside its transaction and back to 'N' before committing.
L11:            RS3 = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If RS3.Read = True Then
                    If RS3.IsClosed = False Then RS3.Close()
                Else
                    If RS3.IsClosed = False Then RS3.Close()
                    RCount = RCount + 1
                    ' The first 999 failed checks retry silently, and the 1000th asks the user.
                    ' RCount is not reset after a Yes, so every later failed check asks again
                    ' straight away.
                    If RCount < 1000 Then
                        GoTo L11
                    Else
                        RetryAns = MsgBox("Another Processing Going Do You Want Retry", vbQuestion + vbYesNo, "J.DOE")
                        If RetryAns = vbYes Then GoTo L11
                        MsgBox("Sorry this Record Not Delete")
                        Exit Sub
                    End If
                End If
                ' The BControl command created earlier only supplies MainCon here; its connection
                ' is closed if open so the backup check below starts from a fresh Open.
                If SqlCmd.Connection.State Then SqlCmd.Connection.Close()
                ' The same backup check as before is repeated, now against the collection table
                ' qualified by TRANDB and read through MainCon, after the lock wait.
                TrnRefNo = "select * from " & TRANDB & ".Dbo.collection C with (nolock) where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y'"
                SqlCmd = New SqlCommand(TrnRefNo, MainCon)
                SqlCmd.Connection.Open()
                SqlCmd.ExecuteNonQuery()
                ' The outcome rests on this reader: any row found stops the delete before a
                ' transaction is begun, so nothing needs rolling back.
                MainForm.RSS = SqlCmd.ExecuteReader
                If MainForm.RSS.Read = True Then
                    MsgBox("Delete Not Allow")
                    MainForm.RSS.Close()
                    Exit Sub
                End If
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                ' AdoCon carries all the updates to tables prefixed with StrEstimate, through
                ' SqlCmd1 and RTRANS; the other updates go through MainForm.StrSqlT on TranCon and
                ' TRANS.
                Dim AdoCon As New SqlConnection(RTranStr)
                Dim RSS As SqlDataReader
                ' Both throwaway reads on AdoCon are closed at once, because a transaction cannot
                ' be begun or used while a reader is still open on that connection.
                RSS = SKDATA("Select * from DPurchase where 1=2", AdoCon)
                If RSS.IsClosed = False Then RSS.Close()
                Dim SqlCmd1 As New SqlCommand("select * from sysobjects", AdoCon)
                RSS = SqlCmd1.ExecuteReader
                If RSS.IsClosed = False Then RSS.Close()
                TRANS = TranCon.BeginTransaction
                RTRANS = AdoCon.BeginTransaction
                ' Nrec = 1 tells L1 that TRANS and RTRANS now exist and must be rolled back on an
                ' error.
                Nrec = 1
                MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
                MainForm.StrSqlT.Transaction = TRANS
                SqlCmd1.Transaction = RTRANS
                ' Every BControl row is locked inside TRANS, so a rollback also undoes the lock.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
                MainForm.StrSqlT.ExecuteNonQuery()
                If UCase(Trim(compcode)) = "SRR10" Then
                    ' The marking pattern used throughout: Transfered is cleared, de='Y', and the
                    ' date, staff number, time and reason are written. The time is built without
                    ' padding, so 9:05:07 is stored as "9:5:7".
                    MainForm.StrSqlT.CommandText = "Update SusTrans set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                'Message
                StrColumn = "Message"
                ' StrColumn and StrMesg grow in step, one column name to one value, so both lists
                ' stay the same length. The message opens with a quote and keeps the first 30
                ' characters of the customer name.
                Dim StrMesg As String = "'Cancel the Order Delivery Bill No : " & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " Date : " & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & " Mr/Mrs." & Replace(Trim(Mid(Trim(DataView.Item("CusName", DataView.CurrentRow.Index).Value & ""), 1, 30)), "'", "''") & " Cell " & Replace(Trim(DataView.Item("CellNo", DataView.CurrentRow.Index).Value & ""), "'", "''") & " "
                StrMesg = StrMesg & " Deleted By " & Replace(MainForm.lblUserName.Text, "'", "''") & " Reason : " & Reason & "'"
                'Date
                StrColumn = StrColumn & ",INSERTDATE"
                StrMesg = StrMesg & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                'Time
                StrColumn = StrColumn & ",INSERTTIME"
                StrMesg = StrMesg & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                'SMS
                StrColumn = StrColumn & ",SEND"
                StrMesg = StrMesg & ",'N'"
                StrColumn = StrColumn & ",PORTNO"
                StrMesg = StrMesg & ",''"
                StrColumn = StrColumn & ",Node_Id"
                StrMesg = StrMesg & ",'" & Trim(Node_ID) & "'"
                StrColumn = StrColumn & ",CUSCODE"
                StrColumn = StrColumn & ",Mobile"
                ' This ",0" is the CUSCODE value; the Mobile value is added by the company-code
                ' branch that follows, giving eight columns and eight values.
                StrMesg = StrMesg & ",0"
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    StrMesg = StrMesg & ",'12345678901234567890'"
                ElseIf UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                    StrMesg = StrMesg & ",'9000000001'"
                ElseIf UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "AEJ12" Then
                    StrMesg = StrMesg & ",'9000000002'"
                ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR11" Then
                    StrMesg = StrMesg & ",'9000000003'"
                Else
                    StrMesg = StrMesg & ",'9000000004'"
                End If
                ' The seven company codes that get password prompts skip the SMSTable insert, but
                ' the LogReport insert below runs for every company.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    'Nothing
                Else
                    ' SMSTable is qualified by MAINDB, yet the command still runs on TranCon
                    ' inside TRANS.
                    MainForm.StrSqlT.CommandText = "insert into " & MAINDB & ".Dbo.SMSTable(" & StrColumn & ") values (" & StrMesg & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                ' LogReport gets the same column and value lists as the SMS row.
                MainForm.StrSqlT.CommandText = "insert into LogReport(" & StrColumn & ") values (" & StrMesg & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

                If WOStock = True Then
                    MainForm.StrSqlT.CommandText = "Update Sales set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update SalesStone set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update CardTrans set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    MainForm.StrSqlT.CommandText = "Update Sales set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update SalesStone set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update CardTrans set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' Estimate-side stock rows are marked through SqlCmd1, so they commit or roll
                    ' back with RTRANS, not TRANS.
                    SqlCmd1.CommandText = "Update " & StrEstimate & "NonTaged set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    SqlCmd1.ExecuteNonQuery()
                    SqlCmd1.CommandText = "Update " & StrEstimate & "NonTagStone set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    SqlCmd1.ExecuteNonQuery()
                    ' Issued tag rows are matched on the issue columns (Irefno, IYearControl,
                    ' IDate). Only IDate and Transfered are cleared, and no de flag is set.
                    SqlCmd1.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',IDate=Null where Irefno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and IYearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and IDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' "
                    SqlCmd1.ExecuteNonQuery()
                    SqlCmd1.CommandText = "Update " & StrEstimate & "Taged set Transfered='',IDate=Null where Irefno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and IYearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and IDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' "
                    SqlCmd1.ExecuteNonQuery()
                    SqlCmd1.CommandText = "Update " & StrEstimate & "NonTaged set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and Flag='SR' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    SqlCmd1.ExecuteNonQuery()
                    SqlCmd1.CommandText = "Update " & StrEstimate & "NonTagStone set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and Flag='SR' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    SqlCmd1.ExecuteNonQuery()
                    ' The Stock* columns link these tag rows to the bill. Flag 'SR' rows here and
                    ' Flag 'PS' rows below are marked without a Branch filter.
                    SqlCmd1.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Stockrefno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and StockRecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and StockYearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and Flag='SR' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' "
                    SqlCmd1.ExecuteNonQuery()
                    SqlCmd1.CommandText = "Update " & StrEstimate & "Taged set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Stockrefno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and StockRecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and StockYearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and Flag='SR' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' "
                    SqlCmd1.ExecuteNonQuery()
                    SqlCmd1.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Stockrefno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and StockRecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and StockYearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and Flag='PS' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' "
                    SqlCmd1.ExecuteNonQuery()
                    SqlCmd1.CommandText = "Update " & StrEstimate & "Taged set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Stockrefno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and StockRecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and StockYearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and Flag='PS' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' "
                    SqlCmd1.ExecuteNonQuery()
                    ' CustomerPoints and GiftCoupon rows are marked with the fixed reason 'EDIT'
                    ' instead of the text the user entered.
                    MainForm.StrSqlT.CommandText = "Update CustomerPoints set Transfered='',DelReason='EDIT',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update GiftCoupon set Transfered='',DelReason='EDIT',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update OutStandingTOBE set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' Booking view types mark the order rows deleted. Delivery view types keep the
                    ' orders but clear Delivered and DeliveryDate and stamp the Edi fields,
                    ' matching on the Delivery* columns.
                    If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboViewType.Text) = "REPAIR BOOKING" Then
                        MainForm.StrSqlT.CommandText = "Update JewelOrder set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                        MainForm.StrSqlT.ExecuteNonQuery()
                        MainForm.StrSqlT.CommandText = "Update JewelOrderStone set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                        MainForm.StrSqlT.ExecuteNonQuery()
                    ElseIf Trim(CboViewType.Text) = "ORDER DELIVERY" Or Trim(CboViewType.Text) = "REPAIR DELIVERY" Then
                        MainForm.StrSqlT.CommandText = "Update JewelOrder set Transfered='',Delivered='',DeliveryDate=Null,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Deliveryrefno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and DeliveryNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and DeliveryYearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and DeliveryDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and DeliveryBranch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                        MainForm.StrSqlT.ExecuteNonQuery()
                        MainForm.StrSqlT.CommandText = "Update JewelOrderStone set Transfered='',Delivered='',DeliveryDate=Null,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Deliveryrefno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and DeliveryNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and DeliveryYearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and DeliveryDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and DeliveryBranch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                    ' Only savings rows not already deleted lose their online adjustment link to
                    ' this bill. The same update is repeated on the SavMaster copy in BACKDB.
                    MainForm.StrSqlT.CommandText = "UpDate SavMaster Set Transfered='',OnLineAdjt='',OnBranch=Null,OnRecIssNo=Null,OnRefNo=Null,OnUpDated=Null,OnYearControl=Null,OnNode_Id=Null where isnull(de,'')<>'Y' and Onrefno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and OnRecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and OnYearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and OnUpDated='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and OnBranch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "UpDate " & BACKDB & ".Dbo.SavMaster Set Transfered='',OnLineAdjt='',OnBranch=Null,OnRecIssNo=Null,OnRefNo=Null,OnUpDated=Null,OnYearControl=Null,OnNode_Id=Null where isnull(de,'')<>'Y' and Onrefno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and OnRecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and OnYearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and OnUpDated='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and OnBranch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update Jewelcustrecd set Transfered='',DelReason='" & Trim(Reason) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' Estimate rows are released rather than marked: RecIssNo and RefNo go back to
                    ' 0 and the issue stamp is cleared, matched on reference, bill number and
                    ' YearControl only.
                    SqlCmd1.CommandText = "Update " & StrEstimate & "Estimate set RecIssNo=0,RefNo=0,IUpDated=Null,IUpTime=Null,IStaff=Null where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' "
                    SqlCmd1.ExecuteNonQuery()
                    SqlCmd1.CommandText = "Update " & StrEstimate & "EstimateStone set RecIssNo=0,RefNo=0,IUpDated=Null,IUpTime=Null,IStaff=Null  where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' "
                    SqlCmd1.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update estjewelcustrecd set RecIssNo=0,RefNo=0,IUpDated=Null,IUpTime=Null,IStaff=Null where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' "
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                ' The lock is released as the last write of TRANS, so on success it becomes
                ' visible together with the rest of the delete.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
                MainForm.StrSqlT.ExecuteNonQuery()
' L1 is reached by falling through after the last write, where Err.Description is empty, or by a
' jump from the error handler; the description tells the two apart.
L1:
                If Trim(Err.Description) <> "" Then
                    If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                        Err.Description = ""
                        ' Rollback is skipped when Nrec is 0, because the error happened before
                        ' both transactions were begun.
                        If Nrec = 1 Then
                            TRANS.Rollback()
                            RTRANS.Rollback()
                        End If
                        Err.Description = ""
                        If AdoCon IsNot Nothing Then AdoCon.Dispose()
                        ' Resume RETRY restarts from the lock wait with the same reason, and a new
                        ' AdoCon is created on the next pass.
                        Resume RETRY
                    Else
                        Err.Description = ""
                        If Nrec = 1 Then
                            TRANS.Rollback()
                            RTRANS.Rollback()
                        End If
                        If AdoCon IsNot Nothing Then AdoCon.Dispose()
                    End If
                Else
                    ' TRANS commits before RTRANS, so a failure in the second commit leaves the
                    ' TranCon writes already committed.
                    TRANS.Commit()
                    RTRANS.Commit()
                    AdoCon.Dispose()
                    ' After the commit, errors from the message box or the grid refresh are
                    ' ignored, so they cannot re-enter L1 and try to roll back committed
                    ' transactions.
                    On Error Resume Next
                    MsgBox("Delete Success", vbInformation + vbMsgBoxSetForeground, "J.Doe")
                    ' Calling the show handler directly reloads DataView, so the deleted bill's
                    ' new state is shown.
                    RadioShow_Click(RadioShow, SKClick)
                End If
            End If
        Else
            ' Reached only when the delete confirmation is answered No.
            MsgBox("Failed")
            Exit Sub
        End If
    End Sub
End Class
