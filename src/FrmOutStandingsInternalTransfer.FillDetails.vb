' Loads a customer's open bill balances for one branch into the Msf grid, filtered by the category
' chosen in CboColl. Outstanding entries are folded into one grid row per bill, against-customer
' and project code, with receipts, payments, balance, net weight and age in days. Those rows are
' written to a scratch table named after Node_ID, then read back with zero-balance rows dropped
' and shown again. Entries matching ERefNo, ERecIssNo and ERDate then fill the Credit column
' before calc1 and calc2 run. Last, the customer's name and address lines are loaded into LstName.
Imports System.Data.SqlClient

Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub FillDetails(ByVal ViewTF As Boolean)
        ' ViewState is set back to ViewTF only at the very end, so every Exit Sub taken on the way
        ' leaves it False.
        ViewState = False
        Dim Rs As SqlDataReader = Nothing
        Dim SqlStr As String
        Dim btrndate As Date
        SqlStr = ""
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        ' Only EntMode 1 builds a query; any other mode shows a message and returns before the
        ' grid is touched.
        If EntMode = 1 Then
            If UCase(Trim(CboColl.Text)) = "OUTSTANDING" Then
                ' Branch and customer codes are the text after the backtick in each combo, passed
                ' through Val: "Name `25" gives 25, and text with no backtick gives 0. The
                ' subquery keeps bills whose receipts ('R') minus all other amounts are nonzero.
                ' This branch also drops AD-flagged entries and bills that match undelivered JO
                ' orders in JewelOrder.
                SqlStr = "Select * from Outstanding Where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y' and isnull(Flag,'') not in('AD') and Billno not in(Select distinct OrderNo from " & TRANDB & ".Dbo.JewelOrder where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JO%' and isnull(delivered,'')<>'Y') and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            ElseIf UCase(Trim(CboColl.Text)) = "ADVANCE" Then
                ' Same open-bill test, but only bills that have AD-flagged entries are kept.
                SqlStr = "Select * from Outstanding Where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y' and isnull(Flag,'') in('AD')  and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            ElseIf UCase(Trim(CboColl.Text)) = "ORDERADVANCE" Then
                ' Only bills starting with JO that match an undelivered, non-de order in
                ' JewelOrder.
                SqlStr = "Select * from Outstanding Where isnull(de,'')<>'Y' and isnull(BillNo,'') like 'JO%' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y' and Billno in(Select distinct OrderNo from " & TRANDB & ".Dbo.JewelOrder where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JO%' and isnull(delivered,'')<>'Y') and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            Else
                ' No category filter: every open bill of the customer in the branch.
                SqlStr = "Select * from Outstanding Where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            End If
        Else
            MsgBox("Edit Not Allowed")
            Exit Sub
        End If
        Rs = SKDATA(SqlStr, TranCon)
        ' First pass: groups the raw entries in the grid so they can be written to the scratch
        ' table.
        With Msf
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 12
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
            .Item(.Row, 10) = "BillDate"
            .Item(.Row, 11) = "Weight"
            ' Hidden columns 7 to 11 carry the bill key, date and weight that the scratch table
            ' and the Credit lookup later rely on.
            .Cols(7).Width = 0
            .Cols(8).Width = 0
            .Cols(9).Width = 0
            .Cols(10).Width = 0
            .Cols(11).Width = 0
            Dim PrevBillNo As String
            PrevBillNo = ""
            StrAgainstCode = 0
            StrProjectCode = 0
            Do While Rs.Read
                ' A new grid row starts whenever bill number, against-customer code or project
                ' code changes. This works because the query is ordered by those keys, so each
                ' group arrives as consecutive rows.
                If UCase(Trim(PrevBillNo)) <> UCase(Trim(CStr(Rs!billno & ""))) Or Val(StrAgainstCode) <> Val(Trim(CStr(Rs!AgainstCusCode & ""))) Or Val(StrProjectCode) <> Val(Rs!ProjectCode & "") Then
                    btrndate = Format(Rs!Rdate, "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    btrndate = Format(Rs!Rdate, "dd/MMM/yyyy")
                    PrevBillNo = CStr(Rs!billno & "")
                    .Item(.Row, 0) = Format(Rs!RDate, "dd/MMM/yyyy")
                    .Item(.Row, 7) = Rs!BillNo & ""
                    .Item(.Row, 8) = Val(Rs!AgainstCusCode & "")
                    .Item(.Row, 9) = Val(Rs!ProjectCode & "")
                    If Trim(Rs!BillDate & "") <> "" Then
                        .Item(.Row, 10) = Format(Rs!BillDate, "dd/MMM/yyyy")
                    Else
                        .Item(.Row, 10) = ""
                    End If
                    ' Falls back to RecIssNo when the entry has no invoice number.
                    .Item(.Row, 1) = IIf(Trim(Rs!InvoiceNo & "") = "", Trim(Rs!RecIssNo & ""), Trim(Rs!InvoiceNo & ""))
                    StrProjectCode = Val(Trim(Rs!ProjectCode & ""))
                    StrAgainstCode = Val(Trim(Rs!AgainstCusCode & ""))
                End If
                If Val(Rs!RefNo & "") = Val(ERefNo) And Val(Rs!RecIssNo & "") = Val(ERecIssNo) And UCase(Format(Rs!RDate, "dd/MMM/yyyy")) = UCase(Trim(ERDate)) And EntMode <> 1 Then
                Else
                    ' Receipts ('R') add their amount to column 4 and their weight to column 11.
                    ' Any other RecIss adds to payments in column 3 and subtracts its weight, so
                    ' column 11 holds net weight.
                    If UCase(Trim(Rs!RecIss & "")) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(Rs!Amount & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Rs!Amount & ""), "0.00")
                        .Item(.Row, 11) = Format(Val(.Item(.Row, 11)) + Val(Rs!Weight & ""), "0.000")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(Rs!Amount & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Rs!Amount & ""), "0.00")
                        .Item(.Row, 11) = Format(Val(.Item(.Row, 11)) - Val(Rs!Weight & ""), "0.000")
                    End If
                End If
                ' Balance is recomputed on every entry, so it is current after the group's last
                ' row. Example: R 500 and I 200 on one bill give receipt 500.00, payment 200.00,
                ' balance 300.00.
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Days runs from the group's first RDate to DtpTranDate; a bill first dated 10
                ' days before the transaction date shows 10.
                .Item(.Row, 2) = DateDiff(DateInterval.Day, btrndate, DtpTranDate.Value)
            Loop
            ' Running totals: TxtTotCr sums receipts, TxtTotDr sums payments, and the balance is
            ' their difference.
            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
        End With
        Rs.Close()
        Dim T As Long = 0
        Dim Strval As String
        ' The scratch table's name ends in Node_ID, so each node works in a table of its own.
        SKCLEAR("OutStandRec" & Trim(Node_ID), TranCon)
        SKCREATE("Create Table OutStandRec" & Trim(Node_ID) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(50),InvoiceNo varchar(50),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int,AgainstCusCode decimal(20,5),ProjectCode int,BillDate smalldatetime,Weight Decimal(15,3))", TranCon)
        With Msf
            ' Starts at 1 to skip the header row.
            For T = 1 To .Rows.Count - 1
                .Row = T
                SqlStr = "RDate,"
                Strval = "'" & Trim(.Item(.Row, 0)) & "',"
                SqlStr = SqlStr & "BillNo,"
                Strval = Strval & "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"
                ' BillDate is left out of the column list when blank, so the column keeps no value
                ' instead of an empty string.
                If Trim(.Item(.Row, 10)) <> "" Then
                    SqlStr = SqlStr & "BillDate,"
                    Strval = Strval & "'" & Trim(.Item(.Row, 10)) & "',"
                End If
                SqlStr = SqlStr & "AgainstCusCode,"
                Strval = Strval & Val(.Item(.Row, 8)) & ","
                SqlStr = SqlStr & "ProjectCode,"
                Strval = Strval & Val(.Item(.Row, 9)) & ","
                SqlStr = SqlStr & "InvoiceNo,"
                Strval = Strval & "'" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "',"
                SqlStr = SqlStr & "Credit,"
                ' Payment (column 3) is stored as Credit and Receipt (column 4) as Debit. The
                ' read-back below adds Debit to column 4 and Credit to column 3, so each value
                ' returns to the column it came from.
                Strval = Strval & Format(Val(.Item(.Row, 3)), "0.00") & ","
                SqlStr = SqlStr & "Debit,"
                Strval = Strval & Format(Val(.Item(.Row, 4)), "0.00") & ","
                SqlStr = SqlStr & "Balance,"
                Strval = Strval & Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") & ","
                SqlStr = SqlStr & "Weight,"
                Strval = Strval & Format(Val(.Item(.Row, 11)), "0.000") & ","
                SqlStr = SqlStr & "Days"
                Strval = Strval & Val(Trim(.Item(.Row, 2))) & ""
                ' A failed insert stops the whole load, leaving the grid showing the first-pass
                ' rows.
                If SKCREATE("Insert into OutStandRec" & Trim(Node_ID) & "(" & SqlStr & ") values (" & Strval & ")", TranCon) = False Then
                    MsgBox("Error Occured Kindly Retry")
                    Exit Sub
                End If
            Next T
        End With
        ' Totals are cleared and rebuilt from the filtered scratch rows.
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        ' Keeps rows with a nonzero credit-debit difference or a nonzero balance, now ordered by
        ' date first.
        SqlStr = "Select * from OutstandRec" & Trim(Node_ID) & "  where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0)  Order by  RDate,BillNo,Againstcuscode"

        Rs = SKDATA(SqlStr, TranCon)
        With Msf
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 12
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
            .Item(.Row, 10) = "BillDate"
            .Item(.Row, 11) = "Weight"
            .Cols(7).Width = 0
            .Cols(8).Width = 0
            .Cols(9).Width = 0
            .Cols(10).Width = 0
            .Cols(11).Width = 0
            Dim PrevBillNo As String
            PrevBillNo = ""
            StrAgainstCode = 0
            StrProjectCode = 0
            ' Second pass: the same grouping as above, but over scratch rows, so each row normally
            ' forms its own group.
            Do While Rs.Read
                If UCase(Trim(PrevBillNo)) <> UCase(Trim(CStr(Rs!billno & ""))) Or Val(StrAgainstCode) <> Val(Trim(CStr(Rs!AgainstCusCode & ""))) Or Val(StrProjectCode) <> Val(Rs!ProjectCode & "") Then
                    btrndate = Format(Rs!Rdate, "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    btrndate = Format(Rs!Rdate, "dd/MMM/yyyy")
                    PrevBillNo = CStr(Rs!billno & "")
                    .Item(.Row, 0) = Format(Rs!RDate, "dd/MMM/yyyy")
                    .Item(.Row, 7) = Trim(Rs!BillNo & "")
                    .Item(.Row, 8) = Val(Rs!AgainstCusCode & "")
                    .Item(.Row, 9) = Val(Rs!ProjectCode & "")
                    If Trim(Rs!BillDate & "") <> "" Then
                        .Item(.Row, 10) = Format(Rs!BillDate, "dd/MMM/yyyy")
                    Else
                        .Item(.Row, 10) = ""
                    End If
                    .Item(.Row, 1) = Trim(Rs!InvoiceNo & "")
                    StrProjectCode = Val(Trim(Rs!ProjectCode & ""))
                    StrAgainstCode = Val(Trim(Rs!AgainstCusCode & ""))
                End If

                ' Column 4 takes the value stored as Debit, column 3 the value stored as Credit
                ' (see the insert mapping above).
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(Rs!Debit & ""), "0.00")
                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Rs!Debit & ""), "0.00")

                .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(Rs!Credit & ""), "0.00")
                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Rs!Credit & ""), "0.00")

                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                .Item(.Row, 11) = Format(Val(.Item(.Row, 11)) + Val(Rs!Weight & ""), "0.000")
                ' Zeros are blanked for display only. Val("") is 0, so later sums over these cells
                ' still work.
                If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                ' Days comes from the scratch table as stored, not recomputed.
                .Item(.Row, 2) = Val(Rs!Days & "")
                .TopRow = 1
            Loop
        End With
        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
        Rs.Close()

        ' Loads the project combo for SeleProjectCodeS from MainCon and selects the first entry if
        ' one exists.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=" & SeleProjectCodeS & "", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If

        ' The rest runs only when the grid has at least one data row below the header.
        If Msf.Rows.Count <= 1 Then
        Else
            ' Reads the entries of this customer posted under ERefNo, ERecIssNo and ERDate.
            SqlStr = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and RefNo=" & Val(ERefNo) & " and RecIssNo=" & Val(ERecIssNo) & " and RDate='" & Replace(Trim(ERDate), "'", "''") & "' and isnull(Billno,'')<>'' Order by BillNo,RDate"
            Rs = SKDATA(SqlStr, TranCon)
            Do While Rs.Read
                With Msf
                    Dim m As Integer
                    m = -1
                    For m = 1 To .Rows.Count - 1
                        ' Matches on bill number alone. Column 6 is assigned, not summed, so if
                        ' two entries hit the same bill, the later one in BillNo, RDate order
                        ' wins.
                        If UCase(Trim(.Item(m, 7) & "")) = UCase(Trim(Rs!BillNo & "")) Then
                            If UCase(Trim(Rs!RecISs & "")) = "R" Then
                                ' Receipts are stored positive and other entries negative: R 150
                                ' gives 150, I 150 gives -150.
                                .Item(m, 6) = Val(Rs!Amount & "")
                            Else
                                .Item(m, 6) = Val(Rs!Amount & "") * -1
                            End If
                        End If
                    Next m
                End With
            Loop
            Rs.Close()
            ' calc1 and calc2 run only after column 6 has been filled from these entries.
            calc1()

            calc2()
            Msf.Visible = True
        End If
        With LstName
            .Items.Clear()
            .Clear()
            ' Reads the customer from MainCon, adding the first DealerSeal found for that code in
            ' AcHeadMaster.
            Rs = SKDATA("select *,(select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer d where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            r = 0
            Do While Rs.Read
                ' Clearing inside the loop means only the last customer row read stays in the
                ' list.
                .Clear()
                ' The customer name becomes the list's single 500-wide column header; the detail
                ' lines below are items.
                .Columns.Add(IIf((Rs!cusname & "") = "", "", Rs!cusname), 500, HorizontalAlignment.Left)
                SqlStr = ""
                SqlStr = IIf((Rs!DealerSeal & "") = "", "", Rs!DealerSeal)
                ' Each nonblank field is added as its own line, in fixed order: DealerSeal, sof,
                ' cof, door number, three address lines, area, city with pincode, phone, cell.
                If Trim(SqlStr) <> "" Then .Items.Add(Trim(SqlStr))
                SqlStr = ""
                SqlStr = IIf((Rs!sof & "") = "", "", Rs!sof)
                If Trim(SqlStr) <> "" Then .Items.Add(Trim(SqlStr))
                SqlStr = ""
                SqlStr = IIf((Rs!cof & "") = "", "", Rs!cof)
                If Trim(SqlStr) <> "" Then .Items.Add(Trim(SqlStr))
                SqlStr = ""
                SqlStr = IIf((Rs!doorno & "") = "", "", Rs!doorno)
                If Trim(SqlStr) <> "" Then .Items.Add(Trim(SqlStr))
                SqlStr = ""
                SqlStr = IIf((Rs!add1 & "") = "", "", Rs!add1)
                If Trim(SqlStr) <> "" Then .Items.Add(Trim(SqlStr))
                SqlStr = ""
                SqlStr = IIf((Rs!add2 & "") = "", "", Rs!add2)
                If Trim(SqlStr) <> "" Then .Items.Add(Trim(SqlStr))
                SqlStr = ""
                SqlStr = IIf((Rs!add3 & "") = "", "", Rs!add3)
                If Trim(SqlStr) <> "" Then .Items.Add(Trim(SqlStr))
                SqlStr = ""
                SqlStr = IIf((Rs!area & "") = "", "", Rs!area)
                If Trim(SqlStr) <> "" Then .Items.Add(Trim(SqlStr))
                SqlStr = ""
                ' City and pincode share one line with three spaces between; Trim drops the
                ' padding when either is blank.
                SqlStr = IIf((Rs!city & "") = "", "", Rs!city) & "   " & IIf((Rs!pincode & "") = "", "", Rs!pincode)
                If Trim(SqlStr) <> "" Then .Items.Add(Trim(SqlStr))
                SqlStr = ""
                SqlStr = IIf((Rs!phone & "") = "", "", Rs!phone)
                If Trim(SqlStr) <> "" Then .Items.Add(Trim(SqlStr))
                SqlStr = ""
                SqlStr = IIf((Rs!cell & "") = "", "", Rs!cell)
                If Trim(SqlStr) <> "" Then .Items.Add(Trim(SqlStr))
                ' r counts customer rows so an unknown code can be reported after the loop.
                r = r + 1
            Loop
            If r = 0 Then
                MsgBox("Party Name Invalid")
            End If
            Rs.Close()
        End With
        ViewState = ViewTF
        ' In view mode, focus moves to the first data row's Credit column.
        If ViewTF = True Then
            Msf.Row = 1
            Msf.Col = 6
            Msf.Focus()
        End If
    End Sub
End Class
