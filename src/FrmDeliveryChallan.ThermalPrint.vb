' Prints a receipt or issue slip for one delivery-challan voucher on a thermal printer. It reads
' the voucher keys from Print.txt and loads the voucher's item rows from DeliveryChallan. It
' writes the slip line by line into ISSPrint.txt with printer escape codes, then launches a batch
' file that sends that file to the printer. The slip is built in a fixed order: shop header,
' voucher number and date, customer address, item lines with their charge sub-lines, weight
' totals, the adjustment summary, running balances for each metal, and a grand amount. The
' form-level R counts printed item rows, and CusCode, once set, decides which customer's balances
' appear.
Imports System.Data.SqlClient
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form
#Region "Thermal Printing"
    ''' <summary>
    ''' Needs Print.txt in SKCurDir holding at least five "label:value" lines, and live TranCon and
    ''' MainCon connections. It returns nothing. Its only results are ISSPrint.txt, the SKPrint.Bat
    ''' file if it had to be created, and the printer job that batch starts.
    ''' </summary>
    Private Sub ThermalPrint()
        Dim SqlStr As String = "", RefNo As Double = 0
        Dim RecIssue As String = ""
        ' CusCode is set three ways: from the voucher's first row, then again in multi-print mode,
        ' then overwritten by every item row in the print loop. The balance sections therefore use
        ' the customer of the last item row printed.
        Dim CusCode As Double, SpName As String
        Dim crossflg As Boolean
        Dim YearCon As String = ""
        Dim RiIsDate As Date = Nothing
        Dim RecIssueNo As Double
        Dim NetWt As String, Rate As String, PurWt As String, AdjRate As String
        Dim GrsWt As Double, Less As Double, TouchVal As Double, WasVal As Double
        Dim MCVal As Double, HMVal As Double, Othr As Double, Amount As Double
        Dim Excessdiff As Double, ClAD As Double
        Dim AreaVal As String

        ' The No button is the default, so pressing Enter at the prompt keeps crossflg False and
        ' prints only this voucher. Yes widens the item list to the customer's other vouchers of
        ' the same day.
        If MsgBox("Do You Want MultyPrint", vbQuestion + vbYesNo + vbDefaultButton2, "A.Sample") = vbYes Then crossflg = True
        ClAD = 0
        RecIssue = ""
        YearCon = ""
        NetWt = ""
        SpName = ""
        Rate = ""
        Less = 0
        TouchVal = 0
        WasVal = 0
        GrsWt = 0
        MCVal = 0
        HMVal = 0
        Amount = 0
        Othr = 0
        PurWt = ""
        AdjRate = ""
        ' Print.txt uses file number 1 for input. The number is free again after FileClose below,
        ' so the output file can reuse it.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim linecnt As Integer
        linecnt = 0
        Do While Not EOF(1)
            linecnt = linecnt + 1
            ap = LineInput(1)
            If linecnt = 1 Then
                ' The value is whatever follows the first colon, so a line such as "Ref:125"
                ' yields "125". A line without a colon gives InStr 0, and Mid from position 1
                ' returns the whole line. The text is converted implicitly to Double for RefNo and
                ' RecIssueNo.
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf linecnt = 2 Then
                RecIssueNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf linecnt = 3 Then
                RecIssue = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf linecnt = 4 Then
                YearCon = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf linecnt = 5 Then
                ' The date text is parsed in the current culture, formatted as dd/MMM/yyyy and
                ' parsed again. This drops any time part, so the later rdate comparisons use the
                ' bare day.
                RiIsDate = CDate(CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        Dim da As SqlDataReader, com As SqlCommand
        ' Both branches run the same query. It takes the voucher's first undeleted, non-adjustment
        ' row and uses it only to learn the customer code; the item rows themselves are read again
        ' further down.
        If crossflg = True Then
            SqlStr = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            ' Rows flagged De='Y' or adjflag='A' are excluded. The adjustment rows are fetched
            ' separately after the item totals. The voucher is matched on refno, RecIssNo, RecIss,
            ' yearcontrol and the day in rdate.
            SqlStr += "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssueNo) & " and RecIss=@RecIss and yearcontrol=@YearCon and isnull(de,'')<>'Y' and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' Order By Rno"
            com = New SqlCommand(SqlStr, TranCon)
            com.Parameters.AddWithValue("@RecIss", Trim(RecIssue))
            com.Parameters.AddWithValue("@YearCon", Trim(YearCon))
            ' ConnectionState.Closed is 0, so any other state counts as True and the connection is
            ' closed first. Reopening it also ends any reader still open on TranCon from an
            ' earlier query. That is what lets each later ExecuteReader in this method start on
            ' the same connection.
            If com.Connection.State Then com.Connection.Close()
            com.Connection.Open()
            com.ExecuteNonQuery()
            da = com.ExecuteReader()
            ' Only the first row is read. If the voucher has no matching rows, CusCode keeps its
            ' default of 0, the customer lookup finds nothing and no address block is printed.
            If da.Read Then
                CusCode = Val(da.Item("CusCode") & "")
            End If
        Else
            SqlStr = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            SqlStr += "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssueNo) & " and RecIss=@RecIss and yearcontrol=@YearCon and isnull(de,'')<>'Y' and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' Order By Rno"
            com = New SqlCommand(SqlStr, TranCon)
            com.Parameters.AddWithValue("@RecIss", Trim(RecIssue))
            com.Parameters.AddWithValue("@YearCon", Trim(YearCon))
            If com.Connection.State Then com.Connection.Close()
            com.Connection.Open()
            com.ExecuteNonQuery()
            da = com.ExecuteReader()
            If da.Read Then
                CusCode = Val(da.Item("CusCode") & "")
            End If
        End If
        ' Each PrintLine from here to the Finally block writes into ISSPrint.txt. Output mode
        ' truncates whatever the previous slip left there.
        FileOpen(1, SKCurDir & "\ISSPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Try

        ' Only the company codes listed here get the fixed shop header. For every other code the
        ' slip starts directly with the RECEIPT or ISSUE title.
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Then
            SqlStr = "SAMPLE GOLD HOUSE"
            ' The title is centred in a 20-character width, and the lines below it in a
            ' 46-character width. For example, "MAIN ROAD (OPP)," has 16 characters, so (46 - 16)
            ' / 2 = 15 spaces go before it. An escape sequence before and after the title switches
            ' the printer's mode around that line only.
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(CInt(Format((20 - Len(Trim(SqlStr))) / 2, "0"))) & Trim(SqlStr) & Chr(27) & Chr(33) & Chr(2))
            SqlStr = "12/34, Sample Complex,"
            PrintLine(1, Space(CInt(Format((46 - Len(Trim(SqlStr))) / 2, "0"))) & Trim(SqlStr))
            SqlStr = "MAIN ROAD (OPP),"
            PrintLine(1, Space(CInt(Format((46 - Len(Trim(SqlStr))) / 2, "0"))) & Trim(SqlStr))
            SqlStr = "SAMPLE TOWN - 000 000."
            PrintLine(1, Space(CInt(Format((46 - Len(Trim(SqlStr))) / 2, "0"))) & Trim(SqlStr))
            SqlStr = "PHONE : 0000 - 0000000"
            PrintLine(1, Space(CInt(Format((46 - Len(Trim(SqlStr))) / 2, "0"))) & Trim(SqlStr))
            SqlStr = "GSTIN : 00AAAAA0000A0Z0"
            PrintLine(1, Space(CInt(Format((46 - Len(Trim(SqlStr))) / 2, "0"))) & Trim(SqlStr))
            PrintLine(1, "----------------------------------------------")
        End If

        ' A RecIssue of "R", in any case and ignoring spaces, prints RECEIPT. Every other value,
        ' including blank, prints ISSUE.
        If UCase(Trim(RecIssue)) = "R" Then
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "RECEIPT" & Chr(27) & Chr(33) & Chr(1))
        Else
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "ISSUE" & Chr(27) & Chr(33) & Chr(1))
        End If
        ' R is the form's own row counter, not a local. It must be 0 here so that the item column
        ' header prints once, above the first row only.
        R = 0
        Dim TotWt As Double, TotAmt As Double, TotPwt As Double, TotMc As Double
        TotWt = 0
        TotAmt = 0
        TotMc = 0
        TotPwt = 0
        ' A blank line in the same escape mode as the title gives a gap before the voucher number
        ' block.
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & " " & Chr(27) & Chr(33) & Chr(1))
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "NO" & "   " & ": " & Trim(CStr(RecIssueNo)))
        PrintLine(1, "DATE" & " " & ": " & RiIsDate.ToString("dd/MMM/yyyy"))
        PrintLine(1, "----------------------------------------------")
        Dim rsd As SqlDataReader
        ' Customer details come from MainCon, while the challan rows come from TranCon.
        rsd = SKDATA("Select * from Customer where cuscode=" & Val(CusCode), MainCon)
        If rsd.Read Then
            ' A blank salutation falls back to "Mr/Ms". LSet pads or cuts every address line to
            ' exactly 38 characters, so a long name is truncated rather than wrapped.
            SqlStr = LSet(IIf(Trim(rsd.Item("Salutation") & "") = "", "Mr/Ms", Trim(rsd.Item("Salutation") & "")) & " : " & rsd.Item("Cusname") & "", 38)
            PrintLine(1, Chr(27) & Chr(18) & SqlStr)
            ' Door number and first address line share one line, joined by ", " only when a door
            ' number exists. Each address line is skipped when it would be blank.
            SqlStr = LSet(IIf(Trim(rsd.Item("DoorNo") & "") = "", "", rsd.Item("DoorNo") & "" & ", ") & IIf(Trim(rsd.Item("add1") & "") = "", "", rsd.Item("add1") & ""), 38)
            If Trim(SqlStr) <> "" Then
                PrintLine(1, Chr(27) & Chr(18) & SqlStr)
            End If
            SqlStr = LSet(IIf(Trim(rsd.Item("add2") & "") = "", "", rsd.Item("add2") & ""), 38)
            If Trim(SqlStr) <> "" Then
                PrintLine(1, Chr(27) & Chr(18) & SqlStr)
            End If
            SqlStr = LSet(IIf(Trim(rsd.Item("add3") & "") = "", "", rsd.Item("add3") & ""), 38)
            If Trim(SqlStr) <> "" Then
                PrintLine(1, Chr(27) & Chr(18) & SqlStr)
            End If
            SqlStr = LSet(IIf(Trim(rsd.Item("area") & "") = "", "", rsd.Item("area") & ""), 38)
            If Trim(SqlStr) <> "" Then
                PrintLine(1, Chr(27) & Chr(18) & SqlStr)
            End If
            ' The "-" between city and pincode is always there, so this line never trims to blank
            ' and prints whenever the customer row was found, even when both fields are empty.
            SqlStr = LSet(rsd.Item("city") & "" & "-" & (rsd.Item("Pincode") & ""), 38)
            If Trim(SqlStr) <> "" Then
                PrintLine(1, Chr(27) & Chr(18) & SqlStr)
            End If
            SqlStr = LSet(rsd.Item("Cell") & "", 38)
            If Trim(SqlStr) <> "" Then
                PrintLine(1, Chr(27) & Chr(18) & SqlStr)
            End If
            SqlStr = LSet(rsd.Item("GstNos") & "", 38)
            If Trim(SqlStr) <> "" Then
                PrintLine(1, Chr(27) & Chr(18) & "GST NO : " & SqlStr)
            End If
            PrintLine(1, "----------------------------------------------")
        End If
        ' Multi-print first re-reads the voucher to get its customer. It then lists every
        ' undeleted, non-adjustment row of that customer dated the same day with Flag='D' and the
        ' same RecIss, whatever their refno, RecIssNo or year.
        If crossflg = True Then
            SqlStr = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            SqlStr += "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssueNo) & " and RecIss=@RecIss and yearcontrol=@YearCon and isnull(de,'')<>'Y' and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' Order By Rno"
            com = New SqlCommand(SqlStr, TranCon)
            com.Parameters.AddWithValue("@RecIss", Trim(RecIssue))
            com.Parameters.AddWithValue("@YearCon", Trim(YearCon))
            If com.Connection.State Then com.Connection.Close()
            com.Connection.Open()
            com.ExecuteNonQuery()
            da = com.ExecuteReader()
            If da.Read Then
                CusCode = Val(da.Item("CusCode") & "")
            End If
            SqlStr = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            ' This query never uses @YearCon. The parameter added below for it has no effect here.
            SqlStr += "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and isnull(de,'')<>'Y' and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and Flag='D' and cuscode=" & Val(CusCode) & " and RecIss=@RecIss Order By Rno"
        Else
            SqlStr = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            SqlStr += "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssueNo) & " and RecIss=@RecIss and yearcontrol=@YearCon and isnull(de,'')<>'Y' and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' Order By Rno"
        End If
        ' The item query chosen above runs here. Rows come back in Rno order, which is the order
        ' they are printed.
        com = New SqlCommand(SqlStr, TranCon)
        com.Parameters.AddWithValue("@RecIss", Trim(RecIssue))
        com.Parameters.AddWithValue("@YearCon", Trim(YearCon))
        If com.Connection.State Then com.Connection.Close()
        com.Connection.Open()
        com.ExecuteNonQuery()
        da = com.ExecuteReader()
        ' The numeric working values are reset for each row. NetWt, Rate, PurWt and SpName are not
        ' reset, so a column that is null in this row keeps the text left from the previous
        ' assignment.
        Do While da.Read
            Less = 0
            TouchVal = 0
            WasVal = 0
            GrsWt = 0
            MCVal = 0
            HMVal = 0
            Amount = 0
            Othr = 0
            Excessdiff = 0
            CusCode = 0
            ' CusCode is overwritten by each row. A null cuscode sets it to 0, so the last row
            ' decides the customer used for the balance sections.
            If Not (da.Item("cuscode") Is System.DBNull.Value) Then CusCode = Val(da.Item("cuscode") & "")
            ' The column header prints only before the first row, because R is still 0 there and
            ' is incremented at the end of each row.
            If R = 0 Then
                PrintLine(1, "-------------------------------------------------")
                PrintLine(1, "Details              Wt/Amt     Touch      Wt/Amt")
                PrintLine(1, "-------------------------------------------------")
            End If
            ' The main line is 15 characters of product name, one space, 11 for weight, 10 for
            ' purity and 12 for pure weight. That is 49 columns, the same width as the dashed
            ' rules and the header line.
            If Not (da.Item("proname") Is System.DBNull.Value) Then SpName = Trim(da.Item("proname"))
            SpName = LSet(IIf(Trim(SpName) = "", "", Trim(SpName)), 15)
            ' Zero values are printed as blanks rather than 0.00, in this line and throughout the
            ' item section.
            If Not (da.Item("Rate") Is System.DBNull.Value) Then Rate = IIf(da.Item("Rate") = 0, "", Format(da.Item("Rate"), "0.00"))
            Rate = RSet(Trim(Rate), 9)
            If Not (da.Item("Weight") Is System.DBNull.Value) Then NetWt = IIf(da.Item("Weight") = 0, "", Format(da.Item("Weight"), "0.000"))
            NetWt = RSet(Trim(NetWt), 11)
            ' The middle column, headed Touch, shows Purity. The rate placed in Rate just above
            ' survives only when Purity is null.
            If Not (da.Item("Purity") Is System.DBNull.Value) Then Rate = IIf(da.Item("Purity") = 0, "", Format(da.Item("Purity"), "0.00"))
            Rate = RSet(Trim(Rate), 10)
            If Not (da.Item("PureWeight") Is System.DBNull.Value) Then PurWt = IIf(da.Item("PureWeight") = 0, "", Format(da.Item("PureWeight"), "0.000"))
            PurWt = RSet(Trim(PurWt), 12)
            ' Metals T and D use the piece-based layout further down. Every other metal takes the
            ' weight-based layout and counts toward the weight totals.
            If (Trim(da.Item("Metal") & "") <> "T") And (Trim(da.Item("Metal") & "") <> "D") Then
                If Not (da.Item("pureweight") Is System.DBNull.Value) Then TouchVal = Format(da.Item("pureweight"), "0.000")
            End If
            Dim CurAD As Double
            CurAD = 0
            If Not (da.Item("ThreadWeight") Is System.DBNull.Value) Then Excessdiff = Format(da.Item("ThreadWeight"), "0.000")
            If Not (da.Item("LessWeight") Is System.DBNull.Value) Then Less = Format(da.Item("Lessweight"), "0.000")
            If Not (da.Item("Wastage") Is System.DBNull.Value) Then WasVal = Format(da.Item("Wastage"), "0.000")
            If Not (da.Item("Makcharge") Is System.DBNull.Value) Then MCVal = Format(da.Item("Makcharge"), "0.000")
            If Not (da.Item("Hallmark") Is System.DBNull.Value) Then HMVal = Format(da.Item("Hallmark"), "0.000")
            If Not (da.Item("Others") Is System.DBNull.Value) Then Othr = Format(da.Item("Others"), "0.000")
            If Not (da.Item("Amount") Is System.DBNull.Value) Then Amount = Format(da.Item("Amount"), "0.000")
            If Not (da.Item("rate") Is System.DBNull.Value) Then CurAD = Format(da.Item("rate"), "0.00")
            ' If there is a less weight, wastage or thread weight, the pure weight is dropped from
            ' the main line, because the less-weight or wastage sub-line below prints it instead.
            If Val(Less) <> 0 Or Val(WasVal) <> 0 Or Val(Excessdiff) <> 0 Then PurWt = ""
            If (Trim(da.Item("Metal") & "") <> "T") And (Trim(da.Item("Metal") & "") <> "D") Then
                PrintLine(1, SpName & Space(1) & NetWt & Rate & PurWt)
                ' A non-zero rate adds a second line showing the rate and the amount. For example,
                ' rate 5000 and amount 25000 print "Rate @ 5000.00" with 25000.00 right-aligned in
                ' 12 columns. The "Amount" label set first is replaced by the rate label before
                ' printing.
                If Val(CurAD) <> 0 Then
                    SpName = LSet("Amount", 15)
                    NetWt = ""
                    If Not (da.Item("Rate") Is System.DBNull.Value) Then NetWt = IIf(da.Item("Rate") = 0, "", Format(da.Item("Rate"), "0.00"))
                    SpName = LSet("Rate @ " & Trim(NetWt), 15)
                    If Not (da.Item("Amount") Is System.DBNull.Value) Then NetWt = IIf(da.Item("Amount") = 0, "", Format(da.Item("Amount"), "0.00"))
                    NetWt = RSet(Trim(NetWt), 12)
                    Rate = RSet("", 10)
                    PurWt = ""
                    PurWt = RSet(Trim(PurWt), 12)
                    PrintLine(1, SpName & Space(1) & NetWt & Rate & PurWt)
                End If
            Else
                ' For T and D rows the product name gets a line of its own. The next line shows
                ' the PCg value in brackets with the piece count, then "*" and the rate, the
                ' amount, and the pure weight.
                If Not (da.Item("proname") Is System.DBNull.Value) Then SpName = Trim(da.Item("proname"))
                SpName = LSet(IIf(Trim(SpName) = "", "", Trim(SpName)), 15)
                PrintLine(1, SpName)
                ' The PCg text is bracketed even when empty, so a row with no PCg still starts
                ' with "() ".
                NetWt = "(" & Trim(da.Item("PCg") & "") & ") "
                If Not (da.Item("Pieces") Is System.DBNull.Value) Then NetWt &= IIf(da.Item("Pieces") = 0, "", Format(da.Item("Pieces"), "0.0"))
                SpName = LSet(Trim(NetWt), 11)
                If Not (da.Item("Rate") Is System.DBNull.Value) Then NetWt = IIf(da.Item("Rate") = 0, "", "*" & Format(da.Item("Rate"), "0.00"))
                SpName += RSet(Trim(NetWt), 10)
                If Not (da.Item("Amount") Is System.DBNull.Value) Then NetWt = IIf(da.Item("Amount") = 0, "", Format(da.Item("Amount"), "0.00"))
                NetWt = RSet(Trim(NetWt), 12)
                If Not (da.Item("PureWeight") Is System.DBNull.Value) Then Rate = IIf(da.Item("PureWeight") = 0, "", Format(da.Item("PureWeight"), "0.000"))
                Rate = RSet(Rate, 10)
                PurWt = ""
                PurWt = RSet(Trim(PurWt), 12)
                PrintLine(1, SpName & Space(1) & NetWt & Rate & PurWt)
            End If
            If (Trim(da.Item("Metal") & "") <> "T") And (Trim(da.Item("Metal") & "") <> "D") Then
                ' TotWt adds each row's weight after rounding it to three decimals. T and D rows
                ' are left out, since their weight is not printed on the main line.
                If Not (da.Item("weight") Is System.DBNull.Value) Then TotWt = Val(TotWt) + Val(Format(da.Item("weight"), "0.000"))
            End If
            ' TotAmt, printed with "(P)", adds pure weight only for weight-based rows with a zero
            ' rate. Rate-fixed rows have been turned into an amount and so do not count toward the
            ' pure total.
            If (Trim(da.Item("Metal") & "") <> "T") And (Trim(da.Item("Metal") & "") <> "D") And Val(CurAD) = 0 Then
                If Not (da.Item("pureweight") Is System.DBNull.Value) Then TotAmt = Val(TotAmt) + Val(Format(da.Item("pureweight"), "0.000"))
            End If
            If Not (da.Item("LessWeight") Is System.DBNull.Value) Then NetWt = IIf(da.Item("LessWeight") = 0, "", Format(da.Item("LessWeight"), "0.000"))
            NetWt = RSet(Trim(NetWt), 14)
            SpName = LSet("", 21)
            ' The less-weight sub-line appears when there is a less or thread weight. A non-zero
            ' thread weight is appended with "+", as in "L_Wt:1.250+0.100". The net weight
            ' follows, and then the pure weight, which is left out when wastage is present because
            ' the wastage line shows it.
            If Val(Less) <> 0 Or Val(Excessdiff) <> 0 Then
                SpName = LSet("L_Wt:" & Trim(NetWt) & IIf(Val(da.Item("ThreadWeight") & "") = 0, "", "+" & Format(Val(da.Item("ThreadWeight") & ""), "0.000")), 21)

                If Not (da.Item("NetWeight") Is System.DBNull.Value) Then NetWt = IIf(da.Item("NetWeight") = 0, "", Format(da.Item("NetWeight"), "0.000"))
                NetWt = RSet(Trim(NetWt), 14)
                Rate = ""
                Rate = RSet(Trim(Rate), 10)
                If Not (da.Item("PureWeight") Is System.DBNull.Value) Then PurWt = IIf(da.Item("PureWeight") = 0, "", Format(da.Item("PureWeight"), "0.000"))
                PurWt = RSet(Trim(PurWt), 14)
                If Val(WasVal) <> 0 Then PurWt = ""
                PrintLine(1, SpName & Space(1) & NetWt & Rate & PurWt)
            End If
            ' The wastage basis shown is the first non-zero of percent, per piece, fixed and per
            ' gram, marked "%", "/P", "/F" and "/G". The wastage weight and the row's pure weight
            ' follow it on the same line.
            If Val(da.Item("Wastage") & "") <> 0 Then
                SpName = LSet("Wastage :", 21)
                If Not (da.Item("WasPer") Is System.DBNull.Value) Then NetWt = IIf(da.Item("WasPer") = 0, "", Format(da.Item("WasPer"), "0.00") & "  %")
                If Trim(NetWt) = "" Then
                    If Not (da.Item("WasPcs") Is System.DBNull.Value) Then NetWt = IIf(da.Item("WasPcs") = 0, "", Format(da.Item("WasPcs"), "0.000") & " /P")
                End If
                If Trim(NetWt) = "" Then
                    If Not (da.Item("Wasfix") Is System.DBNull.Value) Then NetWt = IIf(da.Item("Wasfix") = 0, "", Format(da.Item("Wasfix"), "0.000") & " /F")
                End If
                If Trim(NetWt) = "" Then
                    If Not (da.Item("WasGM") Is System.DBNull.Value) Then NetWt = IIf(da.Item("WasGM") = 0, "", Format(da.Item("WasGM"), "0.000") & " /G")
                End If
                SpName = LSet("Wast : " & Trim(NetWt), 21)
                If Not (da.Item("Wastage") Is System.DBNull.Value) Then NetWt = IIf(da.Item("Wastage") = 0, "", Format(da.Item("Wastage"), "0.000"))
                NetWt = RSet(Trim(NetWt), 14)
                Rate = RSet("", 10)
                If Not (da.Item("PureWeight") Is System.DBNull.Value) Then PurWt = IIf(da.Item("PureWeight") = 0, "", Format(da.Item("PureWeight"), "0.000"))
                PurWt = RSet(Trim(PurWt), 14)
                PrintLine(1, SpName & Space(1) & NetWt & Rate & PurWt)
            End If
            ' Making charge uses the same priority of percent, per piece, fixed and per gram. The
            ' label is rebuilt as "MC   : " plus the basis, and the charge is printed with two
            ' decimals, for example "MC   : 12.00  %".
            If Val(da.Item("MakCharge") & "") <> 0 Then
                SpName = LSet("Mak  : ", 21)
                If Not (da.Item("McPer") Is System.DBNull.Value) Then NetWt = IIf(da.Item("McPer") = 0, "", Format(da.Item("McPer"), "0.00") & "  %")
                If Trim(NetWt) = "" Then
                    If Not (da.Item("McPcs") Is System.DBNull.Value) Then NetWt = IIf(da.Item("McPcs") = 0, "", Format(da.Item("McPcs"), "0.00") & " /P")
                End If
                If Trim(NetWt) = "" Then
                    If Not (da.Item("Mcfix") Is System.DBNull.Value) Then NetWt = IIf(da.Item("Mcfix") = 0, "", Format(da.Item("Mcfix"), "0.00") & " /F")
                End If
                If Trim(NetWt) = "" Then
                    If Not (da.Item("McGM") Is System.DBNull.Value) Then NetWt = IIf(da.Item("McGM") = 0, "", Format(da.Item("McGM"), "0.00") & " /G")
                End If
                NetWt = RSet(Trim(NetWt), 14)
                SpName = LSet("MC   : " & Trim(NetWt), 21)
                If Not (da.Item("MakCharge") Is System.DBNull.Value) Then NetWt = IIf(da.Item("MakCharge") = 0, "", Format(da.Item("MakCharge"), "0.00"))
                NetWt = RSet(Trim(NetWt), 14)
                Rate = RSet("", 10)
                PurWt = RSet("", 14)
                PrintLine(1, SpName & Space(1) & NetWt & Rate & PurWt)
            End If
            ' Hallmark follows the same basis priority as making charge and prints the hallmark
            ' charge in the weight column.
            If Val(da.Item("Hallmark") & "") <> 0 Then
                SpName = LSet("Hallmark :" & Trim(NetWt), 21)
                If Not (da.Item("HMPer") Is System.DBNull.Value) Then NetWt = IIf(da.Item("HMPer") = 0, "", Format(da.Item("HMPer"), "0.00") & "  %")
                If Trim(NetWt) = "" Then
                    If Not (da.Item("HMPcs") Is System.DBNull.Value) Then NetWt = IIf(da.Item("HMPcs") = 0, "", Format(da.Item("HMPcs"), "0.00") & " /P")
                End If
                If Trim(NetWt) = "" Then
                    If Not (da.Item("HMfix") Is System.DBNull.Value) Then NetWt = IIf(da.Item("HMfix") = 0, "", Format(da.Item("HMfix"), "0.00") & " /F")
                End If
                If Trim(NetWt) = "" Then
                    If Not (da.Item("HMGM") Is System.DBNull.Value) Then NetWt = IIf(da.Item("HMGM") = 0, "", Format(da.Item("HMGM"), "0.00") & " /G")
                End If
                NetWt = RSet(Trim(NetWt), 14)
                SpName = LSet("HM   : " & Trim(NetWt), 21)
                If Not (da.Item("Hallmark") Is System.DBNull.Value) Then NetWt = IIf(da.Item("Hallmark") = 0, "", Format(da.Item("Hallmark"), "0.00"))
                NetWt = RSet(Trim(NetWt), 14)
                Rate = RSet("", 10)
                PurWt = RSet("", 14)
                PrintLine(1, SpName & Space(1) & NetWt & Rate & PurWt)
            End If
            ' The Others line is followed by its remark, when there is one, cut to its first 60
            ' characters. The row's general remark below is cut the same way.
            If Val(da.Item("Others") & "") <> 0 Then
                SpName = LSet("OTHER: ", 21)
                If Not (da.Item("others") Is System.DBNull.Value) Then NetWt = IIf(da.Item("others") = 0, "", Format(da.Item("others"), "0.00"))
                NetWt = RSet(Trim(NetWt), 14)
                Rate = RSet("", 10)
                PurWt = RSet("", 14)
                PrintLine(1, SpName & Space(1) & NetWt & Rate & PurWt)
                AreaVal = ""
                If Not (da.Item("othRemarks") Is System.DBNull.Value) Then AreaVal = da.Item("othRemarks")
                If Trim(AreaVal) <> "" Then PrintLine(1, Mid(Trim(AreaVal), 1, 60))
            End If
            ' TotMc totals making charges and TotPwt totals the Others amounts. Both are used only
            ' in the adjustment summary.
            TotMc = Val(TotMc) + Val(MCVal)
            TotPwt = Val(TotPwt) + Val(Othr)
            AreaVal = ""
            If Not (da.Item("Remarks") Is System.DBNull.Value) Then AreaVal = da.Item("Remarks")
            If Trim(AreaVal) <> "" Then PrintLine(1, Mid(Trim(AreaVal), 1, 60))
            ' R is incremented for each row. It holds the number of item rows printed, and after
            ' the first row the header stays suppressed.
            R = R + 1
        Loop

        PrintLine(1, "-------------------------------------------------")
        ' The totals line shows TotWt right-aligned in 11 columns and then "(P) " with TotAmt
        ' right-aligned in 22 columns.
        SpName = LSet("Total", 15)
        NetWt = RSet(Format(Val(TotWt), "0.000"), 11)
        PurWt = RSet("(P) " & Format(Val(TotAmt), "0.000"), 22)
        PrintLine(1, SpName & Space(1) & NetWt & PurWt)

        Dim CustWt As Double
        Dim da1 As SqlDataReader, com1 As SqlCommand
        ' This reads the voucher's adjustment row (adjflag='A'), which the item query left out.
        ' Only its first row is used, and without one the whole summary block is skipped.
        SqlStr = "select * from DeliveryChallan D where isnull(De,'')<>'Y' and  isnull(adjflag,'')='A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssueNo) & " and RecIss=@RecIss and yearcontrol=@YearCon and isnull(de,'')<>'Y' and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' "
        com = New SqlCommand(SqlStr, TranCon)
        com.Parameters.AddWithValue("@RecIss", Trim(RecIssue))
        com.Parameters.AddWithValue("@YearCon", Trim(YearCon))
        If com.Connection.State Then com.Connection.Close()
        com.Connection.Open()
        com.ExecuteNonQuery()
        da = com.ExecuteReader()
        If da.Read Then
            Dim RrecVal As Double
            RrecVal = 0
            If Not (da.Item("pureweight") Is System.DBNull.Value) Then RrecVal = Format(da.Item("pureweight"), "0.000")
            ' The adjustment's pure weight is positive for a receipt and negated for anything
            ' else.
            RrecVal = IIf(da.Item("RecIss") & "" = "R", Val(RrecVal), Val(RrecVal) * -1)
            If Not (da.Item("rate") Is System.DBNull.Value) Then AdjRate = Format(da.Item("rate"), "0.00")
            AdjRate = RSet(Format(Val(AdjRate), "0.00"), 15)
            ' ClAD is the adjusted pure weight times the rate, rounded to one decimal. For
            ' example, an issue of 10.000 at 5000.00 gives -50000.0.
            ClAD = Format(Val(RrecVal) * Val(AdjRate), "0.0")
            ' This is the customer's standing before this voucher: undeleted rows up to its date
            ' with a lower refno. Amount counts blank and "WC" conversions as receipt-positive and
            ' "WR" as issue-positive; any other conversion adds nothing. Weight counts "WC", "WR"
            ' and "CW" as receipt-positive and nothing for a blank conversion.
            SqlStr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) END) else 0 End) Weight "
            SqlStr += " from DeliveryChallan where isnull(De,'')<>'Y' and  cuscode=" & Val(da.Item("cuscode")) & " and rdate<='" & CDate(da.Item("rdate")).ToString("dd/MMM/yyyy") & "' and refno<" & Val(da.Item("refno"))
            com1 = New SqlCommand(SqlStr, TranCon)
            If com1.Connection.State Then com1.Connection.Close()
            com1.Connection.Open()
            com1.ExecuteNonQuery()
            da1 = com1.ExecuteReader()
            If da1.Read Then
                ' The summary runs from the prior weight, to the adjusted pure weight, to the
                ' rate, to the value. A null weight leaves SpName with its previous content.
                If Not (da1.Item("weight") Is System.DBNull.Value) Then SpName = IIf(da1.Item("weight") = 0, "", Format(da1.Item("weight"), "0.000"))
                SpName = RSet(Trim(SpName), 15)
                PrintLine(1, Space(25) & SpName)
                PrintLine(1, Space(25) & "---------------")
                SpName = RSet(Format(Val(RrecVal), "0.000"), 15)
                PrintLine(1, Space(25) & SpName)
                PrintLine(1, Space(18) & "Rate * " & AdjRate)
                PrintLine(1, Space(25) & "---------------")

                SpName = RSet(Format(Val(ClAD), "0.00"), 15)
                PrintLine(1, Space(25) & SpName)
                ' Making and Others lines print only when their totals are positive.
                If Val(TotMc) > 0 Then
                    SpName = RSet(Format(Val(TotMc), "0.00"), 15)
                    PrintLine(1, Space(18) & "Making " & SpName)
                End If
                If Val(TotPwt) > 0 Then
                    SpName = RSet(Format(Val(TotPwt), "0.00"), 15)
                    PrintLine(1, Space(18) & "Others " & SpName)
                End If
                ' The closing total is Others plus making plus the adjusted value. For example,
                ' 300 + 1200 + 50000 prints 51500.00. When the three add to zero, the line and its
                ' rule are not printed.
                If Val(TotPwt) + Val(TotMc) + Val(ClAD) <> 0 Then
                    PrintLine(1, Space(25) & "---------------")
                    SpName = RSet(Format(Val(Val(TotPwt) + Val(TotMc) + Val(ClAD)), "0.00"), 15)
                    PrintLine(1, Space(19) & "Total " & SpName)
                End If
            End If
        End If

        PrintLine(1, "-------------------------------------------------")

        Dim CnvRate As Double, CnvVal As Double, CurWt As Double, CurAmt As Double
        Dim Recipt As String, PurityVal As Double
        Dim dstr As String, da2 As SqlDataReader, com2 As SqlCommand
        CurAmt = 0
        PurityVal = 0
        ' The customer's purity percentage, treated as 100 when null, is turned into a fraction.
        ' In every balance query below, issued pure weights are divided by it, so with 91.6, an
        ' issue of 9.160 counts as -10.000.
        dstr = "select isnull(Purity,100) Purity from AcHeadMaster where cuscode=" & Val(CusCode)
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        ' With no AcHeadMaster row, PurityVal stays 1 and issued weights are used as they are.
        PurityVal = 1
        If da2.Read Then
            If Not (da2.Item("purity") Is System.DBNull.Value) Then PurityVal = da2.Item("purity") / 100
        End If
        CustWt = 0
        SpName = ""
        NetWt = ""
        CnvRate = 0 : CnvVal = 0 : CurWt = 0 : CurAmt = 0 : Recipt = ""
        ' The gold opening balance is the OpeningBal total for project 4, with receipts positive
        ' and issues negative. The DeliveryChallan history is added to it below.
        dstr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and projectcode=4 and isnull(de,'')<>'Y' and metal='G' "
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        If da2.Read Then
            If Not (da2.Item("Weight") Is System.DBNull.Value) Then SpName = Format(da2.Item("Weight"), "0.000")
            If Not (da2.Item("Amount") Is System.DBNull.Value) Then NetWt = Format(da2.Item("Amount"), "0.00")
        End If
        da2.Close()

        ' For gold, the history is every undeleted gold row dated before the voucher's day,
        ' whatever its refno. The day's own rows come in through the two queries that follow.
        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate<'" & RiIsDate.ToString("dd/MMM/yyyy") & "' and metal='G' "
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        If da2.Read Then
            If Not (da2.Item("weight") Is System.DBNull.Value) Then SpName = Format(Val(SpName) + Val(IIf(da2.Item("weight") = 0, "", Format(da2.Item("weight"), "0.000"))), "0.000")
            SpName = RSet(Trim(SpName), 15)
            ' The challan totals are added to the OpeningBal totals. A zero amount is blanked, so
            ' CnvVal becomes 0.
            If Not (da2.Item("amount") Is System.DBNull.Value) Then NetWt = Format(Val(NetWt) + Val(IIf(da2.Item("amount") = 0, "", Format(da2.Item("amount"), "0.00"))), "0.00")
            NetWt = RSet(IIf(Val(NetWt) = 0, "", Trim(NetWt)), 15)
            CnvRate = Val(SpName)
            CnvVal = Val(NetWt)
            Recipt = LSet("Opening", 10)
        End If
        SpName = ""
        NetWt = ""
        '-------------------------------------------------------------------------------
        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and RecIss='R' and metal='G' "
        ' These are all of the customer's gold receipts on this date, across every voucher of the
        ' day and not only this one.
        com = New SqlCommand(dstr, TranCon)
        If com.Connection.State Then com.Connection.Close()
        com.Connection.Open()
        com.ExecuteNonQuery()
        da = com.ExecuteReader()
        If da.Read Then
            If Not (da.Item("weight") Is System.DBNull.Value) Then SpName = IIf(da.Item("weight") = 0, "", Format(da.Item("weight"), "0.000"))
            SpName = RSet(Trim(SpName), 15)
            If Not (da.Item("amount") Is System.DBNull.Value) Then NetWt = IIf(da.Item("amount") = 0, "", Format(da.Item("amount"), "0.00"))
            NetWt = RSet(Trim(NetWt), 15)
            CurWt = Val(SpName)
            CurAmt = Val(NetWt)
            Recipt = LSet("Current", 10)
        End If
        PrintLine(1, "")
        ' The gold block always prints, even when every figure is zero. The silver, platinum,
        ' diamond, stone and other blocks print only when they have a non-zero value.
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Gold               Weight         Amount" & Chr(27) & Chr(33) & Chr(1))
        PrintLine(1, "-------------------------------------------------")
        ' Gold figures are printed with their sign flipped. For example, a stored opening of 5.000
        ' prints as -5.000, while the other metals print their totals unchanged.
        SpName = RSet(Format(Val(CnvRate) * -1, "0.000"), 15)
        NetWt = RSet(Format(Val(CnvVal) * -1, "0.00"), 15)
        Recipt = LSet("Opening", 10)
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
        SpName = RSet(Format(Val(CurWt) * -1, "0.000"), 15)
        NetWt = RSet(Format(Val(CurAmt) * -1, "0.00"), 15)
        Recipt = LSet("Receipt", 10)
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))

        ' The day's receipts are added into the running opening before the issues are read, so the
        ' closing line below needs only one more addition.
        CnvRate += CurWt
        CnvVal += CurAmt

        CurWt = 0
        CurAmt = 0
        SpName = ""
        NetWt = ""
        '-------------------------------------------------------------------------------
        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and RecIss='I' and metal='G' "
        ' These are the customer's gold issues for the whole day. The purity division makes their
        ' weight negative in the sum.
        com = New SqlCommand(dstr, TranCon)
        If com.Connection.State Then com.Connection.Close()
        com.Connection.Open()
        com.ExecuteNonQuery()
        da = com.ExecuteReader()
        If da.Read Then
            If Not (da.Item("weight") Is System.DBNull.Value) Then SpName = IIf(da.Item("weight") = 0, "", Format(da.Item("weight"), "0.000"))
            SpName = RSet(Trim(SpName), 15)
            If Not (da.Item("amount") Is System.DBNull.Value) Then NetWt = IIf(da.Item("amount") = 0, "", Format(da.Item("amount"), "0.00"))
            NetWt = RSet(Trim(NetWt), 15)
            CurWt = Val(SpName)
            CurAmt = Val(NetWt)
            Recipt = LSet("Current", 10)
        End If
        SpName = RSet(Format(Val(CurWt) * -1, "0.000"), 15)
        NetWt = RSet(Format(Val(CurAmt) * -1, "0.00"), 15)
        Recipt = LSet("ISSUE", 10)
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
        ' The closing is the negation of opening plus receipts plus issues. For example, 5.000 +
        ' 10.000 - 12.000 = 3.000 prints as -3.000.
        SpName = RSet(Format((Val(CnvRate) + Val(CurWt)) * -1, "0.000"), 15)
        NetWt = RSet(Format((Val(CnvVal) + Val(CurAmt)) * -1, "0.00"), 15)
        Recipt = LSet("Closing", 10)
        PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
        PrintLine(1, "-------------------------------------------------")
        ' CustWt gathers only the amount side of each metal's closing, unnegated. Here that is the
        ' gold opening amount plus the day's receipt and issue amounts.
        CustWt += Val(CnvVal) + Val(CurAmt)
        '--------end Gold
        SpName = ""
        NetWt = ""
        CnvRate = 0 : CnvVal = 0 : CurWt = 0 : CurAmt = 0 : Recipt = ""
        ' Silver, platinum, diamond, stone and others repeat the gold steps with a different metal
        ' filter, and each starts again from zeroed working values.
        dstr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='S' "
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        If da2.Read Then
            If Not (da2.Item("Weight") Is System.DBNull.Value) Then SpName = Format(da2.Item("Weight"), "0.000")
            If Not (da2.Item("Amount") Is System.DBNull.Value) Then NetWt = Format(da2.Item("Amount"), "0.00")
        End If
        da2.Close()
        '--------

        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate<='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(RefNo) & "  and metal='S' "
        ' Unlike gold, the silver history runs up to and including the voucher date but stops at
        ' lower refno values, so earlier vouchers of the same day count as opening.
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        If da2.Read Then
            If Not (da2.Item("weight") Is System.DBNull.Value) Then SpName = Format(Val(SpName) + Val(IIf(da2.Item("weight") = 0, "", Format(da2.Item("weight"), "0.000"))), "0.000")
            SpName = RSet(Trim(SpName), 15)
            If Not (da2.Item("amount") Is System.DBNull.Value) Then NetWt = Format(Val(NetWt) + Val(IIf(da2.Item("amount") = 0, "", Format(da2.Item("amount"), "0.00"))), "0.00")
            NetWt = RSet(IIf(Val(NetWt) = 0, "", Trim(NetWt)), 15)
            CnvRate = Val(SpName)
            CnvVal = Val(NetWt)
            Recipt = LSet("Opening", 10)
        End If
        ' For silver, the current figure covers this voucher alone, matched on refno, year, RecIss
        ' and RecIssNo, and not the whole day.
        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(RefNo) & " and yearcontrol=@YearCon and RecIss=@RecIss and RecIssNo=" & Val(RecIssueNo) & "  and metal='S' "
        com = New SqlCommand(dstr, TranCon)
        com.Parameters.AddWithValue("@RecIss", Trim(RecIssue))
        com.Parameters.AddWithValue("@YearCon", Trim(YearCon))
        If com.Connection.State Then com.Connection.Close()
        com.Connection.Open()
        com.ExecuteNonQuery()
        da = com.ExecuteReader()
        If da.Read Then
            If Not (da.Item("weight") Is System.DBNull.Value) Then SpName = IIf(da.Item("weight") = 0, "", Format(da.Item("weight"), "0.000"))
            SpName = RSet(Trim(SpName), 15)
            If Not (da.Item("amount") Is System.DBNull.Value) Then NetWt = IIf(da.Item("amount") = 0, "", Format(da.Item("amount"), "0.00"))
            NetWt = RSet(Trim(NetWt), 15)
            CurWt = Val(SpName)
            CurAmt = Val(NetWt)
            Recipt = LSet("Current", 10)
        End If
        ' The silver block prints only when the opening or this voucher has a non-zero weight or
        ' amount.
        If (Val(CnvRate) <> 0 Or Val(CnvVal) <> 0) Or Val(CurWt) <> 0 Or Val(CurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Silver             Weight         Amount" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "-------------------------------------------------")
            ' Silver prints its opening and current values even when zero. Only the closing line
            ' blanks a zero total.
            SpName = RSet(Format(Val(CnvRate), "0.000"), 15)
            NetWt = RSet(Format(Val(CnvVal), "0.00"), 15)
            Recipt = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            SpName = RSet(Format(Val(CurWt), "0.000"), 15)
            NetWt = RSet(Format(Val(CurAmt), "0.00"), 15)
            Recipt = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            SpName = RSet(IIf(Val(CnvRate) + Val(CurWt) = 0, "", Format(Val(CnvRate) + Val(CurWt), "0.000")), 15)
            NetWt = RSet(IIf(Val(CnvVal) + Val(CurAmt) = 0, "", Format(Val(CnvVal) + Val(CurAmt), "0.00")), 15)
            Recipt = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "-------------------------------------------------")
        End If
        CustWt += Val(CnvVal) + Val(CurAmt)
        SpName = ""
        NetWt = ""
        CnvRate = 0 : CnvVal = 0 : CurWt = 0 : CurAmt = 0 : Recipt = ""
        ' Platinum, metal P, follows the silver rules. Its opening and current lines also print
        ' blank instead of zero.
        dstr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='P' "
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        If da2.Read Then
            If Not (da2.Item("Weight") Is System.DBNull.Value) Then SpName = Format(da2.Item("Weight"), "0.000")
            If Not (da2.Item("Amount") Is System.DBNull.Value) Then NetWt = Format(da2.Item("Amount"), "0.00")
        End If
        da2.Close()

        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate<='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(RefNo) & "  and metal='P' "
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        If da2.Read Then
            If Not (da2.Item("weight") Is System.DBNull.Value) Then SpName = Format(Val(SpName) + Val(IIf(da2.Item("weight") = 0, "", Format(da2.Item("weight"), "0.000"))), "0.000")
            SpName = RSet(Trim(SpName), 15)
            If Not (da2.Item("amount") Is System.DBNull.Value) Then NetWt = Format(Val(NetWt) + Val(IIf(da2.Item("amount") = 0, "", Format(da2.Item("amount"), "0.00"))), "0.00")
            NetWt = RSet(IIf(Val(NetWt) = 0, "", Trim(NetWt)), 15)
            CnvRate = Val(SpName)
            CnvVal = Val(NetWt)
            Recipt = LSet("Opening", 10)
        End If
        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(RefNo) & " and yearcontrol=@YearCon and RecIss=@RecIss and RecIssNo=" & Val(RecIssueNo) & "  and metal='P' "
        com = New SqlCommand(dstr, TranCon)
        com.Parameters.AddWithValue("@RecIss", Trim(RecIssue))
        com.Parameters.AddWithValue("@YearCon", Trim(YearCon))
        If com.Connection.State Then com.Connection.Close()
        com.Connection.Open()
        com.ExecuteNonQuery()
        da = com.ExecuteReader()
        If da.Read Then
            If Not (da.Item("weight") Is System.DBNull.Value) Then SpName = IIf(da.Item("weight") = 0, "", Format(da.Item("weight"), "0.000"))
            SpName = RSet(Trim(SpName), 15)
            If Not (da.Item("amount") Is System.DBNull.Value) Then NetWt = IIf(da.Item("amount") = 0, "", Format(da.Item("amount"), "0.00"))
            NetWt = RSet(Trim(NetWt), 15)
            CurWt = Val(SpName)
            CurAmt = Val(NetWt)
            Recipt = LSet("Current", 10)
        End If
        If (Val(CnvRate) <> 0 Or Val(CnvVal) <> 0) Or Val(CurWt) <> 0 Or Val(CurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Platinum           Weight         Amount" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "-------------------------------------------------")
            SpName = RSet(IIf(Val(CnvRate) = 0, "", Format(Val(CnvRate), "0.000")), 15)
            NetWt = RSet(IIf(Val(CnvVal) = 0, "", Format(Val(CnvVal), "0.00")), 15)
            Recipt = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            SpName = RSet(IIf(Val(CurWt) = 0, "", Format(Val(CurWt), "0.000")), 15)
            NetWt = RSet(IIf(Val(CurAmt) = 0, "", Format(Val(CurAmt), "0.00")), 15)
            Recipt = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            SpName = RSet(IIf(Val(CnvRate) + Val(CurWt) = 0, "", Format(Val(CnvRate) + Val(CurWt), "0.000")), 15)
            NetWt = RSet(IIf(Val(CnvVal) + Val(CurAmt) = 0, "", Format(Val(CnvVal) + Val(CurAmt), "0.00")), 15)
            Recipt = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "-------------------------------------------------")
        End If
        CustWt += Val(CnvVal) + Val(CurAmt)
        SpName = ""
        NetWt = ""
        CnvRate = 0 : CnvVal = 0 : CurWt = 0 : CurAmt = 0 : Recipt = ""
        ' Diamond is metal D, and its rows used the piece-based item layout above.
        dstr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='D' "
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        If da2.Read Then
            If Not (da2.Item("Weight") Is System.DBNull.Value) Then SpName = Format(da2.Item("Weight"), "0.000")
            If Not (da2.Item("Amount") Is System.DBNull.Value) Then NetWt = Format(da2.Item("Amount"), "0.00")
        End If
        da2.Close()

        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate<='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(RefNo) & "  and metal='D' "
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        If da2.Read Then
            If Not (da2.Item("weight") Is System.DBNull.Value) Then SpName = Format(Val(SpName) + Val(IIf(da2.Item("weight") = 0, "", Format(da2.Item("weight"), "0.000"))), "0.000")
            SpName = RSet(Trim(SpName), 15)
            If Not (da2.Item("amount") Is System.DBNull.Value) Then NetWt = Format(Val(NetWt) + Val(IIf(da2.Item("amount") = 0, "", Format(da2.Item("amount"), "0.00"))), "0.00")
            NetWt = RSet(IIf(Val(NetWt) = 0, "", Trim(NetWt)), 15)
            CnvRate = Val(SpName)
            CnvVal = Val(NetWt)
            Recipt = LSet("Opening", 10)
        End If
        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(RefNo) & " and yearcontrol=@YearCon and RecIss=@RecIss and RecIssNo=" & Val(RecIssueNo) & "  and metal='D' "
        com = New SqlCommand(dstr, TranCon)
        com.Parameters.AddWithValue("@RecIss", Trim(RecIssue))
        com.Parameters.AddWithValue("@YearCon", Trim(YearCon))
        If com.Connection.State Then com.Connection.Close()
        com.Connection.Open()
        com.ExecuteNonQuery()
        da = com.ExecuteReader()
        If da.Read Then
            If Not (da.Item("weight") Is System.DBNull.Value) Then SpName = IIf(da.Item("weight") = 0, "", Format(da.Item("weight"), "0.000"))
            SpName = RSet(Trim(SpName), 15)
            If Not (da.Item("amount") Is System.DBNull.Value) Then NetWt = IIf(da.Item("amount") = 0, "", Format(da.Item("amount"), "0.00"))
            NetWt = RSet(Trim(NetWt), 15)
            CurWt = Val(SpName)
            CurAmt = Val(NetWt)
            Recipt = LSet("Current", 10)
        End If
        If (Val(CnvRate) <> 0 Or Val(CnvVal) <> 0) Or Val(CurWt) <> 0 Or Val(CurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Diamond            Weight         Amount" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "-------------------------------------------------")
            SpName = RSet(IIf(Val(CnvRate) = 0, "", Format(Val(CnvRate), "0.000")), 15)
            NetWt = RSet(IIf(Val(CnvVal) = 0, "", Format(Val(CnvVal), "0.00")), 15)
            Recipt = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            SpName = RSet(IIf(Val(CurWt) = 0, "", Format(Val(CurWt), "0.000")), 15)
            NetWt = RSet(IIf(Val(CurAmt) = 0, "", Format(Val(CurAmt), "0.00")), 15)
            Recipt = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            SpName = RSet(IIf(Val(CnvRate) + Val(CurWt) = 0, "", Format(Val(CnvRate) + Val(CurWt), "0.000")), 15)
            NetWt = RSet(IIf(Val(CnvVal) + Val(CurAmt) = 0, "", Format(Val(CnvVal) + Val(CurAmt), "0.00")), 15)
            Recipt = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "-------------------------------------------------")
        End If
        CustWt += Val(CnvVal) + Val(CurAmt)
        SpName = ""
        NetWt = ""
        CnvRate = 0 : CnvVal = 0 : CurWt = 0 : CurAmt = 0 : Recipt = ""

        ' Stone is metal T, the other metal with the piece-based item layout.
        dstr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='T' "
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        If da2.Read Then
            If Not (da2.Item("Weight") Is System.DBNull.Value) Then SpName = Format(da2.Item("Weight"), "0.000")
            If Not (da2.Item("Amount") Is System.DBNull.Value) Then NetWt = Format(da2.Item("Amount"), "0.00")
        End If
        da2.Close()

        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate<='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(RefNo) & "  and metal='T' "
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        If da2.Read Then
            If Not (da2.Item("weight") Is System.DBNull.Value) Then SpName = Format(Val(SpName) + Val(IIf(da2.Item("weight") = 0, "", Format(da2.Item("weight"), "0.000"))), "0.000")
            SpName = RSet(Trim(SpName), 15)
            If Not (da2.Item("amount") Is System.DBNull.Value) Then NetWt = Format(Val(NetWt) + Val(IIf(da2.Item("amount") = 0, "", Format(da2.Item("amount"), "0.00"))), "0.00")
            NetWt = RSet(IIf(Val(NetWt) = 0, "", Trim(NetWt)), 15)
            CnvRate = Val(SpName)
            CnvVal = Val(NetWt)
            Recipt = LSet("Opening", 10)
        End If
        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(RefNo) & " and yearcontrol=@YearCon and RecIss=@RecIss and RecIssNo=" & Val(RecIssueNo) & "  and metal='T' "
        com = New SqlCommand(dstr, TranCon)
        com.Parameters.AddWithValue("@RecIss", Trim(RecIssue))
        com.Parameters.AddWithValue("@YearCon", Trim(YearCon))
        If com.Connection.State Then com.Connection.Close()
        com.Connection.Open()
        com.ExecuteNonQuery()
        da = com.ExecuteReader()
        If da.Read Then
            If Not (da.Item("weight") Is System.DBNull.Value) Then SpName = IIf(da.Item("weight") = 0, "", Format(da.Item("weight"), "0.000"))
            SpName = RSet(Trim(SpName), 15)
            If Not (da.Item("amount") Is System.DBNull.Value) Then NetWt = IIf(da.Item("amount") = 0, "", Format(da.Item("amount"), "0.00"))
            NetWt = RSet(Trim(NetWt), 15)
            CurWt = Val(SpName)
            CurAmt = Val(NetWt)
            Recipt = LSet("Current", 10)
        End If
        If (Val(CnvRate) <> 0 Or Val(CnvVal) <> 0) Or Val(CurWt) <> 0 Or Val(CurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Stone              Weight         Amount" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "-------------------------------------------------")
            SpName = RSet(IIf(Val(CnvRate) = 0, "", Format(Val(CnvRate), "0.000")), 15)
            NetWt = RSet(IIf(Val(CnvVal) = 0, "", Format(Val(CnvVal), "0.00")), 15)
            Recipt = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            SpName = RSet(IIf(Val(CurWt) = 0, "", Format(Val(CurWt), "0.000")), 15)
            NetWt = RSet(IIf(Val(CurAmt) = 0, "", Format(Val(CurAmt), "0.00")), 15)
            Recipt = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            SpName = RSet(IIf(Val(CnvRate) + Val(CurWt) = 0, "", Format(Val(CnvRate) + Val(CurWt), "0.000")), 15)
            NetWt = RSet(IIf(Val(CnvVal) + Val(CurAmt) = 0, "", Format(Val(CnvVal) + Val(CurAmt), "0.00")), 15)
            Recipt = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "-------------------------------------------------")
        End If
        CustWt += Val(CnvVal) + Val(CurAmt)
        SpName = ""
        NetWt = ""
        CnvRate = 0 : CnvVal = 0 : CurWt = 0 : CurAmt = 0 : Recipt = ""
        '------------------------------------others
        dstr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and isnull(metal,'') not in('G','S','P','D','T') "
        ' Others takes every metal outside G, S, P, D and T. A null metal counts here because it
        ' is compared as blank.
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        If da2.Read Then
            If Not (da2.Item("Weight") Is System.DBNull.Value) Then SpName = Format(da2.Item("Weight"), "0.000")
            If Not (da2.Item("Amount") Is System.DBNull.Value) Then NetWt = Format(da2.Item("Amount"), "0.00")
        End If
        da2.Close()

        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate<='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(RefNo) & "   and isnull(metal,'') not in('G','S','P','D','T') "
        com2 = New SqlCommand(dstr, TranCon)
        If com2.Connection.State Then com2.Connection.Close()
        com2.Connection.Open()
        com2.ExecuteNonQuery()
        da2 = com2.ExecuteReader()
        If da2.Read Then
            If Not (da2.Item("weight") Is System.DBNull.Value) Then SpName = Format(Val(SpName) + Val(IIf(da2.Item("weight") = 0, "", Format(da2.Item("weight"), "0.000"))), "0.000")
            SpName = RSet(Trim(SpName), 15)
            If Not (da2.Item("amount") Is System.DBNull.Value) Then NetWt = Format(Val(NetWt) + Val(IIf(da2.Item("amount") = 0, "", Format(da2.Item("amount"), "0.00"))), "0.00")
            NetWt = RSet(IIf(Val(NetWt) = 0, "", Trim(NetWt)), 15)
            CnvRate = Val(SpName)
            CnvVal = Val(NetWt)
            Recipt = LSet("Opening", 10)
        End If
        dstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurityVal) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurityVal) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & RiIsDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(RefNo) & " and yearcontrol=@YearCon and RecIss=@RecIss and RecIssNo=" & Val(RecIssueNo) & "   and isnull(metal,'') not in('G','S','P','D','T') "
        com = New SqlCommand(dstr, TranCon)
        com.Parameters.AddWithValue("@RecIss", Trim(RecIssue))
        com.Parameters.AddWithValue("@YearCon", Trim(YearCon))
        If com.Connection.State Then com.Connection.Close()
        com.Connection.Open()
        com.ExecuteNonQuery()
        da = com.ExecuteReader()
        If da.Read Then
            If Not (da.Item("weight") Is System.DBNull.Value) Then SpName = IIf(da.Item("weight") = 0, "", Format(da.Item("weight"), "0.000"))
            SpName = RSet(Trim(SpName), 15)
            If Not (da.Item("amount") Is System.DBNull.Value) Then NetWt = IIf(da.Item("amount") = 0, "", Format(da.Item("amount"), "0.00"))
            NetWt = RSet(Trim(NetWt), 15)
            CurWt = Val(SpName)
            CurAmt = Val(NetWt)
            Recipt = LSet("Current", 10)
        End If
        If (Val(CnvRate) <> 0 Or Val(CnvVal) <> 0) Or Val(CurWt) <> 0 Or Val(CurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Others             Weight         Amount" & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "-------------------------------------------------")
            SpName = RSet(IIf(Val(CnvRate) = 0, "", Format(Val(CnvRate), "0.000")), 15)
            NetWt = RSet(IIf(Val(CnvVal) = 0, "", Format(Val(CnvVal), "0.00")), 15)
            Recipt = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            SpName = RSet(IIf(Val(CurWt) = 0, "", Format(Val(CurWt), "0.000")), 15)
            NetWt = RSet(IIf(Val(CurAmt) = 0, "", Format(Val(CurAmt), "0.00")), 15)
            Recipt = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")

            SpName = RSet(IIf(Val(CnvRate) + Val(CurWt) = 0, "", Format(Val(CnvRate) + Val(CurWt), "0.000")), 15)
            NetWt = RSet(IIf(Val(CnvVal) + Val(CurAmt) = 0, "", Format(Val(CnvVal) + Val(CurAmt), "0.00")), 15)
            Recipt = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & NetWt & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "-------------------------------------------------")
        End If
        CustWt += Val(CnvVal) + Val(CurAmt)
        ' The grand total is the sum of every metal's closing amount, including gold's unnegated
        ' value. It is printed in 25 columns only when non-zero.
        If Val(CustWt) <> 0 Then
            PrintLine(1, "")
            SpName = RSet(IIf(Val(CustWt) = 0, "", Format(Val(CustWt), "0.00")), 25)
            Recipt = LSet("Total Amount   ", 15)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & Recipt & SpName & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "-------------------------------------------------")
        End If

        ' Five blank lines feed the paper past the last printed line, and a final escape sequence
        ' is sent after them.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, Chr(27) & Chr(105))

        Finally
            ' The output file is closed even when a query or format step fails. The error still
            ' propagates, though, so the batch below is not run for a partial slip.
            FileClose(1)
        End Try
        ' The batch file is written only when it does not exist yet. It copies ISSPrint.txt to the
        ' Prn device and exits, and an existing batch is used as it stands.
        If Dir(SKCurDir & "\SKPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\ISSPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' The batch runs minimized and without waiting, so the method returns while printing may
        ' still be in progress.
        Call Shell("""" & SKCurDir & "\SKPrint.Bat""", AppWinStyle.MinimizedFocus, False)
    End Sub
#End Region
End Class
