' Builds a receipt or issue slip for a thermal printer and sends it to the printer through a batch
' file. ThermalPrint reads the bill number, receipt/issue number, receipt-or-issue code, year code
' and date from the first five lines of Print.txt. It uses them to query DPurchase rows and the
' customer record. It then writes the shop header, the address, item lines, item totals, an
' adjustment summary and per-metal opening, movement and closing balances to ISSPrint.txt. A Yes
' to the multi-print prompt widens the item list to every Flag='D' row the customer has on that
' date with the same receipt/issue code. File number 1 is used first for Print.txt and then for
' ISSPrint.txt, which a Try/Finally keeps closed on failure; SKPrint.Bat runs only after that file
' is closed.
Imports System.Data.SqlClient

Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments, because every key comes from Print.txt and the customer comes from the
    ''' rows read, so Print.txt must be written before the call.
    ''' </summary>
    Private Sub ThermalPrint()

        ' Printing Setup
        Dim cusno As Double
        ' Set only when the user answers Yes to the prompt; otherwise it stays False and the slip
        ' covers the single bill.
        Dim flag As Boolean
        ' SRecNo, SBilNo, SRecIss, BilYearControl and rdate are the five values from Print.txt
        ' that key every bill query below.
        Dim SRecNo As Double
        ' CurAmt and wt hold one metal section's on-date amount and pure weight; prate2 is the
        ' customer's purity as a fraction, used to scale issued pure weight in the balance
        ' queries.
        Dim CurAmt, prate2, wt As Double
        Dim HeadTxt As String
        Dim LineNo As Integer
        ' WtTxt, Bline, Touch and Prate are reused text columns for every printed line and are not
        ' cleared between rows, so when a column is null its text keeps what an earlier step set.
        Dim WtTxt As String
        ' OpAmt and OpWt carry a section's opening balance; in the gold section they also absorb
        ' the day's receipts before the closing figure is worked out.
        Dim OpAmt, OpWt As Double
        Dim Prate, Touch, RateTxt, Bline As String
        ' Signed pure weight of the adjustment row: positive for a receipt, negative otherwise.
        Dim MetVal As Double
        Dim Remark As String
        Dim dr As SqlDataReader = Nothing
        Dim dk, dc As SqlDataReader
        ' MetAmt is MetVal times the adjustment rate; Amount holds the current item row's amount.
        Dim MetAmt, Amount As Double
        Dim Tcmd, cmd As SqlCommand
        ' PMakCharge and PCwt total the making and other charges over all item rows for the
        ' adjustment summary; Mulor2 totals pure weight of unpriced rows; HuId takes the row's
        ' Hallmark value.
        Dim HuId, Muly, PMakCharge, TMC, Other, PCwt, Mulor2, Mulo, apr As Double
        Dim PQuery As String = ""
        Dim SBilNo As Double = 0
        Dim SRecIss As String = ""
        ' Mulor totals the gross weight of item rows whose Metal is neither T nor D; Twastage
        ' takes the row's ThreadWeight.
        Dim WasPer, Twastage, Wast, Mulor As Double
        Dim BilYearControl As String = ""
        ' Nothing gives DateTime.MinValue, which stays in place if Print.txt has fewer than five
        ' lines.
        Dim rdate As DateTime = Nothing
        ' Sum of each metal section's un-negated closing amount, printed as the final total when
        ' it is nonzero.
        Dim OpenBalAmt As Double

        ' vbDefaultButton2 makes No the default, so pressing Enter gives a single-bill print.
        If MsgBox("Do You Want MultyPrint", vbQuestion + vbYesNo + vbDefaultButton2, "R.Devan") = vbYes Then
            flag = True
        End If

        ' Text columns start empty so that the first row's null columns print as blanks rather
        ' than earlier text.
        MetAmt = 0
        SRecIss = ""
        BilYearControl = ""
        WtTxt = ""
        Bline = ""
        Touch = ""
        Muly = 0
        Mulo = 0
        Wast = 0
        WasPer = 0
        TMC = 0
        HuId = 0
        Amount = 0
        Other = 0
        Prate = ""
        RateTxt = ""

        ' Print.txt must exist in SKCurDir or FileOpen throws before anything is written; it is
        ' read as file number 1 and closed before ISSPrint.txt reuses that number.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        LineNo = 0
        ' Only the first five lines are used, each as 'label:value' with the value taken after the
        ' first colon; any further lines are read and ignored, and with fewer lines the remaining
        ' values keep their defaults of 0, empty text or the minimum date.
        Do While Not EOF(1)
            LineNo = LineNo + 1
            ap = LineInput(1)
            If LineNo = 1 Then
                ' Example: a line 'Bill:125' gives InStr 5, so Mid starts at 6 and returns '125';
                ' a line without a colon gives InStr 0, Mid starts at 1 and the whole line is
                ' used, and the implicit conversion to Double throws on non-numeric text.
                SBilNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LineNo = 2 Then
                ' The receipt/issue number keys RecIssNo in every bill query and is printed as the
                ' slip number.
                SRecNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LineNo = 3 Then
                ' Compared with 'R' later to choose between RECEIPT and ISSUE, and passed trimmed
                ' as @RecIss.
                SRecIss = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LineNo = 4 Then
                ' Passed trimmed as @YearControl to the queries that select one bill.
                BilYearControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LineNo = 5 Then
                ' The value makes a round trip through a dd/MMM/yyyy string back into the
                ' DateTime, so any time part is dropped and the SQL date comparisons match whole
                ' days.
                rdate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        Loop
        ' Closing here frees file number 1 for the output file.
        FileClose(1)

        ' Either answer runs the same lookup of this bill's item rows; only the first row is read,
        ' to get the customer code for the address block.
        If flag = True Then
            ' Bill and receipt numbers go into the SQL text through Val, so a 0 from a missing
            ' line still forms a valid query; the receipt/issue code and the year go in as
            ' parameters.
            PQuery = "select isnull((select CusName from " & MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName," &
            "(select SubShName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            ' Rows with De='Y' or adjflag='A' are excluded; the adjustment rows are read on their
            ' own after the item totals.
            PQuery = PQuery + "* from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(SBilNo) & " and RecIssNo=" & Val(SRecNo) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' Order By Rno"
            Tcmd = New SqlCommand(PQuery, TranCon)
            Tcmd.Parameters.AddWithValue("@RecIss", Trim(SRecIss))
            Tcmd.Parameters.AddWithValue("@YearControl", Trim(BilYearControl))
            ' ConnectionState is an enum with Closed equal to 0, so any other state counts as True
            ' and the connection is closed first; calling Open on an open connection throws.
            If Tcmd.Connection.State Then Tcmd.Connection.Close()
            Tcmd.Connection.Open()
            ' ExecuteNonQuery runs the select once without using its rows; ExecuteReader runs it
            ' again to read them.
            Tcmd.ExecuteNonQuery()
            dr = Tcmd.ExecuteReader
            If dr.Read Then
                ' Concatenating with an empty string turns a DBNull into empty text, which Val
                ' reads as 0; if the bill has no rows, cusno stays 0.
                cusno = Val(dr.Item("CusCode") & "")
            End If
        Else
            PQuery = "select isnull((select CusName from " & MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName," &
                       "(select SubShName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            PQuery = PQuery + "* from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(SBilNo) & " and RecIssNo=" & Val(SRecNo) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' Order By Rno"
            Tcmd = New SqlCommand(PQuery, TranCon)
            Tcmd.Parameters.AddWithValue("@RecIss", Trim(SRecIss))
            Tcmd.Parameters.AddWithValue("@YearControl", Trim(BilYearControl))
            If Tcmd.Connection.State Then Tcmd.Connection.Close()
            Tcmd.Connection.Open()
            Tcmd.ExecuteNonQuery()
            dr = Tcmd.ExecuteReader
            If dr.Read Then
                cusno = Val(dr.Item("CusCode") & "")
            End If
        End If


        ' ISSPrint.txt is replaced on every call; the Try/Finally that follows closes it even when
        ' a query throws.
        FileOpen(1, SKCurDir & "\ISSPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        Try
        ' The shop header prints only for these company codes; for any other code the slip starts
        ' at the RECEIPT/ISSUE title.
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Then
            PQuery = "SAMPLE GOLD HOUSE"
            ' The name is centred in 20 columns instead of 46, between escape sequences that
            ' change the print mode and then restore it.
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(Format((20 - Len(Trim(PQuery))) / 2, "0")) & Trim(PQuery) & Chr(27) & Chr(33) & Chr(2))
            PQuery = "12/34, Sample Plaza,"
            ' Address lines are centred in 46 columns using (46 - length) / 2 leading spaces,
            ' formatted to a whole number; for example 'MAIN ROAD,' has 10 characters, so (46 -
            ' 10) / 2 = 18 spaces.
            PrintLine(1, Space(Format((46 - Len(Trim(PQuery))) / 2, "0")) & Trim(PQuery))
            PQuery = "MAIN ROAD,"
            PrintLine(1, Space(Format((46 - Len(Trim(PQuery))) / 2, "0")) & Trim(PQuery))
            PQuery = "SAMPLE CITY - 600 000."
            PrintLine(1, Space(Format((46 - Len(Trim(PQuery))) / 2, "0")) & Trim(PQuery))
            PQuery = "PHONE : 0400 - 1234567"
            PrintLine(1, Space(Format((46 - Len(Trim(PQuery))) / 2, "0")) & Trim(PQuery))
            PQuery = "GSTIN : 00AAAAA0000A0Z0"
            PrintLine(1, Space(Format((46 - Len(Trim(PQuery))) / 2, "0")) & Trim(PQuery))
            ' The 46 dashes match the width used for centring.
            PrintLine(1, "----------------------------------------------")
        End If
        ' Any code other than 'R', ignoring case and surrounding spaces, prints ISSUE, and that
        ' includes an empty code.
        If UCase(Trim(SRecIss)) = "R" Then
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "RECEIPT" & Chr(27) & Chr(33) & Chr(1))
        Else
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "ISSUE" & Chr(27) & Chr(33) & Chr(1))
        End If

        ' Bcount counts printed item rows; while it is 0 the column headings are written before
        ' the row.
        Bcount = 0
        Mulor = 0
        Mulor2 = 0
        PMakCharge = 0
        PCwt = 0

        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & " " & Chr(27) & Chr(33) & Chr(1))
        PrintLine(1, "----------------------------------------------")
        ' SRecNo is a Double, so a whole number prints without decimals.
        PrintLine(1, "NO   : " & Trim(SRecNo))
        ' The date is printed in the same dd/MMM/yyyy form used in the queries.
        PrintLine(1, "DATE : " & rdate.ToString("dd/MMM/yyyy"))
        PrintLine(1, "----------------------------------------------")
        ' printing cust name

        dc = SKDATA("Select Salutation,Cusname,DoorNo,Add1,Add2,Add3,Area,City,PinCode,State,Phone,Cell,GstNos from .dbo.Customer with (nolock) where cuscode=" & Val(cusno), MainCon)
        If dc.Read Then
            ' A blank salutation prints as Mr/Ms; LSet pads or cuts every address line to 38
            ' characters.
            PQuery = LSet(IIf(Trim(dc.Item("Salutation") & "") = "", "Mr/Ms", Trim(dc.Item("Salutation") & "")) & " : " & dc.Item("Cusname") & "", 38)
            PrintLine(1, Chr(27) & Chr(18) & PQuery)

            ' The door number and the first address line share one line, with ', ' only when a
            ' door number exists; the line is skipped when both are blank.
            PQuery = LSet(IIf(Trim(dc.Item("DoorNo") & "") = "", "", dc.Item("DoorNo") & "" & ", ") & IIf(Trim(dc.Item("add1") & "") = "", "", dc.Item("add1") & ""), 38)
            If Not Trim(PQuery) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & PQuery)
            End If

            ' Each further address field prints on its own line only when it is not blank.
            PQuery = LSet(IIf(Trim(dc.Item("add2") & "") = "", "", dc.Item("add2") & ""), 38)
            If Not Trim(PQuery) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & PQuery)
            End If

            PQuery = LSet(IIf(Trim(dc.Item("add3") & "") = "", "", dc.Item("add3") & ""), 38)
            If Not Trim(PQuery) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & PQuery)
            End If

            PQuery = LSet(IIf(Trim(dc.Item("area") & "") = "", "", dc.Item("area") & ""), 38)
            If Not Trim(PQuery) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & PQuery)
            End If

            ' The hyphen is always present, so this line prints even when city and pin code are
            ' both empty, showing only '-'.
            PQuery = LSet(dc.Item("city") & "" & "-" & dc.Item("Pincode") & "", 38)
            If Not Trim(PQuery) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & PQuery)
            End If

            ' Only the Cell column is printed for contact; the Phone and State columns read by the
            ' query do not appear on the slip.
            PQuery = LSet(dc.Item("Cell") & "", 38)
            If Not Trim(PQuery) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & PQuery)
            End If

            ' The GST line appears only when GstNos is not blank, with the number after the 'GST
            ' NO : ' label.
            PQuery = LSet(dc.Item("GstNos") & "", 38)
            If Not Trim(PQuery) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & "GST NO : " & PQuery)
            End If

            PrintLine(1, "----------------------------------------------")

        End If

        ' Multi-print re-reads the bill to get its customer code, then lists every Flag='D' row
        ' that customer has on the date with the same receipt/issue code, whatever its bill or
        ' receipt number.
        If flag = True Then


            PQuery = "select isnull((select CusName from " & MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName," &
            "(select SubShName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            ' Only CusCode is used from this query.
            PQuery = PQuery + "CusCode from .dbo.DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(SBilNo) & " and RecIssNo=" & Val(SRecNo) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' Order By Rno"
            Tcmd = New SqlCommand(PQuery, TranCon)
            Tcmd.Parameters.AddWithValue("@RecIss", Trim(SRecIss))
            Tcmd.Parameters.AddWithValue("@YearControl", Trim(BilYearControl))
            If Tcmd.Connection.State Then Tcmd.Connection.Close()
            Tcmd.Connection.Open()
            Tcmd.ExecuteNonQuery()
            dr = Tcmd.ExecuteReader
            If dr.Read Then
                ' If the bill has no rows, cusno keeps the value from the earlier lookup.
                cusno = Val(dr.Item("CusCode") & "")
            End If

            PQuery = "select isnull((select CusName from " & MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName," &
            "(select SubShName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            ' This query filters by customer, date, Flag and RecIss only; it has no bill number,
            ' receipt number or year filter.
            PQuery = PQuery + "* from .dbo.DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and Flag='D' and cuscode=" & Val(cusno) & " and RecIss=@RecIss Order By Rno"
        Else
            PQuery = "select isnull((select CusName from " & MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName," &
                       "(select SubShName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            ' Single-bill print lists only this bill's rows, in Rno order.
            PQuery = PQuery + "* from .dbo.DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(SBilNo) & " and RecIssNo=" & Val(SRecNo) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' Order By Rno"

        End If


        ' One command runs whichever query was built, and both parameters are supplied to it.
        Tcmd = New SqlCommand(PQuery, TranCon)
        Tcmd.Parameters.AddWithValue("@RecIss", Trim(SRecIss))
        Tcmd.Parameters.AddWithValue("@YearControl", Trim(BilYearControl))
        If Tcmd.Connection.State Then Tcmd.Connection.Close()
        Tcmd.Connection.Open()
        Tcmd.ExecuteNonQuery()
        dr = Tcmd.ExecuteReader
        ' Amounts are reset for each row, but cusno is overwritten per row, so the balance
        ' sections after the loop use the last row's customer; a row with a null code sets it to
        ' 0, and with no rows it keeps its earlier value.
        While dr.Read
            Muly = 0
            Mulo = 0
            Wast = 0
            WasPer = 0
            TMC = 0
            HuId = 0
            Amount = 0
            Other = 0
            Twastage = 0
            cusno = 0
            If Not dr.Item("cuscode") Is DBNull.Value Then cusno = Val(dr.Item("cuscode") & "")
            ' The headings print once, before the first row, and are kept off later rows by the
            ' Bcount increment at the end of the loop.
            If Bcount = 0 Then
                PrintLine(1, "-------------------------------------------------")
                PrintLine(1, "Details              Wt/Amt     Touch      Wt/Amt")
                PrintLine(1, "-------------------------------------------------")
            End If
            ' The product short name is padded or cut to 15 characters.
            Bline = Trim(dr.Item("proname") & "")
            Bline = LSet(IIf(Trim(Bline) = "", "", Trim(Bline)), 15)
            ' Touch takes the rate first, but Purity replaces it when Purity is not null, so the
            ' rate shows in this column only for rows with a null Purity.
            If Not dr.Item("Rate") Is DBNull.Value Then Touch = IIf(dr.Item("Rate") = 0, "", Format(dr.Item("Rate"), "0.00"))

            Touch = RSet(Trim(Touch), 9)
            ' Weight to 3 decimals, right-aligned in 11 columns; a zero weight prints as blanks.
            If Not dr.Item("Weight") Is DBNull.Value Then WtTxt = IIf(dr.Item("Weight") = 0, "", Format(dr.Item("Weight"), "0.000"))
            WtTxt = RSet(Trim(WtTxt), 11)

            If Not dr.Item("Purity") Is DBNull.Value Then Touch = IIf(dr.Item("Purity") = 0, "", Format(dr.Item("Purity"), "0.00"))
            Touch = RSet(Trim(Touch), 10)
            ' Pure weight right-aligned in 12 columns; the widths 15 + 1 + 11 + 10 + 12 make up
            ' the 49-column rule above.
            If Not dr.Item("PureWeight") Is DBNull.Value Then Prate = IIf(dr.Item("PureWeight") = 0, "", Format(dr.Item("PureWeight"), "0.000"))
            Prate = RSet(Trim(Prate), 12)
            ' Mulo takes the pure weight only for rows whose Metal is neither T nor D.
            If Not Trim(dr.Item("Metal") & "") = "T" And Not Trim(dr.Item("Metal") & "") = "D" Then
                If Not dr.Item("pureweight") Is DBNull.Value Then Mulo = Format(dr.Item("pureweight"), "0.000")
            End If
            ' apr holds the row's rate; a nonzero value marks a priced row, which gets a
            ' Rate/Amount line and is left out of the pure-weight total.
            apr = 0
            ' Assigning Format(value, "0.000") to a Double rounds to three places, so 1.2346
            ' becomes 1.235.
            If Not dr.Item("ThreadWeight") Is DBNull.Value Then Twastage = Format(dr.Item("ThreadWeight"), "0.000")
            If Not dr.Item("LessWeight") Is DBNull.Value Then Muly = Format(dr.Item("Lessweight"), "0.000")
            If Not dr.Item("Wastage") Is DBNull.Value Then Wast = Format(dr.Item("Wastage"), "0.000")
            If Not dr.Item("Makcharge") Is DBNull.Value Then TMC = Format(dr.Item("Makcharge"), "0.000")
            If Not dr.Item("Hallmark") Is DBNull.Value Then HuId = Format(dr.Item("Hallmark"), "0.000")
            If Not dr.Item("Others") Is DBNull.Value Then Other = Format(dr.Item("Others"), "0.000")
            If Not dr.Item("Amount") Is DBNull.Value Then Amount = Format(dr.Item("Amount"), "0.000")
            If Not dr.Item("rate") Is DBNull.Value Then apr = Format(dr.Item("rate"), "0.00")


            ' When less weight, wastage or thread weight is present, the pure weight moves from
            ' the main line to a later detail line.
            If Val(Muly) <> 0 Or Val(Wast) <> 0 Or Val(Twastage) <> 0 Then ' if netweight additional with main line
                Prate = ""
            End If
            ' Rows whose Metal is neither T nor D print weight, touch and pure weight on one line;
            ' T and D rows print the name, then pieces, rate, amount and pure weight.
            If Not Trim(dr.Item("Metal") & "") = "T" And Not Trim(dr.Item("Metal") & "") = "D" Then
                PrintLine(1, Bline & Space(1) & WtTxt & Touch & Prate)
                ' Priced rows add a second line with the rate and the amount. Example: rate 6000
                ' and amount 15000 print 'Rate @ 6000.00' with '15000.00' right-aligned in 12
                ' columns.
                If Not Val(apr) = 0 Then
                    Bline = LSet("Amount", 15)
                    WtTxt = ""
                    If Not dr.Item("Rate") Is DBNull.Value Then WtTxt = IIf(dr.Item("Rate") = 0, "", Format(dr.Item("Rate"), "0.00"))
                    Bline = LSet("Rate @ " & Trim(WtTxt), 15)
                    If Not dr.Item("Amount") Is DBNull.Value Then WtTxt = IIf(dr.Item("Amount") = 0, "", Format(dr.Item("Amount"), "0.00"))
                    WtTxt = RSet(Trim(WtTxt), 12)
                    Touch = RSet("", 10)
                    Prate = ""
                    Prate = RSet(Trim(Prate), 12)
                    PrintLine(1, Bline & Space(1) & WtTxt & Touch & Prate)
                End If
            Else

                ' For T and D rows the name prints alone on its own line.
                If Not dr.Item("proname") Is DBNull.Value Then Bline = Trim(dr.Item("proname"))
                Bline = LSet(IIf(Trim(Bline) = "", "", Trim(Bline)), 15)

                PrintLine(1, Bline)


                ' PCg appears in parentheses, followed by pieces to one decimal, so PCg 'A' with 3
                ' pieces gives '(A) 3.0'.
                WtTxt = "(" & Trim(dr.Item("PCg") & "") & ") "

                If Not dr.Item("Pieces") Is DBNull.Value Then WtTxt = WtTxt & IIf(dr.Item("Pieces") = 0, "", Format(dr.Item("Pieces"), "0.0"))
                ' This part is cut to 11 characters, and '*rate' right-aligned in 10 follows it,
                ' making 21 columns together.
                Bline = LSet(Trim(WtTxt), 11)

                If Not dr.Item("Rate") Is DBNull.Value Then WtTxt = IIf(dr.Item("Rate") = 0, "", "*" & Format(dr.Item("Rate"), "0.00"))
                Bline = Bline & RSet(Trim(WtTxt), 10)


                If Not dr.Item("Amount") Is DBNull.Value Then WtTxt = IIf(dr.Item("Amount") = 0, "", Format(dr.Item("Amount"), "0.00"))
                WtTxt = RSet(Trim(WtTxt), 12)

                ' The pure weight goes in the 10-wide Touch column here, and the last 12-wide
                ' column is left empty.
                If Not dr.Item("PureWeight") Is DBNull.Value Then Touch = IIf(dr.Item("PureWeight") = 0, "", Format(dr.Item("PureWeight"), "0.000"))
                Touch = RSet(Touch, 10)

                Prate = ""
                Prate = RSet(Trim(Prate), 12)
                PrintLine(1, Bline & Space(1) & WtTxt & Touch & Prate)

            End If

            ' Mulor sums the gross weight of non-T/D rows; Mulor2 sums pure weight only for those
            ' with a zero rate. Example: an unpriced 10.000 row with pure 9.160 and a priced 5.000
            ' row give Mulor 15.000 and Mulor2 9.160.
            If Not Trim(dr.Item("Metal") & "") = "T" And Not Trim(dr.Item("Metal") & "") = "D" Then
                If Not dr.Item("weight") Is DBNull.Value Then Mulor = Val(Mulor) + Val(Format(dr.Item("weight"), "0.000"))
            End If

            If Not Trim(dr.Item("Metal") & "") = "T" And Not Trim(dr.Item("Metal") & "") = "D" And Val(apr) = 0 Then
                If Not dr.Item("pureweight") Is DBNull.Value Then Mulor2 = Val(Mulor2) + Val(Format(dr.Item("pureweight"), "0.000"))
            End If

            ' WtTxt is widened to 14 for the detail lines, which use 21 + 1 + 14 + 10 + 14
            ' columns.
            If Not dr.Item("LessWeight") Is DBNull.Value Then WtTxt = IIf(dr.Item("LessWeight") = 0, "", Format(dr.Item("LessWeight"), "0.000"))
            WtTxt = RSet(Trim(WtTxt), 14)
            Bline = LSet("", 21)


            ' Example: less weight 0.5 and thread weight 0.2 give 'L_Wt:0.500+0.200' followed by
            ' the net weight; the pure weight appears on this line only when there is no wastage,
            ' because the wastage line then carries it.
            If Not Val(Muly) = 0 Or Not Val(Twastage) = 0 Then
                Bline = LSet("L_Wt:" & Trim(WtTxt) & IIf(Val(dr.Item("ThreadWeight") & "") = 0, "", "+" & Format(Val(dr.Item("ThreadWeight") & ""), "0.000")), 21)
                If Not dr.Item("NetWeight") Is DBNull.Value Then WtTxt = IIf(dr.Item("NetWeight") = 0, "", Format(dr.Item("NetWeight"), "0.000"))
                WtTxt = RSet(Trim(WtTxt), 14)

                Touch = ""
                Touch = RSet(Trim(Touch), 10)
                If Not dr.Item("PureWeight") Is DBNull.Value Then Prate = IIf(dr.Item("PureWeight") = 0, "", Format(dr.Item("PureWeight"), "0.000"))
                Prate = RSet(Trim(Prate), 14)
                If Not Val(Wast) = 0 Then
                    Prate = ""
                End If
                PrintLine(1, Bline & Space(1) & WtTxt & Touch & Prate)
            End If

            ' if wastage 
            If Not Val(dr.Item("Wastage") & "") = 0 Then
                ' The wastage basis is the first nonzero of WasPer (%), WasPcs (/P), Wasfix (/F)
                ' and WasGM (/G), tried in that order; the wastage weight and the pure weight
                ' follow on the same line.
                Bline = LSet("Wastage :", 21)

                If Not dr.Item("WasPer") Is DBNull.Value Then WtTxt = IIf(dr.Item("WasPer") = 0, "", Format(dr.Item("WasPer"), "0.00") & "  %")
                If Trim(WtTxt) = "" Then
                    If Not dr.Item("WasPcs") Is DBNull.Value Then WtTxt = IIf(dr.Item("WasPcs") = 0, "", Format(dr.Item("WasPcs"), "0.000") & " /P")
                End If
                If Trim(WtTxt) = "" Then
                    If Not dr.Item("Wasfix") Is DBNull.Value Then WtTxt = IIf(dr.Item("Wasfix") = 0, "", Format(dr.Item("Wasfix"), "0.000") & " /F")
                End If
                If Trim(WtTxt) = "" Then
                    If Not dr.Item("WasGM") Is DBNull.Value Then WtTxt = IIf(dr.Item("WasGM") = 0, "", Format(dr.Item("WasGM"), "0.000") & " /G")
                End If
                ' LSet cuts the label to 21 characters, so a 2.5 percent basis prints as 'Wast :
                ' 2.50  %'.
                Bline = LSet("Wast : " & Trim(WtTxt), 21)

                If Not dr.Item("Wastage") Is DBNull.Value Then WtTxt = IIf(dr.Item("Wastage") = 0, "", Format(dr.Item("Wastage"), "0.000"))
                WtTxt = RSet(Trim(WtTxt), 14)
                Touch = RSet("", 10)
                If Not dr.Item("PureWeight") Is DBNull.Value Then Prate = IIf(dr.Item("PureWeight") = 0, "", Format(dr.Item("PureWeight"), "0.000"))
                Prate = RSet(Trim(Prate), 14)
                PrintLine(1, Bline & Space(1) & WtTxt & Touch & Prate)
            End If
            ' if Makcharge

            If Not Val(dr.Item("MakCharge") & "") = 0 Then
                ' The making-charge basis is picked the same way, from McPer, McPcs, Mcfix and
                ' McGM, to two decimals; the pure-weight column stays blank.
                Bline = LSet("Mak  : ", 21)
                ' Cleared so that the basis search starts from empty text.
                WtTxt = ""

                If Not dr.Item("McPer") Is DBNull.Value Then WtTxt = IIf(dr.Item("McPer") = 0, "", Format(dr.Item("McPer"), "0.00") & "  %")
                If Trim(WtTxt) = "" Then
                    If Not dr.Item("McPcs") Is DBNull.Value Then WtTxt = IIf(dr.Item("McPcs") = 0, "", Format(dr.Item("McPcs"), "0.00") & " /P")
                End If
                If Trim(WtTxt) = "" Then
                    If Not dr.Item("Mcfix") Is DBNull.Value Then WtTxt = IIf(dr.Item("Mcfix") = 0, "", Format(dr.Item("Mcfix"), "0.00") & " /F")
                End If
                If Trim(WtTxt) = "" Then
                    If Not dr.Item("McGM") Is DBNull.Value Then WtTxt = IIf(dr.Item("McGM") = 0, "", Format(dr.Item("McGM"), "0.00") & " /G")
                End If
                WtTxt = RSet(Trim(WtTxt), 14)
                Bline = LSet("MC   : " & Trim(WtTxt), 21)
                If Not dr.Item("MakCharge") Is DBNull.Value Then WtTxt = IIf(dr.Item("MakCharge") = 0, "", Format(dr.Item("MakCharge"), "0.00"))
                WtTxt = RSet(Trim(WtTxt), 14)
                Touch = RSet("", 10)
                Prate = RSet("", 14)


                PrintLine(1, Bline & Space(1) & WtTxt & Touch & Prate)
            End If
            'if Hallmark

            If Not Val(dr.Item("Hallmark") & "") = 0 Then
                ' The hallmark basis comes from HMPer, HMPcs, HMfix and HMGM in that order; the
                ' label is then rebuilt as 'HM   : ' with the basis.
                Bline = LSet("Hallmark :" & Trim(WtTxt), 21)

                If Not dr.Item("HMPer") Is DBNull.Value Then WtTxt = IIf(dr.Item("HMPer") = 0, "", Format(dr.Item("HMPer"), "0.00") & "  %")
                If Trim(WtTxt) = "" Then
                    If Not dr.Item("HMPcs") Is DBNull.Value Then WtTxt = IIf(dr.Item("HMPcs") = 0, "", Format(dr.Item("HMPcs"), "0.00") & " /P")
                End If
                If Trim(WtTxt) = "" Then
                    If Not dr.Item("HMfix") Is DBNull.Value Then WtTxt = IIf(dr.Item("HMfix") = 0, "", Format(dr.Item("HMfix"), "0.00") & " /F")
                End If
                If Trim(WtTxt) = "" Then
                    If Not dr.Item("HMGM") Is DBNull.Value Then WtTxt = IIf(dr.Item("HMGM") = 0, "", Format(dr.Item("HMGM"), "0.00") & " /G")
                End If
                WtTxt = RSet(Trim(WtTxt), 14)
                Bline = LSet("HM   : " & Trim(WtTxt), 21)
                If Not dr.Item("Hallmark") Is DBNull.Value Then WtTxt = IIf(dr.Item("Hallmark") = 0, "", Format(dr.Item("Hallmark"), "0.00"))
                WtTxt = RSet(Trim(WtTxt), 14)
                Touch = RSet("", 10)
                Prate = RSet("", 14)


                PrintLine(1, Bline & Space(1) & WtTxt & Touch & Prate)
            End If
            ' if Others
            If Not Val(dr.Item("Others") & "") = 0 Then
                ' The other-charges amount prints first, then any othRemarks text on the next
                ' line.
                Bline = LSet("OTHER: ", 21)
                If Not dr.Item("others") Is DBNull.Value Then WtTxt = IIf(dr.Item("others") = 0, "", Format(dr.Item("others"), "0.00"))
                WtTxt = RSet(Trim(WtTxt), 14)
                Touch = RSet("", 10)
                Prate = RSet("", 14)


                PrintLine(1, Bline & Space(1) & WtTxt & Touch & Prate)
                Remark = ""
                If Not dr.Item("othRemarks") Is DBNull.Value Then Remark = dr.Item("othRemarks")
                If Not Trim(Remark) = "" Then
                    ' Remarks are trimmed and cut to 60 characters.
                    PrintLine(1, Mid(Trim(Remark), 1, 60))
                End If

            End If

            ' These add the row's making charge to Making and its other charges to Others.
            PMakCharge = Val(PMakCharge) + Val(TMC)
            PCwt = Val(PCwt) + Val(Other)
            Remark = ""
            ' The row's own Remarks print last, after all detail lines, with the same 60-character
            ' cut.
            If Not dr.Item("Remarks") Is DBNull.Value Then Remark = dr.Item("Remarks")
            If Not Trim(Remark) = "" Then
                PrintLine(1, Mid(Trim(Remark), 1, 60))
            End If
            ' Raising Bcount keeps the headings from repeating on later rows.
            Bcount = Bcount + 1
        End While

        ' The total row puts the gross weight of non-T/D rows under the weight column, then '(P) '
        ' and the unpriced pure weight right-aligned in 22.
        PrintLine(1, "-------------------------------------------------")
        Bline = LSet("Total", 15)
        WtTxt = RSet(Format(Val(Mulor), "0.000"), 11)
        Prate = RSet("(P) " & Format(Val(Mulor2), "0.000"), 22)
        PrintLine(1, Bline & Space(1) & WtTxt & Prate)

        'till now for billing amount

        PQuery = "select * from .dbo.DPurchase D with (nolock) where isnull(De,'')<>'Y' and  isnull(adjflag,'')='A' and refno=" & Val(SBilNo) & " and RecIssNo=" & Val(SRecNo) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' "

        ' Adjustment rows (adjflag='A') of this bill are left out of the item list and read here;
        ' only the first one is used.
        Tcmd = New SqlCommand(PQuery, TranCon)
        Tcmd.Parameters.AddWithValue("@RecIss", Trim(SRecIss))
        Tcmd.Parameters.AddWithValue("@YearControl", Trim(BilYearControl))
        If Tcmd.Connection.State Then Tcmd.Connection.Close()
        Tcmd.Connection.Open()
        Tcmd.ExecuteNonQuery()
        dr = Tcmd.ExecuteReader
        If dr.Read Then
            MetVal = 0
            ' The pure weight is rounded to 3 places, then made negative unless that row's RecIss
            ' is 'R'.
            If Not dr.Item("pureweight") Is DBNull.Value Then MetVal = Format(dr.Item("pureweight"), "0.000")
            MetVal = IIf(dr.Item("RecIss") & "" = "R", Val(MetVal), Val(MetVal) * -1)
            If Not dr.Item("rate") Is DBNull.Value Then RateTxt = Format(dr.Item("rate"), "0.00")
            ' RateTxt keeps its earlier value when the rate is null; it is right-aligned in 15
            ' columns, and Val skips the leading spaces.
            RateTxt = RSet(Format(Val(RateTxt), "0.00"), 15)
            ' Example: pure weight 2.500 on an issue row gives MetVal -2.5, and with rate 6000
            ' MetAmt becomes -15000.0, rounded to one place by the Format.
            MetAmt = Format(Val(MetVal) * Val(RateTxt), "0.0")

            PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
            "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) END) else 0 End) Weight " &
            " from DPurchase with (nolock) where isnull(De,'')<>'Y' and  cuscode=" & Val(dr.Item("cuscode")) & " and rdate<='" & CDate(dr.Item("rdate")).ToString("dd/MMM/yyyy") & "' and refno<" & Val(dr.Item("refno"))

            ' This is the balance before the adjustment: same customer, dated on or before it and
            ' with a lower refno. Amount counts rows with no ConvertString, WR or WC; weight
            ' counts WC, WR and CW; each is signed by RecIss as the SQL shows.
            cmd = New SqlCommand(PQuery, TranCon)
            If cmd.Connection.State Then cmd.Connection.Close()
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            dk = cmd.ExecuteReader
            ' An aggregate select always returns one row, so this block runs whenever an
            ' adjustment row exists; a null weight sum leaves Bline with its earlier text.
            If dk.Read Then
                If Not dk.Item("weight") Is DBNull.Value Then Bline = IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))
                Bline = RSet(Trim(Bline), 15)

                ' The prior weight, a rule, this adjustment's weight, the rate and the amount are
                ' stacked in one column starting at position 25.
                PrintLine(1, Space(25) & Bline)
                PrintLine(1, Space(25) & "---------------")
                Bline = RSet(Format(Val(MetVal), "0.000"), 15)
                PrintLine(1, Space(25) & Bline)
                PrintLine(1, Space(18) & "Rate * " & RateTxt)
                PrintLine(1, Space(25) & "---------------")
                Bline = RSet(Format(Val(MetAmt), "0.00"), 15)
                PrintLine(1, Space(25) & Bline)
                ' The making and other-charges lines print only when their totals are positive.
                If Val(PMakCharge) > 0 Then
                    Bline = RSet(Format(Val(PMakCharge), "0.00"), 15)
                    PrintLine(1, Space(18) & "Making " & Bline)
                End If

                If Val(PCwt) > 0 Then
                    Bline = RSet(Format(Val(PCwt), "0.00"), 15)
                    PrintLine(1, Space(18) & "Others " & Bline)
                End If
                ' Example: making 500, others 200 and a metal amount of 15000 print a total of
                ' 15700.00; a zero sum prints no total.
                If Not Val(PCwt) + Val(PMakCharge) + Val(MetAmt) = 0 Then
                    PrintLine(1, Space(25) & "---------------")
                    Bline = RSet(Format(Val(Val(PCwt) + Val(PMakCharge) + Val(MetAmt)), "0.00"), 15)
                    PrintLine(1, Space(19) & "Total " & Bline)
                End If


            End If

        End If

        PrintLine(1, "-------------------------------------------------")

        CurAmt = 0
        prate2 = 0


        ' The customer's purity from AcHeadMaster becomes prate2 = purity / 100, and no row or a
        ' null purity gives 1. Example: 91.6 gives 0.916, so an issued pure weight of 9.160 counts
        ' as 10.000 in the balance queries; a purity of 0 makes those queries divide by zero and
        ' throw.
        PQuery = "select isnull(Purity,100) Purity from AcHeadMaster with (nolock) where cuscode=" & Val(cusno)
        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        prate2 = 1
        If dk.Read Then
            If Not dk.Item("purity") Is DBNull.Value Then prate2 = dk.Item("purity") / 100
        End If
        'opening
        OpenBalAmt = 0
        ' Gold state is cleared; Bline and WtTxt first hold the OpeningBal sums as text, and the
        ' DPurchase sums are added to them.
        Bline = ""
        WtTxt = ""
        OpWt = 0
        OpAmt = 0
        wt = 0
        CurAmt = 0
        HeadTxt = ""

        PQuery = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount," &
         "Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " &
         " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(cusno) & " and projectcode=4 and isnull(de,'')<>'Y' and metal='G' "
        ' Gold opening balance for project 4: receipts add, and any other RecIss subtracts.
        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("Weight") Is DBNull.Value Then Bline = Format(dk.Item("Weight"), "0.000")
            If Not dk.Item("Amount") Is DBNull.Value Then WtTxt = Format(dk.Item("Amount"), "0.00")
        End If
        ' Closed before the next reader runs on the same connection.
        dk.Close()

        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate<'" & rdate.ToString("dd/MMM/yyyy") & "' and metal='G' "

        ' Gold opening adds every DPurchase row before the date, from any bill, to the OpeningBal
        ' figure; issued pure weight is divided by prate2 and rounded to 3 places.
        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            ' Example: an OpeningBal weight of 5.000 and prior DPurchase rows of 3.000 give
            ' '8.000'; a zero or null sum leaves the OpeningBal text unchanged.
            If Not dk.Item("weight") Is DBNull.Value Then Bline = Format(Val(Bline) + Val(IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))), "0.000")
            Bline = RSet(Trim(Bline), 15)
            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = Format(Val(WtTxt) + Val(IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))), "0.00")
            ' A zero total amount becomes blank text, which Val reads as 0.
            WtTxt = RSet(IIf(Val(WtTxt) = 0, "", Trim(WtTxt)), 15)
            OpWt = Val(Bline)
            OpAmt = Val(WtTxt)
            HeadTxt = LSet("Opening", 10)
        End If

        'on date balance test
        Bline = ""
        WtTxt = ""
        ' Gold receipts (RecIss='R') for this customer on the date, across all bills.
        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and RecIss='R' and metal='G' "

        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("weight") Is DBNull.Value Then Bline = IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))
            Bline = RSet(Trim(Bline), 15)
            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))
            WtTxt = RSet(Trim(WtTxt), 15)
            wt = Val(Bline)
            CurAmt = Val(WtTxt)
            HeadTxt = LSet("Current", 10)
        End If
        PrintLine(1, "")
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Gold               Weight         Amount" & Chr(27) & Chr(33) & Chr(1))
        PrintLine(1, "-------------------------------------------------")
        ' Gold figures print negated. Example: OpWt 8.000, receipts 2.000 and issues -4.000 print
        ' Opening -8.000, Receipt -2.000, ISSUE 4.000 and Closing -(10.000 - 4.000) = -6.000. The
        ' gold block prints even when every figure is zero.
        Bline = RSet(Format(Val(OpWt) * -1, "0.000"), 15)
        WtTxt = RSet(Format(Val(OpAmt) * -1, "0.00"), 15)
        HeadTxt = LSet("Opening", 10)
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
        Bline = RSet(Format(Val(wt) * -1, "0.000"), 15)
        WtTxt = RSet(Format(Val(CurAmt) * -1, "0.00"), 15)
        HeadTxt = LSet("Receipt", 10)
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
        ' Receipts are folded into the opening figures, so Closing is opening + receipts + issues.
        OpWt += wt
        OpAmt += CurAmt
        wt = 0
        CurAmt = 0
        Bline = ""
        WtTxt = ""

        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and RecIss='I' and metal='G' "
        ' Gold issues (RecIss='I') for this customer on the date, across all bills.
        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()

        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("weight") Is DBNull.Value Then Bline = IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))
            Bline = RSet(Trim(Bline), 15)
            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))
            WtTxt = RSet(Trim(WtTxt), 15)
            wt = Val(Bline)
            CurAmt = Val(WtTxt)
            HeadTxt = LSet("Current", 10)
        End If
        Bline = RSet(Format(Val(wt) * -1, "0.000"), 15)
        WtTxt = RSet(Format(Val(CurAmt) * -1, "0.00"), 15)
        HeadTxt = LSet("ISSUE", 10)
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
        ' OpWt and OpAmt already include the receipts at this point, so adding the issue figures
        ' gives the closing balance.
        Bline = RSet(Format((Val(OpWt) + Val(wt)) * -1, "0.000"), 15)
        WtTxt = RSet(Format((Val(OpAmt) + Val(CurAmt)) * -1, "0.00"), 15)
        HeadTxt = LSet("Closing", 10)
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))

        PrintLine(1, "-------------------------------------------------")

        ' OpAmt already includes the receipts, so gold adds opening + receipts + issues to the
        ' running total, without negation.
        OpenBalAmt += Val(OpAmt) + Val(CurAmt)
        Bline = ""
        WtTxt = ""
        OpWt = 0
        OpAmt = 0
        wt = 0
        CurAmt = 0
        HeadTxt = ""
        'opening silver

        PQuery = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount," &
         "Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " &
         " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(cusno) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='S' "

        ' Silver opening balance for project 4 (metal S), signed the same way as gold.
        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()

        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("Weight") Is DBNull.Value Then Bline = Format(dk.Item("Weight"), "0.000")
            If Not dk.Item("Amount") Is DBNull.Value Then WtTxt = Format(dk.Item("Amount"), "0.00")
        End If
        dk.Close()

        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate<='" & rdate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(SBilNo) & "  and metal='S' "

        ' Unlike gold, silver's prior movements are rows on or before the date with a refno below
        ' this bill's.
        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("weight") Is DBNull.Value Then Bline = Format(Val(Bline) + Val(IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))), "0.000")
            Bline = RSet(Trim(Bline), 15)
            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = Format(Val(WtTxt) + Val(IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))), "0.00")
            WtTxt = RSet(IIf(Val(WtTxt) = 0, "", Trim(WtTxt)), 15)
            OpWt = Val(Bline)
            OpAmt = Val(WtTxt)
            HeadTxt = LSet("Opening", 10)
        End If


        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(SBilNo) & " and yearcontrol=@YearControl and RecIss=@RecIss and RecIssNo=" & Val(SRecNo) & "  and metal='S' "

        ' Only rows of this bill, receipt number, year and receipt/issue code count as the current
        ' movement.
        cmd = New SqlCommand(PQuery, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(SRecIss))
        cmd.Parameters.AddWithValue("@YearControl", Trim(BilYearControl))
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("weight") Is DBNull.Value Then Bline = IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))
            Bline = RSet(Trim(Bline), 15)
            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))
            WtTxt = RSet(Trim(WtTxt), 15)
            wt = Val(Bline)
            CurAmt = Val(WtTxt)
            HeadTxt = LSet("Current", 10)
        End If
        ' The silver block prints only when one of the four figures is nonzero; values print
        ' unsigned, opening and movement show zeros as 0.000 or 0.00, and a zero closing prints
        ' blank.
        If (Not Val(OpWt) = 0 Or Not Val(OpAmt) = 0 Or Not Val(wt) = 0 Or Not Val(CurAmt) = 0) Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Silver             Weight         Amount" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "-------------------------------------------------")
            Bline = RSet(Format(Val(OpWt), "0.000"), 15)
            WtTxt = RSet(Format(Val(OpAmt), "0.00"), 15)
            HeadTxt = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")

            Bline = RSet(Format(Val(wt), "0.000"), 15)
            WtTxt = RSet(Format(Val(CurAmt), "0.00"), 15)
            HeadTxt = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            Bline = RSet(IIf((Val(OpWt) + Val(wt)) = 0, "", Format(Val(OpWt) + Val(wt), "0.000")), 15)
            WtTxt = RSet(IIf((Val(OpAmt) + Val(CurAmt)) = 0, "", Format(Val(OpAmt) + Val(CurAmt), "0.00")), 15)
            HeadTxt = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "-------------------------------------------------")
        End If
        ' This is added even when the block was skipped, in which case every figure is zero.
        OpenBalAmt += Val(OpAmt) + Val(CurAmt)

        'opening Platinum
        Bline = ""
        WtTxt = ""
        OpWt = 0
        OpAmt = 0
        wt = 0
        CurAmt = 0
        HeadTxt = ""
        PQuery = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount," &
         "Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " &
         " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(cusno) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='P' "

        ' Platinum (metal P) follows the same steps as silver.
        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("Weight") Is DBNull.Value Then Bline = Format(dk.Item("Weight"), "0.000")
            If Not dk.Item("Amount") Is DBNull.Value Then WtTxt = Format(dk.Item("Amount"), "0.00")
        End If
        dk.Close()

        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate<='" & rdate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(SBilNo) & "  and metal='P' "

        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("weight") Is DBNull.Value Then Bline = Format(Val(Bline) + Val(IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))), "0.000")
            Bline = RSet(Trim(Bline), 15)
            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = Format(Val(WtTxt) + Val(IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))), "0.00")
            WtTxt = RSet(IIf(Val(WtTxt) = 0, "", Trim(WtTxt)), 15)
            OpWt = Val(Bline)
            OpAmt = Val(WtTxt)
            HeadTxt = LSet("Opening", 10)
        End If


        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(SBilNo) & " and yearcontrol=@YearControl and RecIss=@RecIss and RecIssNo=" & Val(SRecNo) & "  and metal='P' "

        cmd = New SqlCommand(PQuery, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(SRecIss))
        cmd.Parameters.AddWithValue("@YearControl", Trim(BilYearControl))
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("weight") Is DBNull.Value Then Bline = IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))
            Bline = RSet(Trim(Bline), 15)
            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))
            WtTxt = RSet(Trim(WtTxt), 15)
            wt = Val(Bline)
            CurAmt = Val(WtTxt)
            HeadTxt = LSet("Current", 10)
        End If
        ' As with silver, the block prints only on a nonzero figure, but here every zero value
        ' prints as blanks.
        If (Not Val(OpWt) = 0 Or Not Val(OpAmt) = 0 Or Not Val(wt) = 0 Or Not Val(CurAmt) = 0) Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Platinum           Weight         Amount" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "-------------------------------------------------")
            Bline = RSet(IIf(Val(OpWt) = 0, "", Format(Val(OpWt), "0.000")), 15)
            WtTxt = RSet(IIf(Val(OpAmt) = 0, "", Format(Val(OpAmt), "0.00")), 15)
            HeadTxt = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))

            Bline = RSet(IIf(Val(wt) = 0, "", Format(Val(wt), "0.000")), 15)
            WtTxt = RSet(IIf(Val(CurAmt) = 0, "", Format(Val(CurAmt), "0.00")), 15)
            HeadTxt = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            Bline = RSet(IIf(Val(OpWt) + Val(wt) = 0, "", Format(Val(OpWt) + Val(wt), "0.000")), 15)
            WtTxt = RSet(IIf(Val(OpAmt) + Val(CurAmt) = 0, "", Format(Val(OpAmt) + Val(CurAmt), "0.00")), 15)
            HeadTxt = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "-------------------------------------------------")
        End If
        ' The platinum opening and movement amounts add to the running total.
        OpenBalAmt += Val(OpAmt) + Val(CurAmt)

        'opening DIAMOND
        Bline = ""
        WtTxt = ""
        OpWt = 0
        OpAmt = 0
        wt = 0
        CurAmt = 0
        HeadTxt = ""
        PQuery = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount," &
         "Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " &
         " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(cusno) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='D' "

        ' Diamond (metal D) follows the same opening, prior-movement and current-bill steps.
        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("Weight") Is DBNull.Value Then Bline = Format(dk.Item("Weight"), "0.000")
            If Not dk.Item("Amount") Is DBNull.Value Then WtTxt = Format(dk.Item("Amount"), "0.00")
        End If
        dk.Close()


        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate<='" & rdate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(SBilNo) & "  and metal='D' "

        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("weight") Is DBNull.Value Then Bline = Format(Val(Bline) + Val(IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))), "0.000")
            Bline = RSet(Trim(Bline), 15)
            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = Format(Val(WtTxt) + Val(IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))), "0.00")
            WtTxt = RSet(IIf(Val(WtTxt) = 0, "", Trim(WtTxt)), 15)
            OpWt = Val(Bline)
            OpAmt = Val(WtTxt)
            HeadTxt = LSet("Opening", 10)
        End If


        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(SBilNo) & " and yearcontrol=@YearControl and RecIss=@RecIss and RecIssNo=" & Val(SRecNo) & "  and metal='D' "

        cmd = New SqlCommand(PQuery, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(SRecIss))
        cmd.Parameters.AddWithValue("@YearControl", Trim(BilYearControl))
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("weight") Is DBNull.Value Then Bline = IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))
            Bline = RSet(Trim(Bline), 15)
            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))
            WtTxt = RSet(Trim(WtTxt), 15)
            wt = Val(Bline)
            CurAmt = Val(WtTxt)
            HeadTxt = LSet("Current", 10)
        End If
        ' The diamond block prints under the same nonzero rule, with zero values as blanks.
        If (Not Val(OpWt) = 0 Or Not Val(OpAmt) = 0 Or Not Val(wt) = 0 Or Not Val(CurAmt) = 0) Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Diamond            Weight         Amount" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "-------------------------------------------------")
            Bline = RSet(IIf(Val(OpWt) = 0, "", Format(Val(OpWt), "0.000")), 15)
            WtTxt = RSet(IIf(Val(OpAmt) = 0, "", Format(Val(OpAmt), "0.00")), 15)
            HeadTxt = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")

            Bline = RSet(IIf(Val(wt) = 0, "", Format(Val(wt), "0.000")), 15)
            WtTxt = RSet(IIf(Val(CurAmt) = 0, "", Format(Val(CurAmt), "0.00")), 15)
            HeadTxt = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")

            Bline = RSet(IIf(Val(OpWt) + Val(wt) = 0, "", Format(Val(OpWt) + Val(wt), "0.000")), 15)

            WtTxt = RSet(IIf(Val(OpAmt) + Val(CurAmt) = 0, "", Format(Val(OpAmt) + Val(CurAmt), "0.00")), 15)
            HeadTxt = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "-------------------------------------------------")
        End If
        OpenBalAmt += Val(OpAmt) + Val(CurAmt)

        'opening Stone
        Bline = ""
        WtTxt = ""
        OpWt = 0
        OpAmt = 0
        wt = 0
        CurAmt = 0
        HeadTxt = ""
        PQuery = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount," &
         "Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " &
         " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(cusno) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='T' "

        ' Stone (metal T) follows the same steps.
        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("Weight") Is DBNull.Value Then Bline = Format(dk.Item("Weight"), "0.000")
            If Not dk.Item("Amount") Is DBNull.Value Then WtTxt = Format(dk.Item("Amount"), "0.00")
        End If
        dk.Close()


        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate<='" & rdate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(SBilNo) & "  and metal='T' "

        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("weight") Is DBNull.Value Then Bline = Format(Val(Bline) + Val(IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))), "0.000")
            Bline = RSet(Trim(Bline), 15)
            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = Format(Val(WtTxt) + Val(IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))), "0.00")
            WtTxt = RSet(IIf(Val(WtTxt) = 0, "", Trim(WtTxt)), 15)
            OpWt = Val(Bline)
            OpAmt = Val(WtTxt)
            HeadTxt = LSet("Opening", 10)
        End If


        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(SBilNo) & " and yearcontrol=@YearControl and RecIss=@RecIss and RecIssNo=" & Val(SRecNo) & "  and metal='T' "

        cmd = New SqlCommand(PQuery, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(SRecIss))
        cmd.Parameters.AddWithValue("@YearControl", Trim(BilYearControl))
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("weight") Is DBNull.Value Then Bline = IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))
            Bline = RSet(Trim(Bline), 15)
            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))
            WtTxt = RSet(Trim(WtTxt), 15)
            wt = Val(Bline)
            CurAmt = Val(WtTxt)
            HeadTxt = LSet("Current", 10)
        End If
        ' The stone block prints under the same nonzero rule.
        If (Not Val(OpWt) = 0 Or Not Val(OpAmt) = 0 Or Not Val(wt) = 0 Or Not Val(CurAmt) = 0) Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Stone              Weight         Amount" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "-------------------------------------------------")
            Bline = RSet(IIf(Val(OpWt) = 0, "", Format(Val(OpWt), "0.000")), 15)
            WtTxt = RSet(IIf(Val(OpAmt) = 0, "", Format(Val(OpAmt), "0.00")), 15)
            HeadTxt = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")

            Bline = RSet(IIf(Val(wt) = 0, "", Format(Val(wt), "0.000")), 15)
            WtTxt = RSet(IIf(Val(CurAmt) = 0, "", Format(Val(CurAmt), "0.00")), 15)
            HeadTxt = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            Bline = RSet(IIf(Val(OpWt) + Val(wt) = 0, "", Format(Val(OpWt) + Val(wt), "0.000")), 15)
            WtTxt = RSet(IIf(Val(OpAmt) + Val(CurAmt) = 0, "", Format(Val(OpAmt) + Val(CurAmt), "0.00")), 15)
            HeadTxt = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "-------------------------------------------------")
        End If
        OpenBalAmt += Val(OpAmt) + Val(CurAmt)

        'opening others
        Bline = ""
        WtTxt = ""
        OpWt = 0
        OpAmt = 0
        wt = 0
        CurAmt = 0
        HeadTxt = ""
        PQuery = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount," &
         "Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " &
         " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(cusno) & " and projectcode=4 and isnull(de,'')<>'Y'  and isnull(metal,'') not in('G','S','P','D','T') "


        ' Others covers rows whose metal is null, empty or any code outside G, S, P, D and T.
        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("Weight") Is DBNull.Value Then Bline = Format(dk.Item("Weight"), "0.000")
            If Not dk.Item("Amount") Is DBNull.Value Then WtTxt = Format(dk.Item("Amount"), "0.00")
        End If
        dk.Close()


        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate<='" & rdate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(SBilNo) & "   and isnull(metal,'') not in('G','S','P','D','T') "

        cmd = New SqlCommand(PQuery, TranCon)
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("weight") Is DBNull.Value Then Bline = Format(Val(Bline) + Val(IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))), "0.000")
            Bline = RSet(Trim(Bline), 15)
            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = Format(Val(WtTxt) + Val(IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))), "0.00")
            WtTxt = RSet(IIf(Val(WtTxt) = 0, "", Trim(WtTxt)), 15)
            OpWt = Val(Bline)

            OpAmt = Val(WtTxt)
            HeadTxt = LSet("Opening", 10)
        End If


        PQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," &
        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(prate2) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(prate2) & ",3) END) else 0 End) Weight " &
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(cusno) & " and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(SBilNo) & " and yearcontrol=@YearControl and RecIss=@RecIss and RecIssNo=" & Val(SRecNo) & "   and isnull(metal,'') not in('G','S','P','D','T') "

        cmd = New SqlCommand(PQuery, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(SRecIss))
        cmd.Parameters.AddWithValue("@YearControl", Trim(BilYearControl))
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        dk = cmd.ExecuteReader
        If dk.Read Then
            If Not dk.Item("weight") Is DBNull.Value Then Bline = IIf(dk.Item("weight") = 0, "", Format(dk.Item("weight"), "0.000"))
            Bline = RSet(Trim(Bline), 15)

            If Not dk.Item("amount") Is DBNull.Value Then WtTxt = IIf(dk.Item("amount") = 0, "", Format(dk.Item("amount"), "0.00"))
            WtTxt = RSet(Trim(WtTxt), 15)
            wt = Val(Bline)
            CurAmt = Val(WtTxt)
            HeadTxt = LSet("Current", 10)
        End If
        ' The others block prints under the same nonzero rule.
        If (Not Val(OpWt) = 0 Or Not Val(OpAmt) = 0 Or Not Val(wt) = 0 Or Not Val(CurAmt) = 0) Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Others             Weight         Amount" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "-------------------------------------------------")
            Bline = RSet(IIf(Val(OpWt) = 0, "", Format(Val(OpWt), "0.000")), 15)
            WtTxt = RSet(IIf(Val(OpAmt) = 0, "", Format(Val(OpAmt), "0.00")), 15)
            HeadTxt = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")

            Bline = RSet(IIf(Val(wt) = 0, "", Format(Val(wt), "0.000")), 15)
            WtTxt = RSet(IIf(Val(CurAmt) = 0, "", Format(Val(CurAmt), "0.00")), 15)
            HeadTxt = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            Bline = RSet(IIf(Val(OpWt) + Val(wt) = 0, "", Format(Val(OpWt) + Val(wt), "0.000")), 15)
            WtTxt = RSet(IIf(Val(OpAmt) + Val(CurAmt) = 0, "", Format(Val(OpAmt) + Val(CurAmt), "0.00")), 15)
            HeadTxt = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & WtTxt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "-------------------------------------------------")
        End If
        OpenBalAmt += Val(OpAmt) + Val(CurAmt)

        ' The grand total is the sum of all sections' un-negated closing amounts, right-aligned in
        ' 25 columns, and prints only when it is nonzero.
        If Not Val(OpenBalAmt) = 0 Then
            PrintLine(1, "")
            Bline = RSet(IIf(Val(OpenBalAmt) = 0, "", Format(Val(OpenBalAmt), "0.00")), 25)
            HeadTxt = LSet("Total Amount   ", 15)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & HeadTxt & Bline & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "-------------------------------------------------")
        End If


        ' Blank lines feed the paper, and a final escape sequence is written after them.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, Chr(27) & Chr(105))
        Finally
            ' Runs whether or not a query threw, so file number 1 is free for the batch file
            ' below.
            FileClose(1)
        End Try
        ' The batch file is written only when it is missing, so an existing SKPrint.Bat runs as it
        ' stands; a new one types ISSPrint.txt to the PRN device.
        If Dir(SKCurDir & "\SKPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & SKCurDir & "\ISSPrint.txt""" & ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch minimised and returns without waiting, so the method can end
        ' before printing finishes; if a query threw, this line is never reached.
        Shell("""" & SKCurDir & "\SKPrint.Bat""", AppWinStyle.MinimizedFocus)

    End Sub

End Class
