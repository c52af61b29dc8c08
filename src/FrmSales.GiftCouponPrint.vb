' Prints gift coupons for a sales bill that qualifies by amount. GiftCouponPrint reads the bill's
' keys from a text file, stores them in form-level fields, and totals the bill's issue rows in the
' Sales table. Bills that reach 5000 after the extra 1 added to the total get a coupon text file:
' a header chosen by compcode, the customer's name and address, the bill number, date and amount,
' then printer control lines. A batch file types that text to Prn, and it is run once per whole
' 5000 of the amount, with a busy loop between runs.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrEstNosPrint is not read in the body; the bill comes from SupSalPrint.txt, and the method
    ''' exits early when the total is too small.
    ''' </summary>
    Private Sub GiftCouponPrint(ByVal StrEstNosPrint As String)
        Dim BillDate As Date
        Dim p, r, TCusCode As Double
        Dim LineCount, pp, i, k As Integer
        Dim rssr, rs As SqlClient.SqlDataReader
        Dim BillType As String
        Dim Part() As String
        Dim Str10 As String = ""
        ReDim Part(10)
        ' Only the first five lines count, in this order: reference number, bill number, bill
        ' type, year control, date. Each value is the text after the first colon; with no colon,
        ' InStr gives 0 and Mid takes the whole line. If the file is shorter, r and p stay 0.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        LineCount = 0
        Dim Y As String = ""
        Do While Not EOF(1)
            LineCount += 1
            ap = LineInput(1)
            If LineCount = 1 Then
                ' CDbl throws when the text after the colon is not numeric, so the file must hold
                ' plain numbers on its first two lines.
                r = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
                PrnRefNo = r
            ElseIf LineCount = 2 Then
                p = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
                PrnBillNo = p
            ElseIf LineCount = 3 Then
                BillType = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillType = BillType
            ElseIf LineCount = 4 Then
                Y = Mid(ap, InStr(1, ap, ":") + 1)
                PrnYearControl = Y
            ElseIf LineCount = 5 Then
                Dim StrBillDate1 As Date
                StrBillDate1 = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' Formatting to dd/MMM/yyyy and parsing back drops any time of day, so BillDate
                ' matches the rdate text built later in the query.
                BillDate = CDate(StrBillDate1.ToString("dd/MMM/yyyy"))
                PrnBillDate = StrBillDate1.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)

        ' An aggregate with no GROUP BY always gives one row; with no matching rows Sum is NULL,
        ' which Val turns into 0. Only issue rows (RecIss='I') not flagged de='Y' are summed, and
        ' year control has its quotes doubled.
        Str10 = "select max(TCusCode) TCusCode,Sum(isnull(Total,0)) Amount from Sales C where refno=" & Val(r) & " and RecIssNo=" & Val(p) & " and yearcontrol='" & Replace(Trim(Y), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and RecIss='I' "
        ' Rows whose SubCode maps to product codes 14, 21 or 49 in the main database's SubProduct
        ' table are left out of the coupon amount.
        Str10 = Str10 & " and isnull(SubCode,0) not in(Select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Procode,0) in(14,21,49))"
        rssr = SKDATA(Str10, TranCon)
        Dim GstAmo As Double
        GstAmo = 0
        TCusCode = 0
        ' With no row or NULL columns, both values stay 0, so TCusCode 0 later looks up customer
        ' 0.
        If rssr.Read Then
            GstAmo = Val(rssr.Item("Amount") & "")
            TCusCode = Val(rssr.Item("TCusCode") & "")
        End If
        ' The 1 is added before both the threshold test and the coupon count. For example, a total
        ' of 4999 becomes 5000 and goes on to print, and 9999 becomes 10000 and prints two
        ' coupons.
        GstAmo = GstAmo + 1
        If Val(GstAmo) < 5000 Then : Exit Sub
        End If
        ' SKCou.txt is overwritten on every qualifying call; the batch file below prints this
        ' file.
        FileOpen(1, SKCurDir & "\SKCou.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        ' compcode picks one fixed header block; codes not listed here get no shop header at all.
        ' Each block starts its name with a printer control sequence and centres the other lines.
        If UCase(Trim(compcode)) = "SRRP0" Then
            Str10 = "GOLDEN LEAF ORNAMENTS"
            PrintLine(1, Chr(27) & "! " & Trim(Str10) & Chr(27) & "!" & Chr(2))
            Str10 = "10-2/100,Sample City Main Road,"
            ' The centring pads a 46-column line by half the spare width; a 22-character line, for
            ' example, gets (46 - 22) / 2 = 12 spaces.
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "Riverside,"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "SAMPLE CITY - 600 001."
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "PHONE : 0000 - 000 0001"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "CELL  : 90000 00001, 90000 00002"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "GSTIN : 00AAAAA0000A1Z1"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Then
            Str10 = "BRIGHT STAR ORNAMENTS"
            PrintLine(1, Chr(27) & "! " & Trim(Str10) & Chr(27) & "!" & Chr(2))
            Str10 = "10/20-30-4, Sample Building, East Street,"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "Hilltown, SAMPLE CITY - 600 002."
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "CELL : 90000 00003"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "GSTIN : 00AAAAA0000A1Z2"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(compcode)) = "SRRB8" Then
            Str10 = "SILVER MOON ORNAMENTS"
            PrintLine(1, Chr(27) & "! " & Trim(Str10) & Chr(27) & "!" & Chr(2))
            Str10 = "Lakeview, Temple Main Road,"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "SAMPLE CITY - 600 003."
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "CELL : 90000 00004"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "GSTIN : 00AAAAA0000A1Z3"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(compcode)) = "SRRB2" Then
            Str10 = "RIVER PEARL ORNAMENTS"
            PrintLine(1, Chr(27) & "! " & Trim(Str10) & Chr(27) & "!" & Chr(2))
            Str10 = "100/1, Lakeview Road, Parkside,"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "Sample Town - 600 004."
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "CELL : 90000 00005"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "GSTIN : 00AAAAA0000A1Z4"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "IIIII" Then
            Str10 = "ROYAL CROWN ORNAMENTS"
            PrintLine(1, Chr(27) & "! " & Trim(Str10) & Chr(27) & "!" & Chr(2))
            Str10 = "50/2/1, Sample Complex,"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "Temple Street,"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "Near Bus Stand,"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "Harbour Town - 600 005."
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "Ph : 0000 0000006"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "GSTIN : 00AAAAA0000A1Z5"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then
            Str10 = "LOTUS ORNAMENTS"
            PrintLine(1, Chr(27) & "! " & Trim(Str10) & Chr(27) & "!" & Chr(2))
            Str10 = "200, 2nd Cross Street,"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "Sample City - 600 006."
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "Ph : 0000-0000007, 90000 00007"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "GSTIN : 00AAAAA0000A1Z6"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "JJJJJ" Then
            Str10 = "SUNRISE ORNAMENTS"
            PrintLine(1, Chr(27) & "! " & Trim(Str10) & Chr(27) & "!" & Chr(2))
            Str10 = "300, MAIN ROAD,"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "EASTGATE, SAMPLE CITY - 600 007."
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "Ph : 90000 00008"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            Str10 = "GSTIN : 00AAAAA0000A1Z7"
            PrintLine(1, Space(Format((46 - Len(Trim(Str10))) / 2, "0")) & Trim(Str10))
            PrintLine(1, "----------------------------------------------")
        End If
        ' The customer is read from MainCon using the TCusCode found in TranCon's Sales rows; if
        ' no row is found, the whole address block and its separator line are skipped.
        rs = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(TCusCode), MainCon)
        If rs.Read Then
            ' Each customer line is padded or cut to 38 characters by LSet; a blank salutation
            ' prints as "Mr/Ms".
            Str10 = LSet(IIf(Trim(rs.Item("Salutation") & "") = "", "Mr/Ms", Trim(rs.Item("Salutation") & "")) & " : " & rs.Item("Cusname") & "", 38)
            PrintLine(1, Chr(27) & Chr(18) & Str10)
            Str10 = LSet(IIf(Trim(rs.Item("DoorNo") & "") = "", "", rs.Item("DoorNo") & "" & ", ") & IIf(Trim(rs.Item("add1") & "") = "", "", rs.Item("add1") & ""), 38)
            If Not Trim(Str10) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & Str10)
            End If
            Str10 = LSet(IIf(Trim(rs.Item("add2") & "") = "", "", rs.Item("add2") & ""), 38)
            If Not Trim(Str10) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & Str10)
            End If
            Str10 = LSet(IIf(Trim(rs.Item("add3") & "") = "", "", rs.Item("add3") & ""), 38)
            If Not Trim(Str10) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & Str10)
            End If
            Str10 = LSet(IIf(Trim(rs.Item("area") & "") = "", "", rs.Item("area") & ""), 38)
            If Not Trim(Str10) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & Str10)
            End If
            ' This line always holds the "-" separator, so it prints even when city and pincode
            ' are empty; the address lines above are skipped when blank.
            Str10 = LSet(rs.Item("city") & "" & "-" & rs.Item("Pincode") & "", 38)
            If Not Trim(Str10) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & Str10)
            End If
            Str10 = LSet(rs.Item("Cell") & "", 38)
            If Not Trim(Str10) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & Str10)
            End If
            PrintLine(1, "----------------------------------------------")
        End If
        Str10 = "GIFT COUPON "
        ' The title is centred on 17 minus half its length rather than on the 46-column width used
        ' for the header lines.
        PrintLine(1, Space(Format(17 - (Len(Trim(Str10)) / 2), "0")) & Chr(27) & "! " & Trim(Str10) & Chr(27) & "!" & Chr(2))
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "NO   : " & Val(p))
        PrintLine(1, "DATE : " & BillDate.ToString("dd/MMM/yyyy"))
        Dim C As Integer
        ' The coupon count is the amount divided by 5000, truncated: 12500 gives 2, 14999 gives 2,
        ' 15000 gives 3. It sets how many times the batch runs.
        C = Int(Val(Val(GstAmo) / 5000))
        PrintLine(1, "Bill Amount    : " & Format(Val(GstAmo), "0"))
        PrintLine(1, "Coupon Per Amt : Rs.5000")
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")
        PrintLine(1, "")

        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))

        ' The codes in the first list get no extra feed lines here (three in total), those in the
        ' second list get one more, and all other codes get six more.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRE0" Then
        ElseIf UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Then
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        Else
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        End If
        ' A final control sequence ends the coupon before the file is closed for printing.
        PrintLine(1, Chr(27) & Chr(105))
        FileClose(1)
        ' The batch file is written only when missing, so an existing SKCou.Bat is reused as it
        ' stands.
        If Dir(SKCurDir & "\SKCou.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKCou.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SKCou.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' When C is 0 the loop body never runs and nothing is sent to the printer, though
        ' SKCou.txt has been written.
        For pp = 1 To C
            If pp > 1 Then
                ' This busy loop spaces out the copies, since Shell starts the batch without
                ' waiting; no delay comes before the first copy.
                For k = 1 To 10000
                    For I = 1 To 150000
                    Next
                Next
            End If
            ' Each run types the same SKCou.txt to Prn, so every copy is an identical coupon.
            Call Shell("""" & SKCurDir & "\SKCou.Bat""", AppWinStyle.MinimizedFocus, False)
        Next
    End Sub
End Class
