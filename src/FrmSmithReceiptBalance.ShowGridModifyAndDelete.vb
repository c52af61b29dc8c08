' Lists smith receipt balance entries that are not deleted in the grid MsfShow, lets the user jump
' to a row by bill number, date or customer, and deletes the selected entry. RadioModify_Click
' fills the grid from DPurchase and keeps hidden key columns (BillNos, RDate, YearControl, Branch,
' RefNo, CusCode). Button3_Click reads those key columns from the selected row to build its delete
' conditions. Deletion marks matching rows in DPurchase, SusTrans and the Lot table on HOServer
' with de='Y' and deletion details, all inside one transaction on TranCon.
Imports System.Data.SqlClient

Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escape and Enter hide the grid, D prints, and Ctrl+F searches according to the current
    ''' column.
    ''' </summary>
    Private Sub MsfShow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfShow.KeyDown
        If e.KeyCode = Keys.Escape Then MsfShow.Visible = False : Exit Sub
        ' Setting Handled stops the Enter key from being processed further once the grid is
        ' hidden.
        If e.KeyCode = Keys.Enter Then e.Handled = True : MsfShow.Visible = False : Exit Sub
        If e.KeyCode = Keys.D Then cmdPrint_Click(CmdPrint, SKClick) : Exit Sub
        If (e.KeyCode = Keys.F) And (e.Modifiers = Keys.Control) Then
            Dim A As Integer
            With MsfShow
                Dim B As Integer
                A = 0
                ' CALL SELECTED BILLNO
                If .Col = 0 Then
                    ' Val turns non-numeric or cancelled input into 0, which the next check
                    ' rejects; Val("abc") gives 0, so a message is shown.
                    B = Val(InputBox("ENTER THE BILL NO"))
                    If Val(B) <= 0 Then MsgBox("Invalid BillNo") : Exit Sub
                    ' Scans from row 1 because row 0 is the header. The first match wins, so with
                    ' duplicate numbers the newest entry is selected, since rows are sorted by
                    ' RDate descending. If no row matches, nothing happens.
                    For A = 1 To .Rows.Count - 1
                        If Val(.Item(A, 0) & "") = Val(B) Then
                            .Row = A : .Col = 0
                            .Focus()
                            Exit Sub
                        End If
                    Next A
                ElseIf .Col = 1 Then
                    ' CALL SELECTED BILL DATE
                    MsgReturn = "" : MsgMessage = "ENTER THE BILL DATE" : MsgTitle = "J.Doe"
                    ' Column 1 holds the date as dd/mm/yyyy text, from convert style 103 in the
                    ' grid query.
                    SKDateMachineNew(.Item(.Row, 1))
                    FrmMsgBox.DtpFrDate.Value = Format(chkdate, "dd/MMM/yyyy")
                    ' The dialog is shown in mode "4" and hands the chosen date back through
                    ' MsgReturn; an empty MsgReturn means no date was picked.
                    MsgShow = "4"
                    FrmMsgBox.ShowDialog()
                    If Trim(MsgReturn) = "" Then MsgBox("Invalid Date") : Exit Sub
                    Dim D As Date = Trim(MsgReturn)
                    ' The date search scans every data row from row 1.
                    For A = 1 To .Rows.Count - 1
                        ' Compares the hidden RDate column, not the text column, formatted as
                        ' dd/MMM/yyyy on both sides so any time part is ignored.
                        If Format(.Item(A, "RDate"), "dd/MMM/yyyy") = Format(D, "dd/MMM/yyyy") Then
                            .Row = A : .Col = 1
                            .Focus()
                            Exit Sub
                        End If
                    Next
                ElseIf .Col = 2 Then
                    ' For the customer column, the find panel opens with customers that have an
                    ' undeleted AcHeadMaster account whose metals field is not empty.
                    PanelFind.Visible = True
                    CboFind = FillComboBox1(CboFind, "Select CusName Name,CusCode Code From Customer  where isnull(de,'')<>'Y' and  CusCode in(select CusCode from " & TRANDB & ".Dbo.AcHeadMaster Where isnull(de,'')<>'Y' and isnull(metals,'')<>'') AND ISNULL(DE,'')<>'Y' Order By Name", MainCon, "", 1)
                    CboFind.Focus()
                End If
            End With
        End If
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged
    End Sub


    Private Sub RadioShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged
    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged
    End Sub

    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        With MsfShow
            ' ViewShowTF stays False while the grid is rebound and is set True only after the
            ' columns are configured.
            ViewShowTF = False
            MsfShow.Visible = True
            Dim ConnStr As New SqlConnection
            ConnStr.ConnectionString = TranStr : ConnStr.Open()
            Dim StrQuery As String = ""
            Dim DaShow As SqlDataAdapter
            Dim DsShow As DataSet
            ' Column order matters. Indexes 0 to 2 stay visible and 3 to 8 are hidden below, while
            ' MetalName at index 9 stays visible. The alias BillNo holds RecIssNo and BillNos
            ' holds the real BillNo; Button3_Click relies on both names.
            StrQuery = "Select RecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode) Smith,BillNo BillNos,RDate,YearControl,Branch,RefNo,CusCode,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=isnull(D.Metal,'')) MetalName From DPurchase D "
            StrQuery = StrQuery & " where isnull(de,'')<>'Y' and  Entrypoint='SMITH RECEIPT BALANCE' and RecIss='R' and Flag='D' "
            ' Grouping folds the lines of one entry into a single grid row, and entries are listed
            ' newest first.
            StrQuery = StrQuery & " Group By Metal,RecIssNo,BillNo,RDate,YearControl,Branch,RefNo,CusCode order by RDate Desc, RecIssNo Desc"
            DaShow = New SqlDataAdapter(StrQuery, ConnStr)
            DsShow = New DataSet
            DaShow.Fill(DsShow, "SKSMRecS" & Node_ID)
            ' The connection can be disposed here because the filled DataSet stays usable without
            ' it.
            ConnStr.Dispose()
            .DataSource = Nothing
            .DataSource = DsShow.Tables("SKSMRecS" & Node_ID)
            .Cols(0).Width = 100
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).Width = 80
            .Cols(2).Width = 325
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Refresh()
            ViewShowTF = True
            ' The current row is reassigned only when it is still within the new row count.
            If .Rows.Count > .Row Then .Row = .Row
            .Focus()
        End With
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Deletion is allowed only in modify mode; any other state leaves without changes.
        If RadioShow.Checked Or RadioNew.Checked Then MsgBox("Not Allow Delete") : Exit Sub
        If RadioModify.Checked Then
            ' Looks for Lot rows with the same keys and CPiece above zero; if any exist, the
            ' delete is refused.
            Dim readdl As SqlDataReader = SKDATA("Select * from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and isnull(CPiece,0)>0 ", TranCon)
            If readdl.Read Then MsgBox("Already Tag Generate So Not Allow Delete") : Exit Sub
            If MsgBox("Do You Want Delete", MsgBoxStyle.YesNo, "J.Doe") = vbNo Then
                MsgBox("No Record Delete", vbInformation + vbMsgBoxSetForeground, "J.Doe") : Exit Sub
            End If
        Else
            Exit Sub
        End If
        On Error GoTo ErrHand
        Dim iTrans As Integer = 0
        ' The shared reader and commands are closed first so the connections can be reopened
        ' cleanly.
        If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSqlT = New SqlCommand("select * from SusTrans where 1=2", TranCon)
        If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
        MainForm.StrSqlT.Connection.Open()
        MainForm.StrSqlT.ExecuteNonQuery()
        ' XACT_ABORT ON makes SQL Server roll back the whole transaction on a runtime error. It is
        ' switched off again after the commit or the rollback.
        MainForm.RSS = SKDATA("SET XACT_ABORT ON", TranCon)
        If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
        TRANS = TranCon.BeginTransaction
        iTrans = 1
        MainForm.StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read Then
        End If
        If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
        MainForm.StrSqlT = New SqlCommand("select * from SusTrans where 1=2", TranCon)
        MainForm.StrSqlT.Transaction = TRANS

        If RadioModify.Checked = True Then
            ' Each column is set to its own value, so no data changes.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set SuspRecNo=SuspRecNo,RefNo=RefNo" : MainForm.StrSqlT.ExecuteNonQuery()
            ' These two parameters stay on the command and are used by all three updates that
            ' follow.
            MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""))
            MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""))
            ' Matches on the same keys as the Lot check: BillNos, RefNo, RecIssNo, YearControl,
            ' date and Branch. DeTime has no zero padding, so 9:05:03 is written as 9:5:3.
            MainForm.StrSqlT.CommandText = "Update DPurchase set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo=@BillNo and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' " : MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update SusTrans set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo=@BillNo and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' " : MainForm.StrSqlT.ExecuteNonQuery()
            ' In Lot the date column is IDate, matched against the grid's RDate value.
            MainForm.StrSqlT.CommandText = "Update [" & HOServer & "]." & STOCKDB & ".Dbo.Lot set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo=@BillNo and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@YearControl and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' " : MainForm.StrSqlT.ExecuteNonQuery()
        End If
        TRANS.Commit()
        MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)
        MsgBox("Delete Succss")
        RadioNew.Focus()
        ' After a successful delete the form returns to new mode.
        RadioNew_Click(RadioNew, e)
        Exit Sub
ErrHand:
        ' Rollback runs only when iTrans is 1, meaning the transaction had begun; earlier errors
        ' just show their message.
        If iTrans > 0 Then TRANS.Rollback() : MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)
        MsgBox(Err.Description)
    End Sub

End Class
