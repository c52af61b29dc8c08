' Handles deleting a melting entry and the keyboard flow of the entry fields on the melting form.
' Choosing modify lists the undeleted melting issue entries in MsfShow, one row per bill and metal
' with its weight summed. Button3 then flags the entry under the grid's current row as deleted in
' Melting and DPurchase, inside one transaction, and on success runs RadioNew_Click. The delete
' reads the grid's hidden columns by name, so the list query's aliases and the delete's column
' names must stay in step. The other handlers move focus with Enter, recalculate through Calc when
' a weight field is left, and block typing in MsfShow and TxtMelted.
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Partial Public Class FrmMelting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Soft-deletes the entry selected in MsfShow. No row is removed: matching rows get de='Y' plus
    ''' a delete reason, date, time and user code, and every update skips rows already flagged. It
    ''' acts only when RadioModify is checked and the user answers Yes to the confirmation.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim i As Integer
        Dim m As Integer = 0
        If RadioModify.Checked = True Then
            ' Val yields 0 for empty or non-numeric text, so with no user code shown the delete is
            ' refused before anything is asked or written.
            If Val(MainForm.lblUserCode.Text) = 0 Then
                MsgBox("Invalid User Please Login In Estimate Menu")
                Exit Sub
            End If
            EntMode = 1
            SkCon = MsgBox("Do You Want Delete Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.KANNAN")
            If SkCon = vbYes Then
                If EntMode = 1 Then
                    ' From here any run-time error jumps to ErrorHand. With no error, execution
                    ' also falls through to that label, where an empty Err.Description lets it go
                    ' on to commit.
                    On Error GoTo ErrorHand
                    Dim dt As SqlDataReader
                    ' TxtRecIssNo first takes AssemblyNo from this read. The second read of the
                    ' same table then overwrites it with SeperateNo when that value is not null.
                    dt = SKDATA("Select * from BControl", TranCon)
                    TxtRecIssNo.Text = 0
                    Dim svRefNo As Double = 1
                    If dt.Read() Then
                        If Not dt.Item("AssemblyNo") Is DBNull.Value Then TxtRecIssNo.Text = Val(dt.Item("AssemblyNo"))
                    End If
                    If Not dt.IsClosed Then dt.Close()

                    Dim dr As SqlDataReader
                    Dim SqlCmd As SqlCommand
                    Dim SqlCon As SqlConnection
                    Dim SqlTran As SqlTransaction
                    Dim svYearControl As String = ""
                    ' A separate connection on TranStr carries the deletes, so they run in their
                    ' own transaction.
                    SqlCon = New SqlConnection(TranStr)
                    SqlCon.Open()
                    SqlCmd = New SqlCommand("select * from Bcontrol", SqlCon)
                    dr = SqlCmd.ExecuteReader()
                    If dr.Read Then
                        If Not dr.Item("SeperateNo") Is DBNull.Value Then TxtRecIssNo.Text = Val(dr.Item("SeperateNo"))
                        If Not dr.Item("RefNo") Is DBNull.Value Then svRefNo = Val(dr.Item("RefNo"))
                        svYearControl = IIf(dr.Item("YearControl") & "" = "", "", dr.Item("YearControl"))
                    End If
                    i = 0
                    ' The reader is closed before the transaction starts and before the same
                    ' command is reused, since SqlClient won't run another command on a connection
                    ' that has an open reader.
                    If Not dr.IsClosed Then dr.Close()
                    SqlTran = SqlCon.BeginTransaction
                    ' i marks that a transaction exists. The error handler rolls back only when it
                    ' is 1, so a failure before BeginTransaction just closes the connection.
                    i = 1
                    SqlCmd.Transaction = SqlTran
                    SqlCmd.CommandText = "update Bcontrol Set SeperateNo=SeperateNo,RefNo=RefNo"
                    SqlCmd.ExecuteNonQuery()

                    ' Both parameters stay on SqlCmd and are reused by all three updates below.
                    ' The grid column BillNos holds the table's BillNo, while the grid column
                    ' BillNo holds RecIssNo, as aliased in RadioModify_Click's query.
                    SqlCmd.Parameters.AddWithValue("@BillNos", Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""))
                    SqlCmd.Parameters.AddWithValue("@YearControl", Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""))

                    ' Flags the entry's own Melting rows. They must match bill, RefNo, RecIssNo,
                    ' year, RDate formatted dd/MMM/yyyy, branch and EntryPoint MELTING. DeTime is
                    ' built from unpadded parts, so 9 h 5 min 7 s is stored as 9:5:7.
                    SqlCmd.CommandText = "update Melting set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(MainForm.lblUserCode.Text) & _
                                         " where BillNo=@BillNos and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & _
                                         " and YearControl=@YearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' " & _
                                         " and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='MELTING'"
                    SqlCmd.ExecuteNonQuery()

                    ' Flags the Melting rows that point at the same entry through their Sett
                    ' columns. Unlike the first update, this one has no EntryPoint filter.
                    SqlCmd.CommandText = "update Melting set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(MainForm.lblUserCode.Text) & _
                                         " where SettBillNo=@BillNos and SettRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and SettRecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & _
                                         " and SettYearControl=@YearControl and SettDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' " & _
                                         "  and SettBranch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
                    SqlCmd.ExecuteNonQuery()

                    ' Applies the same flag to the DPurchase rows, keyed exactly like the first
                    ' Melting update.
                    SqlCmd.CommandText = "update DPurchase set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(MainForm.lblUserCode.Text) & _
                                         " where BillNo=@BillNos and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & _
                                         " and YearControl=@YearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' " & _
                                         " and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='MELTING'"
                    SqlCmd.ExecuteNonQuery()
ErrorHand:
                    ' A non-empty Err.Description means a step above failed. The handler rolls
                    ' back if the transaction began, closes the connection, shows the message and
                    ' stops without committing.
                    If Trim(Err.Description) <> "" Then
                        If i = 1 Then SqlTran.Rollback()
                        If Not SqlCon Is Nothing Then SqlCon.Close()
                        MsgBox(Err.Description)

                        Exit Sub
                    End If
                    ' Reached only when every step succeeded. After the commit, the RadioNew
                    ' handler runs with SKClick as its event argument.
                    SqlTran.Commit()
                    SqlCon.Close()
                    MsgBox("Delete Success")
                    RadioNew.Focus()
                    RadioNew_Click(RadioNew, SKClick)
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills MsfShow with the entries that can be deleted: Melting rows not flagged de='Y', with
    ''' EntryPoint MELTING, RecIss 'I', and Flag and BType 'MT'.
    ''' </summary>
    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        Dim MeltedShow As C1FlexGrid
        MeltedShow = MsfShow
        ' ViewShowTF stays False while the grid is rebound and turns True once it is filled.
        ViewShowTF = False
        MeltedShow.Visible = True
        Dim conection As New SqlConnection()
        conection.ConnectionString = TranStr
        conection.Open()
        Dim selectCommand As String
        selectCommand = ""
        ' Grouping by metal together with the bill keys gives one row per metal of an entry, with
        ' Weight as the sum. For example, rows of 4.5 and 3.0 for one metal of a bill show as a
        ' single row of 7.5. The newest RDate comes first, then the highest RecIssNo.
        selectCommand = "Select RecIssNo BillNo,convert(varchar,RDate,103) Dates,BillNo BillNos,RDate,YearControl,Branch,RefNo,Metal,sum (Weight) Weight From Melting D "
        selectCommand &= " where isnull(de,'')<>'Y' and  Entrypoint='MELTING' and RecIss='I' and Flag='MT' and BType='MT' "
        selectCommand &= " Group By Metal,RecIssNo,BillNo,RDate,YearControl,Branch,RefNo order by RDate Desc, RecIssNo Desc"
        Dim SkDataAdapter As New SqlDataAdapter(selectCommand, conection)
        Dim SkDataSet As New DataSet()
        ' The table name carries Node_ID, and the binding below uses the same name.
        SkDataAdapter.Fill(SkDataSet, "SKMeltS" & Node_ID)
        conection.Close()
        MeltedShow.DataSource = Nothing
        MeltedShow.DataSource = SkDataSet.Tables("SKMeltS" & Node_ID)
        MeltedShow.Cols(0).Width = 100
        CType(MeltedShow.Cols(0), C1.Win.C1FlexGrid.Column).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        MeltedShow.Cols(1).Width = 100
        ' Hidden columns still hold values that Button3_Click reads by name from the current row,
        ' so the query must keep returning them.
        CType(MeltedShow.Cols(2), C1.Win.C1FlexGrid.Column).Visible = False
        CType(MeltedShow.Cols(3), C1.Win.C1FlexGrid.Column).Visible = False
        CType(MeltedShow.Cols(4), C1.Win.C1FlexGrid.Column).Visible = False
        CType(MeltedShow.Cols(5), C1.Win.C1FlexGrid.Column).Visible = False


        CType(MeltedShow.Cols(6), C1.Win.C1FlexGrid.Column).Visible = False
        MeltedShow.Refresh()
        ViewShowTF = True
        MeltedShow.Focus()
        ' Only the local reference is cleared; MsfShow keeps its data.
        MeltedShow = Nothing
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Shows the current time in the system's long time format on each tick.
        TxtEstTime.Text = DateTime.Now.ToLongTimeString()
    End Sub

    Private Sub MsfBarCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfBarCode.Click
    End Sub

    Private Sub MsfShow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfShow.KeyPress
        ' Marking every keypress handled keeps typed characters from reaching the grid, so the
        ' listed entries can't be edited from the keyboard.
        e.Handled = True
    End Sub

    Private Sub TxtWastage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWastage.KeyDown
        ' Enter moves from wastage to loss. Calc runs when either field is left, so the figures
        ' refresh as focus moves.
        If e.KeyCode = Keys.Enter Then
            TxtLoss.Focus()
        End If
    End Sub
    Private Sub TxtWastage_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWastage.Leave
        Calc()
    End Sub

    Private Sub TxtLoss_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLoss.Leave
        Calc()
    End Sub

    Private Sub TxtOldWeight_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOldWeight.KeyDown
        ' Moving focus to cmdSave also fires this box's Leave handler, so Calc runs twice on
        ' Enter.
        If e.KeyCode = Keys.Enter Then
            Calc()
            cmdSave.Focus()
        End If
    End Sub

    Private Sub TxtOldWeight_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtOldWeight.Layout

    End Sub

    Private Sub TxtOldWeight_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOldWeight.Leave
        Calc()
    End Sub

    Private Sub TxtLoss_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLoss.TextChanged
    End Sub

    Private Sub TxtWastage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWastage.TextChanged
    End Sub

    Private Sub TxtOldItem_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOldItem.KeyDown
        ' Enter moves from the old item to the old weight field, which in turn passes focus to
        ' cmdSave.
        If e.KeyCode = Keys.Enter Then
            TxtOldWeight.Focus()
        End If
    End Sub

    Private Sub TxtOldItem_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOldItem.TextChanged
    End Sub

    Private Sub TxtMelted_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMelted.KeyDown
        ' Both key events are marked handled so that typing doesn't reach TxtMelted.
        e.Handled = True
    End Sub

    Private Sub TxtMelted_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMelted.KeyPress
        e.Handled = True
    End Sub

    Private Sub MsfTransfer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTransfer.KeyDown

    End Sub

    Private Sub MsfTransfer_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfTransfer.MouseDoubleClick

    End Sub

    Private Sub MsfTransfer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTransfer.Click

    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    Private Sub MsfWastage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfWastage.Click

    End Sub
End Class
