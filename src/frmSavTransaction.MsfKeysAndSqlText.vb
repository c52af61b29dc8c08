' Keyboard handling for the savings transaction grid Msf, plus a small quoting helper for the SQL
' it builds. One KeyDown handler branches on the pressed key. Ctrl+P prints the grid, F4 exports
' it to an .xls file and opens it, and Escape hides it. Delete soft-deletes the selected
' transaction across several tables, D prints a receipt, and F3 rewrites a row's rate and weight.
' Every statement is built by concatenating values from the current grid row, with text passed
' through SqlText and numbers through Val. The branches share TranCon, BackCon and MainCon, the
' compcode value that chooses which prompts and notices apply, and the message globals read by
' FrmMsgBox; a successful delete or rate edit reloads the grid through CmdView_Click.
Imports System.Data.SqlClient


Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Delete, D and F3 all act on the row at Msf.Row. In their WHERE clauses, the SavNo, RefNo,
    ''' RecIssNo, YearControl, RecDate and Branch columns of that row together pick out one
    ''' transaction. Each of those values is read again from the grid for every statement rather
    ''' than being cached.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown

        ' Modifiers must equal Keys.Control exactly, so Ctrl+Shift+P or Ctrl+Alt+P does not print.
        ' Both sides of the And are Booleans, so it acts as a logical test here.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Header As String
            Header = ""
            ' The title holds both picker dates in dd/MMM/yyyy form, joined by " -" with no space
            ' before the second date.
            Header = "SAVINGS REPORT " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " -" & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The PrintGridFlags values are distinct bits, so adding them gives the same result as
            ' Or-ing them. The grid is fitted to page width, and the page setup, print and preview
            ' dialogs are all offered. The footer's {0} and {1} receive the page number and page
            ' count.
            Msf.PrintGrid("SAVINGSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth + C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Header, Chr(9) & Chr(9) & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            Dim OBJSFD As New SaveFileDialog
            Dim xlpath As String = ""
            ' Only the .xls filter is offered, and SaveExcel below writes to whatever path the
            ' user picks.
            OBJSFD.Filter = "(*.xls)|*.xls"
            ' If the user cancels, xlpath stays empty, and the trim test below stops the export
            ' before anything is written.
            If OBJSFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                xlpath = OBJSFD.FileName
            End If
            OBJSFD.Dispose()
            If Trim(xlpath) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells also writes the fixed rows and columns, so the grid's header row
            ' reaches the sheet.
            Msf.SaveExcel(xlpath, "SAVINGSREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim ObjExcel As Object
            ' StartExcel returns Nothing when no Excel instance can be had. The workbook has
            ' already been saved by then, so the file stays on disk even when it cannot be opened.
            ObjExcel = StartExcel()
            If (ObjExcel Is Nothing) Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' ObjExcel is typed As Object, so Workbooks.Open and Visible are late-bound calls
            ' resolved at run time. Setting Visible to True shows the opened workbook to the user.
            ObjExcel.Workbooks.Open(xlpath)
            ObjExcel.Visible = True


        ElseIf e.KeyCode = Keys.Escape Then
            ' Focus is moved to CmdAdd before the grid is hidden, so it lands on a known control.
            ' Otherwise the form would choose where focus goes when the focused grid disappears.
            EntMode = 1
            CmdAdd.Focus()
            Msf.Visible = False

        ElseIf e.KeyCode = Keys.Delete Then
            With Msf
                ' Val of empty or non-numeric label text is 0, so a form without a logged-in user
                ' code is refused before any access check.
                If Val(lblUserCode.Text) = 0 Then
                    MsgBox("Invalid User") : Exit Sub
                End If

                ' The permission check uses the numeric user code. A False result ends the delete
                ' before any prompt is shown.
                If SKAccess("SK17", Val(lblUserCode.Text)) = False Then
                    MsgBox("You are not Authorised") : Exit Sub
                End If
                ' The REMARKS test is trimmed and upper-cased, so "Savings Closed " is also
                ' blocked. The & "" turns an empty cell into an empty string before Trim is
                ' applied.
                If UCase(Trim(.Item(.Row, "REMARKS") & "")) = "SAVINGS CLOSED" Then
                    MsgBox("CLOSED ENTRIES NOT ALLOW", MsgBoxStyle.OkOnly) : Exit Sub
                End If

                ' vbDefaultButton2 makes No the default, so pressing Enter at this prompt cancels
                ' the delete.
                SkCon = MsgBox("Do You Want Confirm Delete", vbYesNo + vbDefaultButton2)
                If SkCon = vbYes Then
                    Dim DateSession As String = ""
                    Dim RsRead As SqlDataReader
                    ' The latest CurDate for project 1 is the current working date. A missing row
                    ' or an empty value aborts the delete, since the previous-date rule below
                    ' needs this date to compare against.
                    RsRead = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
                    If RsRead.Read = True Then
                        If Trim(RsRead.Item("Dates") & "") <> "" Then
                            DateSession = Format(RsRead.Item("Dates"), "dd/MMM/yyyy")
                        Else
                            MsgBox("Date Session Failed") : Exit Sub
                        End If
                    Else
                        MsgBox("Date Session Failed") : Exit Sub
                    End If
                    ' Both dates are compared as dd/MMM/yyyy strings, so any time part of RecDate
                    ' is ignored. A row from an earlier session date takes this branch.
                    If Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") <> DateSession Then
                        ' Only the listed compcode values are asked for a password here. For every
                        ' other company, a previous-date row goes straight on to the reason
                        ' prompt.
                        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                            ' FrmMsgBox reads MsgMessage, MsgTitle and MsgShow when it is shown
                            ' and leaves the typed text in MsgReturn, so these must be set before
                            ' ShowDialog. PasswordChar is set to Chr(0) again afterwards, so later
                            ' uses of the box show plain text.
                            MsgMessage = "Enter the Password for Previous Date Delete" : MsgTitle = "S.Solsatro" : FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = ""
                            MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                            ' Both sides are upper-cased, so the match ignores case. Leading and
                            ' trailing spaces are trimmed only from the typed text.
                            If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("PREVDATEPASSWORD", "PARAMTEXT")) Then
                                MsgBox("Invalid Password") : Exit Sub
                            End If
                        End If
                    Else
                        ' A row from the current session date gets a supervisor password prompt
                        ' instead, and only for the same list of compcode values.
                        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                            MsgMessage = "Enter the Password for Delete" : MsgTitle = "S.Solsatro" : FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = ""
                            MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                            If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                                MsgBox("Invalid Password") : Exit Sub
                            End If
                        End If
                    End If
                    Dim Reason As String
                    ' InputBox returns an empty string on Cancel. That fails the length test
                    ' below, so cancelling ends the delete.
                    Reason = InputBox("Enter the Reason")
                    ' Fewer than five characters after trimming is refused. For example, "test" is
                    ' rejected and "wrong" is accepted.
                    If Len(Trim(Reason)) < 5 Then MsgBox("Invalid Reason") : Exit Sub
                    ' Single quotes are doubled because the reason is placed inside a quoted SQL
                    ' literal. For example, "cust's" becomes "cust''s".
                    Reason = Replace(Reason, "'", "''")
                    ' For these three compcode values, the matching StaffCommission row (BillNo =
                    ' SavNo, date in RDate) is flagged first. If that update returns False, the
                    ' delete ends before SavTran is touched.
                    If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                        'StaffComm
                        If SKCREATE("Update StaffCommission set Transfered='',DelReason='" & Trim(Reason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & SqlText(.Item(.Row, "SavNo")) & "' and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl='" & SqlText(.Item(.Row, "YearControl")) & "' and RDate='" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item(.Row, "Branch") & "") & "", TranCon) = False Then MsgBox("Fail Kindly Retry") : Exit Sub
                    End If

                    ' The delete is soft: rows stay in place and get De='Y', the reason, the
                    ' deleting staff code and a stamp. DeTime is built without zero padding, so
                    ' 9:05:07 is stored as "9:5:7". Transfered is cleared on every flagged row.
                    If SKCREATE("Update SavTran set Transfered='',DelReason='" & Trim(Reason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item(.Row, "SavNo")) & "' and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl='" & SqlText(.Item(.Row, "YearControl")) & "' and RecDate='" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item(.Row, "Branch") & "") & "", TranCon) = True Then

                        ' Collection and OutStanding are matched on RefNo, RecIssNo, YearControl,
                        ' date (RDate) and Branch, but not on SavNo. Each update runs only if the
                        ' one before it returned True.
                        If SKCREATE("Update Collection set Transfered='',DelReason='" & Trim(Reason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl='" & SqlText(.Item(.Row, "YearControl")) & "' and RDate='" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item(.Row, "Branch") & "") & "", TranCon) = True Then
                            ' A False at any step shows the retry message and stops the chain.
                            ' Updates already issued in earlier steps are left as they are, since
                            ' this code has no rollback.
                            If SKCREATE("Update OutStanding set Transfered='',DelReason='" & Trim(Reason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl='" & SqlText(.Item(.Row, "YearControl")) & "' and RDate='" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item(.Row, "Branch") & "") & "", TranCon) = True Then

                                ' The same SavTran update is repeated on BackCon, so that
                                ' connection's copy of the row is flagged too. Success here leads
                                ' to the SMS notice and the master check.
                                If SKCREATE("Update SavTran set Transfered='',DelReason='" & Trim(Reason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item(.Row, "SavNo")) & "' and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl='" & SqlText(.Item(.Row, "YearControl")) & "' and RecDate='" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item(.Row, "Branch") & "") & "", BackCon) = True Then
                                    ' For these compcode values, a notice row is queued in
                                    ' SMSTable on MainCon for each of three fixed mobile numbers.
                                    ' The inserts' return values are not checked, so a failed
                                    ' notice does not affect the delete.
                                    If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "HOANN" Then
                                        Dim MsgStr As String = ""
                                        StrColumn = "Message"
                                        ' The message is one quoted SQL literal. SavNo and the
                                        ' user name go through SqlText, so a quote inside them
                                        ' cannot end the literal early.
                                        MsgStr = "'Savings DELETE SavNo : " & SqlText(.Item(.Row, "SavNo")) & " Receipt No : " & Val(.Item(.Row, "RecIssNo") & "") & " Date : " & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & " Branch : " & Val(.Item(.Row, "Branch") & "") & " By " & SqlText(lblUserName.Text) & "' "
                                        StrColumn = StrColumn + ",INSERTDATE"
                                        MsgStr = MsgStr + ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                        StrColumn = StrColumn + ",INSERTTIME"
                                        MsgStr = MsgStr + ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                        StrColumn = StrColumn + ",SEND"
                                        MsgStr = MsgStr + ",'N'"
                                        StrColumn = StrColumn + ",PORTNO"
                                        MsgStr = MsgStr + ",'" & SqlText(SMSPortNo) & "'"
                                        StrColumn = StrColumn + ",Node_Id"
                                        MsgStr = MsgStr + ",'" & SqlText(Node_ID) & "'"
                                        ' Eight columns are listed: Message, INSERTDATE,
                                        ' INSERTTIME, SEND, PORTNO, Node_Id, CUSCODE and Mobile.
                                        ' The value list holds seven values once CUSCODE's 0 is
                                        ' appended, and each insert adds the mobile number as the
                                        ' eighth.
                                        StrColumn = StrColumn + ",CUSCODE"
                                        StrColumn = StrColumn + ",Mobile"
                                        MsgStr = MsgStr + ",0"
                                        SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & MsgStr & ",'9000000001')", MainCon)
                                        SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & MsgStr & ",'9000000002')", MainCon)
                                        SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & MsgStr & ",'9000000003')", MainCon)
                                    ElseIf UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                                        Dim MsgStr As String = ""
                                        StrColumn = "Message"
                                        MsgStr = "'Savings DELETE SavNo : " & SqlText(.Item(.Row, "SavNo")) & " Receipt No : " & Val(.Item(.Row, "RecIssNo") & "") & " Date : " & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & " Branch : " & Val(.Item(.Row, "Branch") & "") & " By " & SqlText(lblUserName.Text) & "' "
                                        StrColumn = StrColumn + ",INSERTDATE"
                                        MsgStr = MsgStr + ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                        StrColumn = StrColumn + ",INSERTTIME"
                                        MsgStr = MsgStr + ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                        StrColumn = StrColumn + ",SEND"
                                        MsgStr = MsgStr + ",'N'"
                                        StrColumn = StrColumn + ",PORTNO"
                                        MsgStr = MsgStr + ",'" & SqlText(SMSPortNo) & "'"
                                        StrColumn = StrColumn + ",Node_Id"
                                        MsgStr = MsgStr + ",'" & SqlText(Node_ID) & "'"
                                        StrColumn = StrColumn + ",CUSCODE"
                                        StrColumn = StrColumn + ",Mobile"
                                        MsgStr = MsgStr + ",0"
                                        SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & MsgStr & ",'12345678901234567890')", MainCon)
                                    End If
                                    ' The union looks for any row with this SavNo that is not
                                    ' flagged deleted, in SavTran or SavTranL. No row means the
                                    ' transaction just deleted was the last live one for that
                                    ' savings number.
                                    RsCus = SKDATA("Select * from SavTran where SavNo='" & SqlText(.Item(.Row, "SavNo")) & "' and isnull(de,'')<>'Y' union all Select * from SavTranL where SavNo='" & SqlText(.Item(.Row, "SavNo")) & "' and isnull(de,'')<>'Y' ", TranCon)
                                    If RsCus.Read = False Then
                                        ' Deleting the master is optional; the default button is
                                        ' No. Answering No leaves SavWtDetails and SavMaster
                                        ' untouched, and the row delete still counts as a success.
                                        If MsgBox("Are You Delete Master Record", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, "S.Solsatro") = MsgBoxResult.Yes Then
                                            ' The master delete flags SavWtDetails and then
                                            ' SavMaster, each first on BackCon and then on
                                            ' TranCon. Each step runs only after the previous one
                                            ' succeeded. The isnull(de,'')<>'Y' filter leaves rows
                                            ' that are already flagged alone.
                                            If SKCREATE("Update SavWtDetails set Transfered='',DelReason='" & Trim(Reason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item(.Row, "SavNo")) & "' and isnull(de,'')<>'Y' ", BackCon) = True Then
                                                If SKCREATE("Update SavWtDetails set Transfered='',DelReason='" & Trim(Reason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item(.Row, "SavNo")) & "' and isnull(de,'')<>'Y' ", TranCon) = True Then
                                                    If SKCREATE("Update SavMaster set Transfered='',DelReason='" & Trim(Reason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item(.Row, "SavNo")) & "' and isnull(de,'')<>'Y' ", BackCon) = True Then
                                                        If SKCREATE("Update SavMaster set Transfered='',DelReason='" & Trim(Reason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item(.Row, "SavNo")) & "' and isnull(de,'')<>'Y' ", TranCon) = True Then
                                                            MsgBox("Master Record Delete Success")
                                                        Else
                                                            MsgBox("Master Record Not Delete")
                                                        End If
                                                    Else
                                                        MsgBox("Master Record Not Delete")
                                                    End If
                                                Else
                                                    MsgBox("Master Record Not Delete")
                                                End If
                                            Else
                                                MsgBox("Master Record Not Delete")
                                            End If
                                        End If
                                    End If
                                    ' "Delete Success" refers to the transaction rows, so it is
                                    ' shown whatever happened with the master. CmdView_Click then
                                    ' reloads the grid, so the deleted row disappears.
                                    MsgBox("Delete Success") : CmdView_Click(CmdView, SKClick)
                                Else
                                    MsgBox("Fail Kindly Retry")
                                End If
                            Else
                                MsgBox("Fail Kindly Retry")
                            End If
                        Else
                            MsgBox("Fail Kindly Retry")
                        End If
                    Else
                        MsgBox("Fail Kindly Retry")
                    End If
                    ' Focus returns to the grid after any delete attempt that got past the
                    ' confirmation, whether it succeeded or failed.
                    Msf.Focus()
                End If
            End With

        ElseIf e.KeyCode = Keys.D Then
            ' Keys.D is tested without a modifier check, so Ctrl+D or Shift+D also starts
            ' printing. These first three groups only set SkCon, and the shared code after the If
            ' acts on it.
            If UCase(Trim(compcode)) = "SRR52" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRRA7" Then
                SkCon = MsgBox("Do You Want Print  40 Col [Y]  80 Col [N]  Cancel [C]", MsgBoxStyle.YesNoCancel)
            ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRP0" Then
                SkCon = MsgBox("Do You Want Print  40 Col [Y]  80 Col [N]  Cancel [C]", MsgBoxStyle.YesNoCancel)
            ElseIf UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                SkCon = MsgBox("Do You Want Print  40 Col [Y]  80 Col [N]  Cancel [C]", MsgBoxStyle.YesNoCancel)
            ElseIf UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Then
                If MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    With Msf
                        ' File number 1 is opened for output, which replaces any earlier Print.txt
                        ' in SKCurDir. The file must be closed before OldPrint1 runs.
                        FileOpen(1, SKCurDir + "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                        ' Each label is padded to twelve characters so the colons line up. For
                        ' example, "RefNo" is 5 characters plus 7 spaces, and "YearControl" is 11
                        ' characters plus 1 space.
                        PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
                        PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "RecIssNo") & ""))
                        PrintLine(1, "BillType" & Space(4) & ":R")
                        PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
                        PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy"))
                        FileClose(1)
                        ' The print stamp is written only where PDated is still empty, so the
                        ' first print's node, date, time and staff are kept. Reprints do not
                        ' overwrite them.
                        If SKCREATE("Update SavTran set PNode_ID='" & SqlText(Node_ID) & "',PDated='" & Now.ToString("dd/MMM/yyyy") & "',PTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',PStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item(.Row, "SavNo")) & "' and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl='" & SqlText(.Item(.Row, "YearControl")) & "' and RecDate='" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item(.Row, "Branch") & "") & " and isnull(PDated,'')='' ", TranCon) = False Then MsgBox("Fail Kindly Retry")
                    End With
                    OldPrint1()
                    Msf.Focus()
                    Exit Sub
                Else
                    Exit Sub
                End If
            Else
                ' OkCancel (1) plus AbortRetryIgnore (2) gives 3, the YesNoCancel value, so this
                ' prompt shows Yes, No and Cancel with No as the default.
                SkCon = MsgBox("Do You Want Print  40 Col [Y]  80 Col [N]  Cancel [C]", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton2)
            End If

            ' Yes selects the 40-column route: the same five-line Print.txt, the first-print stamp
            ' and OldPrint1. No selects Print() for the 80-column route, and Cancel does nothing.
            If SkCon = vbYes Then
                With Msf
                    FileOpen(1, SKCurDir + "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "RecIssNo") & ""))
                    PrintLine(1, "BillType" & Space(4) & ":R")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy"))
                    FileClose(1)
                    If SKCREATE("Update SavTran set PNode_ID='" & SqlText(Node_ID) & "',PDated='" & Now.ToString("dd/MMM/yyyy") & "',PTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',PStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item(.Row, "SavNo")) & "' and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl='" & SqlText(.Item(.Row, "YearControl")) & "' and RecDate='" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item(.Row, "Branch") & "") & " and isnull(PDated,'')='' ", TranCon) = False Then MsgBox("Fail Kindly Retry")
                End With
                OldPrint1()
                Msf.Focus()
            ElseIf SkCon = vbNo Then
                Call Print()
                Msf.Focus()
            End If


        ElseIf e.KeyCode = Keys.F3 Then
            ' Rate change is open only to these five compcode values. Any other company gets no
            ' response to F3.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                With Msf
                    If Val(lblUserCode.Text) = 0 Then
                        MsgBox("Invalid User") : Exit Sub
                    End If
                    ' Closed savings rows cannot be edited, just as they cannot be deleted.
                    If UCase(Trim(.Item(.Row, "REMARKS") & "")) = "SAVINGS CLOSED" Then
                        MsgBox("CLOSED ENTRIES NOT ALLOW", MsgBoxStyle.OkOnly) : Exit Sub
                    End If
                    SkCon = MsgBox("Do You Want Confirm Rate Change", vbYesNo + vbDefaultButton2)
                    If SkCon = vbYes Then
                        MsgMessage = "Enter Rate Change Password" : MsgTitle = "S.Solsatro" : FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                        ' The rate change always asks for the supervisor password and compares it
                        ' without regard to case. Unlike the delete, there is no previous-date
                        ' check.
                        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                            MsgBox("Invalid Password") : Exit Sub
                        End If
                        Dim Reason As String
                        Reason = InputBox("Enter the Reason")
                        If Len(Trim(Reason)) < 5 Then MsgBox("Invalid Reason") : Exit Sub
                        ' The reason is stored in DelReason even for an edit, so its single quotes
                        ' are doubled here as well.
                        Reason = Replace(Reason, "'", "''")
                        Dim CRate As Double
                        ' Val returns 0 for text that is not a number, so "abc" or a cancelled
                        ' prompt becomes a zero rate. That leads to the zero-rate question below
                        ' instead of an error.
                        CRate = Val(InputBox("Enter the Rate"))
                        ' A zero rate can be kept on purpose. The weight then becomes 0 through
                        ' the IIf below, so there is no division by zero.
                        If Val(CRate) = 0 Then
                            If MsgBox("Rate is Zero, Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.No Then Exit Sub
                        End If

                        ' Weight is recalculated as Amount divided by the new rate (0 when the rate
                        ' is zero), with the rate written to two decimals and the weight to three.
                        ' For example, Amount 10000 at rate 4500 gives Weight 2.222. The reason is
                        ' stored in DelReason and the edit marks go to both copies.
                        If SKCREATE("Update SavTran set Transfered='',Rate=" & Format(Val(CRate), "0.00") & ",Weight=" & Format(IIf(Val(CRate) = 0, 0, Val(Val(.Item(.Row, "Amount") & "") / Val(CRate))), "0.000") & ",DelReason='" & Trim(Reason) & "',Edi='Y',EdiDated='" & Now.ToString("dd/MMM/yyyy") & "',EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',EdiStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item(.Row, "SavNo")) & "' and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl='" & SqlText(.Item(.Row, "YearControl")) & "' and RecDate='" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item(.Row, "Branch") & "") & "", TranCon) = True Then
                            ' The same rate and weight edit is repeated on BackCon. The SMS notice
                            ' and the refresh happen only if both copies were updated.
                            If SKCREATE("Update SavTran set Transfered='',Rate=" & Format(Val(CRate), "0.00") & ",Weight=" & Format(IIf(Val(CRate) = 0, 0, Val(Val(.Item(.Row, "Amount") & "") / Val(CRate))), "0.000") & ",DelReason='" & Trim(Reason) & "',Edi='Y',EdiDated='" & Now.ToString("dd/MMM/yyyy") & "',EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',EdiStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item(.Row, "SavNo")) & "' and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl='" & SqlText(.Item(.Row, "YearControl")) & "' and RecDate='" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item(.Row, "Branch") & "") & "", BackCon) = True Then
                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "HOANN" Then
                                    Dim MsgStr As String = ""
                                    StrColumn = "Message"
                                    ' The notice shows the grid's Rate column, read before the
                                    ' refresh, formatted to three decimals. For example, a grid
                                    ' rate of 4500 is shown as "4500.000".
                                    MsgStr = "'Savings Rate (" & Format(Val(.Item(.Row, "Rate") & ""), "0.000") & ") Edit SavNo : " & SqlText(.Item(.Row, "SavNo")) & " Receipt No : " & Val(.Item(.Row, "RecIssNo") & "") & " Date : " & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & " Branch : " & Val(.Item(.Row, "Branch") & "") & " By " & SqlText(lblUserName.Text) & "' "
                                    StrColumn = StrColumn + ",INSERTDATE"
                                    MsgStr = MsgStr + ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                    StrColumn = StrColumn + ",INSERTTIME"
                                    MsgStr = MsgStr + ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                    StrColumn = StrColumn + ",SEND"
                                    MsgStr = MsgStr + ",'N'"
                                    StrColumn = StrColumn + ",PORTNO"
                                    MsgStr = MsgStr + ",'" & SqlText(SMSPortNo) & "'"
                                    StrColumn = StrColumn + ",Node_Id"
                                    MsgStr = MsgStr + ",'" & SqlText(Node_ID) & "'"
                                    StrColumn = StrColumn + ",CUSCODE"
                                    StrColumn = StrColumn + ",Mobile"
                                    MsgStr = MsgStr + ",0"
                                    ' The notices are queued the same way as for a delete: three
                                    ' rows for the first group and one for the second, with their
                                    ' results not checked.
                                    SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & MsgStr & ",'9000000001')", MainCon)
                                    SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & MsgStr & ",'9000000002')", MainCon)
                                    SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & MsgStr & ",'9000000003')", MainCon)
                                ElseIf UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                                    Dim MsgStr As String = ""
                                    StrColumn = "Message"
                                    MsgStr = "'Savings Rate (" & Format(Val(.Item(.Row, "Rate") & ""), "0.000") & ") Edit SavNo : " & SqlText(.Item(.Row, "SavNo")) & " Receipt No : " & Val(.Item(.Row, "RecIssNo") & "") & " Date : " & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & " Branch : " & Val(.Item(.Row, "Branch") & "") & " By " & SqlText(lblUserName.Text) & "' "
                                    StrColumn = StrColumn + ",INSERTDATE"
                                    MsgStr = MsgStr + ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                    StrColumn = StrColumn + ",INSERTTIME"
                                    MsgStr = MsgStr + ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                    StrColumn = StrColumn + ",SEND"
                                    MsgStr = MsgStr + ",'N'"
                                    StrColumn = StrColumn + ",PORTNO"
                                    MsgStr = MsgStr + ",'" & SqlText(SMSPortNo) & "'"
                                    StrColumn = StrColumn + ",Node_Id"
                                    MsgStr = MsgStr + ",'" & SqlText(Node_ID) & "'"
                                    StrColumn = StrColumn + ",CUSCODE"
                                    StrColumn = StrColumn + ",Mobile"
                                    MsgStr = MsgStr + ",0"
                                    SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & MsgStr & ",'12345678901234567890')", MainCon)
                                End If
                                ' CmdView_Click reloads the grid, so the new rate and weight
                                ' appear in place of the old values.
                                MsgBox("Edit Success") : CmdView_Click(CmdView, SKClick)
                            Else
                                MsgBox("Fail Kindly Retry")
                            End If
                        Else
                            MsgBox("Fail Kindly Retry")
                        End If
                        Msf.Focus()
                    End If
                End With
            End If
        End If


    End Sub

    ''' <summary>
    ''' SqlText turns the value into trimmed text and doubles each single quote so it can sit inside
    ''' a quoted SQL literal. For example, " O'Neil " becomes "O''Neil". Concatenating with "" first
    ''' turns a value of Nothing into an empty string instead of failing.
    ''' </summary>
    Private Shared Function SqlText(ByVal Value As Object) As String
        Return Trim(Value & "").Replace("'", "''")
    End Function
End Class
