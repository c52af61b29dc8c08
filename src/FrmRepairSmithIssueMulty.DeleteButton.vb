' Deletes the smith-issue bill in the selected MsfView row when the form is in modify mode. It
' first checks the bill's date against the latest session date and, for some company codes, asks
' for a password. It then checks the user's rights and refuses the delete if any linked JewelOrder
' row is already delivered or smith-received. After a confirmation and a reason, it waits until
' BControl has an unlocked row. Inside one TranCon transaction it sets Lok to Y, soft-deletes the
' JewelRepairSmith rows, clears the issue fields on JewelOrder and sets Lok back to N. Every query
' filters on the row's RefNo, BillNo, YearControl and RDate cells.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Partial Public Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim RSJu As SqlClient.SqlDataReader, RSJI As SqlClient.SqlDataReader, CurDateStr As String = "", MainStr As String = ""
        Dim TransFail As Integer, ConFail As Boolean, DelReason As String, Count As Integer, Rsbc As SqlClient.SqlDataReader, CountStr As String, StrSql1 As SqlClient.SqlCommand
        ' The click does nothing unless the modify option is selected.
        If RadioModify.Checked = False Then Exit Sub
        ' The latest DateSession date for project code 1 is the working date. A missing row or an
        ' empty value stops the delete.
        RSJu = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        If RSJu.Read = True Then
            If Trim(RSJu!Dates & "") <> "" Then
                ' Formatted as dd/MMM/yyyy so it can be compared as text with the grid row's
                ' RDate, which is formatted the same way.
                CurDateStr = Format(RSJu!Dates, "dd/MMM/yyyy")
            Else
                MsgBox("Date Session Failed")
                Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            Exit Sub
        End If

        ' For the listed company codes only, a bill dated other than the session date needs the
        ' previous-date password, and a same-day bill needs the supervisor password. Other codes
        ' skip both prompts.
        If Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") <> CurDateStr Then
            If UCase(Trim(CompCode)) = "SRRA4" Or UCase(Trim(CompCode)) = "SRRE8" Or UCase(Trim(CompCode)) = "SRRH0" Or UCase(Trim(CompCode)) = "SRRI0" Or UCase(Trim(CompCode)) = "SRRC8" Or UCase(Trim(CompCode)) = "SRR83" Or UCase(Trim(CompCode)) = "SRRL0" Then
                MsgMessage = "Enter the Password for Previous Date Delete"
                MsgTitle = "S.Solsatro"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                ' Clears the shared input box's masking so later prompts show plain text.
                FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                ' The comparison trims the entered text and ignores case on both sides.
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("PREVDATEPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If

            End If
        Else
            If UCase(Trim(CompCode)) = "SRRA4" Or UCase(Trim(CompCode)) = "SRRE8" Or UCase(Trim(CompCode)) = "SRRH0" Or UCase(Trim(CompCode)) = "SRRI0" Or UCase(Trim(CompCode)) = "SRRC8" Or UCase(Trim(CompCode)) = "SRR83" Or UCase(Trim(CompCode)) = "SRRL0" Then
                MsgMessage = "Enter the Password for Delete"
                MsgTitle = "S.Solsatro"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()

                FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
        End If
        MainStr = ""

        ' Rights are checked after any password prompt, using the numeric user code from the main
        ' form's label.
        If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
            MsgBox("You Are Not Authorised")
            Exit Sub
        End If
        ' Any non-deleted JewelOrder row issued under this bill and already delivered blocks the
        ' delete.
        MainStr = "select * from JewelOrder C where isnull(Delivered,'')='Y' and SIRefno=" & Val(MsfView(MsfView.Row, "RefNo") & "") & " and SIRecIssNo=" & Val(MsfView(MsfView.Row, "BillNo") & "") & " and SIYearControl='" & Trim(MsfView(MsfView.Row, "YearControl") & "") & "' and SIDate='" & Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
        RSJI = SKDATA(MainStr, TranCon)
        If RSJI.Read = True Then
            MsgBox("Not Allow Delete, Some Repair Delivered")
            Exit Sub
        End If
        '**************************************************
        MainStr = "select * from JewelOrder C where isnull(SRDate,'')<>'' and SIRefno=" & Val(MsfView(MsfView.Row, "RefNo") & "") & " and SIRecIssNo=" & Val(MsfView(MsfView.Row, "BillNo") & "") & " and SIYearControl='" & Trim(MsfView(MsfView.Row, "YearControl") & "") & "' and SIDate='" & Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
        ' The same bill rows are checked again: a non-empty SRDate means a smith receipt exists,
        ' which also blocks the delete.
        RSJI = SKDATA(MainStr, TranCon)
        If RSJI.Read = True Then
            MsgBox("Not Allow Delete, Some Repair Smith Received")
            Exit Sub
        End If
        '*************************************************
        If MsgBox("Confirm Delete the Bill " & Val(MsfView(MsfView.Row, "BillNo") & "") & "", MsgBoxStyle.YesNo, "S.Solsatro") = vbYes Then
            ConFail = False
            DelReason = InputBox("Enter the Reason")
            ' A reason shorter than five characters after trimming aborts. This includes the empty
            ' text InputBox returns on cancel.
            If Len(Trim(DelReason)) < 5 Then
                MsgBox("Invalid Reason")
                Exit Sub
            End If
            CurViewRow = MsfView.Row
            ' From here any error jumps to ErrDel, which offers a retry or rolls back.
            On Error GoTo ErrDel
            StrSql1 = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
nextdeltr:
            ' Retry target. TransFail is reset to 0 on each pass, so the handler rolls back only a
            ' transaction begun in that pass.
            TransFail = 0
            MainForm.RSS = SKDATA("Select * from BControl", TranCon)
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from DPurchase", TranCon)
            If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then
                MainForm.StrSqlT.Connection.Close()
            End If

            ' TranCon is closed if open and then reopened, so each pass starts on a freshly opened
            ' connection.
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()

            Count = 0
legainDel:
            ' Polls for a BControl row whose Lok is not Y. After 1000 misses it asks the user.
            ' Count is never reset, so after answering Yes at 1000, the next miss (Count 1001)
            ' prompts again.
            Rsbc = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If Rsbc.Read = True Then
                If Rsbc.IsClosed = False Then Rsbc.Close()
            Else
                If Rsbc.IsClosed = False Then Rsbc.Close()
                Count += 1
                If Count < 1000 Then
                    GoTo legainDel
                Else
                    CountStr = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.SOLSATRO")
                    If CountStr = vbYes Then
                        GoTo legainDel
                    Else
                        MsgBox("Sorry this Record Not Delete")
                        Exit Sub
                    End If

                End If
            End If
            If StrSql1.Connection.State <> ConnectionState.Closed Then
                StrSql1.Connection.Close()
            End If
            ' MainCon is reopened for a query on the collection table in the TRANDB database. A
            ' returned row stops the delete.
            StrSql1 = New SqlClient.SqlCommand("select * from " & TRANDB & ".Dbo.collection C where 1=2", MainCon)
            StrSql1.Connection.Open()
            StrSql1.ExecuteNonQuery()
            MainForm.RSS = StrSql1.ExecuteReader
            If MainForm.RSS.Read = True Then
                MsgBox("Delete Not Allow")
                Exit Sub
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' All writes from here share TRANS. TransFail = 1 tells the handler a rollback is
            ' possible.
            TRANS = TranCon.BeginTransaction
            TransFail = 1
            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from DPurchase", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' Setting Lok to Y makes other sessions polling BControl wait until the last update
            ' sets it back to N.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Both parameters are added once and reused by the two updates that follow.
            MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim(DelReason))
            MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(MsfView(MsfView.Row, "YearControl") & ""))
            ' Rows are marked deleted rather than removed. They record the reason, today's date,
            ' the staff code and an unpadded H:M:S time, such as 9:5:7.
            MainForm.StrSqlT.CommandText = "Update JewelRepairSmith set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.Date.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView(MsfView.Row, "Branch") & "")
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Clears SIDate, SDueDate and SmithCode on the JewelOrder rows that this bill issued.
            MainForm.StrSqlT.CommandText = "Update JewelOrder set Transfered='',SDueDate=Null,SIDate=Null,SmithCode=0 where SIrefno=" & Val(Val(MsfView(MsfView.Row, "RefNo") & "")) & " and SIRecIssNo=" & Val(MsfView(MsfView.Row, "BillNo") & "") & " and SIYearControl=@YearControl and SIDate='" & Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
            MainForm.StrSqlT.ExecuteNonQuery()

            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
ErrDel:
            ' Reached both through an error and by falling through after the updates. An empty
            ' Err.Description marks success.
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    ' The description is cleared so a later successful pass falls through as
                    ' success.
                    Err.Description = ""
                    If TransFail = 1 Then TRANS.Rollback()
                    Err.Description = ""
                    Resume nextdeltr
                Else
                    Err.Description = ""
                    If TransFail = 1 Then TRANS.Rollback()
                End If
            Else
                ' Commits, then reloads the grid by calling the show option's click handler.
                TRANS.Commit()
                MsgBox("Delete Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                RadioShow.Checked = True
                RadioShow.Focus()
                RadioShow_Click(RadioShow, SKClick)
            End If
        Else
            ' Shown when the user answers No to the confirmation.
            MsgBox("Failed")
        End If
    End Sub

End Class
