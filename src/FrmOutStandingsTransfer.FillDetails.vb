' Loads a party's open bills for one branch into the Msf grid in two passes. Outstanding rows are
' first grouped into one grid row per bill, against-customer and project. Those rows are written
' to a per-node scratch table, OutStandRec plus Node_ID. The table is then read back, keeping only
' unbalanced rows, to rebuild the grid in date order. Amounts from the entry identified by ERefNo,
' ERecIssNo and ERDate are then placed on matching bills before calc1 and calc2 run. Finally, the
' party's name and address lines are listed in LstName.
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' ViewTF is applied to ViewState only at the very end, and it decides whether the grid takes
    ''' focus.
    ''' </summary>
    Private Sub FillDetails(ByVal ViewTF As Boolean)
        Dim DtTrans As Date
        ' ViewState stays False for the whole load, and any early exit leaves it False.
        ViewState = False
        Dim RSPRNew As SqlClient.SqlDataReader = Nothing
        Dim SQry As String
        Dim StrBillNo As String
        SQry = ""
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        Dim StrSql As String
        ' Only EntMode 1 loads data. Any other mode shows a message and exits with the three total
        ' boxes already cleared and the grid untouched.
        If EntMode = 1 Then
            ' Each query reads the code after the backtick in the combo text. For example, with
            ' "Main`3" InStr gives 5 and Mid from 6 yields "3", so the code is 3; with no backtick
            ' Val reads the whole text. The HAVING clause keeps only bills whose signed sum (R
            ' counts plus, everything else minus) is nonzero, so receipts of 1000 against issues
            ' of 1000 drop out. OUTSTANDING also excludes AD-flagged bills and bills that are
            ' undelivered JO orders in JewelOrder.
            If UCase(Trim(CboColl.Text)) = "OUTSTANDING" Then
                SQry = "Select * from Outstanding Where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y' and isnull(Flag,'') not in('AD') and Billno not in(Select distinct OrderNo from " & TRANDB & ".Dbo.JewelOrder where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JO%' and isnull(delivered,'')<>'Y') and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            ElseIf UCase(Trim(CboColl.Text)) = "ADVANCE" Then
                ' ADVANCE keeps only bills flagged AD.
                SQry = "Select * from Outstanding Where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y' and isnull(Flag,'') in('AD')  and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            ElseIf UCase(Trim(CboColl.Text)) = "ORDERADVANCE" Then
                ' ORDERADVANCE keeps only JO bills that are still undelivered orders in
                ' JewelOrder.
                SQry = "Select * from Outstanding Where isnull(de,'')<>'Y' and isnull(BillNo,'') like 'JO%' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y' and Billno in(Select distinct OrderNo from " & TRANDB & ".Dbo.JewelOrder where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JO%' and isnull(delivered,'')<>'Y') and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            Else
                ' Any other collection type keeps every open bill regardless of flag.
                SQry = "Select * from Outstanding Where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            End If
        Else
            MsgBox("Edit Not Allowed")
            Exit Sub
        End If

        RSPRNew = SKDATA(SQry, TranCon)

        ' Row 0 is the header. Columns 7 to 11 are hidden with zero width but carry the grouping
        ' keys, bill date and weight that the scratch-table insert reads back.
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
            StrBillNo = ""
            ' The query orders rows by BillNo, Againstcuscode and ProjectCode, so each key
            ' combination arrives contiguously. A change in any of the three keys starts a new
            ' grid row. The first record always starts one, because the query excludes empty bill
            ' numbers.
            StrAgainstCode = 0
            StrProjectCode = 0
            While RSPRNew.Read
                If UCase(Trim(StrBillNo)) <> UCase(Trim(RSPRNew("billno") & "")) Or Val(StrAgainstCode) <> Val(Trim(RSPRNew("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(RSPRNew("ProjectCode") & "") Then
                    ' DtTrans keeps the RDate of the group's first record, which is its earliest
                    ' because RDate is the last sort key. Days is measured from this date.
                    DtTrans = Format(RSPRNew("Rdate"), "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    DtTrans = Format(RSPRNew("Rdate"), "dd/MMM/yyyy")
                    StrBillNo = RSPRNew("billno") & ""
                    .Item(.Row, 0) = Format(RSPRNew("RDate"), "dd/MMM/yyyy")
                    .Item(.Row, 7) = RSPRNew("BillNo") & ""
                    .Item(.Row, 8) = Val(RSPRNew("AgainstCuscode") & "")
                    .Item(.Row, 9) = Val(RSPRNew("Projectcode") & "")
                    If Trim(RSPRNew("BillDate") & "") <> "" Then
                        .Item(.Row, 10) = Format(RSPRNew("BillDate"), "dd/MMM/yyyy")
                    Else
                        .Item(.Row, 10) = ""
                    End If
                    ' InvNo shows InvoiceNo, falling back to RecIssNo when InvoiceNo is blank.
                    .Item(.Row, 1) = IIf(Trim(RSPRNew("InvoiceNo") & "") = "", Trim(RSPRNew("RecIssNo") & ""), Trim(RSPRNew("InvoiceNo") & ""))
                    StrProjectCode = Val(Trim(RSPRNew("Projectcode") & ""))
                    StrAgainstCode = Val(Trim(RSPRNew("againstcuscode") & ""))
                End If
                ' Records with RecIss R add their Amount to Receipt and to the credit total, and
                ' add their Weight. All other records add to Payment and the debit total, and
                ' subtract their Weight.
                If (Val(RSPRNew("RefNo") & "") = Val(ERefNo) And Val(RSPRNew("RecIssNo") & "") = Val(ERecIssNo) And UCase(Format(RSPRNew("RDate"), "dd/MMM/yyyy")) = UCase(Trim(ERDate)) And EntMode <> 1) Then
                ElseIf UCase(Trim(RSPRNew("RecIss") & "")) = "R" Then
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RSPRNew("Amount") & ""), "0.00")
                    TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(RSPRNew("Amount") & ""), "0.00")
                    .Item(.Row, 11) = Format(Val(.Item(.Row, 11)) + Val(RSPRNew("Weight") & ""), "0.000")
                Else
                    .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(RSPRNew("Amount") & ""), "0.00")
                    TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(RSPRNew("Amount") & ""), "0.00")
                    .Item(.Row, 11) = Format(Val(.Item(.Row, 11)) - Val(RSPRNew("Weight") & ""), "0.000")
                End If
                ' Balance is Receipt minus Payment and is recomputed after every record. For
                ' example, Receipt 500 and Payment 200 give 300.
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Days counts from the group's first RDate to DtpTranDate. RDate 01/Jan/2020 with
                ' tran date 11/Jan/2020 gives 10.
                .Item(.Row, 2) = DateDiff(DateInterval.Day, DtTrans, DtpTranDate.Value)
            End While
            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
        End With
        RSPRNew.Close()
        Dim TmpI As Long
        TmpI = 0
        Dim nStrSql As String
        ' The table name carries Node_ID, so each node uses its own scratch table. SKCLEAR runs on
        ' that name before SKCREATE builds it again.
        SKCLEAR("OutStandRec" & Trim(Node_ID), TranCon)
        SKCREATE("Create Table OutStandRec" & Trim(Node_ID) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(50),InvoiceNo varchar(50),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int,AgainstCusCode decimal(20,5),ProjectCode int,BillDate smalldatetime,Weight Decimal(15,3))", TranCon)
        With Msf
            ' Each grid data row becomes one scratch row. nStrSql collects the column list and
            ' StrSql the matching values, so both must grow in the same order.
            For TmpI = 1 To .Rows.Count - 1
                .Row = TmpI
                nStrSql = "RDate,"
                ' Dates are inserted as dd/MMM/yyyy text, and text values have single quotes
                ' doubled.
                StrSql = "'" & Trim(.Item(.Row, 0)) & "',"
                nStrSql = nStrSql & "BillNo,"
                StrSql = StrSql & "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"
                ' BillDate is left out of both lists when blank, so that column stays NULL for the
                ' row.
                If Trim(.Item(.Row, 10)) <> "" Then
                    nStrSql = nStrSql & "BillDate,"
                    StrSql = StrSql & "'" & Trim(.Item(.Row, 10)) & "',"
                End If
                nStrSql = nStrSql & "AgainstCusCode,"
                StrSql = StrSql & Val(.Item(.Row, 8)) & ","
                nStrSql = nStrSql & "ProjectCode,"
                StrSql = StrSql & Val(.Item(.Row, 9)) & ","
                nStrSql = nStrSql & "InvoiceNo,"
                StrSql = StrSql & "'" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "',"
                nStrSql = nStrSql & "Credit,"
                ' Payment (column 3) is stored as Credit and Receipt (column 4) as Debit. The
                ' reload reads Debit back into Receipt and Credit into Payment, so the two
                ' mappings must change together.
                StrSql = StrSql & "" & Format(Val(.Item(.Row, 3)), "0.00") & ","
                nStrSql = nStrSql & "Debit,"
                StrSql = StrSql & "" & Format(Val(.Item(.Row, 4)), "0.00") & ","
                nStrSql = nStrSql & "Balance,"
                ' The stored Balance is Receipt minus Payment, the same value as grid column 5.
                StrSql = StrSql & "" & Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") & ","
                nStrSql = nStrSql & "Weight,"
                StrSql = StrSql & "" & Format(Val(.Item(.Row, 11)), "0.000") & ","
                ' Days is added last without a trailing comma, which closes both lists evenly.
                nStrSql = nStrSql & "Days"
                StrSql = StrSql & Val(Trim(.Item(.Row, 2)))
                ' A failed insert exits with the grid and totals still holding the first pass and
                ' ViewState still False.
                If SKCREATE("Insert into OutStandRec" & Trim(Node_ID) & "(" & nStrSql & ") values (" & StrSql & ")", TranCon) = False Then
                    MsgBox("Error Occured Kindly Retry")
                    Exit Sub
                End If
            Next
        End With
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        ' A row is dropped only when its Credit equals its Debit and its Balance is zero. Dropped
        ' rows add equally to both totals, so the recomputed balance keeps the first pass's value
        ' even if the credit and debit totals shrink. The RDate-first ordering lists bills by
        ' date.
        SQry = "Select * from OutstandRec" & Trim(Node_ID) & "  where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0)  Order by  RDate,BillNo,Againstcuscode"
        RSPRNew = SKDATA(SQry, TranCon)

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
            StrBillNo = ""
            StrAgainstCode = 0
            StrProjectCode = 0
            While RSPRNew.Read
                ' The keys here mostly differ from row to row, because the scratch table already
                ' holds one row per key combination.
                If UCase(Trim(StrBillNo)) <> UCase(Trim(RSPRNew("billno") & "")) Or Val(StrAgainstCode) <> Val(Trim(RSPRNew("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(RSPRNew("ProjectCode") & "") Then
                    DtTrans = Format(RSPRNew("Rdate"), "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    DtTrans = Format(RSPRNew("Rdate"), "dd/MMM/yyyy")
                    StrBillNo = RSPRNew("billno") & ""
                    .Item(.Row, 0) = Format(RSPRNew("RDate"), "dd/MMM/yyyy")
                    .Item(.Row, 7) = Trim(RSPRNew("BillNo") & "")
                    .Item(.Row, 8) = Val(RSPRNew("AgainstCuscode") & "")
                    .Item(.Row, 9) = Val(RSPRNew("Projectcode") & "")
                    If Trim(RSPRNew("BillDate") & "") <> "" Then
                        .Item(.Row, 10) = Format(RSPRNew("BillDate"), "dd/MMM/yyyy")
                    Else
                        .Item(.Row, 10) = ""
                    End If
                    .Item(.Row, 1) = Trim(RSPRNew("InvoiceNo") & "")
                    StrProjectCode = Val(Trim(RSPRNew("Projectcode") & ""))
                    StrAgainstCode = Val(Trim(RSPRNew("AgainstCusCode") & ""))
                End If
                ' Debit holds the Receipt amounts and Credit holds the Payment amounts, following
                ' the insert mapping.
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RSPRNew("Debit") & ""), "0.00")
                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(RSPRNew("Debit") & ""), "0.00")
                .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(RSPRNew("Credit") & ""), "0.00")
                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(RSPRNew("Credit") & ""), "0.00")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                .Item(.Row, 11) = Format(Val(.Item(.Row, 11)) + Val(RSPRNew("Weight") & ""), "0.000")
                ' Zeros are blanked for display only; Val of an empty cell is 0, so later sums
                ' still work.
                If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                ' Days is copied from the stored value, not recomputed from DtpTranDate.
                .Item(.Row, 2) = Val(RSPRNew("Days") & "")
                .TopRow = 1
            End While
        End With
        RSPRNew.Close()
        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
        ' The project combo is filled for SeleProjectCodeS and shows its first item.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=" & SeleProjectCodeS & "", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        ' The Credit column is filled only when the grid has at least one data row.
        If Msf.Rows.Count <= 1 Then
        Else
            Dim RS As SqlClient.SqlDataReader
            Dim I As Integer
            ' These are the stored records of the entry identified by ERefNo, ERecIssNo and ERDate
            ' for this party.
            SQry = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and RefNo=" & Val(ERefNo) & " and RecIssNo=" & Val(ERecIssNo) & " and RDate='" & Replace(Trim(ERDate), "'", "''") & "' and isnull(Billno,'')<>'' Order by BillNo,RDate"
            RS = SKDATA(SQry, TranCon)

            While RS.Read
                With Msf
                    I = -1
                    For I = 1 To .Rows.Count - 1
                        ' Bills are matched case-insensitively. An R record writes +Amount and any
                        ' other writes -Amount, so an issue of 250 shows -250. Every grid row with
                        ' that bill number gets the value, and a later record for the same bill
                        ' overwrites an earlier one.
                        If UCase(Trim(.Item(I, 7) & "")) = UCase(Trim(RS("BillNo") & "")) Then
                            If UCase(Trim(RS("RecISs") & "")) = "R" Then
                                .Item(I, 6) = Val(RS("Amount") & "")
                            Else
                                .Item(I, 6) = Val(RS("Amount") & "") * -1
                            End If
                        End If
                    Next
                End With
            End While
            RS.Close()

            ' calc1 and calc2 run only after column 6 has been filled.
            calc1()
            calc2()
            Msf.Visible = True
        End If
        Dim LData As ListView
        LData = LstName
        LData.Items.Clear()
        LData.Clear()
        ' The customer row comes from MainCon, with DealerSeal taken from the first matching
        ' AcHeadMaster row in TRANDB.
        RSPRNew = SKDATA("select *,(select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer d where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
        r = 0
        While RSPRNew.Read
            ' Clearing the ListView on each record means that, if several records match, only the
            ' last one remains shown.
            LData.Clear()
            ' The customer name becomes the single column header. Every nonblank field after it is
            ' added as one item, in the order seal, sof, cof, door, addresses, area, city with
            ' pincode, phone, cell.
            LData.Columns.Add(IIf(RSPRNew("cusname") & "" = "", "", RSPRNew("cusname")), 500, HorizontalAlignment.Left)
            StrSql = ""
            StrSql = IIf(RSPRNew("DealerSeal") & "" = "", "", RSPRNew("DealerSeal"))
            If Trim(StrSql) <> "" Then LData.Items.Add(Trim(StrSql))
            StrSql = ""
            StrSql = IIf(RSPRNew("sof") & "" = "", "", RSPRNew("sof"))
            If Trim(StrSql) <> "" Then LData.Items.Add(Trim(StrSql))
            StrSql = ""
            StrSql = IIf(RSPRNew("cof") & "" = "", "", RSPRNew("cof"))
            If Trim(StrSql) <> "" Then LData.Items.Add(Trim(StrSql))
            StrSql = ""
            StrSql = IIf(RSPRNew("doorno") & "" = "", "", RSPRNew("doorno"))
            If Trim(StrSql) <> "" Then LData.Items.Add(Trim(StrSql))
            StrSql = ""
            StrSql = IIf(RSPRNew("add1") & "" = "", "", RSPRNew("add1"))
            If Trim(StrSql) <> "" Then LData.Items.Add(Trim(StrSql))
            StrSql = ""
            StrSql = IIf(RSPRNew("add2") & "" = "", "", RSPRNew("add2"))
            If Trim(StrSql) <> "" Then LData.Items.Add(Trim(StrSql))
            StrSql = ""
            StrSql = IIf(RSPRNew("add3") & "" = "", "", RSPRNew("add3"))
            If Trim(StrSql) <> "" Then LData.Items.Add(Trim(StrSql))
            StrSql = ""
            StrSql = IIf(RSPRNew("area") & "" = "", "", RSPRNew("area"))
            If Trim(StrSql) <> "" Then LData.Items.Add(Trim(StrSql))
            StrSql = ""
            ' City and pincode share one line, joined by three spaces, and the line is trimmed
            ' before the blank test.
            StrSql = IIf(RSPRNew("city") & "" = "", "", RSPRNew("city")) & "   " & IIf(RSPRNew("pincode") & "" = "", "", RSPRNew("pincode"))
            If Trim(StrSql) <> "" Then LData.Items.Add(Trim(StrSql))
            StrSql = ""
            StrSql = IIf(RSPRNew("phone") & "" = "", "", RSPRNew("phone"))
            If Trim(StrSql) <> "" Then LData.Items.Add(Trim(StrSql))
            StrSql = ""
            StrSql = IIf(RSPRNew("cell") & "" = "", "", RSPRNew("cell"))
            If Trim(StrSql) <> "" Then LData.Items.Add(Trim(StrSql))
            r = r + 1
        End While
        ' r counts customer records read. Zero means no customer matched the code taken from
        ' CmbParty.
        If r = 0 Then
            MsgBox("Party Name Invalid")
        End If
        RSPRNew.Close()
        LData = Nothing
        ' ViewTF is restored into ViewState only after every step above has completed.
        ViewState = ViewTF
        ' Focus goes to the first bill's column 6 only when ViewTF is True and a bill row exists.
        If ViewTF = True AndAlso Msf.Rows.Count > 1 Then Msf.Row = 1 : Msf.Col = 6 : Msf.Focus()
    End Sub

End Class
