' Lists separating entries and soft-deletes the one the user picks, with helper handlers that keep
' some controls read-only and show a clock. RadioModify_Click loads one grid row per separating
' entry into MsfShow. Button3_Click then reads the selected row's keys and, in a single
' transaction, marks the matching MeltingTrans, Melting and DPurchase rows deleted. It also clears
' the MelNo links that Sales and OthIssue rows hold to that entry. When the form is not running as
' HeadOffice, the same unlinking is applied to the head-office copies on HOServer.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSeperating
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks every key as handled; together with the KeyPress handler below, typed characters are
    ''' discarded, so this box's value comes from code such as Button3_Click.
    ''' </summary>
    Private Sub TxtRecIssNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRecIssNo.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtRecIssNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRecIssNo.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtRecIssNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRecIssNo.TextChanged
    End Sub

    ''' <summary>
    ''' Deletes the entry in the current MsfShow row, but only in Modify mode and only after the
    ''' user answers Yes.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim i As Integer, J As Integer

        If RadioModify.Checked = True Then
            J = 0
            ' A blank or non-numeric user code gives Val 0, which is rejected; the same code is
            ' stamped as DeStaff below.
            If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0 Then MsgBox("Invalid User Please Login In Estimate Menu") : Exit Sub
            EntMode = 1
            ' 36 is a Yes/No box with a question icon, and 6 is the Yes result; any other answer
            ' ends the handler without changes.
            SkCon = MsgBox("Do You Want Delete Record", 36, "A.RAJAN")
            If SkCon = 6 Then

                If EntMode = 1 Then
                    ' Any runtime error from here on jumps to DelErr. The label is also reached by
                    ' falling through after the last update, with Err.Description empty, and that
                    ' path commits.
                    On Error GoTo DelErr
                    Dim DR As SqlDataReader
                    Dim SyncSta As Double
                    DR = SKDATA("Select * from BControl", TranCon)
                    TxtRecIssNo.Text = 0
                    SyncSta = 1
                    If DR.Read = True Then
                        If DR!AssemblyNo IsNot DBNull.Value Then TxtRecIssNo.Text = Val(DR!AssemblyNo)
                    End If
                    If DR.IsClosed = False Then DR.Close()
                    Dim SqlDr As SqlDataReader
                    Dim SqlCmd As SqlCommand
                    Dim SqlCon As SqlConnection
                    Dim SqlTran As SqlTransaction
                    Dim YearControl As String = ""
                    ' A dedicated connection is opened so the transaction and every command below
                    ' share it.
                    SqlCon = New SqlConnection(conset.TranStr)
                    SqlCon.Open()
                    SqlCmd = New SqlCommand("select * from Bcontrol", SqlCon)
                    SqlDr = SqlCmd.ExecuteReader
                    If SqlDr.Read = True Then
                        If SqlDr!SeperateNo IsNot DBNull.Value Then TxtRecIssNo.Text = Val(SqlDr!SeperateNo)
                        If SqlDr!RefNo IsNot DBNull.Value Then SyncSta = Val(SqlDr!RefNo)
                        YearControl = IIf(SqlDr!YearControl & "" = "", "", SqlDr!YearControl)
                    End If
                    i = 0
                    ' Both readers are closed before BeginTransaction because a connection with an
                    ' open reader cannot run further commands on it.
                    If SqlDr.IsClosed = False Then SqlDr.Close()
                    If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                    SqlTran = SqlCon.BeginTransaction
                    ' i becomes 1 only once the transaction exists, so DelErr rolls back only a
                    ' transaction that was actually started.
                    i = 1
                    SqlCmd.Transaction = SqlTran
                    ' These parameters are added once and reused by every CommandText below; their
                    ' values come from the selected row's hidden BillNos and YearControl columns.
                    SqlCmd.Parameters.AddWithValue("@BillNos", Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""))
                    SqlCmd.Parameters.AddWithValue("@YearControl", Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""))
                    ' Assigning BControl's columns to themselves writes the row inside the
                    ' transaction, so it stays locked until commit or rollback.
                    SqlCmd.CommandText = "update Bcontrol Set SeperateNo=SeperateNo,RefNo=RefNo"
                    SqlCmd.ExecuteNonQuery()
                    SqlCmd.CommandText = "update MeltingTrans set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "'," & _
                    "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & _
                    " where BillNo=@BillNos and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & _
                    " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' " & _
                    " and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='SEPERATING'"
                    SqlCmd.ExecuteNonQuery()
                    ' Applies the same soft delete and the same key filter to Melting, the table
                    ' the grid was loaded from.
                    SqlCmd.CommandText = "update Melting set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "'," & _
                    "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & _
                    " where BillNo=@BillNos and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & _
                    " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' " & _
                    " and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='SEPERATING'"
                    SqlCmd.ExecuteNonQuery()
                    ' Applies the same soft delete to DPurchase rows created by this separating
                    ' entry.
                    SqlCmd.CommandText = "update DPurchase set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "'," & _
                    "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & _
                    " where BillNo=@BillNos and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & _
                    " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' " & _
                    " and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='SEPERATING'"
                    SqlCmd.ExecuteNonQuery()
                    ' Frees non-SR receipt Sales rows that were tied to this entry by MelNo and
                    ' MelRefNo, so they can be linked again.
                    SqlCmd.CommandText = "UpDate Sales Set MelNo='',MelRefNo=0 where MelNo=@BillNos AND MelRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and isnull(billtype,'') not in ('SR') and RecIss='R'"
                    SqlCmd.ExecuteNonQuery()

                    ' The head-office column is "Br" plus the number after the backtick in
                    ' CboBranchS. For example, "MAIN`3" gives Br3; text without a backtick makes
                    ' Val read the whole text, which gives Br0 for "MAIN".
                    SqlCmd.CommandText = "UpDate [" & HOServer & "]." & HeadTranDB & ".Dbo.Sales Set Br" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & "='',MelNo='',MelRefNo=0 where MelNo=@BillNos AND MelRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and isnull(billtype,'') not in ('SR') and RecIss='R'"
                    If HeadOffice = False Then SqlCmd.ExecuteNonQuery()

                    ' SR bills are unlinked in a separate statement from the non-SR bills above.
                    SqlCmd.CommandText = "UpDate Sales Set MelNo='',MelRefNo=0 where MelNo=@BillNos AND MelRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and isnull(billtype,'') in ('SR') and RecIss='R'"
                    SqlCmd.ExecuteNonQuery()

                    SqlCmd.CommandText = "UpDate [" & HOServer & "]." & HeadTranDB & ".Dbo.Sales Set Br" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & "='',MelNo='',MelRefNo=0 where MelNo=@BillNos AND MelRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and isnull(billtype,'') in ('SR') and RecIss='R'"
                    If HeadOffice = False Then SqlCmd.ExecuteNonQuery()

                    ' Frees OthIssue rows of bill type OI with RecIss 'I' that point to this
                    ' entry.
                    SqlCmd.CommandText = "UpDate OthIssue Set MelNo='',MelRefNo=0 where MelNo=@BillNos AND MelRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and isnull(billtype,'') in ('OI') and RecIss='I'"
                    SqlCmd.ExecuteNonQuery()
                    SqlCmd.CommandText = "UpDate [" & HOServer & "]." & HeadTranDB & ".Dbo.OthIssue Set Br" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & "='',MelNo='',MelRefNo=0 where MelNo=@BillNos AND MelRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and isnull(billtype,'') in ('OI') and RecIss='I'"
                    If HeadOffice = False Then SqlCmd.ExecuteNonQuery()
DelErr:
                    ' An empty Err.Description means every statement ran, so the else branch
                    ' commits.
                    If Trim(Err.Description) <> "" Then
                        If i = 1 Then SqlTran.Rollback()
                        If SqlCon IsNot Nothing Then SqlCon.Close()
                        MsgBox(Err.Description)
                        Exit Sub
                    Else
                        SqlTran.Commit()
                        SqlCon.Close()
                        MsgBox("Delete Success")
                        FormLoaded = False
                        RadioNew.Focus()
                        FormLoaded = True
                        ' RadioNew_Click is called directly with SKClick to put the form back into
                        ' new-entry mode after a successful delete.
                        RadioNew_Click(RadioNew, SKClick)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills MsfShow with the separating entries that can still be deleted; Button3_Click acts on
    ''' whichever row is selected.
    ''' </summary>
    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        StrDates = ""
        Dim SQLCon As SqlConnection, Adapter As SqlDataAdapter, Ds As DataSet
        Dim SqlCmd As String
        With MsfShow : ViewShowTF = False : .Visible = True
            SQLCon = New SqlConnection
            SQLCon.ConnectionString = TranStr : SQLCon.Open() : SqlCmd = ""
            ' Grouping collapses the many item rows of one entry into one grid row. Style 103
            ' formats Dates as dd/mm/yyyy for display, while the raw RDate is kept for the delete
            ' filter.
            SqlCmd = "Select RecIssNo BillNo,convert(varchar,RDate,103) Dates,BillNo BillNos,RDate,YearControl,Branch,RefNo,Metal,IssBranch From Melting D "
            SqlCmd = SqlCmd & " where isnull(de,'')<>'Y' and  Entrypoint='SEPERATING' and Flag='MELT' "
            SqlCmd = SqlCmd & " Group By Metal,RecIssNo,BillNo,RDate,YearControl,Branch,RefNo,IssBranch order by RDate Desc, RecIssNo Desc"
            Adapter = New SqlDataAdapter(SqlCmd, SQLCon) : Ds = New DataSet
            ' The table name is suffixed with Node_ID. Columns 2 to 6 are hidden by index but keep
            ' the keys that Button3_Click reads by column name.
            Adapter.Fill(Ds, "SKMeltS" & Node_ID) : .DataSource = Nothing : .DataSource = Ds.Tables("SKMeltS" & Node_ID) : .Cols(0).Width = 100 : .Cols(0).TextAlign = TextAlignEnum.LeftCenter : .Cols(1).Width = 100 : .Cols(2).Visible = False : .Cols(3).Visible = False : .Cols(4).Visible = False : .Cols(5).Visible = False : .Cols(6).Visible = False : .Refresh() : ViewShowTF = True : .Focus()
        End With
        SQLCon.Close()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Refreshes the displayed clock on every timer tick.
        TxtEstTime.Text = Date.Now.ToLongTimeString
    End Sub

    Private Sub MsfSeperate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSeperate.Click
    End Sub

    Private Sub MsfShow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfShow.KeyPress
        ' Swallows typed characters so the grid is used only for row selection.
        e.Handled = True
    End Sub

    Private Sub MsfSaProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSaProduct.Click
    End Sub

    Private Sub CboBranchS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchS.KeyDown
        ' Key code 13 (Enter) moves focus to CboMetal, and key code 112 (F1) reloads the active
        ' branches ordered by code.
        If e.KeyCode = 13 Then
            CboMetal.Focus()
        ElseIf e.KeyCode = 112 Then
            ' FillComboBox returns the combo, which is assigned back to CboBranchS.
            CboBranchS = FillComboBox(CboBranchS, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' Order by Code", MainCon, "")
        End If
    End Sub

End Class
