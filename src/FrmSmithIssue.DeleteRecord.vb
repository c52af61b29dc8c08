' Handles the form's delete button. It soft-deletes the row selected in the MsfShow grid by
' marking it with de='Y', a delete reason, the time and the staff code in the DPurchase,
' Outstanding, SusTrans and head-office Lot tables. Control passes through gates in order: delete
' rights, Modify mode, the current session date, a password prompt in FrmMsgBox checked against
' values read with SKPARAMCONTROL, a check that no lot tags exist, and a yes/no confirmation. The
' updates then share one SqlCommand inside a single transaction on TranCon, with XACT_ABORT on,
' and the form resets to new-entry mode on success.
Imports System.Data.SqlClient

Partial Public Class FrmSmithIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every key used below is re-read from MsfShow.Row each time it is needed, so all statements
    ''' act on whichever grid row is current.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' A DeleteCnt of zero or less stops the delete before the database is touched.
        If Not DeleteCnt > 0 Then
            MsgBox("You Are Not Authorised for Delete")
            Exit Sub
        End If

        ' Show and New modes refuse deletion, and any other state except Modify leaves quietly
        ' through the Else further down.
        If RadioShow.Checked = True Or RadioNew.Checked = True Then
            MsgBox("Not Allow Delete")
            Exit Sub
        End If

        Dim I As Integer
        Dim CurrentD As String
        Dim Rsdate As SqlDataReader
        Dim CheckBill As SqlDataReader

        If RadioModify.Checked Then

            CurrentD = ""
            ' Max always returns exactly one row, so an empty DateSession shows up as a blank
            ' Dates value and is caught by the inner check.
            Rsdate = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
            If Rsdate.Read Then
                If Trim(Rsdate!Dates & "") <> "" Then
                    ' Uses the dd/MMM/yyyy format so it can be compared as text with the grid's
                    ' RDate, which is formatted the same way below.
                    CurrentD = Format(Rsdate!Dates, "dd/MMM/yyyy")
                Else
                    MsgBox("Date Session Failed")
                    Exit Sub
                End If
            Else
                MsgBox("Date Session Failed")
                Exit Sub
            End If

            ' A row whose date differs from the session date counts as a previous-date delete, and
            ' some company groups then need a different password.
            If Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") <> CurrentD Then
                MsgMessage = "Enter Password for Previous Date Delete"
                MsgTitle = "K.Raman"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                ' After the dialog closes, MsgReturn holds the text to check, and every comparison
                ' below reads it.
                FrmMsgBox.ShowDialog()
                ' Clears the mask so later uses of the same FrmMsgBox instance don't inherit it.
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' The expected password setting depends on the company code group. The typed word is
                ' trimmed and both sides upper-cased, so case and surrounding spaces are ignored.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("PREVDATEPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                ElseIf UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Then
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SMITHISSUEPREVDATEPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD2", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC9" Then
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD3", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                Else
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            Else
                MsgMessage = "Enter Password for Delete"
                MsgTitle = "K.Raman"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' The second company group from the previous-date branch is not listed here, so
                ' its codes fall through to EDITPASSWORD for same-day deletes.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD2", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC9" Then
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD3", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                Else
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            End If

            ' Looks in the head-office Lot table for an undeleted lot of this bill with a positive
            ' CPiece. Any match means tags exist, and the delete is refused. Text values have
            ' their single quotes doubled so they stay inside their SQL literals.
            CheckBill = SKDATA("Select * from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and isnull(CPiece,0)>0 ", TranCon)
            If CheckBill.Read Then
                MsgBox("Already Tag Generate So Not Allow Delete")
                Exit Sub
            Else
                Dim Resp As MsgBoxResult
                Resp = MsgBox("Do You Want Delete", vbYesNo, "K.Raman")
                If Resp = vbNo Then
                    MsgBox("No Record Delete", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Information, "K.Raman")
                    Exit Sub
                End If
            End If
        Else
            ' Any mode other than Modify ends here with no message.
            Exit Sub
        End If

        On Error GoTo ErrHand
        I = 0
        MainForm.RSS = SKDATA("Select * from BControl", TranCon)
        MainForm.StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        ' Readers and connections left open by earlier calls are closed, so the Open calls below
        ' don't fail on an already-open connection.
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
        MainForm.StrSqlT = New SqlCommand("select * from SusTrans where 1=2", TranCon)
        If MainForm.StrSqlT.Connection.State <> 0 Then MainForm.StrSqlT.Connection.Close()
        ' TranCon is opened here and stays open for the whole transaction. The where 1=2 query
        ' returns no rows.
        MainForm.StrSqlT.Connection.Open()
        MainForm.StrSqlT.ExecuteNonQuery()
        ' With XACT_ABORT on, SQL Server rolls back the whole transaction if any statement raises
        ' a runtime error, including the remote Lot update.
        MainForm.RSS = SKDATA("SET XACT_ABORT ON", TranCon)
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        TRANS = TranCon.BeginTransaction
        I = 1
StrT:
        MainForm.StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read Then
        End If
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

        MainForm.StrSqlT = New SqlCommand("select * from SusTrans where 1=2", TranCon)
        ' Every statement below reuses this one command, so all of them run inside TRANS.
        MainForm.StrSqlT.Transaction = TRANS

        If RadioModify.Checked Then

            ' Bill number and year are bound once as parameters and reused by each UPDATE. The
            ' other keys are inlined through Val, so a non-numeric cell becomes 0.
            MainForm.StrSqlT.Parameters.AddWithValue("@BillNos", Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""))
            MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""))

            ' Sets each BControl column to its own value, so no data changes, but the rows are
            ' locked inside the transaction.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set SuspRecNo=SuspRecNo,RefNo=RefNo"
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Marks purchase lines instead of removing them. The isnull filter skips rows that are
            ' already deleted. The grid's BillNo column feeds RecIssNo, while BillNos feeds
            ' BillNo. DeTime has no zero padding, so 9:05:03 is stored as 9:5:3.
            MainForm.StrSqlT.CommandText = "Update DPurchase set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo=@BillNos and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Outstanding is matched without any BillNo condition, using only RefNo, RecIssNo,
            ' year, date and branch.
            MainForm.StrSqlT.CommandText = "Update Outstanding set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()

            MainForm.StrSqlT.CommandText = "Update SusTrans set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo=@BillNos and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()

            ' The Lot table is dated by IDate, which is matched to the grid's RDate. Writing to
            ' the linked server inside TRANS turns this into a distributed transaction.
            MainForm.StrSqlT.CommandText = "Update [" & HOServer & "]." & STOCKDB & ".Dbo.Lot set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo=@BillNos and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@YearControl and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()

        End If
        TRANS.Commit()
        ' XACT_ABORT is switched back off after the commit, so later work on TranCon runs with the
        ' default behaviour.
        MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)
        MsgBox("Delete Succss")
        RadioNew.Focus()
        ' Calls the New-mode handler directly so the form resets for fresh entry.
        RadioNew_Click(RadioNew, e)
        Exit Sub
ErrHand:
        If I > 0 Then
            TRANS.Rollback()
            MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)
        End If
        ' The error text is shown on both paths, whether or not a rollback happened.
        MsgBox(Err.Description)
    End Sub


End Class
