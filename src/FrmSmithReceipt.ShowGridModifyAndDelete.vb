' Handles keyboard navigation and search in the receipt list grid, gates modify mode on edit
' rights, and soft-deletes the selected receipt. In the list grid MsfShow, Enter returns focus to
' the entry grid Msf, and Ctrl+F runs a search chosen by the focused column. Deletion reads the
' bill's identity fields from the selected MsfShow row. It marks the matching DPurchase, SusTrans
' and remote Lot rows as deleted inside one transaction on TranCon, then resets the form through
' RadioNew_Click. Delete runs only in modify mode, after a permission check, a check that no tags
' exist, and a confirmation.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub MsfShow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfShow.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfShow.Visible = False
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            MsfShow.Visible = False
            Msf.Row = Msf.Row
            Msf.Col = 1
            Msf.Focus()
            Exit Sub
        End If
        ' Modifiers must equal Control exactly, so Ctrl+Shift+F starts no search.
        If e.KeyCode = Keys.F And e.Modifiers = Keys.Control Then
            Dim M As Integer = 0
            With MsfShow
                If .Col = 0 Then
                    Dim BNO As Integer = Val(InputBox("ENTER THE BILL NO", , ""))
                    ' Val turns non-numeric input into 0, so blank or text entries are rejected
                    ' here, while input such as 12A becomes 12.
                    If Val(BNO) <= 0 Then
                        MsgBox("Invalid BillNo")
                        Exit Sub
                    End If
                    ' Scans from row 1, skipping header row 0, and stops at the first row whose
                    ' column 0 equals the number; if none matches, the selection stays where it
                    ' was.
                    For M = 1 To .Rows.Count - 1
                        If Val(.Item(M, 0) & "") = Val(BNO) Then
                            .Row = M : .Col = 0 : .Focus()
                            Exit Sub
                        End If
                    Next
                ElseIf .Col = 1 Then
                    ' MsgReturn is blanked before the dialog opens so that an empty reply can be
                    ' caught below.
                    MsgReturn = ""
                    MsgMessage = "ENTER THE BILL DATE"
                    MsgTitle = "R.Mehta"
                    ' The dialog's date picker is seeded from chkdate after the current row's date
                    ' is passed to SKDateMachineNew.
                    SKDateMachineNew(MsfShow.Item(MsfShow.Row, 1))
                    FrmMsgBox.DtpFrDate.Value = Format(chkdate, "dd/MMM/yyyy")
                    MsgShow = "4"
                    FrmMsgBox.ShowDialog()
                    If Trim(MsgReturn) = "" Then
                        MsgBox("Invalid Date")
                        Exit Sub
                    End If
                    Dim BDate As Date = Trim(MsgReturn)
                    ' Searches only from the current row downward, so a match above it is not
                    ' found. Dates are compared as day, month and year text, so any time part is
                    ' ignored.
                    For M = .Row To .Rows.Count - 1
                        If Format(MsfShow.Item(M, "RDate"), "dd/MMM/yyyy") = Format(BDate, "dd/MMM/yyyy") Then
                            .Row = M : .Col = 1 : .Focus()
                            Exit Sub
                        End If
                    Next
                ElseIf .Col = 2 Then
                    PanelFind.Visible = True
                    ' Lists non-deleted customers whose code appears in the transaction database's
                    ' AcHeadMaster with a non-empty metals value, ordered by name, for the find
                    ' panel.
                    CboFind = FillComboBox1(CboFind, "Select CusName Name,CusCode Code From Customer  where isnull(de,'')<>'Y' and  CusCode in(select CusCode from " & TRANDB & ".Dbo.AcHeadMaster Where isnull(de,'')<>'Y' and isnull(metals,'')<>'') AND ISNULL(DE,'')<>'Y' Order By Name", MainCon, "", 1)
                    CboFind.Focus()
                End If
            End With
        End If
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        ' Modify mode requires EditCnt above zero; otherwise the list is not loaded.
        If EditCnt <= 0 Then
            MsgBox("You Are Not Authorised for Edit")
            Exit Sub
        Else
            Call FillView(0)
        End If
    End Sub

    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged

    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim RsTemp As SqlClient.SqlDataReader
        ' Deletion requires a positive DeleteCnt and modify mode; in show or new mode it is
        ' refused.
        If DeleteCnt <= 0 Then
            MsgBox("You Are Not Authorised for Delete")
            Exit Sub
        End If
        If RadioShow.Checked = True Or RadioNew.Checked = True Then
            MsgBox("Not Allow Delete")
            Exit Sub
        End If
        If RadioModify.Checked = True Then
            ' Looks in the head-office server's Lot table for a live row of this bill with CPiece
            ' above zero. Such a row means tags were generated, so delete is blocked. The bill is
            ' matched on BillNos as BillNo, grid BillNo as RecIssNo, RefNo, YearControl, the
            ' receipt date as IDate, and Branch.
            RsTemp = SKDATA("Select * from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and isnull(CPiece,0)>0 ", TranCon)
            If RsTemp.Read Then
                MsgBox("Already Tag Generate So Not Allow Delete")
                Exit Sub
            End If
            If MsgBox("Do You Want Delete", MsgBoxStyle.YesNo, "R.Mehta") = MsgBoxResult.No Then
                MsgBox("No Record Delete", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Mehta")
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        On Error GoTo ErrHand
        Dim K As Integer = 0
        ' Frees the shared MainForm reader and connection, then reopens TranCon through a query
        ' that returns no rows, so the connection is open before the transaction starts.
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from SusTrans where 1=2", TranCon)
        If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
        MainForm.StrSqlT.Connection.Open()
        MainForm.StrSqlT.ExecuteNonQuery()
        ' With XACT_ABORT on, a runtime error in any statement makes SQL Server roll back the
        ' whole transaction, including the remote Lot update.
        MainForm.RSS = SKDATA("SET XACT_ABORT ON", TranCon)
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

        TRANS = TranCon.BeginTransaction
        ' K set to 1 tells the error handler that a transaction is pending.
        K = 1
        MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader()
        If MainForm.RSS.Read Then
        End If
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from SusTrans where 1=2", TranCon)
        MainForm.StrSqlT.Transaction = TRANS
        If RadioModify.Checked = True Then

            ' Assigns each column to itself, so no Bcontrol value changes.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set SuspIssNo=SuspIssNo,RefNo=RefNo"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Soft delete: rows get de='Y' plus the deleting date, time and staff code instead of
            ' being removed. DeTime is not zero padded, so 9:05:03 is stored as 9:5:3. The
            ' isnull(de,'')<>'Y' filter leaves already-deleted rows alone, so a repeat run updates
            ' nothing. Single quotes in text values are doubled to keep each literal intact.
            MainForm.StrSqlT.CommandText = "Update DPurchase set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update SusTrans set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Lot rows match the receipt date on IDate rather than RDate.
            MainForm.StrSqlT.CommandText = "Update [" & HOServer & "]." & STOCKDB & ".Dbo.Lot set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()
        End If
        TRANS.Commit()
        ' After the commit K returns to 0, so a later error is only reported and nothing is rolled
        ' back.
        K = 0
        MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)

        MsgBox("Delete Succss")
        RadioNew.Focus()
        ' Resets the form to new-entry mode by running the New option's click handler.
        Call RadioNew_Click(RadioNew, e)
        Exit Sub
ErrHand:
        ' When K is 0, no transaction is pending, so only the error message is shown.
        If K > 0 Then
            ' Undoes all updates of the pending transaction and turns XACT_ABORT off again on the
            ' shared connection.
            TRANS.Rollback()
            MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)
        End If
        MsgBox(Err.Description)
    End Sub
End Class
