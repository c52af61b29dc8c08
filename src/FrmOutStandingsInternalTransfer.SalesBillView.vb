' Rebuilds a saved sales bill as rows in C1FlexGrid2. ViewShowS first reads the bill's reference
' number, RecIssNo, year code and bill date from the SupSalPrint.txt file. It then filters every
' query by those values: the collection table gives a payment-type heading, the sales table gives
' the item lines and totals, and collection rows give adjustments and a tender summary. Last, the
' customer record gives an address block. Each section appends rows at the bottom of the grid, so
' the on-screen layout follows the order of the steps. Queries on TranCon reopen that connection
' first, and the customer lookup runs on MainCon.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes its input only from the text file and the database, and clears the grid first, so each
    ''' call replaces the previous view rather than adding to it.
    ''' </summary>
    Private Sub ViewShowS()
        Dim bankRef As String = ""
        Dim RecIssNo As Double
        Dim RefNo As Double
        Dim yearcode As String
        Dim Sno As String
        Dim BillDate As Date
        Dim sFlag As String
        Dim print(5) As String
        Dim i As Integer
        Dim totalPcs As Double
        Dim quantitybold As Double = 0
        Dim ratebold As Double = 0
        Dim grosswtbold As Double = 0
        Dim amtbold As Double = 0
        Dim cramount As Double = 0
        Dim rdamount As Double = 0
        Dim binamount As Double = 0
        Dim ramount As Double = 0
        Dim stnetamt As Double = 0
        Dim readAmount As Double
        Dim totalItems As Double = 0
        Dim weight As Double
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        i = 0
        yearcode = ""
        Do While Not EOF(1)
            i += 1
            ap = LineInput(1)
            If i = 1 Then RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            If i = 2 Then RecIssNo = Mid(ap, InStr(1, ap, ":") + 1)
            If i = 3 Then Sno = Mid(ap, InStr(1, ap, ":") + 1)
            If i = 4 Then yearcode = Mid(ap, InStr(1, ap, ":") + 1)
            If i = 5 Then
                ' The date text is parsed with the current culture. It is then turned back into a
                ' "dd/MMM/yyyy" string and assigned to BillDate, so any time part is dropped
                ' before BillDate is used in the rdate filters.
                Dim tDt As Date = Mid(ap, InStr(1, ap, ":") + 1)
                BillDate = tDt.ToString("dd/MMM/yyyy")
            End If

        Loop
        FileClose(1)
        ' Setting the row and column counts to zero before six columns are created wipes any
        ' earlier bill. Column 0 has zero width, yet later rows still put the scheme and
        ' credit-balance text into it.
        With C1FlexGrid2
            .Clear()
            .Rows.Count = 0
            .Cols.Count = 0
            .Cols.Count = 6
            .Left = 400 : .Width = 575
            .Cols(0).Width = 0
            .Cols(1).Width = 250
            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 100

            ' The first row holds the bill date, shaded yellow across the five visible columns.
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Format(BillDate, "dd/MMM/yyyy")
            Dim cs As C1.Win.C1FlexGrid.CellStyle = Nothing
            cs = .Styles.Add("Yellow")
            cs.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, cs)
            .SetCellStyle(.Rows.Count - 1, 2, cs)
            .SetCellStyle(.Rows.Count - 1, 3, cs)
            .SetCellStyle(.Rows.Count - 1, 4, cs)
            .SetCellStyle(.Rows.Count - 1, 5, cs)

            Dim rd As SqlDataReader
            sFlag = ""

            ' The payment type is found by checking the collection flags in a fixed order: CR,
            ' then R, then Q. The first flag with a live (non-deleted) row wins, and CASH BILL is
            ' used when none match. For example, a bill with both R and Q rows is labelled CARD
            ' BILL.
            rd = SKDATA("Select * from " & CollectionTable & " S with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(yearcode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CR'", TranCon)
            If rd.Read Then
                sFlag = "CREDIT BILL"
            Else
                rd.Close()
                rd = SKDATA("Select * from " & CollectionTable & " S  with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(yearcode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)
                If rd.Read Then
                    sFlag = "CARD BILL"
                Else
                    rd.Close()
                    rd = SKDATA("Select * from " & CollectionTable & " S  with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(yearcode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
                    If rd.Read Then
                        sFlag = "CHEQUE BILL"
                    Else
                        rd.Close()
                        sFlag = "CASH BILL"
                    End If
                End If
            End If
            ' The payment-type row shows white text on blue, in column 1 only.
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = sFlag

            cs = Nothing
            cs = .Styles.Add("blue")
            cs.BackColor = Color.Blue
            cs.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, cs)


            ' Column headings for the item lines. print(5) is not used until the totals row.
            print(0) = "Product Name" : print(1) = "Pcs" : print(2) = "MRP" : print(3) = "Rate" : print(4) = "Amount"
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = print(0)
            .Item(.Rows.Count - 1, 2) = print(1)
            .Item(.Rows.Count - 1, 3) = print(2)
            .Item(.Rows.Count - 1, 4) = print(3)
            .Item(.Rows.Count - 1, 5) = print(4)

            cs = Nothing
            cs = .Styles.Add("Yellow")
            cs.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, cs)
            .SetCellStyle(.Rows.Count - 1, 2, cs)
            .SetCellStyle(.Rows.Count - 1, 3, cs)
            .SetCellStyle(.Rows.Count - 1, 4, cs)
            .SetCellStyle(.Rows.Count - 1, 5, cs)
            ' Selects every non-deleted sales row of the bill. The product name comes from a
            ' correlated lookup in the SubProduct table of MAINDB, matched on SubCode.
            sFlag = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct  with (nolock)  where subcode=S.SubCode) PName,* from " & SalesTable & " S  with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(yearcode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' "
            Dim cmd As New SqlCommand(sFlag, TranCon)
            ' Closing and reopening TranCon before ExecuteReader also closes any reader still open
            ' on that connection, such as one left by the payment-type check.
            If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
            cmd.Connection.Open()
            rd = cmd.ExecuteReader

            i = 9
            Do While rd.Read
                totalItems += 1
                i = i + 1
                sFlag = IIf((rd("PName") & "") = "", "", rd("PName"))
                print(0) = sFlag

                ' A zero or blank piece count shows as blank and counts as no pieces. Otherwise
                ' the count is rounded to a whole number with format "0", and that rounded value
                ' feeds both weight and totalPcs. For example, 2.6 pieces becomes "3" and adds 3.
                sFlag = IIf((rd("Pieces") & "") = "", "", rd("Pieces"))
                weight = 0
                If Val(sFlag) = 0 Then
                    sFlag = ""
                Else : sFlag = Format(Val(sFlag), "0")
                    weight = Val(sFlag)
                    totalPcs = Val(totalPcs) + Val(sFlag)
                End If

                print(1) = sFlag

                ' Items marked FREE show "FREE" in the MRP column and add nothing to stnetamt. For
                ' other items, MRP times the rounded piece count builds up the MRP value of the
                ' bill. For example, 3 pieces at MRP 50 add 150. Items with zero pieces or zero
                ' MRP add nothing.
                sFlag = IIf((rd("FREE") & "") = "", "", rd("FREE"))
                If UCase(Trim(sFlag)) = "Y" Then
                    sFlag = "FREE"
                Else
                    sFlag = IIf((rd("MRP") & "") = "", "", rd("MRP"))
                    If Val(sFlag) = 0 Then
                        sFlag = ""
                    Else : sFlag = Format(Val(sFlag), "0.00")
                        If Val(weight) > 0 Then
                            stnetamt = Val(stnetamt) + Val(weight) * Val(sFlag)
                        End If
                    End If
                End If
                print(2) = sFlag


                ' The rate is only displayed. It takes no part in any total.
                sFlag = IIf((rd("Rate") & "") = "", "", rd("Rate"))
                If Val(sFlag) = 0 Then
                    sFlag = ""
                Else : sFlag = Format(Val(sFlag), "0.00")

                End If
                print(3) = sFlag

                ' Positive line totals add to rdamount (sales), and negative ones add their
                ' absolute value to binamount (returns). For example, totals 200 and -50 give
                ' rdamount 200 and binamount 50, and the Total cell later shows 150.00.
                sFlag = IIf((rd("Total") & "") = "", "", rd("Total"))
                If Val(sFlag) = 0 Then
                    sFlag = ""
                Else : sFlag = Format(Val(sFlag), "0.00")
                    If Val(sFlag) > 0 Then
                        rdamount += Val(sFlag)
                    Else
                        binamount += (Val(sFlag) * -1)
                    End If
                End If
                print(4) = sFlag

                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = print(0)
                .Item(.Rows.Count - 1, 2) = print(1)
                .Item(.Rows.Count - 1, 3) = print(2)
                .Item(.Rows.Count - 1, 4) = print(3)
                .Item(.Rows.Count - 1, 5) = print(4)
            Loop
            i = i + 1
            ' The totals row puts the label and item count together in column 1, the piece total
            ' in column 2, and the net of sales minus returns in column 5.
            print(0) = "Tot.Items: " : print(1) = totalItems : print(2) = "       Tot.Pcs. " : print(3) = Val(totalPcs) : print(4) = " Total:" : print(5) = Format(rdamount - binamount, "0.00")
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = print(0) & print(1)
            .Item(.Rows.Count - 1, 2) = print(3)
            .Item(.Rows.Count - 1, 5) = print(5)
            cs = Nothing
            cs = .Styles.Add("Yellow")
            cs.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, cs)
            .SetCellStyle(.Rows.Count - 1, 2, cs)
            .SetCellStyle(.Rows.Count - 1, 3, cs)
            .SetCellStyle(.Rows.Count - 1, 4, cs)
            .SetCellStyle(.Rows.Count - 1, 5, cs)
            ' The saving is the MRP value minus the sales total. It is shown whenever the two
            ' differ, so it can be negative when the rate is above MRP. For example, an MRP value
            ' of 150 with sales of 120 shows "Your's Saving Rs.30.00". Returns are not part of
            ' rdamount here.
            If (Val(rdamount) - Val(stnetamt)) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Your's Saving Rs." & Format(Val(stnetamt) - Val(rdamount), "0.00")
            End If
            ' Sales and return totals are listed separately only when the bill has at least one
            ' return line.
            If Val(binamount) > 0 Then
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Sales" : .Item(.Rows.Count - 1, 5) = rdamount
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Return" : .Item(.Rows.Count - 1, 5) = binamount
            End If
            ' Sums the adjustment flags (LS, OT, LO, CO, VO, VC) for the bill, one row per flag.
            ' Receipts count as positive and issues as negative, and flags that net to zero are
            ' dropped. Each amount is added to rdamount, which then holds the net amount to tender
            ' rather than just the sales.
            sFlag = "select (select top 1 flagdetail from " & MAINDB & ".dbo.flag  with (nolock) where flag=c.flag) Name,sum(case when reciss='R' then amount else -amount end) amount from " & CollectionTable & " c  with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(yearcode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('LS','OT','LO','CO','VO','VC') group by flag having sum(case when reciss='R' then amount else -amount end) <>0 "
            cmd = New SqlCommand(sFlag, TranCon)
            If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
            cmd.Connection.Open()
            rd = cmd.ExecuteReader
            Do While rd.Read
                sFlag = ""
                If rd("Amount") IsNot DBNull.Value Then sFlag = Format(Val(rd("Amount")), "0.00")
                rdamount += Val(sFlag)
                ' LSet pads or cuts the flag description to 17 characters, and RSet right-aligns
                ' the amount in 14.
                print(0) = LSet(rd("name") & "", 17) & ": "
                print(1) = RSet(sFlag, 14)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = print(0)
                .Item(.Rows.Count - 1, 5) = print(1)
            Loop
            ' Builds one tender summary per group. Card, cheque, credit, cash and the non-cash
            ' total count issues as positive and receipts as negative, the reverse of the
            ' adjustment query. CreditBal is the customer's whole outstanding balance across all
            ' entries, Scheme is their points balance, and Diff is always returned as 0. Only the
            ' first group row is read.
            sFlag = "select sum(case when reciss='I' and isnull(flag,'')='R' then amount when reciss='R' and isnull(flag,'')='R' then -amount end) CreditCard,sum(case when reciss='I' and isnull(flag,'')='Q' then amount when reciss='R' and isnull(flag,'')='Q' then -amount end) Cheque,sum(case when reciss='I' and isnull(flag,'')='CR' then amount when reciss='R' and isnull(flag,'')='CR' then -amount end) Credit,(select sum(case when RecIss='R' then amount else -Amount end) from Outstanding  with (nolock) where isnull(de,'')<>'Y' and cuscode=c.tcuscode and isnull(cuscode,0)<>0)CreditBal,(select sum(case when RecIss='R' then amount else -Amount end) from Customerpoints  with (nolock) where isnull(de,'')<>'Y' and cuscode=c.tcuscode)Scheme,cashcountercode,OperName,max(c.UPTime) UpTime,sum(case when reciss='I' and isnull(flag,'')<>'C' then amount when reciss='R' and isnull(flag,'')<>'C' then -amount end) Total,sum(case when reciss='I' and isnull(flag,'')='C' then amount when reciss='R' and isnull(flag,'')='C' then -amount end) Cash,0 Diff " & _
                    "from " & CollectionTable & " c  with (nolock) left join " & MAINDB & ".Dbo.operator op with (nolock) on op.oper_code=c.upstaff where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(yearcode), "'", "''") & "' and isnull(c.de,'')<>'Y' and c.rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' group by c.tcuscode,cashcountercode,refno,yearcontrol,c.branch,c.upstaff,C.Recissno,op.opername "
            cmd = New SqlCommand(sFlag, TranCon)
            If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
            cmd.Connection.Open()
            rd = cmd.ExecuteReader
            If rd.Read Then
                sFlag = ""
                ' The scheme text is kept in print(0) and placed in hidden column 0 of the
                ' tendered-amount row below.
                If rd("scheme") IsNot DBNull.Value Then sFlag = Format(Val(rd("scheme")), "0.00")
                If Val(sFlag) <> 0 Then
                    print(0) = LSet("Scheme : " & sFlag, 32)
                Else : print(0) = LSet("", 32)
                End If

                sFlag = ""
                If rd("Cash") IsNot DBNull.Value Then sFlag = Format(Val(rd("cash")), "0.00")

                readAmount = Val(sFlag)

                sFlag = ""
                If rd("DIFF") IsNot DBNull.Value Then sFlag = Format(Val(rd("DIFF")), "0.00")
                ' Cash received is Cash minus Diff. Since Diff comes back as 0, this equals the
                ' cash amount, and the row appears only when that amount is non-zero.
                readAmount = Val(Val(sFlag) * -1) + Val(readAmount)
                If Val(readAmount) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "CASH RECEIVED    :  " : .Item(.Rows.Count - 1, 5) = Format(readAmount, "0.00")
                End If
                sFlag = ""
                If rd("CreditCard") IsNot DBNull.Value Then sFlag = Format(Val(rd("CreditCard")), "0.00")
                If Val(sFlag) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "CREDIT CARD      :  " : .Item(.Rows.Count - 1, 5) = sFlag
                End If

                sFlag = ""
                If rd("Cheque") IsNot DBNull.Value Then sFlag = Format(Val(rd("Cheque")), "0.00")
                If Val(sFlag) <> 0 Then
                    sFlag = RSet(sFlag, 10)
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "CHEQUE           :  " : .Item(.Rows.Count - 1, 5) = sFlag
                End If
                sFlag = ""
                If rd("Credit") IsNot DBNull.Value Then sFlag = Format(Val(rd("Credit")), "0.00")
                If Val(sFlag) <> 0 Then
                    sFlag = RSet(sFlag, 10)
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "CREDIT           :  " : .Item(.Rows.Count - 1, 5) = sFlag
                End If

                sFlag = ""
                If rd("Total") IsNot DBNull.Value Then sFlag = Format(Val(sFlag) + Val(rd("Total")), "0")
                ' The tendered amount is rdamount (net sales plus adjustments), rounded to a whole
                ' number and shown as an absolute value. For example, -149.6 rounds to "-150" and
                ' displays 150.00.
                sFlag = Format(Val(rdamount), "0")
                If Val(sFlag) <> 0 Then
                    If Val(sFlag) < 0 Then
                        sFlag = Format(Val(sFlag) * -1, "0.00")
                    Else
                        sFlag = Format(Val(sFlag), "0.00")
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 0) = print(0) : .Item(.Rows.Count - 1, 1) = "AMT TENDERED     :  " : .Item(.Rows.Count - 1, 5) = sFlag
                Else
                    ' When the tendered amount is zero, a row is still added so the scheme text in
                    ' column 0 keeps its place.
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 0) = print(0)
                End If
                sFlag = ""
                ' The customer's credit balance text is prepared for column 0 of the next row.
                If rd("CreditBal") IsNot DBNull.Value Then sFlag = Format(Val(rd("CreditBal")), "0.00")
                If Val(sFlag) <> 0 Then
                    print(0) = LSet("Credit : " & sFlag, 32)
                Else : print(0) = LSet("", 32)
                End If
                sFlag = ""
                ' Since the query returns Diff as 0, the Else branch runs, and it still adds a row
                ' to carry the credit-balance text.
                If rd("DIFF") IsNot DBNull.Value Then sFlag = Format(Val(rd("DIFF")), "0.00")
                If Val(sFlag) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 0) = print(0) : .Item(.Rows.Count - 1, 1) = "TENDERED BALANCE :  " : .Item(.Rows.Count - 1, 5) = sFlag
                Else
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 0) = print(0)
                End If
                ' The cash counter code, the last update time as HH:mm, and the operator name each
                ' get their own row. A null value gives an empty row.
                sFlag = ""
                If rd("CashCountercode") IsNot DBNull.Value Then sFlag = rd("CashCountercode")
                print(0) = sFlag
                sFlag = ""
                If rd("UPTIME") IsNot DBNull.Value Then sFlag = Format(rd("UPTIME"), "HH:mm")
                print(1) = sFlag
                sFlag = ""
                If rd("OperName") IsNot DBNull.Value Then sFlag = rd("OperName")
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = print(0)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = print(1)

                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = sFlag
                sFlag = ""
            End If

            ' A blank row separates the customer block from the tender summary.
            .Rows.Count = .Rows.Count + 1
            ' The customer code is taken from the first non-deleted sales row of the bill, read
            ' from the TRANDB sales table, and the customer table is then read on MainCon. If no
            ' customer matches, nothing more is added.
            rd = SKDATA("Select * from customer  with (nolock) where CusCode=(Select top 1 TcusCode from " & TRANDB & ".Dbo." & SalesTable & " S  with (nolock)  where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(yearcode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
            If rd.Read Then
                sFlag = rd("cuscode") & ""
                ' In this single-line If, both the new row and the cell assignment happen only
                ' when the code is not blank. The code is prefixed with a space.
                If Trim(sFlag) <> "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = " " & sFlag
                sFlag = rd("cusname") & ""
                If Trim(sFlag) <> "" Then
                    ' The customer name row shows yellow text on green.
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = sFlag
                    cs = Nothing
                    cs = .Styles.Add("Green")
                    cs.BackColor = Color.Green
                    cs.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, cs)
                End If
                ' Door number and first address line are joined with a space. When both are empty
                ' the result is a single space, which Trim treats as blank, so no row is added.
                sFlag = rd("doorno") & " " & rd("add1") & ""
                If Trim(sFlag) <> "" Then
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = sFlag
                End If
                sFlag = rd("add2") & ""
                If Trim(sFlag) <> "" Then
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = sFlag
                End If
                sFlag = rd("add3") & ""
                If Trim(sFlag) <> "" Then
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = sFlag
                End If
                sFlag = rd("area") & ""
                If Trim(sFlag) <> "" Then
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = sFlag
                End If
                ' City and pincode are joined with no separator.
                sFlag = rd("city") & "" & rd("pincode") & ""
                If Trim(sFlag) <> "" Then
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = sFlag
                End If
                ' Phone and cell numbers share one row, separated by a space, and are skipped when
                ' both are empty.
                sFlag = rd("phone") & " " & rd("cell") & ""
                If Trim(sFlag) <> "" Then
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = sFlag
                End If
            End If
            rd.Close()
        End With
    End Sub
End Class
