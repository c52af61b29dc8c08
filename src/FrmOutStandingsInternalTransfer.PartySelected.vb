' Loads the open bill-wise outstanding position of the party chosen in CmbParty into the Msf grid,
' fills the receipt, payment and balance totals, and lists that party's name and address lines in
' LstName. Ledger rows for the party are read under a filter picked by CboColl, collapsed into one
' grid row per bill, against-party and project, and copied into a per-node report table named
' OutStandRec plus Node_ID. That table is then read back, skipping rows with nothing left, to
' rebuild the grid in date order, so the grid's hidden columns 7 to 10 must be filled before the
' copy step runs. StrAgainstCode and StrProjectCode are not declared here and keep the last
' group's keys after the handler returns.
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim DtTmp5 As DateTime
        Dim Rs5 As SqlClient.SqlDataReader
        Dim StrRdate As String
        Dim StrSql As String = ""
        Dim DP As Long

        ViewState = False
        ' The party code is the number after the first backtick in the combo text, e.g. "Ravi`125"
        ' gives 125. With no backtick InStr returns 0, so Mid starts at 1 and the whole text is
        ' parsed, which yields 0 unless it begins with digits; a zero code stops the handler here.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
        End If

        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        ' The collection type picks which bills are listed, compared case-insensitively. In every
        ' branch the inner query keeps only bills whose receipts ('R') minus all other amounts are
        ' non-zero, and deleted rows (de='Y') and blank bill numbers are left out. OUTSTANDING
        ' drops bills flagged AD, ADVANCE keeps only those, and any other text applies no flag
        ' filter.
        If UCase(Trim(CboColl.Text)) = "OUTSTANDING" Then
            StrSql = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(Flag,'') not in('AD') group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  Order by  BillNo,Againstcuscode,ProjectCode,RDate"
        ElseIf UCase(Trim(CboColl.Text)) = "ADVANCE" Then
            StrSql = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(Flag,'') in('AD') group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  Order by  BillNo,Againstcuscode,ProjectCode,RDate"
        ElseIf UCase(Trim(CboColl.Text)) = "ORDERADVANCE" Then
            ' Restricts to bills that appear on undelivered, not deleted jewel orders in TRANDB
            ' whose order number starts with JO.
            StrSql = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(BillNo,'') in(Select distinct BillNo from " & TRANDB & ".Dbo.JewelOrder where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JO%' and isnull(delivered,'')<>'Y') group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  Order by  BillNo,Againstcuscode,ProjectCode,RDate"
        Else
            StrSql = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  Order by  BillNo,Againstcuscode,ProjectCode,RDate"
        End If

        Rs5 = SKDATA(StrSql, TranCon)

        With Msf
            .Clear()
            ' The grid is reset to a single header row with 11 columns; column 6 is headed Credit
            ' but neither pass fills it.
            .Rows.Count = 1
            .Cols.Count = 11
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
            ' Columns 7 to 10 are hidden by zero width but carry the grouping keys and bill date
            ' that the insert loop below copies to the report table.
            .Cols(7).Width = 0 : .Cols(8).Width = 0 : .Cols(9).Width = 0 : .Cols(10).Width = 0
            StrRdate = "" : StrAgainstCode = 0 : StrProjectCode = 0
            Do While Rs5.Read
                ' Records stay in one grid row only while consecutive rows share bill number
                ' (case-insensitive), against-party code and project code, which is why the query
                ' orders by BillNo, AgainstCusCode, ProjectCode, RDate. The row's RDate, invoice
                ' number and bill date come from the first record of the group, i.e. its earliest
                ' RDate.
                If UCase(Trim(StrRdate)) <> UCase(Trim(Rs5!billno & "")) Or Val(StrAgainstCode) <> Val(Trim(Rs5!AgainstCusCode & "")) Or Val(StrProjectCode) <> Val(Rs5!ProjectCode & "") Then
                    DtTmp5 = Format(Rs5!Rdate, "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    DtTmp5 = Format(Rs5!Rdate, "dd/MMM/yyyy")
                    StrRdate = Rs5!billno & ""
                    .Item(.Row, 0) = Format(Rs5!RDate, "dd/MMM/yyyy")
                    .Item(.Row, 7) = Rs5!BillNo & ""
                    .Item(.Row, 8) = Val(Rs5!AgainstCuscode & "")
                    .Item(.Row, 9) = Val(Rs5!Projectcode & "")
                    If Trim(Rs5!BillDate & "") <> "" Then
                        .Item(.Row, 10) = Format(Rs5!BillDate, "dd/MMM/yyyy")
                    Else
                        .Item(.Row, 10) = ""
                    End If
                    ' The invoice number falls back to RecIssNo when InvoiceNo is blank.
                    .Item(.Row, 1) = IIf(Trim(Rs5!InvoiceNo & "") = "", Trim(Rs5!RecIssNo & ""), Trim(Rs5!InvoiceNo & ""))
                    StrProjectCode = Val(Trim(Rs5!Projectcode & ""))
                    StrAgainstCode = Val(Trim(Rs5!againstcuscode & ""))
                End If

                ' Receipts ('R') accumulate in column 4 and TxtTotCr; any other RecIss value goes
                ' to column 3 and TxtTotDr. Balance is receipt minus payment, so receipts of 1000
                ' and an issue of 400 on one bill show 600, and an issue-only bill shows a
                ' negative balance.
                If UCase(Trim(Rs5!RecIss & "")) = "R" Then
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(Rs5!Amount & ""), "0.00")
                    TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Rs5!Amount & ""), "0.00")
                Else
                    .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(Rs5!Amount & ""), "0.00")
                    TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Rs5!Amount & ""), "0.00")
                End If
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Days counts from the group's first RDate to the transaction date picker, e.g.
                ' 01/Mar to 31/Mar gives 30; it is rewritten for each record, but DtTmp5 only
                ' changes when a group starts.
                .Item(.Row, 2) = DateDiff(DateInterval.Day, DtTmp5, DtpTranDate.Value)
            Loop
        End With

        Dim StrFields As String = ""

        ' The report table name is suffixed with Node_ID so each node builds its own copy; it is
        ' passed to SKCLEAR and then created in REPTRANDB over TranCon, with an identity Rno per
        ' inserted row.
        SKCLEAR("OutStandRec" & Trim(Node_ID), RepTranCon)
        SKCREATE("Create Table  " & REPTRANDB & ".Dbo.OutStandRec" & Trim(Node_ID) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(50),InvoiceNo varchar(50),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int,AgainstCusCode decimal(20,5),ProjectCode int,BillDate smalldatetime)", TranCon)
        With Msf
            ' Row 0 is the header, so copying starts at grid row 1 and writes one table row per
            ' group.
            For DP = 1 To .Rows.Count - 1
                .Row = DP
                ' Dates are written as dd/MMM/yyyy text and left for SQL Server to convert into
                ' smalldatetime.
                StrFields = "RDate," : StrSql = "'" & Trim(.Item(.Row, 0)) & "',"
                ' Single quotes in the bill number and invoice number are doubled so the literal
                ' stays well-formed.
                StrFields = StrFields & "BillNo," : StrSql = StrSql & "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"
                ' BillDate is added to both the column list and the values only when present, so a
                ' blank bill date stays NULL.
                If Trim(.Item(.Row, 10)) <> "" Then
                    StrFields = StrFields & "BillDate,"
                    StrSql = StrSql & "'" & Trim(.Item(.Row, 10)) & "',"
                End If
                StrFields = StrFields & "AgainstCusCode,"
                StrSql = StrSql & Val(.Item(.Row, 8)) & ","
                StrFields = StrFields & "ProjectCode,"
                StrSql = StrSql & Val(.Item(.Row, 9)) & ","
                StrFields = StrFields & "InvoiceNo,"
                StrSql = StrSql & "'" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "',"
                StrFields = StrFields & "Credit,"
                ' The Payment column (3) is stored as Credit and the Receipt column (4) as Debit,
                ' and Balance is recomputed as Debit minus Credit; the read-back below depends on
                ' this mapping.
                StrSql = StrSql & Format(Val(.Item(.Row, 3)), "0.00") & ","
                StrFields = StrFields & "Debit,"
                StrSql = StrSql & Format(Val(.Item(.Row, 4)), "0.00") & ","
                StrFields = StrFields & "Balance,"
                StrSql = StrSql & Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") & ","
                StrFields = StrFields & "Days"
                StrSql = StrSql & Val(Trim(.Item(.Row, 2) & "")) & ""
                ' If any insert reports failure the handler stops at once, leaving the grid with
                ' the first-pass rows and the table with the rows inserted so far.
                If SKCREATE("Insert into  " & REPTRANDB & ".Dbo.OutStandRec" & Trim(Node_ID) & "(" & StrFields & ") values (" & StrSql & ")", TranCon) = False Then
                    MsgBox("Error Occured Kindly Retry") : Exit Sub
                End If
            Next
        End With

        TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
        ' Rows where Credit equals Debit and Balance is zero are left out, and the rest are
        ' reordered by date so the rebuilt grid runs oldest first.
        StrSql = "Select * from  " & REPTRANDB & ".Dbo.OutStandRec" & Trim(Node_ID) & " where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0) Order by  RDate,BillNo,Againstcuscode"
        Rs5 = SKDATA(StrSql, TranCon)
        With Msf
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 11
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
            .Cols(7).Width = 0 : .Cols(8).Width = 0 : .Cols(9).Width = 0 : .Cols(10).Width = 0
            StrRdate = "" : StrAgainstCode = 0 : StrProjectCode = 0
            Do While Rs5.Read
                ' Same grouping test as the first pass; table rows are already one per bill,
                ' against-party and project, so a new grid row starts whenever consecutive rows
                ' differ on any of these.
                If UCase(Trim(StrRdate)) <> UCase(Trim(Rs5!billno & "")) Or Val(StrAgainstCode) <> Val(Trim(Rs5!AgainstCusCode & "")) Or Val(StrProjectCode) <> Val(Rs5!ProjectCode & "") Then
                    DtTmp5 = Format(Rs5!Rdate, "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    DtTmp5 = Format(Rs5!Rdate, "dd/MMM/yyyy")
                    StrRdate = Rs5!billno & ""
                    .Item(.Row, 0) = Format(Rs5!RDate, "dd/MMM/yyyy")
                    .Item(.Row, 7) = Trim(Rs5!BillNo & "")
                    .Item(.Row, 8) = Val(Rs5!AgainstCuscode & "")
                    .Item(.Row, 9) = Val(Rs5!Projectcode & "")
                    If Trim(Rs5!BillDate & "") <> "" Then
                        .Item(.Row, 10) = Format(Rs5!BillDate, "dd/MMM/yyyy")
                    Else
                        .Item(.Row, 10) = ""
                    End If
                    .Item(.Row, 1) = Trim(Rs5!InvoiceNo & "")
                    StrProjectCode = Val(Trim(Rs5!Projectcode & ""))
                    StrAgainstCode = Val(Trim(Rs5!AgainstCusCode & ""))
                End If
                ' Debit flows back into the Receipt column and TxtTotCr, Credit into Payment and
                ' TxtTotDr, so the totals again mean receipts and payments.
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(Rs5!Debit & ""), "0.00")
                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Rs5!Debit & ""), "0.00")
                .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(Rs5!Credit & ""), "0.00")
                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Rs5!Credit & ""), "0.00")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Zero amounts are blanked for display only; Val of a blank cell is 0, so a later
                ' record added to the same row still sums correctly.
                If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                ' Days is taken from the stored value rather than recomputed against the date
                ' picker.
                .Item(.Row, 2) = Val(Rs5!Days & "")
                .TopRow = 1
            Loop
        End With
        ' Net balance is total receipts minus total payments, e.g. 1500 less 600 gives 900.
        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
        With LstName
            .Items.Clear()
            .Clear()
            ' Customer details come from the Customer table over MainCon, with DealerSeal taken
            ' from the first matching AcHeadMaster row in TRANDB for the same code.
            Rs5 = SKDATA("select *,(select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer d where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            II = 0
            Do While Rs5.Read
                ' Each customer record clears the list's items and columns and adds one column
                ' headed with the customer name at width 500, so only the last matching record's
                ' header and lines remain.
                .Clear()
                .Columns.Add(IIf(Rs5!cusname & "" = "", "", Rs5!cusname), 500, HorizontalAlignment.Left)
                StrSql = ""
                StrSql = (IIf(Rs5!DealerSeal & "" = "", "", Rs5!DealerSeal))
                If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                StrSql = ""
                StrSql = (IIf(Rs5!sof & "" = "", "", Rs5!sof))
                If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                StrSql = ""
                StrSql = (IIf(Rs5!cof & "" = "", "", Rs5!cof))
                If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                StrSql = ""
                StrSql = (IIf(Rs5!doorno & "" = "", "", Rs5!doorno))
                If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                StrSql = ""
                StrSql = (IIf(Rs5!add1 & "" = "", "", Rs5!add1))
                If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                StrSql = ""
                StrSql = (IIf(Rs5!add2 & "" = "", "", Rs5!add2))
                If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                StrSql = ""
                StrSql = (IIf(Rs5!add3 & "" = "", "", Rs5!add3))
                If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                StrSql = ""
                StrSql = (IIf(Rs5!area & "" = "", "", Rs5!area))
                If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                StrSql = ""
                ' City and pincode share one line separated by three spaces; Trim drops the spaces
                ' when either is blank, and a line with both blank is skipped.
                StrSql = (IIf(Rs5!city & "" = "", "", Rs5!city) & "   " & IIf(Rs5!pincode & "" = "", "", Rs5!pincode))
                If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                StrSql = ""
                StrSql = (IIf(Rs5!phone & "" = "", "", Rs5!phone))
                If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                StrSql = ""
                StrSql = (IIf(Rs5!cell & "" = "", "", Rs5!cell))
                If Trim(StrSql) <> "" Then .Items.Add(Trim(StrSql))
                II += 1
            Loop
            ' II counts customer records found; zero only warns, because the grid and totals have
            ' already been filled from the ledger.
            If II = 0 Then MsgBox("Party Name Invalid")
            Rs5.Close()
        End With
        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
    End Sub
End Class
