' Builds an on-screen copy of one sales bill in C1FlexGrid2, laid out like the printed receipt.
' ViewShowS first reads the bill's reference number, receipt number, counter code, year flag and
' date from the five-line SupSalPrint.txt file. Those values are then the shared key for every
' query that follows. Rows are added in print order: bill type heading, item lines with running
' piece, sales, return and MRP totals, adjustment lines, the settlement breakdown from the
' collection table, and the customer's name and address. Totals gathered in earlier blocks feed
' later rows, so the order of the blocks matters.
Imports System.Data.SqlClient
Imports System.IO
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every query below filters on refno, RecIssNo, yearcontrol, rdate and a non-deleted de flag,
    ''' so all rows shown belong to the single bill described by the text file.
    ''' </summary>
    Private Sub ViewShowS()
        Dim payme As Date
        Dim Payslno As Double
        Dim refs As Double
        Dim ToCountercode, DbRun As String
        Dim cmdCash As SqlClient.SqlCommand
        Dim cumrate As Double
        Dim iname() As String
        Dim tlno As String = ""
        ReDim iname(5)
        Dim tot1, Sales1, RET1 As Double
        Dim itemcount As Double
        Dim SvAmount As Double
        Dim CashAmt As Double
        Dim dataread As Integer
        Dim StrVal As String

        tot1 = 0 : Sales1 = 0 : RET1 = 0
        itemcount = 0 : SvAmount = 0 : cumrate = 0
        ' The file holds one "label:value" line per field in the fixed order handled below; file
        ' number 1 must be free when this runs, and FileClose releases it after the loop.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1)) ' Open file.
        dataread = 0
        Dim yearflags As String = ""
        Do While Not EOF(1)
            dataread = dataread + 1
            ' Each value is the text after the first colon; a line with no colon makes InStr
            ' return 0, so Mid$ starts at position 1 and takes the whole line. Lines after the
            ' fifth are read but ignored.
            ap = LineInput(1) ' Read line into variable.
            If dataread = 1 Then
                ' refs and Payslno take the text through implicit conversion to Double, so a
                ' non-numeric value raises a conversion error at this point.
                refs = Mid$(ap, InStr(1, ap, ":") + 1)
            ElseIf dataread = 2 Then
                Payslno = Mid$(ap, InStr(1, ap, ":") + 1)
            ElseIf dataread = 3 Then
                ToCountercode = Mid$(ap, InStr(1, ap, ":") + 1)
            ElseIf dataread = 4 Then
                yearflags = Mid$(ap, InStr(1, ap, ":") + 1)
            ElseIf dataread = 5 Then
                payme = CDate(Mid$(ap, InStr(1, ap, ":") + 1))
                ' Formatting to dd/MMM/yyyy and parsing back drops any time part, so payme holds
                ' midnight of the bill date; the same pattern builds every rdate comparison below.
                payme = CDate(payme.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)

        With C1FlexGrid2
            .Clear()
            .Rows.Count = 0
            .Cols.Count = 0
            ' Column 0 is given zero width and acts as a hidden column; columns 1 to 5 carry
            ' product name, pieces, MRP, rate and amount, matching the header row built further
            ' down.
            .Cols.Count = 6
            .Left = 400
            .Width = 575
            'heading should be printed here in the print format 

            .Cols(0).Width = 0
            .Cols(1).Width = 250
            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 100
            '*************Print Ledger **************************
            .Rows.Count = .Rows.Count + 1
            ' The first row shows the bill date in column 1, and columns 1 to 5 of that row are
            ' highlighted yellow.
            .Item(.Rows.Count - 1, 1) = Format(payme, "dd/MMM/yyyy")
            Dim StrBill As String = ""
            Dim YellowCell As CellStyle
            YellowCell = Nothing
            YellowCell = .Styles.Add("Yellow")
            YellowCell.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, YellowCell)
            .SetCellStyle(.Rows.Count - 1, 2, YellowCell)
            .SetCellStyle(.Rows.Count - 1, 3, YellowCell)
            .SetCellStyle(.Rows.Count - 1, 4, YellowCell)
            .SetCellStyle(.Rows.Count - 1, 5, YellowCell)

            Dim DbTypeRecon As SqlDataReader = Nothing
            ' Bill type is found by probing the collection table for a credit (CR), card (R) and
            ' cheque (Q) entry in that order. The first flag found wins, so a bill with both a
            ' card and a cheque entry is labelled CARD BILL. With no match it falls back to CASH
            ' BILL.
            DbTypeRecon = SKDATA("Select * from " & CollectionTable & " S with (nolock) where refno=" & Val(refs) & " and RecIssNo=" & Val(Payslno) & " and yearcontrol='" & Replace(Trim(yearflags), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & payme.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CR'", TranCon)
            If DbTypeRecon.Read = True Then
                StrBill = "CREDIT BILL"
            Else
                DbTypeRecon.Close()
                DbTypeRecon = SKDATA("Select * from " & CollectionTable & " S  with (nolock) where refno=" & Val(refs) & " and RecIssNo=" & Val(Payslno) & " and yearcontrol='" & Replace(Trim(yearflags), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & payme.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)
                If DbTypeRecon.Read = True Then
                    StrBill = "CARD BILL"
                Else
                    DbTypeRecon.Close()
                    DbTypeRecon = SKDATA("Select * from " & CollectionTable & " S  with (nolock) where refno=" & Val(refs) & " and RecIssNo=" & Val(Payslno) & " and yearcontrol='" & Replace(Trim(yearflags), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & payme.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
                    If DbTypeRecon.Read = True Then
                        StrBill = "CHEQUE BILL"
                    Else
                        DbTypeRecon.Close()
                        StrBill = "CASH BILL"
                    End If
                End If
            End If

            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = StrBill

            Dim cellcncl As CellStyle
            cellcncl = Nothing
            cellcncl = .Styles.Add("blue")
            cellcncl.BackColor = Color.Blue
            cellcncl.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, cellcncl)

            ' Header row for the item lines, using the same five columns the item loop fills.
            iname(0) = "Product Name" : iname(1) = "Pcs" : iname(2) = "MRP" : iname(3) = "Rate" : iname(4) = "Amount"
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = iname(0)
            .Item(.Rows.Count - 1, 2) = iname(1)
            .Item(.Rows.Count - 1, 3) = iname(2)
            .Item(.Rows.Count - 1, 4) = iname(3)
            .Item(.Rows.Count - 1, 5) = iname(4)


            YellowCell = Nothing
            YellowCell = .Styles.Add("Yellow")
            YellowCell.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, YellowCell)
            .SetCellStyle(.Rows.Count - 1, 2, YellowCell)
            .SetCellStyle(.Rows.Count - 1, 3, YellowCell)
            .SetCellStyle(.Rows.Count - 1, 4, YellowCell)
            .SetCellStyle(.Rows.Count - 1, 5, YellowCell)

            Dim dbitems As SqlDataReader

            ' PName is looked up per item from SubProduct in MAINDB by subcode; Top 1 keeps the
            ' subquery to one value even if a subcode appears more than once.
            DbRun = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct  with (nolock)  where subcode=S.SubCode) PName,* from " & SalesTable & " S  with (nolock) where refno=" & Val(refs) & " and RecIssNo=" & Val(Payslno) & " and yearcontrol='" & Replace(Trim(yearflags), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & payme.ToString("dd/MMM/yyyy") & "' "
            cmdCash = New SqlClient.SqlCommand(DbRun, TranCon)
            ' Closing and reopening TranCon before executing releases any reader still open on it
            ' from an earlier step, since a connection without multiple active result sets allows
            ' only one open reader.
            If cmdCash.Connection.State <> ConnectionState.Closed Then cmdCash.Connection.Close()
            cmdCash.Connection.Open()
            dbitems = cmdCash.ExecuteReader
            dataread = 9
            Do While dbitems.Read = True
                itemcount = itemcount + 1
                dataread = dataread + 1
                ' Appending an empty string turns DBNull into an empty string, so a null column
                ' shows as a blank cell instead of raising an error.
                StrVal = IIf(dbitems("PName") & "" = "", "", dbitems("PName"))
                iname(0) = StrVal
                StrVal = IIf(dbitems("Pieces") & "" = "", "", dbitems("Pieces"))
                ' cumrate carries this line's piece count forward to the MRP step; it is reset
                ' first so a line with zero or blank pieces adds nothing to SvAmount.
                cumrate = 0

                If Val(StrVal) = 0 Then
                    StrVal = ""
                Else
                    StrVal = Format(Val(StrVal), "0")
                    cumrate = Val(StrVal)
                    ' tot1 sums the pieces of every line with a non-zero count, and the summary
                    ' row shows it as the total pieces.
                    tot1 = Val(tot1) + Val(StrVal)
                End If
                iname(1) = StrVal
                StrVal = IIf(dbitems("FREE") & "" = "", "", dbitems("FREE"))
                ' Free items show the word FREE in the MRP column and are left out of SvAmount.
                If UCase(Trim(StrVal)) = "Y" Then
                    StrVal = "FREE"
                Else
                    StrVal = IIf(dbitems("MRP") & "" = "", "", dbitems("MRP"))
                    If Val(StrVal) = 0 Then
                        StrVal = ""
                    Else
                        StrVal = Format(Val(StrVal), "0.00")
                        If Val(cumrate) > 0 Then
                            ' SvAmount is the MRP value of the bill. For example, 2 pieces at MRP
                            ' 50.00 add 100.00. Lines with zero or negative pieces fail the
                            ' cumrate check and add nothing.
                            SvAmount = Val(SvAmount) + Val(cumrate) * Val(StrVal)
                        End If
                    End If
                End If
                iname(2) = StrVal
                StrVal = IIf(dbitems("Rate") & "" = "", "", dbitems("Rate"))
                If Val(StrVal) = 0 Then
                    StrVal = ""
                Else
                    StrVal = Format(Val(StrVal), "0.00")
                End If

                iname(3) = StrVal
                StrVal = IIf(dbitems("Total") & "" = "", "", dbitems("Total"))
                If Val(StrVal) = 0 Then
                    StrVal = ""
                Else
                    StrVal = Format(Val(StrVal), "0.00")
                    ' Positive line totals go to Sales1 and negative ones go to RET1 as a positive
                    ' number. With lines of 100.00 and -30.00, Sales1 is 100, RET1 is 30 and the
                    ' summary row shows 70.00.
                    If Val(StrVal) > 0 Then
                        Sales1 = Val(Sales1) + Val(StrVal)
                    Else
                        RET1 = Val(RET1) + Val(Val(StrVal) * -1)
                    End If
                End If
                iname(4) = StrVal

                ' Each item becomes one grid row, in the order the reader returns them, since the
                ' query has no ORDER BY.
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = iname(0)
                .Item(.Rows.Count - 1, 2) = iname(1)
                .Item(.Rows.Count - 1, 3) = iname(2)
                .Item(.Rows.Count - 1, 4) = iname(3)
                .Item(.Rows.Count - 1, 5) = iname(4)

            Loop
            dataread = dataread + 1
            ' Summary row: column 1 holds the item count, column 2 the total pieces and column 5
            ' the net of sales minus returns.
            iname(0) = "Tot.Items: " : iname(1) = itemcount : iname(2) = "       Tot.Pcs. " : iname(3) = Val(tot1) : iname(4) = " Total:" : iname(5) = Format(Sales1 - RET1, "0.00")
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = iname(0) & iname(1)
            .Item(.Rows.Count - 1, 2) = iname(3)
            .Item(.Rows.Count - 1, 5) = iname(5)
            YellowCell = Nothing
            YellowCell = .Styles.Add("Yellow")
            YellowCell.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, YellowCell)
            .SetCellStyle(.Rows.Count - 1, 2, YellowCell)
            .SetCellStyle(.Rows.Count - 1, 3, YellowCell)
            .SetCellStyle(.Rows.Count - 1, 4, YellowCell)
            .SetCellStyle(.Rows.Count - 1, 5, YellowCell)

            ' A savings row appears whenever Sales1 differs from SvAmount. For example, SvAmount
            ' 100.00 and Sales1 90.00 give "Your's Saving Rs.10.00". The test uses gross Sales1,
            ' before returns are netted.
            If (Val(Sales1) - Val(SvAmount)) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Your's Saving Rs." & Format(Val(SvAmount) - Val(Sales1), "0.00")
            End If
            ' Separate Sales and Return rows appear only when the bill has at least one negative
            ' line.
            If Val(RET1) > 0 Then
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Sales"
                .Item(.Rows.Count - 1, 5) = Sales1
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Return"
                .Item(.Rows.Count - 1, 5) = RET1
            End If

            Dim DbType As SqlDataReader = Nothing
            ' Adjustment lines: collection entries with the listed flags are summed per flag,
            ' receipts positive and issues negative. HAVING drops flags that net to zero, and the
            ' display name comes from the flag table in MAINDB.
            DbRun = "select (select top 1 flagdetail from " & MAINDB & ".dbo.flag  with (nolock) where flag=c.flag) Name,sum(case when reciss='R' then amount else -amount end) amount from " & CollectionTable & " c  with (nolock) where refno=" & Val(refs) & " and RecIssNo=" & Val(Payslno) & " and yearcontrol='" & Replace(Trim(yearflags), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & payme.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('LS','OT','LO','CO','VO','VC') group by flag having sum(case when reciss='R' then amount else -amount end) <>0 "
            cmdCash = New SqlClient.SqlCommand(DbRun, TranCon)
            If cmdCash.Connection.State <> ConnectionState.Closed Then cmdCash.Connection.Close()
            cmdCash.Connection.Open()
            DbType = cmdCash.ExecuteReader
            Do While DbType.Read = True
                tlno = ""
                If Not DbType("Amount") Is DBNull.Value Then tlno = Format(Val(DbType("Amount")), "0.00")
                ' Each adjustment is added to Sales1, so the AMT TENDERED figure later includes
                ' it; for example, Sales1 of 100.00 with an adjustment of -5.00 becomes 95.00.
                Sales1 = Sales1 + Val(tlno)
                ' LSet pads the name to 17 characters and RSet right-aligns the amount in 14,
                ' keeping the text in the fixed-width layout of the printed bill.
                iname(0) = LSet(DbType("name") & "", 17) & ": " : iname(1) = RSet(tlno, 14)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = iname(0)
                .Item(.Rows.Count - 1, 5) = iname(1)
            Loop

            ' Settlement query: card, cheque, credit, cash and Total sums count issues positive
            ' and receipts negative, the opposite of the adjustment query. CreditBal and Scheme
            ' are correlated subqueries giving the customer's balance in Outstanding and
            ' Customerpoints, where receipts count positive. Diff is returned as the constant 0.
            ' Results are grouped per customer, counter and operator, and only the first group is
            ' read below.
            DbRun = "select sum(case when reciss='I' and isnull(flag,'')='R' then amount when reciss='R' and isnull(flag,'')='R' then -amount end) CreditCard,sum(case when reciss='I' and isnull(flag,'')='Q' then amount when reciss='R' and isnull(flag,'')='Q' then -amount end) Cheque,sum(case when reciss='I' and isnull(flag,'')='CR' then amount when reciss='R' and isnull(flag,'')='CR' then -amount end) Credit,(select sum(case when RecIss='R' then amount else -Amount end) from Outstanding  with (nolock) where isnull(de,'')<>'Y' and cuscode=c.tcuscode and isnull(cuscode,0)<>0)CreditBal,(select sum(case when RecIss='R' then amount else -Amount end) from Customerpoints  with (nolock) where isnull(de,'')<>'Y' and cuscode=c.tcuscode)Scheme,cashcountercode,OperName,max(c.UPTime) UpTime,sum(case when reciss='I' and isnull(flag,'')<>'C' then amount when reciss='R' and isnull(flag,'')<>'C' then -amount end) Total,sum(case when reciss='I' and isnull(flag,'')='C' then amount when reciss='R' and isnull(flag,'')='C' then -amount end) Cash,0 Diff from " & CollectionTable & " c  with (nolock) left join " & MAINDB & ".Dbo.operator op with (nolock) on op.oper_code=c.upstaff where refno=" & Val(refs) & " and RecIssNo=" & Val(Payslno) & " and yearcontrol='" & Replace(Trim(yearflags), "'", "''") & "' and isnull(c.de,'')<>'Y' and c.rdate='" & payme.ToString("dd/MMM/yyyy") & "' group by c.tcuscode,cashcountercode,refno,yearcontrol,c.branch,c.upstaff,C.Recissno,op.opername "
            cmdCash = New SqlClient.SqlCommand(DbRun, TranCon)
            If cmdCash.Connection.State <> ConnectionState.Closed Then cmdCash.Connection.Close()
            cmdCash.Connection.Open()
            DbType = cmdCash.ExecuteReader
            If DbType.Read = True Then

                tlno = ""
                If Not DbType("scheme") Is DBNull.Value Then tlno = Format(Val(DbType("scheme")), "0.00")
                If Val(tlno) <> 0 Then
                    ' iname(0) now carries the scheme text padded to 32 characters, to be placed
                    ' in hidden column 0 of the AMT TENDERED row.
                    iname(0) = LSet("Scheme : " & tlno, 32)
                Else
                    iname(0) = LSet("", 32)
                End If
                tlno = ""
                If Not DbType("Cash") Is DBNull.Value Then tlno = Format(Val(DbType("cash")), "0.00")
                CashAmt = Val(tlno)

                tlno = ""
                If Not DbType("DIFF") Is DBNull.Value Then tlno = Format(Val(DbType("DIFF")), "0.00")
                ' Cash received is the Cash sum minus Diff; because the query returns Diff as 0,
                ' this equals the Cash sum.
                CashAmt = Val(Val(tlno) * -1) + Val(CashAmt)
                If Val(CashAmt) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "CASH RECEIVED    :  " : .Item(.Rows.Count - 1, 5) = Format(CashAmt, "0.00")
                End If

                tlno = ""
                If Not DbType("CreditCard") Is DBNull.Value Then tlno = Format(Val(DbType("CreditCard")), "0.00")
                If Val(tlno) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "CREDIT CARD      :  " : .Item(.Rows.Count - 1, 5) = tlno
                End If

                tlno = ""
                If Not DbType("Cheque") Is DBNull.Value Then tlno = Format(Val(DbType("Cheque")), "0.00")
                If Val(tlno) <> 0 Then
                    ' RSet right-aligns the cheque amount in 10 characters; the credit amount
                    ' below is padded the same way.
                    tlno = RSet(tlno, 10)
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "CHEQUE           :  " : .Item(.Rows.Count - 1, 5) = tlno
                End If

                tlno = ""
                If Not DbType("Credit") Is DBNull.Value Then tlno = Format(Val(DbType("Credit")), "0.00")
                If Val(tlno) <> 0 Then
                    tlno = RSet(tlno, 10)
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "CREDIT           :  " : .Item(.Rows.Count - 1, 5) = tlno
                End If

                tlno = ""
                If Not DbType("Total") Is DBNull.Value Then tlno = Format(Val(tlno) + Val(DbType("Total")), "0")
                ' The figure shown as AMT TENDERED is Sales1, which by now includes the adjustment
                ' lines. The "0" format rounds it to a whole number, and it is then shown as an
                ' absolute value with two decimals: 245.60 becomes 246.00, and -120 becomes
                ' 120.00.
                tlno = Format(Val(Sales1), "0")
                If Val(tlno) <> 0 Then
                    If Val(tlno) < 0 Then
                        tlno = Format(Val(tlno) * -1, "0.00")
                    Else
                        tlno = Format(Val(tlno), "0.00")
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 0) = iname(0)
                    .Item(.Rows.Count - 1, 1) = "AMT TENDERED     :  " : .Item(.Rows.Count - 1, 5) = tlno
                Else
                    ' A row is still added when the amount is zero, so the scheme text in column 0
                    ' keeps its place in the layout.
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 0) = iname(0)
                End If

                tlno = ""
                If Not DbType("CreditBal") Is DBNull.Value Then tlno = Format(Val(DbType("CreditBal")), "0.00")
                If Val(tlno) <> 0 Then
                    ' iname(0) is reused for the customer's credit balance text, which goes into
                    ' hidden column 0 of the next row.
                    iname(0) = LSet("Credit : " & tlno, 32)
                Else
                    iname(0) = LSet("", 32)
                End If

                tlno = ""
                If Not DbType("DIFF") Is DBNull.Value Then tlno = Format(Val(DbType("DIFF")), "0.00")
                ' TENDERED BALANCE appears only for a non-zero Diff; otherwise the row still holds
                ' the credit balance text in column 0.
                If Val(tlno) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 0) = iname(0)
                    .Item(.Rows.Count - 1, 1) = "TENDERED BALANCE :  " : .Item(.Rows.Count - 1, 5) = tlno
                Else
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 0) = iname(0)
                End If

                tlno = ""
                If Not DbType("CashCountercode") Is DBNull.Value Then tlno = DbType("CashCountercode")
                iname(0) = tlno

                tlno = ""
                ' UPTIME is the latest update time within the group, shown as hours and minutes.
                If Not DbType("UPTIME") Is DBNull.Value Then tlno = Format(DbType("UPTIME"), "HH:mm")
                iname(1) = tlno

                tlno = ""
                If Not DbType("OperName") Is DBNull.Value Then tlno = DbType("OperName")
                ' Counter code, time and operator name each take a row of their own in column 1.
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = iname(0)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = iname(1)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = tlno

                tlno = ""
            End If

            ' A blank row separates the settlement block from the customer details.
            .Rows.Count = .Rows.Count + 1
            ' The customer is the TcusCode of the first matching sales row. The query runs on
            ' MainCon, with the sales table qualified by TRANDB so the subquery reaches the
            ' transaction database from there.
            dbitems = SKDATA("Select * from customer  with (nolock) where CusCode=(Select top 1 TcusCode from " & TRANDB & ".Dbo." & SalesTable & " S  with (nolock)  where refno=" & Val(refs) & " and RecIssNo=" & Val(Payslno) & " and yearcontrol='" & Replace(Trim(yearflags), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & payme.ToString("dd/MMM/yyyy") & "') ", MainCon)
            If dbitems.Read = True Then
                tlno = dbitems("cuscode") & ""
                ' Each part of the customer's details gets a row only when it is not blank after
                ' trimming, so missing fields leave no empty lines.
                If Trim(tlno) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = " " & tlno
                End If
                tlno = dbitems("cusname") & ""
                If Trim(tlno) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tlno
                    Dim GreenCell As CellStyle
                    GreenCell = Nothing
                    ' The customer name row is highlighted with yellow text on green.
                    GreenCell = .Styles.Add("Green")
                    GreenCell.BackColor = Color.Green
                    GreenCell.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, GreenCell)

                End If
                ' Door number and first address line share a row; when both are blank the result
                ' is a single space, which Trim treats as empty, so no row is added.
                tlno = dbitems("doorno") & " " & dbitems("add1") & ""
                If Trim(tlno) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tlno
                End If
                tlno = dbitems("add2") & ""
                If Trim(tlno) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tlno
                End If

                tlno = dbitems("add3") & ""
                If Trim(tlno) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tlno
                End If

                tlno = dbitems("area") & ""
                If Trim(tlno) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tlno
                End If

                ' City and pincode are joined with no separator.
                tlno = dbitems("city") & "" & dbitems("pincode") & ""
                If Trim(tlno) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tlno
                End If
                ' Phone and mobile numbers share one row separated by a space; the same Trim check
                ' skips the row when both are blank.
                tlno = dbitems("phone") & " " & dbitems("cell") & ""
                If Trim(tlno) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tlno
                End If
            End If
            dbitems.Close()

        End With

    End Sub

End Class
