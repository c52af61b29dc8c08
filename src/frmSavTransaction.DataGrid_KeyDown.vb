' Handles keys pressed on the savings transaction grid and acts on the currently selected row.
' Escape hides the grid and returns to add mode. Delete soft-deletes the selected receipt after
' permission, closed-entry and reason checks, marking it in the detail and transaction tables on
' two connections in turn and queuing notification rows for some company codes. D prints the
' receipt in a 40 or 80 column layout. Every database change goes through SKCREATE, whose Boolean
' result decides whether the next step runs, and every update finds the row by the same six grid
' columns.
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every branch reads the selected row through DataGrid.CurrentRow, so a row must be current
    ''' before Delete or D is pressed; the key codes are the Keys values 27 Escape, 46 Delete, 68 D
    ''' and 80 P.
    ''' </summary>
    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        Dim delReason As String, strMessage As String
        If e.KeyCode = 27 Then
            EntMode = 1
            CmdAdd.Focus()
            DataGrid.Visible = False
        ElseIf e.KeyCode = 46 Then
            ' A user code that Val reads as zero, including blank or non-numeric text, stops the
            ' delete before any permission lookup.
            If Val(lblUserCode.Text) = 0 Then MsgBox("Invalid User") : Exit Sub
            ' SKAccess is asked whether this user holds right SK17; a False answer ends the
            ' delete.
            If SKAccess("SK17", Val(lblUserCode.Text)) = False Then MsgBox("You are not Authorised") : Exit Sub
            ' Entries whose REMARKS trim and upper-case to SAVINGS CLOSED cannot be deleted, so
            ' "savings closed " is refused as well.
            If UCase(Trim(DataGrid("REMARKS", DataGrid.CurrentRow.Index).Value)) = "SAVINGS CLOSED" Then MsgBox("CLOSED ENTRIES NOT ALLOW") : Exit Sub
            ' DefaultButton2 makes No the default so a stray Enter does not confirm; 6 is the Yes
            ' result.
            SkCon = MsgBox("Do You Want Confirm Delete", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
            If SkCon = 6 Then
                delReason = InputBox("Enter the Reason")
                ' The trimmed reason needs at least five characters: "typo" is rejected and
                ' "wrong" accepted; a cancelled input box returns an empty string and fails here
                ' too.
                If Len(Trim(delReason)) < 5 Then MsgBox("Invalid Reason") : Exit Sub
                ' Single quotes are doubled because the reason is placed inside quoted SQL text,
                ' so cust's is sent as cust''s.
                delReason = Replace(delReason, "'", "''")
                With DataGrid
                    ' For these three company codes the matching StaffCommission row is
                    ' soft-deleted first, keyed by BillNo and RDate instead of SavNo and RecDate;
                    ' if that fails nothing else is changed.
                    If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                        If Not SKCREATE("Update StaffCommission set Transfered='',DelReason='" & Trim(delReason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & SqlText(.Item("SavNo", .CurrentRow.Index).Value) & "' and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "' and RDate='" & Format(.Item("RecDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & "", TranCon) Then MsgBox("Fail Kindly Retry") : Exit Sub
                    End If

                    ' The soft delete never removes rows: it blanks Transfered and sets De to Y
                    ' with the reason, date, unpadded H:M:S time and staff code. Four updates run
                    ' in fixed order, details then transaction on TranCon, then both again on
                    ' BackCon, each only when the previous one returned True; a later failure
                    ' leaves the earlier updates in place.
                    If SKCREATE("Update SavWtDetails set Transfered='',DelReason='" & Trim(delReason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item("SavNo", .CurrentRow.Index).Value) & "' and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "' and RecDate='" & Format(.Item("RecDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & "", TranCon) Then

                        ' Same filter and values as the details update, applied to the transaction
                        ' table.
                        If SKCREATE("Update SavTran set Transfered='',DelReason='" & Trim(delReason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item("SavNo", .CurrentRow.Index).Value) & "' and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "' and RecDate='" & Format(.Item("RecDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & "", TranCon) Then

                            ' The same pair of updates is repeated on BackCon so the second
                            ' database carries identical deletion marks.
                            If SKCREATE("Update SavWtDetails set Transfered='',DelReason='" & Trim(delReason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item("SavNo", .CurrentRow.Index).Value) & "' and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "' and RecDate='" & Format(.Item("RecDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & "", BackCon) Then
                                If SKCREATE("Update SavTran set Transfered='',DelReason='" & Trim(delReason) & "',De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item("SavNo", .CurrentRow.Index).Value) & "' and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "' and RecDate='" & Format(.Item("RecDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & "", BackCon) Then
                                    '-------------------------------------------BACKUP INSERTDELETED SMS------------------------
                                    If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "HOANN" Then
                                        ' For this group of company codes one notification row per
                                        ' listed mobile number is queued in SMSTable on MainCon.
                                        strMessage = ""
                                        ' StrColumn and strMessage are built in step so each
                                        ' column name lines up with its value; the last value, for
                                        ' Mobile, is appended in the insert itself.
                                        StrColumn = "Message"
                                        ' The message text carries its own opening and closing
                                        ' quote, with apostrophes in the user name doubled; Val
                                        ' turns an empty receipt number or branch into 0.
                                        strMessage = "'Savings DELETE SavNo : " & SqlText(.Item("SavNo", .CurrentRow.Index).Value) & " Receipt No : " & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " Date : " & Format(.Item("RecDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & " Branch : " & Val(.Item("Branch", .CurrentRow.Index).Value) & " By " & Replace(Trim(lblUserName.Text), "'", "''") & "' "
                                        StrColumn = StrColumn & ",INSERTDATE"
                                        strMessage = strMessage & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                        StrColumn = StrColumn & ",INSERTTIME"
                                        strMessage = strMessage & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                        StrColumn = StrColumn & ",SEND"
                                        ' SEND starts as N, leaving the row marked unsent.
                                        strMessage = strMessage & ",'N'"
                                        StrColumn = StrColumn & ",PORTNO"
                                        strMessage = strMessage & ",'" & Trim(SMSPortNo) & "'"
                                        StrColumn = StrColumn & ",Node_Id"
                                        strMessage = strMessage & ",'" & Trim(Node_ID) & "'"
                                        StrColumn = StrColumn & ",CUSCODE"
                                        StrColumn = StrColumn & ",Mobile"
                                        ' This 0 fills CUSCODE; the Mobile value comes from the
                                        ' literal in each insert.
                                        strMessage = strMessage & ",0"
                                        ' The results of these inserts are not checked, so a
                                        ' failed notification does not stop the success message.
                                        SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & strMessage & ",'9000000001')", MainCon)
                                        SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & strMessage & ",'9000000002')", MainCon)
                                        SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & strMessage & ",'9000000003')", MainCon)

                                    ElseIf UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                                        '-----------------------------------------SMS------------------------------------
                                        strMessage = ""
                                        ' This second group of codes builds the same columns and
                                        ' message but queues one row instead of three.
                                        StrColumn = "Message"
                                        strMessage = "'Savings DELETE SavNo : " & SqlText(.Item("SavNo", .CurrentRow.Index).Value) & " Receipt No : " & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " Date : " & Format(.Item("RecDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & " Branch : " & Val(.Item("Branch", .CurrentRow.Index).Value) & " By " & Replace(Trim(lblUserName.Text), "'", "''") & "' "
                                        StrColumn = StrColumn & ",INSERTDATE"
                                        strMessage = strMessage & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                        StrColumn = StrColumn & ",INSERTTIME"
                                        strMessage = strMessage & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                        StrColumn = StrColumn & ",SEND"
                                        strMessage = strMessage & ",'N'"
                                        StrColumn = StrColumn & ",PORTNO"
                                        strMessage = strMessage & ",'" & Trim(SMSPortNo) & "'"
                                        StrColumn = StrColumn & ",Node_Id"
                                        strMessage = strMessage & ",'" & Trim(Node_ID) & "'"
                                        StrColumn = StrColumn & ",CUSCODE"
                                        StrColumn = StrColumn & ",Mobile"
                                        strMessage = strMessage & ",0"
                                        SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & strMessage & ",'12345678901234567890')", MainCon)
                                        '-----------------------------------------SMS------------------------------------
                                    End If

                                    ' Reached only after all four soft-delete updates succeeded;
                                    ' the view handler is then called directly to rerun the view.
                                    MsgBox("Delete Success")
                                    Call CmdView_Click(CmdView, SKClick)
                                Else
                                    ' The BackCon transaction update failed after both TranCon
                                    ' updates and the BackCon details update were already made.
                                    MsgBox("Fail Kindly Retry")
                                End If
                            Else
                                ' The BackCon details update failed; both TranCon updates stay in
                                ' place.
                                MsgBox("Fail Kindly Retry")
                            End If
                        Else
                            ' The TranCon transaction update failed after the TranCon details
                            ' update was made.
                            MsgBox("Fail Kindly Retry")
                        End If
                    Else
                        ' The first details update failed, so the savings tables are unchanged,
                        ' though StaffCommission may already be marked for the three codes above.
                        MsgBox("Fail Kindly Retry")
                    End If
                End With
                ' Focus returns to the grid whether the delete succeeded or failed.
                DataGrid.Focus()
            End If
        ElseIf e.KeyCode = 68 Then
            ' Only SRR52 keeps Yes (40 column) as the default; all other codes default to No, so
            ' Enter picks the 80 column print.
            If UCase(Trim(compcode)) = "SRR52" Then
                SkCon = MsgBox("Do You Want Print  40 Col [Y]  80 Col [N]  Cancel [C]", MsgBoxStyle.YesNoCancel)
            Else
                SkCon = MsgBox("Do You Want Print  40 Col [Y]  80 Col [N]  Cancel [C]", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton2)
            End If
            ' Yes writes the receipt key as label:value lines to Print.txt in SKCurDir, file
            ' number 1, replacing any earlier contents, before OldPrint1 runs.
            If SkCon = 6 Then
                With DataGrid
                    FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    ' Labels are padded with Space so every colon lands in column 13: RefNo plus 7
                    ' spaces and YearControl plus 1 space are both 12 characters.
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("RecIssNo", .CurrentRow.Index).Value))
                    ' BillType is always written as R.
                    PrintLine(1, "BillType" & Space(4) & ":" & "R")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RecDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                    ' The file is closed before the update and before OldPrint1 so its contents
                    ' are complete on disk.
                    FileClose(1)
                    ' Stamps print node, date, time and staff on SavTran only while PDated is
                    ' still empty and the row is not soft-deleted, so a reprint keeps the first
                    ' print's stamp; success needs no further action.
                    If SKCREATE("Update SavTran set PNode_ID='" & Trim(Node_ID) & "',PDated='" & Now.ToString("dd/MMM/yyyy") & "',PTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',PStaff=" & Val(lblUserCode.Text) & " where SavNo='" & SqlText(.Item("SavNo", .CurrentRow.Index).Value) & "' and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and YearControl='" & SqlText(.Item("YearControl", .CurrentRow.Index).Value) & "' and RecDate='" & Format(.Item("RecDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "'  and Branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & " and isnull(PDated,'')='' and isnull(de,'')<>'Y' ", TranCon) Then
                    Else
                        MsgBox("Fail Kindly Retry")
                    End If

                End With
                ' OldPrint1 runs whatever the stamping update returned.
                Call OldPrint1()
                DataGrid.Focus()
            ElseIf SkCon = 7 Then
                ' No runs the 80 column Print routine without writing Print.txt or stamping
                ' SavTran; Cancel does nothing.
                Call Print()
                DataGrid.Focus()
            End If
        ElseIf e.KeyCode = 80 Then

        End If
    End Sub
End Class
