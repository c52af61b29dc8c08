' Deletes the bill on the selected MsfView row by flagging its rows as deleted (de='Y' with
' reason, date, staff and time) or unlinking them, never by removing rows. DeleteFunction first
' runs its gates in order: a password for some compcode groups (a different parameter when the
' bill date differs from StrDate), a non-empty view type, the SK20 right, a check for Collection
' rows with bckup='Y', and a check for linked receipts. After confirmation and a reason, it waits
' for a free BControl row and opens one transaction on TranCon and another on a connection built
' from RTranStr. It then sends every update and a log message through those two transactions. The
' ErrLen block handles failures, with rollback and an optional retry from DelAgain, and it also
' serves as the normal end, where it commits and reloads the view.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form
#Region "Functions"
    ''' <summary>
    ''' WOStock True limits the soft delete to Sales, SalesStone, Collection and CardTrans. False
    ''' also covers chit, estimate-stock, lot, outstanding, points, order, savings and estimate-link
    ''' tables. Each statement reads the key afresh from the grid's current row: RefNo, BillNo,
    ''' YearControl, RDate and usually Branch.
    ''' </summary>
    Private Sub DeleteFunction(ByVal WOStock As Boolean)
        Dim SS As String = ""
        Dim RFALL As SqlClient.SqlDataReader
        ' StrDate is compared as text, so the row date is formatted to the same dd/MMM/yyyy
        ' pattern. For a bill from any other day, only the seven compcodes listed are asked for
        ' the previous-date password; every other compcode passes without a prompt.
        If Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") <> StrDate Then
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                MsgMessage = "Enter the Password for Previous Date Delete"
                MsgTitle = "R.Anand"
                ' The shared input dialog is cleared and masked only for this prompt and unmasked
                ' right after ShowDialog, so later uses of FrmMsgBox show plain text. The check
                ' below reads the typed value from MsgReturn.
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' Both sides are uppercased and the typed value is trimmed, so the comparison
                ' ignores case and surrounding spaces. A mismatch ends the method before anything
                ' is read or written.
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("PREVDATEPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
        Else
            ' Same-day deletes use a supervisor password chosen by compcode group:
            ' SUPERVISORPASSWORD for the seven codes above, SUPERVISORPASSWORD2 for SRRC7 and
            ' SRRD4, and SUPERVISORPASSWORD3 for SRRB8 and SRRC9. Any other compcode gets no
            ' prompt.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                MsgMessage = "Enter the Password for Delete"
                MsgTitle = "R.Anand"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                MsgMessage = "Enter the Password for Delete"
                MsgTitle = "R.Anand"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD2", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            ElseIf UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC9" Then
                MsgMessage = "Enter the Password for Delete"
                MsgTitle = "R.Anand"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD3", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
        End If
        ' The view type is required here because it later decides whether order bookings or order
        ' deliveries are reversed.
        If Trim(CboViewType.Text) = "" Then
            MsgBox("Fill View Type")
            Exit Sub
        End If
        ' The numeric user code comes from the main form's label, and Val turns a blank label into
        ' 0.
        If Not SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) Then
            MsgBox("You Are Not Authorised")
            Exit Sub
        End If
        ' A bill whose Collection rows carry bckup='Y' cannot be deleted. The same check is
        ' repeated at ExitPut against TRANDB after the BControl wait, since the flag may change
        ' while the user answers the prompts. Appending "" turns a DBNull cell into text, so Val
        ' yields 0 and Trim yields an empty string.
        SS = "select * from collection C with (nolock) where refno=" & Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "") & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y'"
        RFALL = SKDATA(SS, TranCon)
        ' Only the presence of a first row matters; its columns are not read.
        If RFALL.Read = True Then
            MsgBox("Not Allow Delete")
            RFALL.Close()
            Exit Sub
        End If
        ' Receipt rows (reciss='R', billtype other than SR, not already deleted) with a nonzero
        ' MelRefNo block the delete. Unlike the backup check, this key also includes Branch.
        SS = "Select * from Sales where isnull(billtype,'') not in('SR') and reciss='R' and ISNULL(de,'')<>'Y'  and isnull(MelRefNo,0)<>0 and refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
        RFALL = SKDATA(SS, TranCon)
        If RFALL.Read = True Then
            ' The message quotes the MelNo of the first matching receipt row.
            MsgBox("Not Allow Delete. Because This Bill Already Seperating [No : " & Trim(RFALL.Item("MelNo") & "") & "]")
            Exit Sub
        End If
        ' Answering No skips every step below and reaches the Failed message.
        If MsgBox("Confirm Delete the Bill " & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & ""), MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then
            Dim Opened As Boolean = False
            ' The reason must have at least five characters after trimming; 'ok' is rejected while
            ' 'wrong' passes. Its quotes are then doubled so it stays inside the SQL literals it
            ' is pasted into, including the log message.
            Dim Resul As String = InputBox("Enter the Reason", , , -1, -1)
            If Len(Trim(Resul)) < 5 Then
                MsgBox("Invalid Reason")
                Exit Sub
            End If
            Resul = Replace(Resul, "'", "''")
            CurViewRow = Me.MsfView.Row
' From here any runtime error jumps to ErrLen. ErrLen is also the normal exit, because after the
' last update control falls into it with Err.Description empty.
LabelLen:   On Error GoTo ErrLen
            Dim Lens As Integer
            Dim RSSS As System.Data.SqlClient.SqlDataReader
            Dim RR As String
            Dim SqlConn As SqlConnection
            Dim SqlComm1 As SqlCommand
            Dim SqlComm As SqlCommand
            ' This first SqlComm1 is used only for its connection, MainCon, which ExitPut closes
            ' before rebuilding the command for the second backup check.
            SqlComm1 = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' DelAgain is the restart point after an error the user chooses to continue from. Lens=0 tells
' ErrLen that no transaction exists yet, so a failure before the transactions begin triggers no
' rollback.
DelAgain:   Lens = 0
            ' Any reader left on TranCon is closed, and TranCon is closed and reopened. A query
            ' that matches no rows is then run, so the connection is open and idle before the
            ' transaction is started on it.
            MainForm.RSS = SKDATA("Select * from BControl", TranCon)
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
            If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()
            Dim Ur As Integer = 0
LabelAgain:
            ' LabelAgain polls BControl until some row has Lok other than 'Y'. Each failed poll
            ' adds one to Ur, and the loop has no delay between polls.
            RSSS = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If RSSS.Read = True Then
                If RSSS.IsClosed = False Then RSSS.Close()
                GoTo ExitPut
            Else
                If RSSS.IsClosed = False Then RSSS.Close()
            End If
            Ur = Ur + 1
            ' After 1000 failed polls the user is asked whether to keep waiting. Ur is never
            ' reset, so from then on every failed poll asks again. Answering No abandons the
            ' delete before any change is made.
            If Ur >= 1000 Then
                RR = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.ANAND")
                If RR = vbYes Then
                    GoTo LabelAgain
                Else
                    MsgBox("Sorry this Record Not Delete")
                    Exit Sub
                End If
            End If
            GoTo LabelAgain
ExitPut:
            ' MainCon is closed if open and reopened below for the repeated bckup='Y' check, this
            ' time naming the TRANDB database explicitly.
            If SqlComm1.Connection.State <> ConnectionState.Closed Then SqlComm1.Connection.Close()
            SqlComm1 = New SqlCommand("select * from " & TRANDB & ".Dbo.collection C with (nolock) where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y'", MainCon)
            SqlComm1.Connection.Open()
            SqlComm1.ExecuteNonQuery()
            MainForm.RSS = SqlComm1.ExecuteReader
            ' A matching row stops the delete here, still before any transaction or update.
            If MainForm.RSS.Read = True Then
                MsgBox("Delete Not Allow")
                MainForm.RSS.Close()
                Exit Sub
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' A second connection from RTranStr carries the StrEstimate stock updates. Running a
            ' reader on it and closing it leaves the connection open with no reader attached,
            ' which BeginTransaction requires.
            SqlConn = New SqlConnection(RTranStr)
            RFALL = SKDATA("Select * from DPurchase where 1=2", SqlConn)
            If RFALL.IsClosed = False Then RFALL.Close()
            SqlComm = New SqlCommand("select * from sysobjects", SqlConn)
            RFALL = SqlComm.ExecuteReader
            If RFALL.IsClosed = False Then RFALL.Close()
            ' These are two separate transactions, TRANS on TranCon and RTRANS on SqlConn, and
            ' they are not combined. From here Lens=1 tells ErrLen to roll both back.
            TRANS = TranCon.BeginTransaction()
            RTRANS = SqlConn.BeginTransaction()
            Lens = 1
            ' StrSqlT is rebuilt so it is bound to TRANS. Every TranCon statement below reuses it
            ' by changing CommandText, and SqlComm does the same with RTRANS on SqlConn.
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            SqlComm.Transaction = RTRANS
            ' Lok is set to 'Y' on every BControl row at the start and back to 'N' at the end,
            ' inside the same transaction, so the value that gets committed is 'N'.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Only compcode SRR10 also flags the bill's SusTrans rows as deleted.
            If UCase(Trim(compcode)) = "SRR10" Then
                ' DeTime is built from unpadded parts, so 9:05:07 is stored as 9:5:7. dedated uses
                ' the same dd/MMM/yyyy text as the key dates.
                MainForm.StrSqlT.CommandText = "Update SusTrans set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            ' StrColumn and RR grow in step, and each column name gets its value at the same
            ' point, except CUSCODE. By position, CUSCODE takes the 0 appended with Mobile, and
            ' Mobile takes the compcode string added afterwards. That gives eight columns and
            ' eight values: Message, INSERTDATE, INSERTTIME, SEND, PORTNO, Node_Id, CUSCODE and
            ' Mobile.
            StrColumn = "Message"
            ' The message literal opens with a quote that closes only after the reason. Every
            ' user-entered part has its quotes doubled, and the customer name is cut to its first
            ' 30 characters.
            RR = "'Cancel the Sale Bill No : " & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " Date : " & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & " Sales : " & Replace(Trim(Me.TxtEstSNetAmount.Text), "'", "''") & " Purchase : " & Replace(Trim(Me.TxtEstPNetAmount.Text), "'", "''") & " Cash : " & Replace(Trim(Me.TxtCash.Text), "'", "''")
            RR = RR & " Mr/Mrs." & Replace(Trim(Mid(Trim(Me.TxtNames.Text), 1, 30)), "'", "''") & " Cell " & Replace(Trim(Me.TxtCell.Text), "'", "''") & " "
            RR = RR & " Deleted By " & Replace(MainForm.lblUserName.Text, "'", "''") & " Reason : " & Resul & "'"
            StrColumn = StrColumn & ",INSERTDATE" : RR = RR & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
            StrColumn = StrColumn & ",INSERTTIME" : RR = RR & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
            ' SEND starts as 'N' and PORTNO as an empty string for every message written here.
            StrColumn = StrColumn & ",SEND" : RR = RR & ",'N'"
            StrColumn = StrColumn & ",PORTNO" : RR = RR & ",''"
            StrColumn = StrColumn & ",Node_Id" : RR = RR & ",'" & Trim(Node_ID) & "'"
            StrColumn = StrColumn & ",CUSCODE"
            StrColumn = StrColumn & ",Mobile" : RR = RR & ",0"
            ' Mobile gets a fixed string per compcode group, and any compcode not listed falls to
            ' the last default.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                RR = RR & ",'12345678901234567890'"
            Else
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                    RR = RR & ",'9000000001'"
                Else
                    If UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "AEJ12" Then
                        RR = RR & ",'9000000002'"
                    Else
                        If UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRR11" Then
                            RR = RR & ",'9000000003'"
                        Else
                            RR = RR & ",'9000000004'"
                        End If
                    End If
                End If
            End If
            ' The seven compcodes that use the password prompts get no SMSTable row. Every bill
            ' gets the LogReport row with the same columns and values.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
            Else
                ' SMSTable is named in MAINDB but written through TranCon under TRANS, so it
                ' commits or rolls back together with the sales-side updates.
                MainForm.StrSqlT.CommandText = "insert into " & MAINDB & ".Dbo.SMSTable(" & StrColumn & ") values (" & RR & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            MainForm.StrSqlT.CommandText = "insert into LogReport(" & StrColumn & ") values (" & RR & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' With WOStock set, the stock, outstanding, points, order, savings and estimate
            ' records stay as they are.
            If WOStock = True Then
                MainForm.StrSqlT.CommandText = "Update Sales set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update SalesStone set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update CardTrans set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                MainForm.StrSqlT.ExecuteNonQuery()
            Else
                ' For the full delete, the sales-side tables are flagged on TranCon first, and the
                ' StrEstimate stock tables follow on SqlConn.
                MainForm.StrSqlT.CommandText = "Update SalesChitWast set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Sales set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update SalesStone set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update CardTrans set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                MainForm.StrSqlT.ExecuteNonQuery()
                ' StrEstimate is placed in front of each stock table name, so the table set is
                ' chosen at run time. All of these statements run under RTRANS.
                SqlComm.CommandText = "Update " & StrEstimate & "NonTaged set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                SqlComm.ExecuteNonQuery()
                SqlComm.CommandText = "Update " & StrEstimate & "NonTagStone set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                SqlComm.ExecuteNonQuery()
                ' Tagged items issued on this bill go back to stock when IDate is cleared. The
                ' match uses the issue columns Irefno, RecIssNo, IYearControl and IDate, without
                ' Branch, and these rows are not flagged as deleted.
                SqlComm.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',IDate=Null where Irefno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and IYearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and IDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
                SqlComm.ExecuteNonQuery()
                SqlComm.CommandText = "Update " & StrEstimate & "Taged set Transfered='',IDate=Null where Irefno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and IYearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and IDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
                SqlComm.ExecuteNonQuery()
                ' Only Lot rows created by a partly sale (Remarks 'PARTLY SALES' and BType 'PS')
                ' on the bill's date are flagged.
                SqlComm.CommandText = "Update " & StrEstimate & "Lot set Transfered='',de='Y',Delreason='" & Trim(Resul) & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and IDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Remarks='PARTLY SALES'  and isnull(BType,'')='PS'"
                SqlComm.ExecuteNonQuery()
                SqlComm.CommandText = "Update " & StrEstimate & "NonTaged set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and Flag='SR' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                SqlComm.ExecuteNonQuery()
                SqlComm.CommandText = "Update " & StrEstimate & "NonTagStone set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and Flag='SR' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                SqlComm.ExecuteNonQuery()
                ' Tagged rows that this bill itself put into stock are matched through the Stock
                ' key columns and flagged deleted, first for Flag 'SR' and then for 'PS'.
                SqlComm.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Stockrefno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and StockRecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and StockYearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and Flag='SR' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
                SqlComm.ExecuteNonQuery()
                SqlComm.CommandText = "Update " & StrEstimate & "Taged set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Stockrefno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and StockRecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and StockYearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and Flag='SR' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
                SqlComm.ExecuteNonQuery()
                SqlComm.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Stockrefno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and StockRecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and StockYearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and Flag='PS' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
                SqlComm.ExecuteNonQuery()
                SqlComm.CommandText = "Update " & StrEstimate & "Taged set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Stockrefno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and StockRecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and StockYearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and Flag='PS' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
                SqlComm.ExecuteNonQuery()
                ' Outstanding balances recorded by the bill, in both OutStanding and
                ' OutStandingTOBE, are flagged on TranCon.
                MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update OutStandingTOBE set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                MainForm.StrSqlT.ExecuteNonQuery()
                ' For compcodes SRR69, SRR70, SRR87 and SRR88, gift vouchers in MainDB adjusted
                ' against this bill are released by clearing their Adjt fields. They are matched
                ' through the Adjt key and the uppercased text bill number from the BillNos cell.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    MainForm.StrSqlT.CommandText = "Update " & MainDB & ".Dbo.GiftVoucher set Transfered='',Adjt='',AdjtDated=Null,AdjtRefNo=0,AdjtBillno='' where Adjtrefno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and AdjtRecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and AdjtYearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and AdjtDated='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and AdjtBranch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & " and AdjtBillNo='" & UCase(Trim(Me.MsfView(Me.MsfView.Row, "BillNos") & "")) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' CustomerPoints and GiftCoupon rows get DelReason 'EDIT' rather than the
                    ' entered reason. They also match BillNo to the uppercased BillNos cell.
                    MainForm.StrSqlT.CommandText = "Update CustomerPoints set Transfered='',DelReason='EDIT',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & " and BillNo='" & UCase(Trim(Me.MsfView(Me.MsfView.Row, "BillNos") & "")) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update GiftCoupon set Transfered='',DelReason='EDIT',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & " and BillNo='" & UCase(Trim(Me.MsfView(Me.MsfView.Row, "BillNos") & "")) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    MainForm.StrSqlT.CommandText = "Update CustomerPoints set Transfered='',DelReason='EDIT',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & " and BillNo='" & UCase(Trim(Me.MsfView(Me.MsfView.Row, "BillNos") & "")) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update GiftCoupon set Transfered='',DelReason='EDIT',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & " and BillNo='" & UCase(Trim(Me.MsfView(Me.MsfView.Row, "BillNos") & "")) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                ' For booking bills, the JewelOrder rows are flagged deleted. For delivery bills,
                ' the orders delivered by this bill are reopened: Delivered is cleared and they
                ' are marked edited, matched through the Delivery key columns. Any other view type
                ' changes no order rows.
                If Trim(Me.CboViewType.Text) = "ORDER BOOKING" Or Trim(Me.CboViewType.Text) = "REPAIR BOOKING" Then
                    MainForm.StrSqlT.CommandText = "Update JewelOrder set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update JewelOrderStone set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    If Trim(Me.CboViewType.Text) = "ORDER DELIVERY" Or Trim(Me.CboViewType.Text) = "REPAIR DELIVERY" Then
                        MainForm.StrSqlT.CommandText = "Update JewelOrder set Transfered='',Delivered='',Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Deliveryrefno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and DeliveryNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and DeliveryYearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and DeliveryDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and DeliveryBranch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                        MainForm.StrSqlT.ExecuteNonQuery()
                        MainForm.StrSqlT.CommandText = "Update JewelOrderStone set Transfered='',Delivered='',Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Deliveryrefno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and DeliveryNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and DeliveryYearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and DeliveryDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and DeliveryBranch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "") & ""
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                End If
                ' Savings entries adjusted online against this bill are released by clearing their
                ' On fields, first in the current database and then in backDB. Rows already
                ' flagged deleted are left as they are.
                MainForm.StrSqlT.CommandText = "UpDate SavMaster Set Transfered='',OnLineAdjt='',OnBranch=Null,OnRecIssNo=Null,OnRefNo=Null,OnUpDated=Null,OnYearControl=Null,OnNode_Id=Null where isnull(de,'')<>'Y' and Onrefno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and OnRecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and OnYearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and OnUpDated='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and OnBranch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "UpDate " & backDB & ".Dbo.SavMaster Set Transfered='',OnLineAdjt='',OnBranch=Null,OnRecIssNo=Null,OnRefNo=Null,OnUpDated=Null,OnYearControl=Null,OnNode_Id=Null where isnull(de,'')<>'Y' and Onrefno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and OnRecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and OnYearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and OnUpDated='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and OnBranch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Jewelcustrecd set Transfered='',DelReason='" & Trim(Resul) & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' and RDate='" & Format(Me.MsfView(Me.MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Me.MsfView(Me.MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Estimates linked to this bill are detached by setting RefNo and RecIssNo back to
                ' 0 and clearing the IUp fields. This key has no RDate or Branch.
                SqlComm.CommandText = "Update " & StrEstimate & "Estimate set RecIssNo=0,RefNo=0,IUpDated=Null,IUpTime=Null,IStaff=Null where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' "
                SqlComm.ExecuteNonQuery()
                SqlComm.CommandText = "Update " & StrEstimate & "EstimateStone set RecIssNo=0,RefNo=0,IUpDated=Null,IUpTime=Null,IStaff=Null  where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' "
                SqlComm.ExecuteNonQuery()
                ' estjewelcustrecd is detached the same way but through TranCon under TRANS.
                MainForm.StrSqlT.CommandText = "Update estjewelcustrecd set RecIssNo=0,RefNo=0,IUpDated=Null,IUpTime=Null,IStaff=Null where refno=" & Val(Val(Me.MsfView(Me.MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(Me.MsfView(Me.MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(Me.MsfView(Me.MsfView.Row, "YearControl") & "") & "' "
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            ' Lok returns to 'N' as the last statement before the commit.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
' ErrLen is reached both by an error jump and by falling through after the last update. A
' non-empty Err.Description is what tells the two apart.
ErrLen:     If Trim(Err.Description) <> "" Then
                ' Yes rolls back both transactions if they were begun, closes SqlConn and resumes
                ' at DelAgain. The lock wait, the backup check and all updates then run again with
                ' the same reason and without a new confirmation.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    If Lens = 1 Then
                        TRANS.Rollback()
                        RTRANS.Rollback()
                    End If
                    If SqlConn IsNot Nothing Then SqlConn.Close()
                    Err.Description = ""
                    Resume DelAgain
                Else
                    ' No rolls back the same way and ends the method, leaving the bill as it was.
                    Err.Description = ""
                    If Lens = 1 Then
                        TRANS.Rollback()
                        RTRANS.Rollback()
                    End If
                    If SqlConn IsNot Nothing Then SqlConn.Close()
                End If
                Exit Sub
            Else
                ' With no error pending, TRANS is committed first and then RTRANS, and SqlConn is
                ' closed. TranCon stays open.
                TRANS.Commit()
                RTRANS.Commit()
                SqlConn.Close()
                ' From here errors are skipped, so a failure in the message or the refresh no
                ' longer reaches ErrLen after the commit.
                On Error Resume Next
                MsgBox("Delete Success", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "R.Anand")
                Me.RadioShow.Checked = True
                Me.RadioShow.Focus()
                ' RadioShow_Click is called directly with SKClick as its event arguments, which
                ' reloads the view after the delete.
                RadioShow_Click(Me.RadioShow, SKClick)
            End If
        Else
            ' This is reached only when the delete confirmation is answered No.
            MsgBox("Failed")
        End If
    End Sub
#End Region
End Class
