' Draws the printed order-delivery bill into the print page graphics, one page per call, from the
' sales grid DataSalView, one customer row, the collection grid DataColl and sums from the
' cardtrans table. Each call draws the same top area first: a company header chosen by compcode,
' the rate and bill-number block, and the customer address. It then draws the sales table (rows
' not marked R), the purchase or exchange table (rows marked R), payment lines, an optional cash
' denomination box and a signature footer. Form-level flags, StartLine and the Prn* sums carry
' progress from one call to the next.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ' From FrmOrderDelivery: the laser bill that RecPrint prints through SKPrint2.
    ''' <summary>
    ''' Draws one page of the order-delivery bill. The same handler is called again for each further
    ''' page while HasMorePages is True. State that must carry over between pages lives outside this
    ''' method: StartLine, SalesP, PURCHASE, PrintCashDenomination and the Prn* running sums. On a
    ''' second call, the header, rates and customer block are drawn again. Then the sections whose
    ''' flags are still set pick up where they stopped.
    ''' </summary>
    Private Sub SKPrint2_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint2.PrintPage
        Dim FPen As Pen
        Dim FStrDrawFormat, SFormat, TSFormat As StringFormat
        Dim FRectan As RectangleF
        ' Two families of BebasNeue-Bold fonts run from 6 to 14 points, each in regular and bold.
        ' Table rows use FontRST (9 pt), column headings use FontRSTB, and the rate and customer
        ' blocks use FFont (10 pt). The fonts are created by family name, so GDI+ substitutes a
        ' default face when the named font is not installed, and the column widths below then hold
        ' different text.
        Dim FontR, FontRB, FontRT, FontRTB, FontRS, FontRSB, FontRST, FontRSTB As Font
        Dim FFont, FFontB, FFontM, FFontMB, FFontL, FFontLB, FFontVL, FFontVLB As Font
        Dim CompFont, CurFontAdd1, CurFontAdd2, CurFontAdd3, CurFontAdd4 As Font
        Dim CurFont, CurFontT As Font
        Dim FBrush As SolidBrush

        Dim mySqlDataReader As SqlClient.SqlDataReader
        Dim StrPrint As String = ""
        Dim BillAmount As Double
        ' All coordinates are page units. FirstLineFeed is the top offset added to every y, and
        ' ColX is the left reference for x. LineCount is a row index turned into y as LineCount*20
        ' + 30 in the rate and customer blocks, and as LineCount*15 + 30 in the tables. For
        ' example, table row 13 sits at y = 13*15 + 30 = 225.
        Dim FirstLineFeed As Integer = 30
        Dim ColX As Integer = 60
        Dim LineCount As Integer = 0

        ' Three alignments are used throughout: SFormat left-aligned for text, TSFormat
        ' right-aligned so numbers line up on the column's right edge, and FStrDrawFormat centered
        ' for titles. LineLimit lays out only whole lines that fit the rectangle, so text too tall
        ' for its box is left out instead of half-drawn.
        SFormat = New StringFormat
        SFormat.Alignment = StringAlignment.Near
        SFormat.FormatFlags = StringFormatFlags.LineLimit
        TSFormat = New StringFormat
        TSFormat.Alignment = StringAlignment.Far
        TSFormat.FormatFlags = StringFormatFlags.LineLimit
        FStrDrawFormat = New StringFormat
        FStrDrawFormat.Alignment = StringAlignment.Center
        FStrDrawFormat.FormatFlags = StringFormatFlags.LineLimit

        FRectan = New RectangleF(80, 0, 150, 15)
        FPen = New Pen(Drawing.Color.Black, 1)

        FontR = New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        FontRB = New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        FontRT = New Font("BebasNeue-Bold", 7, FontStyle.Regular)
        FontRTB = New Font("BebasNeue-Bold", 7, FontStyle.Bold)
        FontRS = New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        FontRSB = New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        FontRST = New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        FontRSTB = New Font("BebasNeue-Bold", 9, FontStyle.Bold)

        FFont = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        FFontB = New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        FFontM = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        FFontMB = New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        FFontL = New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        FFontLB = New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        FFontVL = New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        FFontVLB = New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        ' CompFont (Times New Roman 16 bold) is used for the company name and the SALES, PURCHASE
        ' and EXCHANGE titles. CurFontAdd2 is used for BottomPrintText. CurFontT, set just below,
        ' is the 8-point Lucida used for the TaxArray side lines beside the summary rows.
        CompFont = New Font("Times New Roman", 16, FontStyle.Bold)
        CurFontAdd2 = New Font("Times New Roman", 12, FontStyle.Bold)
        CurFontAdd1 = New Font("Times New Roman", 12, FontStyle.Regular)
        CurFontAdd4 = New Font("Times New Roman", 14, FontStyle.Bold)
        CurFontAdd3 = New Font("Times New Roman", 14, FontStyle.Regular)
        CurFont = New Font("Lucida Console", 10, FontStyle.Bold)
        FBrush = New SolidBrush(Color.Black)

        CurFontT = New Font("Lucida Console", 8, FontStyle.Regular)

        Dim I, K, M, O, R As Integer
        Dim K1 As Integer

        ' The company header is picked by compcode. Each branch centers its lines in a 675-wide
        ' box starting at x = ColX + 5 = 65, stepping LineCount from 0. For a one-line address the
        ' name sits at y = 30, the address at 60, the phone at 3*15 + 35 = 80, the GSTIN at 4*15 +
        ' 40 = 100 and the gray rule at 6*15 + 40 = 130. A compcode that matches no branch gets no
        ' header text, while every block below still prints.
        If UCase(Trim(compcode)) = "SRRA7" Then
            StrPrint = "SAMPLE ORNAMENTS ONE"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, CompFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            StrPrint = "1, Example Street, Sample Town - 600 001."
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "PH : 00000 00001, 00000 00002"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 5), 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "GSTIN : 00AAAAA0000A1Z1"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 10), 675, 40)
            e.Graphics.DrawString(StrPrint, FFontL, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))

        ElseIf UCase(Trim(compcode)) = "SRRB8" Then
            ' Three image files are reloaded from SKCurDir on every page call. They are drawn
            ' before the header text, so the text lands on top of them. The two small images are
            ' 20 by 15 each, at (45, 15) and (45, 30).
            PhotoPictureLogo.Load(SKCurDir + "/CompLogo1.png")
            PhotoPictureLogo.Refresh()
            e.Graphics.DrawImage(PhotoPictureLogo.Image, ColX - 15, 15, 20, 15)

            PhotoPictureLogo1.Load(SKCurDir + "/CompLogo2.png")
            PhotoPictureLogo1.Refresh()
            e.Graphics.DrawImage(PhotoPictureLogo1.Image, ColX - 15, 30, 20, 15)

            PhotoPictureLogo2.Load(SKCurDir + "/CompLogo.png")
            PhotoPictureLogo2.Refresh()
            ' The main image spans 225 by 175 from x = 60 - 15 - 35 - 10 = 0 and y = 5. It reaches
            ' down past the GSTIN line at y = 100 and the rule at y = 130.
            e.Graphics.DrawImage(PhotoPictureLogo2.Image, ColX - 15 - 35 - 10, 5, 225, 175)
            StrPrint = "SAMPLE ORNAMENTS TWO"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, CompFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            StrPrint = "2, Example Road, Sample Town - 600 002."
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "CELL : 00000 00003"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 5), 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "GSTIN : 00AAAAA0000A1Z2"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 10), 675, 40)
            e.Graphics.DrawString(StrPrint, FFontL, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))
        ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Then
            StrPrint = "Sample Traders Co"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, CompFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            StrPrint = "3, Example Nagar,"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "Sample Town - 600 003."
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "CELL : +00-00000-00004"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 5), 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "GSTIN : 00AAAAA0000A1Z3"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 10), 675, 40)
            e.Graphics.DrawString(StrPrint, FFontL, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))

        ElseIf UCase(Trim(compcode)) = "SRRB2" Then
            StrPrint = "SAMPLE ORNAMENTS THREE"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, CompFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            StrPrint = "4, Example Road, Sample Town - 600 004."
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "CELL : 00000 00005"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 5), 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "GSTIN : 00AAAAA0000A1Z4"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 10), 675, 40)
            e.Graphics.DrawString(StrPrint, FFontL, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))

        ElseIf UCase(Trim(compcode)) = "SRRP0" Then
            StrPrint = "SAMPLE ORNAMENTS FOUR"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, CompFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            StrPrint = "5, Example Main Road, Sample Town - 600 005."
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "PH : 0000 - 000 0006, 00000 00007, 00000 00008"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 5), 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "GSTIN : 00AAAAA0000A1Z5"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 10), 675, 40)
            e.Graphics.DrawString(StrPrint, FFontL, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))

        ElseIf UCase(Trim(compcode)) = "AEJ12" Then
            ' This branch draws a 100 by 100 logo covering x 75 to 175 and y 15 to 115, beside the
            ' centered name and address lines.
            PhotoPictureLogo.Load(SKCurDir + "/CompLogo.jpg")
            PhotoPictureLogo.Refresh()
            e.Graphics.DrawImage(PhotoPictureLogo.Image, ColX + 15, 15, 100, 100)
            StrPrint = "SAMPLE ORNAMENTS FIVE"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, CompFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            StrPrint = "6, Example Complex, Sample Town - 600 006."
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "PH : 0000 - 0000009"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 5), 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "GSTIN : 00AAAAA0000A1Z6"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 10), 675, 40)
            e.Graphics.DrawString(StrPrint, FFontL, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))

        ElseIf UCase(Trim(compcode)) = "SRRC4" Then
            StrPrint = "SAMPLE ORNAMENTS SIX"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, CompFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            StrPrint = "7, Example Road, Sample Town - 600 007."
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            StrPrint = "PH : 0000-000010, 00000 00011"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 5), 675, 40)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount += 1
            ' In this header the GSTIN and PAN share one centered line in the 12-point face. The
            ' 675-wide box leaves room for both on that line.
            StrPrint = "GSTIN : 00AAAAA0000A1Z7. PAN NO : AAAAA0001A"
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + (FirstLineFeed + 10), 675, 40)
            e.Graphics.DrawString(StrPrint, FFontL, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            LineCount = LineCount + 2
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))

        End If
        ' LineCount is reset to a fixed row whatever the header branch drew, so the rate block
        ' always starts at row 6 on the 20-unit pitch. Gold rate is at y = 6*20 + 30 = 150, then
        ' silver rate at 170, bill number at 190 and bill date at 210. Each row has its label at x
        ' = 500, a colon at 600 and the value at 610.
        LineCount = 2
        LineCount = LineCount + 4

        StrPrint = "GOLD RATE"
        FRectan = New RectangleF(ColX + 440, LineCount * 20 + FirstLineFeed, 100, 20)
        e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        StrPrint = ":"
        FRectan = New RectangleF(ColX + 440 + 100, LineCount * 20 + FirstLineFeed, 10, 20)
        e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        ' PrnGRate and PrnSRate are shown with two decimals, so a rate of 5000 prints as 5000.00
        ' and a blank rate as 0.00.
        StrPrint = Format(PrnGRate, "0.00")
        FRectan = New RectangleF(ColX + 440 + 110, LineCount * 20 + FirstLineFeed, 100, 20)
        e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        LineCount = LineCount + 1
        StrPrint = "SILVER RATE"
        FRectan = New RectangleF(ColX + 440, LineCount * 20 + FirstLineFeed, 100, 20)
        e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        StrPrint = ":"
        FRectan = New RectangleF(ColX + 440 + 100, LineCount * 20 + FirstLineFeed, 10, 20)
        e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        StrPrint = Format(PrnSRate, "0.00")
        FRectan = New RectangleF(ColX + 440 + 110, LineCount * 20 + FirstLineFeed, 100, 20)
        e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        LineCount = LineCount + 1
        StrPrint = "BILL NO"
        FRectan = New RectangleF(ColX + 440, LineCount * 20 + FirstLineFeed, 100, 20)
        e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        StrPrint = ":"
        FRectan = New RectangleF(ColX + 440 + 100, LineCount * 20 + FirstLineFeed, 10, 20)
        e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        ' The bill number is the trimmed StrCompanyPrefix followed directly by PrnBillNo, with no
        ' separator. Its value box is 150 wide instead of the 100 used for the rates.
        StrPrint = Trim(StrCompanyPrefix) & PrnBillNo
        FRectan = New RectangleF(ColX + 440 + 110, LineCount * 20 + FirstLineFeed, 150, 20)
        e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        LineCount = LineCount + 1
        StrPrint = "BILL DATE"
        FRectan = New RectangleF(ColX + 440, LineCount * 20 + FirstLineFeed, 100, 20)
        e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        StrPrint = ":"
        FRectan = New RectangleF(ColX + 440 + 100, LineCount * 20 + FirstLineFeed, 10, 20)
        e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        StrPrint = PrnBillDate
        ' Both lists append PrnBillUpTime after one space, so for these compcodes the value reads
        ' as the date, a space, then the time. Any other compcode prints the date alone. The value
        ' box widens to 200 to hold the longer text.
        If UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Then
            StrPrint = StrPrint + " " & PrnBillUpTime
        ElseIf UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            StrPrint = StrPrint + " " & PrnBillUpTime
        End If
        FRectan = New RectangleF(ColX + 440 + 110, LineCount * 20 + FirstLineFeed, 200, 20)
        e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        ' For these compcodes a PAN row is drawn one 20-unit row below the bill date, at (9 +
        ' 1)*20 + 30 = 230, without advancing LineCount. Its value is fixed text in the code, not
        ' read from the customer or the bill.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            StrPrint = "PAN NO"
            FRectan = New RectangleF(ColX + 440, (LineCount + 1) * 20 + FirstLineFeed, 100, 30)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
            StrPrint = ":"
            FRectan = New RectangleF(ColX + 440 + 100, (LineCount + 1) * 20 + FirstLineFeed, 10, 30)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
            StrPrint = "AAAAA0002A"
            FRectan = New RectangleF(ColX + 440 + 110, (LineCount + 1) * 20 + FirstLineFeed, 150, 30)
            e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
        End If
        ' The customer block restarts the row count on the left side of the page, so it runs
        ' beside the rate block instead of below it.
        LineCount = 2
        ' The customer code comes from the TCusCode cell of the first grid row. Val turns blank or
        ' non-numeric text into 0. The code is passed to SKReader as a query parameter, not
        ' spliced into the SQL text, and only the first returned row is used.
        mySqlDataReader = SKReader("Select * from customer with (nolock) where cuscode=@CusCode", MainCon, "@CusCode", Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")))
        If mySqlDataReader.Read Then
            ' When a row is found, the name lands on row 6 (y = 150), level with GOLD RATE. Each
            ' address line that follows adds one 20-unit row.
            LineCount = LineCount + 4

            ' Appending an empty string turns a DBNull column into "" before Trim. A blank
            ' salutation is replaced by Mr/Ms, so the line reads, for example, "Mr/Ms : " followed
            ' by the customer name, in bold.
            StrPrint = IIf(Trim(mySqlDataReader.Item("Salutation") & "") = "", "Mr/Ms", Trim(mySqlDataReader.Item("Salutation") & "")) & " : " & mySqlDataReader.Item("Cusname") & ""
            FRectan = New RectangleF(ColX + 5, (LineCount) * 20 + FirstLineFeed, 475, 25)
            e.Graphics.DrawString(StrPrint, FFontB, System.Drawing.Brushes.Black, FRectan, SFormat)
            CurFont = New Font("Lucida Console", 9, FontStyle.Bold)
            ' Each optional line below is drawn, and LineCount advanced, only when its text is not
            ' blank. Missing address parts therefore leave no empty rows and the block shrinks to
            ' fit.
            StrPrint = Trim(mySqlDataReader.Item("Cof") & "")
            If Not Trim(StrPrint) = "" Then
                LineCount = LineCount + 1
                FRectan = New RectangleF(ColX + 5, (LineCount) * 20 + FirstLineFeed, 475, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
            End If
            StrPrint = ""
            ' Two fields are joined with a comma only when both have text. DoorNo "12" and Add1
            ' "Main St" give "12, Main St". DoorNo "12" with a blank Add1 gives just "12", and a
            ' blank DoorNo gives Add1 alone.
            StrPrint = Trim(mySqlDataReader.Item("DoorNo") & "")
            If Not Trim(StrPrint) = "" And Not Trim(mySqlDataReader.Item("Add1") & "") = "" Then
                StrPrint = StrPrint + ", "
            End If
            StrPrint = StrPrint + Trim(mySqlDataReader.Item("Add1") & "")
            If Not Trim(StrPrint) = "" Then
                LineCount = LineCount + 1
                FRectan = New RectangleF(ColX + 5, (LineCount) * 20 + FirstLineFeed, 475, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
            End If
            StrPrint = Trim(mySqlDataReader.Item("Add2") & "")
            If Not Trim(StrPrint) = "" And Not Trim(mySqlDataReader.Item("add3") & "") = "" Then
                StrPrint = StrPrint + ", "
            End If
            StrPrint = Trim(StrPrint) + Trim(mySqlDataReader.Item("add3") & "")
            If Not Trim(StrPrint) = "" Then
                LineCount = LineCount + 1
                FRectan = New RectangleF(ColX + 5, (LineCount) * 20 + FirstLineFeed, 475, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
            End If
            StrPrint = ""
            ' Area, City, Pincode and State build one line, with a hyphen before the pincode. Area
            ' "North", City "Town", Pincode "600001" and a blank State give "North, Town-600001"
            ' followed by a space. With every part blank the text trims to nothing and the line is
            ' skipped.
            StrPrint = Trim(mySqlDataReader.Item("Area") & "")
            If Not Trim(StrPrint) = "" And Not Trim(mySqlDataReader.Item("City") & "") = "" Then
                StrPrint = StrPrint + ", "
            End If
            StrPrint = Trim(StrPrint) + Trim(mySqlDataReader.Item("City") & "")
            If Not Trim(StrPrint) = "" And Not Trim(mySqlDataReader.Item("Pincode") & "") = "" Then
                StrPrint = StrPrint + "-"
            End If
            StrPrint = Trim(StrPrint) + Trim(mySqlDataReader.Item("Pincode") & "")
            If Not Trim(StrPrint) = "" And Not Trim(mySqlDataReader.Item("State") & "") = "" Then
                StrPrint = StrPrint + ", "
            End If
            StrPrint = Trim(StrPrint) + " " + Trim(mySqlDataReader.Item("State") & "")
            ' A line that trims to empty, or to a lone "-", is left out and LineCount stays where
            ' it was.
            If Not Trim(StrPrint) = "" And Not Trim(StrPrint) = "-" Then
                LineCount = LineCount + 1
                FRectan = New RectangleF(ColX + 5, (LineCount) * 20 + (FirstLineFeed), 475, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
            End If
            ' Cell and Phone are joined with a comma, then State is appended again after another
            ' comma. Cell "98", no Phone and State "X" give "98, X". With only State set the line
            ' still prints " X", so the state can appear on both this line and the one before.
            StrPrint = Trim(mySqlDataReader.Item("Cell") & "")
            If Not Trim(StrPrint) = "" And Not Trim(mySqlDataReader.Item("Phone") & "") = "" Then
                StrPrint = StrPrint + ", "
            End If
            StrPrint = Trim(StrPrint) + Trim(mySqlDataReader.Item("Phone") & "")
            If Not Trim(StrPrint) = "" And Not Trim(mySqlDataReader.Item("State") & "") = "" Then
                StrPrint = StrPrint + ", "
            End If
            StrPrint = Trim(StrPrint) + " " + Trim(mySqlDataReader.Item("State") & "")
            If Not Trim(StrPrint) = "" Then
                LineCount = LineCount + 1
                FRectan = New RectangleF(ColX + 5, (LineCount) * 20 + (FirstLineFeed), 475, 20)
                e.Graphics.DrawString(StrPrint, FFont, System.Drawing.Brushes.Black, FRectan, SFormat)
            End If

            ' The GSTIN and PAN labels are added only for non-blank values, and a comma joins them
            ' when both exist. GstNos "G1" and PanNo "P1" give "GSTIN : G1, PAN NO : P1", drawn
            ' bold.
            StrPrint = Trim(mySqlDataReader.Item("GstNos") & "")
            If Not Trim(mySqlDataReader.Item("GstNos") & "") = "" Then StrPrint = "GSTIN : " + Trim(mySqlDataReader.Item("GstNos") & "")
            If Not Trim(StrPrint) = "" And Not Trim(mySqlDataReader.Item("PanNo") & "") = "" Then
                StrPrint = StrPrint + ", "
            End If
            If Not Trim(mySqlDataReader.Item("PanNo") & "") = "" Then StrPrint = StrPrint + "PAN NO : " + Trim(mySqlDataReader.Item("PanNo") & "")
            If Not Trim(StrPrint) = "" Then
                LineCount = LineCount + 1
                FRectan = New RectangleF(ColX + 5, (LineCount) * 20 + FirstLineFeed, 475, 20)
                e.Graphics.DrawString(StrPrint, FFontB, System.Drawing.Brushes.Black, FRectan, SFormat)
            End If
        Else
            ' Without a customer row the count moves to row 6 only; the clamp below then pushes it
            ' further.
            LineCount = LineCount + 4
        End If
        ' PrnRowArr is a shared row buffer for both tables. In the sales table, slot 0 holds the
        ' quantity, 1 the description, 2 the HSN code, 6 the gross weight, 3 the less weight, 4
        ' the net weight and 7 the amount. The purchase table moves gross, less and net weight to
        ' slots 3, 4 and 5. Slots 8 to 10 are never written.
        Dim PrnRowArr(0 To 10) As String

        ' From here on, rows use a 15-unit pitch instead of 20. The clamp makes the body start at
        ' row 15 or later: a short customer block leaves LineCount at 12, the two increments give
        ' 15, and the rule is drawn at y = 15*15 + 40 = 265.
        If LineCount < 12 Then LineCount = 12
        LineCount += 1
        LineCount += 2
        BillAmount = 0
        e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + FirstLineFeed + 10)
        ' PrintCashDenomination is set to 1 only at CashDen1, just before that block checks for
        ' room. If the box did not fit, the next page call redraws the header, rates and customer
        ' block, then jumps straight back to the box and passes over every table. Nothing in this
        ' handler sets the flag back to 0.
        If PrintCashDenomination = 1 Then GoTo CashDen1
        ' SalesP gates the sales table and its summary. It becomes False once this block finishes,
        ' so later page calls pass it by. The overflow Return happens before that point, so the
        ' following call enters again with the Prn* sums intact.
        If SalesP = True Then

            LineCount = LineCount + 1
            StrPrint = "SALES"
            ' Section titles use the 16-point CompFont in the same centered 675-wide box as the
            ' company name, and each takes two rows.
            FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
            e.Graphics.DrawString(StrPrint, CompFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)

            CurFont = New Font("Lucida Console", 9, FontStyle.Bold)
            LineCount = LineCount + 2
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + FirstLineFeed, 760, LineCount * 15 + FirstLineFeed)
            LineCount = LineCount + 1
            ' Headings, item rows and summary rows share one column layout. QTY is at x = 65 (50
            ' wide), DESCRIPTION at 120 (195), HSN CODE at 315 (75), GROSS WT at 390 (90), the
            ' less-weight column at 480 (80), NET WT at 560 (90) and AMOUNT at 650 (105). The
            ' right edge is therefore 755. Numeric columns use the right-aligned TSFormat.
            StrPrint = "QTY"
            FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)

            e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, SFormat)
            StrPrint = "DESCRIPTION"
            FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
            e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, SFormat)
            StrPrint = "HSN CODE"
            FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
            e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, SFormat)
            StrPrint = "GROSS WT"
            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 90, 20)
            e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, TSFormat)
            ' For SRRV0 and SRR11, the 80-wide less-weight heading is replaced by a 60-wide V.A
            ' heading at 480 and a 45-wide HM heading at 540. NET WT and AMOUNT keep their usual
            ' positions.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                StrPrint = "V.A"
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90, LineCount * 15 + FirstLineFeed, 60, 20)
                e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, TSFormat)


                StrPrint = "HM"
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 60, LineCount * 15 + FirstLineFeed, 45, 20)
                e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, TSFormat)
            Else
                StrPrint = "STONE WT"
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90, LineCount * 15 + FirstLineFeed, 80, 20)
                e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, TSFormat)
            End If


            StrPrint = "NET WT"
            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80, LineCount * 15 + FirstLineFeed, 90, 20)
            e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = "AMOUNT"
            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
            e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, TSFormat)
            LineCount = LineCount + 1
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + FirstLineFeed, 760, LineCount * 15 + FirstLineFeed)
            I = 0
            With DataSalView
                ' The loop resumes at StartLine and stops one short of the last grid row.
                ' StartLine advances for every visited row, drawn or not. The For bound is read
                ' once at entry, so after a full pass StartLine equals RowCount - 1.
                For I = StartLine To .RowCount - 2
                    ' Rows marked R in RecIss belong to the purchase or exchange table and are
                    ' skipped here, though StartLine still moves past them.
                    If Not UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                        ' Sno 0 marks a main item row with its own quantity, weights and amount.
                        ' Any other Sno value is treated as a detail row and handled through
                        ' DiaStone in the Else branch.
                        If Val(Trim(.Item("Sno", I).Value & "")) = 0 Then
                            LineCount = LineCount + 1
                            ' Val normalises the pieces text, so "2.0" prints as 2 and a blank
                            ' cell prints as 0.
                            PrnRowArr(0) = (Val(Trim(.Item("Pieces", I).Value & "")))
                            StrPrint = PrnRowArr(0)
                            FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
                            ' For metal S, the first two characters of StockType go in parentheses
                            ' before the item name: StockType "ABC" and ItemName "Ring" give
                            ' "(AB)Ring". A blank StockType leaves the name on its own.
                            If UCase(Trim(.Item("Metal", I).Value & "")) = "S" Then
                                If Not Trim(.Item("StockType", I).Value & "") = "" Then
                                    PrnRowArr(1) = "(" + Mid(Trim(.Item("StockType", I).Value & ""), 1, 2) + ")" & Trim(.Item("ItemName", I).Value & "")

                                Else
                                    PrnRowArr(1) = Trim(.Item("ItemName", I).Value & "")
                                End If
                                StrPrint = PrnRowArr(1)
                                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                                ' A row's own HSNCode always wins; a default applies only when the
                                ' cell is blank. RSet pads or cuts text to four characters, so the
                                ' four-character default comes out unchanged.
                                If Not (Trim(.Item("HSNCode", I).Value & "") = "") Then
                                    PrnRowArr(2) = Trim(.Item("HSNCode", I).Value & "")
                                Else
                                    PrnRowArr(2) = RSet("7114", 4)
                                End If
                            Else
                                PrnRowArr(1) = Trim(.Item("ItemName", I).Value & "")
                                StrPrint = PrnRowArr(1)
                                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
                                If Not (Trim(.Item("HSNCode", I).Value & "") = "") Then
                                    PrnRowArr(2) = Trim(.Item("HSNCode", I).Value & "")
                                Else
                                    ' For these compcodes, the default code depends on Metal: G, D
                                    ' and P each have their own eight-digit code, and anything
                                    ' else gets "7113". For every other compcode, a non-S row with
                                    ' a blank HSNCode defaults to "7113".
                                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Then
                                        If UCase(Trim(.Item("Metal", I).Value & "")) = "G" Then
                                            PrnRowArr(2) = "71131910"
                                        ElseIf UCase(Trim(.Item("Metal", I).Value & "")) = "D" Then
                                            PrnRowArr(2) = "71021000"
                                        ElseIf UCase(Trim(.Item("Metal", I).Value & "")) = "P" Then
                                            PrnRowArr(2) = "71131950"
                                        Else
                                            PrnRowArr(2) = "7113"
                                        End If

                                    Else
                                        PrnRowArr(2) = RSet("7113", 4)
                                    End If
                                End If
                            End If
                            StrPrint = PrnRowArr(2)
                            FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
                            ' Weights and the amount print as the grid text, not reformatted, so
                            ' the decimals shown are whatever the cell holds.
                            PrnRowArr(6) = Trim(.Item("Weight", I).Value & "")
                            StrPrint = PrnRowArr(6)
                            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 90, 20)
                            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                            PrnRowArr(3) = Trim(.Item("LessWeight", I).Value & "")
                            ' For SRRV0 and SRR11, the 480 column shows a computed V.A percentage
                            ' instead of the less weight. The less weight is still added to
                            ' PrnSLessWt below, although their TOTAL row leaves that column blank.
                            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then


                                ' The V.A figure is computed only for gold rows with a non-zero
                                ' Wastage. It first strips tax, stone, diamond, HM and making
                                ' charge from the row total. For example, Total 55000, Tax 1500,
                                ' StoneAmt 0, DiamondAmt 0, HM 45 and MakCharge 455 leave 53000.
                                If UCase(Trim(.Item("Metal", I).Value & "")) = "G" And Not Val(Trim(.Item("Wastage", I).Value & "")) = 0 Then
                                    Dim MC1 As Double = 0
                                    MC1 = Val(Trim(.Item("Total", I).Value & "")) - Val(Val(Trim(.Item("Tax", I).Value & "")) + Val(Trim(.Item("StoneAmt", I).Value & "")) + Val(Trim(.Item("DiamondAmt", I).Value & "")) + Val(Trim(.Item("HM", I).Value & "")) + Val(Trim(.Item("MakCharge", I).Value & "")))
                                    ' The remainder, NetWeight and Rate are all checked for zero
                                    ' before dividing. Continuing the example: 53000 / NetWeight
                                    ' 10 = 5300 per gram, minus Rate 5000 gives 300, divided by
                                    ' 5000 gives 0.06, and times 100 prints "6.00 %".
                                    If Not Trim(MC1) = 0 And Not Val(Trim(.Item("NetWeight", I).Value & "")) = 0 And Not Val(Trim(.Item("Rate", I).Value & "")) = 0 Then
                                        MC1 = Val(MC1) / Val(Trim(.Item("NetWeight", I).Value & ""))
                                        MC1 = MC1 - Val(Trim(.Item("Rate", I).Value & ""))
                                        MC1 = MC1 / Val(Trim(.Item("Rate", I).Value & ""))
                                        ' Format returns text, which is converted back into the
                                        ' Double and so rounds the value to two decimals. A result
                                        ' that rounds to 0.00 prints nothing.
                                        MC1 = Format(Val(Val(MC1) * 100), "0.00")
                                        If Not Val(MC1) = 0 Then
                                            StrPrint = Format(Val(MC1), "0.00") & " %"
                                            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90, LineCount * 15 + FirstLineFeed, 60, 20)
                                            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                                        End If
                                    End If
                                End If
                            Else
                                StrPrint = PrnRowArr(3)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90, LineCount * 15 + FirstLineFeed, 80, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                            End If

                            PrnRowArr(4) = Trim(.Item("Wastage", I).Value & "")
                            PrnRowArr(5) = ""
                            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then

                                ' The HM column shows the row's HM with no decimals, so 45.6
                                ' prints as 46. A zero HM leaves the cell blank.
                                If Not (Val(.Item("HM", I).Value & "") = 0) Then
                                    StrPrint = Format(Val(.Item("HM", I).Value & ""), "0")
                                    FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 60, LineCount * 15 + FirstLineFeed, 45, 20)
                                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                                End If
                            End If
                            PrnRowArr(4) = Trim(.Item("NetWeight", I).Value & "")
                            StrPrint = PrnRowArr(4)
                            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80, LineCount * 15 + FirstLineFeed, 90, 20)
                            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                            PrnRowArr(7) = Trim(.Item("Amount", I).Value & "")
                            StrPrint = PrnRowArr(7)
                            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                            ' The extra line under an item depends on compcode. For the five
                            ' listed compcodes, a non-zero HM adds a hallmark line whether or not
                            ' DealerTagID is set; it is 400 wide here and 195 wide in the no-tag
                            ' branch. Other compcodes print "Huid No : " with the tag, and only
                            ' when DealerTagID has text. Each extra line adds one row.
                            If Not Trim(.Item("DealerTagID", I).Value & "") = "" Then
                                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Then
                                    If Not (Val(.Item("HM", I).Value & "") = 0) Then
                                        Dim Prn_Haudmark0 As String = ""
                                        ' The first non-zero value among HMPCS, HMGM, HMFIX and
                                        ' HMPER picks the wording. HMPCS 0 and HMGM 45 give
                                        ' "Hallmark : 45.00/Gm". HMFIX carries no unit, and HMPER
                                        ' ends in "%". When all four are zero, no line is drawn.
                                        If Not (Val(.Item("HMPCS", I).Value & "") = 0) Then
                                            Prn_Haudmark0 = IIf(Val(.Item("HMPCS", I).Value & "") = 0, "", "Hallmark : " & Format(Val(.Item("HMPCS", I).Value & ""), "0.00") & "/Pcs")
                                        ElseIf Not (Val(.Item("HMGM", I).Value & "") = 0) Then
                                            Prn_Haudmark0 = IIf(Val(.Item("HMGM", I).Value & "") = 0, "", "Hallmark : " & Format(Val(.Item("HMGM", I).Value & ""), "0.00") & "/Gm")
                                        ElseIf Not (Val(.Item("HMFIX", I).Value & "") = 0) Then
                                            Prn_Haudmark0 = IIf(Val(.Item("HMFIX", I).Value & "") = 0, "", "Hallmark : " & Format(Val(.Item("HMFIX", I).Value & ""), "0.00"))
                                        ElseIf Not (Val(.Item("HMPER", I).Value & "") = 0) Then
                                            Prn_Haudmark0 = IIf(Val(.Item("HMPER", I).Value & "") = 0, "", "Hallmark : " & Format(Val(.Item("HMPER", I).Value & ""), "0.00") & "%")
                                        Else
                                            Prn_Haudmark0 = ""
                                        End If

                                        If Not Trim(Prn_Haudmark0) = "" Then
                                            LineCount += 1
                                            StrPrint = Trim(Prn_Haudmark0)
                                            FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 400, 20)
                                            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
                                        End If
                                    End If
                                Else
                                    LineCount = LineCount + 1
                                    FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                                    e.Graphics.DrawString("Huid No : " & Trim(.Item("DealerTagID", I).Value & ""), FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
                                End If
                            Else
                                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Then
                                    If Not (Val(.Item("HM", I).Value & "") = 0) Then
                                        Dim Prn_Haudmark1 As String = ""
                                        If Not (Val(.Item("HMPCS", I).Value & "") = 0) Then
                                            Prn_Haudmark1 = IIf(Val(.Item("HMPCS", I).Value & "") = 0, "", "Hallmark : " & Format(Val(.Item("HMPCS", I).Value & ""), "0.00") & "/Pcs")
                                        ElseIf Not (Val(.Item("HMGM", I).Value & "") = 0) Then
                                            Prn_Haudmark1 = IIf(Val(.Item("HMGM", I).Value & "") = 0, "", "Hallmark : " & Format(Val(.Item("HMGM", I).Value & ""), "0.00") & "/Gm")
                                        ElseIf Not (Val(.Item("HMFIX", I).Value & "") = 0) Then
                                            Prn_Haudmark1 = IIf(Val(.Item("HMFIX", I).Value & "") = 0, "", "Hallmark : " & Format(Val(.Item("HMFIX", I).Value & ""), "0.00"))
                                        ElseIf Not (Val(.Item("HMPER", I).Value & "") = 0) Then
                                            Prn_Haudmark1 = IIf(Val(.Item("HMPER", I).Value & "") = 0, "", "Hallmark : " & Format(Val(.Item("HMPER", I).Value & ""), "0.00") & "%")
                                        Else
                                            Prn_Haudmark1 = ""
                                        End If

                                        If Not Trim(Prn_Haudmark1) = "" Then
                                            LineCount += 1
                                            StrPrint = Trim(Prn_Haudmark1)
                                            FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                                            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
                                        End If
                                    End If
                                End If
                            End If
                            ' Only main item rows feed the running sums. These are form-level
                            ' values, not locals, so they keep growing across page calls until
                            ' reset after the section. Amount, Total and Tax feed the summary
                            ' rows; PrnSQty and the PrnS* weight sums feed the TOTAL row.
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", I).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", I).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", I).Value & ""))

                            PrnSQty = PrnSQty + Val(Trim(.Item("Pieces", I).Value & ""))
                            PrnSGrsWt = PrnSGrsWt + Val(Trim(.Item("Weight", I).Value & ""))
                            PrnSLessWt = PrnSLessWt + Val(Trim(.Item("LessWeight", I).Value & ""))
                            PrnSNetWt = PrnSNetWt + Val(Trim(.Item("NetWeight", I).Value & ""))

                        Else
                            ' Detail rows add nothing to the sums and leave the amount column
                            ' empty. Their figures go into the description text instead.
                            If UCase(Trim(.Item("DiaStone", I).Value & "")) = "D" Then

                                LineCount = LineCount + 1

                                PrnRowArr(0) = ""
                                PrnRowArr(1) = Trim(.Item("ItemName", I).Value & "")

                                PrnRowArr(2) = IIf(Val(Trim(.Item("Pieces", I).Value & "")) = 0, "", Val(Trim(.Item("Pieces", I).Value & "")) & " Pcs")
                                ' The weight prefers carats. A non-zero DiaWtCt prints with three
                                ' decimals and "Ct". Failing that, a non-zero StnWt prints with
                                ' "Gm". When both are zero the weight is blank.
                                PrnRowArr(6) = IIf(Val(Trim(.Item("DiaWtCt", I).Value & "")) = 0, IIf(Val(Trim(.Item("StnWt", I).Value & "")) = 0, "", Format(Val(Trim(.Item("StnWt", I).Value & "")), "0.000") & "Gm"), Format(Val(Trim(.Item("DiaWtCt", I).Value & "")), "0.000") & "Ct")
                                PrnRowArr(4) = ""
                                PrnRowArr(5) = ""

                                PrnRowArr(4) = ""
                                PrnRowArr(3) = Trim(.Item("Amount", I).Value & "")
                                PrnRowArr(7) = ""
                                StrPrint = PrnRowArr(0)
                                FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                                StrPrint = PrnRowArr(1)
                                ' ItemName "Dia", Pieces 2, DiaWtCt 0.5 and Amount "1200" give
                                ' "Dia(2 Pcs - 0.500Ct - 1200)-71021000". The box is 440 wide, so
                                ' the text runs across the HSN and weight columns. The same fixed
                                ' code suffix is appended to every D row.
                                StrPrint = StrPrint + "(" + PrnRowArr(2) & " - " & PrnRowArr(6) & " - " & PrnRowArr(3) + ")-71021000"
                                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 440, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
                                StrPrint = PrnRowArr(4)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80, LineCount * 15 + FirstLineFeed, 90, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                                StrPrint = PrnRowArr(7)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                            ElseIf UCase(Trim(.Item("DiaStone", I).Value & "")) = "T" Then
                                ' For these compcodes, only a T row named CUSTOMER STONE (any
                                ' case) is printed, showing its stone weight in grams, for example
                                ' "CUSTOMER STONE( 1.250Gm )". Other T rows are passed over
                                ' without a line.
                                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then

                                    If UCase(Trim(.Item("ItemName", I).Value & "")) = "CUSTOMER STONE" Then
                                        LineCount = LineCount + 1

                                        PrnRowArr(0) = ""
                                        PrnRowArr(1) = Trim(.Item("ItemName", I).Value & "")
                                        PrnRowArr(2) = ""
                                        PrnRowArr(6) = IIf(Val(Trim(.Item("StnWt", I).Value & "")) = 0, "", Format(Val(Trim(.Item("StnWt", I).Value & "")), "0.000") & "Gm")
                                        PrnRowArr(4) = ""
                                        PrnRowArr(5) = ""

                                        PrnRowArr(4) = ""
                                        PrnRowArr(3) = ""
                                        PrnRowArr(7) = ""
                                        StrPrint = PrnRowArr(0)
                                        FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                                        StrPrint = PrnRowArr(1)
                                        StrPrint = StrPrint & IIf(Trim(PrnRowArr(6)) = "", "", "( " & PrnRowArr(6) & " )")
                                        FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 440, 20)
                                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
                                        StrPrint = PrnRowArr(4)
                                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80, LineCount * 15 + FirstLineFeed, 90, 20)
                                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                                        StrPrint = PrnRowArr(7)
                                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                                    End If

                                Else
                                    LineCount = LineCount + 1

                                    PrnRowArr(0) = ""
                                    PrnRowArr(1) = Trim(.Item("ItemName", I).Value & "")
                                    PrnRowArr(2) = ""
                                    PrnRowArr(4) = ""
                                    PrnRowArr(5) = ""

                                    PrnRowArr(4) = ""
                                    PrnRowArr(3) = ""
                                    PrnRowArr(7) = ""
                                    ' Other compcodes print every T row as one space-separated
                                    ' string of name, pieces, weight and amount, for example "Ruby
                                    ' 3 Pcs 0.250Ct 500". Blank parts leave extra spaces between
                                    ' the others.
                                    PrnRowArr(6) = Trim(.Item("ItemName", I).Value & "") + " " & IIf(Val(Trim(.Item("Pieces", I).Value & "")) = 0, "", Val(Trim(.Item("Pieces", I).Value & "")) & " Pcs") & " " & IIf(Val(Trim(.Item("DiaWtCt", I).Value & "")) = 0, IIf(Val(Trim(.Item("StnWt", I).Value & "")) = 0, "", Format(Val(Trim(.Item("StnWt", I).Value & "")), "0.000") & "Gm"), Format(Val(Trim(.Item("DiaWtCt", I).Value & "")), "0.000") & "Ct") & " " & Trim(.Item("Amount", I).Value & "")
                                    StrPrint = PrnRowArr(0)
                                    FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                                    StrPrint = PrnRowArr(6)

                                    FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 440, 20)
                                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
                                End If
                            End If
                        End If
                    End If
                    StartLine = StartLine + 1
                Next I
            End With
            ' The 52-row limit is tested only after the loop, so every row has already been drawn
            ' on this page. The next call finds StartLine past the last row, draws no rows, and
            ' carries on from the totals with the sums it already holds.
            If LineCount > 52 Then
                e.HasMorePages = True
                Return
            End If
            If LineCount > 52 Then
                e.HasMorePages = True
                Return
            End If
            ' Resetting StartLine lets the purchase table start from the first grid row. Its
            ' StartLine test below relies on this reset.
            StartLine = 0
            LineCount = LineCount + 1
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))
            StrPrint = ""

            ' The sales TOTAL row comes from the running sums. The quantity goes through Val,
            ' gross and net weight show three decimals, and the amount shows two decimals or is
            ' left blank when it is zero.
            PrnRowArr(0) = Val(PrnSQty)
            PrnRowArr(1) = "TOTAL"
            PrnRowArr(2) = ""
            PrnRowArr(6) = Format(Val(PrnSGrsWt), "0.000")
            PrnRowArr(4) = Format(Val(PrnSNetWt), "0.000")
            PrnRowArr(5) = ""
            ' For SRRV0 and SRR11, the less-weight total is left blank to match the V.A column
            ' that replaced it in their layout.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                PrnRowArr(3) = ""
            Else
                PrnRowArr(3) = Format(Val(PrnSLessWt), "0.000")
            End If
            PrnRowArr(7) = IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00"))
            LineCount = LineCount + 1
            StrPrint = PrnRowArr(0)
            FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

            StrPrint = PrnRowArr(1)
            FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

            StrPrint = PrnRowArr(2)
            FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

            StrPrint = PrnRowArr(6)
            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 90, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = PrnRowArr(3)
            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90, LineCount * 15 + FirstLineFeed, 80, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)


            StrPrint = PrnRowArr(4)
            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80, LineCount * 15 + FirstLineFeed, 90, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = PrnRowArr(7)
            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)


            CurFont = New Font("Lucida Console", 9, FontStyle.Regular)
            LineCount = LineCount + 1
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))
            PrnRowArr(0) = ""
            PrnRowArr(1) = ""
            PrnRowArr(2) = ""
            PrnRowArr(3) = ""
            PrnRowArr(4) = ""
            PrnRowArr(5) = ""
            PrnRowArr(6) = ""

            ' K walks TaxArray. Each summary row below may draw the next non-blank TaxArray entry
            ' on the left (x = 58, 510 wide, 8-point Lucida), underlined in gray to x = 550,
            ' beside the label and figure on the right. K only moves on a non-blank entry, so the
            ' first blank entry stops every later side line.
            K = 0
            ' The discount row appears only when PrnDiscount is non-zero, and it is drawn whether
            ' or not the bill has tax.
            If Not Val(PrnDiscount) = 0 Then
                PrnRowArr(0) = ""
                PrnRowArr(1) = ""
                PrnRowArr(2) = ""
                PrnRowArr(3) = ""
                PrnRowArr(4) = ""
                PrnRowArr(5) = ""
                PrnRowArr(6) = "DISCOUNT"
                PrnRowArr(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                StrPrint = PrnRowArr(0) & " " & PrnRowArr(1) & " " & PrnRowArr(2) & " " & PrnRowArr(3) & " " & PrnRowArr(4) & " " & PrnRowArr(6) & " " & PrnRowArr(7)
                LineCount = LineCount + 1

                StrPrint = PrnRowArr(0)
                FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(1)
                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(2)
                FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)


                StrPrint = PrnRowArr(6)
                ' Labels sit in a 260-wide right-aligned box starting at x = 390, so they end at
                ' 650, where the AMOUNT column begins. The figure is right-aligned inside that
                ' column.
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                StrPrint = PrnRowArr(7)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                CurFont = New Font("Lucida Console", 9, FontStyle.Regular)
                StrPrint = TaxArray(K)
                If Not Trim(StrPrint) = "" Then
                    K = K + 1
                    FRectan = New RectangleF(ColX + 25 - 27, LineCount * 15 + FirstLineFeed, 510, 20)
                    e.Graphics.DrawString(StrPrint, CurFontT, System.Drawing.Brushes.Black, FRectan, SFormat)
                    e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + FirstLineFeed + 13, 550, LineCount * 15 + FirstLineFeed + 13)
                End If
            End If
            ' Everything down to the TOTAL or BILL AMOUNT row, including round off, is inside this
            ' test. A sale with zero tax therefore prints no summary rows after the discount,
            ' though TotSalesAmount is still set.
            If Not Val(PrnTax) = 0 Then
                ' For these compcodes with TaxPurchaseSep set, one tax row is printed per entry of
                ' TaxArraySPer and TaxArraySTax, from index 0 to TaxSCnt - 1, skipping entries
                ' whose tax is zero. K is the loop index here, so after the loop the TaxArray side
                ' lines continue from index TaxSCnt.
                If (UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8") And TaxPurchaseSep = True Then


                    If IGST = True Then
                        PrnRowArr(0) = ""
                        PrnRowArr(1) = ""
                        PrnRowArr(2) = ""
                        PrnRowArr(3) = ""
                        PrnRowArr(4) = ""
                        PrnRowArr(5) = ""
                        PrnRowArr(6) = "IGST "
                        PrnRowArr(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00"))
                        For K = 0 To TaxSCnt - 1

                            StrPrint = TaxArraySTax(K)
                            If Not (Val(StrPrint) = 0) Then
                                LineCount = LineCount + 1
                                ' The rate shows a third decimal only when that digit is not zero.
                                ' 3 formats as "3.000", whose last character "0" selects "3.00",
                                ' while 0.125 keeps "0.125".
                                If Val(Mid(Format(Val(TaxArraySPer(K)), "0.000"), Len(Format(Val(TaxArraySPer(K)), "0.000")))) = 0 Then
                                    PrnRowArr(6) = "IGST @ " & Format(Val(TaxArraySPer(K)), "0.00") & " % "
                                Else
                                    PrnRowArr(6) = "IGST @ " & Format(Val(TaxArraySPer(K)), "0.000") & " % "
                                End If

                                StrPrint = PrnRowArr(6)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                                PrnRowArr(7) = Format(Val(TaxArraySTax(K)), "0.00")

                                StrPrint = PrnRowArr(7)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                            End If
                        Next K
                    Else
                        PrnRowArr(0) = ""
                        PrnRowArr(1) = ""
                        PrnRowArr(2) = ""
                        PrnRowArr(3) = ""
                        PrnRowArr(4) = ""
                        PrnRowArr(5) = ""
                        PrnRowArr(6) = "CGST "

                        PrnRowArr(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00"))
                        For K = 0 To TaxSCnt - 1

                            StrPrint = TaxArraySTax(K)
                            If Not (Val(StrPrint) = 0) Then
                                LineCount = LineCount + 1
                                ' In the split case, each rate and each tax amount is halved into
                                ' a CGST row and an SGST row. Rate 3 with tax 300 gives "CGST @
                                ' 1.50 %" 150.00 and "SGST @ 1.50 %" 150.00, so each taxed entry
                                ' uses two rows.
                                If Val(Mid(Format(Val(TaxArraySPer(K)) / 2, "0.000"), Len(Format(Val(TaxArraySPer(K)) / 2, "0.000")))) = 0 Then
                                    PrnRowArr(6) = "CGST @ " & Format(Val(TaxArraySPer(K)) / 2, "0.00") & " % "
                                Else
                                    PrnRowArr(6) = "CGST @ " & Format(Val(TaxArraySPer(K)) / 2, "0.000") & " % "
                                End If

                                StrPrint = PrnRowArr(6)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                                PrnRowArr(7) = Format(Val(TaxArraySTax(K)) / 2, "0.00")

                                StrPrint = PrnRowArr(7)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                                LineCount = LineCount + 1
                                If Val(Mid(Format(Val(TaxArraySPer(K)) / 2, "0.000"), Len(Format(Val(TaxArraySPer(K)) / 2, "0.000")))) = 0 Then
                                    PrnRowArr(6) = "SGST @ " & Format(Val(TaxArraySPer(K)) / 2, "0.00") & " % "
                                Else
                                    PrnRowArr(6) = "SGST @ " & Format(Val(TaxArraySPer(K)) / 2, "0.000") & " % "
                                End If

                                StrPrint = PrnRowArr(6)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                                PrnRowArr(7) = Format(Val(TaxArraySTax(K)) / 2, "0.00")

                                StrPrint = PrnRowArr(7)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                            End If
                        Next K
                    End If
                Else
                    ' Otherwise there are no per-rate rows. A single IGST row carries the whole
                    ' PrnTax, or a CGST row and an SGST row carry half each, so PrnTax 1500 prints
                    ' 750.00 twice.
                    If IGST = True Then
                        PrnRowArr(0) = ""
                        PrnRowArr(1) = ""
                        PrnRowArr(2) = ""
                        PrnRowArr(3) = ""
                        PrnRowArr(4) = ""
                        PrnRowArr(5) = ""
                        PrnRowArr(6) = "IGST"
                        PrnRowArr(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00"))
                        LineCount = LineCount + 1

                        StrPrint = PrnRowArr(0)
                        FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(1)
                        FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(2)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(6)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                        StrPrint = PrnRowArr(7)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                        StrPrint = TaxArray(K)
                        If Not Trim(StrPrint) = "" Then
                            K = K + 1
                            FRectan = New RectangleF(ColX + 25 - 27, LineCount * 15 + FirstLineFeed, 510, 20)
                            e.Graphics.DrawString(StrPrint, CurFontT, System.Drawing.Brushes.Black, FRectan, SFormat)
                            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + FirstLineFeed + 13, 550, LineCount * 15 + FirstLineFeed + 13)
                        End If
                    Else
                        PrnRowArr(0) = ""
                        PrnRowArr(1) = ""
                        PrnRowArr(2) = ""
                        PrnRowArr(3) = ""
                        PrnRowArr(4) = ""
                        PrnRowArr(5) = ""
                        PrnRowArr(6) = "CGST"
                        PrnRowArr(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))
                        LineCount = LineCount + 1

                        StrPrint = PrnRowArr(0)
                        FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(1)
                        FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(2)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(6)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                        StrPrint = PrnRowArr(7)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                        StrPrint = TaxArray(K)
                        If Not Trim(StrPrint) = "" Then
                            K = K + 1
                            FRectan = New RectangleF(ColX + 25 - 27, LineCount * 15 + FirstLineFeed, 510, 20)
                            e.Graphics.DrawString(StrPrint, CurFontT, System.Drawing.Brushes.Black, FRectan, SFormat)
                            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + FirstLineFeed + 13, 550, LineCount * 15 + FirstLineFeed + 13)
                        End If


                        'sgst
                        PrnRowArr(0) = ""
                        PrnRowArr(1) = ""
                        PrnRowArr(2) = ""
                        PrnRowArr(3) = ""
                        PrnRowArr(4) = ""
                        PrnRowArr(5) = ""
                        PrnRowArr(6) = "SGST"
                        PrnRowArr(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))
                        LineCount = LineCount + 1

                        StrPrint = PrnRowArr(0)
                        FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(1)
                        FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(2)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(6)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                        StrPrint = PrnRowArr(7)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                        StrPrint = TaxArray(K)
                        If Not Trim(StrPrint) = "" Then
                            K = K + 1
                            FRectan = New RectangleF(ColX + 25 - 27, LineCount * 15 + FirstLineFeed, 510, 20)
                            e.Graphics.DrawString(StrPrint, CurFontT, System.Drawing.Brushes.Black, FRectan, SFormat)
                            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + FirstLineFeed + 13, 550, LineCount * 15 + FirstLineFeed + 13)
                        End If

                    End If
                End If
                ' The round-off row prints the value with its stored sign and moves the TaxArray
                ' side line along.
                If Not Val(PrnRndOff) = 0 Then
                    PrnRowArr(0) = ""
                    PrnRowArr(1) = ""
                    PrnRowArr(2) = ""
                    PrnRowArr(3) = ""
                    PrnRowArr(4) = ""
                    PrnRowArr(5) = ""
                    PrnRowArr(6) = "ROUND OFF"
                    PrnRowArr(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00"))
                    LineCount = LineCount + 1

                    StrPrint = PrnRowArr(0)
                    FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                    StrPrint = PrnRowArr(1)
                    FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                    StrPrint = PrnRowArr(2)
                    FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                    StrPrint = PrnRowArr(6)
                    FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                    StrPrint = PrnRowArr(7)
                    FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                    StrPrint = TaxArray(K)
                    If Not Trim(StrPrint) = "" Then
                        K = K + 1
                        FRectan = New RectangleF(ColX + 25 - 27, LineCount * 15 + FirstLineFeed, 510, 20)
                        e.Graphics.DrawString(StrPrint, CurFontT, System.Drawing.Brushes.Black, FRectan, SFormat)
                        e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + FirstLineFeed + 13, 550, LineCount * 15 + FirstLineFeed + 13)
                    End If
                End If

                ' A BILL AMOUNT row replaces the plain TOTAL when a discount or round off exists.
                ' It is PrnTotal + PrnRndOff - PrnDiscount, for example 51500 + 0.40 - 500 =
                ' 51000.40. A result of exactly zero prints blank.
                If Not Val(PrnDiscount) = 0 Or Not (Val(PrnRndOff) = 0) Then
                    PrnRowArr(0) = ""
                    PrnRowArr(1) = ""
                    PrnRowArr(2) = ""
                    PrnRowArr(3) = ""
                    PrnRowArr(4) = ""
                    PrnRowArr(5) = ""
                    PrnRowArr(6) = "BILL AMOUNT"
                    PrnRowArr(7) = IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00"))
                    LineCount = LineCount + 1

                    StrPrint = PrnRowArr(0)
                    FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                    StrPrint = PrnRowArr(1)
                    FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                    StrPrint = PrnRowArr(2)
                    FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                    StrPrint = PrnRowArr(6)
                    FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                    StrPrint = PrnRowArr(7)
                    FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                    LineCount = LineCount + 1
                    e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))
                    ' The same figure goes into TotPurchaseAmount. When the purchase table runs,
                    ' it recomputes that value from its own sums.
                    TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")


                    StrPrint = TaxArray(K)
                    If Not Trim(StrPrint) = "" Then
                        K = K + 1
                        FRectan = New RectangleF(ColX + 25 - 27, LineCount * 15 + FirstLineFeed, 510, 20)
                        e.Graphics.DrawString(StrPrint, CurFontT, System.Drawing.Brushes.Black, FRectan, SFormat)
                        e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + FirstLineFeed + 13, 550, LineCount * 15 + FirstLineFeed + 13)
                    End If
                Else
                    PrnRowArr(0) = ""
                    PrnRowArr(1) = ""
                    PrnRowArr(2) = ""
                    PrnRowArr(3) = ""
                    PrnRowArr(4) = ""
                    PrnRowArr(5) = ""
                    PrnRowArr(6) = "TOTAL"
                    ' In this branch PrnDiscount is zero, so the TOTAL figure is simply PrnTotal.
                    PrnRowArr(7) = IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00"))
                    LineCount = LineCount + 1

                    StrPrint = PrnRowArr(0)
                    FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                    StrPrint = PrnRowArr(1)
                    FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                    StrPrint = PrnRowArr(2)
                    FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                    StrPrint = PrnRowArr(6)
                    FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                    StrPrint = PrnRowArr(7)
                    FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                    StrPrint = TaxArray(K)
                    If Not Trim(StrPrint) = "" Then
                        K = K + 1
                        FRectan = New RectangleF(ColX + 25 - 27, LineCount * 15 + FirstLineFeed, 510, 20)
                        e.Graphics.DrawString(StrPrint, CurFontT, System.Drawing.Brushes.Black, FRectan, SFormat)
                        e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + FirstLineFeed + 13, 550, LineCount * 15 + FirstLineFeed + 13)
                    End If


                End If
            End If
            ' TotSalesAmount is PrnTotal + PrnRndOff + PrnDiscount. With the figures above that is
            ' 51500 + 0.40 + 500 = 52000.40. It is set whether or not the tax block ran.
            TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
        End If
        ' After the sales table, SalesP is cleared and the amount, tax and total sums are zeroed,
        ' so the purchase table totals only its own rows. Quantity and weight sums live in
        ' separate PrnS* and PrnP* variables and are not touched here.
        SalesP = False
        BillAmount = 0
        PrnAmount = 0
        PrnTax = 0
        PrnTotal = 0
        ' PURCHASE stays True until this section finishes, so a page break inside it brings the
        ' next call back to this point.
        If PURCHASE = True Then
            ' StartLine is 0 after a completed sales table or on a first pass. After a purchase
            ' pass it stands past the last row, so a continuation page skips the title, headings
            ' and rows and goes straight to the purchase totals.
            If StartLine <= DataSalView.RowCount - 2 Then
                ' The title depends on SALES: "PURCHASE" when the bill has no sales, "EXCHANGE"
                ' when it does.
                If SALES = False Then
                    LineCount = LineCount + 1
                    StrPrint = "PURCHASE"
                    FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
                    e.Graphics.DrawString(StrPrint, CompFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
                    LineCount = LineCount + 2
                    e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + FirstLineFeed, 760, LineCount * 15 + FirstLineFeed)
                Else
                    LineCount = LineCount + 1
                    StrPrint = "EXCHANGE"
                    FRectan = New RectangleF(ColX + 40 - 35, LineCount * 15 + FirstLineFeed, 675, 40)
                    e.Graphics.DrawString(StrPrint, CompFont, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
                    LineCount = LineCount + 2
                    e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + FirstLineFeed, 760, LineCount * 15 + FirstLineFeed)
                End If

                CurFont = New Font("Lucida Console", 9, FontStyle.Regular)
                ' Purchase headings use the same x positions as the sales table, but the 480
                ' column is headed LESS WT. The slots also shift: 3 holds the gross weight, 4 the
                ' less weight and 5 the net weight.
                PrnRowArr(0) = "QTY"
                PrnRowArr(1) = "DESCRIPTION"
                PrnRowArr(2) = "HSN CODE"
                PrnRowArr(6) = ""
                PrnRowArr(3) = "GROSS WT"
                PrnRowArr(4) = "LESS WT"
                PrnRowArr(5) = "NET WT"
                PrnRowArr(7) = "AMOUNT"
                LineCount = LineCount + 1


                StrPrint = PrnRowArr(0)
                FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(1)
                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(2)
                FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, SFormat)


                StrPrint = PrnRowArr(3)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 90, 20)
                e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, TSFormat)

                StrPrint = PrnRowArr(4)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90, LineCount * 15 + FirstLineFeed, 80, 20)
                e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, TSFormat)


                StrPrint = PrnRowArr(5)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80, LineCount * 15 + FirstLineFeed, 90, 20)
                e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, TSFormat)


                StrPrint = PrnRowArr(7)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, TSFormat)
                LineCount = LineCount + 1
                e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + FirstLineFeed, 760, LineCount * 15 + FirstLineFeed)

                ' Purchase tax starts from zero. When SALES is True, discount and round off are
                ' zeroed too, so the exchange part prints no discount or round-off rows and its
                ' bill amount subtracts neither. On a purchase-only bill they are kept and shown
                ' below.
                PrnTax = 0
                If SALES = True Then
                    PrnDiscount = 0
                    PrnRndOff = 0
                End If
                ' The purchase loop always starts at the first row and takes only rows marked R.
                ' StartLine again counts every visited row.
                StartLine = 0

                With DataSalView
                    For I = StartLine To .RowCount - 2
                        If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then


                            If Val(Trim(.Item("Sno", I).Value & "")) = 0 Then

                                ' BillType SR rows use the row's HSNCode, or else a default by
                                ' Metal: S gets "7114" and anything else "7113". These rows leave
                                ' the less-weight column blank.
                                If UCase(Trim(.Item("BillType", I).Value & "")) = "SR" Then
                                    PrnRowArr(4) = ""
                                    If Not Trim(.Item("HSNCode", I).Value & "") = "" Then
                                        PrnRowArr(2) = Trim(.Item("HSNCode", I).Value & "")
                                    ElseIf UCase(Trim(.Item("Metal", I).Value & "")) = "S" Then
                                        PrnRowArr(2) = RSet("7114", 4)
                                    Else
                                        PrnRowArr(2) = RSet("7113", 4)
                                    End If

                                Else
                                    ' Other R rows show Wastage in the less-weight column and get
                                    ' a fixed description and code by Metal. G and C both read
                                    ' "WORN OUT GOLD" and S reads "WORN OUT SILVER". D and any
                                    ' other metal keep the item name.
                                    PrnRowArr(4) = Trim(.Item("Wastage", I).Value & "")
                                    PrnRowArr(2) = "7106"
                                    If UCase(Trim(.Item("Metal", I).Value & "")) = "G" Then
                                        PrnRowArr(1) = "WORN OUT GOLD"
                                        PrnRowArr(2) = "711319"
                                    ElseIf UCase(Trim(.Item("Metal", I).Value & "")) = "C" Then
                                        PrnRowArr(1) = "WORN OUT GOLD"
                                        PrnRowArr(2) = "711319"
                                    ElseIf UCase(Trim(.Item("Metal", I).Value & "")) = "S" Then
                                        PrnRowArr(1) = "WORN OUT SILVER"
                                        PrnRowArr(2) = "711311"
                                    ElseIf UCase(Trim(.Item("Metal", I).Value & "")) = "D" Then
                                        PrnRowArr(1) = Trim(.Item("ItemName", I).Value & "")
                                        PrnRowArr(2) = "710210"
                                    Else
                                        PrnRowArr(1) = Trim(.Item("ItemName", I).Value & "")
                                        PrnRowArr(2) = "7106"
                                    End If


                                End If
                                StrPrint = Trim(.Item(0, StartLine).Value & "")
                                ' The quantity goes through Val and CStr, so "2.0" prints as 2.
                                ' Weights and the amount print as the stored text.
                                PrnRowArr(0) = CStr(Val(Trim(.Item("Pieces", I).Value & "")))

                                PrnRowArr(6) = ""
                                PrnRowArr(3) = Trim(.Item("Weight", I).Value & "")
                                PrnRowArr(5) = Trim(.Item("NetWeight", I).Value & "")
                                PrnRowArr(7) = Trim(.Item("Amount", I).Value & "")
                                LineCount = LineCount + 1
                                StrPrint = PrnRowArr(0)
                                FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                                StrPrint = PrnRowArr(1)
                                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                                StrPrint = PrnRowArr(2)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)


                                StrPrint = PrnRowArr(3)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 90, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                                StrPrint = PrnRowArr(4)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90, LineCount * 15 + FirstLineFeed, 80, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)


                                StrPrint = PrnRowArr(5)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80, LineCount * 15 + FirstLineFeed, 90, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)


                                StrPrint = PrnRowArr(7)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                                ' Purchase amount, total and tax go into the shared Prn* sums;
                                ' quantity and weights go into the PrnP* sums. PrnPLessWt adds
                                ' Wastage, the same field shown under LESS WT for non-SR rows.
                                PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", I).Value & ""))
                                PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", I).Value & ""))
                                PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", I).Value & ""))


                                PrnPQty = PrnPQty + Val(Trim(.Item("Pieces", I).Value & ""))
                                PrnPGrsWt = PrnPGrsWt + Val(Trim(.Item("Weight", I).Value & ""))
                                PrnPLessWt = PrnPLessWt + Val(Trim(.Item("Wastage", I).Value & ""))
                                PrnPNetWt = PrnPNetWt + Val(Trim(.Item("NetWeight", I).Value & ""))

                            Else
                                ' Purchase detail rows with DiaStone D put the Rate inside the
                                ' description, for example "Dia(2 Pcs - 0.500Ct - 60000)", and
                                ' print the Amount in the amount column. Unlike sales detail rows,
                                ' they add to the amount, total and tax sums. Rows with other
                                ' DiaStone values print nothing here.
                                If UCase(Trim(.Item("DiaStone", I).Value & "")) = "D" Then
                                    LineCount = LineCount + 1

                                    PrnRowArr(0) = ""
                                    PrnRowArr(1) = Trim(.Item("ItemName", I).Value & "")
                                    PrnRowArr(2) = IIf(Val(Trim(.Item("Pieces", I).Value & "")) = 0, "", Val(Trim(.Item("Pieces", I).Value & "")) & " Pcs")
                                    PrnRowArr(6) = IIf(Val(Trim(.Item("DiaWtCt", I).Value & "")) = 0, IIf(Val(Trim(.Item("StnWt", I).Value & "")) = 0, "", Format(Val(Trim(.Item("StnWt", I).Value & "")), "0.000") & "Gm"), Format(Val(Trim(.Item("DiaWtCt", I).Value & "")), "0.000") & "Ct")
                                    PrnRowArr(4) = ""
                                    PrnRowArr(5) = ""
                                    PrnRowArr(4) = ""
                                    PrnRowArr(3) = Trim(.Item("Rate", I).Value & "")
                                    PrnRowArr(7) = Trim(.Item("Amount", I).Value & "")
                                    StrPrint = PrnRowArr(0)
                                    FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                                    StrPrint = PrnRowArr(1)
                                    StrPrint = StrPrint + "(" + PrnRowArr(2) & " - " & PrnRowArr(6) & " - " & PrnRowArr(3) + ")"
                                    FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 440, 20)
                                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
                                    StrPrint = PrnRowArr(4)
                                    FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80, LineCount * 15 + FirstLineFeed, 90, 20)
                                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                                    StrPrint = PrnRowArr(7)
                                    FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                                    PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", I).Value & ""))
                                    PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", I).Value & ""))
                                    PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", I).Value & ""))

                                End If
                            End If
                        End If
                        StartLine = StartLine + 1
                    Next
                End With
            End If
            ' The page break rule matches the sales table: all rows are already drawn, and the
            ' next call skips them through StartLine and starts at the purchase totals.
            If LineCount > 52 Then
                e.HasMorePages = True
                Return
            End If

            LineCount = LineCount + 1
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))


            ' The purchase TOTAL row shows the quantity, gross weight, wastage total under LESS WT
            ' and net weight, all from PrnP*. The amount has two decimals and prints even when it
            ' is zero.
            PrnRowArr(4) = Format(Val(PrnPLessWt), "0.000")
            StrPrint = ""

            PrnRowArr(0) = Val(PrnPQty)
            PrnRowArr(1) = "TOTAL"
            PrnRowArr(2) = ""
            PrnRowArr(6) = ""
            PrnRowArr(3) = Format(Val(PrnPGrsWt), "0.000")
            PrnRowArr(5) = Format(Val(PrnPNetWt), "0.000")
            PrnRowArr(7) = Format(Val(PrnAmount), "0.00")
            LineCount = LineCount + 1


            StrPrint = PrnRowArr(0)
            FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

            StrPrint = PrnRowArr(1)
            FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

            StrPrint = PrnRowArr(2)
            FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

            StrPrint = PrnRowArr(3)
            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 90, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = PrnRowArr(4)
            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90, LineCount * 15 + FirstLineFeed, 80, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = PrnRowArr(5)
            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80, LineCount * 15 + FirstLineFeed, 90, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = PrnRowArr(7)
            FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
            e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
            LineCount = LineCount + 1
            e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))

            PrnRowArr(0) = ""
            PrnRowArr(1) = ""
            PrnRowArr(2) = ""
            PrnRowArr(3) = ""
            PrnRowArr(4) = ""
            PrnRowArr(5) = ""
            PrnRowArr(6) = ""
            ' As in sales, the tax rows and the TOTAL row print only when purchase tax is
            ' non-zero. The discount, round-off and bill-amount rows after them do not depend on
            ' this test.
            If Not Val(PrnTax) = 0 Then
                If (UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8") And TaxPurchaseSep = True Then

                    If IGST = True Then
                        PrnRowArr(0) = ""
                        PrnRowArr(1) = ""
                        PrnRowArr(2) = ""
                        PrnRowArr(3) = ""
                        PrnRowArr(4) = ""
                        PrnRowArr(5) = ""
                        PrnRowArr(6) = "IGST "
                        PrnRowArr(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00"))
                        For I = 0 To TaxPCnt - 1

                            StrPrint = TaxArrayPTax(I)
                            If Not (Val(StrPrint) = 0) Then
                                LineCount = LineCount + 1
                                If Val(Mid(Format(Val(TaxArrayPPer(I)), "0.000"), Len(Format(Val(TaxArrayPPer(I)), "0.000")))) = 0 Then
                                    PrnRowArr(6) = "IGST @ " & Format(Val(TaxArrayPPer(I)), "0.00") & " % "
                                Else
                                    PrnRowArr(6) = "IGST @ " & Format(Val(TaxArrayPPer(I)), "0.000") & " % "
                                End If

                                StrPrint = PrnRowArr(6)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                                PrnRowArr(7) = Format(Val(TaxArrayPTax(I)), "0.00")

                                StrPrint = PrnRowArr(7)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                            End If

                        Next I
                    Else
                        PrnRowArr(0) = ""
                        PrnRowArr(1) = ""
                        PrnRowArr(2) = ""
                        PrnRowArr(3) = ""
                        PrnRowArr(4) = ""
                        PrnRowArr(5) = ""
                        PrnRowArr(6) = "CGST "
                        PrnRowArr(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00"))
                        ' Split purchase rows halve both the rate and the tax amount, two rows per
                        ' taxed entry, as in the sales section.
                        For I = 0 To TaxPCnt - 1

                            StrPrint = TaxArrayPTax(I)
                            If Not (Val(StrPrint) = 0) Then
                                LineCount = LineCount + 1
                                If Val(Mid(Format(Val(TaxArrayPPer(I)) / 2, "0.000"), Len(Format(Val(TaxArrayPPer(I)) / 2, "0.000")))) = 0 Then
                                    PrnRowArr(6) = "CGST @ " & Format(Val(TaxArrayPPer(I)) / 2, "0.00") & " % "
                                Else
                                    PrnRowArr(6) = "CGST @ " & Format(Val(TaxArrayPPer(I)) / 2, "0.000") & " % "
                                End If

                                StrPrint = PrnRowArr(6)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                                PrnRowArr(7) = Format(Val(TaxArrayPTax(I)) / 2, "0.00")

                                StrPrint = PrnRowArr(7)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                                LineCount = LineCount + 1
                                If Val(Mid(Format(Val(TaxArrayPPer(I)) / 2, "0.000"), Len(Format(Val(TaxArrayPPer(I)) / 2, "0.000")))) = 0 Then
                                    PrnRowArr(6) = "SGST @ " & Format(Val(TaxArrayPPer(I)) / 2, "0.00") & " % "
                                Else
                                    PrnRowArr(6) = "SGST @ " & Format(Val(TaxArrayPPer(I)) / 2, "0.000") & " % "
                                End If

                                StrPrint = PrnRowArr(6)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                                PrnRowArr(7) = Format(Val(TaxArrayPTax(I)) / 2, "0.00")

                                StrPrint = PrnRowArr(7)
                                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                            End If
                        Next I
                    End If

                Else
                    ' The percentage in these labels is fixed text. Only the figures come from
                    ' PrnTax, whole for IGST or halved for CGST and SGST, so PrnTax 600 prints
                    ' 300.00 twice.
                    If IGST = True Then
                        PrnRowArr(0) = ""
                        PrnRowArr(1) = ""
                        PrnRowArr(3) = ""
                        PrnRowArr(4) = ""
                        PrnRowArr(5) = ""
                        PrnRowArr(6) = "IGST 3 % "
                        PrnRowArr(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00"))

                        LineCount = LineCount + 1

                        StrPrint = PrnRowArr(0)
                        FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(1)
                        FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(2)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(6)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                        StrPrint = PrnRowArr(7)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                    Else
                        'CGST
                        PrnRowArr(0) = ""
                        PrnRowArr(1) = ""
                        PrnRowArr(3) = ""
                        PrnRowArr(4) = ""
                        PrnRowArr(5) = ""
                        PrnRowArr(6) = "CGST 1.5 % "
                        PrnRowArr(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))

                        LineCount = LineCount + 1

                        StrPrint = PrnRowArr(0)
                        FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(1)
                        FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(2)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(6)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                        StrPrint = PrnRowArr(7)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                        'SGST
                        PrnRowArr(0) = ""
                        PrnRowArr(1) = ""
                        PrnRowArr(3) = ""
                        PrnRowArr(4) = ""
                        PrnRowArr(5) = ""
                        PrnRowArr(6) = "SGST 1.5 % "
                        PrnRowArr(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))

                        LineCount = LineCount + 1

                        StrPrint = PrnRowArr(0)
                        FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(1)
                        FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(2)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                        StrPrint = PrnRowArr(6)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                        StrPrint = PrnRowArr(7)
                        FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                        e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

                    End If
                End If

                PrnRowArr(0) = ""
                PrnRowArr(1) = ""
                PrnRowArr(2) = ""
                PrnRowArr(3) = ""
                PrnRowArr(4) = ""
                PrnRowArr(5) = ""
                PrnRowArr(6) = "TOTAL"
                ' The purchase TOTAL is PrnTotal as summed from the R rows, blank when it is zero.
                PrnRowArr(7) = IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00"))
                LineCount = LineCount + 1

                StrPrint = PrnRowArr(0)
                FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(1)
                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(2)
                FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(6)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                StrPrint = PrnRowArr(7)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

            End If

            If Not Trim(BillRem) = "" And PURCHASE = False Then
                LineCount = LineCount + 1
                StrPrint = "Rem: " & Trim(BillRem)
                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 545, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                FRectan = New RectangleF(ColX + 5 + 55, (LineCount + 37) * 15 + FirstLineFeed, 545, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
                BillRem = ""
            End If
            ' A discount row shows here only when PrnDiscount survived the reset above, that is,
            ' on a bill without sales.
            If Not Val(PrnDiscount) = 0 Then
                PrnRowArr(0) = ""
                PrnRowArr(1) = ""
                PrnRowArr(2) = ""
                PrnRowArr(3) = ""
                PrnRowArr(4) = ""
                PrnRowArr(5) = ""
                PrnRowArr(6) = "DISCOUNT"
                PrnRowArr(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                StrPrint = PrnRowArr(0) & " " & PrnRowArr(1) & " " & PrnRowArr(2) & " " & PrnRowArr(3) & " " & PrnRowArr(4) & " " & PrnRowArr(6) & " " & PrnRowArr(7)
                LineCount = LineCount + 1

                StrPrint = PrnRowArr(0)
                FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(1)
                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(2)
                FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(6)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                StrPrint = PrnRowArr(7)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
            End If

            If Not Val(PrnRndOff) = 0 Then
                PrnRowArr(0) = ""
                PrnRowArr(1) = ""
                PrnRowArr(2) = ""
                PrnRowArr(3) = ""
                PrnRowArr(4) = ""
                PrnRowArr(5) = ""
                PrnRowArr(6) = "ROUND OFF"
                ' Round off is printed with its sign flipped, matching its subtraction in the bill
                ' amount below, so a stored 0.40 shows as -0.40.
                PrnRowArr(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00"))
                LineCount = LineCount + 1

                StrPrint = PrnRowArr(0)
                FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(1)
                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(2)
                FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(6)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                StrPrint = PrnRowArr(7)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)

            End If

            If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                PrnRowArr(0) = ""
                PrnRowArr(1) = ""
                PrnRowArr(2) = ""
                PrnRowArr(3) = ""
                PrnRowArr(4) = ""
                PrnRowArr(5) = ""
                PrnRowArr(6) = "BILL AMOUNT"
                ' The purchase BILL AMOUNT is PrnTotal - PrnRndOff - PrnDiscount, for example
                ' 20000 - 0.40 - 0 = 19999.60. A result of exactly zero prints blank.
                PrnRowArr(7) = IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00"))
                LineCount = LineCount + 1

                StrPrint = PrnRowArr(0)
                FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(1)
                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(2)
                FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(6)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                StrPrint = PrnRowArr(7)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                LineCount = LineCount + 1
                e.Graphics.DrawLine(Pens.Gray, ColX - 27, LineCount * 15 + (FirstLineFeed + 10), 760, LineCount * 15 + (FirstLineFeed + 10))

                ' TotPurchaseAmount gets the same formula in both branches, so it is set whether
                ' or not a BILL AMOUNT row was printed.
                TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                PrnRowArr(0) = ""
                PrnRowArr(1) = ""
                PrnRowArr(2) = ""
                PrnRowArr(3) = ""
                PrnRowArr(4) = ""
                PrnRowArr(5) = ""
            Else
                TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
            End If

            ' Payment lines come from DataColl, one line per row up to the second-last grid row.
            ' Each line uses only the right-hand label and amount columns, which is why the other
            ' slots are cleared for every row.
            With DataColl
                For I = 0 To .RowCount - 2
                    PrnRowArr(0) = ""
                    PrnRowArr(1) = ""
                    PrnRowArr(2) = ""
                    PrnRowArr(3) = ""
                    PrnRowArr(4) = ""
                    PrnRowArr(5) = ""

                    StrPrint = Trim(.Item(0, 0).Value & "")
                    PrnRowArr(6) = Trim(.Item("Details", I).Value & "")
                    ' For rows marked R, the amount is negated with two decimals; CASH reads "TO
                    ' PAY" and ORDER reads "ORDER ADVANCE ADJUST". Details "Cash" with Amounts
                    ' "5000" gives "TO PAY" and -5000.00. Other rows print the amount text as
                    ' stored, with CASH relabelled "CASH RECEIVED".
                    If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                        If UCase(Trim(PrnRowArr(6))) = "CASH" Then
                            PrnRowArr(6) = "TO PAY"
                            PrnRowArr(7) = Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00")
                        ElseIf UCase(Trim(PrnRowArr(6))) = "ORDER" Then
                            PrnRowArr(6) = "ORDER ADVANCE ADJUST"
                            PrnRowArr(7) = Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00")
                        Else
                            PrnRowArr(7) = Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00")
                        End If

                    Else
                        If UCase(Trim(PrnRowArr(6))) = "CASH" Then
                            PrnRowArr(6) = "CASH RECEIVED"
                        End If
                        PrnRowArr(7) = Trim(.Item("Amounts", I).Value & "")
                    End If

                    LineCount = LineCount + 1

                    StrPrint = PrnRowArr(0)
                    FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                    StrPrint = PrnRowArr(1)
                    FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                    StrPrint = PrnRowArr(2)
                    FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                    StrPrint = PrnRowArr(6)
                    FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                    StrPrint = PrnRowArr(7)
                    FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                    e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                Next
            End With
            ' The signature footer is drawn only for the listed compcodes. A compcode outside this
            ' list gets no signatures or bottom text on this path.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "AEJ12" Then
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    ' For the shorter list, PrnCashDenomination sends the flow to the cash box
                    ' first. The box then falls through to CashDen, which draws the same
                    ' signatures.
                    If PrnCashDenomination = True Then GoTo CashDen1
                End If
                ' The footer ignores the current LineCount. Row 48 on the 20-unit pitch puts the
                ' signatures at y = 48*20 + 30 = 990, at x = 55 and x = 600.
                LineCount = 48
                StrPrint = "Seller Signature"
                e.Graphics.DrawString(StrPrint, FFontMB, System.Drawing.Brushes.Black, 55, LineCount * 20 + FirstLineFeed)
                StrPrint = "Customer Signature"
                e.Graphics.DrawString(StrPrint, FFontMB, System.Drawing.Brushes.Black, 600, LineCount * 20 + FirstLineFeed)

                ' BottomPrintText, when not blank, is centered two rows higher at y = 950. Its box
                ' is 690 wide and 40 tall from x = 65, so the text can wrap onto a second line.
                StrPrint = BottomPrintText
                If Not Trim(StrPrint) = "" Then
                    FRectan = New RectangleF(ColX + 5, (LineCount - 2) * 20 + FirstLineFeed, 690, 40)
                    e.Graphics.DrawString(StrPrint, CurFontAdd2, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
                    StrPrint = ""
                End If

            End If


            ' PURCHASE is cleared once the section is complete. The jump to CashDen2 then skips
            ' the second payment loop and the footer below, which would repeat what this branch
            ' has already drawn.
            PURCHASE = False
            GoTo CashDen2
        Else
            ' Without a purchase section, a non-blank BillRem prints as "Rem: " plus the remark
            ' under the sales summary. It is then cleared, so it appears only once.
            If Not Trim(BillRem) = "" And PURCHASE = False Then
                LineCount = LineCount + 1
                StrPrint = "Rem: " & Trim(BillRem)
                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 545, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)
                BillRem = ""
            End If
        End If

        ' These payment lines serve bills without a purchase section. Unlike the loop in the
        ' purchase branch, ORDER is relabelled only on rows not marked R, and R rows keep their
        ' Details text unless it is CASH.
        With DataColl
            For I = 0 To .RowCount - 2
                PrnRowArr(0) = ""
                PrnRowArr(1) = ""
                PrnRowArr(2) = ""
                PrnRowArr(3) = ""
                PrnRowArr(4) = ""
                PrnRowArr(5) = ""

                StrPrint = Trim(.Item(0, 0).Value & "")
                PrnRowArr(6) = Trim(.Item("Details", I).Value & "")
                If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                    If UCase(Trim(PrnRowArr(6))) = "CASH" Then
                        PrnRowArr(6) = "TO PAY"
                        PrnRowArr(7) = Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00")
                    Else
                        PrnRowArr(7) = Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00")
                    End If
                Else
                    If UCase(Trim(PrnRowArr(6))) = "CASH" Then
                        PrnRowArr(6) = "CASH RECEIVED"
                    ElseIf UCase(Trim(PrnRowArr(6))) = "ORDER" Then
                        PrnRowArr(6) = "ORDER ADVANCE ADJUST"
                    End If

                    PrnRowArr(7) = Trim(.Item("Amounts", I).Value & "")
                End If

                LineCount = LineCount + 1

                StrPrint = PrnRowArr(0)
                FRectan = New RectangleF(ColX + 5, LineCount * 15 + FirstLineFeed, 50, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(1)
                FRectan = New RectangleF(ColX + 5 + 55, LineCount * 15 + FirstLineFeed, 195, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(2)
                FRectan = New RectangleF(ColX + 5 + 55 + 195, LineCount * 15 + FirstLineFeed, 75, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, SFormat)

                StrPrint = PrnRowArr(6)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75, LineCount * 15 + FirstLineFeed, 260, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
                StrPrint = PrnRowArr(7)
                FRectan = New RectangleF(ColX + 5 + 55 + 195 + 75 + 90 + 80 + 90, LineCount * 15 + FirstLineFeed, 105, 20)
                e.Graphics.DrawString(StrPrint, FontRST, System.Drawing.Brushes.Black, FRectan, TSFormat)
            Next
        End With

        ' After the payment lines, the flow is routed by compcode. Compcodes outside the long list
        ' finish with no footer. Those in it but not in the shorter list get signatures only. The
        ' shorter list reaches the cash box only when PrnCashDenomination is True.
        If Not (UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "AEJ12") Then GoTo CashDen2
        If Not (UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0") Then GoTo CashDen
        If Not PrnCashDenomination Then GoTo CashDen

CashDen1:
        ' PrintCashDenomination is set before the room test, so that when the box is pushed to the
        ' next page, that call's early jump lands back here.
        PrintCashDenomination = 1
        M = 10
        ' With M = 10, the box occupies rows 54 to 64 on the 15-unit pitch. If the body has
        ' already reached row 54, the page ends here and the box moves to the next page.
        If LineCount >= 64 - M Then
            e.HasMorePages = True
            Return
        End If
        ' The box always starts at row 54, that is y = 54*15 + 30 = 840, however many rows the
        ' body used.
        LineCount = 64 - M

        ' The box corners are: left x K1 = 60 + 90 + 100 = 250, right x R = 450, top y K = 840,
        ' and bottom y O = 985 + 30 = 1015. K is reused here as a y coordinate.
        K1 = ColX + 90 + 100
        K = LineCount * 15 + FirstLineFeed
        O = 985 + FirstLineFeed
        R = ColX + 90 + 300

        Dim mySqlDataReader1 As SqlClient.SqlDataReader = Nothing
        e.Graphics.DrawLine(Pens.Gray, K1, K, K1, O)
        e.Graphics.DrawLine(Pens.Gray, R, K, R, O)
        e.Graphics.DrawLine(Pens.Gray, K1, K, R, K)
        e.Graphics.DrawLine(Pens.Gray, K1, O, R, O)

        ' A rule 16 units below the top separates the title. Vertical dividers at x = 295 and 350
        ' split the label, count and amount columns, and a rule at O - 20 = 995 sets off the Total
        ' row.
        e.Graphics.DrawLine(Pens.Gray, K1, K + 16, R, K + 16)

        e.Graphics.DrawLine(Pens.Gray, ColX + 5 + 90 + 100 + 40, K + 15, ColX + 5 + 90 + 100 + 40, O)
        e.Graphics.DrawLine(Pens.Gray, ColX + 5 + 90 + 100 + 40 + 50 + 5, K + 15, ColX + 5 + 90 + 100 + 40 + 50 + 5, O)
        e.Graphics.DrawLine(Pens.Gray, K1, O - 20, R, O - 20)

        ' The title is centered in a 200-wide box starting at x = 255, just inside the box's left
        ' edge.
        StrPrint = "Cash Denomination"
        FRectan = New RectangleF(ColX + 5 + 90 + 100, LineCount * 15 + FirstLineFeed + 1, 200, 20)
        e.Graphics.DrawString(StrPrint, FontRSTB, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
        LineCount = LineCount + 1
        ' Each denomination row has its label right-aligned in 35 width at x = 255, the piece
        ' count in 50 width at 290, and the amount with two decimals in 100 width at 340. Rows run
        ' from 2000 down to 10 on rows 55 to 62, Others on 63, and Total on 64 at y = 64*15 + 30 +
        ' 8 = 998.
        StrPrint = "2000 X"
        FRectan = New RectangleF(ColX + 5 + 90 + 100, LineCount * 15 + FirstLineFeed + 5, 35, 20)
        e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

        ' CashDenominationStr is inserted as raw SQL between two conditions, so it must be empty
        ' or begin with a connector such as "and". Rows with de = 'Y' are left out, and CardAmount
        ' selects the denomination.
        mySqlDataReader1 = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=2000 ", TranCon)
        ' An aggregate with no GROUP BY always returns one row. When nothing matches, the sums are
        ' NULL, and appending an empty string before Val turns them into 0.
        If mySqlDataReader1.Read Then
            StrPrint = Val(mySqlDataReader1.Item("pieces") & "")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = Format(Val(mySqlDataReader1.Item("Amount") & ""), "0.00")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        Else
            StrPrint = CStr(0)
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = "0.00"
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        End If
        ' Each reader is closed before the next SKDATA call. On a SqlConnection without multiple
        ' active result sets, a new command fails while another reader is still open.
        If Not mySqlDataReader1.IsClosed Then mySqlDataReader1.Close()

        LineCount = LineCount + 1
        ' The remaining denominations repeat the 2000 row pattern, one row each, differing only in
        ' the CardAmount value and the row label.
        StrPrint = "1000 X"
        FRectan = New RectangleF(ColX + 5 + 90 + 100, LineCount * 15 + FirstLineFeed + 5, 35, 20)
        e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        mySqlDataReader1 = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=1000 ", TranCon)
        If mySqlDataReader1.Read Then
            StrPrint = Val(mySqlDataReader1.Item("pieces") & "")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = Format(Val(mySqlDataReader1.Item("Amount") & ""), "0.00")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        Else
            StrPrint = CStr(0)
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = "0.00"
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        End If
        If Not mySqlDataReader1.IsClosed Then mySqlDataReader1.Close()
        LineCount = LineCount + 1

        StrPrint = "500 X"
        FRectan = New RectangleF(ColX + 5 + 90 + 100, LineCount * 15 + FirstLineFeed + 5, 35, 20)
        e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        mySqlDataReader1 = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=500 ", TranCon)
        If mySqlDataReader1.Read Then
            StrPrint = Val(mySqlDataReader1.Item("pieces") & "")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = Format(Val(mySqlDataReader1.Item("Amount") & ""), "0.00")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        Else
            StrPrint = CStr(0)
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = "0.00"
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        End If
        If Not mySqlDataReader1.IsClosed Then mySqlDataReader1.Close()
        LineCount = LineCount + 1


        StrPrint = "200 X"
        FRectan = New RectangleF(ColX + 5 + 90 + 100, LineCount * 15 + FirstLineFeed + 5, 35, 20)
        e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        mySqlDataReader1 = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=200 ", TranCon)
        If mySqlDataReader1.Read Then
            StrPrint = Val(mySqlDataReader1.Item("pieces") & "")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = Format(Val(mySqlDataReader1.Item("Amount") & ""), "0.00")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        Else
            StrPrint = CStr(0)
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = "0.00"
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        End If
        If Not mySqlDataReader1.IsClosed Then mySqlDataReader1.Close()
        LineCount = LineCount + 1


        StrPrint = "100 X"
        FRectan = New RectangleF(ColX + 5 + 90 + 100, LineCount * 15 + FirstLineFeed + 5, 35, 20)
        e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        mySqlDataReader1 = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=100 ", TranCon)
        If mySqlDataReader1.Read Then
            StrPrint = Val(mySqlDataReader1.Item("pieces") & "")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = Format(Val(mySqlDataReader1.Item("Amount") & ""), "0.00")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        Else
            StrPrint = CStr(0)
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = "0.00"
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        End If
        If Not mySqlDataReader1.IsClosed Then mySqlDataReader1.Close()
        LineCount = LineCount + 1


        StrPrint = "50 X"
        FRectan = New RectangleF(ColX + 5 + 90 + 100, LineCount * 15 + FirstLineFeed + 5, 35, 20)
        e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        mySqlDataReader1 = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=50 ", TranCon)
        If mySqlDataReader1.Read Then
            StrPrint = Val(mySqlDataReader1.Item("pieces") & "")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = Format(Val(mySqlDataReader1.Item("Amount") & ""), "0.00")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        Else
            StrPrint = CStr(0)
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = "0.00"
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        End If
        If Not mySqlDataReader1.IsClosed Then mySqlDataReader1.Close()
        LineCount = LineCount + 1


        StrPrint = "20 X"
        FRectan = New RectangleF(ColX + 5 + 90 + 100, LineCount * 15 + FirstLineFeed + 5, 35, 20)
        e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        mySqlDataReader1 = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=20 ", TranCon)
        If mySqlDataReader1.Read Then
            StrPrint = Val(mySqlDataReader1.Item("pieces") & "")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = Format(Val(mySqlDataReader1.Item("Amount") & ""), "0.00")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        Else
            StrPrint = CStr(0)
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = "0.00"
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        End If
        If Not mySqlDataReader1.IsClosed Then mySqlDataReader1.Close()
        LineCount = LineCount + 1

        StrPrint = "10 X"
        FRectan = New RectangleF(ColX + 5 + 90 + 100, LineCount * 15 + FirstLineFeed + 5, 35, 20)
        e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        mySqlDataReader1 = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=10 ", TranCon)
        If mySqlDataReader1.Read Then
            StrPrint = Val(mySqlDataReader1.Item("pieces") & "")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = Format(Val(mySqlDataReader1.Item("Amount") & ""), "0.00")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        Else
            StrPrint = CStr(0)
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = "0.00"
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        End If
        If Not mySqlDataReader1.IsClosed Then mySqlDataReader1.Close()
        LineCount = LineCount + 1

        StrPrint = "Others"
        FRectan = New RectangleF(ColX + 5 + 90 + 100, LineCount * 15 + FirstLineFeed + 5, 35, 20)
        e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        ' Others takes every amount outside the eight listed values, counting NULL as 0. The eight
        ' rows plus Others therefore cover exactly the rows that the Total query sums.
        mySqlDataReader1 = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0) not in(2000,1000,500,200,100,50,20,10) ", TranCon)
        If mySqlDataReader1.Read Then
            StrPrint = Val(mySqlDataReader1.Item("pieces") & "")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = Format(Val(mySqlDataReader1.Item("Amount") & ""), "0.00")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        Else
            StrPrint = CStr(0)
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 5, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = "0.00"
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 5, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRT, System.Drawing.Brushes.Black, FRectan, TSFormat)
        End If
        If Not mySqlDataReader1.IsClosed Then mySqlDataReader1.Close()
        LineCount = LineCount + 1

        ' The Total row is bold and sits 8 units lower than its row, below the rule at 995. It
        ' sums every cardtrans row matched by the filter.
        StrPrint = "Total"
        FRectan = New RectangleF(ColX + 5 + 90 + 100, LineCount * 15 + FirstLineFeed + 8, 35, 20)
        e.Graphics.DrawString(StrPrint, FontRSB, System.Drawing.Brushes.Black, FRectan, TSFormat)
        mySqlDataReader1 = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " ", TranCon)
        If mySqlDataReader1.Read Then
            StrPrint = Val(mySqlDataReader1.Item("pieces") & "")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 8, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRSB, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = Format(Val(mySqlDataReader1.Item("Amount") & ""), "0.00")
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 8, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRSB, System.Drawing.Brushes.Black, FRectan, TSFormat)
        Else
            StrPrint = CStr(0)
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35, LineCount * 15 + FirstLineFeed + 8, 50, 20)
            e.Graphics.DrawString(StrPrint, FontRSB, System.Drawing.Brushes.Black, FRectan, TSFormat)

            StrPrint = "0.00"
            FRectan = New RectangleF(ColX + 5 + 90 + 100 + 35 + 50, LineCount * 15 + FirstLineFeed + 8, 100, 20)
            e.Graphics.DrawString(StrPrint, FontRSB, System.Drawing.Brushes.Black, FRectan, TSFormat)
        End If
        If Not mySqlDataReader1.IsClosed Then mySqlDataReader1.Close()

' CashDen draws the signature footer at fixed row 48, both for codes routed here directly and for
' the flow arriving from the cash box.
CashDen:
        LineCount = 48
        StrPrint = "Seller Signature"
        e.Graphics.DrawString(StrPrint, FFontMB, System.Drawing.Brushes.Black, 55, LineCount * 20 + FirstLineFeed)
        StrPrint = "Customer Signature"
        e.Graphics.DrawString(StrPrint, FFontMB, System.Drawing.Brushes.Black, 600, LineCount * 20 + FirstLineFeed)

        StrPrint = BottomPrintText
        If Not Trim(StrPrint) = "" Then
            FRectan = New RectangleF(ColX + 5, (LineCount - 2) * 20 + FirstLineFeed, 690, 40)
            e.Graphics.DrawString(StrPrint, CurFontAdd2, System.Drawing.Brushes.Black, FRectan, FStrDrawFormat)
            StrPrint = ""
        End If
' Every path ends here. Setting HasMorePages to False ends the print job; the only ways to ask for
' another page are the early Returns after the sales rows, after the purchase rows and before the
' cash box.
CashDen2:

        LineCount = 52
        e.HasMorePages = False

    End Sub
End Class
