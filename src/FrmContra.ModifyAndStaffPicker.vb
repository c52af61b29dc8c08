' Loads the collection lines of the contra entry selected in MsfShow into the Msf grid so they can
' be modified, and runs a staff picker for that grid. FillDatas queries the collection table with
' lookup subqueries, sets the bank, cash counter and date from the first line, and appends one
' grid row per line. Typing in CboStaff while Msf column 5 is current opens the MsfStaff list
' through FillStaff. Changing the text moves the list selection to the first matching name. Enter
' writes the chosen staff into the current Msf row, and Escape hides the list.
Partial Public Class FrmContra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid is cleared before the ViewShowTF check, so when that flag is False the grid is left
    ''' empty.
    ''' </summary>
    Private Sub FillDatas()
        Msf.Clear()
        If ViewShowTF = False Then Exit Sub
        Cls()
        ' This date comes from the list row and is set again from the first fetched line.
        DtpDate.Value = Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy")
        Dim SS As SqlClient.SqlDataReader, Strsql As String = ""
        ' Every lookup subquery uses top 1, so each collection line yields a single row. Lookups
        ' that find nothing return NULL, which the later concatenations with "" turn into empty
        ' text.
        Strsql = "select AgainstCusCode,SalesMan,ChqNo,ChqDate,(select top 1 DueDate from Outstanding where branch=c.branch and refno=c.refno and yearcontrol=c.yearcontrol and recissno=c.recissno and rdate=c.rdate and intlines=c.intline) DueDate,TCusCode,IntLine,(select top 1 Branch from " & MAINDB & ".Dbo.Branch  with (nolock) where BranchCode=C.Branch) BranchName,CONVERT(VARCHAR(10), RDATE, 103) TRANDATE,(select top 1 cusname from " & MAINDB & ".Dbo.Customer  with (nolock) where cuscode=C.CusCode) AcName,(select top 1 Oper_ShName from " & MAINDB & ".Dbo.Operator  with (nolock) where Oper_code=C.SalesMan) StaffName,(select top 1 CusCode from " & MAINDB & ".Dbo.Operator  with (nolock) where Oper_code=C.SalesMan) SalesManCusCode,(select top 1 CusName from " & MAINDB & ".Dbo.Customer  with (nolock) where cuscode=C.TCusCode) CustomerName,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Customer  with (nolock) where cuscode=C.TCusCode) CustomerID,(select top 1 Cell from " & MAINDB & ".Dbo.Customer  with (nolock) where cuscode=C.TCusCode) Cell,CashCounterCode,RecIss,RecIssno,Amount,Remarks,YearControl,RefNo,Node_Id,Branch,CusCode,0 Sno,RDate,convert(varchar,AuditDate,103) AuditDates "
        ' Quotes in text keys are doubled. Numeric keys pass through Val, so non-numeric text
        ' becomes 0. Line number 9999 is excluded.
        Strsql += " from collection c  with (nolock) where isnull(intline,0)<>9999 and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "")
        Strsql += " and isnull(de,'')<>'Y' and EntryPoint='CONTRA'  "
        ' Grid rows follow the saved line order.
        Strsql += " Order by IntLine"
        SS = SKDATA(Strsql, TranCon)
        With Msf
            ' Row 0 is the header, so appending starts at row 1.
            .Rows.Count = 1
            While SS.Read
                ' Rows.Count is still 1 only before the first row is appended, so the header
                ' controls are set once, from the first line.
                If .Rows.Count = 1 Then
                    CboBank = FillComboBox1(CboBank, "select CUSNAME NAME,CusCode CODE from Customer where CusCode=" & Val(SS("AgainstCusCode") & ""), MainCon, "", 1)
                    ' If the account lookup does not give exactly one item, the reader is closed
                    ' and loading stops with no lines in the grid.
                    If CboBank.Items.Count = 1 Then CboBank.Text = CboBank.Items(0) Else MsgBox("Invalid Account Details") : SS.Close() : Exit Sub
                    CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and CashcounterCode='" & Replace(Trim(SS("CashCounterCode") & ""), "'", "''") & "'", MainCon, "")
                    If CboCashCounter.Items.Count = 1 Then CboCashCounter.Text = CboCashCounter.Items(0) Else MsgBox("Invalid CashCounter Details") : SS.Close() : Exit Sub
                    DtpDate.Value = Format(SS("RDate"), "dd/MMM/yyyy")
                End If
                With Msf
                    ' Column 0 holds the row number, so the third line fetched shows 3.
                    .Rows.Count = .Rows.Count + 1 : .Row = Msf.Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim(SS("AcName") & "")
                    .Item(.Row, 2) = Trim(SS("CustomerID") & "")
                    .Item(.Row, 3) = Trim(SS("Cell") & "")
                    .Item(.Row, 4) = Trim(SS("CustomerName") & "")
                    .Item(.Row, 5) = Trim(SS("StaffName") & "")
                    .Item(.Row, 6) = Trim(SS("Remarks") & "")
                    ' Amounts show three decimals; for example, 12.5 becomes "12.500".
                    .Item(.Row, 7) = Format(Val(SS("Amount") & ""), "0.000")
                    If Trim(SS("DueDate") & "") <> "" Then .Item(.Row, 8) = Format(SS("DueDate"), "dd/MM/yyyy")
                    .Item(.Row, 9) = Trim(SS("ChqNo") & "")
                    If Trim(SS("ChqDate") & "") <> "" Then .Item(.Row, 10) = Format(SS("ChqDate"), "dd/MM/yyyy")
                    ' Columns 11 to 14 hold codes: the account, the customer, the staff member and
                    ' the staff member's customer code. The picker overwrites 13 and 14.
                    .Item(.Row, 11) = Val(SS("CusCode") & "")
                    .Item(.Row, 12) = Val(SS("TCusCode") & "")
                    .Item(.Row, 13) = Val(SS("SalesMan") & "")
                    .Item(.Row, 14) = Val(SS("SalesManCusCode") & "")
                End With
            End While : SS.Close()
        End With
    End Sub
    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        RadioShow_Click(RadioShow, e)
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    Private Sub CboStaff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff.Click
        Msf_MouseDoubleClick(Msf, e)
    End Sub
    Private Sub CboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaff.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' With the list open, Enter commits the highlighted staff member. Otherwise the edit
            ' moves on to column 6.
            If MsfStaff.Visible = True Then MsfStaff_KeyDown(MsfStaff, e) : Exit Sub
            Msf.Col = 6 : Msf.Focus() : Exit Sub
        End If
        If e.KeyCode = Keys.Down Then MsfStaff.Focus()
    End Sub
    Private Sub CboStaff_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboStaff.KeyPress
        If e.KeyChar = Chr(13) Then CboStaff_KeyDown(CboStaff, E1) : Exit Sub
        If e.KeyChar = Chr(27) Then Exit Sub
        ' Any other key opens the list. FillStaff does nothing unless column 5 is current.
        If MsfStaff.Visible = False Then FillStaff()
    End Sub
    Private Sub CboStaff_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff.TextChanged
        ' The match is a case-insensitive prefix test, so "ra" selects the first name starting
        ' with "RA". The list is sorted by name, so this is the alphabetically first match.
        If Trim(CboStaff.Text) <> "" And MsfStaff.Visible = True Then
            With MsfStaff
                Dim I As Integer = 0
                For I = 1 To .Rows.Count - 1
                    On Error Resume Next
                    If UCase(CboStaff.Text) = UCase(Mid(Trim(.Item(I, 1) & ""), 1, Len(CboStaff.Text))) Then .Row = I : .Col = 1 : Exit For
                Next
            End With
        End If
    End Sub
    Private Sub MsfStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfStaff.KeyDown
        If e.KeyCode = Keys.Escape Then MsfStaff.Visible = False : Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' Columns 3 and 4 of the list are hidden but hold Oper_Code and CusCode.
            Msf.Item(Msf.Row, 5) = MsfStaff.Item(MsfStaff.Row, 1) & ""
            Msf.Item(Msf.Row, 13) = Val(MsfStaff.Item(MsfStaff.Row, 3) & "")
            Msf.Item(Msf.Row, 14) = Val(MsfStaff.Item(MsfStaff.Row, 4) & "")
            ' For this account code, the staff member's outstanding balance is shown. Receipts add
            ' and other entries subtract, so a receipt of 100 and an issue of 30 give 70.00.
            If Val(Msf.Item(Msf.Row, 11) & "") = 429.00004 Then
                TxtCusBalance.Text = ""
                Dim SS As SqlClient.SqlDataReader = SKDATA("Select sum(case when RecIss='R' then Amount else -Amount end) Amount from Outstanding where CusCode=" & Val(Msf.Item(Msf.Row, 14) & "") & " and isnull(de,'')<>'Y'", TranCon)
                If SS.Read Then
                    ' With no matching rows the sum is NULL, and Val of "" gives "0.00".
                    TxtCusBalance.Text = Format(Val(SS("Amount") & ""), "0.00")
                End If
                SS.Close()
            End If
            Msf.Focus() : MsfStaff.Visible = False : Exit Sub
        End If
    End Sub

    Private Sub FillStaff()
        If Msf.Col = 5 Then
            With MsfStaff
                Dim SKCon As New SqlClient.SqlConnection, DRow As Integer = 0, SQLQuery As String = ""
                DRow = Val(Msf.Row)
                If DRow = 0 Then DRow = 1
                ' The list sits below the current row at 19 pixels per row plus 150, so row 4
                ' gives a top of 226. Row 0 is placed as row 1.
                .Top = (DRow * 19) + 150 : .Width = 550 : .Height = 225 : .Left = 600
                ' An already open list is only repositioned, not reloaded.
                If .Visible = True Then Exit Sub
                .Visible = True
                SKCon.ConnectionString = MainStr
                Dim SKCmd As SqlClient.SqlDataAdapter, SKDs As DataSet, I As Integer
                SQLQuery = ""
                SQLQuery = "Select 0 SNo,Oper_SHName StaffName,OperName Description,Oper_Code,CusCode From Operator where isnull(de,'')<>'Y' "
                SQLQuery += " and isnull(de,'')<>'Y' "
                SQLQuery += " order by StaffName"
                SKCmd = New SqlClient.SqlDataAdapter(SQLQuery, SKCon)
                SKDs = New DataSet : SKCmd.Fill(SKDs, "SKStaff" & Node_ID)
                ' The data source is cleared before the new table is bound.
                .DataSource = Nothing
                .DataSource = SKDs.Tables("SKStaff" & Node_ID)
                .Cols(0).Width = 40 : .Cols(1).Width = 100 : .Cols(2).Width = 250
                .Cols(3).Visible = False : .Cols(4).Visible = False
                .Refresh() : I = 0
                ' The query returns 0 for SNo, so the serial numbers are filled in here.
                For I = 1 To .Rows.Count - 1
                    .Item(I, 0) = I
                Next
                ' Focus returns to the combo so further typing keeps moving the selection.
                CboStaff.Focus()
            End With
        End If
    End Sub

End Class
