' Handles keys on the transaction date picker of the outstanding screen. Enter checks that the
' date lies inside the financial year held on MainForm, then moves on to the cash counter. F3
' builds the party's outstanding statement in stages. It reads the open bill entries for the party
' code in CmbParty and folds them into one grid row per bill, against-customer and project. It
' writes those rows into a per-node work table, then reloads the grid from that table in date
' order and fills the totals, the project box and the party's address list.
Imports System.Data.SqlClient

Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' The two range checks reject a date after the year end or before the year start, and
            ' keep focus on the picker so the user can correct it.
            If DtpTranDate.Value > MainForm.DtpFinancialYearToDate.Value Then
                MsgBox("Mis Matching Financial Year")
                DtpTranDate.Focus()
                Exit Sub
            End If
            If DtpTranDate.Value < MainForm.DtpFinancialYearFrDate.Value Then
                MsgBox("Mis Matching Financial Year")
                DtpTranDate.Focus()
                Exit Sub
            End If
            ' When a counter is already chosen, the same key event is passed straight to the
            ' counter's handler so Enter carries on. Otherwise focus moves to the counter for a
            ' choice.
            If CboCashCounter.Text <> "" Then
                CboCashCounter_KeyDown(CboCashCounter, e)
            Else
                CboCashCounter.Focus()
            End If
        ElseIf e.KeyCode = Keys.F3 Then

            Dim DrSet As SqlDataReader
            Dim StrSql, StrPreBillNo As String
            Dim cnt As Long
            StrSql = ""
            ' The party code is the number after the backtick in the combo text, so "Name`125"
            ' gives 125. Text with no backtick is read whole by Val, and a zero code stops the F3
            ' run here.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
                ' DateValid is cleared before DateSessionValid is called, so the form closes
                ' unless that call sets it back to True.
                DateValid = False
                DateSessionValid()
                If DateValid = False Then Me.Close()
                CmbParty.Focus()
                Exit Sub
            End If
            ' ViewState stays False while the grid is rebuilt and is set True once loading ends.
            ' The totals are cleared because they are summed as text below.
            ViewState = False
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            ' Selects only bills whose receipts minus other entries do not net to zero, dated on
            ' or before the picked date. The ordering keeps each bill, against-customer and
            ' project together with the earliest date first, and the grouping loop below relies on
            ' that.
            StrSql = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & _
           " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & _
           " group by billno having sum(case when reciss='R' then amount else -amount end)<>0)" & _
           " and isnull(Billno,'')<>'' and RDate<='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            DrSet = SKDATA(StrSql, TranCon)
            ' Columns 7 to 9 get zero width, so they are hidden, but they carry the keys that are
            ' copied into the work table.
            With Msf
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 10
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate"
                .Item(.Row, 1) = "InvNo"
                .Item(.Row, 3) = "Payment"
                .Item(.Row, 4) = "Receipt"
                .Item(.Row, 5) = "Balance"
                .Item(.Row, 2) = "Days"
                .Item(.Row, 6) = "Credit"
                .Item(.Row, 7) = "BillNo"
                .Item(.Row, 8) = "AgainstCusCode"
                .Item(.Row, 9) = "ProjectCode"
                .Cols(7).Width = 0
                .Cols(8).Width = 0
                .Cols(9).Width = 0
                Dim TemDate As Date
                StrPreBillNo = ""
                ' The previous-key holders start empty and zero, so the first record always opens
                ' a new row.
                StrAgainstCode = 0
                StrProjectCode = 0
                While DrSet.Read
                    ' A new row starts whenever the bill number, against-customer code or project
                    ' code changes. The row's date comes from the group's first record, so Days
                    ' counts from the earliest entry.
                    If UCase(Trim(StrPreBillNo)) <> UCase(Trim(DrSet("billno") & "")) Or Val(StrAgainstCode) <> Val(Trim(DrSet("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(DrSet("ProjectCode") & "") Then
                        TemDate = Format(DrSet("Rdate"), "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        TemDate = Format(DrSet("Rdate"), "dd/MMM/yyyy")
                        StrPreBillNo = DrSet("billno") & ""
                        .Item(.Row, 0) = Format(DrSet("RDate"), "dd/MMM/yyyy")
                        .Item(.Row, 7) = DrSet("BillNo") & ""
                        .Item(.Row, 8) = Val(DrSet("AgainstCuscode") & "")
                        .Item(.Row, 9) = Val(DrSet("Projectcode") & "")
                        .Item(.Row, 1) = IIf(Trim(DrSet("InvoiceNo") & "") = "", Trim(DrSet("RecIssNo") & ""), Trim(DrSet("InvoiceNo") & ""))
                        StrProjectCode = Val(Trim(DrSet("Projectcode") & ""))
                        StrAgainstCode = Val(Trim(DrSet("againstcuscode") & ""))
                    End If
                    ' Entries marked R add to Receipt and the credit total, and all other entries
                    ' add to Payment and the debit total. Balance is Receipt minus Payment, so
                    ' receipts of 500 and payments of 200 give 300.
                    If UCase(Trim(DrSet("RecIss") & "")) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(DrSet("Amount") & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(DrSet("Amount") & ""), "0.00")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(DrSet("Amount") & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(DrSet("Amount") & ""), "0.00")
                    End If
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    ' Days is the whole-day gap from the group's first date to the picked date, so
                    ' 1 Jan to 31 Jan gives 30. It is rewritten on every record but stays the same
                    ' within a group.
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, TemDate, DtpTranDate.Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                End While
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            End With
            DrSet.Close()
            Dim StrField As String
            Dim StrData As String
            StrField = ""
            ' The work table name carries Node_ID, so each node writes to its own table. The table
            ' goes through SKCLEAR and is created again on every F3 run.
            SKCLEAR("OutStandRec" & Trim(Node_ID), RepTranCon)
            SKCREATE("Create Table  " & RepTranDB & ".Dbo.OutStandRec" & Trim(Node_ID) & _
                            "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(50),InvoiceNo varchar(50),CusName varchar(50)," & _
                            "Cell Varchar(50),Address varchar(500)," & _
                            "CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int," & _
                            "AgainstCusCode decimal(20,5),ProjectCode int)", TranCon)

            With Msf
                ' Row 0 is the header, so copying starts at row 1. Payment (column 3) is stored as
                ' Credit and Receipt (column 4) as Debit. The reload below maps them back the same
                ' way, so the amounts land in the same grid columns.
                For cnt = 1 To .Rows.Count - 1
                    .Row = cnt
                    StrField = "RDate,"
                    StrData = "'" & Trim(.Item(.Row, 0)) & "',"
                    StrField = StrField & "BillNo,"
                    ' Single quotes in text values are doubled so they stay inside the SQL string
                    ' literal.
                    StrData = StrData & "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"
                    StrField = StrField & "AgainstCusCode,"
                    StrData = StrData & Val(.Item(.Row, 8)) & ","

                    StrField = StrField & "ProjectCode,"
                    StrData = StrData & Val(.Item(.Row, 9)) & ","

                    StrField = StrField & "InvoiceNo,"
                    StrData = StrData & "'" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "',"

                    StrField = StrField & "Credit,"
                    StrData = StrData & Format(Val(.Item(.Row, 3)), "0.00") & ","
                    StrField = StrField & "Debit,"
                    StrData = StrData & Format(Val(.Item(.Row, 4)), "0.00") & ","
                    StrField = StrField & "Balance,"
                    StrData = StrData & Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") & ","
                    StrField = StrField & "Days"
                    StrData = StrData & Val(Trim(.Item(.Row, 2))) & ""
                    ' A False result from SKCREATE stops the copy at that row, resets the date and
                    ' reruns the session check. The grid is left as built from the first query.
                    If SKCREATE("Insert into  " & RepTranDB & ".Dbo.OutStandRec" & Trim(Node_ID) & "(" & StrField & ")" & _
                                    " values (" & StrData & ")", TranCon) = False Then
                        MsgBox("Error Occured Kindly Retry")
                        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
                        DateValid = False
                        DateSessionValid()
                        If DateValid = False Then Me.Close()
                        Exit Sub
                    End If
                Next
            End With
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            ' Rows whose credit minus debit is zero and whose balance is zero are left out. The
            ' remaining rows come back ordered by date first rather than by bill.
            StrSql = "Select * from  " & RepTranDB & ".Dbo.OutStandRec" & Trim(Node_ID) & "  where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0) " & _
                          " Order by  RDate,BillNo,Againstcuscode"
            DrSet = SKDATA(StrSql, TranCon)
            With Msf
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 10
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate"
                .Item(.Row, 1) = "InvNo"

                .Item(.Row, 3) = "Payment"
                .Item(.Row, 4) = "Receipt"
                .Item(.Row, 5) = "Balance"
                .Item(.Row, 2) = "Days"
                .Item(.Row, 6) = "Credit"
                .Item(.Row, 7) = "BillNo"
                .Item(.Row, 8) = "AgainstCusCode"
                .Item(.Row, 9) = "ProjectCode"
                .Cols(7).Width = 0
                .Cols(8).Width = 0
                .Cols(9).Width = 0
                Dim TemDate As Date
                StrPreBillNo = ""
                StrAgainstCode = 0
                StrProjectCode = 0
                While DrSet.Read
                    ' The same grouping rule is applied, but the work table already holds one row
                    ' per key, so each record normally opens its own grid row.
                    If UCase(Trim(StrPreBillNo)) <> UCase(Trim(DrSet("billno") & "")) Or Val(StrAgainstCode) <> Val(Trim(DrSet("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(DrSet("ProjectCode") & "") Then
                        TemDate = Format(DrSet("Rdate"), "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        TemDate = Format(DrSet("Rdate"), "dd/MMM/yyyy")
                        StrPreBillNo = DrSet("billno") & ""
                        .Item(.Row, 0) = Format(DrSet("RDate"), "dd/MMM/yyyy")
                        .Item(.Row, 7) = Trim(DrSet("BillNo") & "")
                        .Item(.Row, 8) = Val(DrSet("AgainstCuscode") & "")
                        .Item(.Row, 9) = Val(DrSet("Projectcode") & "")
                        .Item(.Row, 1) = Trim(DrSet("InvoiceNo") & "")
                        StrProjectCode = Val(Trim(DrSet("Projectcode") & ""))
                        StrAgainstCode = Val(Trim(DrSet("AgainstCusCode") & ""))
                    End If
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(DrSet("Debit") & ""), "0.00")
                    TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(DrSet("Debit") & ""), "0.00")

                    .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(DrSet("Credit") & ""), "0.00")
                    TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(DrSet("Credit") & ""), "0.00")

                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    ' Zero amounts are blanked so that only nonzero figures show in the statement.
                    If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                    If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                    If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                    ' Days is read back from the stored value rather than computed again against
                    ' the picked date.
                    .Item(.Row, 2) = Val(DrSet("Days") & "")
                    .TopRow = 1
                End While
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            End With
            DrSet.Close()

            ' The project combo is filled with the project whose code matches SeleProjectCodeS,
            ' and its first entry is selected when one exists.
            cboProject = FillComboBox(cboProject, _
            "select ProjectName Name,ProjectCode Code from Project  where projectCode=" & SeleProjectCodeS & "", MainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If

            ' The address list uses the customer name as its single column header and adds one
            ' item for each nonblank field. City and pincode share one line, separated by three
            ' spaces. The list is cleared inside the loop, so only the last matching customer
            ' record remains.
            With LstName
                .Items.Clear()
                .Clear()
                DrSet = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
                r = 0

                While DrSet.Read
                    .Clear()
                    .Columns.Add(IIf((DrSet("cusname") & "") = "", "", DrSet("cusname")), 500, HorizontalAlignment.Left)
                    StrSql = ""
                    StrSql = IIf((DrSet("sof") & "") = "", "", DrSet("sof"))
                    If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                    StrSql = ""
                    StrSql = IIf((DrSet("cof") & "") = "", "", DrSet("cof"))
                    If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))

                    StrSql = ""
                    StrSql = IIf((DrSet("doorno") & "") = "", "", DrSet("doorno"))
                    If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))

                    StrSql = ""
                    StrSql = IIf((DrSet("add1") & "") = "", "", DrSet("add1"))
                    If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))

                    StrSql = ""
                    StrSql = IIf((DrSet("add2") & "") = "", "", DrSet("add2"))
                    If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                    StrSql = ""
                    StrSql = IIf((DrSet("add3") & "") = "", "", DrSet("add3"))
                    If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                    StrSql = ""
                    StrSql = IIf((DrSet("area") & "") = "", "", DrSet("area"))
                    If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))

                    StrSql = ""
                    StrSql = IIf((DrSet("city") & "") = "", "", DrSet("city")) & "   " & _
                             IIf((DrSet("pincode") & "") = "", "", DrSet("pincode"))
                    If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                    StrSql = ""
                    StrSql = IIf((DrSet("phone") & "") = "", "", DrSet("phone"))
                    If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                    StrSql = ""
                    StrSql = IIf((DrSet("cell") & "") = "", "", DrSet("cell"))
                    If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                    r = r + 1
                End While
                ' When no record was read, no customer has this code, so the user is told the
                ' party is invalid.
                If r = 0 Then MsgBox("Party Name Invalid")
                DrSet.Close()
            End With
            ViewState = True
            ' As on the other exits from F3, the date goes back to today and the session check
            ' runs again, closing the form if DateValid stays False.
            DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
            DateValid = False
            DateSessionValid()
            If DateValid = False Then Me.Close()
            ' Focus goes to the first data row in column 6, the Credit column, which this handler
            ' leaves empty.
            Msf.Row = 1
            Msf.Col = 6
            Msf.Focus()
        End If
    End Sub

End Class
