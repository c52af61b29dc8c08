' Deletes the repair-smith issue bill selected in the grid. The bill is soft-deleted by flagging
' its JewelRepairSmith row and detaching its linked JewelOrder rows. Checks run in a fixed order:
' modify mode, session date, a password for some company codes, the user's access right, and the
' state of the linked orders. Then the user confirms and gives a reason. The updates run in one
' transaction guarded by the Lok flag in BControl, and an error lets the user retry the whole
' locked sequence or abandon it.
Imports System.Data.SqlClient
Partial Public Class FrmRepairSmithIssue
    Inherits System.Windows.Forms.Form

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The handler does nothing unless the form is in modify mode.
        If RadioModify.Checked = False Then Exit Sub
        Dim RsLoc As SqlDataReader, YrsLoc As SqlDataReader
        Dim tDate As String = ""
        ' Gets the latest session date for project 1 as text in dd/MMM/yyyy form, so it can be
        ' compared as a string with the grid row's date below.
        YrsLoc = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        If YrsLoc.Read = True Then
            ' A null date joined with "" gives an empty string, which is treated the same as a
            ' missing row.
            If Trim(YrsLoc.Item("Dates") & "") <> "" Then
                tDate = Format(YrsLoc.Item("Dates"), "dd/MMM/yyyy")
            Else
                MsgBox("Date Session Failed")
                Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            Exit Sub
        End If
        ' A bill dated before the current session date needs the previous-date password parameter,
        ' while a same-day bill uses the ordinary delete password parameter.
        If Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") <> tDate Then
            ' Only the listed company codes are asked for a password; any other code skips
            ' straight to the access check.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                MsgMessage = "Enter the Password for Previous Date Delete"
                MsgTitle = "J.Doe"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                ' The prompt form is shared, so its mask is cleared again after the dialog closes.
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' The comparison ignores case, and only the typed value is trimmed.
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("REPAIRSMITHISSUEPREVDATEPASSWORD", "PARAMTEXT")) Then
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
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("REPAIRDELETEPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
        End If
        Dim StrSql As String = ""
        If SKAccess("SK20", Val(Trim((frmSKSUNMAIN.lblusercode.Text)))) = False Then
            MsgBox("You Are Not Authorised")
            Exit Sub
        End If
        ' Refuses the delete if any linked order that is not itself deleted is already marked
        ' delivered. Orders are linked by reference, bill number, year control and issue date.
        StrSql = "select * from JewelOrder C where isnull(Delivered,'')='Y' and SIRefno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and SIRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and SIYearControl='" & Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") & "' and SIDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
        RsLoc = SKDATA(StrSql, TranCon)
        If RsLoc.Read = True Then
            MsgBox("Not Allow Delete, Some Repair Delivered")
            Exit Sub
        End If
        ' Also refuses the delete if any linked order already has a smith receive date.
        StrSql = "select * from JewelOrder C where isnull(SRDate,'')<>'' and SIRefno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and SIRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and SIYearControl='" & Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") & "' and SIDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
        RsLoc = SKDATA(StrSql, TranCon)
        If RsLoc.Read = True Then
            MsgBox("Not Allow Delete, Some Repair Smith Received")
            Exit Sub
        End If
        If MsgBox("Confirm Delete the Bill " & Val(MsfView.Item(MsfView.Row, "BillNo") & ""), MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
            Dim ChDeReason As Boolean = False
            Dim DeReason As String
            DeReason = InputBox("Enter the Reason")
            ' The reason must have at least five characters after trimming, so "lost" is rejected.
            If Len(Trim(DeReason)) < 5 Then
                MsgBox("Invalid Reason")
                Exit Sub
            End If
            CurViewRow = MsfView.Row
            Dim StrSqlT1 As SqlCommand, MAno As String, TMAno As Integer
            ' From here on, any runtime error jumps to ErrLine instead of stopping the handler.
            On Error GoTo ErrLine
            StrSqlT1 = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' Retry target of the error handler; resetting TMAno to 0 marks that no transaction is open yet.
L2:
            TMAno = 0
            MainForm.RSS = SKDATA("Select * from BControl", TranCon)
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
            ' Closing and reopening the command's connection reopens TranCon itself, so each retry
            ' starts from a freshly opened connection.
            If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()
            Dim I3 As Integer = 0
lnk_BcontrolCheck:
            Dim Rs1 As SqlDataReader
            ' Continues only when some BControl row is not locked.
            Rs1 = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If Rs1.Read = True Then
                If Rs1.IsClosed = False Then Rs1.Close()
            Else
                If Rs1.IsClosed = False Then Rs1.Close()
                I3 = I3 + 1
                ' After 1000 failed checks the user is asked whether to keep waiting. I3 is not
                ' reset, so each later failed check asks again.
                If I3 >= 1000 Then
                    MAno = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.DOE")
                    If MAno = vbYes Then
                        GoTo lnk_BcontrolCheck
                    Else
                        MsgBox("Sorry this Record Not Delete")
                        Exit Sub
                    End If
                Else
                    GoTo lnk_BcontrolCheck
                End If
            End If
            ' Closes MainCon before the collection query opens it again.
            If StrSqlT1.Connection.State <> ConnectionState.Closed Then StrSqlT1.Connection.Close()
            StrSqlT1 = New SqlCommand("select * from " & TRANDB & ".Dbo.collection C where 1=2", MainCon)
            StrSqlT1.Connection.Open()
            StrSqlT1.ExecuteNonQuery()
            MainForm.RSS = StrSqlT1.ExecuteReader
            If MainForm.RSS.Read = True Then
                MsgBox("Delete Not Allow")
                Exit Sub
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            TRANS = TranCon.BeginTransaction
            ' TMAno = 1 tells the handler that a rollback is needed.
            TMAno = 1
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' Setting Lok inside the transaction makes the lock check of any other run wait until
            ' this one commits or rolls back.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' The parameters are added once and stay on the command for every CommandText assigned
            ' after this point.
            MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim(DeReason))
            MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(MsfView.Item(MsfView.Row, "YearControl") & ""))
            ' Soft delete: it sets de='Y' and stores the reason, date, user code and time, and
            ' also matches on branch. DeTime is not zero-padded, so 09:05:07 is stored as "9:5:7".
            MainForm.StrSqlT.CommandText = "Update JewelRepairSmith set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim((frmSKSUNMAIN.lblusercode.Text))) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val((Val(MsfView.Item(MsfView.Row, "RefNo") & ""))) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & ""
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Unlinks the orders from this issue by clearing their issue date, due date and smith
            ' code.
            MainForm.StrSqlT.CommandText = "Update JewelOrder set Transfered='',SDueDate=Null,SIDate=Null,SmithCode=0 where SIrefno=" & Val((Val(MsfView.Item(MsfView.Row, "RefNo") & ""))) & " and SIRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and SIYearControl=@YearControl and SIDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Releasing the lock in the same transaction means a rollback also undoes the lock.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
' Reached both after a successful run and by an error jump; an empty Err.Description marks the
' success path.
ErrLine:
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    If TMAno = 1 Then TRANS.Rollback()
                    Err.Description = ""
                    ' Retries the full sequence from L2, including the wait for the BControl lock.
                    Resume L2
                Else
                    Err.Description = ""
                    If TMAno = 1 Then TRANS.Rollback()
                    Exit Sub
                End If
            Else
                ' Commits the lock, both updates and the unlock together.
                TRANS.Commit()
                MsgBox("Delete Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
                RadioShow.Checked = True
                RadioShow.Focus()
                ' Switches back to view mode and reloads the grid by calling the view handler
                ' directly.
                RadioShow_Click(RadioShow, SKClick)
            End If
        Else
            ' Shown when the user answers No to the delete confirmation.
            MsgBox("Failed")
        End If
    End Sub
End Class
