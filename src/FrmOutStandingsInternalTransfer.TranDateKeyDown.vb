' Handles the transaction date picker's keys for an outstanding-balance transfer form. Enter
' checks the chosen date against the main form's financial year and moves on to the cash counter.
' F3 reads the selected party's unsettled bill entries up to that date and folds them into one
' grid row per bill, against-customer and project. It writes those rows into a report table
' suffixed with Node_ID, then reads back only the unbalanced rows to rebuild the grid. It also
' fills the project combo and the party's address list, sets the date back to today and closes the
' form if the date session check fails.
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter and F3 are the only keys handled. Every F3 exit path ends with the same date reset and
    ''' session check, so the picker never keeps the date typed for the query.
    ''' </summary>
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        ' A date after the financial-year end or before its start is rejected. Focus stays on the
        ' picker, so nothing moves until a valid date is entered.
        If e.KeyCode = Keys.Enter Then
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
            ' With a cash counter already chosen, the same Enter event is passed to that combo's
            ' handler to continue the entry chain; otherwise focus just moves there.
            If CboCashCounter.Text <> "" Then
                CboCashCounter_KeyDown(CboCashCounter, e)
            Else
                CboCashCounter.Focus()
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            Dim ChkDt As Date
            Dim RS As System.Data.SqlClient.SqlDataReader
            Dim Sql As String
            Dim I As Long
            Sql = ""
            ' The party code is the text after the first backtick. For "ABC`125" the backtick is
            ' at position 4, Mid starts at 5 and Val gives 125. With no backtick, InStr returns 0
            ' and the whole text is parsed, which gives 0 unless it starts with digits.
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                ' The form closes unless DateSessionValid sets DateValid back to True after the
                ' picker is reset to today.
                DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
                DateValid = False
                Call DateSessionValid()
                If DateValid = False Then
                    Me.Close()
                End If
                CmbParty.Focus()
                Exit Sub
            End If
            ' ViewState stays False while the grid is rebuilt and becomes True only after the
            ' whole load succeeds.
            ViewState = False
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            ' Only bills whose signed total is not zero are kept, with 'R' rows counted positive
            ' and all others negative. Deleted rows (de = 'Y'), blank bill numbers and entries
            ' dated after the picker are excluded. The sort by BillNo, AgainstCusCode,
            ' ProjectCode, RDate keeps each group together and puts its earliest date first, which
            ' the grouping loop relies on.
            Sql = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' and RDate<='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            RS = SKDATA(Sql, TranCon)
            Dim VARBILL As String = ""
            Msf.Clear()
            Msf.Rows.Count = 1
            Msf.Cols.Count = 10
            Msf.Row = Msf.Rows.Count - 1
            Msf.Item(Msf.Row, 0) = "RDate"
            Msf.Item(Msf.Row, 1) = "InvNo"
            Msf.Item(Msf.Row, 3) = "Payment"
            Msf.Item(Msf.Row, 4) = "Receipt"
            Msf.Item(Msf.Row, 5) = "Balance"
            Msf.Item(Msf.Row, 2) = "Days"
            Msf.Item(Msf.Row, 6) = "Credit"
            Msf.Item(Msf.Row, 7) = "BillNo"
            Msf.Item(Msf.Row, 8) = "AgainstCusCode"
            Msf.Item(Msf.Row, 9) = "ProjectCode"
            Msf.Cols(7).Width = 0
            Msf.Cols(8).Width = 0
            Msf.Cols(9).Width = 0
            VARBILL = ""
            StrAgainstCode = 0
            StrProjectCode = 0
            ' A new grid row starts whenever the bill number (trimmed, case-insensitive), against
            ' code or project code differs from the previous entry. Because of the sort, each
            ' group becomes exactly one row. Receipts ('R') add to column 4 and to the credit
            ' total; every other entry adds to column 3 and to the debit total.
            Do While RS.Read
                If UCase(Trim(VARBILL)) <> UCase(Trim(RS("billno") & "")) Or Val(StrAgainstCode) <> Val(Trim(RS("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(RS("ProjectCode") & "") Then
                    ' ChkDt holds the group's first, and so earliest, RDate. Days is counted from
                    ' it to the picker date: 01/Apr/2023 to 15/Apr/2023 gives 14.
                    ChkDt = Format(RS("Rdate"), "dd/MMM/yyyy")
                    Msf.Rows.Count = Msf.Rows.Count + 1
                    Msf.Row = Msf.Rows.Count - 1
                    ChkDt = Format(RS("Rdate"), "dd/MMM/yyyy")
                    VARBILL = RS("billno") & ""
                    Msf.Item(Msf.Row, 0) = Format(RS("RDate"), "dd/MMM/yyyy")
                    Msf.Item(Msf.Row, 7) = RS("BillNo") & ""
                    Msf.Item(Msf.Row, 8) = Val(RS("AgainstCuscode") & "")
                    Msf.Item(Msf.Row, 9) = Val(RS("Projectcode") & "")
                    Msf.Item(Msf.Row, 1) = IIf(Trim(RS("InvoiceNo") & "") = "", Trim(RS("RecIssNo") & ""), Trim(RS("InvoiceNo") & ""))
                    StrProjectCode = Val(Trim(RS("Projectcode") & ""))
                    StrAgainstCode = Val(Trim(RS("againstcuscode") & ""))
                End If
                If UCase(Trim(RS("RecIss") & "")) = "R" Then
                    Msf.Item(Msf.Row, 4) = Format(Val(Msf.Item(Msf.Row, 4)) + Val(RS("Amount") & ""), "0.00")
                    TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(RS("Amount") & ""), "0.00")
                Else
                    Msf.Item(Msf.Row, 3) = Format(Val(Msf.Item(Msf.Row, 3)) + Val(RS("Amount") & ""), "0.00")
                    TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(RS("Amount") & ""), "0.00")
                End If
                ' The row balance is receipts minus payments and is recomputed after each entry.
                ' Days is also rewritten each time, but it only depends on ChkDt.
                Msf.Item(Msf.Row, 5) = Format(Val(Msf.Item(Msf.Row, 4)) - Val(Msf.Item(Msf.Row, 3)), "0.00")
                Msf.Item(Msf.Row, 2) = DateDiff(DateInterval.Day, ChkDt, DtpTranDate.Value)
            Loop
            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            Dim tst As String = ""
            ' The per-node report table is cleared and recreated before any rows are inserted, so
            ' earlier F3 runs leave no rows behind.
            Call SKCLEAR("OutStandRec" & Trim(Node_ID), RepTranCon)
            Call SKCREATE("Create Table  " & RepTranDB & ".Dbo.OutStandRec" & Trim(Node_ID) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(50),InvoiceNo varchar(50),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int,AgainstCusCode decimal(20,5),ProjectCode int)", TranCon)
            With Msf
                For I = 1 To .Rows.Count - 1
                    .Row = I
                    tst = "RDate,"
                    Sql = "'" & Trim(.Item(.Row, 0)) & "',"
                    tst += "BillNo,"
                    ' Single quotes are doubled in the text values so that bill and invoice
                    ' numbers containing an apostrophe still form valid SQL.
                    Sql += "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"
                    tst += "AgainstCusCode,"
                    Sql += "" & Val(.Item(.Row, 8)) & ","
                    tst += "ProjectCode,"
                    Sql += "" & Val(.Item(.Row, 9)) & ","
                    tst += "InvoiceNo,"
                    Sql += "'" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "',"
                    tst += "Credit,"
                    ' Column 3 (payments) is stored as Credit and column 4 (receipts) as Debit.
                    ' The second pass reads them back into the same columns, so the layout
                    ' survives the round trip.
                    Sql += "" & Format(Val(.Item(.Row, 3)), "0.00") & ","
                    tst += "Debit,"
                    Sql += "" & Format(Val(.Item(.Row, 4)), "0.00") & ","
                    tst += "Balance,"
                    Sql += "" & Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") & ","
                    tst += "Days"
                    Sql += "" & Val(Trim(.Item(.Row, 2))) & ""
                    ' The first failed insert stops the load. The rows already inserted stay in
                    ' the table, and the grid keeps the first-pass data.
                    If SKCREATE("Insert into  " & RepTranDB & ".Dbo.OutStandRec" & Trim(Node_ID) & "(" & tst & ") values (" & Sql & ")", TranCon) = False Then
                        MsgBox("Error Occured Kindly Retry")
                        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
                        DateValid = False
                        Call DateSessionValid()
                        If DateValid = False Then
                            Me.Close()
                        End If
                        Exit Sub
                    End If
                Next
            End With
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            ' Reading back keeps only rows where credit minus debit or Balance is not zero. Rows
            ' are now ordered by date first, so the final grid lists bills oldest first.
            Sql = "Select * from  " & RepTranDB & ".Dbo.OutStandRec" & Trim(Node_ID) & "  where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0)  Order by  RDate,BillNo,Againstcuscode"
            RS = SKDATA(Sql, TranCon)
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
                VARBILL = ""
                StrAgainstCode = 0
                StrProjectCode = 0
                Do While RS.Read
                    If UCase(Trim(VARBILL)) <> UCase(Trim(RS("billno") & "")) Or Val(StrAgainstCode) <> Val(Trim(RS("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(RS("ProjectCode") & "") Then
                        ChkDt = Format(RS("Rdate"), "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        ChkDt = Format(RS("Rdate"), "dd/MMM/yyyy")
                        VARBILL = RS("billno") & ""
                        .Item(.Row, 0) = Format(RS("RDate"), "dd/MMM/yyyy")
                        .Item(.Row, 7) = Trim(RS("BillNo") & "")
                        .Item(.Row, 8) = Val(RS("AgainstCuscode") & "")
                        .Item(.Row, 9) = Val(RS("Projectcode") & "")
                        .Item(.Row, 1) = Trim(RS("InvoiceNo") & "")
                        StrProjectCode = Val(Trim(RS("Projectcode") & ""))
                        StrAgainstCode = Val(Trim(RS("AgainstCusCode") & ""))
                    End If
                    ' Amounts come from the stored Debit/Credit columns, and the totals are
                    ' rebuilt from them. Zero amounts are then shown as blanks. Days is taken from
                    ' the stored value instead of being recalculated.
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RS("Debit") & ""), "0.00")
                    TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(RS("Debit") & ""), "0.00")
                    .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(RS("Credit") & ""), "0.00")
                    TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(RS("Credit") & ""), "0.00")
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                    If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                    If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                    .Item(.Row, 2) = Val(RS("Days") & "")
                    .TopRow = 1
                Loop
            End With
            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            ' The project combo is reloaded for the code held in SeleProjectCodeS, and its first
            ' item is selected when one exists.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=" & SeleProjectCodeS & "", MainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If
            With LstName
                .Items.Clear()
                .Clear()
                ' The party code parsed the same way as above selects the customer record. The
                ' list's single column header is the customer name, and each non-empty address or
                ' contact field becomes its own item.
                RS = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
                r = 0
                Do While RS.Read
                    ' Clear removes both columns and items, so if several customer rows match,
                    ' only the last one stays in the list.
                    .Clear()
                    .Columns.Add(IIf(RS("cusname") & "" = "", "", RS("cusname")), 500, HorizontalAlignment.Left)
                    Sql = ""
                    Sql = IIf(RS("sof") & "" = "", "", RS("sof"))
                    If Trim(Sql) <> "" Then .Items.Add(Trim(Sql))
                    Sql = ""
                    Sql = IIf(RS("cof") & "" = "", "", RS("cof"))
                    If Trim(Sql) <> "" Then .Items.Add(Trim(Sql))
                    Sql = ""
                    Sql = IIf(RS("doorno") & "" = "", "", RS("doorno"))
                    If Trim(Sql) <> "" Then .Items.Add(Trim(Sql))
                    Sql = ""
                    Sql = IIf(RS("add1") & "" = "", "", RS("add1"))
                    If Trim(Sql) <> "" Then .Items.Add(Trim(Sql))
                    Sql = ""
                    Sql = IIf(RS("add2") & "" = "", "", RS("add2"))
                    If Trim(Sql) <> "" Then .Items.Add(Trim(Sql))
                    Sql = ""
                    Sql = IIf(RS("add3") & "" = "", "", RS("add3"))
                    If Trim(Sql) <> "" Then .Items.Add(Trim(Sql))
                    Sql = ""
                    Sql = IIf(RS("area") & "" = "", "", RS("area"))
                    If Trim(Sql) <> "" Then .Items.Add(Trim(Sql))
                    Sql = ""
                    ' City and pincode share one line, joined by three spaces. The line is added
                    ' only if the trimmed result is not empty.
                    Sql = IIf(RS("city") & "" = "", "", RS("city")) & "   " & IIf(RS("pincode") & "" = "", "", RS("pincode"))
                    If Trim(Sql) <> "" Then .Items.Add(Trim(Sql))
                    Sql = ""
                    Sql = IIf(RS("phone") & "" = "", "", RS("phone"))
                    If Trim(Sql) <> "" Then .Items.Add(Trim(Sql))
                    Sql = ""
                    Sql = IIf(RS("cell") & "" = "", "", RS("cell"))
                    If Trim(Sql) <> "" Then .Items.Add(Trim(Sql))
                    r = r + 1
                Loop
                ' r counts the customer rows read; a count of zero means the parsed code matched
                ' no customer.
                If r = 0 Then
                    MsgBox("Party Name Invalid")
                End If
                RS.Close()
            End With
            ViewState = True
            DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
            DateValid = False
            Call DateSessionValid()
            If DateValid = False Then
                Me.Close()
            End If
            ' After loading, focus lands on the first data row in column 6, headed "Credit". That
            ' column is never filled by either pass.
            Msf.Row = 1
            Msf.Col = 6
            Msf.Focus()
        End If
    End Sub
End Class
