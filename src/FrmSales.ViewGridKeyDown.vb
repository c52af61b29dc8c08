' Handles keys pressed on the sales list grid MsfView and maps each key to one action on the bill
' in the current row: closing the grid, reprinting, approving, changing the bill date, deleting,
' searching or returning to entry. Each action reads the bill's keys (RefNo, BillNo, YearControl,
' RDate, Branch) straight from the current grid row, so MsfView.Row must stay on the target bill
' until the action ends. Approval (A) and date change (F6) follow the same pattern. Each polls the
' BControl Lok flag, then opens TRANS on TranCon and RTRANS on a second connection built from
' RTranStr. It sets Lok='Y', runs its updates and sets Lok='N', and its error block then commits
' both transactions or rolls both back. Print keys write the chosen bill's keys to SupSalPrint.txt
' before calling RecPrint.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each key is tested in turn and each branch ends with Exit Sub, so at most one action runs
    ''' per keystroke. Apart from Ctrl+F, the tests look only at KeyCode, so W, A, D and the other
    ''' keys also fire when Shift, Ctrl or Alt is held. Keys not listed fall through and do nothing.
    ''' </summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        ' Escape clears the product summary flag, hides the grid and clears ViewShowTF. It then
        ' runs the RadioNew click handler directly, passing SKClick as the event arguments.
        If e.KeyCode = Keys.Escape Then
            PrintProductSummary = False
            MsfView.Visible = False
            ViewShowTF = False
            RadioNew_Click(RadioNew, SKClick)
            Exit Sub
        End If
        ' F7 sets PrintProductSummary and jumps into the D branch at NEWEDI. This skips the D
        ' branch's own reset of the flag to False, so RecPrint runs with it set; the flag is
        ' cleared again after RecPrint returns.
        If e.KeyCode = Keys.F7 Then
            PrintProductSummary = True
            GoTo NEWEDI
        End If
        ' F9 calls DeleteFunction(True) only when compcode, trimmed and upper-cased, is SRR11 or
        ' DDDDD. For any other code the key is swallowed with no message. The plain Delete key
        ' further down calls DeleteFunction(False) for every company.
        If e.KeyCode = Keys.F9 Then
            If (UCase(Trim(compcode)) = "SRR11") Or (UCase(Trim(compcode)) = "DDDDD") Then
                DeleteFunction(True)
            End If
            Exit Sub
        End If
        ' F1 shows the row's BillNos text. Appending "" turns a null cell into an empty string
        ' before Trim.
        If e.KeyCode = Keys.F1 Then
            PrintProductSummary = False
            MsgBox("RefNo" & Space(7) & ":" & Trim(MsfView.Item(MsfView.Row, "BillNos") & ""))
            Exit Sub
        End If
        ' W reloads the grid through FillView with an extra condition. It keeps only bills whose
        ' CashierApproved is null or empty, which are the bills the A key below can still approve.
        If e.KeyCode = Keys.W Then
            FillView(" and isnull(S.CashierApproved,'')='' ")
            Exit Sub
        End If
        ' A approves the current bill. It needs right SK20 for the logged-in user and the password
        ' stored under BILLAPPROVEPASSWORD.
        If e.KeyCode = Keys.A Then
            Dim ChkCash As Boolean
            Dim Rs As SqlDataReader
            Dim TryCnt As Integer
            Dim StrMessage As String
            Dim Cmd_Approv As SqlCommand
            Dim Cn_RApprov As SqlConnection
            Dim Rte_Approv As SqlDataReader
            Dim LokCnt As Integer
            ' Access is checked for the numeric user code shown on frmSKSUNMAIN; Val turns a blank
            ' label into 0.
            If Not SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) Then
                MsgBox("You Are Not Authorised")
                Exit Sub
            End If
            MsgMessage = "Enter the Password for Approved"
            MsgTitle = "K.Arunachalam"
            ' FrmMsgBox is also used by the date prompts below, so masking is switched on only for
            ' this dialog and switched off right after it closes. MsgShow is set to "3" before
            ' showing, and the typed text is read back from MsgReturn.
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' Only the typed value is trimmed. The stored BILLAPPROVEPASSWORD is upper-cased but
            ' not trimmed, so the match ignores case but not spaces held in the stored value.
            If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("BILLAPPROVEPASSWORD", "PARAMTEXT")) Then
                MsgBox("Invalid Password")
                Exit Sub
            End If

            ChkCash = False
            ' CurViewRow records which grid row is being approved before any database work starts.
            CurViewRow = MsfView.Row
            ' From here any runtime error jumps to ErrHand. Reaching ErrHand with an empty
            ' Err.Description is the normal success path, and that path commits.
            On Error GoTo ErrHand
            Dim CmdBcontrol As New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' MovCn is the restart point when the user chooses to continue after an error. LokCnt goes back to
' 0 to mark that no transaction is open yet, and the error block rolls back only when LokCnt is 1.
MovCn:
            LokCnt = 0
            ' The BControl reader is closed at once. StrSqlT is then rebuilt on TranCon, and
            ' TranCon is closed if needed and reopened, so the later BeginTransaction starts on a
            ' freshly opened connection. Connection.State is an enum, so the If is true for any
            ' state other than Closed (0).
            MainForm.RSS = SKDATA("Select * from BControl", TranCon)
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
            If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
            MainForm.StrSqlT.Connection.Open()
            ' The where 1=2 query returns no rows and changes nothing; it only runs a statement on
            ' the reopened connection.
            MainForm.StrSqlT.ExecuteNonQuery()


            ' Polls BControl until at least one row has Lok other than 'Y', which means no other
            ' approval or date change holds the flag. Polls run back to back, and each failed one
            ' adds 1 to TryCnt. The 1000th consecutive failure asks whether to retry. Yes does not
            ' reset TryCnt, so every later failure (1001, 1002, ...) asks again. No abandons the
            ' approval before any transaction is opened.
            TryCnt = 0
L1:         Rs = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If Rs.Read Then
                If Not Rs.IsClosed Then Rs.Close()
            Else
                If Not Rs.IsClosed Then Rs.Close()
                TryCnt = TryCnt + 1
                If TryCnt < 1000 Then
ReLoc:
                    GoTo L1
                Else
                    StrMessage = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "K.ARUNACHALAM")
                    If StrMessage = vbYes Then
                        GoTo ReLoc
                    Else
                        MsgBox("Sorry this Record Not Approved")
                        Exit Sub
                    End If
                End If
            End If

            ' CmdBcontrol is bound to MainCon. Closing its connection here ensures MainCon is
            ' closed, so CmdSalesSel.Connection.Open below does not fail on a connection that is
            ' already open.
            If (CmdBcontrol.Connection.State) Then CmdBcontrol.Connection.Close()

            ' Checks on MainCon, with nolock, whether this bill already has CashierApproved='Y',
            ' matching RefNo, BillNo (as RecIssNo), YearControl and RDate. The approver's name
            ' comes from Operator in MAINDB by matching oper_code to the stored Cashier. Appending
            ' "" and applying Val make empty or null cells become 0 in the numeric filters.
            Dim CmdSalesSel As New SqlCommand("select top 1 (Select top 1 OperName from " & MAINDB & ".dbo.Operator with (nolock) where oper_code=C.Cashier) ApprovedBy,CashierUpDated,CashierUptime from " & TRANDB & ".Dbo.Sales C with (nolock) where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and isnull(CashierApproved,'')='Y' ", MainCon)
            CmdSalesSel.Connection.Open()
            CmdSalesSel.ExecuteNonQuery()
            MainForm.RSS = CmdSalesSel.ExecuteReader
            If MainForm.RSS.Read = True Then
                ' An already approved bill is reported with its date, time and approver, and
                ' nothing is written. The lock flag has not been set at this point, so leaving
                ' here needs no BControl cleanup.
                MsgBox("This Bill Already Approved." & vbCrLf & "Date : " & Format(MainForm.RSS("CashierUpDated"), "dd/MMM/yyyy") & " " & Format(MainForm.RSS("CashierUptime"), "hh:mm  tt") & vbCrLf & "By " & Trim(MainForm.RSS("ApprovedBy") & ""))
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                Exit Sub
            Else
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            End If
            ' A second connection, built from RTranStr, carries the work for RTRANS.
            ' BeginTransaction below needs Cn_RApprov open. Both readers on it are closed first,
            ' because a SqlConnection with an open reader cannot start a transaction.
            Cn_RApprov = New SqlConnection(RTranStr)
            Rte_Approv = SKDATA("Select * from DPurchase where 1=2", Cn_RApprov)
            If Not Rte_Approv.IsClosed Then Rte_Approv.Close()
            Cmd_Approv = New SqlCommand("select * from sysobjects", Cn_RApprov)
            Rte_Approv = Cmd_Approv.ExecuteReader
            If Not Rte_Approv.IsClosed Then Rte_Approv.Close()
            ' Both transactions are open from here, and LokCnt=1 tells the error block that both
            ' must be rolled back on failure.
            TRANS = TranCon.BeginTransaction
            RTRANS = Cn_RApprov.BeginTransaction
            LokCnt = 1
            ' A new StrSqlT replaces the polling command so it can be enlisted in TRANS. Every
            ' TranCon statement from here reuses this one command object by changing only its
            ' CommandText, so parameters added to it stay attached to later statements.
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            Cmd_Approv.Transaction = RTRANS
            ' Lok='Y' is written to every BControl row inside TRANS. Once this is visible, a poll
            ' that looks for Lok other than 'Y' finds nothing. Because the write is part of the
            ' transaction, a rollback also restores the earlier flag value.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Builds the LogReport insert as two parallel lists: StrColumn holds the column names
            ' and StrMessage, once reset to "@LogMessage", holds the matching values. The readable
            ' approval text goes in as the @LogMessage parameter. The customer name from TxtNames,
            ' cut to 30 characters, therefore travels as a parameter value.
            StrColumn = "Message"
            StrMessage = "Approved the Sale Bill No : " & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " Date : " & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & " Sales : " & Trim(TxtEstSNetAmount.Text) & " Purchase : " & Trim(TxtEstPNetAmount.Text) & " Cash : " & Trim(TxtCash.Text)
            StrMessage = StrMessage & " Mr/Mrs." & Trim(Mid(Trim(TxtNames.Text), 1, 30)) & " Cell " & Trim(TxtCell.Text) & " "
            StrMessage = StrMessage & " Approved By " & MainForm.lblUserName.Text
            MainForm.StrSqlT.Parameters.AddWithValue("@LogMessage", StrMessage)
            StrMessage = "@LogMessage"
            ' Dates use the dd/MMM/yyyy pattern. Times are built from Now.Hour, Minute and Second
            ' without zero padding, so 09:05:03 is written as 9:5:3.
            StrColumn = StrColumn & ",INSERTDATE" : StrMessage = StrMessage & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
            StrColumn = StrColumn & ",INSERTTIME" : StrMessage = StrMessage & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"

            StrColumn = StrColumn & ",SEND" : StrMessage = StrMessage & ",'N'"
            StrColumn = StrColumn & ",PORTNO" : StrMessage = StrMessage & ",''"
            StrColumn = StrColumn & ",Node_Id" : StrMessage = StrMessage & ",'" & Trim(Node_ID) & "'"
            ' CUSCODE gets no value on this line; the next line's ",0" fills it, and the quoted
            ' number after that fills Mobile. Traced in order, Message, INSERTDATE, INSERTTIME,
            ' SEND, PORTNO, Node_Id, CUSCODE and Mobile pair with @LogMessage, the date, the time,
            ' 'N', '', the node id, 0 and the quoted number. A new column must therefore get its
            ' value at the same position.
            StrColumn = StrColumn & ",CUSCODE"
            StrColumn = StrColumn & ",Mobile" : StrMessage = StrMessage & ",0"
            StrMessage = StrMessage & ",'9000000001'"
            MainForm.StrSqlT.CommandText = "insert into LogReport(" & StrColumn & ") values (" & StrMessage & ")"
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Marks the bill approved in Sales and clears Transfered. It sets CashierApproved='Y',
            ' the approval date and time, and the user code as Cashier. The match uses RefNo,
            ' BillNo, YearControl, RDate and Branch from the current grid row.
            MainForm.StrSqlT.CommandText = "Update Sales set Transfered='',CashierApproved='Y',CashierUpDated='" & Now.ToString("dd/MMM/yyyy") & "',Cashier=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",CashierUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
            MainForm.StrSqlT.ExecuteNonQuery()

            ' SalesStone gets the same approval fields under the same five-key match, which keeps
            ' the stone lines in step with the bill in Sales.
            MainForm.StrSqlT.CommandText = "Update SalesStone set Transfered='',CashierApproved='Y',CashierUpDated='" & Now.ToString("dd/MMM/yyyy") & "',Cashier=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",CashierUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Clearing Lok is the last statement in the transaction, so others see 'N' only once
            ' the approval commits. If an error occurs earlier, the rollback undoes the 'Y'
            ' instead.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
' ErrHand is reached both by falling through after success and by an error jump. A non-empty
' Err.Description means failure. Yes rolls back (when LokCnt is 1), disposes the second connection
' and restarts from MovCn. No rolls back and stops. An empty description commits TRANS, then
' RTRANS.
ErrHand:
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The description must be cleared because the test above reads it. Stale text
                    ' would make the next pass through ErrHand look like another failure.
                    Err.Description = ""
                    If LokCnt = 1 Then
                        TRANS.Rollback()
                        RTRANS.Rollback()
                    End If
                    Err.Description = ""
                    If Cn_RApprov IsNot Nothing Then Cn_RApprov.Dispose()
                    GoTo MovCn
                Else
                    Err.Description = ""
                    If LokCnt = 1 Then
                        TRANS.Rollback()
                        RTRANS.Rollback()
                    End If
                End If
            Else
                TRANS.Commit()
                RTRANS.Commit()
                ' After both commits, errors while refreshing the screen are ignored, so they
                ' cannot reach the rollback path. The grid reloads with the pending-approval
                ' filter, so the approved bill no longer appears.
                On Error Resume Next
                MsgBox("Approved Success", MsgBoxStyle.Information + vbMsgBoxSetForeground, "K.Arunachalam")
                RadioShow.Checked = True
                RadioShow.Focus()
                FillView(" and isnull(S.CashierApproved,'')='' ")
            End If
            ' Cn_RApprov is disposed on both the commit path and the path where the user declines
            ' to retry.
            If Cn_RApprov IsNot Nothing Then Cn_RApprov.Dispose()
            Exit Sub
        End If
        ' F6 moves the current bill to a new date across its related tables. It needs right SK20
        ' and the DATECHANGEPASSWORD parameter. It refuses a bill that has a collection row
        ' flagged bckup='Y'. It also refuses a receipt sale (reciss 'R', billtype not SR, not
        ' marked de='Y') with a non-zero MelRefNo, and reports that row's MelNo.
        If e.KeyCode = Keys.F6 Then
            Dim StrBillDate As String
            Dim ChkCash As Boolean
            Dim StrSql As String
            Dim Rs As SqlDataReader
            Dim TryCnt As Integer
            Dim StrMessage As String
            Dim Cmd_Approv As SqlCommand
            Dim Cn_RApprov As SqlConnection
            Dim StrDelReason As String
            Dim Rte_Approv As SqlDataReader
            Dim LokCnt As Integer
            If Not SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) Then
                MsgBox("You Are Not Authorised")
                Exit Sub
            End If
            MsgMessage = "Enter the Password for Date Change"
            MsgTitle = "K.Arunachalam"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("DATECHANGEPASSWORD", "PARAMTEXT")) Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
            ' This collection check runs on TranCon before the lock is taken; the same check is
            ' repeated inside the locked section below.
            StrSql = "select * from collection C with (nolock) where refno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y'"
            Rs = SKDATA(StrSql, TranCon)
            If Rs.Read Then
                MsgBox("Not Allow Date Change")
                Exit Sub
            Else
                StrSql = "Select * from Sales where isnull(billtype,'') not in('SR') and reciss='R' and ISNULL(de,'')<>'Y'  and isnull(MelRefNo,0)<>0 and refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                Rs = SKDATA(StrSql, TranCon)
                If Rs.Read Then
                    MsgBox("Not Allow Date Change. Because This Bill Already Seperating [No : " & Trim(Rs("MelNo") & "") & "]")
                    Exit Sub
                End If
            End If
            ' After confirmation a reason is required: fewer than 5 characters after trimming,
            ' such as "test" (4), cancels the change. Declining the confirmation shows "Failed".
            If MsgBox("Confirm Date Change the Bill " & Val(MsfView.Item(MsfView.Row, "BillNo") & ""), MsgBoxStyle.YesNo, "K.Arunachalam") = MsgBoxResult.Yes Then
                ChkCash = False
                StrDelReason = InputBox("Enter the Reason")
                If Len(Trim(StrDelReason)) < 5 Then
                    MsgBox("Invalid Reason")
                    Exit Sub
                End If
                CurViewRow = MsfView.Row
                MsgReturn = ""
                MsgMessage = "ENTER THE DATE"
                MsgTitle = "K.Arunachalam"
                ' The date picker starts from the row's current RDate. MsgShow is set to "4"
                ' before ShowDialog, and the chosen date returns as text in MsgReturn; an empty
                ' result cancels.
                FrmMsgBox.DtpFrDate.Value = Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy")
                MsgShow = "4"
                FrmMsgBox.ShowDialog()
                If Trim(MsgReturn) = "" Then
                    MsgBox("Invalid Date")
                    Exit Sub
                End If
                ' StrBillDate is put as text into every SET clause below, so it reaches SQL in
                ' whatever form MsgReturn holds.
                StrBillDate = Trim(MsgReturn)
                ' The locking, error and retry flow from here mirrors the approval branch. MovCnB,
                ' L1B, ReLocB and ErrHandB play the roles of MovCn, L1, ReLoc and ErrHand,
                ' including the prompt on the 1000th failed poll and the restart on Yes.
                On Error GoTo ErrHandB
                Dim CmdBcontrol As New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
MovCnB:
                LokCnt = 0
                MainForm.RSS = SKDATA("Select * from BControl", TranCon)
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
                If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
                MainForm.StrSqlT.Connection.Open()
                MainForm.StrSqlT.ExecuteNonQuery()


                TryCnt = 0
L1B:            Rs = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If Rs.Read Then
                    If Not Rs.IsClosed Then Rs.Close()
                Else
                    If Not Rs.IsClosed Then Rs.Close()
                    TryCnt = TryCnt + 1
                    If TryCnt < 1000 Then
ReLocB:
                        GoTo L1B
                    Else
                        StrMessage = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "K.ARUNACHALAM")
                        If StrMessage = vbYes Then
                            GoTo ReLocB
                        Else
                            MsgBox("Sorry this Record Not Delete")
                            Exit Sub
                        End If
                    End If
                End If

                ' As in approval, closing MainCon here lets CmdSalesSel open it below without
                ' failing.
                If (CmdBcontrol.Connection.State) Then CmdBcontrol.Connection.Close()
                ' Repeats the bckup check once the lock flag is free, this time on MainCon against
                ' TRANDB. A collection row flagged after the first check therefore still stops the
                ' change. No transaction has been opened at this point.
                Dim CmdSalesSel As New SqlCommand("select * from " & TRANDB & ".Dbo.collection C with (nolock) where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y'", MainCon)
                CmdSalesSel.Connection.Open()
                CmdSalesSel.ExecuteNonQuery()
                MainForm.RSS = CmdSalesSel.ExecuteReader
                If MainForm.RSS.Read = True Then
                    MsgBox("Date Change Not Allow")
                    Exit Sub
                Else
                    If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                End If
                Cn_RApprov = New SqlConnection(RTranStr)
                Rte_Approv = SKDATA("Select * from DPurchase where 1=2", Cn_RApprov)
                If Not Rte_Approv.IsClosed Then Rte_Approv.Close()
                Cmd_Approv = New SqlCommand("select * from sysobjects", Cn_RApprov)
                Rte_Approv = Cmd_Approv.ExecuteReader
                If Not Rte_Approv.IsClosed Then Rte_Approv.Close()
                ' TRANS and RTRANS are not local to this handler and are shared with the approval
                ' branch. They are reassigned here, and LokCnt=1 marks from now on that the error
                ' block must roll both back.
                TRANS = TranCon.BeginTransaction
                RTRANS = Cn_RApprov.BeginTransaction
                LokCnt = 1
                MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
                MainForm.StrSqlT.Transaction = TRANS
                Cmd_Approv.Transaction = RTRANS
                ' @DelReason is added to both commands because each SqlCommand has its own
                ' parameter collection. StrSqlT's updates run in TRANS on TranCon, and
                ' Cmd_Approv's run in RTRANS on Cn_RApprov.
                MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim(StrDelReason))
                Cmd_Approv.Parameters.AddWithValue("@DelReason", Trim(StrDelReason))
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
                MainForm.StrSqlT.ExecuteNonQuery()

                ' Only compcode SRR10 also stamps SusTrans with the reason and edit fields for
                ' this bill.
                If UCase(Trim(compcode)) = "SRR10" Then
                    MainForm.StrSqlT.CommandText = "Update SusTrans set Transfered='',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                ' The message row uses the same eight-column layout as the approval log. Only the
                ' Mobile value depends on compcode, and any code not listed gets '9000000001'. The
                ' text names the user after "Deleted By" and appends the typed reason.
                StrColumn = "Message"
                StrMessage = "Date Change the Sale Bill No : " & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " Date : " & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & " Sales : " & Trim(TxtEstSNetAmount.Text) & " Purchase : " & Trim(TxtEstPNetAmount.Text) & " Cash : " & Trim(TxtCash.Text)
                StrMessage = StrMessage & " Mr/Mrs." & Trim(Mid(Trim(TxtNames.Text), 1, 30)) & " Cell " & Trim(TxtCell.Text) & " "
                StrMessage = StrMessage & " Deleted By " & MainForm.lblUserName.Text & " Reason : " & StrDelReason
                MainForm.StrSqlT.Parameters.AddWithValue("@LogMessage", StrMessage)
                StrMessage = "@LogMessage"
                StrColumn = StrColumn & ",INSERTDATE" : StrMessage = StrMessage & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                StrColumn = StrColumn & ",INSERTTIME" : StrMessage = StrMessage & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"

                StrColumn = StrColumn & ",SEND" : StrMessage = StrMessage & ",'N'"
                StrColumn = StrColumn & ",PORTNO" : StrMessage = StrMessage & ",''"
                StrColumn = StrColumn & ",Node_Id" : StrMessage = StrMessage & ",'" & Trim(Node_ID) & "'"
                StrColumn = StrColumn & ",CUSCODE"
                StrColumn = StrColumn & ",Mobile" : StrMessage = StrMessage & ",0"
                If (UCase(Trim(compcode)) = "SRR69") Or (UCase(Trim(compcode)) = "SRR70") Or (UCase(Trim(compcode)) = "SRR87") Or (UCase(Trim(compcode)) = "SRR88") Then
                    StrMessage = StrMessage & ",'12345678901234567890'"
                ElseIf (UCase(Trim(compcode)) = "SRR83") Or (UCase(Trim(compcode)) = "SRRL0") Or (UCase(Trim(compcode)) = "SRRA4") Or (UCase(Trim(compcode)) = "SRRE8") Or (UCase(Trim(compcode)) = "SRRH0") Or (UCase(Trim(compcode)) = "SRRI0") Or (UCase(Trim(compcode)) = "SRRC8") Then
                    StrMessage = StrMessage & ",'9000000002'"
                ElseIf (UCase(Trim(compcode)) = "SRRG0") Or (UCase(Trim(compcode)) = "AEJ12") Then
                    StrMessage = StrMessage & ",'9000000003'"
                ElseIf (UCase(Trim(compcode)) = "DDDDD") Or (UCase(Trim(compcode)) = "SRR11") Then
                    StrMessage = StrMessage & ",'9000000004'"
                Else
                    StrMessage = StrMessage & ",'9000000001'"
                End If
                ' The seven codes listed here are exactly those given '9000000002' above, and for
                ' them no SMSTable row is written in MAINDB; every other code gets one. LogReport
                ' on TranCon is written for all codes. Both inserts reuse the same column list,
                ' value list and @LogMessage parameter.
                If (UCase(Trim(compcode)) = "SRRA4") Or (UCase(Trim(compcode)) = "SRRE8") Or (UCase(Trim(compcode)) = "SRRH0") Or (UCase(Trim(compcode)) = "SRRI0") Or (UCase(Trim(compcode)) = "SRRC8") Or (UCase(Trim(compcode)) = "SRR83") Or (UCase(Trim(compcode)) = "SRRL0") Then
                Else
                    MainForm.StrSqlT.CommandText = "insert into " & MAINDB & ".Dbo.SMSTable(" & StrColumn & ") values (" & StrMessage & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                MainForm.StrSqlT.CommandText = "insert into LogReport(" & StrColumn & ") values (" & StrMessage & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Each update finds rows by the original date read from the grid row and sets
                ' RDate and BillDate to StrBillDate. It also sets the reason, Edi='Y' and the edit
                ' stamp. The grid is not refreshed until after commit, so every statement in this
                ' block matches on the same old date.
                MainForm.StrSqlT.CommandText = "Update SalesChitWast set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Sales set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update SalesStone set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update CardTrans set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()

                ' Tables named with the StrEstimate prefix are updated through Cmd_Approv, and so
                ' run in RTRANS on the second connection; BillDate is not set on them.
                Cmd_Approv.CommandText = "Update " & StrEstimate & "NonTaged set Transfered='',RDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                Cmd_Approv.ExecuteNonQuery()
                Cmd_Approv.CommandText = "Update " & StrEstimate & "NonTagStone set Transfered='',RDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                Cmd_Approv.ExecuteNonQuery()

                ' Tagged items issued on this bill are found by their issue keys (Irefno,
                ' RecIssNo, IYearControl, IDate), and only their IDate moves; Branch is not part
                ' of this match.
                Cmd_Approv.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',IDate='" & StrBillDate & "' where Irefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and IYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and IDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' "
                Cmd_Approv.ExecuteNonQuery()

                Cmd_Approv.CommandText = "Update " & StrEstimate & "Taged set Transfered='',IDate='" & StrBillDate & "' where Irefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and IYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and IDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' "
                Cmd_Approv.ExecuteNonQuery()

                ' Lot rows move only when they were partly sold on this bill, identified by
                ' Remarks 'PARTLY SALES' and BType 'PS'.
                Cmd_Approv.CommandText = "Update " & StrEstimate & "Lot set Transfered='',IDate='" & StrBillDate & "',Edi='Y',Delreason=@DelReason where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and IDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Remarks='PARTLY SALES'  and isnull(BType,'')='PS'"
                Cmd_Approv.ExecuteNonQuery()

                Cmd_Approv.CommandText = "Update " & StrEstimate & "NonTaged set Transfered='',RDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and Flag='SR' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                Cmd_Approv.ExecuteNonQuery()
                Cmd_Approv.CommandText = "Update " & StrEstimate & "NonTagStone set Transfered='',RDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and Flag='SR' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                Cmd_Approv.ExecuteNonQuery()

                ' Tagged stock linked to this bill through the Stock* key columns is moved to the
                ' new RDate, first for Flag 'SR' rows and then for Flag 'PS' rows.
                Cmd_Approv.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',RDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Stockrefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and StockRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and StockYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and Flag='SR' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' "
                Cmd_Approv.ExecuteNonQuery()

                Cmd_Approv.CommandText = "Update " & StrEstimate & "Taged set Transfered='',RDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Stockrefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and StockRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and StockYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and Flag='SR' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' "
                Cmd_Approv.ExecuteNonQuery()

                Cmd_Approv.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',RDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Stockrefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and StockRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and StockYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and Flag='PS' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' "
                Cmd_Approv.ExecuteNonQuery()

                Cmd_Approv.CommandText = "Update " & StrEstimate & "Taged set Transfered='',RDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Stockrefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and StockRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and StockYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and Flag='PS' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' "
                Cmd_Approv.ExecuteNonQuery()

                ' OutStanding and OutStandingTOBE rows for the bill move to the new date on
                ' TranCon under the same five-key match.
                MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update OutStandingTOBE set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()
                ' For compcodes SRR69, SRR70, SRR87 and SRR88, the gift voucher adjusted on this
                ' bill in MAINDB also gets the new AdjtDated. It is matched by its Adjt columns
                ' plus the upper-cased BillNos text. CustomerPoints and GiftCoupon are updated for
                ' every company, with DelReason set to the fixed text 'EDIT' instead of the typed
                ' reason.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    MainForm.StrSqlT.CommandText = "Update " & MAINDB & ".Dbo.GiftVoucher set Transfered='',AdjtDated='" & StrBillDate & "' where Adjtrefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and AdjtRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and AdjtYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and AdjtDated='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and AdjtBranch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and AdjtBillNo='" & UCase(Trim(MsfView.Item(MsfView.Row, "BillNos") & "")) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update CustomerPoints set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason='EDIT',Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and BillNo='" & UCase(Trim(MsfView.Item(MsfView.Row, "BillNos") & "")) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update GiftCoupon set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason='EDIT',Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and BillNo='" & UCase(Trim(MsfView.Item(MsfView.Row, "BillNos") & "")) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    MainForm.StrSqlT.CommandText = "Update CustomerPoints set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason='EDIT',Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and BillNo='" & UCase(Trim(MsfView.Item(MsfView.Row, "BillNos") & "")) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update GiftCoupon set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason='EDIT',Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and BillNo='" & UCase(Trim(MsfView.Item(MsfView.Row, "BillNos") & "")) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                ' CboViewType decides which JewelOrder columns move. Bookings change RDate,
                ' matched by the bill keys. Deliveries change DeliveryDate, matched by the
                ' Delivery* keys. Any other view type leaves JewelOrder untouched.
                If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboViewType.Text) = "REPAIR BOOKING" Then
                    MainForm.StrSqlT.CommandText = "Update JewelOrder set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update JewelOrderStone set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                    MainForm.StrSqlT.ExecuteNonQuery()
                ElseIf Trim(CboViewType.Text) = "ORDER DELIVERY" Or Trim(CboViewType.Text) = "REPAIR DELIVERY" Then
                    MainForm.StrSqlT.CommandText = "Update JewelOrder set Transfered='',DeliveryDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Deliveryrefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and DeliveryNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and DeliveryYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and DeliveryDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and DeliveryBranch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update JewelOrderStone set Transfered='',DeliveryDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Deliveryrefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and DeliveryNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and DeliveryYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and DeliveryDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and DeliveryBranch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                ' SavMaster rows not marked deleted and linked through the On* columns get the new
                ' OnUpDated. This happens first in the current database and then under BACKDB,
                ' both inside TRANS.
                MainForm.StrSqlT.CommandText = "UpDate SavMaster Set Transfered='',OnUpDated='" & StrBillDate & "' where isnull(de,'')<>'Y' and Onrefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and OnRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and OnYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and OnUpDated='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and OnBranch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()

                MainForm.StrSqlT.CommandText = "UpDate " & BACKDB & ".Dbo.SavMaster Set Transfered='',OnUpDated='" & StrBillDate & "' where isnull(de,'')<>'Y' and Onrefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and OnRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and OnYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and OnUpDated='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and OnBranch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()

                MainForm.StrSqlT.CommandText = "Update Jewelcustrecd set Transfered='',RDate='" & StrBillDate & "',BillDate='" & StrBillDate & "',DelReason=@DelReason,Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' and RDate='" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()

                ' Estimate, EstimateStone and estjewelcustrecd rows are matched only by RefNo,
                ' BillNo and YearControl, with no old date or branch, and their IUpDated is set to
                ' the new date.
                Cmd_Approv.CommandText = "Update " & StrEstimate & "Estimate set IUpDated='" & StrBillDate & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' "
                Cmd_Approv.ExecuteNonQuery()
                Cmd_Approv.CommandText = "Update " & StrEstimate & "EstimateStone set IUpDated='" & StrBillDate & "'  where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' "
                Cmd_Approv.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update estjewelcustrecd set IUpDated='" & StrBillDate & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "' "
                MainForm.StrSqlT.ExecuteNonQuery()

                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
                MainForm.StrSqlT.ExecuteNonQuery()
' Same decision as ErrHand. A non-empty Err.Description means failure: Yes rolls back and restarts
' at MovCnB, and No rolls back and stops. An empty description commits both transactions.
ErrHandB:
                If Trim(Err.Description) <> "" Then
                    If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Err.Description = ""
                        If LokCnt = 1 Then
                            TRANS.Rollback()
                            RTRANS.Rollback()
                        End If
                        Err.Description = ""
                        If Cn_RApprov IsNot Nothing Then Cn_RApprov.Dispose()
                        GoTo MovCnB
                    Else
                        Err.Description = ""
                        If LokCnt = 1 Then
                            TRANS.Rollback()
                            RTRANS.Rollback()
                        End If
                    End If
                Else
                    TRANS.Commit()
                    RTRANS.Commit()
                    ' Errors after the commit are ignored. The list is then rebuilt through
                    ' RadioShow's click handler, unlike approval, which reloads only pending
                    ' bills.
                    On Error Resume Next
                    MsgBox("Success", MsgBoxStyle.Information + vbMsgBoxSetForeground, "K.Arunachalam")
                    RadioShow.Checked = True
                    RadioShow.Focus()
                    RadioShow_Click(RadioShow, SKClick)
                End If
                If Cn_RApprov IsNot Nothing Then Cn_RApprov.Dispose()
            Else
                MsgBox("Failed")
            End If
            Exit Sub
        End If
        ' F3 prints a run of bills starting at the current row, and cancelling the printer dialog
        ' stops it. A blank, zero or negative entry for copies or for the bill count becomes 1.
        ' For example, current row 5 with a count of 3 prints rows 5, 6 and 7, or fewer if the
        ' grid ends first.
        If e.KeyCode = Keys.F3 Then
            Dim TmpNoofCopys, NoofBill, Nos As Integer
            PrintProductSummary = False
            If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            TmpNoofCopys = Val(InputBox("Enter the No of Copys"))
            If Val(TmpNoofCopys) <= 0 Then TmpNoofCopys = 1
            MultyPrint = True
            NoofBill = Val(InputBox("How Many Bills"))
            If Val(NoofBill) <= 0 Then NoofBill = 1
            Nos = 1
            ' MsfView.Row is moved to each row in turn so the key reads below see that bill. The
            ' grid is left on the last row printed.
            For kk As Integer = MsfView.Row To MsfView.Rows.Count - 1
                If Nos <= NoofBill Then
                    MsfView.Row = kk
                    ' SupSalPrint.txt in SKCurDir is rewritten for each bill as "label : value"
                    ' lines: RefNo, RecIssNo, BillType fixed at I, YearControl and BillDate. The
                    ' file is closed before RecPrint runs. FileOpen fails if file number 1 is
                    ' already open.
                    FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(MsfView.Item(MsfView.Row, "RefNo") & ""))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(MsfView.Item(MsfView.Row, "BillNo") & ""))
                    PrintLine(1, "BillType" & Space(4) & ":I")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(MsfView.Item(MsfView.Row, "YearControl") & ""))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy"))
                    FileClose(1)
                    ' CShort limits the copy count to the Short range. DuplicatePrint is True only
                    ' around the RecPrint call.
                    SKPrint.PrinterSettings.Copies = CShort(TmpNoofCopys)
                    DuplicatePrint = True
                    RecPrint()
                    DuplicatePrint = False
                Else
                    Exit For
                End If
                Nos = Nos + 1
            Next
            Exit Sub
        End If
        ' D reprints just the current bill through the same key file. F7 enters this branch at
        ' NEWEDI with PrintProductSummary still True.
        If e.KeyCode = Keys.D Then
            PrintProductSummary = False
NEWEDI:
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(MsfView.Item(MsfView.Row, "RefNo") & ""))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(MsfView.Item(MsfView.Row, "BillNo") & ""))
            PrintLine(1, "BillType" & Space(4) & ":I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(MsfView.Item(MsfView.Row, "YearControl") & ""))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format((MsfView.Item(MsfView.Row, "RDate")), "dd/MMM/yyyy"))
            FileClose(1)
            DuplicatePrint = True
            RecPrint()
            DuplicatePrint = False
            PrintProductSummary = False
            Exit Sub
        End If
        If e.KeyCode = Keys.Delete Then
            PrintProductSummary = False
            DeleteFunction(False)
            Exit Sub
        End If
        ' Ctrl+F searches the grid from row 1 down, using the column the cursor is in. Columns 0
        ' and 11 take a positive bill number and compare it numerically. Column 1 takes a date and
        ' compares it with the cell text. The first match becomes the current cell; no match, or
        ' any other column, leaves the grid unchanged with no message.
        If e.KeyCode = Keys.F AndAlso e.Modifiers = Keys.Control Then
            Dim mi1 As Integer
            PrintProductSummary = False
            mi1 = 0
            If MsfView.Col = 0 Then
                Dim Rno As Integer
                ' Val of a blank or cancelled InputBox is 0, which is rejected as an invalid bill
                ' number.
                Rno = Val(InputBox("ENTER THE BILL NO"))
                If Val(Rno) <= 0 Then
                    MsgBox("Invalid BillNo")
                    Exit Sub
                End If
                mi1 = 1
                While mi1 <= MsfView.Rows.Count - 1
                    If Val(MsfView.Item(mi1, 0) & "") = Val(Rno) Then
                        MsfView.Row = mi1
                        MsfView.Col = 0
                        MsfView.Focus()
                        Exit Sub
                    End If
                    mi1 = mi1 + 1
                End While
            ElseIf MsfView.Col = 11 Then
                Dim Rno As Integer
                Rno = Val(InputBox("ENTER THE BILL NO"))
                If Val(Rno) <= 0 Then
                    MsgBox("Invalid BillNo")
                    Exit Sub
                End If
                mi1 = 1
                While mi1 <= MsfView.Rows.Count - 1
                    If Val(MsfView.Item(mi1, 11) & "") = Val(Rno) Then
                        MsfView.Row = mi1
                        MsfView.Col = 11
                        MsfView.Focus()
                        Exit Sub
                    End If
                    mi1 = mi1 + 1
                End While
            ElseIf MsfView.Col = 1 Then
                Dim Dttmp As Date
                MsgReturn = ""
                MsgMessage = "ENTER THE BILL DATE"
                MsgTitle = "K.Arunachalam"
                ' The date dialog is preset from chkdate after SKDateMachineNew has been called
                ' with the current row's column 1 value.
                SKDateMachineNew(MsfView.Item(MsfView.Row, 1))
                FrmMsgBox.DtpFrDate.Value = Format(chkdate, "dd/MMM/yyyy")
                MsgShow = "4"
                FrmMsgBox.ShowDialog()
                If Trim(MsgReturn) = "" Then
                    MsgBox("Invalid Date")
                    Exit Sub
                End If
                ' Dttmp gets the returned text through implicit conversion to Date, so parsing
                ' follows the current culture.
                Dttmp = Trim(MsgReturn)
                mi1 = 1
                While mi1 <= MsfView.Rows.Count - 1
                    ' The chosen date is reformatted as dd/MM/yyyy before comparing. A cell
                    ' therefore matches only if its text is in exactly that form: two-digit day,
                    ' two-digit month and four-digit year separated by slashes.
                    If Trim(MsfView.Item(mi1, 1) & "") = Format(Dttmp, "dd/MM/yyyy") Then
                        MsfView.Row = mi1
                        MsfView.Col = 1
                        MsfView.Focus()
                        Exit Sub
                    End If
                    mi1 = mi1 + 1
                End While
            End If
            Exit Sub
        End If
        ' Enter is marked handled so the grid does not also act on it. The grid is then hidden and
        ' focus moves to TxtDiscount.
        If e.KeyCode = Keys.Enter Then
            PrintProductSummary = False
            e.Handled = True
            MsfView.Visible = False
            TxtDiscount.Focus()
            Exit Sub
        End If
    End Sub
End Class
