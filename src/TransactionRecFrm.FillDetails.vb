' Builds the outstanding-bills grid for the customer chosen in CmbParty from the OutStanding
' table, in two passes. The first pass reads ledger rows and folds consecutive rows that share
' bill number, against-customer code and project code into one grid row with summed receipts,
' payments and a balance, keeping running totals in three text boxes. Those grid rows are then
' written to a per-node scratch table, OutStandPay plus Node_ID, which is read back in date order
' to rebuild the grid without zero-net lines. When EntMode is 2, amounts of the entry being edited
' are left out of the balances and instead shown in column 6 against matching bills.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms.Form
Imports C1.Win.C1FlexGrid.Util
Imports C1.Win.C1FlexGrid

Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Refills MsfOutStanding and TextBox25, TextBox27 and TextBox26 from scratch on every call. It
    ''' reads EntMode, the E-prefixed fields that identify the entry being edited, DtpBillDate and
    ''' the conset connection helpers. As a side effect it replaces the contents of the node's
    ''' OutStandPay table.
    ''' </summary>
    Private Sub FillDetails(ByVal ViewTF As Boolean)
        ' Holds the first RDate of the current group. Days is counted from it, so it is set
        ' whenever a new grid row is opened, before any amounts are added.
        Dim i As Date
        Dim DRec As SqlClient.SqlDataReader = Nothing
        Dim ChkBill As String
        Dim StrQue As String = ""

        ' TextBox25 holds receipts, TextBox27 payments and TextBox26 receipts minus payments. The
        ' loops add to Val of their text, so they must start empty.
        TextBox25.Text = ""
        TextBox27.Text = ""
        TextBox26.Text = ""

        If EntMode <> 2 Then
            ' The customer code is the number after the backtick in CmbParty.Text. The subquery
            ' keeps only bills whose R amounts minus all other amounts are non-zero, so settled
            ' bills are dropped. Rows flagged de = 'Y' and blank bill numbers are excluded.
            StrQue = "Select * from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from OutStanding with (nolock) where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,Againstcuscode,ProjectCode,Rdate"
        Else
            ' In edit mode the union also brings in every bill touched by the entry being edited,
            ' matched on RefNo, RecIssNo, YearControl, RDate and Branch. A bill that this entry
            ' fully settled therefore still appears.
            StrQue = "Select * from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from OutStanding with (nolock) where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0 union Select distinct Billno from OutStanding with (nolock) where RefNo=" & Val(ERefno) & " and RecIssNo=" & Val(ERecIssNo) & " and YearControl='" & Replace(Trim(EYearControl), "'", "''") & "' and RDate='" & Replace(Trim(ERDate), "'", "''") & "' and Branch=" & Val(EBranch) & " and  isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ") and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,ProjectCode,RDate"
        End If

        ' Ordering by BillNo, AgainstCusCode, ProjectCode, RDate keeps the rows of one group
        ' adjacent with the earliest date first, and the grouping loop below depends on that.
        DRec = conset.SKDATA(StrQue, conset.TranCon)
        With MsfOutStanding
            .Clear()
            .Rows.Count = 1
            ' Thirteen columns with row 0 as the header. Columns 7 to 10 are hidden by zero width
            ' and 11 and 12 by Visible, but they still carry the values that are later written to
            ' the scratch table.
            .Cols.Count = 13
            .Row = .Rows.Count - 1

            .Item(.Row, 0) = "RDate"
            .Item(.Row, 1) = "InvNo"
            .Item(.Row, 2) = "Days"
            .Item(.Row, 3) = "Payment"
            .Item(.Row, 4) = "Receipt"
            .Item(.Row, 5) = "Balance"
            .Item(.Row, 6) = "Credit"
            .Item(.Row, 7) = "BillNo"
            .Item(.Row, 8) = "AgainstCusCode"
            .Item(.Row, 9) = "ProjectCode"
            .Item(.Row, 11) = "DueDate"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "TranType"
            .Cols(12).Visible = False
            .Width = 750
            .Cols(1).Width = 100
            .Cols(2).Width = 50
            .Cols(7).Width = 0
            .Cols(8).Width = 0
            .Cols(9).Width = 0
            .Cols(10).Width = 0
            .Refresh()
        End With

        ' ChkBill, together with the form-level StrAgainstCode and StrProjectCode, remembers the
        ' key of the current grid row. Because the query excludes blank bill numbers, this reset
        ' makes the first record always open a new row.
        ChkBill = ""
        StrAgainstCode = 0
        StrProjectCode = 0

        Do While DRec.Read = True
            ' A new grid row starts whenever the bill number (compared case-insensitively), the
            ' against-customer code or the project code differs from the previous record.
            ' Otherwise the record's amount is added to the current row.
            If UCase(Trim(ChkBill)) <> UCase(Trim(DRec!billno & "")) Or Val(StrAgainstCode) <> Val(Trim(DRec!AgainstCusCode & "")) Or Val(StrProjectCode) <> Val(DRec!ProjectCode & "") Then
                ' The date is formatted to text and converted back to a Date, so any time part is
                ' dropped before the day difference is taken.
                i = Format(DRec("Rdate"), "dd/MMM/yyyy")

                MsfOutStanding.Rows.Count = MsfOutStanding.Rows.Count + 1
                MsfOutStanding.Row = MsfOutStanding.Rows.Count - 1

                i = Format(DRec("Rdate"), "dd/MMM/yyyy")
                ChkBill = DRec("billno") & ""

                MsfOutStanding.Item(MsfOutStanding.Row, 0) = Format(DRec("RDate"), "dd/MMM/yyyy")
                i = Format(DRec("Rdate"), "dd/MMM/yyyy")
                MsfOutStanding.Item(MsfOutStanding.Row, 7) = DRec("BillNo") & ""
                MsfOutStanding.Item(MsfOutStanding.Row, 8) = Val(DRec("Againstcuscode") & "")
                MsfOutStanding.Item(MsfOutStanding.Row, 9) = Val(DRec("Projectcode") & "")

                If Trim(DRec("BillDate") & "") <> "" Then
                    MsfOutStanding.Item(MsfOutStanding.Row, 10) = Format(DRec("BillDate"), "dd/MMM/yyyy")
                Else
                    MsfOutStanding.Item(MsfOutStanding.Row, 10) = ""
                End If

                If Trim(DRec("DueDate") & "") <> "" Then
                    MsfOutStanding.Item(MsfOutStanding.Row, 11) = Format(DRec("DueDate"), "dd/MMM/yyyy")
                Else
                    MsfOutStanding.Item(MsfOutStanding.Row, 11) = ""
                End If

                MsfOutStanding.Item(MsfOutStanding.Row, 12) = Trim(DRec("TranType") & "")

                ' InvNo shows InvoiceNo and falls back to RecIssNo when the invoice number is
                ' blank.
                MsfOutStanding.Item(MsfOutStanding.Row, 1) = IIf(Trim(DRec("InvoiceNo") & "") = "", Trim(DRec("RecIssNo") & ""), Trim(DRec("InvoiceNo") & ""))

                StrProjectCode = Val(Trim(DRec!Projectcode & ""))
                StrAgainstCode = Val(Trim(DRec!againstcuscode & ""))

            End If

            ' In edit mode, records that belong to the entry being edited add nothing, so the row
            ' shows the bill as it stood before that entry. The empty Then branch performs that
            ' skip.
            If EntMode = 2 Then
                If Val(DRec!RefNo & "") = Val(ERefno) And Val(DRec!RecIssNo & "") = Val(ERecIssNo) And UCase(Format(DRec!RDate, "dd/MMM/yyyy")) = UCase(Trim(ERDate)) And UCase(Trim(DRec!YearControl & "")) = UCase(Trim(EYearControl)) And Val(DRec!Branch & "") = Val(EBranch) Then

                Else
                    ' R records count as receipts in column 4 and TextBox25, and every other
                    ' RecIss value counts as a payment in column 3 and TextBox27.
                    If UCase(Trim(DRec!RecIss & "")) = "R" Then
                        MsfOutStanding.Item(MsfOutStanding.Row, 4) = Format(Val(MsfOutStanding.Item(MsfOutStanding.Row, 4)) + Val(DRec!Amount & ""), "0.00")
                        TextBox25.Text = Format(Val(TextBox25.Text) + Val(DRec!Amount & ""), "0.00")
                    Else
                        MsfOutStanding.Item(MsfOutStanding.Row, 3) = Format(Val(MsfOutStanding.Item(MsfOutStanding.Row, 3)) + Val(DRec!Amount & ""), "0.00")
                        TextBox27.Text = Format(Val(TextBox27.Text) + Val(DRec!Amount & ""), "0.00")
                    End If
                End If
            Else
                ' For example, an R record of 1000 and another record of 400 on one bill give
                ' Receipt 1000.00, Payment 400.00 and Balance 600.00.
                If UCase(Trim(DRec!RecIss & "")) = "R" Then
                    MsfOutStanding.Item(MsfOutStanding.Row, 4) = Format(Val(MsfOutStanding.Item(MsfOutStanding.Row, 4)) + Val(DRec!Amount & ""), "0.00")
                    TextBox25.Text = Format(Val(TextBox25.Text) + Val(DRec!Amount & ""), "0.00")
                Else
                    MsfOutStanding.Item(MsfOutStanding.Row, 3) = Format(Val(MsfOutStanding.Item(MsfOutStanding.Row, 3)) + Val(DRec!Amount & ""), "0.00")
                    TextBox27.Text = Format(Val(TextBox27.Text) + Val(DRec!Amount & ""), "0.00")
                End If
            End If

            ' Balance and Days are recomputed after every record, so the last record of a group
            ' leaves the final values. Days is the number of whole days from the group's first
            ' RDate to DtpBillDate, for example 30 when that date lies 30 days before the bill
            ' date.
            MsfOutStanding.Item(MsfOutStanding.Row, 5) = Format(Val(MsfOutStanding.Item(MsfOutStanding.Row, 4)) - Val(MsfOutStanding.Item(MsfOutStanding.Row, 3)), "0.00")
            MsfOutStanding.Item(MsfOutStanding.Row, 2) = DateDiff(DateInterval.Day, i, DtpBillDate.Value)
        Loop
        TextBox26.Text = Format(Val(TextBox25.Text) - Val(TextBox27.Text), "0.00")

        Dim PkColName As String
        Dim TRq As String
        Dim Rowcnt As Long


        Rowcnt = 0

        ' The scratch table name includes Node_ID, so each node works in its own table. It is
        ' cleared and recreated on every call, and the server fills its identity column Rno.
        conset.SKCLEAR("OutStandPay" & Trim(conset.Node_ID), conset.TranCon)
        conset.SKCREATE("Create Table OutStandPay" & Trim(conset.Node_ID) & "(Rno int identity(1,1),RDate smalldatetime,DueDate smalldatetime,BillNo varchar(50),InvoiceNo varchar(50),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int,AgainstCusCode decimal(20,5),ProjectCode int,BillDate smalldatetime,TranType varchar(4))", conset.TranCon)

        With MsfOutStanding
            ' Row 0 is the header, so copying starts at row 1.
            For Rowcnt = 1 To .Rows.Count - 1
                .Row = Rowcnt

                PkColName = "RDate,"
                StrQue = "'" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "',"

                PkColName = PkColName & "BillNo,"
                StrQue = StrQue & "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"

                ' BillDate and DueDate are listed only when present, so otherwise those columns
                ' stay NULL rather than receiving an empty string.
                If Trim(.Item(.Row, 10)) <> "" Then
                    PkColName = PkColName & "BillDate,"
                    StrQue = StrQue & "'" & Replace(Trim(.Item(.Row, 10)), "'", "''") & "',"
                End If

                If Trim(.Item(.Row, 11)) <> "" Then
                    PkColName = PkColName & "DueDate,"
                    StrQue = StrQue & "'" & Replace(Trim(.Item(.Row, 11)), "'", "''") & "',"
                End If

                PkColName = PkColName & "TranType,"
                StrQue = StrQue & "'" & Replace(Trim(.Item(.Row, 12)), "'", "''") & "',"

                PkColName = PkColName & "AgainstCusCode,"
                StrQue = StrQue & "" & Val(.Item(.Row, 8)) & ","

                PkColName = PkColName & "ProjectCode,"
                StrQue = StrQue & "" & Val(.Item(.Row, 9)) & ","

                PkColName = PkColName & "InvoiceNo,"
                StrQue = StrQue & "'" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "',"

                ' Payment (column 3) is stored as Credit and Receipt (column 4) as Debit, so the
                ' stored Balance is Debit minus Credit, matching column 5.
                PkColName = PkColName & "Credit,"
                StrQue = StrQue & "" & Format(Val(.Item(.Row, 3)), "0.00") & ","

                PkColName = PkColName & "Debit,"
                StrQue = StrQue & "" & Format(Val(.Item(.Row, 4)), "0.00") & ","

                PkColName = PkColName & "Balance,"
                StrQue = StrQue & "" & Format((Val(.Item(.Row, 4)) - Val(.Item(.Row, 3))), "0.00") & ","

                PkColName = PkColName & "Days"
                StrQue = StrQue & "" & Val(Trim(.Item(.Row, 2))) & ""

                TRq = "Insert into OutStandPay" & Trim(conset.Node_ID) & "(" & PkColName & ") values (" & StrQue & ")"

                ' A failed insert shows the message and leaves the method, so the grid stays as
                ' the first pass built it and the scratch table is only partly filled.
                If conset.SKCREATE(TRq, conset.TranCon) = False Then
                    MsgBox("Error Occured Kindly Retry")
                    Exit Sub
                End If
            Next
        End With

        TextBox25.Text = ""
        TextBox27.Text = ""
        TextBox26.Text = ""
        ' Reading back in order of RDate, then AgainstCusCode, then BillNo makes the displayed
        ' list chronological. Rows whose net is zero are dropped.
        StrQue = "Select * from OutstandPay" & Trim(conset.Node_ID) & "  where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0)  Order by  RDate,Againstcuscode,BillNo"

        DRec = conset.SKDATA(StrQue, conset.TranCon)
        With MsfOutStanding
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 13
            .Row = .Rows.Count - 1

            .Item(.Row, 0) = "RDate"
            .Item(.Row, 1) = "InvNo"
            .Item(.Row, 2) = "Days"
            .Item(.Row, 3) = "Payment"
            .Item(.Row, 4) = "Receipt"
            .Item(.Row, 5) = "Balance"
            .Item(.Row, 6) = "Credit"
            .Item(.Row, 7) = "BillNo"
            .Item(.Row, 8) = "AgainstCusCode"
            .Item(.Row, 9) = "ProjectCode"
            .Item(.Row, 10) = "BillDate"
            .Item(.Row, 11) = "DueDate"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "TranType"
            .Cols(12).Visible = False
            .Width = 750
            .Cols(1).Width = 75
            .Cols(2).Width = 50
            .Cols(7).Width = 0
            .Cols(8).Width = 0
            .Cols(9).Width = 0
            .Cols(10).Width = 0
        End With

        ChkBill = ""
        StrAgainstCode = 0
        StrProjectCode = 0

        Do While DRec.Read = True
            ' Each scratch row already holds one group, but rows that share a key and end up
            ' adjacent in the new order are still merged into one grid row.
            If UCase(Trim(ChkBill)) <> UCase(Trim(DRec!billno & "")) Or Val(StrAgainstCode) <> Val(Trim(DRec!AgainstCusCode & "")) Or Val(StrProjectCode) <> Val(DRec!ProjectCode & "") Then
                i = Format(DRec("Rdate"), "dd/MMM/yyyy")

                MsfOutStanding.Rows.Count = MsfOutStanding.Rows.Count + 1
                MsfOutStanding.Row = MsfOutStanding.Rows.Count - 1

                i = Format(DRec("Rdate"), "dd/MMM/yyyy")
                ChkBill = DRec("billno") & ""

                MsfOutStanding.Item(MsfOutStanding.Row, 0) = Format(DRec("RDate"), "dd/MMM/yyyy")
                MsfOutStanding.Item(MsfOutStanding.Row, 7) = Trim(DRec("BillNo") & "")
                MsfOutStanding.Item(MsfOutStanding.Row, 8) = Val(DRec("Againstcuscode") & "")
                MsfOutStanding.Item(MsfOutStanding.Row, 9) = Val(DRec("Projectcode") & "")
                If Trim(DRec("BillDate") & "") <> "" Then
                    MsfOutStanding.Item(MsfOutStanding.Row, 10) = Format(DRec("BillDate"), "dd/MMM/yyyy")
                Else
                    MsfOutStanding.Item(MsfOutStanding.Row, 10) = ""
                End If
                If Trim(DRec("DueDate") & "") <> "" Then
                    MsfOutStanding.Item(MsfOutStanding.Row, 11) = Format(DRec("DueDate"), "dd/MMM/yyyy")
                Else
                    MsfOutStanding.Item(MsfOutStanding.Row, 11) = ""
                End If

                MsfOutStanding.Item(MsfOutStanding.Row, 12) = Trim(DRec("TranType") & "")

                ' InvoiceNo in the scratch table already holds the RecIssNo fallback, so it is
                ' copied directly.
                MsfOutStanding.Item(MsfOutStanding.Row, 1) = Trim(DRec("InvoiceNo") & "")


                StrProjectCode = Val(Trim(DRec!Projectcode & ""))
                StrAgainstCode = Val(Trim(DRec!AgainstCusCode & ""))

            End If

            ' Debit sums into Receipt and Credit into Payment, mirroring how they were stored. The
            ' totals are rebuilt from the remaining rows only.
            MsfOutStanding.Item(MsfOutStanding.Row, 4) = Format(Val(MsfOutStanding.Item(MsfOutStanding.Row, 4)) + Val(DRec!Debit & ""), "0.00")
            TextBox25.Text = Format(Val(TextBox25.Text) + Val(DRec!debit & ""), "0.00")

            MsfOutStanding.Item(MsfOutStanding.Row, 3) = Format(Val(MsfOutStanding.Item(MsfOutStanding.Row, 3)) + Val(DRec!credit & ""), "0.00")
            TextBox27.Text = Format(Val(TextBox27.Text) + Val(DRec!credit & ""), "0.00")

            MsfOutStanding.Item(MsfOutStanding.Row, 5) = Format(Val(MsfOutStanding.Item(MsfOutStanding.Row, 4)) - Val(MsfOutStanding.Item(MsfOutStanding.Row, 3)), "0.00")

            ' Zero amounts are blanked for display. Val of a blank cell is 0, so later additions
            ' to the same row still work.
            If Val(MsfOutStanding.Item(MsfOutStanding.Row, 3)) = 0 Then
                MsfOutStanding.Item(MsfOutStanding.Row, 3) = ""
            End If

            If Val(MsfOutStanding.Item(MsfOutStanding.Row, 4)) = 0 Then
                MsfOutStanding.Item(MsfOutStanding.Row, 4) = ""
            End If

            If Val(MsfOutStanding.Item(MsfOutStanding.Row, 5)) = 0 Then
                MsfOutStanding.Item(MsfOutStanding.Row, 5) = ""
            End If
            ' Days is taken from the stored value, not recomputed.
            MsfOutStanding.Item(MsfOutStanding.Row, 2) = Val(DRec!Days & "")

            ' Keeps the grid scrolled to its first data row.
            MsfOutStanding.TopRow = 1

        Loop

        TextBox26.Text = Format(Val(TextBox25.Text) - Val(TextBox27.Text), "0.00")

        ' Only the header row is left, so there is nothing to mark for the edited entry.
        If MsfOutStanding.Rows.Count <= 1 Then
            Exit Sub
        End If

        If EntMode = 2 Then
            ' Fetches only this customer's rows of the entry being edited that have a non-blank
            ' bill number.
            StrQue = "Select * from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and RefNo=" & Val(ERefno) & " and RecIssNo=" & Val(ERecIssNo) & " and YearControl='" & Replace(Trim(EYearControl), "'", "''") & "' and RDate='" & Replace(Trim(ERDate), "'", "''") & "' and Branch=" & Val(EBranch) & " and isnull(Billno,'')<>'' and isnull(de,'')<>'Y' Order by BillNo,RDate"
            DRec = conset.SKDATA(StrQue, conset.TranCon)

            Dim StrSearchRow As Integer

            Do While DRec.Read = True
                StrSearchRow = -1
                With MsfOutStanding
                    ' Every grid row whose BillNo matches, ignoring case and regardless of
                    ' against-customer or project code, receives the entry's amount in column 6.
                    For StrSearchRow = 1 To .Rows.Count - 1
                        If UCase(Trim(.Item(StrSearchRow, 7) & "")) = UCase(Trim(DRec!BillNo & "")) Then
                            ' R amounts are shown negative and others positive; an R of 250 shows
                            ' as -250. The value is assigned, not added, so a later record for the
                            ' same bill replaces an earlier one.
                            If UCase(Trim(DRec!RecISs & "")) = "R" Then
                                .Item(StrSearchRow, 6) = Val(DRec!Amount & "") * -1
                            Else
                                .Item(StrSearchRow, 6) = Val(DRec!Amount & "")
                            End If
                        End If
                    Next
                End With
            Loop


        End If
    End Sub

End Class
