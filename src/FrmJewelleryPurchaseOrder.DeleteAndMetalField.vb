' Handles deleting a saved jewellery purchase and picking a metal on the purchase form. Delete
' works only in Modify mode, on the row selected in MsfShow. It refuses if live Lot rows with
' pieces already exist for that bill, then asks for confirmation. Inside one transaction on
' TranCon it soft-deletes the matching rows in DPurchase, Outstanding, SusTrans and the
' head-office Lot table, then resets the form to new entry. Choosing a metal stores its code in
' Metals and refills the party list for that metal and the current category.
Partial Public Class FrmJewelleryPurchaseOrder
    Inherits System.Windows.Forms.Form

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Show and New modes have no saved bill to delete; only Modify goes on, and any other
        ' state exits below.
        If RadioShow.Checked Or RadioNew.Checked Then MsgBox("Not Allow Delete") : Exit Sub
        If RadioModify.Checked = True Then
            Dim Chk As SqlClient.SqlDataReader
            ' Keys come from the selected grid row: the BillNos column matches BillNo, the BillNo
            ' column matches RecIssNo, and RDate matches Lot's IDate. Any non-deleted Lot row with
            ' CPiece above zero blocks the delete.
            Chk = SKDATA("Select * from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and isnull(CPiece,0)>0 ", TranCon)
            If Chk.Read = True Then
                MsgBox("Already Tag Generate So Not Allow Delete") : Exit Sub
            End If
            ' Answering No ends the click without touching any data.
            If MsgBox("Do You Want Delete", MsgBoxStyle.YesNo, "M.Rao") = MsgBoxResult.No Then
                MsgBox("No Record Delete", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "M.Rao") : Exit Sub
            End If
        Else
            Exit Sub
        End If

        ' From here any runtime error jumps to Err2, and Tranct tells the handler whether a
        ' transaction exists to roll back.
        On Error GoTo Err2
        Dim Tranct As Integer = 0

        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        ' A query that returns no rows (1=2) is run only so that TranCon is open before the
        ' transaction begins on it.
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from SusTrans where 1=2", TranCon)
        If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
        MainForm.StrSqlT.Connection.Open()
        MainForm.StrSqlT.ExecuteNonQuery()
        ' With XACT_ABORT ON, SQL Server aborts the whole transaction on a runtime error in any
        ' statement, so a failed linked-server Lot update undoes the local updates too.
        MainForm.RSS = SKDATA("SET XACT_ABORT ON", TranCon)
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        TRANS = TranCon.BeginTransaction
        ' Set right after BeginTransaction, so Err2 rolls back only when TRANS exists.
        Tranct = 1
        ' BControl is read on MainCon, but the row that is read is not used.
        MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read = True Then
        End If
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        ' Every update below runs on this command bound to TRANS, so all the soft-deletes commit
        ' or roll back together.
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from SusTrans where 1=2", TranCon)
        MainForm.StrSqlT.Transaction = TRANS

        If RadioModify.Checked = True Then
            ' Sets SuspRecNo and RefNo to their own values inside the transaction.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set SuspRecNo=SuspRecNo,RefNo=RefNo"
            MainForm.StrSqlT.ExecuteNonQuery()

            ' A soft delete sets de='Y' and stamps the date as dd/MMM/yyyy, the time unpadded
            ' (9:05:03 becomes 9:5:3) and the staff code from lblUserCode. The isnull(de,'')<>'Y'
            ' filter leaves rows that are already deleted unchanged.
            MainForm.StrSqlT.CommandText = "Update DPurchase set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Outstanding is matched without BillNo, by RefNo, RecIssNo, YearControl, RDate and
            ' Branch alone.
            MainForm.StrSqlT.CommandText = "Update Outstanding set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()

            MainForm.StrSqlT.CommandText = "Update SusTrans set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Lot lives on the HOServer linked server and is keyed by IDate rather than RDate, the
            ' same as the tag check above.
            MainForm.StrSqlT.CommandText = "Update [" & HOServer & "]." & STOCKDB & ".Dbo.Lot set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
            MainForm.StrSqlT.ExecuteNonQuery()
        Else : Exit Sub
        End If
        TRANS.Commit()
        Tranct = 0
        ' Turns XACT_ABORT back off on TranCon once the commit is done.
        MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)
        ' RadioNew_Click puts the form back into new-entry mode after a successful delete.
        MsgBox("Delete Succss") : RadioNew.Focus() : RadioNew_Click(RadioNew, e)
        Exit Sub
Err2:
        ' Errors raised before BeginTransaction only show the message, because there is nothing to
        ' roll back.
        If Tranct > 0 Then
            TRANS.Rollback()
            MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)
        End If
        MsgBox(Err.Description)

    End Sub
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RsTemp As SqlClient.SqlDataReader
            ' Enter resolves the typed metal name to its code; if no row matches, Metals keeps its
            ' previous value.
            RsTemp = SKDATA("Select Top 1 MetalCode from Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "'", MainCon)
            If RsTemp.Read Then
                Metals = UCase(Trim(RsTemp.Item("MetalCode") & ""))
            End If
            RsTemp.Close()
            ' Focus moves on to the category box, whether or not the lookup matched.
            CboCategory.Focus()
        End If
    End Sub
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        Dim RsTemp As SqlClient.SqlDataReader
        ' Same lookup as the Enter key, run whenever a list item is chosen.
        RsTemp = SKDATA("Select Top 1 MetalCode from Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "'", MainCon)

        If RsTemp.Read Then
            Metals = UCase(Trim(RsTemp.Item("MetalCode") & ""))
        End If
        RsTemp.Close()

        ' Lists non-deleted account heads joined to their customers. It adds the category filter
        ' only when CboCategory is not blank, and keeps parties whose Metals equals the code found
        ' by name in MAINDB's Metal table, sorted by customer name.
        CmbParty = conset.FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " and isnull(A.Metals,'')=(Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order By B.CusName", TranCon, "", 1)
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Each tick writes the current time to TxtEstTime.
        TxtEstTime.Text = Date.Now.ToLongTimeString
    End Sub
    Private Sub MsfShow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfShow.KeyPress
        ' Marking each key press as handled stops typing from going into the grid.
        e.Handled = True
    End Sub
End Class
