' Handles deleting a saved order smith receipt: it checks the user's permission and that no linked
' order is delivered, then takes a lock flag in BControl and marks the receipt's rows deleted in
' one transaction on TranCon. Every step reads the receipt's keys (RefNo, BillNo, YearControl,
' RDate, Branch) from the selected row of MsfView. An On Error handler rolls back the transaction
' on failure and can restart from the lock wait. On success it commits and refreshes the grid.
Imports System.Data.SqlClient

Partial Public Class FrmOrderSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Delete only runs in modify mode; any other mode makes the button do nothing.
        If RadioModify.Checked = False Then Exit Sub
        Dim RS As SqlDataReader
        Dim SqlStr As String = ""
        ' SKAccess is asked with the code "SK20" and the numeric user code from the main form's
        ' label; a False result ends the delete before any query.
        If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then MsgBox("You Are Not Authorised") : Exit Sub
        ' An order counts as blocking only when Delivered is 'Y' and the order is not itself
        ' marked deleted (de not 'Y'). Single quotes in YearControl are doubled, and the grid date
        ' is sent as text in dd/MMM/yyyy form.
        SqlStr = "select * from JewelOrder C where isnull(Delivered,'')='Y' and SRRefno=" & Val(MsfView(MsfView.Row, "RefNo") & "") & " and SRRecIssNo=" & Val(MsfView(MsfView.Row, "BillNo") & "") & " and SRYearControl='" & Trim(MsfView(MsfView.Row, "YearControl") & "").Replace("'", "''") & "' and SRDate='" & Format(MsfView(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
        RS = SKDATA(SqlStr, TranCon)
        If RS.Read = True Then
            RS.Close()
            MsgBox("Not Allow Delete, Some Order Delivered")
            Exit Sub
        End If
        RS.Close()

        Dim I As Integer
        Dim SANGU As Boolean
        Dim StrAns As String
        Dim StrAns1 As String
        Dim StrReason As String
        Dim StrSqlA As SqlCommand
        Dim RSINT As SqlDataReader
        Dim CNT As Integer

        If MsgBox("Confirm Delete the Bill " & Val(MsfView(MsfView.Row, "BillNo") & ""), MsgBoxStyle.YesNo, "R.Mohan") = vbYes Then
            SANGU = False
            StrReason = InputBox("Enter the Reason")
            ' A reason shorter than five characters after trimming cancels the delete.
            If Len(Trim(StrReason)) < 5 Then MsgBox("Invalid Reason") : Exit Sub

            CurViewRow = MsfView.Row
            On Error GoTo L1
            StrSqlA = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
L0:
            I = 0
            MainForm.RSS = SKDATA("Select * from BControl", TranCon)
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
            ' TranCon is closed and reopened before the transaction starts. This also ends any
            ' reader still open on it.
            If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()
            CNT = 0
            Do
                ' Polls until some BControl row has Lok other than 'Y'. CNT is never reset, so
                ' after 1000 misses each further miss prompts the user again; answering No
                ' abandons the delete.
                RSINT = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If RSINT.Read = True Then
                    If RSINT.IsClosed = False Then RSINT.Close()
                    Exit Do
                Else
                    If RSINT.IsClosed = False Then RSINT.Close()
                    CNT = CNT + 1
                    If CNT >= 1000 Then
                        StrAns = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.MOHAN")
                        If StrAns = vbYes Then
                        Else
                            MsgBox("Sorry this Record Not Delete")
                            Exit Sub
                        End If

                    End If
                End If
            Loop

            If StrSqlA.Connection.State <> ConnectionState.Closed Then StrSqlA.Connection.Close()
            ' MainCon is also closed and reopened, and this reader is closed before the
            ' transaction begins.
            StrSqlA = New SqlCommand("select * from " & TRANDB & ".Dbo.collection C where 1=2", MainCon)
            StrSqlA.Connection.Open()
            StrSqlA.ExecuteNonQuery()
            MainForm.RSS = StrSqlA.ExecuteReader
            If MainForm.RSS.Read = True Then
                MsgBox("Delete Not Allow")
                Exit Sub
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

            TRANS = TranCon.BeginTransaction
            I = 1
            ' The command text is only a placeholder. The two parameters added next stay on this
            ' command and serve every statement that follows under TRANS.
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim(StrReason))
            MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(MsfView.Item(MsfView.Row, "YearControl") & ""))
            ' The lock is set inside the same transaction, so a rollback also undoes it.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Rows are marked deleted, not removed, and stamped with reason, staff, date and time.
            ' The time has no padding, so 9:05:03 is written as 9:5:3.
            MainForm.StrSqlT.CommandText = "Update JewelRepairSmith set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and EntryPoint='ORDER SMITH RECEIPT' "
            MainForm.StrSqlT.ExecuteNonQuery()

            MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and EntryPoint='ORDER SMITH RECEIPT' "
            MainForm.StrSqlT.ExecuteNonQuery()

            MainForm.StrSqlT.CommandText = "Update DPurchase set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and EntryPoint='ORDER SMITH RECEIPT' "
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Unlinks the orders from this receipt by clearing their SR keys and tag values.
            ' Unlike the three updates above, this match has no Branch or EntryPoint condition.
            MainForm.StrSqlT.CommandText = "Update JewelOrder set SRRefNo=Null,SRRecIssNo=Null,SRDate=Null,Transfered='',TagGrsWeight=Null,TagNetWeight=Null,Wastage=Null,PC=Null,Amount=Null where SRrefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & "")) & " and SRRecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and SRYearControl=@YearControl and SRDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' "
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Clears the lock, still within the transaction, before falling through to L1.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
L1:
            ' Reaching L1 with no error description means every statement succeeded.
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    Err.Description = ""
                    If I = 1 Then
                        TRANS.Rollback()
                    End If
                    Err.Description = ""
                    ' Resume L0 clears the pending error and runs the whole sequence again from
                    ' the lock wait.
                    Resume L0
                Else
                    Err.Description = ""
                    If I = 1 Then
                        TRANS.Rollback()
                    End If
                End If
            Else
                ' The commit makes the deletions and the lock release permanent together.
                ' Switching to RadioShow and calling its click handler then reloads the view.
                TRANS.Commit()
                MsgBox("Delete Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Mohan")
                RadioShow.Checked = True
                RadioShow.Focus()
                RadioShow_Click(RadioShow, SKClick)
            End If
        Else
            ' Answering No to the confirmation only shows this message; nothing is changed.
            MsgBox("Failed")
        End If
    End Sub
End Class
