' Deletes the delivery record selected in MsfView. It first reads the current session date, asks
' certain company codes for a password, checks the user's SK20 right and refuses rows already
' marked as backed up, then takes a reason. Under On Error it waits for a free BControl lock row
' and repeats the backup check on the TRANDB database. In one transaction it then marks the
' Collection, OutStanding and JewelRepairSmith rows as deleted and clears delivery details on
' JewelOrder and JewelOrderStone. BackupErrs then rolls back and restarts from SKQueryExec, rolls
' back and stops, or commits and refreshes the grid.
Imports System.Data.SqlClient

Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check before the confirmation exits with a message and writes nothing; data changes
    ''' only after the user confirms and gives a reason.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        With MsfView
            Dim RSori As SqlDataReader
            Dim RS As SqlDataReader
            Dim mStr As String = ""
            Dim mCurDate As String = ""
            ''''''''''''''''' 
            mStr = ""
            mCurDate = ""
            ' The latest CurDate in DateSession for project 1 is the working date; a null or blank
            ' maximum stops the delete, because the row date cannot be compared with it.
            RS = conset.SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", conset.TranCon)
            If RS.Read Then
                ' Both sides are formatted as dd/MMM/yyyy strings, so the comparison below ignores
                ' time of day and a row from any hour of the session day counts as same-day.
                If Trim(RS("Dates") & "") <> "" Then mCurDate = Format(RS("Dates"), "dd/MMM/yyyy") Else MsgBox("Date Session Failed") : Exit Sub
            Else
                MsgBox("Date Session Failed")
                Exit Sub
            End If
            '''''''''''''''''''' 
            If Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") <> mCurDate Then
                ' Only these seven company codes are asked for a password; for any other code the
                ' delete goes straight on to the rights check.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    MsgMessage = "Enter the Password for Previous Date Delete"
                    MsgTitle = "K.Mohan"
                    ' The shared input box is cleared and masked before the modal dialog and
                    ' unmasked afterwards; the typed value comes back in MsgReturn.
                    FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = ""
                    ' The entry is trimmed and both sides are upper-cased, so the password check
                    ' ignores case; the stored value is compared as returned, without trimming.
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("REPAIRDELIVERYPREVDATEPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
                End If
            Else
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    MsgMessage = "Enter the Password for Delete"
                    MsgTitle = "K.Mohan"
                    FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = ""
                    ' Same-day deletes use REPAIRDELETEPASSWORD, a separate parameter from the
                    ' previous-date one, so the two passwords can differ.
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("REPAIRDELETEPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
                End If
            End If
            '''''''''''''''''''''''''' 
            If Not SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) Then MsgBox("You Are Not Authorised") : Exit Sub
            ''''''''''''''''''''''''
            mStr = "select * from collection C where refno=" & Val(MsfView(MsfView.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfView(MsfView.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfView(MsfView.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y'"
            ' A Collection row with bckup 'Y' for the same RefNo, BillNo (as RecIssNo),
            ' YearControl and RDate blocks the delete; quotes in YearControl are doubled before
            ' being placed in the text.
            RSori = conset.SKDATA(mStr, conset.TranCon)
            If RSori.Read Then
                MsgBox("Not Allow Delete")
                RSori.Close()
                Exit Sub
            End If

            ' Any answer other than Yes ends here without writing anything.
            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "K.Mohan") <> vbYes Then MsgBox("Failed") : Exit Sub
            '''''''''''''''''''''''''''''''''''''''''''
            Dim BtnCap As String
            Dim CurRowno As Integer
            Dim TranFlag As Boolean
            Dim mCmd As SqlCommand
            Dim Res As Integer, i As Integer
            Dim cnt As Integer
            Dim Reason1 As String
            Dim lReason As String
            '''''''''''''''''''''''''''''''''''''''''''''''''''''
            TranFlag = False
            lReason = InputBox("Enter the Reason")
            ' The reason must have at least five characters after trimming, so cancelling the
            ' input box also stops here.
            If Len(Trim(lReason)) < 5 Then MsgBox("Invalid Reason") : Exit Sub
            CurViewRow = MsfView.Row
            '''''''''''''''''''''''''''''''''''''''''''''
            On Error GoTo BackupErrs
            ' This first mCmd exists so that the later check can close its MainCon connection
            ' before reopening it.
            mCmd = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            '''''''''''''''''''''''''''''''''''''''''''''' 
SKQueryExec:
            ' SKQueryExec is also the restart point after an error; Res goes back to 0 so the
            ' handler will not roll back a transaction that this pass has not begun.
            Res = 0
            MainForm.RSS = conset.SKDATA("Select * from BControl", conset.TranCon)
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            ' This command is used to close and reopen the conset.TranCon connection, so every
            ' pass, including a restart, starts from a freshly opened connection.
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase", conset.TranCon)
            If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()
            '''''''''''''''''''''''
            cnt = 0
RetryAll:
            ' A BControl row whose Lok is not 'Y' means the lock is free, and finding one lets the
            ' work go on.
            RSori = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", conset.TranCon)
            If RSori.Read Then
                If Not RSori.IsClosed Then RSori.Close()
            Else
                If Not RSori.IsClosed Then RSori.Close()
                ' With no free row, the read is retried silently until the thousandth failed read,
                ' when the user is asked. After a Yes, cnt is already 1000 or more, so every
                ' further failed read asks again at once.
                cnt = cnt + 1
                If cnt < 1000 Then GoTo RetryAll
                Reason1 = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "K.MOHAN")
                If Reason1 = vbYes Then
                    GoTo RetryAll
                Else
                    MsgBox("Sorry this Record Not Delete")
                    Exit Sub
                End If
            End If
            ''''''''''''''''''''''''''''''
            If mCmd.Connection.State <> ConnectionState.Closed Then mCmd.Connection.Close()
            '''''''''''''''''''
            mCmd = New SqlClient.SqlCommand("select * from " & TRANDB & ".Dbo.collection C where refno=" & Val(Val(MsfView(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y'", MainCon)
            ' YearControl goes in as a parameter, while the numeric keys pass through Val; for
            ' example, Val("12A") gives 12.
            mCmd.Parameters.AddWithValue("@YearControl", Trim(MsfView(MsfView.Row, "YearControl") & ""))
            mCmd.Connection.Open()
            mCmd.ExecuteNonQuery()
            ' The backup check is made again against TRANDB's collection over MainCon, this time
            ' after the lock wait.
            MainForm.RSS = mCmd.ExecuteReader
            If MainForm.RSS.Read Then
                MsgBox("Delete Not Allow")
                MainForm.RSS.Close()
                mCmd.Connection.Close()
                Exit Sub
            End If
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            '''''''''''''''''''''''''''''''''
            TRANS = TranCon.BeginTransaction
            ' Res 1 tells BackupErrs that TRANS is open and must be rolled back on error.
            Res = 1
            ' The placeholder text is replaced before each execution, and the @DelReason and
            ' @YearControl parameters added once serve every statement below.
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", conset.TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim(lReason))
            MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(MsfView(MsfView.Row, "YearControl") & ""))
            ' The lock is taken and released inside the same transaction, so a rollback also
            ' undoes this Lok='Y'.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Rows are kept and flagged de='Y' with reason, date, staff code and time; DeTime is
            ' built from unpadded parts, so 9:05:03 is stored as 9:5:3.
            MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView(MsfView.Row, "Branch") & "")
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView(MsfView.Row, "Branch") & "")
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Orders delivered by this bill are matched on their Delivery columns and have their
            ' delivery fields cleared, so they read as undelivered again.
            MainForm.StrSqlT.CommandText = "Update JewelOrder set Transfered='',DeliveryDate=Null,Delivered='',DeliveryNo=Null,DeliveryRefNo=Null where Deliveryrefno=" & Val(Val(MsfView(MsfView.Row, "RefNo") & "")) & " and DeliveryNo=" & Val(MsfView(MsfView.Row, "BillNo") & "") & " and DeliveryYearControl=@YearControl and DeliveryDate='" & Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and DeliveryBranch=" & Val(MsfView(MsfView.Row, "Branch") & "")
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update JewelOrderStone set Transfered='',DeliveryDate=Null,Delivered='',DeliveryNo=Null,DeliveryRefNo=Null where Deliveryrefno=" & Val(Val(MsfView(MsfView.Row, "RefNo") & "")) & " and DeliveryNo=" & Val(MsfView(MsfView.Row, "BillNo") & "") & " and DeliveryYearControl=@YearControl and DeliveryDate='" & Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and DeliveryBranch=" & Val(MsfView(MsfView.Row, "Branch") & "")
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update JewelRepairSmith set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView(MsfView.Row, "Branch") & "")
            MainForm.StrSqlT.ExecuteNonQuery()
            ' After the lock is released, control falls through into BackupErrs, which runs on
            ' success as well as on error.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
            ''''''''''''''''''''''''''''''''''

BackupErrs:
            ' Empty error text means every statement succeeded, so the transaction is committed.
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    Err.Description = ""
                    ' Res 0 means the error came before BeginTransaction, so there is nothing to
                    ' roll back.
                    If Res = 1 Then TRANS.Rollback()
                    Err.Description = ""
                    ' Resume repeats the connection reset, lock wait, backup check and all
                    ' updates; the password, rights, confirmation and reason are not asked again.
                    Resume SKQueryExec
                Else
                    Err.Description = ""
                    ' Declining ends with the data as it was before the transaction and leaves the
                    ' grid unrefreshed.
                    If Res = 1 Then TRANS.Rollback()
                End If
            Else
                TRANS.Commit()
                MsgBox("Delete Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "K.Mohan")
                ' The grid is reloaded through the RadioShow handler so that the deleted row's new
                ' state shows.
                RadioShow_Click(RadioShow, conset.SKClick)
            End If
        End With
    End Sub

End Class
