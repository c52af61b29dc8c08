' Form for smith return entries. On load it fills the metal, branch, cash counter and party lists,
' closes itself if no branch or cash counter is found, then starts a clock and switches to New
' mode. Choosing a metal reloads the party list using the first letter of that metal. A delete
' works only in Modify mode, on the row selected in MsfShow, and marks the matching DPurchase and
' SusTrans rows inside one transaction on TranCon. The command and reader objects shared on
' MainForm are closed and replaced here before they are used again.
Partial Public Class FrmSmithReturn
    Inherits System.Windows.Forms.Form

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Deletion is allowed only in Modify mode and must be confirmed; if no mode radio is
        ' checked, the handler returns without a message.
        If RadioShow.Checked = True Or RadioNew.Checked = True Then
            MsgBox("Not Allow Delete")
            Exit Sub
        ElseIf RadioModify.Checked = True Then
            If MsgBox("Do You Want Delete", MsgBoxStyle.YesNo, "R.Patel") = vbNo Then
                MsgBox("No Record Delete", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Patel")
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        ' Errors from here on jump to Err_Handle, where M decides whether a rollback is needed.
        On Error GoTo Err_Handle
        Dim M As Integer = 0

        ' The shared reader and connection on MainForm are closed first, so the Open calls below
        ' do not meet an already open connection.
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()


        ' The query matches no rows and is run only to open TranCon before BeginTransaction is
        ' called on it.
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from SusTrans where 1=2", TranCon)
        If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
        MainForm.StrSqlT.Connection.Open()
        MainForm.StrSqlT.ExecuteNonQuery()
        TRANS = TranCon.BeginTransaction()
        ' Setting M to 1 records that a transaction now exists; it goes back to 0 after Commit.
        M = 1

        MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read Then

        End If
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

        ' SqlClient requires every command on TranCon to carry the pending transaction, so
        ' Transaction is set before the updates run.
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from SusTrans where 1=2", TranCon)
        MainForm.StrSqlT.Transaction = TRANS
        If RadioModify.Checked = True Then
            ' Each column is set to its own value, so no data changes, but the statement still
            ' runs within the transaction.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set SuspIssNo=SuspIssNo,RefNo=RefNo"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' This is a soft delete: rows are flagged de='Y' with date, time and staff code rather
            ' than removed. The row is matched on six values from the selected grid row, with the
            ' grid's BillNo column feeding RecIssNo. Text values have quotes doubled, Val yields 0
            ' for non-numeric cells, and rows already flagged are skipped. DeTime is not
            ' zero-padded, so 09:05:03 is stored as '9:5:3'.
            MainForm.StrSqlT.CommandText = "Update DPurchase set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Replace(Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy"), "'", "''") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Same filter and flags as the DPurchase update, so both tables commit together or
            ' roll back together.
            MainForm.StrSqlT.CommandText = "Update SusTrans set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Replace(Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy"), "'", "''") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()
        End If

        TRANS.Commit()
        M = 0
        MsgBox("Delete Succss")
        RadioNew.Focus()
        ' After a successful delete the form is reset to New mode.
        RadioNew_Click(RadioNew, e)
        Exit Sub
Err_Handle:
        ' Rollback runs only when the transaction was started and not yet committed.
        If M > 0 Then TRANS.Rollback()
        MsgBox(Err.Description)
    End Sub

    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Parties are filtered by the first character of the metal text, so a metal named Gold
            ' matches Metals='G'. Deleted account heads and customers are left out.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "", 1)
            CmbParty.Focus()
        End If
    End Sub

    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        ' Same party reload as pressing Enter, but focus stays on the metal list.
        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "", 1)
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Runs on each tick once the timer is enabled at load.
        TxtEstTime.Text = Date.Now.ToLongTimeString
    End Sub

    Private Sub MsfShow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfShow.KeyPress
        ' Swallows typed characters so keys do nothing in the grid.
        e.Handled = True
    End Sub

    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        ' Called with 1 on Enter and with 0 on Leave for both TxtRate and TxtTotalAmt.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The product is rounded to a whole number by the "0" format, then shown with two
            ' decimals: rate 52.5 times pure weight 10.3 gives 540.75, shown as 541.00.
            TxtTotalAmt.Text = Format(Val(Format((Val(TxtRate.Text) * Val(TxtPureWt.Text)), "0")), "0.00")
        End If
    End Sub

    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub TxtTotalAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotalAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter saves; because typed characters are also blocked in KeyPress, this field is
            ' filled only by pressing Enter in TxtRate.
            cmdSave_Click(cmdSave, e)
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTotalAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalAmt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub FrmSmithReturn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Width = 1250 : Height = 650

        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and CompCode='" & Replace(Trim(compcode), "'", "''") & "'", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'", MainCon, "")

        ' The first branch and the first cash counter become the defaults. An empty list closes
        ' the form and skips the party list, the timer and the switch to New mode.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty") : Me.Close() : Exit Sub
        End If

        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty") : Me.Close() : Exit Sub
        End If
        ' The initial party list holds customers whose category contains SMITH; choosing a metal
        ' later replaces it with the metal filter.
        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(B.Category,'') like '%SMITH%' Order By B.CusName", TranCon, "", 1)

        SkTimer.Enabled = True
        ' PerformClick raises RadioNew's Click, so the form opens in New mode.
        RadioNew.PerformClick()

    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub
End Class
