' Loads the lines of a saved journal entry into the Msf grid and offers a pop-up staff picker for
' that grid's staff column. FillDatas takes its keys from the row selected in MsfShow, reads the
' matching collection rows in IntLine order, checks the bank and cash counter on the first row,
' and then adds one grid row per record. Typing in CboStaff while Msf is on column 5 opens
' MsfStaff, and typing then moves the picker to the first name that starts with the typed text.
' Pressing Enter in the picker writes the staff name and codes into Msf.Row, the grid row that is
' current at that moment.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports C1.Win.C1FlexGrid

Partial Public Class FrmJournal
    Inherits System.Windows.Forms.Form

    Private Sub FillDatas()
        Msf.Clear()
        ' The grid is cleared before this check, so when ViewShowTF is False the grid is left
        ' empty.
        If ViewShowTF = False Then Exit Sub
        Cls()
        DtpDate.Value = Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy")

        Dim Msg As String
        Msg = ""
        Dim RS As SqlDataReader
        ' Every filter value comes from the selected MsfShow row, and text values have their
        ' single quotes doubled. Rows with IntLine 9999, rows marked deleted and rows whose entry
        ' point is not JOURNAL are left out. DueDate is taken from the Outstanding row that has
        ' the same branch, reference, year, number, date and line.
        Msg = "select AgainstCusCode,SalesMan,ChqNo,ChqDate,(select top 1 DueDate from Outstanding where branch=c.branch and refno=c.refno and yearcontrol=c.yearcontrol and recissno=c.recissno and rdate=c.rdate and intlines=c.intline) DueDate,TCusCode,IntLine,(select top 1 Branch from " & MAINDB & ".Dbo.Branch  with (nolock) where BranchCode=C.Branch) BranchName,CONVERT(VARCHAR(10), RDATE, 103) TRANDATE,(select top 1 cusname from " & MAINDB & ".Dbo.Customer  with (nolock) where cuscode=C.CusCode) AcName,(select top 1 Oper_ShName from " & MAINDB & ".Dbo.Operator  with (nolock) where Oper_code=C.SalesMan) StaffName,(select top 1 CusCode from " & MAINDB & ".Dbo.Operator  with (nolock) where Oper_code=C.SalesMan) SalesManCusCode,(select top 1 CusName from " & MAINDB & ".Dbo.Customer  with (nolock) where cuscode=C.TCusCode) CustomerName,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Customer  with (nolock) where cuscode=C.TCusCode) CustomerID,(select top 1 Cell from " & MAINDB & ".Dbo.Customer  with (nolock) where cuscode=C.TCusCode) Cell,CashCounterCode,RecIss,RecIssno,Amount,Remarks,YearControl,RefNo,Node_Id,Branch,CusCode,0 Sno,RDate,convert(varchar,AuditDate,103) AuditDates " _
            & " from collection c  with (nolock) where isnull(intline,0)<>9999 and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='JOURNAL'  "
        Msg = Msg & " Order by IntLine"
        RS = SKDATA(Msg, TranCon)

        ' Only the header row is kept, so a Rows.Count of 1 below means no data row has been added
        ' yet.
        Msf.Rows.Count = 1
        While RS.Read
            ' Runs for the first record only. Each combo must end up with exactly one item. If it
            ' doesn't, the reader is closed and the method stops before any data row is added.
            If Msf.Rows.Count = 1 Then
                CboBank = FillComboBox1(CboBank, "select CUSNAME NAME,CusCode CODE from Customer where CusCode=" & Val(RS("AgainstCusCode") & "") & "", MainCon, "", 1)
                If CboBank.Items.Count = 1 Then
                    CboBank.Text = CboBank.Items(0)
                Else
                    MsgBox("Invalid Account Details") : RS.Close() : Exit Sub
                End If
                CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and CashcounterCode='" & Replace(Trim(RS("CashCounterCode") & ""), "'", "''") & "'", MainCon, "")
                If CboCashCounter.Items.Count = 1 Then
                    CboCashCounter.Text = CboCashCounter.Items(0)
                Else
                    MsgBox("Invalid CashCounter Details") : RS.Close() : Exit Sub
                End If

                DtpDate.Value = Format(RS("RDate"), "dd/MMM/yyyy")
                TxtRecIssNo.Text = Val(RS("RecIssNo") & "")
            End If
            With Msf
                ' Each record appends a row whose column 0 holds its own row index, so the first
                ' data row is numbered 1.
                .Rows.Count = .Rows.Count + 1
                .Row = Msf.Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(RS("AcName") & "")
                .Item(.Row, 2) = Trim(RS("CustomerID") & "")
                .Item(.Row, 3) = Trim(RS("Cell") & "")
                .Item(.Row, 4) = Trim(RS("CustomerName") & "")
                .Item(.Row, 5) = Trim(RS("StaffName") & "")
                .Item(.Row, 6) = Trim(RS("Remarks") & "")
                ' The amount is shown with three decimals, so 12.5 becomes "12.500". Empty date
                ' fields leave their cells blank.
                .Item(.Row, 7) = Format(Val(RS("Amount") & ""), "0.000")
                If Trim(RS("DueDate") & "") <> "" Then .Item(.Row, 8) = Format(RS("DueDate"), "dd/MM/yyyy")
                .Item(.Row, 9) = Trim(RS("ChqNo") & "")
                If Trim(RS("ChqDate") & "") <> "" Then .Item(.Row, 10) = Format(RS("ChqDate"), "dd/MM/yyyy")
                .Item(.Row, 11) = Val(RS("CusCode") & "")
                .Item(.Row, 12) = Val(RS("TCusCode") & "")
                .Item(.Row, 13) = Val(RS("SalesMan") & "")
                .Item(.Row, 14) = Val(RS("SalesManCusCode") & "")
            End With
            ' This tests the amount of the MsfShow row, not of the record, so every pass of the
            ' loop gives the same result.
            If Val(MsfShow.Item(MsfShow.Row, "Amount") & "") < 0 Then
                CboTranType.Text = CboTranType.Items(0)
            End If
        End While
        RS.Close()

    End Sub
    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e1 As System.EventArgs) Handles RadioModify.Click
        ' Modify mode reuses the Show handler's behaviour.
        RadioShow_Click(RadioShow, e1)
    End Sub

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e1 As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub CboStaff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff.Click
        Msf_MouseDoubleClick(Msf, e)
    End Sub
    Private Sub CboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaff.KeyDown
        ' If the picker is open, Enter commits its selection. Otherwise Enter moves the grid on to
        ' column 6.
        If e.KeyCode = Keys.Enter Then
            If MsfStaff.Visible = True Then
                MsfStaff_KeyDown(MsfStaff, e)
            Else
                Msf.Col = 6 : Msf.Focus()
            End If
        ElseIf e.KeyCode = Keys.Down Then
            MsfStaff.Focus()
        End If
    End Sub
    Private Sub CboStaff_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboStaff.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            CboStaff_KeyDown(CboStaff, E1)
        ElseIf e.KeyChar = Chr(Keys.Escape) Then
            Exit Sub
        Else
            ' Any other key opens the staff picker if it is hidden. FillStaff itself does nothing
            ' unless the grid is on column 5.
            If MsfStaff.Visible = False Then FillStaff()
        End If
    End Sub
    Private Sub CboStaff_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff.TextChanged
        If Trim(CboStaff.Text) <> "" And MsfStaff.Visible = True Then
            Dim I As Integer = 0
            With MsfStaff
                ' Matching is case-insensitive on the first characters of the name, so "ra"
                ' selects the first row that starts with "RA". Row 0 is the header and is skipped.
                For I = 1 To .Rows.Count - 1
                    ' Any error while comparing a row is skipped and the loop goes on.
                    On Error Resume Next
                    If UCase(CboStaff.Text) = UCase(Mid(Trim(.Item(I, 1) & ""), 1, Len(CboStaff.Text))) Then
                        .Row = I : .Col = 1 : Exit For
                    End If
                Next
            End With
        End If
    End Sub
    Private Sub MsfStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfStaff.KeyDown
        If e.KeyCode = Keys.Escape Then MsfStaff.Visible = False : Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' Picker columns 1, 3 and 4 hold the staff name, Oper_Code and CusCode. They go to
            ' grid columns 5, 13 and 14 of the current row, which FillDatas fills the same way.
            Msf.Item(Msf.Row, 5) = MsfStaff.Item(MsfStaff.Row, 1) & ""
            Msf.Item(Msf.Row, 13) = Val(MsfStaff.Item(MsfStaff.Row, 3) & "")
            Msf.Item(Msf.Row, 14) = Val(MsfStaff.Item(MsfStaff.Row, 4) & "")
            ' The balance is loaded only when the row's column 11 equals this exact literal.
            If Val(Msf.Item(Msf.Row, 11) & "") = 429.00004 Then
                TxtCusBalance.Text = ""
                Dim rs As SqlDataReader
                ' The balance is receipts minus issues over the staff member's customer code,
                ' ignoring deleted rows. For example, R 100 and I 30 give "70.00".
                rs = SKDATA("Select sum(case when RecIss='R' then Amount else -Amount end) Amount from Outstanding where CusCode=" & Val(Msf.Item(Msf.Row, 14) & "") & " and isnull(de,'')<>'Y'", TranCon)
                If rs.Read Then
                    TxtCusBalance.Text = Format(Val(rs("Amount") & ""), "0.00")
                End If
                rs.Close()
            End If
            Msf.Focus() : MsfStaff.Visible = False
        End If
    End Sub

    Private Sub FillStaff()
        If Msf.Col = 5 Then
            With MsfStaff
                Dim I As Integer = 0
                I = Val(Msf.Row)
                If I = 0 Then I = 1
                ' The position is set before the visibility check, so the picker follows the
                ' current row even when it is already open. Row 0 is treated as row 1, so row 3
                ' gives a Top of 207.
                .Top = I * 19 + 150
                .Width = 550
                .Height = 225
                .Left = 600
                If .Visible = True Then Exit Sub
                .Visible = True
                ' The picker uses its own connection, which is closed once the data is filled and
                ' is not shared with MainCon or TranCon.
                Dim SKStaff As New SqlConnection
                SKStaff.ConnectionString = MainStr
                SKStaff.Open()
                Dim Msg As String
                Msg = ""
                Msg = "Select 0 SNo,Oper_SHName StaffName,OperName Description,Oper_Code,CusCode From Operator where isnull(de,'')<>'Y' "
                Msg = Msg & " and isnull(de,'')<>'Y' "
                Msg = Msg & " order by StaffName"
                Dim da As New SqlDataAdapter(Msg, SKStaff)
                Dim DSF As New DataSet
                da.Fill(DSF, "SKStaff" & Node_ID)
                SKStaff.Close()
                SKStaff.Dispose()
                ' The data source is set to Nothing first so that the grid binds to the newly
                ' filled table.
                .DataSource = Nothing
                .DataSource = DSF.Tables("SKStaff" & Node_ID)
                .Cols(0).Width = 40 : .Cols(1).Width = 100 : .Cols(2).Width = 250
                ' The code columns are hidden but stay in the grid, because MsfStaff_KeyDown reads
                ' them.
                .Cols(3).Visible = False
                .Cols(4).Visible = False
                .Refresh()
                Dim K As Integer = 0
                ' The query returns 0 in column 0 for every row, so serial numbers are written in
                ' after binding.
                For K = 1 To .Rows.Count - 1
                    .Item(K, 0) = K
                Next
                CboStaff.Focus()
            End With
        End If
    End Sub

End Class
