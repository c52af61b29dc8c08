' Deletes the repair smith receipt selected in the grid by marking its rows as deleted rather than
' removing them. Button3_Click first reads the current session date, asks for a password for
' certain company codes, checks the SK20 right, and refuses if a linked jewel order has been
' delivered. It then waits for the BControl lock flag, opens a transaction on TranCon, sets the
' flag, marks the receipt rows in three tables, detaches linked orders, clears the flag and
' commits. Runtime errors jump to a handler that can roll back and restart from the lock wait.
Imports System.Data.SqlClient

Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The delete runs only while the Modify option is selected.
        If RadioModify.Checked = False Then Exit Sub
        Dim RSRV As SqlDataReader
        Dim Stno As String = ""
        Dim DupRS As SqlDataReader
        ' The session date is the latest CurDate for project 1; a missing row or an empty value
        ' stops the delete, since the row-date check below needs it.
        DupRS = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        If DupRS.Read = True Then
            If Trim(DupRS.Item("Dates") & "") <> "" Then
                ' Both this value and the grid's RDate are formatted as dd/MMM/yyyy, so they
                ' compare as text and any time of day is ignored.
                Stno = Format(DupRS.Item("Dates"), "dd/MMM/yyyy")
            Else
                MsgBox("Date Session Failed") : Exit Sub
            End If
        Else
            MsgBox("Date Session Failed") : Exit Sub
        End If
        ' A receipt dated other than the session date needs the previous-date password, and one
        ' dated on the session date needs the supervisor password. Both prompts apply only to the
        ' seven company codes tested here; any other code goes straight to the access check.
        If Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") <> Stno Then
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                MsgMessage = "Enter the Password for Previous Date Delete"
                MsgTitle = "S.Solsatro"
                ' FrmMsgBox is shared, so the mask is set before showing it and cleared
                ' afterwards, which leaves later prompts unmasked; the typed answer comes back
                ' through MsgReturn.
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = Nothing
                ' The trimmed input is compared case-insensitively with the stored parameter text,
                ' which is upper-cased but not trimmed.
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("PREVDATEPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password") : Exit Sub
                End If
            End If
        Else
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                MsgMessage = "Enter the Password for Delete"
                MsgTitle = "S.Solsatro"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = Nothing
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password") : Exit Sub
                End If
            End If
        End If

        Dim Str As String = ""
        ' Right SK20 is checked for the logged-in user code; Val turns a non-numeric label into 0.
        If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
            MsgBox("You Are Not Authorised") : Exit Sub
        End If
        ' Looks for a delivered, not-deleted jewel order still linked to this receipt by ref no,
        ' bill no, year and date; one such row blocks the delete. Val on an empty grid cell gives
        ' 0, so a blank RefNo matches SRRefno=0.
        Str = "select * from JewelOrder C where isnull(Delivered,'')='Y' and SRRefno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and SRRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and SRYearControl=@YearControl and SRDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
        Dim DelvCmd As New SqlCommand(Str, TranCon)
        DelvCmd.Parameters.AddWithValue("@YearControl", Trim(MsfView.Item(MsfView.Row, "YearControl") & ""))
        ' Closing and reopening TranCon discards any reader still open on it before this query
        ' runs.
        If DelvCmd.Connection.State <> ConnectionState.Closed Then DelvCmd.Connection.Close()
        DelvCmd.Connection.Open()
        RSRV = DelvCmd.ExecuteReader
        If RSRV.Read = True Then
            RSRV.Close()
            MsgBox("Not Allow Delete, Some Repair Delivered") : Exit Sub
        End If
        RSRV.Close()

        If MsgBox("Confirm Delete the Bill " & Val(MsfView.Item(MsfView.Row, "BillNo") & ""), vbYesNo, "S.Solsatro") = vbYes Then
            Dim TmpStr As String
            Dim Done As Boolean = False

            ' The reason must have at least five characters after trimming; it is written to every
            ' row marked as deleted.
            Dim DelReason As String = InputBox("Enter the Reason", "")
            If Len(Trim(DelReason)) < 5 Then
                MsgBox("Invalid Reason") : Exit Sub
            End If
            CurViewRow = MsfView.Row

            ' From here a runtime error jumps to Lksk9 instead of throwing, and TranStep tells the
            ' handler whether a transaction is open.
            On Error GoTo Lksk9
            Dim XW As New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' Resume Lksk7 restarts here, so TranStep is reset to 0 before any new transaction begins.
Lksk7:
            Dim TranStep As Integer
            TranStep = 0
            MainForm.RSS = SKDATA("Select * from BControl", TranCon)
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
            ' TranCon is closed and reopened again, which drops any reader or state left from an
            ' earlier attempt before the lock wait.
            If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()

            Dim RetryC As Integer
            RetryC = 0
            Dim LockRS As SqlDataReader
            ' Polls until BControl has a row whose Lok is not Y. The counter is never reset, so
            ' after the 1000th failed poll every further failed poll asks again; answering No
            ' leaves before any transaction starts.
            Do
                LockRS = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If LockRS.Read = True Then
                    If LockRS.IsClosed = False Then LockRS.Close()
                    Exit Do
                End If
                If LockRS.IsClosed = False Then LockRS.Close()
                RetryC = RetryC + 1
                If RetryC >= 1000 Then
                    TmpStr = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.SOLSATRO")
                    If TmpStr = vbYes Then
                    Else
                        MsgBox("Sorry this Record Not Delete") : Exit Sub
                    End If
                End If
            Loop

            ' XW is rebuilt on MainCon against the TRANDB copy of collection; the connection is
            ' closed first because opening an already open SqlConnection throws.
            If XW.Connection.State <> ConnectionState.Closed Then XW.Connection.Close()
            XW = New SqlCommand("select * from " & TRANDB & ".Dbo.collection C where 1=2", MainCon)
            XW.Connection.Open()
            XW.ExecuteNonQuery()

            MainForm.RSS = XW.ExecuteReader
            If MainForm.RSS.Read = True Then
                MsgBox("Delete Not Allow") : Exit Sub
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

            ' Every statement from here runs in one transaction, and TranStep 1 tells the handler
            ' that a rollback is needed.
            TRANS = TranCon.BeginTransaction
            TranStep = 1
            ' One command carries the transaction and both parameters, and only CommandText
            ' changes for each statement below, so @DelReason and @YearControl are bound once.
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim(DelReason))
            MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(MsfView.Item(MsfView.Row, "YearControl") & ""))
            ' Setting Lok is what the polling loop above waits on; it is set back to N as the last
            ' statement before the commit.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
            MainForm.StrSqlT.ExecuteNonQuery()

            ' The rows are kept, flagged de='Y' with date, staff and time, and Transfered is
            ' cleared. DeTime is built without padding, so 9:05:03 is stored as 9:5:3. The same
            ' filter is repeated for the collection and purchase tables.
            MainForm.StrSqlT.CommandText = "Update JewelRepairSmith set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and EntryPoint='REPAIR SMITH RECEIPT' "
            MainForm.StrSqlT.ExecuteNonQuery()

            MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and EntryPoint='REPAIR SMITH RECEIPT' "
            MainForm.StrSqlT.ExecuteNonQuery()

            MainForm.StrSqlT.CommandText = "Update DPurchase set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and EntryPoint='REPAIR SMITH RECEIPT' "
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Linked jewel orders are detached by nulling their receipt link fields along with the
            ' weight, wastage, piece and amount fields.
            MainForm.StrSqlT.CommandText = "Update JewelOrder set SRRefNo=Null,SRRecIssNo=Null,SRDate=Null,Transfered='',TagGrsWeight=Null,TagNetWeight=Null,Wastage=Null,PC=Null,Amount=Null where SRrefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and SRRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and SRYearControl=@YearControl and SRDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
            MainForm.StrSqlT.ExecuteNonQuery()

            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()

' Reached on any runtime error and after the last update. An empty Err.Description means every
' step succeeded. Either answer rolls the open transaction back only when TranStep is 1, and Yes
' restarts the whole sequence from Lksk7.
Lksk9:
            ' A successful run falls through with an empty description, so the transaction commits
            ' and the form switches back to Show mode and runs that option's click handler.
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    Err.Description = ""
                    If TranStep = 1 Then
                        TRANS.Rollback()
                    End If
                    Err.Description = ""
                    Resume Lksk7
                Else
                    Err.Description = ""
                    If TranStep = 1 Then TRANS.Rollback()
                    Exit Sub
                End If
            Else
                TRANS.Commit()
                MsgBox("Delete Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                RadioShow.Checked = True : RadioShow.Focus() : Call RadioShow_Click(RadioShow, SKClick)
            End If
        Else
            ' Answering No to the confirmation ends here without touching the data.
            MsgBox("Failed")
        End If
    End Sub

End Class
