' Handles key presses on the savings-closing grid to act on the selected row. D writes that
' closing's print details to Print.txt. F3 changes the allowed weight and W changes the wastage
' percent. R undoes the closing and reopens the savings. F3, W and R first refuse rows whose
' OnRefNo is already set, either in the grid or in SavMaster. Each database change runs inside a
' transaction on a fresh TranStr connection and writes the same change to the live tables and to
' the copies in the BACKDB database. The grid is then refreshed through CmdView_Click.
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        ' Escape only hides the grid. No other key handling runs after it.
        If e.KeyCode = Keys.Escape Then DataGrid.Visible = False : Exit Sub
        Dim RsCur As SqlClient.SqlDataReader
        ' Holds the number the user typed for F3 (weight) or W (percent). Val turns non-numeric
        ' input, or a cancelled InputBox, into 0.
        Dim ADJT As Double
        If e.KeyCode = Keys.D Then
            If MsgBox("Do You Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                With DataGrid
                    ' Each label is padded to 12 characters so the colons line up. For example,
                    ' "RefNo" plus 7 spaces and "YearControl" plus 1 space both reach 12.
                    FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("CRefNo", .CurrentRow.Index).Value))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("CRecIssNo", .CurrentRow.Index).Value))
                    ' The bill type is always written as "I", not read from the grid.
                    PrintLine(1, "BillType" & Space(4) & ":" & "I")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("CYearControl", .CurrentRow.Index).Value))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("ClosedDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                    ' The file is closed before ClosePrint is called, so all lines are written
                    ' when ClosePrint runs.
                    FileClose(1)
                End With
                ClosePrint()
                DataGrid.Focus()
                Exit Sub
            End If
        End If
        ' F3 is accepted only for the two company codes in the next test. Every other company
        ' leaves here with no message.
        If e.KeyCode = Keys.F3 Then
            If UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRB1" Then
                Rem NOTHING
            Else
                Exit Sub
            End If
            ' The first check reads the grid's OnRefNo. Empty converts to 0 through the appended
            ' "" and Val, which lets the edit go ahead.
            If Val(Trim(DataGrid.Item("OnRefNo", DataGrid.CurrentRow.Index).Value & "")) <> 0 Then
                MsgBox("This Savings Already Called in Billing. Kindly Check") : Exit Sub
            End If
            ' The second check asks the database, so a row billed after the grid was loaded is
            ' still refused. Quotes in SavNo are doubled to keep the literal valid.
            RsCur = SKDATA("Select * from SavMaster where SavNo='" & Trim(DataGrid.Item("savNo", DataGrid.CurrentRow.Index).Value).Replace("'", "''") & "' and isnull(OnRefNo,0)<>0 ", TranCon)
            If RsCur.Read Then
                MsgBox("This Savings Already Called in Billing. Kindly Check") : Exit Sub
            End If
            ' These company codes are asked for a password. All others need the SK17 right
            ' of the signed-in user.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                ' FrmMsgBox is shown modally with masked input. PasswordChar is reset afterwards
                ' so later prompts through the same form show plain text. The typed value comes
                ' back in MsgReturn.
                MsgMessage = "Enter Password for Weight Change" : MsgTitle = "M.Arun" : FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = ""
                ' The comparison ignores case and surrounding spaces in the input. The expected
                ' password is read from the SAVCLOSEADJUSTPASSWORD parameter.
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SAVCLOSEADJUSTPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            Else
                If SKAccess("SK17", Val(MainForm.lblUserCode.Text)) = False Then MsgBox("You are not Authorised") : Exit Sub
            End If
            ' The prompt is pre-filled with the current CSallowWt in three decimals, for example
            ' 4.5 shown as 4.500.
            ADJT = Val(InputBox("Enter the Allow Weight", "M.Arun", Format(Val(Trim(DataGrid.Item("CSallowWt", DataGrid.CurrentRow.Index).Value) & ""), "0.000")))
            If UCase(Trim(compcode)) = "SRRB1" Then
            Else
                ' For every company except the one in the test above, the new weight may not
                ' exceed CTotWt. For example, 12.5 against 10 shows "Allow Weight[12.500] Not
                ' Exceed then Total Weight[10.000]" and changes nothing.
                If Val(ADJT) > Val(Trim(DataGrid.Item("CTotWt", DataGrid.CurrentRow.Index).Value) & "") Then MsgBox("Allow Weight[" & Format(Val(ADJT), "0.000") & "] Not Exceed then Total Weight[" & Format(Val(Trim(DataGrid.Item("CTotWt", DataGrid.CurrentRow.Index).Value) & ""), "0.000") & "]") : Exit Sub
            End If
            If MsgBox("Do You UpDate Allow Weight " & Format(Val(ADJT), "0.000") & " ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                With DataGrid
                    ' From here on, any runtime error jumps to ErrLoop. Those steps roll back and
                    ' close the connections.
                    On Error GoTo ErrLoop
                    Dim MainCon As SqlClient.SqlConnection
                    Dim TranCon As New SqlClient.SqlConnection
                    Dim TranCmd As SqlClient.SqlCommand
                    Dim MainCmd As SqlClient.SqlCommand
                    Dim RsTran As SqlClient.SqlDataReader
                    Dim RsMain As SqlClient.SqlDataReader
                    Dim MainConTran As SqlClient.SqlTransaction
                    Dim MainTran As SqlClient.SqlTransaction
                    ' cond records whether a transaction has begun, so the error handler calls
                    ' Rollback only when one exists.
                    cond = 0
                    MainCon = New SqlClient.SqlConnection(MainStr)
                    TranCon = New SqlClient.SqlConnection(TranStr)
                    MainCon.Open()
                    TranCon.Open()
                    ' These commands are created bound to their connections and later reused with
                    ' new CommandText. The query returns no rows. Its reader is closed at once
                    ' because SqlClient will not run another command on a connection while a
                    ' reader is open.
                    MainCmd = New SqlClient.SqlCommand("Select * from sysobjects where 1=2", MainCon)
                    RsMain = MainCmd.ExecuteReader
                    If RsMain.IsClosed = False Then
                        RsMain.Close()
                    End If
                    TranCmd = New SqlClient.SqlCommand("Select * from sysobjects where 1=2", TranCon)
                    RsTran = TranCmd.ExecuteReader
                    If RsTran.IsClosed = False Then
                        RsTran.Close()
                    End If
                    MainConTran = MainCon.BeginTransaction
                    ' All savmaster updates below go through this TranCon transaction. The two
                    ' statements either both take effect or both roll back.
                    MainTran = TranCon.BeginTransaction
                    cond = 1
                    MainCmd.Transaction = MainConTran
                    TranCmd.Transaction = MainTran
                    ' Transfered is cleared along with the new value on every change in this
                    ' handler.
                    TranCmd.CommandText = "update savmaster set Transfered='',CSallowWt=" & Val(ADJT) & " where savno='" & Trim(.Item("savNo", .CurrentRow.Index).Value).Replace("'", "''") & "'"
                    TranCmd.ExecuteNonQuery()
                    ' The BACKDB copy is reached with a three-part name on the same connection, so
                    ' the same transaction covers it.
                    TranCmd.CommandText = "update " & BACKDB & ".Dbo.savmaster set Transfered='',CSallowWt=" & Val(ADJT) & " where savno='" & Trim(.Item("savNo", .CurrentRow.Index).Value).Replace("'", "''") & "'"
                    TranCmd.ExecuteNonQuery()
                    MainTran.Commit()
                    MainCon.Close()
                    TranCon.Close()
                    MsgBox("UpDate Sucess")
                    ' Reloads the grid so the new value shows.
                    CmdView_Click(CmdView, SKClick)
                    Exit Sub
ErrLoop:
                    ' Only the TranCon transaction is rolled back. The error text is shown only
                    ' when Err has a description.
                    If cond = 1 Then MainTran.Rollback()
                    If Err.Description <> "" Then MsgBox(Err.Description)
                    If Not MainCon Is Nothing Then MainCon.Close()
                    TranCon.Close()
                End With
            End If
            Exit Sub
        End If
        ' W follows the F3 steps for CWasPer, but it has no company restriction and no upper-bound
        ' check on the value.
        If e.KeyCode = Keys.W Then
            If Val(Trim(DataGrid.Item("OnRefNo", DataGrid.CurrentRow.Index).Value & "")) <> 0 Then
                MsgBox("This Savings Already Called in Billing. Kindly Check") : Exit Sub
            End If
            RsCur = SKDATA("Select * from SavMaster where SavNo='" & Trim(DataGrid.Item("savNo", DataGrid.CurrentRow.Index).Value).Replace("'", "''") & "' and isnull(OnRefNo,0)<>0 ", TranCon)
            If RsCur.Read Then
                MsgBox("This Savings Already Called in Billing. Kindly Check") : Exit Sub
            End If
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                MsgMessage = "Enter Password for Wastage %" : MsgTitle = "M.Arun" : FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SAVCLOSEADJUSTPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            Else
                If SKAccess("SK17", Val(MainForm.lblUserCode.Text)) = False Then MsgBox("You are not Authorised") : Exit Sub
            End If
            ' The default shows the current percent in two decimals, for example 3 shown as 3.00.
            ADJT = Val(InputBox("Enter the WasPer", "M.Arun", Format(Val(Trim(DataGrid.Item("CWasPer", DataGrid.CurrentRow.Index).Value) & ""), "0.00")))
            ' The confirmation shows the raw number, for example 2.5 appears as "2.5 %".
            If MsgBox("Do You UpDate WasPer " & Val(ADJT) & " %", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                With DataGrid
                    ' Errors in this branch go to ErrLoop1, which mirrors the F3 cleanup.
                    On Error GoTo ErrLoop1
                    Dim MainCon As SqlClient.SqlConnection
                    Dim TranCon As New SqlClient.SqlConnection
                    Dim TranCmd As SqlClient.SqlCommand
                    Dim MainCmd As SqlClient.SqlCommand
                    Dim RsTran As SqlClient.SqlDataReader
                    Dim RsMain As SqlClient.SqlDataReader
                    Dim MainConTran As SqlClient.SqlTransaction
                    Dim MainTran As SqlClient.SqlTransaction
                    cond = 0
                    MainCon = New SqlClient.SqlConnection(MainStr)
                    TranCon = New SqlClient.SqlConnection(TranStr)
                    MainCon.Open()
                    TranCon.Open()
                    MainCmd = New SqlClient.SqlCommand("Select * from sysobjects where 1=2", MainCon)
                    RsMain = MainCmd.ExecuteReader
                    If RsMain.IsClosed = False Then
                        RsMain.Close()
                    End If
                    TranCmd = New SqlClient.SqlCommand("Select * from sysobjects where 1=2", TranCon)
                    RsTran = TranCmd.ExecuteReader
                    If RsTran.IsClosed = False Then
                        RsTran.Close()
                    End If
                    MainConTran = MainCon.BeginTransaction
                    MainTran = TranCon.BeginTransaction
                    cond = 1
                    MainCmd.Transaction = MainConTran
                    TranCmd.Transaction = MainTran
                    TranCmd.CommandText = "update savmaster set Transfered='',CWasPer=" & Val(ADJT) & " where savno='" & Trim(.Item("savNo", .CurrentRow.Index).Value).Replace("'", "''") & "'"
                    TranCmd.ExecuteNonQuery()
                    TranCmd.CommandText = "update " & BACKDB & ".Dbo.savmaster set Transfered='',CWasPer=" & Val(ADJT) & " where savno='" & Trim(.Item("savNo", .CurrentRow.Index).Value).Replace("'", "''") & "'"
                    TranCmd.ExecuteNonQuery()
                    MainTran.Commit()
                    MainCon.Close()
                    TranCon.Close()
                    MsgBox("UpDate Sucess")
                    CmdView_Click(CmdView, SKClick)
                    Exit Sub
ErrLoop1:
                    If cond = 1 Then MainTran.Rollback()
                    If Err.Description <> "" Then MsgBox(Err.Description)
                    If Not MainCon Is Nothing Then MainCon.Close()
                    TranCon.Close()
                End With
            End If
            Exit Sub
        End If

        ' The release (recall) branch checks the SK17 right for every company, before the billing
        ' checks. No password path is offered.
        If e.KeyCode = Keys.R Then
            If SKAccess("SK17", Val(MainForm.lblUserCode.Text)) = False Then MsgBox("You are not Authorised") : Exit Sub
            If Val(Trim(DataGrid.Item("OnRefNo", DataGrid.CurrentRow.Index).Value & "")) <> 0 Then
                MsgBox("This Savings Already Called in Billing. Kindly Check") : Exit Sub
            End If
            RsCur = SKDATA("Select * from SavMaster where SavNo='" & Trim(DataGrid.Item("savNo", DataGrid.CurrentRow.Index).Value).Replace("'", "''") & "' and isnull(OnRefNo,0)<>0 ", TranCon)
            If RsCur.Read Then
                MsgBox("This Savings Already Called in Billing. Kindly Check") : Exit Sub
            End If
            If MsgBox("Do You Release", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                With DataGrid
                    On Error GoTo ErrLoop2
                    Dim MainCon As SqlClient.SqlConnection
                    Dim TranCon As New SqlClient.SqlConnection
                    Dim TranCmd As SqlClient.SqlCommand
                    Dim MainCmd As SqlClient.SqlCommand
                    Dim RsTran As SqlClient.SqlDataReader
                    Dim RsMain As SqlClient.SqlDataReader
                    Dim MainConTran As SqlClient.SqlTransaction
                    Dim MainTran As SqlClient.SqlTransaction
                    cond = 0
                    MainCon = New SqlClient.SqlConnection(MainStr)
                    TranCon = New SqlClient.SqlConnection(TranStr)
                    MainCon.Open()
                    TranCon.Open()
                    MainCmd = New SqlClient.SqlCommand("Select * from sysobjects where 1=2", MainCon)
                    RsMain = MainCmd.ExecuteReader
                    If RsMain.IsClosed = False Then
                        RsMain.Close()
                    End If
                    TranCmd = New SqlClient.SqlCommand("Select * from sysobjects where 1=2", TranCon)
                    RsTran = TranCmd.ExecuteReader
                    If RsTran.IsClosed = False Then
                        RsTran.Close()
                    End If
                    MainConTran = MainCon.BeginTransaction
                    MainTran = TranCon.BeginTransaction
                    cond = 1
                    MainCmd.Transaction = MainConTran
                    TranCmd.Transaction = MainTran
                    ' Reopens the savings by setting closed to N. It also clears or zeroes every
                    ' closing field: date, staff, update stamps, the receipt keys CRecIssNo,
                    ' CRefNo and CYearControl, and CEstNo.
                    TranCmd.CommandText = "update savmaster set Transfered='',OnlineAdjt='',CellData='',closed='N',ClosedDate=Null,Clostaff= 0,clupdated=Null,cluptime=Null,CRecIssNo= 0,CRefNo= 0,CYearControl='',CEstNo= 0  where savno='" & Trim(.Item("savNo", .CurrentRow.Index).Value).Replace("'", "''") & "'"
                    TranCmd.ExecuteNonQuery()
                    ' The BACKDB statement resets the same fields except CellData.
                    TranCmd.CommandText = "update " & BACKDB & ".Dbo.savmaster set Transfered='',OnlineAdjt='',closed='N',ClosedDate=Null,Clostaff= 0,clupdated=Null,cluptime=Null,CRecIssNo= 0,CRefNo= 0,CYearControl='',CEstNo= 0  where savno='" & Trim(.Item("savNo", .CurrentRow.Index).Value).Replace("'", "''") & "'"
                    TranCmd.ExecuteNonQuery()
                    ' The matching savTran entry is soft-deleted rather than removed. It is
                    ' matched by the closing's RefNo, RecIssNo, YearControl, RecDate equal to the
                    ' closed date, and SavNo. Rows already marked De='Y' are skipped, so a repeat
                    ' release changes none.
                    TranCmd.CommandText = "Update savTran set Transfered='',De='Y',DeStaff=" & Val(MainForm.lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'  where refno=" & Val(.Item("cRefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("cRecIssNo", .CurrentRow.Index).Value) & " and yearcontrol='" & Trim(.Item("cYearControl", .CurrentRow.Index).Value).Replace("'", "''") & "' and isnull(de,'')<>'Y' and Recdate='" & Format(.Item("closedDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and savno='" & Trim(.Item("savno", .CurrentRow.Index).Value).Replace("'", "''") & "' "
                    TranCmd.ExecuteNonQuery()
                    TranCmd.CommandText = "Update " & BACKDB & ".Dbo.savTran set Transfered='',De='Y',DeStaff=" & Val(MainForm.lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'  where refno=" & Val(.Item("cRefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("cRecIssNo", .CurrentRow.Index).Value) & " and yearcontrol='" & Trim(.Item("cYearControl", .CurrentRow.Index).Value).Replace("'", "''") & "' and isnull(de,'')<>'Y' and Recdate='" & Format(.Item("closedDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and savno='" & Trim(.Item("savno", .CurrentRow.Index).Value).Replace("'", "''") & "' "
                    TranCmd.ExecuteNonQuery()
                    ' Clears the adjustment links only on the Estsavtran row whose RecIssNo equals
                    ' the grid's CEstNo. This update is not repeated in BACKDB.
                    TranCmd.CommandText = "update Estsavtran set Transfered='',AdjtDate=Null,Adjtupdated=Null,Adjtuptime=Null,AdjtRecIssNo= 0,AdjtRefNo= 0,AdjtYearControl='' where savno='" & Trim(.Item("savNo", .CurrentRow.Index).Value).Replace("'", "''") & "' and RecIssNo=" & Val(Trim(.Item("CEstNo", .CurrentRow.Index).Value))
                    TranCmd.ExecuteNonQuery()
                    ' The Collection entry for this closing is found through its Remarks text
                    ' "SAVCLOSE NO " followed by the SavNo, together with the same receipt keys
                    ' and date.
                    TranCmd.CommandText = "Update Collection set Transfered='',De='Y',DeStaff=" & Val(MainForm.lblUserCode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'  where refno=" & Val(.Item("cRefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("cRecIssNo", .CurrentRow.Index).Value) & " and yearcontrol='" & Trim(.Item("cYearControl", .CurrentRow.Index).Value).Replace("'", "''") & "' and isnull(de,'')<>'Y' and Rdate='" & Format(.Item("closedDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and Remarks='SAVCLOSE NO " & Trim(.Item("savno", .CurrentRow.Index).Value).Replace("'", "''") & "' "
                    TranCmd.ExecuteNonQuery()
                    ' Only the listed company codes queue a notice about the recall. The rows go
                    ' through MainCmd, so they fall under the MainCon transaction, not the TranCon
                    ' one.
                    If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "HOANN" Then
                        Dim MySTr As String = ""
                        ' StrColumn and MySTr are built in step so the column list and value list
                        ' stay in the same order. CUSCODE gets 0, and Mobile is appended
                        ' separately in each insert.
                        StrColumn = "Message"
                        MySTr = "'Savings Closing Recall SavNo : " & Trim(.Item("savNo", .CurrentRow.Index).Value).Replace("'", "''") & " Closed Date : " & Format(.Item("closedDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & " By " & Trim(lblUserName.Text).Replace("'", "''") & "' "
                        StrColumn = StrColumn & ",INSERTDATE"
                        MySTr = MySTr & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        StrColumn = StrColumn & ",INSERTTIME"
                        MySTr = MySTr & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        StrColumn = StrColumn & ",SEND"
                        MySTr = MySTr & ",'N'"
                        StrColumn = StrColumn & ",PORTNO"
                        MySTr = MySTr & ",'" & Trim(SMSPortNo).Replace("'", "''") & "'"
                        StrColumn = StrColumn & ",Node_Id"
                        MySTr = MySTr & ",'" & Trim(Node_ID).Replace("'", "''") & "'"
                        StrColumn = StrColumn & ",CUSCODE"
                        StrColumn = StrColumn & ",Mobile"
                        MySTr = MySTr & ",0"
                        ' Three rows are queued with identical content, differing only in the
                        ' mobile number. SEND is 'N' on each.
                        MainCmd.CommandText = "insert into SMSTable(" & StrColumn & ") values (" & MySTr & ",'9000000001')"
                        MainCmd.ExecuteNonQuery()
                        MainCmd.CommandText = "insert into SMSTable(" & StrColumn & ") values (" & MySTr & ",'9000000002')"
                        MainCmd.ExecuteNonQuery()
                        MainCmd.CommandText = "insert into SMSTable(" & StrColumn & ") values (" & MySTr & ",'9000000003')"
                        MainCmd.ExecuteNonQuery()
                    End If
                    ' TranCon is committed first. cond is then reset so that a failure in the
                    ' MainCon commit does not try to roll back a transaction that has already
                    ' committed.
                    MainTran.Commit()
                    cond = 0
                    MainConTran.Commit()
                    MainCon.Close()
                    TranCon.Close()
                    MsgBox("Recall Sucess")
                    CmdView_Click(CmdView, SKClick)
                    Exit Sub
ErrLoop2:
                    ' Rolls back the TranCon work only while cond is still 1. The MainCon
                    ' connection is closed if it was created.
                    If cond = 1 Then MainTran.Rollback()
                    If Err.Description <> "" Then MsgBox(Err.Description)
                    If Not MainCon Is Nothing Then MainCon.Close()
                    TranCon.Close()
                End With
            End If
        End If
    End Sub
End Class
