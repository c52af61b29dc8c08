' Rebuilds C1FlexGrid2 as an on-screen copy of one supermarket bill. The bill's keys come from the
' first five lines of SupSalPrint.txt in SKCurDir. They then feed a chain of queries against the
' collection and sales tables on TranCon and the customer table on MainCon. Every query filters on
' the same refno, RecIssNo, yearcontrol and rdate and skips rows whose de is 'Y'. Rows are
' appended strictly top to bottom: date banner, payment type, item header, item lines, totals,
' footer adjustments, payment breakdown, counter details and customer address. One command
' variable and one reader variable are reused for every query, and the connection is closed and
' reopened before each.
Imports System.Data.Sqlclient
Imports System.Text.UnicodeEncoding
Imports System.Drawing.Printing
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads its keys only from the text file and writes only to C1FlexGrid2, which it clears
    ''' first, so calling it again for another bill fully replaces the previous view.
    ''' </summary>
    Private Sub ViewShowS()
        Dim resp As String = ""
        Dim TrnRs As SqlDataReader
        Dim sscmd As SqlCommand
        Dim Templ(5) As String
        ' Running totals for the item loop: totpcs sums displayed pieces, totitems counts item
        ' rows, netAMT sums MRP times pieces, Tbill sums positive line totals, and Ramt sums the
        ' size of negative line totals. net is used later for the cash row.
        Dim totpcs, totitems, Pcs, net, netAMT, Tbill, Ramt As Double
        Dim DtStr, BillDate As Date
        netAMT = 0
        totpcs = 0
        totitems = 0
        Tbill = 0
        Pcs = 0
        netAMT = 0
        totpcs = 0
        totitems = 0
        Tbill = 0
        Ramt = 0
        ' The file is opened as file number 1 for sequential reading. If the file is absent,
        ' FileOpen raises an error and no grid work is done.
        FileOpen(1, SKCurDir + "\" + "SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim REFNO, RECISSNO As Double
        Dim RDATE, TRANYEAR As String
        Dim fn As Integer
        fn = 0
        TRANYEAR = ""
        ' Lines are identified only by position: lines one to five supply the keys, and any
        ' further lines are read but ignored.
        Do Until EOF(1)
            fn = fn + 1
            ap = LineInput(1)

            If fn = 1 Then
                ' Each value is the text after the first colon. Without a colon, InStr gives 0 and
                ' Mid returns the whole line. A line "Ref No:1234" yields "1234", which is
                ' converted to a Double on assignment; non-numeric text raises a conversion error.
                REFNO = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf fn = 2 Then
                RECISSNO = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf fn = 3 Then
                RDATE = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf fn = 4 Then
                ' The year text is trimmed later, wherever it is bound to the @yearcontrol
                ' parameter.
                TRANYEAR = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf fn = 5 Then
                ' The fifth line must hold text CDate can parse, or the conversion fails before
                ' any grid change.
                BillDate = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' Formatting to dd/MMM/yyyy and parsing back drops the time of day, so every later
                ' rdate comparison matches the calendar day only.
                DtStr = CDate(BillDate.ToString("dd/MMM/yyyy"))

            End If
        Loop
        Dim B(0) As Integer
        B(0) = 1

        ' FileClose accepts file numbers as a parameter array; passing an array holding 1 closes
        ' the file opened above.
        FileClose(B)
        ' Column 0 is given zero width, so only columns 1 to 5 show; they hold name, pieces, MRP,
        ' rate and amount for the item rows.
        With C1FlexGrid2
            .Clear()
            .Rows.Count = 0
            .Cols.Count = 0
            .Cols.Count = 6
            .Left = 400
            .Width = 575
            .Cols(0).Width = 0
            .Cols(1).Width = 250
            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 100
            .Rows.Count += 1
            ' Row 0 is the bill date banner, shaded yellow across the five visible columns.
            .Item(.Rows.Count - 1, 1) = Format(DtStr, "dd/MMM/yyyy")
            Dim ErrStyle As CellStyle = Nothing
            ErrStyle = .Styles.Add("Yellow")
            ErrStyle.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, ErrStyle)
            .SetCellStyle(.Rows.Count - 1, 2, ErrStyle)
            .SetCellStyle(.Rows.Count - 1, 3, ErrStyle)
            .SetCellStyle(.Rows.Count - 1, 4, ErrStyle)
            .SetCellStyle(.Rows.Count - 1, 5, ErrStyle)

            ' The payment type is settled by the first query that finds any row: flag 'CR' gives
            ' credit, then 'R' gives card, then 'Q' gives cheque, and if none match it is cash.
            ' Only the existence of a row matters, not its contents.
            sscmd = New SqlCommand("Select * from " + CollectionTable + " S with (nolock) where refno=" & Val(REFNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & DtStr.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CR'", TranCon)
            sscmd.Parameters.AddWithValue("@yearcontrol", Trim(TRANYEAR))
            ' Open throws on a connection that is already open, so TranCon is closed first.
            ' Closing it also ends whatever reader was last opened on it, which lets the next
            ' ExecuteReader run.
            If sscmd.Connection.State <> ConnectionState.Closed Then sscmd.Connection.Close()
            sscmd.Connection.Open()
            TrnRs = sscmd.ExecuteReader

            If TrnRs.Read Then
                resp = "CREDIT BILL"
            Else
                TrnRs.Close()
                sscmd = New SqlCommand("Select * from " + CollectionTable + " S  with (nolock) where refno=" & Val(REFNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & DtStr.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)
                sscmd.Parameters.AddWithValue("@yearcontrol", Trim(TRANYEAR))
                If sscmd.Connection.State <> ConnectionState.Closed Then sscmd.Connection.Close()
                sscmd.Connection.Open()
                TrnRs = sscmd.ExecuteReader
                If TrnRs.Read Then
                    resp = "CARD BILL"
                Else
                    TrnRs.Close()
                    sscmd = New SqlCommand("Select * from " + CollectionTable + " S  with (nolock) where refno=" & Val(REFNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & DtStr.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
                    sscmd.Parameters.AddWithValue("@yearcontrol", Trim(TRANYEAR))
                    If sscmd.Connection.State <> ConnectionState.Closed Then sscmd.Connection.Close()
                    sscmd.Connection.Open()
                    TrnRs = sscmd.ExecuteReader

                    If TrnRs.Read Then
                        resp = "CHEQUE BILL"
                    Else
                        TrnRs.Close()
                        resp = "CASH BILL"
                    End If
                End If
            End If
            ' The payment type goes in its own row with white text on blue in column 1 only.
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = resp
            Dim ErrStyle2 As CellStyle = Nothing
            ErrStyle2 = .Styles.Add("blue")
            ErrStyle2.BackColor = Color.Blue
            ErrStyle2.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, ErrStyle2)
            ' Header labels are staged in Templ and copied into columns 1 to 5 of a yellow row.
            ' The same array is reused as scratch for each later row.
            Templ(0) = "Product Name"
            Templ(1) = "Pcs"
            Templ(2) = "MRP"
            Templ(3) = "Rate"
            Templ(4) = "Amount"
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Templ(0)
            .Item(.Rows.Count - 1, 2) = Templ(1)
            .Item(.Rows.Count - 1, 3) = Templ(2)
            .Item(.Rows.Count - 1, 4) = Templ(3)
            .Item(.Rows.Count - 1, 5) = Templ(4)
            Dim ErrStyle1 As CellStyle = Nothing
            ErrStyle1 = .Styles.Add("Yellow")
            ErrStyle1.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, ErrStyle1)
            .SetCellStyle(.Rows.Count - 1, 2, ErrStyle1)
            .SetCellStyle(.Rows.Count - 1, 3, ErrStyle1)
            .SetCellStyle(.Rows.Count - 1, 4, ErrStyle1)
            .SetCellStyle(.Rows.Count - 1, 5, ErrStyle1)
            ' Each sales row comes back with its product name looked up by subcode from the
            ' SubProduct table in MainDB; the subquery takes only the first match.
            resp = "select (Select Top 1 SubProname from " & MainDB & ".Dbo.SubProduct  with (nolock) " & _
                    " where subcode=S.SubCode) PName,* from " + SalesTable + " S  with (nolock) where refno=" & Val(REFNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & DtStr.ToString("dd/MMM/yyyy") & "' "
            sscmd = New SqlCommand(resp, TranCon)
            sscmd.Parameters.AddWithValue("@yearcontrol", Trim(TRANYEAR))
            If sscmd.Connection.State <> ConnectionState.Closed Then sscmd.Connection.Close()
            sscmd.Connection.Open()
            TrnRs = sscmd.ExecuteReader

            fn = 9
            Do While TrnRs.Read
                totitems = totitems + 1
                fn = fn + 1
                ' Concatenating "" turns a DBNull into an empty string for the test, so a missing
                ' name shows as blank instead of failing.
                resp = IIf(TrnRs("PName") & "" = "", "", TrnRs("PName"))
                Templ(0) = resp
                resp = IIf(TrnRs("Pieces") & "" = "", "", TrnRs("Pieces"))
                Pcs = 0
                ' Zero or blank pieces show as empty and add nothing. Otherwise the value is
                ' formatted to a whole number, and that rounded figure drives both totpcs and the
                ' MRP product: 2.6 becomes "3".
                If Val(resp) = 0 Then
                    resp = ""
                Else
                    resp = Format(Val(resp), "0") : Pcs = Val(resp) : totpcs = Val(totpcs) + Val(resp)
                End If
                Templ(1) = resp
                resp = IIf(TrnRs("FREE") & "" = "", "", TrnRs("FREE"))
                ' A FREE value of 'Y', trimmed and in any case, shows "FREE" in the MRP column and
                ' keeps the row out of netAMT.
                If UCase(Trim(resp)) = "Y" Then
                    resp = "FREE"
                Else
                    resp = IIf(TrnRs("MRP") & "" = "", "", TrnRs("MRP"))
                    If Val(resp) = 0 Then
                        resp = ""
                    Else
                        resp = Format(Val(resp), "0.00")
                        ' netAMT only grows when pieces are positive: 3 pieces at MRP 12.50 adds
                        ' 37.50.
                        If Val(Pcs) > 0 Then netAMT = Val(netAMT) + Val(Pcs) * Val(resp)
                    End If
                End If
                Templ(2) = resp
                resp = IIf(TrnRs("Rate") & "" = "", "", TrnRs("Rate"))
                If Val(resp) = 0 Then
                    resp = ""
                Else
                    resp = Format(Val(resp), "0.00")
                End If
                Templ(3) = resp
                resp = IIf(TrnRs("Total") & "" = "", "", TrnRs("Total"))

                ' A line total is split by sign: 250 adds 250 to Tbill, while -40 adds 40 to Ramt.
                ' A zero or blank total shows empty and touches neither.
                If Val(resp) = 0 Then
                    resp = ""
                Else

                    resp = Format(Val(resp), "0.00")
                    If Val(resp) > 0 Then
                        Tbill = Val(Tbill) + Val(resp)
                    Else
                        Ramt = Val(Ramt) + Val(Val(resp) * -1)
                    End If

                End If
                Templ(4) = resp
                With C1FlexGrid2
                    ' Each item row is appended below the header, in the order the reader returns
                    ' the rows.
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Templ(0)
                    .Item(.Rows.Count - 1, 2) = Templ(1)
                    .Item(.Rows.Count - 1, 3) = Templ(2)
                    .Item(.Rows.Count - 1, 4) = Templ(3)
                    .Item(.Rows.Count - 1, 5) = Templ(4)
                End With
            Loop
            fn = fn + 1
            With C1FlexGrid2

                ' Templ is assigned numbers here, and they are stored as text. Item count and
                ' label are joined in column 1, pieces go in column 2, and the net total in column
                ' 5. Sales of 500 with returns of 40 show 460.00.
                Templ(0) = "Tot.Items: "
                Templ(1) = totitems
                Templ(2) = "       Tot.Pcs. "
                Templ(3) = Val(totpcs)
                Templ(4) = " Total:"
                Templ(5) = Format(Tbill - Ramt, "0.00")
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = Templ(0) + Templ(1)
                .Item(.Rows.Count - 1, 2) = Templ(3)
                .Item(.Rows.Count - 1, 5) = Templ(5)
                Dim ErrStyle11 As CellStyle = Nothing
                ErrStyle11 = .Styles.Add("Yellow")
                ErrStyle11.BackColor = Color.Yellow
                .SetCellStyle(.Rows.Count - 1, 1, ErrStyle11)
                .SetCellStyle(.Rows.Count - 1, 2, ErrStyle11)
                .SetCellStyle(.Rows.Count - 1, 3, ErrStyle11)
                .SetCellStyle(.Rows.Count - 1, 4, ErrStyle11)
                .SetCellStyle(.Rows.Count - 1, 5, ErrStyle11)
                ' A saving row appears whenever billed sales differ from the MRP value, shown as
                ' MRP minus billed. An MRP value of 520 against 500 billed shows 20.00; billing
                ' above MRP would show a negative figure.
                If Val(Tbill) - Val(netAMT) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "Your's Saving Rs." + Format(Val(netAMT) - Val(Tbill), "0.00")
                End If
                ' Separate Sales and Return rows are added only when at least one line had a
                ' negative total.
                If Val(Ramt) > 0 Then
                    .Rows.Count = .Rows.Count + 1

                    .Item(.Rows.Count - 1, 1) = "Sales"
                    .Item(.Rows.Count - 1, 5) = Tbill
                    .Rows.Count = .Rows.Count + 1

                    .Item(.Rows.Count - 1, 1) = "Return"
                    .Item(.Rows.Count - 1, 5) = Ramt
                End If
            End With
            'Footer
            resp = "select (select top 1 flagdetail from " & MainDB & ".dbo.flag  with (nolock) where flag=c.flag) Name," & _
                    "sum(case when reciss='R' then amount else -amount end) amount from " + CollectionTable + " c  with (nolock) where refno=" & Val(REFNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & DtStr.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('LS','OT','LO','CO','VO','VC') " & _
                    "group by flag having sum(case when reciss='R' then amount else -amount end) <>0 "
            ' The footer query groups collection rows whose flag is in the listed set, nets each
            ' flag as receipts minus issues, drops flags that net to zero, and labels each with
            ' the flag's detail text from MainDB.
            sscmd = New SqlCommand(resp, TranCon)
            sscmd.Parameters.AddWithValue("@yearcontrol", Trim(TRANYEAR))
            If sscmd.Connection.State <> ConnectionState.Closed Then sscmd.Connection.Close()
            sscmd.Connection.Open()
            TrnRs = sscmd.ExecuteReader
            Do While TrnRs.Read
                resp = ""
                If TrnRs("Amount") IsNot DBNull.Value Then
                    resp = Format(Val(TrnRs("Amount")), "0.00")
                End If

                ' Each footer amount is added into Tbill, so the AMT TENDERED figure further down
                ' includes these adjustments as well as item sales.
                Tbill = Tbill + Val(resp)
                ' LSet pads the label to 17 characters and RSet right-aligns the amount in 14,
                ' keeping the text columns lined up.
                Templ(0) = LSet(TrnRs("name") & "", 17) + ": "
                Templ(1) = RSet(resp, 14)
                With C1FlexGrid2
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Templ(0)
                    .Item(.Rows.Count - 1, 5) = Templ(1)

                End With
            Loop
            resp = "select sum(case when reciss='I' and isnull(flag,'')='R' then amount when reciss='R' and isnull(flag,'')='R' then -amount end) CreditCard," & _
                    "sum(case when reciss='I' and isnull(flag,'')='Q' then amount when reciss='R' and isnull(flag,'')='Q' then -amount end) Cheque," & _
                    "sum(case when reciss='I' and isnull(flag,'')='CR' then amount when reciss='R' and isnull(flag,'')='CR' then -amount end) Credit,(select sum(case when RecIss='R' then amount else -Amount end) from Outstanding  with (nolock) where isnull(de,'')<>'Y' and cuscode=c.tcuscode and isnull(cuscode,0)<>0)CreditBal,(select sum(case when RecIss='R' then amount else -Amount end) from Customerpoints  with (nolock) where isnull(de,'')<>'Y' and cuscode=c.tcuscode)Scheme,cashcountercode,OperName,max(c.UPTime) UpTime," & _
                    "sum(case when reciss='I' and isnull(flag,'')<>'C' then amount when reciss='R' and isnull(flag,'')<>'C' then -amount end) Total," & _
                    "sum(case when reciss='I' and isnull(flag,'')='C' then amount when reciss='R' and isnull(flag,'')='C' then -amount end) Cash,0 Diff from " & _
                    "" + CollectionTable + " c  with (nolock) left join " & MainDB & ".Dbo.operator op with (nolock) on op.oper_code=c.upstaff where refno=" & Val(REFNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol=@yearcontrol and isnull(c.de,'')<>'Y' and c.rdate='" & DtStr.ToString("dd/MMM/yyyy") & "'" & _
                    " group by c.tcuscode,cashcountercode,refno,yearcontrol,c.branch,c.upstaff,C.Recissno,op.opername "
            ' The summary query nets issues minus receipts per payment flag. The sign is the
            ' reverse of the footer query. Total covers every flag except 'C', and Cash covers
            ' only 'C'. CreditBal and Scheme are the customer's running balances from Outstanding
            ' and Customerpoints. Diff is the literal 0. Only the first grouped row is read.
            sscmd = New SqlCommand(resp, TranCon)
            sscmd.Parameters.AddWithValue("@yearcontrol", Trim(TRANYEAR))
            If sscmd.Connection.State <> ConnectionState.Closed Then sscmd.Connection.Close()
            sscmd.Connection.Open()
            TrnRs = sscmd.ExecuteReader
            If TrnRs.Read Then
                resp = ""
                If TrnRs("scheme") IsNot DBNull.Value Then
                    resp = Format(Val(TrnRs("scheme")), "0.00")
                End If

                ' The scheme text, padded to 32 characters, is held in Templ(0) and written later
                ' into column 0 of the AMT TENDERED row.
                If Val(resp) <> 0 Then
                    Templ(0) = LSet("Scheme : " & resp, 32)
                Else
                    Templ(0) = LSet("", 32)
                End If
                resp = ""
                If TrnRs("Cash") IsNot DBNull.Value Then
                    resp = Format(Val(TrnRs("cash")), "0.00")
                End If
                net = Val(resp)
                resp = ""
                If TrnRs("DIFF") IsNot DBNull.Value Then
                    resp = Format(Val(TrnRs("DIFF")), "0.00")
                End If
                ' net is Cash minus Diff. Because Diff is selected as 0, this equals the Cash sum,
                ' and the cash row appears only when that is non-zero.
                net = Val(Val(resp) * -1) + Val(net)
                If Val(net) <> 0 Then

                    With C1FlexGrid2
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 1) = "CASH RECEIVED    :  "
                        .Item(.Rows.Count - 1, 5) = Format(net, "0.00")
                    End With
                End If
                resp = ""
                ' Card, cheque and credit rows each appear only when their net sum is non-zero.
                ' The cheque and credit amounts are right-aligned to 10 characters.
                If TrnRs("CreditCard") IsNot DBNull.Value Then
                    resp = Format(Val(TrnRs("CreditCard")), "0.00")
                End If
                If Val(resp) <> 0 Then
                    With C1FlexGrid2
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 1) = "CREDIT CARD      :  "
                        .Item(.Rows.Count - 1, 5) = (resp)
                    End With
                End If
                resp = ""
                If TrnRs("Cheque") IsNot DBNull.Value Then
                    resp = Format(Val(TrnRs("Cheque")), "0.00")
                End If
                If Val(resp) <> 0 Then
                    resp = RSet(resp, 10)
                    With C1FlexGrid2
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 1) = "CHEQUE           :  "
                        .Item(.Rows.Count - 1, 5) = (resp)
                    End With
                End If
                resp = ""
                If TrnRs("Credit") IsNot DBNull.Value Then
                    resp = Format(Val(TrnRs("Credit")), "0.00")
                End If
                If Val(resp) <> 0 Then

                    resp = RSet(resp, 10)
                    With C1FlexGrid2
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 1) = "CREDIT           :  "
                        .Item(.Rows.Count - 1, 5) = (resp)
                    End With
                End If
                resp = "" : Dim chkflag As Boolean
                If TrnRs("Total") IsNot DBNull.Value Then
                    resp = Format(Val(resp) + Val(TrnRs("Total")), "0")

                End If
                ' The tendered figure is Tbill rounded to a whole number, then shown without its
                ' sign at two decimals: -123.6 becomes "-124" and then "124.00". A rounded value
                ' of zero adds a row holding only the column 0 text.
                resp = Format(Val(Tbill), "0")
                If Val(resp) <> 0 Then
                    chkflag = Val(resp) < 0
                    If chkflag Then
                        resp = Format((Val(resp) * -1), "0.00")
                    Else
                        resp = Format(Val(resp), "0.00")
                    End If

                    With C1FlexGrid2
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 0) = Templ(0)
                        .Item(.Rows.Count - 1, 1) = "AMT TENDERED     :  "
                        .Item(.Rows.Count - 1, 5) = resp
                    End With

                Else
                    With C1FlexGrid2
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 0) = Templ(0)
                    End With
                End If

                ' The customer's credit balance, padded to 32 characters, replaces the scheme text
                ' in Templ(0) for the next row's column 0.
                resp = ""
                If TrnRs("CreditBal") IsNot DBNull.Value Then
                    resp = Format(Val(TrnRs("CreditBal")), "0.00")
                End If
                If Val(resp) <> 0 Then
                    Templ(0) = LSet("Credit : " & resp, 32)

                Else
                    Templ(0) = LSet("", 32)
                End If
                resp = ""
                If TrnRs("DIFF") IsNot DBNull.Value Then
                    resp = Format(Val(TrnRs("DIFF")), "0.00")
                End If
                ' Because Diff is selected as 0, the else branch runs with this query, adding a
                ' row that carries only the credit text.
                If Val(resp) <> 0 Then
                    With C1FlexGrid2
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 0) = Templ(0)
                        .Item(.Rows.Count - 1, 1) = "TENDERED BALANCE :  "
                        .Item(.Rows.Count - 1, 5) = (resp)
                    End With

                Else
                    With C1FlexGrid2
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 0) = Templ(0)
                    End With
                End If
                ' Counter code, the latest UPTime as HH:mm, and the operator name each get their
                ' own row in column 1. Null values give empty rows.
                resp = ""
                If TrnRs("CashCountercode") IsNot DBNull.Value Then
                    resp = TrnRs("CashCountercode")
                End If
                Templ(0) = resp
                resp = ""
                If TrnRs("UPTIME") IsNot DBNull.Value Then
                    resp = Format(TrnRs("UPTIME"), "HH:mm")
                End If
                Templ(1) = resp
                resp = ""
                If TrnRs("OperName") IsNot DBNull.Value Then
                    resp = TrnRs("OperName")
                End If
                With C1FlexGrid2
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Templ(0)
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Templ(1)
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = resp
                    resp = ""
                End With


            End If


            'Customer

            C1FlexGrid2.Rows.Count += 1
            ' A blank spacer row has just been added. The customer is found through the first
            ' TcusCode among the bill's sales rows. This runs on MainCon, so the sales table is
            ' qualified with TRANDB. If no customer matches, no address rows are added.
            sscmd = New SqlCommand("Select * from customer  with (nolock) where CusCode=(Select top 1 TcusCode from " & TRANDB & ".Dbo." & SalesTable & " S  with (nolock) " & _
                    " where refno=" & Val(REFNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & DtStr.ToString("dd/MMM/yyyy") & "') ", MainCon)
            sscmd.Parameters.AddWithValue("@yearcontrol", Trim(TRANYEAR))
            If sscmd.Connection.State <> ConnectionState.Closed Then sscmd.Connection.Close()
            sscmd.Connection.Open()
            TrnRs = sscmd.ExecuteReader
            If TrnRs.Read Then
                ' Each customer field adds a row only when its trimmed text is not blank.
                ' Concatenating "" makes a null field count as blank.
                resp = TrnRs("cuscode") & ""
                If Trim(resp) <> "" Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = " " + resp

                End If
                resp = TrnRs("cusname") & ""
                If Trim(resp) <> "" Then

                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = resp
                    Dim ErrStyle10 As CellStyle = Nothing
                    ' The customer name row is set apart with yellow text on green in column 1.
                    ErrStyle10 = C1FlexGrid2.Styles.Add("Green")
                    ErrStyle10.BackColor = Color.Green
                    ErrStyle10.ForeColor = Color.Yellow
                    C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 1, ErrStyle10)
                End If
                ' Door number and first address line are joined by a space. The trim check means a
                ' row holding only that space is not added; the same applies to phone and cell
                ' below.
                resp = TrnRs("doorno") & " " & TrnRs("add1") & ""
                If Trim(resp) <> "" Then

                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = resp

                End If
                resp = TrnRs("add2") & ""
                If Trim(resp) <> "" Then

                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = resp

                End If
                resp = TrnRs("add3") & ""
                If Trim(resp) <> "" Then

                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = resp

                End If
                resp = TrnRs("area") & ""
                If Trim(resp) <> "" Then

                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = resp

                End If
                ' City and pincode are joined with no separator.
                resp = TrnRs("city") & "" & TrnRs("pincode") & ""
                If Trim(resp) <> "" Then

                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = resp

                End If
                resp = TrnRs("phone") & " " & TrnRs("cell") & ""
                If Trim(resp) <> "" Then

                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = resp

                End If
            End If

            ' Closes the customer reader. Readers from earlier queries were ended when TranCon was
            ' closed before each following query.
            TrnRs.Close()
        End With
    End Sub

End Class
