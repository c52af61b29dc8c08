' Prints gift coupons for a sales bill on a text printer when the bill's qualifying total reaches
' 5000. GiftCouponPrint reads the bill reference, bill number, bill type, year and date from the
' first five lines of SupSalPrint.txt. It then sums the matching issue rows in Sales through
' TranCon and stops if the sum is too small. Otherwise it writes one coupon layout to SKCou.txt: a
' shop header chosen by compcode, the customer's name and address read through MainCon, the coupon
' number, date and amount, then spacer lines. A batch file copies that text to the Prn device and
' is run once for each full 5000 of the amount.
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

#Region "Gift Coupons Printing"

    ''' <summary>
    ''' Takes its input only from SupSalPrint.txt, which must exist with at least five "label:value"
    ''' lines; the StrEstNosPrint argument is not read.
    ''' </summary>
    Private Sub GiftCouponPrint(ByVal StrEstNosPrint As String)
        Dim CRrd As SqlClient.SqlDataReader
        Dim F As Integer
        Dim CouAmt As Double
        Dim I As Integer
        Dim Prnst As String
        Dim StrArray() As String
        Dim StrPo As String = ""
        Dim TCusCode As Double
        ReDim StrArray(10)
        Dim PrnDate As Date
        Dim BillDate As Date
        Dim k As Double
        Dim TotTax As Double
        Dim ii As Integer
        Dim Dly As Integer
        Dim j As Integer

        '...For Printing Details...
        FileOpen(1, SKCurDir + "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        I = 0
        Dim SPrnYear As String = ""
        Do While Not EOF(1)
            I = I + 1
            ap = LineInput(1)
            If I = 1 Then
                ' Takes the text after the first colon; when a line has no colon InStr gives 0 and
                ' the whole line is used. The text is converted implicitly to Double, so a
                ' non-numeric value raises an error.
                k = Mid(ap, InStr(1, ap, ":") + 1)
                PrnRefNo = k
            ElseIf I = 2 Then
                ' TotTax holds the bill number here, not a tax amount; it later filters RecIssNo
                ' and is printed as the coupon number.
                TotTax = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillNo = TotTax
            ElseIf I = 3 Then
                Prnst = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillType = Prnst
            ElseIf I = 4 Then
                ' Kept as text because it is compared as a quoted string in the query below.
                SPrnYear = Mid(ap, InStr(1, ap, ":") + 1)
                PrnYearControl = SPrnYear
            ElseIf I = 5 Then
                ' The date text must parse under the current culture or the implicit conversion to
                ' Date fails.
                PrnDate = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting to text and converting back drops any time part, so BillDate is
                ' midnight of the bill day, as the rdate filter expects.
                BillDate = PrnDate.ToString("dd/MMM/yyyy")
                PrnBillDate = PrnDate.ToString("dd/MMM/yyyy")
            End If

        Loop

        ' Closing file number 1 frees it for the coupon output file opened below.
        FileClose(1)

        '...For Finding Bill Amount...
        StrPo = "select max(TCusCode) TCusCode,Sum(isnull(Total,0)) Amount from Sales C where refno=" & Val(k) & " and RecIssNo=" & Val(TotTax) & " and yearcontrol='" & Replace(Trim(SPrnYear), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and RecIss='I' "
        ' The query adds the Total of every non-deleted issue row of this bill, skipping rows
        ' whose sub product belongs to product codes 14, 21 or 49; TCusCode is taken from the same
        ' rows. Quotes in the year text are doubled before it is embedded.
        StrPo = StrPo & " and isnull(SubCode,0) not in" & "(Select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Procode,0) in(14,21,49))"
        ' Runs on the transaction connection; the reader is closed before the customer lookup
        ' opens another.
        CRrd = SKDATA(StrPo, TranCon)
        CouAmt = 0
        TCusCode = 0
        ' An aggregate without GROUP BY still returns one row when nothing matches, with NULLs;
        ' appending "" and applying Val turn those into 0.
        If CRrd.Read Then
            CouAmt = Val(CRrd("Amount") & "")
            TCusCode = Val(CRrd("TCusCode") & "")
        End If
        CRrd.Close()
        ' One is added before the check, so a summed total of 4999 passes, and the printed bill
        ' amount is one above the summed total.
        CouAmt = CouAmt + 1
        ' Returning here leaves SKCou.txt untouched and prints nothing.
        If Val(CouAmt) < 5000 Then Exit Sub
        ' Output mode truncates any coupon text left by an earlier call.
        FileOpen(1, SKCurDir + "\SKCou.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        ' Each branch prints a header for a group of company codes; a code matching no branch gets
        ' no header, and the output starts with the customer block.
        If UCase(Trim(compcode)) = "SRRP0" Then
            StrPo = "NORTHSTAR GEMS"
            PrintLine(1, Chr(27) & "! " & Trim(StrPo) & Chr(27) & "!" & Chr(2))
            StrPo = "10/1, Sample Main Road,"
            ' Centres the text within 46 columns, the width of the dashed rule: a 26-character
            ' line gets (46-26)/2 = 10 leading spaces, and an odd difference is rounded by Format.
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "Example Nagar,"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "EXAMPLE CITY - 600 001."
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "PHONE : 0000 - 000 0001"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "CELL  : 90000 00001, 90000 00002"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "GSTIN : 00AAAAA0000A1Z1"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Then
            StrPo = "RIVERSIDE ORNAMENTS"
            PrintLine(1, Chr(27) & "! " & Trim(StrPo) & Chr(27) & "!" & Chr(2))
            StrPo = "20/2, Sample Building, East Street,"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "Example Town, EXAMPLE CITY - 600 002."
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "CELL : 90000 00003"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "GSTIN : 00AAAAA0000A1Z2"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(compcode)) = "SRRB8" Then
            StrPo = "SUNRISE GEM HOUSE"
            PrintLine(1, Chr(27) & "! " & Trim(StrPo) & Chr(27) & "!" & Chr(2))
            StrPo = "Sample Nagar, Example Main Road,"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "EXAMPLE CITY - 600 003."
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "CELL : 90000 00004"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "GSTIN : 00AAAAA0000A1Z3"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(compcode)) = "SRRB2" Then
            StrPo = "HILLVIEW GOLD HOUSE"
            PrintLine(1, Chr(27) & "! " & Trim(StrPo) & Chr(27) & "!" & Chr(2))
            StrPo = "30/3, Sample Road, Example Area,"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "Example City - 600 004."
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "CELL : 90000 00005"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "GSTIN : 00AAAAA0000A1Z4"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "IIIII" Then
            StrPo = "COASTLINE ORNAMENTS"
            PrintLine(1, Chr(27) & "! " & Trim(StrPo) & Chr(27) & "!" & Chr(2))
            StrPo = "40/4/4, Sample Complex,"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "Example Temple Street,"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "Near Sample Restaurant,"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "Example City - 600 005."
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "Ph : 0000 0000005"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "GSTIN : 00AAAAA0000A1Z5"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then
            StrPo = "LOTUS GEM STUDIO"
            PrintLine(1, Chr(27) & "! " & Trim(StrPo) & Chr(27) & "!" & Chr(2))
            StrPo = "50, Sample Street,"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "Example City - 600 006."
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "Ph : 0000-0000006, 90000 00006"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "GSTIN : 00AAAAA0000A1Z6"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "JJJJJ" Then
            StrPo = "MAPLE GOLD CORNER"
            PrintLine(1, Chr(27) & "! " & Trim(StrPo) & Chr(27) & "!" & Chr(2))
            StrPo = "60, SAMPLE ROAD,"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "EXAMPLE AREA, EXAMPLE CITY - 600 007."
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "Ph : 90000 00007"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            StrPo = "GSTIN : 00AAAAA0000A1Z7"
            PrintLine(1, Space(Format((46 - Len(Trim(StrPo))) / 2, "0")) & Trim(StrPo))
            PrintLine(1, "----------------------------------------------")
        End If


        ' Looks up the bill's customer through the main connection; when no sales row matched,
        ' TCusCode is 0 and, if no customer has that code, the address block and its rule are
        ' skipped.
        CRrd = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(TCusCode), MainCon)
        If CRrd.Read Then
            ' LSet pads or cuts to 38 characters; a blank salutation prints as "Mr/Ms".
            StrPo = LSet(IIf(Trim(CRrd("Salutation") & "") = "", "Mr/Ms", Trim(CRrd("Salutation") & "")) & " : " & CRrd("Cusname") & "", 38)
            PrintLine(1, Chr(27) & Chr(18) & StrPo)
            StrPo = LSet(IIf(Trim(CRrd("DoorNo") & "") = "", "", CRrd("DoorNo") & ", ") & IIf(Trim(CRrd("add1") & "") = "", "", CRrd("add1") & ""), 38)
            ' LSet pads with spaces, so Trim is what shows an empty address line, which is then
            ' left out.
            If Not Trim(StrPo) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & StrPo)
            End If
            StrPo = LSet(IIf(Trim(CRrd("add2") & "") = "", "", CRrd("add2") & ""), 38)
            If Not Trim(StrPo) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & StrPo)
            End If
            StrPo = LSet(IIf(Trim(CRrd("add3") & "") = "", "", CRrd("add3") & ""), 38)
            If Not Trim(StrPo) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & StrPo)
            End If
            StrPo = LSet(IIf(Trim(CRrd("area") & "") = "", "", CRrd("area") & ""), 38)
            If Not Trim(StrPo) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & StrPo)
            End If
            ' The hyphen is always present, so this line prints even when city and pincode are
            ' both empty.
            StrPo = LSet(CRrd("city") & "" & "-" & CRrd("Pincode") & "", 38)
            If Not Trim(StrPo) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & StrPo)
            End If
            StrPo = LSet(CRrd("Cell") & "", 38)
            If Not Trim(StrPo) = "" Then
                PrintLine(1, Chr(27) & Chr(18) & StrPo)
            End If
            PrintLine(1, "----------------------------------------------")
        End If
        ' Closed whether or not a row was read, before the coupon body is written.
        CRrd.Close()

        StrPo = "GIFT COUPON "
        PrintLine(1, Space(Format((17 - Len(Trim(StrPo)) / 2), "0")) & Chr(27) & "! " & Trim(StrPo) & Chr(27) & "!" & Chr(2))
        PrintLine(1, "----------------------------------------------")
        ' Prints the bill number taken from the second line of the input file.
        PrintLine(1, "NO   : " & Val(TotTax))
        PrintLine(1, "DATE : " & BillDate.ToString("dd/MMM/yyyy"))

        '...Finding Number of Coupon...
        j = Int(Val(Val(CouAmt) / 5000))
        PrintLine(1, "Bill Amount    : " & Format(Val(CouAmt), "0"))
        PrintLine(1, "Coupon Per Amt : Rs.5000")
        PrintLine(1, "----------------------------------------------")

        PrintLine(1, "")
        PrintLine(1, "")
        ' Padding lines that carry only escape codes; how many more follow depends on compcode.
        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        ' These three codes add no further padding; the nine codes below add one line, and every
        ' other code adds six.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRE0" Then
        Else
            If UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Then
                PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            Else
                PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            End If
        End If


        PrintLine(1, Chr(27) & "i")

        ' Closed before the batch runs so the batch reads the complete text.
        FileClose(1)
        ' The batch is written only when missing, so an existing SKCou.Bat is reused unchanged.
        If Dir(SKCurDir + "\SKCou.Bat") = "" Then
            FileOpen(1, SKCurDir + "\SKCou.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' Copies the coupon text to the Prn device, then ends the command shell.
            PrintLine(1, "type """ & SKCurDir & "\SKCou.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' The same SKCou.txt is sent j times, giving one coupon per full 5000.
        For ii = 1 To j
            If ii > 1 Then
                ' From the second copy on, an empty nested loop of 10000 × 150000 iterations
                ' spaces out the launches, because Shell does not wait for the previous batch; the
                ' length of the pause depends on the machine.
                For Dly = 1 To 10000
                    For F = 1 To 150000
                    Next
                Next
            End If
            ' Runs the batch minimized with Wait set to False, so the call returns at once and the
            ' loop moves on.
            Shell("""" + SKCurDir + "\SKCou.Bat""", AppWinStyle.MinimizedFocus, False, -1)
        Next

    End Sub
#End Region

End Class
