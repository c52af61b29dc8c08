' Renders every printed page of the form's order, advance-receipt and repair-delivery slips in one
' PrintPage handler. It chooses a layout from the company code, the print type, the order type and
' the SalesP, SALES and PURCHASE flags. Item rows come from the DataSalView grid and payment rows
' from the DataColl grid. The customer comes from a Customer row read through conset.MainCon, and
' the advance receipts from an Outstanding query read through conset.TranCon. Vertical positions
' come from one row cursor, CntPoint, multiplied by a 15- or 20-unit step and added to TopS, and
' each section moves that cursor down as it draws. Page breaks rely on form fields that outlive a
' call: StartLine marks the next item row, the Prn* running sums are not reset when a page breaks
' inside the item loop, and PURCHASE is cleared once the purchase part has printed, so the next
' call redraws the header and customer block and carries on from there.
Imports System.Data.SqlClient

Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles PrintPage for both SKPrint1 and SKPrint, so either print document produces the same
    ''' output. The framework calls this once per page and calls it again only while the handler
    ''' leaves e.HasMorePages True. All locals, including fonts, formats and the reader, are rebuilt
    ''' on each call. StartLine, the Prn* totals, PURCHASE, TotSalesAmount, TotPurchaseAmount and
    ''' the other form fields keep their values between calls, so the order in which pages are
    ''' produced depends on them.
    ''' </summary>
    Private Sub SKPrint1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint1.PrintPage, SKPrint.PrintPage
        Dim PrintText As String = ""
        Dim ShowAdd As Boolean = False
        Dim ShopSettingTransPrint As SqlDataReader
        ' LeftSpace is the left margin in page units, and every x position is an offset from it.
        ' For example, LeftSpace + 5 + 585 = 650 is the left edge of the right-aligned value
        ' column, which is 105 wide and so ends at 755. Most horizontal rules run from LeftSpace -
        ' 27 = 33 to a fixed 760.
        Dim LeftSpace As Integer = 60
        ' TopS is added to every row position. The caption-less first layout lowers it to 25, and
        ' the Else layout keeps 30, so a row there sits at CntPoint * 15 + 30 or CntPoint * 20 +
        ' 30.
        Dim TopS As Integer = 30
        ' CntPoint is the row cursor rather than a pixel value. The header, customer and
        ' advance-receipt parts multiply it by 20, while the item, total and payment parts
        ' multiply it by 15. With TopS 30, row 10 lands at 180 on the 15 grid and at 230 on the 20
        ' grid, so code moved between sections must keep the multiplier that matches.
        Dim CntPoint As Integer = 0
        ' There are three alignments. StrFormat is Near, for left-aligned captions. StrFormatrt is
        ' Far, for right-aligned amounts in the value column. strformat1 is Center, for titles
        ' across a 675-wide box. LineLimit makes DrawString show only whole lines that fit the
        ' rectangle's height. A 20-high box therefore shows one line of these fonts, and text that
        ' does not fit is dropped rather than cut through.
        Dim StrFormat As New StringFormat
        StrFormat.Alignment = StringAlignment.Near
        StrFormat.FormatFlags = StringFormatFlags.LineLimit
        Dim StrFormatrt As New StringFormat
        StrFormatrt.Alignment = StringAlignment.Far
        StrFormatrt.FormatFlags = StringFormatFlags.LineLimit
        Dim strformat1 As New StringFormat
        strformat1.Alignment = StringAlignment.Center
        strformat1.FormatFlags = StringFormatFlags.LineLimit
        ' RectCurText is reused for every rectangle-based DrawString. Each use replaces it with
        ' New RectangleF(x, y, width, height), so its value before a draw is always the one set
        ' just above it.
        Dim RectCurText As New RectangleF(80, 0, 150, 15)
        Dim PenLine As New Pen(Color.Black, 1)
        ' The BebasNeue-Bold fonts come in sizes 6 to 14, each in regular and bold. If that family
        ' is not installed, GDI+ falls back to a default family, so the text still prints but with
        ' different widths. The rectangles here are sized in fixed units, so wider glyphs can push
        ' text onto a second line that LineLimit then hides.
        Dim TextFontD2 As Font = New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        Dim TextFontDB2 As Font = New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        Dim TextFontD As Font = New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        Dim TextFontDB As Font = New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        Dim TextFontD1 As Font = New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        Dim TextFontDB1 As Font = New Font("BebasNeue-Bold", 9, FontStyle.Bold)
        Dim TextFontLT As Font = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        Dim TextFontLTB As Font = New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        Dim TextFontLT1 As Font = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        Dim TextFontLTB1 As Font = New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        Dim TextFont1 As Font = New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        Dim TextFontBn1 As Font = New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        Dim TextFont2 As Font = New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        Dim TextFontBn2 As Font = New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        ' BigEng is used for the centred titles. SmallEng is Lucida Console, a monospaced font,
        ' and that is what lets the strings padded with LSet and RSet line up as columns, because
        ' every character has the same width. SmallEng is reassigned many times to switch between
        ' 9 and 12 point and between bold and regular, so its current value depends on the branch
        ' last taken.
        Dim BigEng As Font = New Font("Times New Roman", 16, FontStyle.Bold)
        Dim SmallEng As Font = New Font("Lucida Console", 10, FontStyle.Bold)
        Dim Brush1 As New SolidBrush(Color.Black)
        Dim TextFontunderline As Font = New Font("BebasNeue-Bold", 10, FontStyle.Underline)
        ' Five company codes share a layout that prints values only, without captions, at fixed
        ' page positions. UCase and Trim make the comparison ignore letter case and surrounding
        ' spaces, so " srrd0 " matches. Every other code goes to the Else layout.
        If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
            ' The bill number and date sit on row 9 of the 20-unit grid, lifted by 7: y = 9 * 20 +
            ' 25 + 7 = 212. The number starts at x = 60 + 150 = 210, the date at 60 + 325 = 385,
            ' and the due date at 60 + 510 = 570.
            CntPoint = 9
            PrintText = PrnBillNo
            TopS = 25
            RectCurText = New RectangleF(LeftSpace + 50 + 100, ((CntPoint * 20) + TopS + 7), 100, 20)
            e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, StrFormat)
            PrintText = PrnBillDate
            RectCurText = New RectangleF(LeftSpace + 50 + 275, ((CntPoint * 20) + TopS + 7), 100, 20)
            e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, StrFormat)
            ' The due date is read from the first item row only. Appending "" turns a DBNull or
            ' Nothing cell into an empty string so that Trim can run. A blank due date prints
            ' nothing, and a non-blank one is formatted as dd/MMM/yyyy.
            If Trim(DataSalView.Item("DueDate", 0).Value & "") <> "" Then
                PrintText = Format(DataSalView.Item("DueDate", 0).Value, "dd/MMM/yyyy")
                RectCurText = New RectangleF(LeftSpace + 50 + 460, ((CntPoint * 20) + TopS + 7), 100, 20)
                e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, StrFormat)
            End If
            '.....Customer Print Out
            CntPoint = 23
            ' The customer is looked up by the numeric code in TCusCode of the first item row. Val
            ' turns a blank or non-numeric code into 0, which keeps the query text a plain number;
            ' for example, "12abc" becomes 12. The same reader variable is later reused for the
            ' advance query, which is why it is closed first.
            ShopSettingTransPrint = conset.SKDATA("Select * from Customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            Dim KSInvNo1 As String = ""
            ' The customer block starts at row 33, at y = 33 * 20 + 25 = 685. It grows by one
            ' 20-unit row for each non-empty part. When no Customer row matches, nothing in this
            ' block prints and the cursor stays where it was.
            If ShopSettingTransPrint.Read Then
                CntPoint = 33
                ' When a salutation is present it precedes the name as "Salutation : Name".
                ' Without one, only the name prints. The other layout instead defaults the
                ' salutation to Mr/Ms.
                PrintText = IIf(Trim(ShopSettingTransPrint("Salutation") & "") = "", "", Trim(ShopSettingTransPrint("Salutation") & "") & " : ") & ShopSettingTransPrint("Cusname") & ""
                RectCurText = New RectangleF(LeftSpace + 50 + 100, ((CntPoint * 20) + TopS), 475, 25)
                e.Graphics.DrawString(PrintText, TextFontLTB, Brushes.Black, RectCurText, StrFormat)
                SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                '.....Customer c/o 
                PrintText = Trim(ShopSettingTransPrint("Cof") & "")
                ' The care-of line prints only when it has text, and only then does the cursor
                ' advance. Every empty part of the address behaves the same way, so gaps never
                ' appear between printed lines.
                If Trim(PrintText) <> "" Then
                    CntPoint = CntPoint + 1
                    RectCurText = New RectangleF((LeftSpace + (50) + 100), ((CntPoint * 20) + TopS), 475, 20)
                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                End If
                'Address
                PrintText = ""
                ' The door number and first address line are joined with ", " only when both are
                ' present. For example, "12" and "" give "12", "" and "Main St" give "Main St",
                ' and "12" and "Main St" give "12, Main St". When both are empty no line prints.
                PrintText = Trim(ShopSettingTransPrint("DoorNo") & "")
                If Trim(PrintText) <> "" And Trim(ShopSettingTransPrint("Add1") & "") <> "" Then
                    PrintText = PrintText + ", "
                End If
                PrintText = PrintText + Trim(ShopSettingTransPrint("Add1") & "")
                If Trim(PrintText) <> "" Then
                    CntPoint = CntPoint + 1
                    RectCurText = New RectangleF((LeftSpace + (50) + 100), ((CntPoint * 20) + TopS), 475, 20)
                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                End If
                ' The second and third address lines follow the same rule. The comma is added only
                ' when both parts are non-empty, and the combined text is trimmed before the
                ' emptiness test.
                PrintText = Trim(ShopSettingTransPrint("Add2") & "")
                If Trim(PrintText) <> "" And Trim(ShopSettingTransPrint("add3") & "") <> "" Then
                    PrintText = PrintText + ", "
                End If
                PrintText = Trim(PrintText) + Trim(ShopSettingTransPrint("add3") & "")
                If Trim(PrintText) <> "" Then
                    CntPoint = CntPoint + 1
                    RectCurText = New RectangleF((LeftSpace + (50) + 100), ((CntPoint * 20) + TopS), 475, 20)
                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                End If
                PrintText = ""
                ' Area, City and Pincode build up as "Area, City-Pincode". Each separator is added
                ' only when text is already present and the next part is non-empty. For example,
                ' "" with "Town" and "123456" gives "Town-123456", and "North" with "" and ""
                ' gives "North".
                PrintText = Trim(ShopSettingTransPrint("Area") & "")
                If Trim(PrintText) <> "" And Trim(ShopSettingTransPrint("City") & "") <> "" Then
                    PrintText = PrintText + ", "
                End If
                PrintText = Trim(PrintText) + Trim(ShopSettingTransPrint("City") & "")
                If Trim(PrintText) <> "" And Trim(ShopSettingTransPrint("Pincode") & "") <> "" Then
                    PrintText = PrintText + "-"
                End If
                PrintText = Trim(PrintText) + Trim(ShopSettingTransPrint("Pincode") & "")
                ' Besides an empty result, a result that is nothing but a hyphen is also not
                ' printed, so a bare "-" in the pincode alone does not produce a line.
                If Trim(PrintText) <> "" And Trim(PrintText) <> "-" Then
                    CntPoint = CntPoint + 1
                    RectCurText = New RectangleF((LeftSpace + (50) + 100), ((CntPoint * 20) + TopS), 475, 20)
                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                End If
                'GSTNO
                PrintText = Trim(ShopSettingTransPrint("GstNos") & "")
                ' The GST number and PAN combine as "GSTIN : x, PAN NO : y". Either one alone
                ' prints without the comma, and the line uses the bold 10-point font so it stands
                ' out from the address lines.
                If Trim(ShopSettingTransPrint("GstNos") & "") <> "" Then PrintText = "GSTIN : " & Trim(ShopSettingTransPrint("GstNos") & "")
                If Trim(PrintText) <> "" And Trim(ShopSettingTransPrint("PanNo") & "") <> "" Then
                    PrintText = PrintText + ", "
                End If
                If Trim(ShopSettingTransPrint("PanNo") & "") <> "" Then PrintText = PrintText & "PAN NO : " & Trim(ShopSettingTransPrint("PanNo") & "")
                If Trim(PrintText) <> "" Then
                    CntPoint = CntPoint + 1
                    RectCurText = New RectangleF((LeftSpace + (50) + 100), ((CntPoint * 20) + TopS), 475, 20)
                    e.Graphics.DrawString(PrintText, TextFontLTB, Brushes.Black, RectCurText, StrFormat)
                End If
                'PhoneNumber
                PrintText = Trim(ShopSettingTransPrint("Cell") & "")
                ' Cell and Phone join with ", " as the address parts do. This line is pinned to
                ' row 39, at y = 39 * 20 + 25 = 805, instead of following the previous line. Its
                ' position therefore does not depend on how many address lines printed above it.
                If Trim(PrintText) <> "" And Trim(ShopSettingTransPrint("Phone") & "") <> "" Then
                    PrintText = PrintText + ", "
                End If
                PrintText = Trim(PrintText) + Trim(ShopSettingTransPrint("Phone") & "")
                If Trim(PrintText) <> "" Then
                    CntPoint = 39
                    RectCurText = New RectangleF((LeftSpace + (50) + 100), ((CntPoint * 20) + TopS), 475, 20)
                    e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, StrFormat)
                End If
            End If
            ' The reader is closed before the variable is reassigned to the advance query on the
            ' transaction connection, so the customer reader is not left open when the second one
            ' starts.
            If Not ShopSettingTransPrint.IsClosed Then ShopSettingTransPrint.Close()
            ' The advance query looks at every Outstanding row not flagged de = 'Y' whose BillNo
            ' belongs to any bill carrying this OrderNo. It sums Amount and Weight for each
            ' receipt, grouped by RecIssNo, RDate and Rate. Rows with reciss 'R' count as positive
            ' and all others as negative, and the results are ordered by date. For example, a
            ' receipt made of an R row of 5000 and an issue row of 1000 yields Amt 4000.
            PrintText = "select isnull(Rate,0) Rate,RDate,sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt,RecIssNo from Outstanding S with (nolock) where isnull(de,'')<>'Y'  "
            ' Single quotes in OrderNo are doubled, so a value such as O'12 stays inside its SQL
            ' string literal as O''12 instead of ending the literal early.
            PrintText = PrintText & " and BillNo in(Select Distinct BillNo from OutStanding with (nolock) where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(OrderNo), "'", "''") & "') group by RecIssNo,RDate,isnull(Rate,0) Order by RDate "
            ShopSettingTransPrint = conset.SKDATA(PrintText, conset.TranCon)
            Dim TotAdvAmount As Double = 0
            Dim totAdvWt As Double = 0
            r = 0
            ' The "Advance Details :" caption sits at row 23 of the 20-unit grid, at y = 23 * 20 +
            ' 25 = 485. The advance rows below use a different formula, 465 + n * 15 + TopS, so
            ' the first one (n = 1) lands at 505, just under the caption.
            CntPoint = 23
            PrintText = "Advance Details :"
            RectCurText = New RectangleF(LeftSpace + 5 + 60, ((CntPoint * 20) + TopS), 475, 25)
            ' Four of the five codes in this layout underline the caption. SRRE0, which also
            ' reaches this layout, gets the bold font instead.
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                e.Graphics.DrawString(PrintText, TextFontunderline, Brushes.Black, RectCurText, StrFormat)
            Else
                e.Graphics.DrawString(PrintText, TextFontLTB, Brushes.Black, RectCurText, StrFormat)
            End If
            ' CntPoint is reset to 0 so that from here on it counts advance rows, which feed the
            ' 465 + n * 15 formula, rather than rows of the 20-unit page grid.
            CntPoint = 0
            While ShopSettingTransPrint.Read
                r = r + 1
                ' For order type C each advance prints as "dd.MM.yyyy / receipt - amount". Other
                ' types add "/ rate / weight gm" when the receipt carries weight. For example, Amt
                ' 10000, Rate 5000 and Wt 2 give "... - 10000 / 5000.00 / 2.000 gm". The "0"
                ' format rounds amounts to whole units in this layout.
                If OrderType = "C" Then
                    CntPoint = CntPoint + 1
                    PrintText = Format(ShopSettingTransPrint("Rdate"), "dd.MM.yyyy") & " / " & Trim(ShopSettingTransPrint("RecIssNo") & "") & " - " & Format(Val(ShopSettingTransPrint("Amt") & ""), "0")
                    RectCurText = New RectangleF(LeftSpace + 5 + 60, 465 + ((CntPoint * 15)) + TopS, 600, 20)
                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                Else
                    CntPoint = CntPoint + 1
                    If Val(ShopSettingTransPrint("Wt") & "") <> 0 Then
                        PrintText = Format(ShopSettingTransPrint("Rdate"), "dd.MM.yyyy") & " / " & Trim(ShopSettingTransPrint("RecIssNo") & "") & " - " & Format(Val(ShopSettingTransPrint("Amt") & ""), "0") & " / " & Format(Val(ShopSettingTransPrint("Rate") & ""), "0.00") & " / " & Format(Val(ShopSettingTransPrint("Wt") & ""), "0.000") & " gm"
                        RectCurText = New RectangleF(LeftSpace + 5 + 60, 465 + ((CntPoint * 15)) + TopS, 600, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                    Else
                        PrintText = Format(ShopSettingTransPrint("Rdate"), "dd.MM.yyyy") & " / " & Trim(ShopSettingTransPrint("RecIssNo") & "") & " - " & Format(Val(ShopSettingTransPrint("Amt") & ""), "0")
                        RectCurText = New RectangleF(LeftSpace + 5 + 60, 465 + ((CntPoint * 15)) + TopS, 600, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                    End If
                End If
                TotAdvAmount = Val(TotAdvAmount) + Val(ShopSettingTransPrint("Amt") & "")
                totAdvWt = Val(totAdvWt) + Val(ShopSettingTransPrint("wt") & "")
            End While

            If Not ShopSettingTransPrint.IsClosed Then ShopSettingTransPrint.Close()
            ' This layout always produces a single page. No row limit is checked, so HasMorePages
            ' is set False however many advances were listed.
            e.HasMorePages = False
        Else
            ' One company code gets a fixed, centred shop heading, with name, address, phone and
            ' tax number, drawn from CntPoint 0 on the 15-unit grid and closed by a rule. For
            ' every other code this part prints nothing, and the layout below starts at the same
            ' rows in both cases.
            If UCase(Trim(conset.compcode)) = "SRRA7" Then
                PrintText = "GOLDEN LEAF ORNAMENTS"
                RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 15) + TopS), 675, 40)
                e.Graphics.DrawString(PrintText, BigEng, Brushes.Black, RectCurText, strformat1)

                CntPoint = CntPoint + 2
                PrintText = "12, MAIN BAZAAR ROAD, SAMPLE NAGAR - 600 001."
                RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 15) + TopS), 675, 40)
                e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, strformat1)

                CntPoint = CntPoint + 1
                PrintText = "PH : 90000 00001, 90000 00002"
                RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 15) + TopS + 5), 675, 40)
                e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, strformat1)

                CntPoint = CntPoint + 1
                PrintText = "GSTIN : 33AAAAA0000A1Z5"
                RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 15) + TopS + 10), 675, 40)
                e.Graphics.DrawString(PrintText, TextFont1, Brushes.Black, RectCurText, strformat1)

                CntPoint = CntPoint + 2
                ' After the heading, CntPoint is 6, so the rule is drawn at y = 6 * 15 + 30 + 10 =
                ' 130, across the full width from 33 to 760.
                e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + TopS + 10, 760, (CntPoint * 15) + TopS + 10)
            End If
            '.....Print No & Date
            CntPoint = 6

            ' CntPoint becomes 10. For an advance receipt, the bill number and date print at rows
            ' 10 and 11 of the 15-unit grid, at y = 180 and 195, in monospaced text with captions
            ' padded so the colons line up.
            CntPoint = CntPoint + 4
            If StrPrintType = "ADVANCE RECEIPT" Then
                PrintText = "BillNo      : " & PrnBillNo
                e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 10, ((CntPoint * 15) + TopS))
                CntPoint = CntPoint + 1
                PrintText = "Bill Date   : " & PrnBillDate
                e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 10, ((CntPoint * 15) + TopS))
                CntPoint = CntPoint + 1

                CntPoint = CntPoint + 1
                CntPoint = 6
            Else
                ' Other print types put BILL NO and BILL DATE in a right-hand block at rows 6 and
                ' 7 of the 20-unit grid, at y = 150 and 170. The caption starts at x = 550, the
                ' colon at 650, and the value at 660.
                CntPoint = 2
                CntPoint = CntPoint + 4
                PrintText = "BILL NO"
                RectCurText = New RectangleF(LeftSpace + 490, ((CntPoint * 20) + TopS), 100, 20)
                e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, StrFormat)
                PrintText = ":"
                RectCurText = New RectangleF(LeftSpace + 490 + 100, ((CntPoint * 20) + TopS), 10, 20)
                e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, StrFormat)
                PrintText = PrnBillNo
                RectCurText = New RectangleF(LeftSpace + 490 + 110, ((CntPoint * 20) + TopS), 100, 20)
                e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, StrFormat)

                CntPoint = CntPoint + 1
                PrintText = "BILL DATE"
                RectCurText = New RectangleF(LeftSpace + 490, ((CntPoint * 20) + TopS), 100, 20)
                e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, StrFormat)
                PrintText = ":"
                RectCurText = New RectangleF(LeftSpace + 490 + 100, ((CntPoint * 20) + TopS), 10, 20)
                e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, StrFormat)
                PrintText = PrnBillDate
                RectCurText = New RectangleF(LeftSpace + 490 + 110, ((CntPoint * 20) + TopS), 100, 20)
                e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, StrFormat)

                CntPoint = 6
            End If
            '.....Customer Print Out
            CntPoint = 2

            ' This is the same customer lookup as in the first layout. Here the block is drawn at
            ' the left margin, x = 65, starting at row 6 of the 20-unit grid (y = 150), and it
            ' prints the phone line before the tax line.
            ShopSettingTransPrint = conset.SKDATA("Select * from Customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            Dim KSInvNo As String = ""
            If ShopSettingTransPrint.Read Then

                CntPoint = CntPoint + 4
                ' The salutation defaults to "Mr/Ms", so this line always has a caption and a
                ' colon, for example "Mr/Ms : name".
                PrintText = IIf(Trim(ShopSettingTransPrint("Salutation") & "") = "", "Mr/Ms", Trim(ShopSettingTransPrint("Salutation") & "")) & " : " & ShopSettingTransPrint("Cusname") & ""
                RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 20) + TopS), 475, 25)
                e.Graphics.DrawString(PrintText, TextFontLTB, Brushes.Black, RectCurText, StrFormat)
                SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                '.....Customer c/o 
                PrintText = Trim(ShopSettingTransPrint("Cof") & "")
                ' Each optional line below advances the cursor only when it prints. Where this
                ' block ends therefore depends on how many parts the customer record fills.
                If Trim(PrintText) <> "" Then
                    CntPoint = CntPoint + 1
                    RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 20) + TopS), 475, 20)
                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                End If
                'Address
                PrintText = ""
                ' The joining rules are the same as in the first layout: the comma or hyphen
                ' appears only between two non-empty parts.
                PrintText = Trim(ShopSettingTransPrint("DoorNo") & "")
                If Trim(PrintText) <> "" And Trim(ShopSettingTransPrint("Add1") & "") <> "" Then
                    PrintText = PrintText + ", "
                End If
                PrintText = PrintText + Trim(ShopSettingTransPrint("Add1") & "")
                If Trim(PrintText) <> "" Then
                    CntPoint = CntPoint + 1
                    RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 20) + TopS), 475, 20)
                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                End If
                PrintText = Trim(ShopSettingTransPrint("Add2") & "")
                If Trim(PrintText) <> "" And Trim(ShopSettingTransPrint("add3") & "") <> "" Then
                    PrintText = PrintText + ", "
                End If
                PrintText = Trim(PrintText) + Trim(ShopSettingTransPrint("add3") & "")
                If Trim(PrintText) <> "" Then
                    CntPoint = CntPoint + 1
                    RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 20) + TopS), 475, 20)
                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                End If
                PrintText = ""
                PrintText = Trim(ShopSettingTransPrint("Area") & "")
                If Trim(PrintText) <> "" And Trim(ShopSettingTransPrint("City") & "") <> "" Then
                    PrintText = PrintText + ", "
                End If
                PrintText = Trim(PrintText) + Trim(ShopSettingTransPrint("City") & "")
                If Trim(PrintText) <> "" And Trim(ShopSettingTransPrint("Pincode") & "") <> "" Then
                    PrintText = PrintText + "-"
                End If
                PrintText = Trim(PrintText) + Trim(ShopSettingTransPrint("Pincode") & "")
                If Trim(PrintText) <> "" And Trim(PrintText) <> "-" Then
                    CntPoint = CntPoint + 1
                    RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 20) + TopS), 475, 20)
                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                End If
                'PhoneNumber
                PrintText = Trim(ShopSettingTransPrint("Cell") & "")
                ' Unlike the first layout, the phone line follows the previous line instead of
                ' being pinned to a fixed row.
                If Trim(PrintText) <> "" And Trim(ShopSettingTransPrint("Phone") & "") <> "" Then
                    PrintText = PrintText + ", "
                End If
                PrintText = Trim(PrintText) + Trim(ShopSettingTransPrint("Phone") & "")
                If Trim(PrintText) <> "" Then
                    CntPoint = CntPoint + 1
                    RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 20) + TopS), 475, 20)
                    e.Graphics.DrawString(PrintText, TextFontLT, Brushes.Black, RectCurText, StrFormat)
                End If
                'GSTNO
                PrintText = Trim(ShopSettingTransPrint("GstNos") & "")
                ' The GSTIN and PAN combine as in the first layout and come last in this block.
                If Trim(ShopSettingTransPrint("GstNos") & "") <> "" Then PrintText = "GSTIN : " & Trim(ShopSettingTransPrint("GstNos") & "")
                If Trim(PrintText) <> "" And Trim(ShopSettingTransPrint("PanNo") & "") <> "" Then
                    PrintText = PrintText + ", "
                End If
                If Trim(ShopSettingTransPrint("PanNo") & "") <> "" Then PrintText = PrintText & "PAN NO : " & Trim(ShopSettingTransPrint("PanNo") & "")
                If Trim(PrintText) <> "" Then
                    CntPoint = CntPoint + 1
                    RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 20) + TopS), 475, 20)
                    e.Graphics.DrawString(PrintText, TextFontLTB, Brushes.Black, RectCurText, StrFormat)
                End If
            Else
                ' When no customer row matches, the cursor still moves to row 6. The layout below
                ' therefore starts from the same point as it does for a one-line customer block.
                CntPoint = CntPoint + 4
            End If
            ' The reader is closed before the variable is reused for the advance query further
            ' down this page.
            If Not ShopSettingTransPrint.IsClosed Then ShopSettingTransPrint.Close()
            ' TempStr holds the padded pieces of one printed line, and indices 0 to 7 are used.
            ' Their widths change from section to section, so each section fills every piece it
            ' joins before it builds a line. A piece left over from an earlier section would shift
            ' the columns.
            Dim TempStr(10) As String
            ' Here the layout switches from the 20-unit grid to the 15-unit grid. The cursor is
            ' raised to at least 12 and then increased by 3. For example, a name-only block ends
            ' at 6, becomes 12 and then 15, so the rule lands at 15 * 15 + 40 = 265, below the
            ' name at 150.
            If CntPoint < 12 Then CntPoint = 12
            CntPoint = CntPoint + 1 + 2
            ' This rule separates the header and customer part from the body. Its y uses TopS +
            ' 10, as the other section rules do.
            e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)
            SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
            Dim Totamt As Double = 0
            ' The advance receipt prints a title, the received amount in figures and words, the
            ' order number, and then one line per payment-grid row. It uses the 20-unit grid and
            ' always ends the document after this page.
            If StrPrintType = "ADVANCE RECEIPT" Then
                CntPoint = CntPoint + 2
                PrintText = "ORDER ADVANCE RECEIPT"
                SmallEng = New Font("Lucida Console", 12, FontStyle.Bold)
                e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 250, ((CntPoint * 20) + TopS))
                SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                CntPoint = CntPoint + 2
                e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 20) + TopS, 760, (CntPoint * 20) + TopS)


                CntPoint = CntPoint + 1
                '...Print Out
                PrintText = "Received with thanks from " & KSInvNo
                CntPoint = CntPoint + 1
                SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 20) + TopS))
                ' PrnTotal is rebuilt from the payment grid. Rows marked 'R' subtract their amount
                ' and all others add it. For example, R 500 and I 2000 give 1500, which prints as
                ' "Rs. 1500.00".
                PrnTotal = 0

                ' The loop stops at RowCount - 2, so the grid's last row is left out. With 0 or 1
                ' rows the loop does not run, and the total stays 0.
                For i As Integer = 0 To DataColl.RowCount - 2
                    If UCase(Trim(DataColl.Item("RecIss", i).Value & "")) = "R" Then
                        PrnTotal = PrnTotal + Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1
                    Else
                        PrnTotal = PrnTotal + Val(Trim(DataColl.Item("Amounts", i).Value & ""))
                    End If
                Next

                PrintText = "Rs. " & Format(Val(PrnTotal), "0.00")
                CntPoint = CntPoint + 2
                SmallEng = New Font("Lucida Console", 12, FontStyle.Bold)
                e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 20) + TopS))
                ' NoToWord receives the absolute value. A negative total therefore reads the same
                ' in words as a positive one, and the sign shows only in the figures printed
                ' above.
                If Val(PrnTotal) < 0 Then
                    PrintText = conset.SKPer.NoToWord(Val(PrnTotal) * -1)
                Else
                    PrintText = conset.SKPer.NoToWord(Val(PrnTotal))
                End If

                CntPoint = CntPoint + 2
                SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString("(" & PrintText & ")", SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 20) + TopS))
                PrintText = "Against Order No : " & OrderNo
                CntPoint = CntPoint + 1
                SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 20) + TopS))
                CntPoint = CntPoint + 2
                e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 20) + TopS, 760, (CntPoint * 20) + TopS)
                CntPoint = CntPoint + 1
                ' Each payment line starts with 42 blank characters built from empty padded pieces
                ' (4 + 13 + 7 + 14 plus four spaces). Then comes the detail, left-aligned in 32
                ' characters, and the amount, right-aligned in 13. Because Lucida Console is
                ' monospaced, the amounts line up at the right.
                For i As Integer = 0 To DataColl.RowCount - 2
                    TempStr(0) = LSet("", 4)
                    TempStr(1) = LSet("", 13)
                    TempStr(2) = RSet("", 7)
                    TempStr(3) = RSet("", 14)
                    TempStr(4) = RSet("", 10)
                    TempStr(5) = RSet("", 10)
                    PrintText = Trim(DataColl.Item(0, 0).Value & "")
                    TempStr(6) = LSet(Trim(DataColl.Item("Details", i).Value & ""), 32)
                    ' On an 'R' row, CASH prints as TO PAY and ORDER as ORDER ADVANCE. Every 'R'
                    ' amount is negated and formatted to two decimals, so R CASH 1000 prints "TO
                    ' PAY" and -1000.00.
                    If UCase(Trim(DataColl.Item("RecIss", i).Value & "")) = "R" Then
                        If UCase(Trim(TempStr(6))) = "CASH" Then
                            TempStr(6) = LSet("TO PAY", 32)
                            TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                        ElseIf UCase(Trim(TempStr(6))) = "ORDER" Then
                            TempStr(6) = LSet("ORDER ADVANCE", 32)
                            TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                        Else
                            TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                        End If
                    Else
                        ' On other rows, CASH becomes CASH RECEIVED and ORDER becomes ORDER
                        ' ADVANCE. The amount prints as the cell text, without reformatting.
                        If UCase(Trim(TempStr(6))) = "CASH" Then
                            TempStr(6) = LSet("CASH RECEIVED", 32)
                        ElseIf UCase(Trim(TempStr(6))) = "ORDER" Then
                            TempStr(6) = LSet("ORDER ADVANCE", 32)
                        End If
                        TempStr(7) = RSet(Trim(DataColl.Item("Amounts", i).Value & ""), 13)
                    End If
                    PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(6) & " " & TempStr(7)
                    CntPoint = CntPoint + 1
                    SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 20) + TopS))
                Next
                CntPoint = CntPoint + 2
                e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 20) + TopS, 760, (CntPoint * 20) + TopS)
                ' The advance receipt is one page, so the job ends here whatever the grid sizes.
                e.HasMorePages = False

            ElseIf OrderType = "C" Or OrderType = "WT" Or OrderType = "SR" Then
                ' The item section for order types C, WT and SR is drawn only when SalesP is True.
                ' It uses the proportional fonts in four zones: quantity at x = 65, description at
                ' 115, a caption column from 500 to 650, and a right-aligned value column from 650
                ' to 755.
                If SalesP = True Then
                    ' The EQ print format replaces the centred ORDER BOOKING title with the
                    ' estimate number on the left and ESTIMATE at x = 360.
                    If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                        CntPoint = CntPoint + 1
                        PrintText = "ORDER BOOKING"
                        RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 15) + TopS), 675, 40)
                        e.Graphics.DrawString(PrintText, BigEng, Brushes.Black, RectCurText, strformat1)
                    Else
                        CntPoint = CntPoint + 1
                        PrintText = LSet("EstimateNo: " & PrnBillNo, 20)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                        PrintText = "ESTIMATE"
                        SmallEng = New Font("Lucida Console", 12, FontStyle.Bold)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 300, ((CntPoint * 15) + TopS))

                    End If
                    SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                    CntPoint = CntPoint + 2
                    ' This rule and the column captions below it are redrawn on every page,
                    ' because the whole header runs on each call before the item loop resumes.
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + TopS, 760, (CntPoint * 15) + TopS)

                    CntPoint = CntPoint + 1
                    PrintText = "QTY"
                    RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 15) + TopS), 50, 20)
                    e.Graphics.DrawString(PrintText, TextFontDB1, Brushes.Black, RectCurText, StrFormat)
                    PrintText = "DESCRIPTION"
                    RectCurText = New RectangleF((LeftSpace + 5 + 55), ((CntPoint * 15) + TopS), 195, 20)
                    e.Graphics.DrawString(PrintText, TextFontDB1, Brushes.Black, RectCurText, StrFormat)
                    PrintText = "DETAILS"
                    RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                    e.Graphics.DrawString(PrintText, TextFontDB1, Brushes.Black, RectCurText, StrFormatrt)

                    CntPoint = CntPoint + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + TopS, 760, (CntPoint * 15) + TopS)


                    Dim s As Integer = 0

                    ' The loop resumes at StartLine, which persists between calls. Rows marked 'R'
                    ' are skipped here, since they print in the purchase section, but they still
                    ' advance StartLine.
                    For s = StartLine To DataSalView.RowCount - 2
                        If UCase(Trim(DataSalView.Item("RecIss", s).Value & "")) <> "R" Then
                            ' Sno 0 marks a main item row, which prints its full block. Rows with
                            ' any other Sno are sub-rows. Only those whose DiaStone is 'D' print,
                            ' as name plus amount under the description, and only for order type
                            ' C.
                            If Val(Trim(DataSalView.Item("Sno", s).Value & "")) = 0 Then
                                PrintText = Trim(DataSalView.Item(0, StartLine).Value & "")
                                '.....Stock number & Item Name
                                CntPoint = CntPoint + 1
                                ' Pieces pass through Val, so a blank cell prints as 0 and "2 pcs"
                                ' prints as 2.
                                TempStr(0) = Val(Trim(DataSalView.Item("Pieces", s).Value & ""))
                                PrintText = TempStr(0)
                                RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 15) + TopS), 50, 20)
                                e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                TempStr(1) = Trim(DataSalView.Item("ItemName", s).Value & "")
                                PrintText = TempStr(1)
                                RectCurText = New RectangleF((LeftSpace + 5 + 55), ((CntPoint * 15) + TopS), 380, 20)
                                e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                PrintText = "Weight"
                                RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                                e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)

                                ' The weight is shown as the cell text. It is not reformatted, so
                                ' the grid's own decimal places carry through to the page.
                                TempStr(6) = Trim(DataSalView.Item("Weight", s).Value & "")
                                PrintText = TempStr(6)
                                RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                                e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                                PrintText = ""
                                ' Remarks go under the description in a 380-wide, 60-high box,
                                ' where they can wrap over several lines. For C orders that box
                                ' sits beside the wastage, rate and charge lines drawn in the
                                ' columns from x = 500, so no rows are reserved for it.
                                If Trim(DataSalView.Item("Remarks", s).Value & "") <> "" Then
                                    PrintText = Trim(DataSalView.Item("Remarks", s).Value & "")
                                    RectCurText = New RectangleF((LeftSpace + 5 + 55), (((CntPoint + 1) * 15) + TopS), 380, 60)
                                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                    ' For other order types no detail lines follow on the right.
                                    ' The cursor skips two rows so the next item clears the remark
                                    ' box.
                                    If OrderType <> "C" Then
                                        '.....Repair Order Item Remarks
                                        CntPoint = CntPoint + 2
                                    End If
                                End If
                                If OrderType = "C" Then
                                    ' Wastage is shown only when it is non-zero. It is followed by
                                    ' a short rule over the value column and then the weight plus
                                    ' wastage. For example, weight 10.500 and wastage 0.800 give
                                    ' 11.300.
                                    TempStr(4) = RSet(Trim(DataSalView.Item("Wastage", s).Value & ""), 10)
                                    If Val(Trim(TempStr(4))) <> 0 Then
                                        CntPoint = CntPoint + 1
                                        PrintText = "Wastage"
                                        RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                        PrintText = TempStr(4)
                                        RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                                        CntPoint = CntPoint + 1
                                        e.Graphics.DrawLine(Pens.Gray, LeftSpace + 5 + 585, (CntPoint * 15) + TopS, 760, (CntPoint * 15) + TopS)
                                        ' Val reads the padded text back as a number, and the
                                        ' leading spaces from RSet do not affect it.
                                        PrintText = Format(Val(TempStr(6)) + Val(TempStr(4)), "0.000")
                                        RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                                    End If

                                    CntPoint = CntPoint + 1
                                    PrintText = "Rate"
                                    RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                    PrintText = Trim(DataSalView.Item("Rate", s).Value & "")
                                    RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                                    PrintText = ""
                                    ' The making-charge caption uses the first non-zero basis in
                                    ' this order: per piece, per gram, fixed, percent. For
                                    ' example, MCGM 350 gives "MC PER GM 350.00". The amount
                                    ' beside it is MakCharge as entered. If none of the four bases
                                    ' is non-zero, the caption is just "MC ".
                                    If Val(DataSalView.Item("MakCharge", s).Value & "") <> 0 Then
                                        CntPoint = CntPoint + 1
                                        PrintText = "MC "
                                        If Val(DataSalView.Item("MCPCS", s).Value & "") <> 0 Then
                                            PrintText = PrintText & "PER PCS " & Format(Val(DataSalView.Item("MCPCS", s).Value & ""), "0.00")
                                        ElseIf Val(DataSalView.Item("MCGM", s).Value & "") <> 0 Then
                                            PrintText = PrintText & "PER GM " & Format(Val(DataSalView.Item("MCGM", s).Value & ""), "0.00")
                                        ElseIf Val(DataSalView.Item("MCFIX", s).Value & "") <> 0 Then
                                            PrintText = PrintText & "FIX " & Format(Val(DataSalView.Item("MCFIX", s).Value & ""), "0.00")
                                        ElseIf Val(DataSalView.Item("MCPER", s).Value & "") <> 0 Then
                                            PrintText = PrintText & Format(Val(DataSalView.Item("MCPER", s).Value & ""), "0.00") & " %"
                                        End If
                                        RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                        PrintText = Trim(DataSalView.Item("MakCharge", s).Value & "")
                                        RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                                    End If
                                    ' The HM line follows the same caption rules as the making
                                    ' charge, using HMPCS, HMGM, HMFIX and HMPER, and it shows the
                                    ' Hm cell as its amount.
                                    If Val(DataSalView.Item("Hm", s).Value & "") <> 0 Then
                                        PrintText = ""
                                        CntPoint = CntPoint + 1
                                        If Trim(PrintText) <> "" Then PrintText = PrintText + "  "
                                        PrintText = PrintText & "HM "
                                        If Val(DataSalView.Item("HMPCS", s).Value & "") <> 0 Then
                                            PrintText = PrintText & "PER PCS "
                                            PrintText = PrintText & Format(Val(DataSalView.Item("HMPCS", s).Value & ""), "0.00")
                                        ElseIf Val(DataSalView.Item("HMGM", s).Value & "") <> 0 Then
                                            PrintText = PrintText & "PER GM "
                                            PrintText = PrintText & Format(Val(DataSalView.Item("HMGM", s).Value & ""), "0.00")
                                        ElseIf Val(DataSalView.Item("HMFIX", s).Value & "") <> 0 Then
                                            PrintText = PrintText & "FIX "
                                            PrintText = PrintText & Format(Val(DataSalView.Item("HMFIX", s).Value & ""), "0.00")
                                        ElseIf Val(DataSalView.Item("HMPER", s).Value & "") <> 0 Then
                                            PrintText = PrintText & Format(Val(DataSalView.Item("HMPER", s).Value & ""), "0.00") & " %"
                                        End If
                                        RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                        PrintText = Trim(DataSalView.Item("Hm", s).Value & "")
                                        RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                                    End If
                                    ' OTHERS prints with its amount when that amount is non-zero.
                                    ' It has no basis caption.
                                    If Val(DataSalView.Item("OTHERS", s).Value & "") <> 0 Then
                                        CntPoint = CntPoint + 1
                                        PrintText = ""
                                        If Trim(PrintText) <> "" Then PrintText = PrintText + "  "
                                        PrintText = PrintText & "OTHERS "
                                        RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                        PrintText = Trim(DataSalView.Item("Others", s).Value & "")
                                        RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                                    End If
                                    ' The Amount line sits under a short rule over the value
                                    ' column, so the charge lines above read as adding up to it.
                                    CntPoint = CntPoint + 1
                                    e.Graphics.DrawLine(Pens.Gray, LeftSpace + 5 + 585, (CntPoint * 15) + TopS, 760, (CntPoint * 15) + TopS)
                                    PrintText = "Amount"
                                    RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                    PrintText = Trim(DataSalView.Item("Amount", s).Value & "")
                                    RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)

                                    TempStr(4) = RSet(Trim(DataSalView.Item("Rate", s).Value & ""), 10)
                                    ' Only C orders add to PrnAmount, PrnTotal and PrnTax here.
                                    ' None of the three is set to zero before this loop, so when a
                                    ' page breaks inside it they keep summing on the next call.
                                    ' They are zeroed only when the purchase section starts.
                                    PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", s).Value & ""))
                                    PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", s).Value & ""))
                                    PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", s).Value & ""))
                                End If

                                ' Quantity and weight totals are added for every main item row of
                                ' all three order types. Nothing in this method sets them back to
                                ' zero.
                                PrnSQty = PrnSQty + Val(Trim(DataSalView.Item("Pieces", s).Value & ""))
                                PrnSGrsWt = PrnSGrsWt + Val(Trim(DataSalView.Item("Weight", s).Value & ""))
                                PrnSLessWt = PrnSLessWt + Val(Trim(DataSalView.Item("LessWeight", s).Value & ""))
                                PrnSNetWt = PrnSNetWt + Val(Trim(DataSalView.Item("NetWeight", s).Value & ""))
                                PrintText = ""
                            Else
                                ' Sub-rows of WT and SR orders print nothing but still take one
                                ' row below.
                                If OrderType = "C" Then
                                    If UCase(Trim(DataSalView.Item("DiaStone", s).Value & "")) = "D" Then
                                        CntPoint = CntPoint + 1
                                        TempStr(1) = Trim(DataSalView.Item("ItemName", s).Value & "") & " " & Trim(DataSalView.Item("Amount", s).Value & "")
                                        PrintText = TempStr(1)
                                        RectCurText = New RectangleF((LeftSpace + 5 + 55), ((CntPoint * 15) + TopS), 380, 20)
                                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                    End If
                                End If
                            End If
                            ' One extra row after each non-'R' row leaves a gap between items. A
                            ' main item with no optional lines therefore uses two rows.
                            CntPoint = CntPoint + 1
                        End If
                        ' StartLine moves before the limit check. When the page breaks, the row
                        ' just handled is not repeated on the next call.
                        StartLine = StartLine + 1
                        ' The page limit is reached once the cursor passes row 52, at y = 52 * 15
                        ' + 30 = 810. Returning here skips the totals, which print on whichever
                        ' call finishes the loop.
                        If CntPoint > 52 Then
                            e.HasMorePages = True
                            Return
                        End If
                    Next
                    ' The same limit is checked once more before the totals block.
                    If CntPoint > 52 Then
                        e.HasMorePages = True

                        Return
                    End If

                    ' The totals show the quantity sum under QTY and, when it is non-zero,
                    ' PrnAmount as Total. A zero PrnAmount, as with WT or SR orders, leaves the
                    ' Total line out.
                    CntPoint = CntPoint + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)

                    CntPoint = CntPoint + 1
                    TempStr(0) = Val(PrnSQty)
                    PrintText = TempStr(0)
                    RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 15) + TopS), 50, 20)
                    e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                    ' The IIf inside can never choose its empty string here, because this branch
                    ' already requires a non-zero amount.
                    If Val(PrnAmount) <> 0 Then
                        PrintText = "Total"
                        RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                        TempStr(7) = IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00"))
                        PrintText = TempStr(7)
                        RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                    End If
                    PrintText = ""


                    CntPoint = CntPoint + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)

                    ' The discount line appears only when the discount is non-zero, and it prints
                    ' in every print format.
                    If Val(PrnDiscount) <> 0 Then
                        CntPoint = CntPoint + 1
                        PrintText = "Discount"
                        RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                        TempStr(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                        PrintText = TempStr(7)
                        RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                    End If
                    ' Except in the EQ format, tax prints as two equal halves under fixed 2.5 %
                    ' labels. For example, PrnTax 600 gives 300.00 each. The round-off and final
                    ' lines print only inside this tax branch.
                    If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                        If Val(PrnTax) <> 0 Then
                            CntPoint = CntPoint + 1
                            TempStr(6) = "CGST 2.5 %"
                            PrintText = TempStr(6)
                            RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                            e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                            TempStr(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))
                            PrintText = TempStr(7)
                            RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                            e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)

                            CntPoint = CntPoint + 1
                            TempStr(6) = "SGST 2.5 %"
                            PrintText = TempStr(6)
                            RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                            e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                            TempStr(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))
                            PrintText = TempStr(7)
                            RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                            e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)

                            ' The round-off line prints with its own sign, because the order
                            ' amount below adds it.
                            If Val(PrnRndOff) <> 0 Then
                                CntPoint = CntPoint + 1
                                TempStr(6) = "Round Off"
                                PrintText = TempStr(6)
                                RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                                e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                TempStr(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00"))
                                PrintText = TempStr(7)
                                RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                                e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                            End If

                            ' With a discount or a round-off, the order amount is PrnTotal +
                            ' PrnRndOff - PrnDiscount. For example, 20600 + 0.40 - 100 = 20500.40.
                            ' The same value is stored in TotPurchaseAmount.
                            If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                                CntPoint = CntPoint + 1
                                TempStr(6) = "Order Amount"
                                PrintText = TempStr(6)
                                RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                                e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                TempStr(7) = IIf((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)), "0.00"))
                                PrintText = TempStr(7)
                                RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                                e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)

                                CntPoint = CntPoint + 1
                                e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)

                                ' TotPurchaseAmount holds the two-decimal text of the order
                                ' amount. Later on this page the balance reads it back with Val.
                                TotPurchaseAmount = Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)), "0.00")

                            Else
                                CntPoint = CntPoint + 1

                                TempStr(6) = "TOTAL"
                                PrintText = TempStr(6)
                                RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                                e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                                ' This branch is reached only when both the discount and the
                                ' round-off are zero, so TOTAL prints PrnTotal itself.
                                TempStr(7) = IIf((Val(PrnTotal) + Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) + Val(PrnDiscount)), "0.00"))
                                PrintText = TempStr(7)
                                RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                                e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                            End If

                        End If
                    End If
                    'END SALES...
                    TotSalesAmount = Format((Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount)), "0.00")
                End If

                'FOR PURCHASE PRINT OUT
                Totamt = 0
                ' Amount, tax and total are zeroed so that the purchase section sums only its own
                ' rows. This runs on every call that gets this far, after the sales part if there
                ' is one.
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                ' The purchase section prints only while PURCHASE is True, and it sets PURCHASE to
                ' False at the end. A later call therefore does not draw it again.
                If PURCHASE = True Then
                    ' With SALES False this is a standalone purchase with its own bill number,
                    ' title and date. Otherwise it appears under the sales part with an EXCHANGE
                    ' title, or a purchase-estimate title in the EQ format.
                    If SALES = False Then
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                        If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                            PrintText = LSet("BillNo   : " & PrnBillNo, 20)
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                            SmallEng = New Font("Lucida Console", 12, FontStyle.Bold)
                            PrintText = "PURCHASE"
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 300, ((CntPoint * 15) + TopS))
                        Else
                            PrintText = LSet("Estimate No : " & PrnBillNo, 20)
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                            SmallEng = New Font("Lucida Console", 12, FontStyle.Bold)
                            PrintText = "PURCHASE ESTIMATE"
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 350, ((CntPoint * 15) + TopS))
                        End If
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                        PrintText = RSet("Date : " & PrnBillDate, 23)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 600, ((CntPoint * 15) + TopS))
                        CntPoint = CntPoint + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS), 760, (CntPoint * 15) + TopS)

                    Else
                        ' The exchange heading leaves out the bill number and date because the
                        ' sales header above already shows them, except in the EQ format, which
                        ' prints its estimate number.
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                        If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                            SmallEng = New Font("Lucida Console", 12, FontStyle.Bold)
                            PrintText = "EXCHANGE"
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 300, ((CntPoint * 15) + TopS))
                        Else
                            PrintText = LSet("Estimate No : " & PrnBillNo, 20)
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                            SmallEng = New Font("Lucida Console", 12, FontStyle.Bold)
                            PrintText = "PURCHASE ESTIMATE"
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 350, ((CntPoint * 15) + TopS))
                        End If
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                        CntPoint = CntPoint + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS), 760, (CntPoint * 15) + TopS)

                    End If
                    ' The header is monospaced, with these widths: Qty 7, Description 24, HSN 4,
                    ' Gross Wt 14, Less Wt 10, Net Wt 10, Amount 13, joined by single spaces. The
                    ' rows below are built the same way, so they line up under it.
                    SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                    TempStr(0) = LSet("Qty", 7)
                    TempStr(1) = LSet("Description", 24)
                    TempStr(2) = RSet("HSN", 4)
                    TempStr(6) = RSet("", 10)
                    TempStr(3) = RSet("Gross Wt", 14)
                    TempStr(4) = RSet("Less Wt", 10)
                    TempStr(5) = RSet("Net Wt", 10)
                    TempStr(7) = RSet("Amount", 13)
                    PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(5) & " " & TempStr(7)
                    CntPoint = CntPoint + 1
                    SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    CntPoint = CntPoint + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + TopS, 760, (CntPoint * 15) + TopS)

                    ' When sales printed above, their discount and round-off are cleared. The
                    ' purchase totals below are then not adjusted by them.
                    PrnTax = 0
                    If SALES = True Then
                        PrnDiscount = 0
                        PrnRndOff = 0
                    End If

                    ' The purchase rows always scan the whole grid from row 0, so StartLine is
                    ' reset here. By the end of the loop it has moved past the last row scanned.
                    StartLine = 0
                    For i As Integer = StartLine To DataSalView.RowCount - 2
                        ' Only rows marked 'R' are purchases.
                        If UCase(Trim(DataSalView.Item("RecIss", i).Value & "")) = "R" Then
                            ' For bill type SR the Less Wt column is blank. Other bills show the
                            ' Wastage cell there.
                            If UCase(Trim(DataSalView.Item("BillType", i).Value & "")) = "SR" Then
                                TempStr(4) = RSet("", 10)
                            Else
                                TempStr(4) = RSet(Trim(DataSalView.Item("Wastage", i).Value & ""), 10)
                            End If
                            PrintText = Trim(DataSalView.Item(0, StartLine).Value & "")
                            TempStr(0) = LSet(Val(Trim(DataSalView.Item("Pieces", i).Value & "")), 7)
                            ' Metal G and S print fixed worn-out descriptions, and any other metal
                            ' prints the item name. LSet cuts a name longer than 24 characters so
                            ' the columns after it stay in place.
                            If UCase(Trim(DataSalView.Item("Metal", i).Value & "")) = "G" Then
                                TempStr(1) = LSet("WORN OUT GOLD", 24)
                            ElseIf UCase(Trim(DataSalView.Item("Metal", i).Value & "")) = "S" Then
                                TempStr(1) = LSet("WORN OUT SILVER", 24)
                            Else
                                TempStr(1) = LSet(Trim(DataSalView.Item("ItemName", i).Value & ""), 24)
                            End If

                            ' The HSN column always holds 7106 for purchase rows, right-aligned in
                            ' its 4 characters.
                            TempStr(2) = RSet("7106", 4)
                            TempStr(6) = RSet("", 10)
                            TempStr(3) = RSet(Trim(DataSalView.Item("Weight", i).Value & ""), 14)
                            TempStr(5) = RSet(Trim(DataSalView.Item("NetWeight", i).Value & ""), 10)
                            TempStr(7) = RSet(Trim(DataSalView.Item("Amount", i).Value & ""), 13)
                            PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(5) & " " & TempStr(7)
                            ' Amount, total and tax start from the zeros set above the section.
                            PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", i).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", i).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", i).Value & ""))

                            ' PrnPQty and the purchase weight sums are not reset in this method.
                            ' PrnPLessWt adds Wastage for every purchase row, SR rows included.
                            PrnPQty = PrnPQty + Val(Trim(DataSalView.Item("Pieces", i).Value & ""))
                            PrnPGrsWt = PrnPGrsWt + Val(Trim(DataSalView.Item("Weight", i).Value & ""))
                            PrnPLessWt = PrnPLessWt + Val(Trim(DataSalView.Item("Wastage", i).Value & ""))
                            PrnPNetWt = PrnPNetWt + Val(Trim(DataSalView.Item("NetWeight", i).Value & ""))

                            CntPoint = CntPoint + 1
                            SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                        End If
                        StartLine = StartLine + 1

                    Next
                    ' The row limit is checked only once, after the whole purchase list. Past row
                    ' 40 the page ends before the totals.
                    If CntPoint > 40 Then
                        e.HasMorePages = True
                        Return
                    End If
                    CntPoint = CntPoint + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)


                    ' The totals row uses the header's column widths. It shows the quantity, then
                    ' the gross, less (the wastage sum) and net weights to three decimals, then
                    ' PrnAmount to two.
                    TempStr(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)
                    PrintText = ""

                    TempStr(0) = LSet(Val(PrnPQty), 7)
                    TempStr(1) = LSet("TOTAL", 24)
                    TempStr(2) = RSet("", 4)
                    TempStr(6) = RSet("", 10)
                    TempStr(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                    TempStr(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                    TempStr(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                    PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(5) & " " & TempStr(7)
                    CntPoint = CntPoint + 1
                    SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    CntPoint = CntPoint + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)

                    TempStr(0) = LSet("", 4)
                    TempStr(1) = LSet("", 24)
                    TempStr(2) = RSet("", 7)
                    TempStr(3) = RSet("", 14)
                    TempStr(4) = RSet("", 10)
                    TempStr(5) = RSet("", 10)
                    TempStr(6) = LSet("", 10)

                    ' Purchase tax is split into two equal halves under fixed 2.5 % labels,
                    ' followed by a Total line showing PrnTotal.
                    If Val(PrnTax) <> 0 Then
                        CntPoint = CntPoint + 1

                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(3) = LSet("", 21)
                        TempStr(4) = RSet("", 1)
                        TempStr(5) = RSet("", 1)
                        TempStr(6) = LSet("CGST 2.5 % ", 10)
                        ' These tax lines use different filler widths from the other summary
                        ' lines. The amount still ends near the same column because the padded
                        ' pieces add up to a similar length.
                        TempStr(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(5) & " " & TempStr(6) & " " & TempStr(7)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                        CntPoint = CntPoint + 1
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(3) = LSet("", 21)
                        TempStr(4) = RSet("", 1)
                        TempStr(5) = RSet("", 1)
                        TempStr(6) = LSet("SGST 2.5 % ", 10)
                        TempStr(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(5) & " " & TempStr(6) & " " & TempStr(7)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))


                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        TempStr(6) = LSet("Total", 10)
                        TempStr(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    End If
                    ' The discount line prints only when the discount is non-zero. After a sales
                    ' part it has already been cleared, so it appears only on standalone
                    ' purchases.
                    If Val(PrnDiscount) <> 0 Then
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        TempStr(6) = LSet("Discount", 10)
                        TempStr(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    End If
                    ' The round-off prints with its sign flipped because the bill amount below
                    ' subtracts it. For example, PrnTotal 30000 with PrnRndOff 0.25 shows -0.25
                    ' and a BillAmount of 29999.75.
                    If Val(PrnRndOff) <> 0 Then
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        TempStr(6) = LSet("Round Off", 10)
                        TempStr(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    End If
                    ' BillAmount = PrnTotal - PrnRndOff - PrnDiscount. It is stored in
                    ' TotPurchaseAmount, which the balance line may use later.
                    If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        TempStr(6) = LSet("BillAmount", 10)
                        ' The IIf prints nothing when the bill amount comes out exactly zero,
                        ' rather than printing 0.00.
                        TempStr(7) = RSet(IIf((Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount)), "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                        CntPoint = CntPoint + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)
                        ' The amount in words uses the bill amount rounded to whole units and made
                        ' positive. For example, 29999.75 becomes 30000 and -500.40 becomes 500. A
                        ' zero amount leaves 74 blank characters instead.
                        TotPurchaseAmount = Format((Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount)), "0.00")
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        ' LSet to 74 cuts words longer than 74 characters, so a long amount in
                        ' words is shortened on the page.
                        If Val(TotPurchaseAmount) > 0 Then
                            TempStr(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            TempStr(0) = LSet("(" & conset.SKPer.NoToWord(Format((Val(TotPurchaseAmount) * -1), "0")) & ")", 74)
                        Else
                            TempStr(0) = LSet("", 74)
                        End If
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    Else
                        ' Without a discount or round-off, the same formula still sets
                        ' TotPurchaseAmount, so the balance further down always has a purchase
                        ' figure.
                        TotPurchaseAmount = Format((Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount)), "0.00")

                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        If Val(TotPurchaseAmount) > 0 Then
                            TempStr(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            TempStr(0) = LSet("(" & conset.SKPer.NoToWord(Format((Val(TotPurchaseAmount) * -1), "0")) & ")", 74)
                        Else
                            TempStr(0) = LSet("", 74)
                        End If
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                    End If
                    ' The payment lines follow the advance receipt's rules. Here, though, the
                    ' detail is right-aligned in its 32 characters, so it ends right next to the
                    ' amount.
                    For i As Integer = 0 To DataColl.RowCount - 2
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 13)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        PrintText = Trim(DataColl.Item(0, 0).Value & "")
                        ' The detail is trimmed again before the CASH and ORDER tests, so the
                        ' right-alignment padding does not stop the match.
                        TempStr(6) = RSet(Trim(DataColl.Item("Details", i).Value & ""), 32)
                        ' Every 'R' payment amount is negated, and non-'R' amounts print as the
                        ' cell text.
                        If UCase(Trim(DataColl.Item("RecIss", i).Value & "")) = "R" Then
                            If UCase(Trim(TempStr(6))) = "CASH" Then
                                TempStr(6) = RSet("TO PAY", 32)
                                TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                            ElseIf UCase(Trim(TempStr(6))) = "ORDER" Then
                                TempStr(6) = RSet("ORDER ADVANCE", 32)
                                TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                            Else
                                TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                            End If

                        Else
                            If UCase(Trim(TempStr(6))) = "CASH" Then
                                TempStr(6) = RSet("CASH RECEIVED", 32)
                            ElseIf UCase(Trim(TempStr(6))) = "ORDER" Then
                                TempStr(6) = RSet("ORDER ADVANCE", 32)
                            End If
                            TempStr(7) = RSet(Trim(DataColl.Item("Amounts", i).Value & ""), 13)
                        End If
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    Next
                    ' Clearing the flag here is what stops a later call from printing the purchase
                    ' block again.
                    PURCHASE = False
                Else
                    ' When there is no purchase, three company codes show an Approximate Value
                    ' line from OAppValue if it is non-zero. The caption is in monospaced text and
                    ' the amount is right-aligned in the value column, lining up with the item
                    ' amounts.
                    If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                        If Val(OAppValue) <> 0 Then
                            TempStr(0) = LSet("", 4)
                            TempStr(1) = LSet("", 13)
                            TempStr(2) = RSet("", 7)
                            TempStr(3) = RSet("", 14)
                            TempStr(4) = RSet("", 10)
                            TempStr(5) = RSet("", 10)
                            PrintText = ""
                            TempStr(6) = RSet("Approximate Value ", 32)
                            TempStr(7) = RSet(Format(Val(OAppValue), "0.00"), 13)
                            PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(6)
                            CntPoint = CntPoint + 1
                            SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                            PrintText = Trim(TempStr(7))
                            RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                            e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                            PrintText = ""
                        End If
                    End If
                    ' The payment lines here are split in two. The caption goes in monospaced
                    ' text, and the amount goes in the right-aligned value column, so it lines up
                    ' with the figures above.
                    For i As Integer = 0 To DataColl.RowCount - 2
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 13)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        PrintText = Trim(DataColl.Item(0, 0).Value & "")
                        ' Only CASH is renamed in this loop, while ORDER rows keep their own
                        ' detail text.
                        TempStr(6) = RSet(Trim(DataColl.Item("Details", i).Value & ""), 32)
                        If UCase(Trim(DataColl.Item("RecIss", i).Value & "")) = "R" Then
                            If UCase(Trim(TempStr(6))) = "CASH" Then
                                TempStr(6) = RSet("TO PAY", 32)
                                TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                            Else
                                TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                            End If

                        Else
                            If UCase(Trim(TempStr(6))) = "CASH" Then
                                TempStr(6) = RSet("CASH RECEIVED", 32)
                            End If
                            TempStr(7) = RSet(Trim(DataColl.Item("Amounts", i).Value & ""), 13)
                        End If
                        ' The amount is left out of this string and drawn separately into the
                        ' value column on the same row.
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(6)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                        PrintText = Trim(TempStr(7))
                        RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)


                        PrintText = ""

                    Next
                End If
                ' This is the same advance query as in the first layout, and its rows print below
                ' the payments. The reader stays in the variable declared at the top.
                PrintText = "select isnull(Rate,0) Rate,RDate,sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt,RecIssNo from Outstanding S where isnull(de,'')<>'Y'  "
                PrintText = PrintText & " and BillNo in(Select Distinct BillNo from OutStanding where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(OrderNo), "'", "''") & "') group by RecIssNo,RDate,isnull(Rate,0) Order by RDate "
                ShopSettingTransPrint = conset.SKDATA(PrintText, conset.TranCon)
                Dim TotAdvAmount As Double = 0
                Dim totAdvWt As Double = 0
                r = 0
                ' The advance totals start from zero on each call, because they are locals
                ' declared just above.
                While ShopSettingTransPrint.Read
                    r = r + 1
                    ' The row limit is checked before each advance is drawn, so an advance never
                    ' starts below row 52.
                    If CntPoint > 52 Then
                        e.HasMorePages = True
                        Return
                    End If
                    ' For C orders each advance prints "Advance Date :" ending at x = 390, then a
                    ' colon and the date right-aligned to end at 500. After that come "Receipt No
                    ' : n" in the caption column and the amount in the value column.
                    If OrderType = "C" Then
                        CntPoint = CntPoint + 1
                        PrintText = "Advance Date"
                        RectCurText = New RectangleF(LeftSpace + 5 + 55, ((CntPoint * 15) + TopS), 270, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                        PrintText = ":"
                        RectCurText = New RectangleF(LeftSpace + 5 + 55 + 270, ((CntPoint * 15) + TopS), 10, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)

                        PrintText = Format(ShopSettingTransPrint("Rdate"), "dd/MMM/yyyy")
                        RectCurText = New RectangleF((LeftSpace + 5 + 55 + 280), ((CntPoint * 15) + TopS), 100, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)

                        PrintText = "Receipt No : " & Trim(ShopSettingTransPrint("RecIssNo") & "")
                        RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                        TempStr(7) = Format(Val(ShopSettingTransPrint("Amt") & ""), "0.00")
                        PrintText = TempStr(7)
                        RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                    Else
                        CntPoint = CntPoint + 1
                        ' For other types, a receipt with weight prints one right-aligned text
                        ' ending at x = 500, for example "Advance Wt : 50000.00 / 5000.00 = 10.000
                        ' gm Date : ..." followed by the date in dd/MMM/yyyy. Without weight it
                        ' uses the C layout.
                        If Val(ShopSettingTransPrint("Wt") & "") <> 0 Then
                            ' This string can be wider than its 435-unit box, and LineLimit then
                            ' wraps it onto a line that the 20-high box hides.
                            PrintText = "Advance Wt : " & Format(Val(ShopSettingTransPrint("Amt") & ""), "0.00") & " / " & Format(Val(ShopSettingTransPrint("Rate") & ""), "0.00") & " = " & Format(Val(ShopSettingTransPrint("Wt") & ""), "0.000") & " gm Date : " & Format(ShopSettingTransPrint("Rdate"), "dd/MMM/yyyy")
                            RectCurText = New RectangleF(LeftSpace + 5, ((CntPoint * 15) + TopS), 435, 20)
                            e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                        Else
                            PrintText = "Advance Date"
                            RectCurText = New RectangleF(LeftSpace + 5 + 55, ((CntPoint * 15) + TopS), 270, 20)
                            e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                            PrintText = ":"
                            RectCurText = New RectangleF(LeftSpace + 5 + 55 + 270, ((CntPoint * 15) + TopS), 10, 20)
                            e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                            PrintText = Format(ShopSettingTransPrint("Rdate"), "dd/MMM/yyyy")
                            RectCurText = New RectangleF((LeftSpace + 5 + 55 + 280), ((CntPoint * 15) + TopS), 100, 20)
                            e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                            TempStr(7) = Format(Val(ShopSettingTransPrint("Amt") & ""), "0.00")
                            PrintText = TempStr(7)
                            RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                            e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                        End If
                        ' Both non-C cases then print the receipt number in the caption column on
                        ' the same row.
                        PrintText = "Receipt No : " & Trim(ShopSettingTransPrint("RecIssNo") & "")
                        RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                    End If
                    ' The advance totals feed the balance line below. The weight total is summed
                    ' as well.
                    TotAdvAmount = Val(TotAdvAmount) + Val(ShopSettingTransPrint("Amt") & "")
                    totAdvWt = Val(totAdvWt) + Val(ShopSettingTransPrint("wt") & "")
                End While
                ' The balance is shown only for C orders with non-zero advances. Generally it is
                ' TotSalesAmount - (advances + TotPurchaseAmount); for example, 20500 - (5000 +
                ' 3000) = 12500.00. A result of exactly zero prints Nil.
                If OrderType = "C" Then
                    If Val(TotAdvAmount) <> 0 Then
                        CntPoint = CntPoint + 1
                        PrintText = "Balance"
                        RectCurText = New RectangleF(LeftSpace + 5 + 435, ((CntPoint * 15) + TopS), 150, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormat)
                        If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            If Val(OAppValue) <> 0 Then
                                ' For the three codes with an approximate value, the balance is
                                ' OAppValue - advances when OAppValue is non-zero. For example,
                                ' 15000 - 5000 = 10000.00.
                                TempStr(7) = IIf((Val(OAppValue) - Val(TotAdvAmount)) = 0, "Nil", Format((Val(OAppValue) - Val(TotAdvAmount)), "0.00"))
                            Else
                                TempStr(7) = IIf((Val(TotSalesAmount) - (Val(TotAdvAmount) + Val(TotPurchaseAmount))) = 0, "Nil", Format((Val(TotSalesAmount) - (Val(TotAdvAmount) + Val(TotPurchaseAmount))), "0.00"))
                            End If

                        Else
                            TempStr(7) = IIf((Val(TotSalesAmount) - (Val(TotAdvAmount) + Val(TotPurchaseAmount))) = 0, "Nil", Format((Val(TotSalesAmount) - (Val(TotAdvAmount) + Val(TotPurchaseAmount))), "0.00"))
                        End If
                        PrintText = TempStr(7)
                        RectCurText = New RectangleF((LeftSpace + 5 + 585), ((CntPoint * 15) + TopS), 105, 20)
                        e.Graphics.DrawString(PrintText, TextFontD1, Brushes.Black, RectCurText, StrFormatrt)
                    End If
                Else
                    CntPoint = CntPoint + 1
                End If
                ' The photo is drawn 250 by 250 at x = 10, 10 units below the last row. DrawImage
                ' needs a non-Nothing image.
                e.Graphics.DrawImage(PhotoPicture.Image, 10, ((CntPoint * 15) + TopS) + 10, 250, 250)
            Else
                ' Any other order type is a repair delivery. It shows monospaced item columns with
                ' a SAC code, then service-charge and tax lines, payments and optional signatures.
                If SalesP = True Then
                    ' In the EQ format the estimate caption prints on the current row without
                    ' moving the cursor first. The ORDER BOOKING layout, by contrast, moves down
                    ' one row before its title.
                    If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                        CntPoint = CntPoint + 1
                        PrintText = "REPAIR DELIVERY"
                        RectCurText = New RectangleF((LeftSpace + 5), ((CntPoint * 15) + TopS), 675, 40)
                        e.Graphics.DrawString(PrintText, BigEng, Brushes.Black, RectCurText, strformat1)
                    Else
                        PrintText = LSet("EstimateNo: " & PrnBillNo, 20)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                        PrintText = "ESTIMATE"
                        SmallEng = New Font("Lucida Console", 12, FontStyle.Bold)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 300, ((CntPoint * 15) + TopS))
                    End If
                    SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                    CntPoint = CntPoint + 2
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + TopS, 760, (CntPoint * 15) + TopS)
                    ' The header widths are Qty 7, Description 20, SACCODE 8, Gross Wt 14, Less Wt
                    ' 10, Net Wt 10 and Amount 13.
                    TempStr(0) = LSet("Qty", 7)
                    TempStr(1) = LSet("Description", 20)
                    TempStr(2) = RSet("SACCODE", 8)
                    TempStr(6) = RSet("", 10)
                    TempStr(3) = RSet("Gross Wt", 14)
                    TempStr(4) = RSet("Less Wt", 10)
                    TempStr(5) = RSet("Net Wt", 10)
                    TempStr(7) = RSet("Amount", 13)
                    ' Five company codes blank the Amount caption. Their item rows blank the
                    ' amount too, while their totals row does so only when CusPrint is set.
                    If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRRH0" Then TempStr(7) = RSet("", 13)
                    PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(5) & " " & TempStr(7)
                    CntPoint = CntPoint + 1
                    SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    CntPoint = CntPoint + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + TopS, 760, (CntPoint * 15) + TopS)

                    Dim s As Integer = 0

                    ' This loop resumes from StartLine, like the order layout, and skips rows
                    ' marked 'R'. It has no per-row page check.
                    For s = StartLine To DataSalView.RowCount - 2
                        If UCase(Trim(DataSalView.Item("RecIss", s).Value & "")) <> "R" Then
                            PrintText = Trim(DataSalView.Item(0, StartLine).Value & "")
                            TempStr(0) = LSet(Val(Trim(DataSalView.Item("Pieces", s).Value & "")), 7)
                            ' The item name padded to 22, plus 998722 right-aligned in 6, fills 28
                            ' characters, and TempStr(2) is left empty. The text before Gross Wt
                            ' is therefore 7 + 1 + 28 + 1 + 0 + 1 = 38 characters, the same as the
                            ' header's 7 + 1 + 20 + 1 + 8 + 1.
                            TempStr(1) = LSet(Trim(DataSalView.Item("ItemName", s).Value & ""), 22) & RSet("998722", 6)
                            TempStr(2) = ""
                            TempStr(3) = RSet(Trim(DataSalView.Item("Weight", s).Value & ""), 14)
                            TempStr(4) = RSet(Trim(DataSalView.Item("LessWeight", s).Value & ""), 10)
                            TempStr(5) = RSet(Trim(DataSalView.Item("NetWeight", s).Value & ""), 10)
                            TempStr(6) = RSet("", 10)
                            TempStr(7) = RSet(Trim(DataSalView.Item("Amount", s).Value & ""), 13)
                            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRRH0" Then TempStr(7) = RSet("", 13)
                            PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(5) & " " & TempStr(7)
                            ' Repair rows add to PrnAmount, PrnTotal, PrnTax and the sales
                            ' quantity and weight sums. The first three are zeroed only when the
                            ' purchase section starts.
                            PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", s).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", s).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", s).Value & ""))
                            PrnSQty = PrnSQty + Val(Trim(DataSalView.Item("Pieces", s).Value & ""))
                            PrnSGrsWt = PrnSGrsWt + Val(Trim(DataSalView.Item("Weight", s).Value & ""))
                            PrnSLessWt = PrnSLessWt + Val(Trim(DataSalView.Item("LessWeight", s).Value & ""))
                            PrnSNetWt = PrnSNetWt + Val(Trim(DataSalView.Item("NetWeight", s).Value & ""))
                            CntPoint = CntPoint + 1
                            SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                            PrintText = ""
                            ' Remarks print on a row of their own, indented 8 spaces, and the line
                            ' is not wrapped.
                            If Trim(DataSalView.Item("Remarks", s).Value & "") <> "" Then
                                PrintText = Trim(DataSalView.Item("Remarks", s).Value & "")
                                CntPoint = CntPoint + 1
                                SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(Space(8) & PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                            End If
                            PrintText = ""
                        End If
                        StartLine = StartLine + 1
                    Next
                    ' The page limit is checked only after all rows. Past row 40 the page ends
                    ' before the totals.
                    If CntPoint > 40 Then
                        e.HasMorePages = True
                        Return
                    End If
                    CntPoint = CntPoint + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)
                    PrintText = ""
                    ' The totals row joins the pieces in the order 0, 1, 2, 6, 3, 4, 7. Gross goes
                    ' in TempStr(6) at width 14, less in TempStr(3) and net in TempStr(4), which
                    ' gives 7 + 1 + 24 + 1 + 4 + 1 = 38 characters before gross, matching the
                    ' header.
                    TempStr(0) = LSet(Val(PrnSQty), 7)
                    TempStr(1) = LSet("TOTAL", 24)
                    TempStr(2) = RSet("", 4)
                    TempStr(6) = RSet(Format(Val(PrnSGrsWt), "0.000"), 14)
                    TempStr(4) = RSet(Format(Val(PrnSNetWt), "0.000"), 10)
                    TempStr(5) = RSet("", 10)
                    TempStr(3) = RSet(Format(Val(PrnSLessWt), "0.000"), 10)
                    ' The amount column shows PrnAmount. The exception is the EQ format, where
                    ' four company codes show PrnTotal instead. A zero amount prints blank.
                    If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                            TempStr(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                        Else
                            TempStr(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                        End If
                    Else
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                            TempStr(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                        Else
                            TempStr(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                        End If
                    End If
                    ' For the five codes that hide amounts, the total is hidden as well when
                    ' CusPrint is set.
                    If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRRH0" Then
                        If CusPrint Then TempStr(7) = RSet("", 13)
                    End If
                    ' This join leaves out TempStr(5) because the net weight sits in TempStr(4) on
                    ' this row.
                    PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(6) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(7)
                    CntPoint = CntPoint + 1
                    SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    CntPoint = CntPoint + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)
                    TempStr(0) = LSet("", 4)
                    TempStr(1) = LSet("", 24)
                    TempStr(2) = RSet("", 7)
                    TempStr(3) = RSet("", 14)
                    TempStr(4) = RSet("", 10)
                    TempStr(5) = RSet("", 10)
                    TempStr(6) = LSet("", 10)
                    ' The discount line prints only when the discount is non-zero, in any format.
                    If Val(PrnDiscount) <> 0 Then
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        TempStr(6) = LSet("Discount", 10)
                        TempStr(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    End If
                    ' Outside the EQ format, with CusPrint set, the bill shows a single Service
                    ' Charge line equal to PrnTotal + PrnRndOff - PrnDiscount. Without CusPrint,
                    ' the layout depends on whether there is any tax.
                    If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                        ' The CusPrint summary leaves out the tax slabs and the round-off line,
                        ' but it includes both in its single amount.
                        If CusPrint Then
                            TempStr(0) = LSet("", 4)
                            TempStr(1) = LSet("", 24)
                            TempStr(2) = RSet("", 7)
                            TempStr(3) = RSet("", 14)
                            TempStr(4) = RSet("", 6)
                            TempStr(5) = RSet("", 10)
                            TempStr(6) = LSet("Service Charge", 14)
                            TempStr(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)), "0.00")), 13)
                            PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                            CntPoint = CntPoint + 1
                            SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                        Else
                            ' With tax, the bill shows the pre-tax charge, each tax slab, the
                            ' round-off and a final line. Without tax it shows one Service Charge
                            ' line, the same as the CusPrint case.
                            If Val(PrnTax) <> 0 Then
                                CntPoint = CntPoint + 1
                                SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                                TempStr(0) = LSet("", 4)
                                TempStr(1) = LSet("", 24)
                                TempStr(2) = RSet("", 7)
                                TempStr(3) = RSet("", 14)
                                TempStr(4) = RSet("", 6)
                                TempStr(5) = RSet("", 10)
                                TempStr(6) = LSet("Service Charge", 14)
                                ' The pre-tax service charge is PrnTotal + PrnDiscount - PrnTax.
                                ' For example, 1180 + 0 - 180 gives 1000.00.
                                TempStr(7) = RSet(IIf(Val(Val(PrnTotal) + Val(PrnDiscount)) - Val(PrnTax) = 0, "", Format(Val(Val(PrnTotal) + Val(PrnDiscount)) - Val(PrnTax), "0.00")), 13)
                                PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                                e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                                Dim k As Integer = 0
                                ' Slots 1 to 5 of TaxArrayTax and TaxArrayTaxPer are read, and a
                                ' slot with zero tax prints nothing. Without IGST, each slab
                                ' splits into CGST and SGST at half the rate and half the amount.
                                For k = 1 To 5
                                    If Val(TaxArrayTax(k)) <> 0 Then
                                        If Not IGST Then
                                            CntPoint = CntPoint + 1
                                            TempStr(0) = LSet("", 4)
                                            TempStr(1) = LSet("", 24)
                                            TempStr(2) = RSet("", 7)
                                            TempStr(3) = LSet("", 14)
                                            TempStr(4) = RSet("", 6)
                                            TempStr(5) = RSet("", 10)
                                            ' For example, a rate of 18 with tax 180 prints "CGST
                                            ' 9 %" with 90.00 and then "SGST 9 %" with 90.00. An
                                            ' odd rate such as 5 prints as 2.5.
                                            TempStr(6) = RSet("CGST " & Val(TaxArrayTaxPer(k)) / 2 & " %", 14)
                                            TempStr(7) = RSet(IIf(Val(Val(TaxArrayTax(k))) = 0, "", Format(Val(Val(TaxArrayTax(k))) / 2, "0.00")), 13)
                                            PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                                            CntPoint = CntPoint + 1
                                            TempStr(0) = LSet("", 4)
                                            TempStr(1) = LSet("", 24)
                                            TempStr(2) = RSet("", 7)
                                            TempStr(3) = LSet("", 14)
                                            TempStr(4) = RSet("", 6)
                                            TempStr(5) = RSet("", 10)
                                            TempStr(6) = RSet("SGST " & Val(TaxArrayTaxPer(k)) / 2 & " %", 14)
                                            TempStr(7) = RSet(IIf(Val(Val(TaxArrayTax(k))) = 0, "", Format(Val(Val(TaxArrayTax(k))) / 2, "0.00")), 13)
                                            PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                                        Else
                                            CntPoint = CntPoint + 1
                                            TempStr(0) = LSet("", 4)
                                            TempStr(1) = LSet("", 24)
                                            TempStr(2) = RSet("", 7)
                                            TempStr(3) = LSet("", 14)
                                            TempStr(4) = RSet("", 6)
                                            TempStr(5) = RSet("", 10)
                                            ' With IGST, one line carries the full rate and the
                                            ' full amount of the slab.
                                            TempStr(6) = RSet("IGST " & Val(TaxArrayTaxPer(k)) & " %", 14)
                                            TempStr(7) = RSet(IIf(Val(Val(TaxArrayTax(k))) = 0, "", Format(Val(Val(TaxArrayTax(k))), "0.00")), 13)
                                            PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                                        End If
                                    End If
                                Next
                                ' The round-off prints here with its own sign, and the final
                                ' service charge below adds it.
                                If Val(PrnRndOff) <> 0 Then
                                    TempStr(0) = LSet("", 4)
                                    TempStr(1) = LSet("", 24)
                                    TempStr(2) = RSet("", 7)
                                    TempStr(3) = RSet("", 14)
                                    TempStr(4) = RSet("", 10)
                                    TempStr(5) = RSet("", 10)
                                    TempStr(6) = LSet("Round Off", 10)
                                    TempStr(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                                    PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                                    CntPoint = CntPoint + 1
                                    SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                                    e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                                End If
                                ' When a discount or round-off is present, the final line is
                                ' PrnTotal + PrnRndOff - PrnDiscount. That value is also stored in
                                ' TotPurchaseAmount and is followed by a rule.
                                If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                                    TempStr(0) = LSet("", 4)
                                    TempStr(1) = LSet("", 24)
                                    TempStr(2) = RSet("", 7)
                                    TempStr(3) = RSet("", 14)
                                    TempStr(4) = RSet("", 6)
                                    TempStr(5) = RSet("", 10)
                                    TempStr(6) = LSet("Service Charge", 14)
                                    ' For example, 1180 + 0.20 - 50 = 1130.20.
                                    TempStr(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)), "0.00")), 13)
                                    PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                                    CntPoint = CntPoint + 1
                                    SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                                    e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                                    CntPoint = CntPoint + 1
                                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)
                                    TotPurchaseAmount = Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)), "0.00")
                                Else
                                    TempStr(0) = LSet("", 4)
                                    TempStr(1) = LSet("", 24)
                                    TempStr(2) = RSet("", 7)
                                    TempStr(3) = RSet("", 14)
                                    TempStr(4) = RSet("", 6)
                                    TempStr(5) = RSet("", 10)
                                    TempStr(6) = RSet("TOTAL", 14)
                                    ' This line is reached only when the discount and round-off
                                    ' are both zero, so TOTAL equals PrnTotal.
                                    TempStr(7) = RSet(IIf((Val(PrnTotal) + Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) + Val(PrnDiscount)), "0.00")), 13)
                                    PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                                    CntPoint = CntPoint + 1
                                    SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                                    e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                                End If
                            Else
                                ' When there is no tax, the single Service Charge line uses the
                                ' same formula as the CusPrint case.
                                TempStr(0) = LSet("", 4)
                                TempStr(1) = LSet("", 24)
                                TempStr(2) = RSet("", 7)
                                TempStr(3) = RSet("", 14)
                                TempStr(4) = RSet("", 6)
                                TempStr(5) = RSet("", 10)
                                TempStr(6) = LSet("Service Charge", 14)
                                TempStr(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)), "0.00")), 13)
                                PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                                CntPoint = CntPoint + 1
                                SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                            End If
                        End If
                    End If
                    ' TotSalesAmount = PrnTotal + PrnRndOff + PrnDiscount, kept as two-decimal
                    ' text.
                    TotSalesAmount = Format((Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount)), "0.00")
                End If

                'FOR PURCHASE PRINT OUT
                Totamt = 0
                ' The purchase block repeats the order layout's purchase section. Amount, tax and
                ' total start from zero, and PURCHASE is cleared at the end.
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                ' The heading, column widths, row rules and totals below match the order layout's
                ' purchase section line for line.
                If PURCHASE = True Then
                    If SALES = False Then
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                        If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                            PrintText = LSet("BillNo   : " & PrnBillNo, 20)
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                            SmallEng = New Font("Lucida Console", 12, FontStyle.Bold)
                            PrintText = "PURCHASE"
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 300, ((CntPoint * 15) + TopS))
                        Else
                            PrintText = LSet("Estimate No : " & PrnBillNo, 20)
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                            SmallEng = New Font("Lucida Console", 12, FontStyle.Bold)
                            PrintText = "PURCHASE ESTIMATE"
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 350, ((CntPoint * 15) + TopS))
                        End If
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                        PrintText = RSet("Date : " & PrnBillDate, 23)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 600, ((CntPoint * 15) + TopS))
                        CntPoint = CntPoint + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS), 760, (CntPoint * 15) + TopS)
                    Else
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                        If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                            SmallEng = New Font("Lucida Console", 12, FontStyle.Bold)
                            PrintText = "EXCHANGE"
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 300, ((CntPoint * 15) + TopS))
                        Else
                            PrintText = LSet("Estimate No : " & PrnBillNo, 20)
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                            SmallEng = New Font("Lucida Console", 12, FontStyle.Bold)
                            PrintText = "PURCHASE ESTIMATE"
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 350, ((CntPoint * 15) + TopS))
                        End If
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Bold)
                        CntPoint = CntPoint + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS), 760, (CntPoint * 15) + TopS)
                    End If
                    ' The header widths are the same as in the order layout's purchase section: 7,
                    ' 24, 4, 14, 10, 10 and 13.
                    SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                    TempStr(0) = LSet("Qty", 7)
                    TempStr(1) = LSet("Description", 24)
                    TempStr(2) = RSet("HSN", 4)
                    TempStr(6) = RSet("", 10)
                    TempStr(3) = RSet("Gross Wt", 14)
                    TempStr(4) = RSet("Less Wt", 10)
                    TempStr(5) = RSet("Net Wt", 10)
                    TempStr(7) = RSet("Amount", 13)
                    PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(5) & " " & TempStr(7)
                    CntPoint = CntPoint + 1
                    SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    CntPoint = CntPoint + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + TopS, 760, (CntPoint * 15) + TopS)

                    PrnTax = 0
                    If SALES = True Then
                        PrnDiscount = 0
                        PrnRndOff = 0
                    End If

                    ' Purchase rows are always scanned from the first grid row, and StartLine is
                    ' reset to do that.
                    StartLine = 0
                    For i As Integer = StartLine To DataSalView.RowCount - 2
                        If UCase(Trim(DataSalView.Item("RecIss", i).Value & "")) = "R" Then
                            If UCase(Trim(DataSalView.Item("BillType", i).Value & "")) = "SR" Then
                                TempStr(4) = RSet("", 10)
                            Else
                                TempStr(4) = RSet(Trim(DataSalView.Item("Wastage", i).Value & ""), 10)
                            End If
                            PrintText = Trim(DataSalView.Item(0, StartLine).Value & "")
                            TempStr(0) = LSet(Val(Trim(DataSalView.Item("Pieces", i).Value & "")), 7)
                            If UCase(Trim(DataSalView.Item("Metal", i).Value & "")) = "G" Then
                                TempStr(1) = LSet("WORN OUT GOLD", 24)
                            ElseIf UCase(Trim(DataSalView.Item("Metal", i).Value & "")) = "S" Then
                                TempStr(1) = LSet("WORN OUT SILVER", 24)
                            Else
                                TempStr(1) = LSet(Trim(DataSalView.Item("ItemName", i).Value & ""), 24)
                            End If

                            TempStr(2) = RSet("7106", 4)
                            TempStr(6) = RSet("", 10)
                            TempStr(3) = RSet(Trim(DataSalView.Item("Weight", i).Value & ""), 14)
                            TempStr(5) = RSet(Trim(DataSalView.Item("NetWeight", i).Value & ""), 10)
                            TempStr(7) = RSet(Trim(DataSalView.Item("Amount", i).Value & ""), 13)
                            PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(5) & " " & TempStr(7)
                            PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", i).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", i).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", i).Value & ""))

                            PrnPQty = PrnPQty + Val(Trim(DataSalView.Item("Pieces", i).Value & ""))
                            PrnPGrsWt = PrnPGrsWt + Val(Trim(DataSalView.Item("Weight", i).Value & ""))
                            PrnPLessWt = PrnPLessWt + Val(Trim(DataSalView.Item("Wastage", i).Value & ""))
                            PrnPNetWt = PrnPNetWt + Val(Trim(DataSalView.Item("NetWeight", i).Value & ""))

                            CntPoint = CntPoint + 1
                            SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                        End If
                        StartLine = StartLine + 1
                    Next
                    ' As in the order layout, the page limit is checked once, after the purchase
                    ' list.
                    If CntPoint > 40 Then
                        e.HasMorePages = True
                        Return
                    End If
                    CntPoint = CntPoint + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)

                    TempStr(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)
                    PrintText = ""

                    TempStr(0) = LSet(Val(PrnPQty), 7)
                    TempStr(1) = LSet("TOTAL", 24)
                    TempStr(2) = RSet("", 4)
                    TempStr(6) = RSet("", 10)
                    TempStr(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                    TempStr(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                    TempStr(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                    PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(5) & " " & TempStr(7)
                    CntPoint = CntPoint + 1
                    SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    CntPoint = CntPoint + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)

                    TempStr(0) = LSet("", 4)
                    TempStr(1) = LSet("", 24)
                    TempStr(2) = RSet("", 7)
                    TempStr(3) = RSet("", 14)
                    TempStr(4) = RSet("", 10)
                    TempStr(5) = RSet("", 10)
                    TempStr(6) = LSet("", 10)

                    ' Tax is split into two equal halves under fixed 2.5 % labels, and the Total
                    ' line then shows PrnTotal.
                    If Val(PrnTax) <> 0 Then
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(3) = LSet("", 21)
                        TempStr(4) = RSet("", 1)
                        TempStr(5) = RSet("", 1)
                        TempStr(6) = LSet("CGST 2.5 % ", 10)
                        TempStr(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(5) & " " & TempStr(6) & " " & TempStr(7)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                        CntPoint = CntPoint + 1
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(3) = LSet("", 21)
                        TempStr(4) = RSet("", 1)
                        TempStr(5) = RSet("", 1)
                        TempStr(6) = LSet("SGST 2.5 % ", 10)
                        TempStr(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(5) & " " & TempStr(6) & " " & TempStr(7)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))

                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        TempStr(6) = LSet("Total", 10)
                        TempStr(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    End If
                    If Val(PrnDiscount) <> 0 Then
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        TempStr(6) = LSet("Discount", 10)
                        TempStr(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    End If
                    ' The round-off prints negated because BillAmount subtracts it.
                    If Val(PrnRndOff) <> 0 Then
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        TempStr(6) = LSet("Round Off", 10)
                        TempStr(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    End If
                    ' BillAmount = PrnTotal - PrnRndOff - PrnDiscount. It is stored in
                    ' TotPurchaseAmount and also written out in words, rounded to whole units and
                    ' made positive.
                    If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        TempStr(6) = LSet("BillAmount", 10)
                        TempStr(7) = RSet(IIf((Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount)), "0.00")), 13)
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                        CntPoint = CntPoint + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftSpace - 27, (CntPoint * 15) + (TopS + 10), 760, (CntPoint * 15) + TopS + 10)
                        TotPurchaseAmount = Format((Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount)), "0.00")
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        If Val(TotPurchaseAmount) > 0 Then
                            TempStr(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            TempStr(0) = LSet("(" & conset.SKPer.NoToWord(Format((Val(TotPurchaseAmount) * -1), "0")) & ")", 74)
                        Else
                            TempStr(0) = LSet("", 74)
                        End If
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    Else
                        TotPurchaseAmount = Format((Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount)), "0.00")

                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 24)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        If Val(TotPurchaseAmount) > 0 Then
                            TempStr(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            TempStr(0) = LSet("(" & conset.SKPer.NoToWord(Format((Val(TotPurchaseAmount) * -1), "0")) & ")", 74)
                        Else
                            TempStr(0) = LSet("", 74)
                        End If
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(4) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                    End If
                    ' The payment lines here match the order layout's purchase section, with the
                    ' detail right-aligned in 32 characters.
                    For i As Integer = 0 To DataColl.RowCount - 2
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 13)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        PrintText = Trim(DataColl.Item(0, 0).Value & "")
                        TempStr(6) = RSet(Trim(DataColl.Item("Details", i).Value & ""), 32)
                        If UCase(Trim(DataColl.Item("RecIss", i).Value & "")) = "R" Then
                            If UCase(Trim(TempStr(6))) = "CASH" Then
                                TempStr(6) = RSet("TO PAY", 32)
                                TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                            ElseIf UCase(Trim(TempStr(6))) = "ORDER" Then
                                TempStr(6) = RSet("ORDER ADVANCE", 32)
                                TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                            Else
                                TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(TempStr(6))) = "CASH" Then
                                TempStr(6) = RSet("CASH RECEIVED", 32)
                            ElseIf UCase(Trim(TempStr(6))) = "ORDER" Then
                                TempStr(6) = RSet("ORDER ADVANCE", 32)
                            End If
                            TempStr(7) = RSet(Trim(DataColl.Item("Amounts", i).Value & ""), 13)
                        End If
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    Next
                    ' Clearing PURCHASE here stops a later call from printing the purchase block
                    ' again.
                    PURCHASE = False
                Else
                    ' Without a purchase, each payment line prints as one monospaced string.
                    For i As Integer = 0 To DataColl.RowCount - 2
                        TempStr(0) = LSet("", 4)
                        TempStr(1) = LSet("", 13)
                        TempStr(2) = RSet("", 7)
                        TempStr(3) = RSet("", 14)
                        TempStr(4) = RSet("", 10)
                        TempStr(5) = RSet("", 10)
                        PrintText = Trim(DataColl.Item(0, 0).Value & "")
                        TempStr(6) = RSet(Trim(DataColl.Item("Details", i).Value & ""), 32)
                        If UCase(Trim(DataColl.Item("RecIss", i).Value & "")) = "R" Then
                            If UCase(Trim(TempStr(6))) = "CASH" Then
                                TempStr(6) = RSet("TO PAY", 32)
                                TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                            ElseIf UCase(Trim(TempStr(6))) = "REPAIR DELIVERY" Then
                                ' A detail of REPAIR DELIVERY is skipped by Continue For on either
                                ' side of the grid, and it does not move the cursor.
                                Continue For
                            Else
                                TempStr(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", i).Value & "")) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(TempStr(6))) = "CASH" Then
                                TempStr(6) = RSet("CASH RECEIVED", 32)
                            ElseIf UCase(Trim(TempStr(6))) = "REPAIR DELIVERY" Then
                                Continue For
                            End If
                            TempStr(7) = RSet(Trim(DataColl.Item("Amounts", i).Value & ""), 13)
                        End If
                        PrintText = TempStr(0) & " " & TempStr(1) & " " & TempStr(2) & " " & TempStr(3) & " " & TempStr(6) & " " & TempStr(7)
                        CntPoint = CntPoint + 1
                        SmallEng = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrintText, SmallEng, Brushes.Black, LeftSpace + 5, ((CntPoint * 15) + TopS))
                    Next
                End If
                ' Seven company codes get signature captions at the fixed row 48 of the 20-unit
                ' grid, at y = 48 * 20 + 30 = 990, with x = 55 and x = 600. Their position does
                ' not depend on where the content ended.
                If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                    CntPoint = 48
                    PrintText = "Receiver Signature"
                    e.Graphics.DrawString(PrintText, TextFontLTB1, Brushes.Black, 55, (CntPoint * 20) + TopS)
                    PrintText = "Customer Signature"
                    e.Graphics.DrawString(PrintText, TextFontLTB1, Brushes.Black, 600, (CntPoint * 20) + TopS)
                End If
                ' Setting CntPoint to 52 and HasMorePages to False ends the print job after this
                ' page.
                CntPoint = 52
                e.HasMorePages = False
            End If
        End If
    End Sub


End Class
