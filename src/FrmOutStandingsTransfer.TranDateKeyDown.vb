' Handles keys pressed on the transaction-date picker of the outstanding-transfer form. Enter
' checks the date against the financial-year range on MainForm and moves on to the cash counter.
' F3 loads the selected party's unsettled bills from Outstanding into the grid, one row per bill,
' against-customer and project group. It then copies those rows into a per-node report table and
' reads them back to rebuild the grid in date order, and finally fills the project combo and the
' party's address list. CurrBill, StrAgainstCode and StrProjectCode hold the key of the group
' being built, and TxtTotCr, TxtTotDr and TxtTotBal hold the running totals.
Imports System.Data.SqlClient

Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Enter and F3 do anything here; every other key falls through.
    ''' </summary>
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Both bounds are inclusive, so a date equal to the first or last day of the financial
            ' year passes.
            If DtpTranDate.Value > MainForm.DtpFinancialYearToDate.Value Then
                MsgBox("Mis Matching Financial Year")
                DtpTranDate.Focus()
                Exit Sub
            ElseIf DtpTranDate.Value < MainForm.DtpFinancialYearFrDate.Value Then
                MsgBox("Mis Matching Financial Year")
                DtpTranDate.Focus()
                Exit Sub
            End If
            ' When a cash counter is already chosen, the same Enter event is passed straight into
            ' its KeyDown handler, so validation continues down the form without another keypress.
            If CboCashCounter.Text <> "" Then
                CboCashCounter_KeyDown(CboCashCounter, e)
            Else
                CboCashCounter.Focus()
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            Dim dr As SqlDataReader
            Dim Str As String = ""
            ' The party code is the text after the first backtick in CmbParty.Text, so "Name`105"
            ' gives 105. With no backtick, InStr returns 0, Mid starts at 1, and Val of a plain
            ' name gives 0, which is rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")

                ' The form closes unless DateSessionValid leaves DateValid True after the date is
                ' reset to today.
                DateValid = False : DateSessionValid()
                If Not DateValid Then Me.Close()
                CmbParty.Focus()
                Exit Sub
            End If
            ' ViewState stays False while the grid is being rebuilt and is set True only once
            ' loading finishes.
            ViewState = False
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            ' Only bills whose receipts minus issues are non-zero and dated on or before the
            ' transaction date are listed. Sorting on BillNo, AgainstCusCode, ProjectCode and RDate
            ' keeps each group's rows together, so the loop below sees the earliest date first.
            Str = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' and RDate<='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            dr = SKDATA(Str, TranCon)
            With Msf
                .Clear()
                ' Only the header row is kept. Columns 7 to 9 hold each row's group key and are
                ' hidden by zero width.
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
            End With
            Dim ID As DateTime
            Dim CurrBill As String
            CurrBill = ""
            ' The query excludes empty bill numbers, so these starting values make the first
            ' record always open a new row.
            StrAgainstCode = 0
            StrProjectCode = 0
            While dr.Read
                ' A new grid row starts whenever the trimmed, case-insensitive bill number, the
                ' against code or the project code changes. Because the query sorts on those keys
                ' and then RDate, each group is contiguous and ID keeps the group's earliest date.
                If UCase(Trim(CurrBill)) <> UCase(Trim(dr!billno & "")) Or Val(StrAgainstCode) <> Val(Trim(dr!AgainstCusCode & "")) Or Val(StrProjectCode) <> Val(dr!ProjectCode & "") Then
                    ID = Format(dr!Rdate, "dd/MMM/yyyy")
                    With Msf
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        ID = Format(dr!Rdate, "dd/MMM/yyyy")
                        CurrBill = dr!billno & ""

                        .Item(.Row, 0) = Format(dr!RDate, "dd/MMM/yyyy")
                        .Item(.Row, 7) = dr!BillNo & ""
                        .Item(.Row, 8) = Val(dr!AgainstCuscode & "")
                        .Item(.Row, 9) = Val(dr!Projectcode & "")
                        .Item(.Row, 1) = IIf(Trim(dr!InvoiceNo & "") = "", Trim(dr!RecIssNo & ""), Trim(dr!InvoiceNo & ""))
                        StrProjectCode = Val(Trim(dr!Projectcode & ""))
                        StrAgainstCode = Val(Trim(dr!againstcuscode & ""))
                    End With
                End If
                ' Records marked R add to Receipt (column 4) and the credit total, and all others
                ' add to Payment (column 3) and the debit total. For example, R 500 then I 200
                ' gives Receipt 500.00, Payment 200.00 and Balance 300.00.
                If UCase(Trim(dr!RecIss & "")) = "R" Then
                    Msf.Item(Msf.Row, 4) = Format(Val(Msf.Item(Msf.Row, 4)) + Val(dr!Amount & ""), "0.00")

                    TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(dr!Amount & ""), "0.00")
                Else
                    Msf.Item(Msf.Row, 3) = Format(Val(Msf.Item(Msf.Row, 3)) + Val(dr!Amount & ""), "0.00")
                    TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(dr!Amount & ""), "0.00")
                End If
                Msf.Item(Msf.Row, 5) = Format(Val(Msf.Item(Msf.Row, 4)) - Val(Msf.Item(Msf.Row, 3)), "0.00")
                ' Days counts from the group's first date to the transaction date, so 01/Jan to
                ' 31/Jan gives 30. The week arguments do not affect a day interval.
                Msf.Item(Msf.Row, 2) = DateDiff(DateInterval.Day, ID, DtpTranDate.Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            End While
            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")

            Dim Cols As String = ""

            ' The report table name carries Node_ID. It is cleared and then created again on every
            ' F3 run, so it holds only this run's rows.
            SKCLEAR("OutStandRec" & Trim(Node_ID), RepTranCon)
            SKCREATE("Create Table  " & RepTranDB & ".Dbo.OutStandRec" & Trim(Node_ID) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(50),InvoiceNo varchar(50),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int,AgainstCusCode decimal(20,5),ProjectCode int)", TranCon)
            Dim Msf1 As C1.Win.C1FlexGrid.C1FlexGrid
            ' Msf1 refers to the same grid object as Msf, so setting Msf1.Row also moves the row
            ' in Msf.
            Msf1 = Msf
            ' Row 0 is the header and is skipped.
            For I As Long = 1 To Msf1.Rows.Count - 1
                Msf1.Row = I
                Cols = "RDate,"
                Str = "'" & Trim(Msf1.Item(Msf1.Row, 0)) & "',"
                Cols = Cols & "BillNo,"
                ' Single quotes are doubled so that bill and invoice numbers stay valid SQL string
                ' literals.
                Str = Str & "'" & Replace(Trim(Msf1.Item(Msf1.Row, 7)), "'", "''") & "',"
                Cols = Cols & "AgainstCusCode,"
                Str = Str & Val(Msf1.Item(Msf1.Row, 8)) & ","
                Cols = Cols & "ProjectCode,"
                Str = Str & Val(Msf1.Item(Msf1.Row, 9)) & ","
                Cols = Cols & "InvoiceNo,"
                Str = Str & "'" & Replace(Trim(Msf1.Item(Msf1.Row, 1)), "'", "''") & "',"
                Cols = Cols & "Credit,"
                ' Payment (column 3) is stored as Credit and Receipt (column 4) as Debit, so
                ' Balance is Debit minus Credit. The read-back below reverses this mapping.
                Str = Str & Format(Val(Msf1.Item(Msf1.Row, 3)), "0.00") & ","
                Cols = Cols & "Debit,"
                Str = Str & Format(Val(Msf1.Item(Msf1.Row, 4)), "0.00") & ","
                Cols = Cols & "Balance,"
                Str = Str & Format(Val(Msf1.Item(Msf1.Row, 4)) - Val(Msf1.Item(Msf1.Row, 3)), "0.00") & ","
                Cols = Cols & "Days"
                Str = Str & Val(Trim(Msf1.Item(Msf1.Row, 2))) & ""
                ' Insertion stops at the first failed insert, and rows already inserted stay in
                ' the table.
                If SKCREATE("Insert into  " & RepTranDB & ".Dbo.OutStandRec" & Trim(Node_ID) & "(" & Cols & ") values (" & Str & ")", TranCon) = False Then
                    MsgBox("Error Occured Kindly Retry")
                    DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
                    DateValid = False : DateSessionValid()
                    If Not DateValid Then Me.Close()
                    Exit Sub
                End If
            Next
            Msf1 = Nothing
            ' The totals are cleared because they are summed again from the report table.
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            ' Only rows with a non-zero balance are read back, ordered by RDate first, so the
            ' final grid is in date order rather than bill order.
            Str = "Select * from  " & RepTranDB & ".Dbo.OutStandRec" & Trim(Node_ID) & "  where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0)  Order by  RDate,BillNo,Againstcuscode"
            dr = SKDATA(Str, TranCon)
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
            End With
            CurrBill = ""
            StrAgainstCode = 0
            StrProjectCode = 0
            While dr.Read
                ' The same grouping rule applies here. The Days value comes from the stored column
                ' instead of being computed again.
                If UCase(Trim(CurrBill)) <> UCase(Trim(dr!billno & "")) Or Val(StrAgainstCode) <> Val(Trim(dr!AgainstCusCode & "")) Or Val(StrProjectCode) <> Val(dr!ProjectCode & "") Then
                    ID = Format(dr!Rdate, "dd/MMM/yyyy")
                    With Msf
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        ID = Format(dr!Rdate, "dd/MMM/yyyy")
                        CurrBill = dr!billno & ""

                        .Item(.Row, 0) = Format(dr!RDate, "dd/MMM/yyyy")
                        .Item(.Row, 7) = Trim(dr!BillNo & "")
                        .Item(.Row, 8) = Val(dr!AgainstCuscode & "")
                        .Item(.Row, 9) = Val(dr!Projectcode & "")
                        .Item(.Row, 1) = Trim(dr!InvoiceNo & "")
                        StrProjectCode = Val(Trim(dr!Projectcode & ""))
                        StrAgainstCode = Val(Trim(dr!AgainstCusCode & ""))
                    End With
                End If
                ' Debit goes back into Receipt and Credit into Payment. Zero amounts are blanked
                ' only after Balance has been computed from them.
                Msf.Item(Msf.Row, 4) = Format(Val(Msf.Item(Msf.Row, 4)) + Val(dr!Debit & ""), "0.00")
                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(dr!Debit & ""), "0.00")
                Msf.Item(Msf.Row, 3) = Format(Val(Msf.Item(Msf.Row, 3)) + Val(dr!Credit & ""), "0.00")
                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(dr!Credit & ""), "0.00")
                Msf.Item(Msf.Row, 5) = Format(Val(Msf.Item(Msf.Row, 4)) - Val(Msf.Item(Msf.Row, 3)), "0.00")
                If Val(Msf.Item(Msf.Row, 3)) = 0 Then Msf.Item(Msf.Row, 3) = ""
                If Val(Msf.Item(Msf.Row, 4)) = 0 Then Msf.Item(Msf.Row, 4) = ""
                If Val(Msf.Item(Msf.Row, 5)) = 0 Then Msf.Item(Msf.Row, 5) = ""
                Msf.Item(Msf.Row, 2) = Val(dr!Days & "")
                ' This keeps the first data row scrolled into view as rows are added.
                Msf.TopRow = 1
            End While

            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")

            ' The project combo is filled for SeleProjectCodeS, and its first item is selected
            ' when it has any.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=" & SeleProjectCodeS & "", MainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If


            With LstName
                .Items.Clear()
                .Clear()
            End With
            Dim CNT As Integer
            ' The customer is looked up by the same backtick-derived party code, on MainCon rather
            ' than TranCon.
            dr = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
            CNT = 0
            ' Each matching customer clears the list again, sets the customer name as the column
            ' header and adds one item for each non-empty address or phone field. City and pincode
            ' share one line, separated by three spaces.
            While dr.Read
                With LstName
                    .Clear()
                    .Columns.Add(IIf(dr.Item("cusname") & "" = "", "", dr.Item("cusname")), 500, HorizontalAlignment.Left)
                    Str = ""
                    Str = IIf(dr.Item("sof") & "" = "", "", dr.Item("sof"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(dr.Item("cof") & "" = "", "", dr.Item("cof"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(dr.Item("doorno") & "" = "", "", dr.Item("doorno"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(dr.Item("add1") & "" = "", "", dr.Item("add1"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(dr.Item("add2") & "" = "", "", dr.Item("add2"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(dr.Item("add3") & "" = "", "", dr.Item("add3"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(dr.Item("area") & "" = "", "", dr.Item("area"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(dr.Item("city") & "" = "", "", dr.Item("city")) & "   " & IIf(dr.Item("pincode") & "" = "", "", dr.Item("pincode"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(dr.Item("phone") & "" = "", "", dr.Item("phone"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                    Str = ""
                    Str = IIf(dr.Item("cell") & "" = "", "", dr.Item("cell"))
                    If Trim(Str) <> "" Then .Items.Add(Trim(Str))


                End With
                CNT = CNT + 1
            End While
            ' CNT counts the matching customers, so zero means the code matched no customer.
            If CNT = 0 Then
                MsgBox("Party Name Invalid")
            End If
            dr.Close()
            ViewState = True
            ' After loading, the date is reset to today and the session check runs again. The
            ' handler exits if the form is closed.
            DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
            DateValid = False : DateSessionValid()
            If Not DateValid Then Me.Close() : Exit Sub

            ' When any data rows exist, focus goes to the Credit column of the first data row.
            If Msf.Rows.Count > 1 Then Msf.Row = 1 : Msf.Col = 6 : Msf.Focus()
            Exit Sub

        End If
    End Sub

End Class
