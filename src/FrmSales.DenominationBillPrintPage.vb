' Lays out a bill for the SKSalPrint document from four sources: the customer table for the
' address block, the MsfS grid for sales rows, the "R" rows of DataSalView for purchase and return
' rows, and DataColl for payment lines, with cardtrans sums for an optional cash denomination
' table. Printformats 0 draws every row twice on one sheet, 555 points apart. Other values draw a
' single copy with a rate block at the top right. On its first call the handler reads its
' form-level counters and flags without setting them, so the caller must give them their starting
' values before printing begins.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.[Shared]
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one page of the bill. Progress between pages is kept in form-level fields: StartLine,
    ''' RollNo, PRollNo, PrintSales, PrintSalesAmount, PrintPurchase, PrintCashDenomination, BillRem
    ''' and the Prn* sums. Each call redraws the header and customer block, then resumes where the
    ''' last page stopped. Returning with HasMorePages = True requests another call. The parts print
    ''' in this order: header, customer, sales rows and sales summary, purchase rows and purchase
    ''' summary, payment lines, then the cash denomination table.
    ''' </summary>
    Private Sub SKSalPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKSalPrint.PrintPage
        ' drawRect is one rectangle shared by every DrawString in the handler. Each call draws
        ' into whatever rectangle was built last. A new cell must therefore always be built with
        ' New RectangleF just before its DrawString, or its text lands in the previous cell.
        Dim ln As Pen, drawRect As RectangleF
        ' The font variable names do not reflect size or style; for example fnt18 is 6 pt and
        ' fnt11B is 14 pt regular. Check the constructor below before reusing one.
        Dim fnt10 As Font, fnt10B As Font, fnt11 As Font, fnt11B As Font, fnt12 As Font, fnt12B As Font, Fnt24B As Font
        ' Fonts by role: Fnt18Bold (11 pt bold) for section headings and their bill number and
        ' date. fnt11 (10 pt bold) for the customer name, GSTIN and Aadhar lines. Fnt20B (9 pt
        ' regular) for addresses, item rows, summary rows, remarks and payments. fnt10B (9 pt
        ' bold) for column headings and the denomination title. fnt10 (10 pt regular) for the rate
        ' block and phone line. fnt09 and fnt08B appear only inside the cash denomination table.
        Dim fnt08 As Font, fnt08B As Font, fnt09 As Font, fnt09B As Font, Fnt17B As Font, fnt18B As Font, fnt18 As Font, Fnt20B As Font, fnt28B As Font
        Dim Fnt2012 As Font, Fnt18Bold As Font
        Dim fntBro As SolidBrush
        Dim Flg As Boolean
        ' str1 holds the HUID charge text for the current sales row. It is reset to "" at the
        ' start of each row's check, so a row never shows the charge text of the row before it.
        Dim str1 As String
        ' A single reader holds the matched customer row for the whole customer block. One Read
        ' positions it on the first match, and every field below is taken from that same record.
        Dim myDataReader As SqlDataReader
        ' PrintStr is scratch text shared by every drawing step. Most steps assign it and then
        ' draw. The address, GST and section heading builders append to its current value instead,
        ' so what it holds before those steps affects the result.
        Dim PrintStr As String = ""
        Flg = False
        ' Throughout the handler a row's y position is LineCount * 15 + prnTop. Only the rate
        ' block at the top uses a 20-point pitch.
        Dim prnTop As Integer = 30
        ' SHeight is a horizontal offset, not a height. The value 60 puts the rate block at x =
        ' 500. It is then set to 30, and SHeight + 5 = 35 becomes the left edge of the first
        ' column for the rest of the page.
        Dim SHeight As Integer = 60
        ' i1 indexes the sales loop, the purchase loop and both payment loops. Each For sets it
        ' afresh, so no value carries from one loop to the next.
        Dim i1 As Integer
        ' LineCount is local, so each PrintPage call starts it from scratch and measures the page
        ' again. Only the form-level fields record how far through the bill printing has got.
        Dim LineCount As Integer
        ' dt and dt1 are plain references to the grids. Setting them to Nothing after their loops
        ' drops only the reference; the grids and their rows are left as they were.
        Dim dt1 As DataGridView
        Dim dt As DataGridView

        ' Printformats 0 prints two copies on one sheet. Every row is drawn at LineCount and again
        ' at LineCount + 37, which is 37 * 15 = 555 points lower. Printformats 1 prints one copy
        ' starting 255 points down, so its first customer row lands at -2 * 15 + 255 = 225.
        If Printformats = 1 Then prnTop = 255

        LineCount = 0

        ' Three formats cover every alignment on the bill: near for text, far for numbers and the
        ' headings above them, and centre for section headings and the denomination title. With
        ' far alignment the text ends at the rectangle's x plus its width. The column edges quoted
        ' in later comments are worked out that way; for example, an amount cell at 680 with width
        ' 105 ends at 785.
        Dim stringFormat As StringFormat = New StringFormat()
        'Set left alignment
        stringFormat.Alignment = StringAlignment.Near
        ' LineLimit draws only lines that fit whole inside the rectangle. Most rectangles below
        ' are 20 points high, so text that wraps to a second line loses that line instead of
        ' spilling into the next row.
        stringFormat.FormatFlags = StringFormatFlags.LineLimit

        Dim stringFormatR As StringFormat = New StringFormat()
        stringFormatR.Alignment = StringAlignment.Far
        stringFormatR.FormatFlags = StringFormatFlags.LineLimit

        ' The centred format is used for section headings. A heading is centred across a 675-wide
        ' box from x = 35 to 710. BILL NO at the left and DATE at the right are drawn on the same
        ' row, so the heading text sits between them.
        Dim drawforamat As StringFormat = New StringFormat()
        drawforamat.Alignment = StringAlignment.Center
        drawforamat.FormatFlags = StringFormatFlags.LineLimit


        drawRect = New RectangleF(80, 0, 150, 15)

        ln = New Pen(Color.Black, 1)
        ' If a family name is not installed, System.Drawing substitutes a default family instead
        ' of throwing. A missing font changes text widths, which can push text past the fixed
        ' column rectangles.
        fnt18 = New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        fnt18B = New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        fnt09 = New Font("BebasNeue-Bold", 7, FontStyle.Regular)
        fnt09B = New Font("BebasNeue-Bold", 7, FontStyle.Bold)
        fnt08 = New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        fnt08B = New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        Fnt20B = New Font("Times New Roman (Western)", 9, FontStyle.Regular)
        fnt10B = New Font("BebasNeue-Bold", 9, FontStyle.Bold)
        fnt10 = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        fnt11 = New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        fnt12 = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        fnt12B = New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        Fnt24B = New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        Fnt17B = New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        fnt11B = New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        fnt28B = New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        Fnt18Bold = New Font("Times New Roman (Western)", 11, FontStyle.Bold)
        Fnt2012 = New Font("Lucida Console", 10, FontStyle.Bold)
        fntBro = New SolidBrush(Color.Black)

        ' Starting at -3 puts the first customer line on row -2, above the table origin. The rate
        ' block for single-copy output shares these same rows.
        LineCount = -3

        ' In single-copy output the bill number, date and rates go in a block on the right, from x
        ' = 500 to 760. With prnTop = 255, its four rows sit at y = 215, 235, 255 and 275.
        If Not Printformats = 0 Then
            ' Any Printformats value other than 0 takes the single-copy branches, but only the
            ' value 1 moved prnTop to 255. With prnTop still 30, the four rate rows land at y =
            ' -10, 10, 30 and 50. The page-break checks further down then use the two-copy limits
            ' of 25 and 27, because they test for the value 1.
            LineCount = LineCount + 1
            PrintStr = "BILL NO"
            ' The label, colon and value cells sit side by side at x = 500, 600 and 610. The value
            ' cell is 150 wide for the bill number and date, ending at 760. For the two rates it
            ' is 100 wide, ending at 710.
            drawRect = New RectangleF(SHeight + 440, LineCount * 20 + prnTop, 100, 20)
            ' Every text in the rate block uses fnt10, 10 point regular and left-aligned, so the
            ' colons line up at x = 600 on all four rows.
            e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)
            PrintStr = ":"
            drawRect = New RectangleF(SHeight + 440 + 100, LineCount * 20 + prnTop, 10, 20)
            e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)
            ' This bill number carries the company prefix. The heading printed for two-copy output
            ' further down shows PrnBillNo without it.
            PrintStr = Trim(StrCompanyPrefix) & PrnBillNo
            drawRect = New RectangleF(SHeight + 440 + 110, LineCount * 20 + prnTop, 150, 20)
            e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)

            ' BILL DATE takes the next 20-point row, y = 235 in single-copy output, with the same
            ' label, colon and value cells as BILL NO.
            LineCount = LineCount + 1
            PrintStr = "BILL DATE"
            drawRect = New RectangleF(SHeight + 440, LineCount * 20 + prnTop, 100, 20)
            e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)
            PrintStr = ":"
            drawRect = New RectangleF(SHeight + 440 + 100, LineCount * 20 + prnTop, 10, 20)
            e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)
            ' PrnBillDate is drawn exactly as the field holds it. The handler applies no date
            ' format, so the text must already be in the form wanted on the bill.
            PrintStr = PrnBillDate
            drawRect = New RectangleF(SHeight + 440 + 110, LineCount * 20 + prnTop, 150, 20)
            e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)

            LineCount = LineCount + 1
            PrintStr = "GOLD RATE"
            drawRect = New RectangleF(SHeight + 440, LineCount * 20 + prnTop, 100, 20)
            e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)
            PrintStr = ":"
            drawRect = New RectangleF(SHeight + 440 + 100, LineCount * 20 + prnTop, 10, 20)
            e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)
            ' Format with "0.00" always gives two decimals, so a rate of 6250 prints as 6250.00
            ' and 6250.456 as 6250.46. A zero rate prints as 0.00, not blank, unlike the
            ' zero-to-blank amounts in the sales summary further down.
            PrintStr = Format(PrnGRate, "0.00")
            drawRect = New RectangleF(SHeight + 440 + 110, LineCount * 20 + prnTop, 100, 20)
            e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)

            LineCount = LineCount + 1
            PrintStr = "SILVER RATE"
            drawRect = New RectangleF(SHeight + 440, LineCount * 20 + prnTop, 100, 20)
            e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)
            PrintStr = ":"
            drawRect = New RectangleF(SHeight + 440 + 100, LineCount * 20 + prnTop, 10, 20)
            e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)
            ' The silver rate uses the same 100-wide value cell and two-decimal format as the gold
            ' rate on the row above, at y = 275 in single-copy output.
            PrintStr = Format(PrnSRate, "0.00")
            drawRect = New RectangleF(SHeight + 440 + 110, LineCount * 20 + prnTop, 100, 20)
            e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)
            ' This undoes the four increments, so the customer block starts on the same row as
            ' BILL NO and runs alongside the rate block.
            LineCount = LineCount - 4
        End If
        SHeight = 30


        ' The customer is looked up from TCusCode in the first grid row. Val turns a blank or
        ' non-numeric code into 0.
        myDataReader = conset.SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
        If myDataReader.Read Then
            ' The name line is drawn whenever a customer is found. It is the first of up to eight
            ' lines, on rows -2 to 5. Each later line is drawn only when its text is non-blank, so
            ' the rows close up when fields are empty.
            LineCount = LineCount + 1
            ' A blank salutation prints as "Mr/Ms".
            PrintStr = IIf(Trim(myDataReader("Salutation") & "") = "", "Mr/Ms", Trim(myDataReader("Salutation") & "")) & " : " & myDataReader("Cusname") & ""
            ' In two-copy output the customer lines are indented to x = 135 in both copies. In
            ' single-copy output they start at x = 35, because the right side holds the rate
            ' block.
            If Printformats = 0 Then
                drawRect = New RectangleF(SHeight + 5 + 100, LineCount * 15 + prnTop, 475, 25)
                e.Graphics.DrawString(PrintStr, fnt11, Brushes.Black, drawRect, stringFormat)
                ' The second copy is the same string drawn 37 rows lower in an identical
                ' rectangle. Every two-copy block in the handler repeats this pair of calls, so a
                ' line added to the bill needs both calls to appear on both halves of the sheet.
                drawRect = New RectangleF(SHeight + 5 + 100, (LineCount + 37) * 15 + prnTop, 475, 25)
                e.Graphics.DrawString(PrintStr, fnt11, Brushes.Black, drawRect, stringFormat)
            Else
                ' Single-copy output starts the customer lines at x = 35 with the same 475-point
                ' width. They end at x = 510, near the rate block's left edge at 500.
                drawRect = New RectangleF(SHeight + 5 + 0, LineCount * 15 + prnTop, 475, 25)
                e.Graphics.DrawString(PrintStr, fnt11, Brushes.Black, drawRect, stringFormat)

            End If
            Fnt2012 = New Font("Lucida Console", 9, FontStyle.Bold)
            ' Cof prints on its own line exactly as stored, in the 9-point Fnt20B, and only when
            ' non-blank. A blank value uses no row, and the address lines move up one row.
            PrintStr = Trim(myDataReader("Cof") & "")
            If Trim(PrintStr) <> "" Then
                LineCount = LineCount + 1
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 100, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    drawRect = New RectangleF(SHeight + 5 + 100, (LineCount + 37) * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                Else
                    drawRect = New RectangleF(SHeight + 5 + 0, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                End If
            End If

            PrintStr = ""
            PrintStr = Trim(myDataReader("DoorNo") & "")

            ' Address parts are joined with a separator only when both sides are non-blank. If the
            ' result is blank, the line is skipped and uses no row.
            If Trim(PrintStr) <> "" And Trim(myDataReader("Add1") & "") <> "" Then PrintStr = PrintStr & ", "
            ' Examples: DoorNo 12 and Add1 Main Road give "12, Main Road". A blank DoorNo gives
            ' "Main Road". Both blank give "", and the line is skipped.
            PrintStr = PrintStr & Trim(myDataReader("Add1") & "")

            If Trim(PrintStr) <> "" Then
                LineCount = LineCount + 1
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 100, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    drawRect = New RectangleF(SHeight + 5 + 100, (LineCount + 37) * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                Else
                    drawRect = New RectangleF(SHeight + 5 + 0, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                End If
            End If

            PrintStr = Trim(myDataReader("Add2") & "")
            If Trim(PrintStr) <> "" And Trim(myDataReader("add3") & "") <> "" Then PrintStr = PrintStr & ", "
            ' Here the joined text is trimmed before add3 is added, which also removes the space
            ' after the comma, so Add2 X and add3 Y print as "X,Y". The door-number line above
            ' does not trim and keeps its space.
            PrintStr = Trim(PrintStr) & Trim(myDataReader("add3") & "")
            ' If Add2 and add3 are both blank the text is empty and no row is used, so the area
            ' and city line moves up into its place.
            If Trim(PrintStr) <> "" Then
                LineCount = LineCount + 1
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 100, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    drawRect = New RectangleF(SHeight + 5 + 100, (LineCount + 37) * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                Else
                    drawRect = New RectangleF(SHeight + 5 + 0, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                End If
            End If

            PrintStr = ""
            PrintStr = Trim(myDataReader("Area") & "")
            If Trim(PrintStr) <> "" And Trim(myDataReader("City") & "") <> "" Then PrintStr = PrintStr & ", "
            ' Area and City are joined the same way, and the trim again drops the space after the
            ' comma, so Area A and City B give "A,B". A pincode then follows a hyphen with no
            ' spaces around it.
            PrintStr = Trim(PrintStr) & Trim(myDataReader("City") & "")
            ' The pincode is joined with "-" rather than ", ". For example, Area A, City B and
            ' Pincode 600001 give "A, B-600001".
            If Trim(PrintStr) <> "" And Trim(myDataReader("Pincode") & "") <> "" Then PrintStr = PrintStr & "-"
            PrintStr = Trim(PrintStr) & Trim(myDataReader("Pincode") & "")
            If Trim(PrintStr) <> "" And Trim(PrintStr) <> "-" Then
                LineCount = LineCount + 1
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 100, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    drawRect = New RectangleF(SHeight + 5 + 100, (LineCount + 37) * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                Else
                    drawRect = New RectangleF(SHeight + 5 + 0, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                End If
            End If

            PrintStr = Trim(myDataReader("Cell") & "")
            If Trim(PrintStr) <> "" And Trim(myDataReader("Phone") & "") <> "" Then PrintStr = PrintStr & ", "
            ' Cell and Phone follow the trimmed pattern, so two numbers print separated by a comma
            ' with no space. This line uses fnt10, 10 point regular, where the address lines use
            ' Fnt20B.
            PrintStr = Trim(PrintStr) & Trim(myDataReader("Phone") & "")
            If Trim(PrintStr) <> "" Then
                LineCount = LineCount + 1
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 100, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)
                    drawRect = New RectangleF(SHeight + 5 + 100, (LineCount + 37) * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)
                Else
                    drawRect = New RectangleF(SHeight + 5 + 0, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, fnt10, Brushes.Black, drawRect, stringFormat)
                End If
            End If

            ' This builds "GSTIN : x, PAN NO : y", or either part alone when the other is blank.
            PrintStr = Trim(myDataReader("GstNos") & "")
            If Trim(myDataReader("GstNos") & "") <> "" Then
                PrintStr = "GSTIN : " & Trim(myDataReader("GstNos") & "")
            End If
            If Trim(PrintStr) <> "" And Trim(myDataReader("PanNo") & "") <> "" Then PrintStr = PrintStr & ", "
            If Trim(myDataReader("PanNo") & "") <> "" Then
                PrintStr = PrintStr & "PAN NO : " & Trim(myDataReader("PanNo") & "")
            End If
            ' The GSTIN and PAN line, like the Aadhar line after it, is drawn in fnt11, 10 point
            ' bold, and takes a row only when it has text.
            If Trim(PrintStr) <> "" Then
                LineCount = LineCount + 1
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 100, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, fnt11, Brushes.Black, drawRect, stringFormat)
                    drawRect = New RectangleF(SHeight + 5 + 100, (LineCount + 37) * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, fnt11, Brushes.Black, drawRect, stringFormat)
                Else
                    drawRect = New RectangleF(SHeight + 5 + 0, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, fnt11, Brushes.Black, drawRect, stringFormat)
                End If
            End If

            ' PrintStr starts as the trimmed Aadhar value and gets its label only when that value
            ' is non-blank. An empty value leaves PrintStr empty, and the row is skipped.
            PrintStr = Trim(myDataReader("AadharNo") & "")
            If Trim(myDataReader("AadharNo") & "") <> "" Then
                PrintStr = "Aadhar No : " & Trim(myDataReader("AadharNo") & "")
            End If

            If Trim(PrintStr) <> "" Then
                LineCount = LineCount + 1
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 100, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, fnt11, Brushes.Black, drawRect, stringFormat)
                    drawRect = New RectangleF(SHeight + 5 + 100, (LineCount + 37) * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, fnt11, Brushes.Black, drawRect, stringFormat)
                Else
                    drawRect = New RectangleF(SHeight + 5 + 0, LineCount * 15 + prnTop, 475, 20)
                    e.Graphics.DrawString(PrintStr, fnt11, Brushes.Black, drawRect, stringFormat)
                End If
            End If
            PrintStr = ""
        Else
            ' Without a matching customer record the table starts at row 5, which is 4 plus the
            ' increment below.
            LineCount = 4

        End If

        ' StrAry(10) declares eleven cells, indices 0 to 10. The array serves as one row's cell
        ' texts throughout. Each block assigns the cells it draws just before drawing them, and
        ' the summary blocks first blank cells 0 to 6 so earlier text is not drawn again.
        Dim StrAry(10) As String

        ' The table never starts above row 5. For example, a name and one address line end at row
        ' 0, which is raised to 4, so a short customer block leaves the same gap as a missing one.
        If LineCount < 4 Then LineCount = 4
        Dim netWt As Double = 0
        LineCount = LineCount + 1
        ' Rules drawn at the row's y plus 10 fall between two text rows, 10 points into the
        ' 15-point pitch, and run from x = 30 to 790. With LineCount 5 in two-copy output this
        ' rule is at y = 5 * 15 + 30 + 10 = 115, and its copy at 42 * 15 + 30 + 10 = 670.
        e.Graphics.DrawLine(Pens.Gray, SHeight + 0, LineCount * 15 + prnTop + 10, 790, LineCount * 15 + prnTop + 10)
        If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, SHeight + 0, (LineCount + 37) * 15 + prnTop + 10, 790, (LineCount + 37) * 15 + prnTop + 10)
        ' If an earlier page had no room for the cash denomination table, PrintCashDenomination is
        ' already 1. This page then prints only the header and customer block, followed by the
        ' table.
        If PrintCashDenomination = 1 Then
            GoTo SKCASHDenom
        Else
            ' PrintSales is cleared once the sales part has printed completely, so later pages of
            ' the same bill go straight to the purchase part.
            If PrintSales = True Then
                LineCount = LineCount + 1
                ' PrintHead is drawn as it stands. If it is empty, the row shows only BILL NO and
                ' DATE in two-copy output and nothing at all in single-copy output.
                PrintStr = PrintHead
                ' With LineCount 6, reached from a short customer block, this heading row is at y
                ' = 6 * 15 + 30 = 120 in two-copy output and at 6 * 15 + 255 = 345 in single-copy
                ' output.
                drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 675, 40)
                ' The heading, BILL NO and DATE all use Fnt18Bold, and their rectangles start at
                ' the same y, so their tops line up on the row.
                e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, drawforamat)
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 675, 40)
                    e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, drawforamat)
                End If


                ' Single-copy output already shows the bill number and date in the rate block, so
                ' this row is drawn only for two-copy output.
                If Printformats = 0 Then
                    PrintStr = "BILL NO"
                    drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 100, 20)
                    e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 100, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = ":"
                    drawRect = New RectangleF(SHeight + 5 + 100, LineCount * 15 + prnTop, 10, 20)
                    e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 100, (LineCount + 37) * 15 + prnTop, 10, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = PrnBillNo
                    drawRect = New RectangleF(SHeight + 5 + 110, LineCount * 15 + prnTop, 100, 20)
                    e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 110, (LineCount + 37) * 15 + prnTop, 100, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = "DATE"
                    ' DATE sits at SHeight + 540 = 570, its colon at 670 and the date at 680 in a
                    ' 100-wide cell. The date therefore ends by x = 780, inside the 790 end of the
                    ' rules.
                    drawRect = New RectangleF(SHeight + 540, LineCount * 15 + prnTop, 100, 20)
                    e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 540, (LineCount + 37) * 15 + prnTop, 100, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = ":"
                    drawRect = New RectangleF(SHeight + 540 + 100, LineCount * 15 + prnTop, 10, 20)
                    e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 540 + 100, (LineCount + 37) * 15 + prnTop, 10, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                    End If


                    PrintStr = PrnBillDate
                    drawRect = New RectangleF(SHeight + 540 + 110, LineCount * 15 + prnTop, 100, 20)
                    e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 540 + 110, (LineCount + 37) * 15 + prnTop, 100, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                    End If
                End If

                ' The heading rectangle is 40 points high, so the heading takes two rows before
                ' the rule.
                LineCount = LineCount + 2
                Fnt2012 = New Font("Lucida Console", 9, FontStyle.Bold)
                ' This rule has no +10 offset, so it lies on the top edge of the row after the
                ' heading's two rows. With the heading on row 6 it is drawn on row 8, at y = 8 *
                ' 15 + 30 = 150.
                e.Graphics.DrawLine(Pens.Gray, SHeight + 0, LineCount * 15 + prnTop, 790, LineCount * 15 + prnTop)
                If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, SHeight + 0, (LineCount + 37) * 15 + prnTop, 790, (LineCount + 37) * 15 + prnTop)


                ' Sales column layout: S.No at x = 35, HSN at 70, description at 300; Pcs
                ' right-aligned to 575, weight to 680, amount to 785. Item rows and the TOTAL row
                ' use the same edges.
                LineCount = LineCount + 1
                ' The column headings go on the next row, row 9 in the short-block case, at y =
                ' 165 in two-copy output, all in fnt10B, 9 point bold.
                PrintStr = "S.No"
                drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 35, 20)
                e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 35, 20)
                    e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                End If

                PrintStr = "HSN"
                ' The HSN heading is 105 wide from x = 70. The next cell, from 175 to 300, is
                ' drawn with an empty string and has no visible heading.
                drawRect = New RectangleF(SHeight + 5 + 35, LineCount * 15 + prnTop, 105, 20)
                e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 35, (LineCount + 37) * 15 + prnTop, 105, 20)
                    e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                End If

                PrintStr = "HUID"
                PrintStr = ""
                drawRect = New RectangleF(SHeight + 5 + 140, LineCount * 15 + prnTop, 125, 20)
                e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 140, (LineCount + 37) * 15 + prnTop, 125, 20)
                    e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                End If

                PrintStr = "Description"
                ' The Description heading spans 200 points, from x = 300 to 500, where the Pcs
                ' cell begins.
                drawRect = New RectangleF(SHeight + 5 + 265, LineCount * 15 + prnTop, 200, 20)
                e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 265, (LineCount + 37) * 15 + prnTop, 200, 20)
                    e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                End If

                PrintStr = "Pcs"
                drawRect = New RectangleF(SHeight + 5 + 465, LineCount * 15 + prnTop, 75, 20)
                ' The Pcs, weight and amount headings use the far format like the numbers beneath
                ' them, so each heading's last letter lines up with the right edge of its column.
                e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormatR)
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 465, (LineCount + 37) * 15 + prnTop, 75, 20)
                    e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormatR)
                End If

                PrintStr = "Weight in Grams"
                drawRect = New RectangleF(SHeight + 5 + 540, LineCount * 15 + prnTop, 105, 20)
                e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormatR)
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 540, (LineCount + 37) * 15 + prnTop, 105, 20)
                    e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormatR)
                End If

                PrintStr = "AMOUNT"
                drawRect = New RectangleF(SHeight + 5 + 645, LineCount * 15 + prnTop, 105, 20)
                e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormatR)
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 645, (LineCount + 37) * 15 + prnTop, 105, 20)
                    e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormatR)
                End If

                LineCount = LineCount + 1
                ' This rule marks the top of row 10. With the headings on row 9 it sits at y = 10
                ' * 15 + 30 = 180. Row 10 itself holds no text, and the first item is drawn on row
                ' 11, at y = 195.
                e.Graphics.DrawLine(Pens.Gray, SHeight + 0, LineCount * 15 + prnTop, 790, LineCount * 15 + prnTop)
                If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, SHeight + 0, (LineCount + 37) * 15 + prnTop, 790, (LineCount + 37) * 15 + prnTop)


                ' Sales rows are read from MsfS, while the customer and the purchase rows come
                ' from DataSalView.
                dt = MsfS
                ' StartLine persists between PrintPage calls, so a continued page resumes at the
                ' first row not yet handled. The loop stops one short of RowCount, leaving out the
                ' grid's last row.
                For i1 = StartLine To dt.RowCount - 2
                    ' Rows marked "R" are receipts. They are skipped here and printed in the
                    ' purchase part.
                    If UCase(Trim(dt.Item("RecIss", i1).Value & "")) <> "R" Then

                        ' PTaxPer is only ever raised here, never lowered in this handler. A
                        ' single ProCode 101 row therefore switches the CGST and SGST labels to 6
                        ' % for the rest of the bill, including the purchase summary.
                        If Val(Trim(dt.Item("ProCode", i1).Value & "")) = 101 Then
                            PTaxPer = 12
                        End If

                        ' A row with Sno 0 is a main item line and takes the next serial number.
                        ' Other rows are detail rows; of these, only rows with DiaStone "D" print,
                        ' and they print without a number.
                        If Val(Trim(dt.Item("Sno", i1).Value & "")) = 0 Then
                            ' Starting from row 11, two-copy output fits items through row 26. The
                            ' check after each row breaks once LineCount passes 25, so a short
                            ' customer block leaves 16 rows before the first break, HUID and
                            ' detail rows included.
                            LineCount = LineCount + 1

                            ' RollNo is form-level, so serial numbers continue across pages. In
                            ' this handler it returns to 0 after the sales summary and again
                            ' before the purchase rows.
                            RollNo = RollNo + 1
                            StrAry(0) = Val(RollNo)


                            PrintStr = StrAry(0)

                            drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 35, 20)
                            ' The serial number is left-aligned in the 35-wide cell at x = 35,
                            ' directly under the S.No heading.
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                            If Printformats = 0 Then
                                drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 35, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                            End If

                            PrintStr = Trim(dt.Item("DealerTagId", i1).Value & "")

                            ' Rows with metal "S" and rows with any metal other than "G" print
                            ' "<metal>-<item>". Rows with metal "G" put the karat name in front,
                            ' giving "<karat><metal>-<item>".
                            If UCase(Trim(dt.Item("Metal", i1).Value & "")) = "S" Then
                                ' Metal "S" rows give "<MetalName>-<ItemName>", for example
                                ' SILVER-ANKLET, with no karat name added.
                                StrAry(1) = Trim(dt.Item("MetalName", i1).Value & "") & "-" & Trim(dt.Item("ItemName", i1).Value & "")
                                PrintStr = StrAry(1)
                                ' The description cell runs from x = 300 to 500 and is
                                ' left-aligned, so it starts under the Description heading.
                                drawRect = New RectangleF(SHeight + 5 + 265, LineCount * 15 + prnTop, 200, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                If Printformats = 0 Then
                                    drawRect = New RectangleF(SHeight + 5 + 265, (LineCount + 37) * 15 + prnTop, 200, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                End If
                                ' A blank HSNCode falls back to "7113". RSet to a width of 4
                                ' leaves that four-character code unchanged.
                                If Trim(dt.Item("HSNCode", i1).Value & "") <> "" Then
                                    StrAry(2) = Trim(dt.Item("HSNCode", i1).Value & "")
                                Else
                                    StrAry(2) = RSet("7113", 4)
                                End If
                            Else
                                If UCase(Trim(dt.Item("Metal", i1).Value & "")) = "G" Then
                                    ' Example: KaratName 22K, MetalName GOLD and ItemName RING
                                    ' give "22KGOLD-RING". The karat and metal names are joined
                                    ' with no space between them.
                                    StrAry(1) = Trim(dt.Item("KaratName", i1).Value & "") & Trim(dt.Item("MetalName", i1).Value & "") & "-" & Trim(dt.Item("ItemName", i1).Value & "")
                                Else
                                    StrAry(1) = Trim(dt.Item("MetalName", i1).Value & "") & "-" & Trim(dt.Item("ItemName", i1).Value & "")
                                End If

                                PrintStr = StrAry(1)
                                drawRect = New RectangleF(SHeight + 5 + 265, LineCount * 15 + prnTop, 200, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                If Printformats = 0 Then
                                    drawRect = New RectangleF(SHeight + 5 + 265, (LineCount + 37) * 15 + prnTop, 200, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                End If
                                If Trim(dt.Item("HSNCode", i1).Value & "") <> "" Then
                                    StrAry(2) = Trim(dt.Item("HSNCode", i1).Value & "")
                                Else
                                    StrAry(2) = RSet("7113", 4)
                                End If
                            End If

                            ' The HSN text, from the row or from the fallback, is drawn
                            ' left-aligned in the 105-wide cell at x = 70, under the HSN heading.
                            PrintStr = StrAry(2)
                            drawRect = New RectangleF(SHeight + 5 + 35, LineCount * 15 + prnTop, 105, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                            If Printformats = 0 Then
                                drawRect = New RectangleF(SHeight + 5 + 35, (LineCount + 37) * 15 + prnTop, 105, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                            End If

                            ' For ProCode 101 rows the weight prints in the description area as
                            ' "Wt : ..." and the weight column stays blank. These rows are also
                            ' kept out of the weight totals below.
                            If Val(Trim(dt.Item("ProCode", i1).Value & "")) = 101 Then
                                ' The Weight cell prints after "Wt : " exactly as stored, so 12.5
                                ' prints "Wt : 12.5" without padding. The cell is 225 wide and
                                ' starts at x = 175.
                                PrintStr = "Wt : " & Trim(dt.Item("Weight", i1).Value & "")
                                drawRect = New RectangleF(SHeight + 5 + 140, LineCount * 15 + prnTop, 225, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                If Printformats = 0 Then
                                    drawRect = New RectangleF(SHeight + 5 + 140, (LineCount + 37) * 15 + prnTop, 225, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                End If
                            End If


                            ' Val turns the Pieces cell into a number: blank gives 0, and "2 nos"
                            ' gives 2. The result goes back into the string array and prints as
                            ' plain digits.
                            StrAry(0) = Val(Trim(dt.Item("Pieces", i1).Value & ""))
                            PrintStr = StrAry(0)

                            ' Pieces are right-aligned in the 75-wide cell ending at x = 575,
                            ' under the Pcs heading.
                            drawRect = New RectangleF(SHeight + 5 + 465, LineCount * 15 + prnTop, 75, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                            If Printformats = 0 Then
                                drawRect = New RectangleF(SHeight + 5 + 465, (LineCount + 37) * 15 + prnTop, 75, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                            End If


                            If Val(Trim(dt.Item("ProCode", i1).Value & "")) = 101 Then
                                StrAry(6) = ""
                            Else
                                StrAry(6) = Trim(dt.Item("Weight", i1).Value & "")
                            End If
                            PrintStr = StrAry(6)
                            StrAry(3) = Trim(dt.Item("LessWeight", i1).Value & "")
                            StrAry(4) = Trim(dt.Item("Wastage", i1).Value & "")
                            StrAry(5) = ""
                            If Val(Trim(dt.Item("ProCode", i1).Value & "")) = 101 Then
                                StrAry(4) = ""
                                PrintStr = StrAry(4)
                            Else
                                ' The weight column shows NetWeight. The Weight and LessWeight
                                ' values read above are not drawn on item rows.
                                StrAry(4) = Trim(dt.Item("NetWeight", i1).Value & "")
                                PrintStr = StrAry(4)
                            End If


                            ' The weight cell runs from x = 575 to 680, right-aligned. It holds
                            ' the NetWeight text as stored, so 10.5 is not padded to 10.500 as the
                            ' TOTAL row's sum is.
                            drawRect = New RectangleF(SHeight + 5 + 540, LineCount * 15 + prnTop, 105, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                            If Printformats = 0 Then
                                drawRect = New RectangleF(SHeight + 5 + 540, (LineCount + 37) * 15 + prnTop, 105, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                            End If

                            ' The amount is drawn as the grid holds it, trimmed but not
                            ' reformatted, while the TOTAL row below formats its sum to two
                            ' decimals. A blank Amount cell prints nothing and adds 0 to
                            ' PrnAmount.
                            StrAry(7) = Trim(dt.Item("Amount", i1).Value & "")
                            PrintStr = StrAry(7)

                            drawRect = New RectangleF(SHeight + 5 + 645, LineCount * 15 + prnTop, 105, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                            If Printformats = 0 Then
                                drawRect = New RectangleF(SHeight + 5 + 645, (LineCount + 37) * 15 + prnTop, 105, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                            End If

                            ' The HUID charge text uses the first non-zero rate, checked in this
                            ' order: per piece, per gram, fixed, percent. For example, HMPCS 0 and
                            ' HMGM 45 prints "HUID Charges : 45.00/Gm".
                            If Val(dt.Item("HM", i1).Value & "") <> 0 Then
                                str1 = ""
                                If Val(dt.Item("HMPCS", i1).Value & "") <> 0 Then
                                    ' Example: HMPCS 2 prints "HUID Charges : 2.00/Pcs". HMFIX
                                    ' prints with no unit suffix, and HMPER ends with "%".
                                    str1 = IIf(Val(dt.Item("HMPCS", i1).Value & "") = 0, "", "HUID Charges : " & Format(Val(dt.Item("HMPCS", i1).Value & ""), "0.00") & "/Pcs")
                                Else
                                    If Val(dt.Item("HMGM", i1).Value & "") <> 0 Then
                                        str1 = IIf(Val(dt.Item("HMGM", i1).Value & "") = 0, "", "HUID Charges : " & Format(Val(dt.Item("HMGM", i1).Value & ""), "0.00") & "/Gm")
                                    Else
                                        If Val(dt.Item("HMFIX", i1).Value & "") <> 0 Then
                                            str1 = IIf(Val(dt.Item("HMFIX", i1).Value & "") = 0, "", "HUID Charges : " & Format(Val(dt.Item("HMFIX", i1).Value & ""), "0.00"))
                                        Else
                                            If Val(dt.Item("HMPER", i1).Value & "") <> 0 Then
                                                ' HMPER 1.5 prints "HUID Charges : 1.50%". This rate
                                                ' is used only when the per-piece, per-gram and
                                                ' fixed rates are all zero.
                                                str1 = IIf(Val(dt.Item("HMPER", i1).Value & "") = 0, "", "HUID Charges : " & Format(Val(dt.Item("HMPER", i1).Value & ""), "0.00") & "%")
                                            Else
                                                str1 = ""
                                            End If
                                        End If
                                    End If
                                End If

                                ' This line is drawn only at the first copy's position. It still
                                ' advances LineCount, so the second copy has an empty row in that
                                ' place.
                                If Trim(str1) <> "" Then
                                    LineCount = LineCount + 1
                                    PrintStr = Trim(str1)

                                    ' The charge line starts at x = 90 and is 195 wide, so it sits
                                    ' under the HSN and HUID columns of the item row above it.
                                    drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)

                                End If
                            End If



                            ' These sums are form-level and keep adding across pages. They are
                            ' cleared only after the sales part finishes. A resumed page must
                            ' therefore never pass over a row that was already counted.
                            PrnAmount = Val(PrnAmount) + Val(Trim(dt.Item("Amount", i1).Value & ""))
                            ' PrnTotal and PrnTax collect the Total and Tax cells of main rows
                            ' only. PrnAmount feeds the TOTAL row. PrnTotal feeds TOTAL or BILL
                            ' AMOUNT in the summary, and PrnTax decides whether tax lines print.
                            PrnTotal = Val(PrnTotal) + Val(Trim(dt.Item("Total", i1).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(dt.Item("Tax", i1).Value & ""))
                            ' Pieces from every main row, ProCode 101 rows included, go into
                            ' PrnSQty. Only the three weight totals leave those rows out.
                            PrnSQty = PrnSQty + Val(Trim(dt.Item("Pieces", i1).Value & ""))

                            If Val(Trim(dt.Item("ProCode", i1).Value & "")) = 101 Then
                            Else
                                ' The weights are summed as numbers, so TOTAL shows them with
                                ' three decimals even though each item row shows its text as
                                ' stored. For example, net weights 4.25 and 3.1 total 7.350.
                                PrnSGrsWt = PrnSGrsWt + Val(Trim(dt.Item("Weight", i1).Value & ""))
                                PrnSLessWt = PrnSLessWt + Val(Trim(dt.Item("LessWeight", i1).Value & ""))
                                PrnSNetWt = PrnSNetWt + Val(Trim(dt.Item("NetWeight", i1).Value & ""))
                            End If
                        Else
                            If UCase(Trim(dt.Item("DiaStone", i1).Value & "")) = "D" Then
                                LineCount = LineCount + 1
                                StrAry(0) = ""

                                ' Detail rows join MetalName and ItemName with a hyphen and never
                                ' add the karat name used on gold main rows.
                                StrAry(1) = Trim(dt.Item("MetalName", i1).Value & "") & "-" & Trim(dt.Item("ItemName", i1).Value & "")
                                ' A zero or blank Pieces leaves that part empty, but the
                                ' separators stay, so the text reads "<MetalName>-<ItemName>( -
                                ' 0.250Ct - 1500)-7102".
                                StrAry(2) = IIf(Val(Trim(dt.Item("Pieces", i1).Value & "")) = 0, "", Val(Trim(dt.Item("Pieces", i1).Value & "")) & " Pcs")
                                ' Carats take precedence over stone grams; if both are zero the
                                ' weight part is empty. For example, Pieces 3, DiaWtCt 0.25 and
                                ' Amount 1500 print "...(3 Pcs - 0.250Ct - 1500)-7102".
                                StrAry(6) = IIf(Val(Trim(dt.Item("DiaWtCt", i1).Value & "")) = 0, IIf(Val(Trim(dt.Item("StnWt", i1).Value & "")) = 0, "", Format(Val(Trim(dt.Item("StnWt", i1).Value & "")), "0.000") & "Gm"), Format(Val(Trim(dt.Item("DiaWtCt", i1).Value & "")), "0.000") & "Ct")
                                StrAry(4) = ""
                                StrAry(5) = ""
                                StrAry(4) = ""
                                StrAry(3) = Trim(dt.Item("Amount", i1).Value & "")
                                ' The detail amount appears only inside the description text. The
                                ' amount column is left blank, and detail rows are not added to
                                ' any total.
                                StrAry(7) = ""

                                PrintStr = StrAry(0)

                                ' The serial cell of a detail row is drawn with an empty string,
                                ' so the row has no number and RollNo does not advance.
                                drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 35, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                If Printformats = 0 Then
                                    drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 35, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                End If

                                ' The whole detail text is one left-aligned, 440-wide cell from x
                                ' = 70 to 510, spanning the HSN, HUID and description columns.
                                ' Every sales detail row ends with the literal "-7102".
                                PrintStr = StrAry(1) & "(" & StrAry(2) & " - " & StrAry(6) & " - " & StrAry(3) & ")-7102"
                                drawRect = New RectangleF(SHeight + 5 + 35, LineCount * 15 + prnTop, 440, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                If Printformats = 0 Then
                                    drawRect = New RectangleF(SHeight + 5 + 35, (LineCount + 37) * 15 + prnTop, 440, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                End If

                                PrintStr = StrAry(4)
                                drawRect = New RectangleF(SHeight + 5 + 495, LineCount * 15 + prnTop, 90, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                                If Printformats = 0 Then
                                    drawRect = New RectangleF(SHeight + 5 + 495, (LineCount + 37) * 15 + prnTop, 90, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                                End If


                                PrintStr = StrAry(7)
                                drawRect = New RectangleF(SHeight + 5 + 645, LineCount * 15 + prnTop, 105, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                                If Printformats = 0 Then
                                    drawRect = New RectangleF(SHeight + 5 + 645, (LineCount + 37) * 15 + prnTop, 105, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                                End If
                            End If
                        End If


                    End If
                    ' StartLine advances for every row, printed or skipped, before the page check.
                    ' The row just drawn is therefore not repeated on the next page.
                    StartLine = StartLine + 1
                    If Printformats = 1 Then
                        ' Single-copy output breaks after row 52, which is 52 * 15 + 255 = 1035.
                        ' Two-copy output breaks after row 25: the first copy ends near y = 25 *
                        ' 15 + 30 = 405, and its mirror near 960.
                        If LineCount > 52 Then
                            e.HasMorePages = True
                            Return
                        End If
                    ElseIf LineCount > 25 Then
                        e.HasMorePages = True
                        Return
                    End If
                Next
                dt = Nothing

                ' After the last row, two-copy output needs 3 free rows: the rule, the TOTAL line
                ' and the rule below it. If they do not fit, the next page runs the loop with no
                ' rows left and prints the totals there.
                If Printformats = 1 Then
                    If LineCount > 52 Then
                        e.HasMorePages = True
                        Return
                    End If
                ElseIf LineCount + 3 > 25 Then
                    e.HasMorePages = True
                    Return
                End If

                ' Setting PrintSalesAmount after the TOTAL row stops that row from printing again
                ' if a later check sends the rest of the summary to a new page.
                If PrintSalesAmount = False Then
                    LineCount = LineCount + 1
                    e.Graphics.DrawLine(Pens.Gray, SHeight + 0, LineCount * 15 + prnTop + 10, 790, LineCount * 15 + prnTop + 10)
                    If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, SHeight + 0, (LineCount + 37) * 15 + prnTop + 10, 790, (LineCount + 37) * 15 + prnTop + 10)


                    PrintStr = ""
                    ' Val gives the piece total as plain digits, so 3 pieces print as 3. The total
                    ' is right-aligned in a 90-wide cell ending at x = 575, the Pcs column's edge.
                    StrAry(0) = Val(PrnSQty)
                    StrAry(1) = "TOTAL"
                    StrAry(2) = ""
                    ' Gross and less weight totals are formatted into cells 6 and 3. The row draws
                    ' cell 4, the net total, in a 170-wide cell ending at x = 680 under the item
                    ' weight column.
                    StrAry(6) = Format(Val(PrnSGrsWt), "0.000")
                    StrAry(4) = Format(Val(PrnSNetWt), "0.000")
                    StrAry(5) = ""
                    StrAry(3) = Format(Val(PrnSLessWt), "0.000")

                    ' A zero sum prints blank rather than 0.00. Two main rows of 1500.50 and 2000
                    ' give 3500.50.
                    StrAry(7) = IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00"))

                    LineCount = LineCount + 1
                    PrintStr = StrAry(0)
                    drawRect = New RectangleF(SHeight + 5 + 450, LineCount * 15 + prnTop, 90, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 450, (LineCount + 37) * 15 + prnTop, 90, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If

                    PrintStr = StrAry(1)
                    ' TOTAL is left-aligned at x = 175, in the HUID column area rather than the
                    ' serial column.
                    drawRect = New RectangleF(SHeight + 5 + 140, LineCount * 15 + prnTop, 225, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 140, (LineCount + 37) * 15 + prnTop, 225, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(4)
                    drawRect = New RectangleF(SHeight + 5 + 475, LineCount * 15 + prnTop, 170, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 475, (LineCount + 37) * 15 + prnTop, 170, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If

                    PrintStr = StrAry(7)

                    drawRect = New RectangleF(SHeight + 5 + 645, LineCount * 15 + prnTop, 105, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 645, (LineCount + 37) * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If

                    Fnt2012 = New Font("Lucida Console", 9, FontStyle.Regular)
                    LineCount = LineCount + 1
                    e.Graphics.DrawLine(Pens.Gray, SHeight + 0, LineCount * 15 + prnTop + 10, 790, LineCount * 15 + prnTop + 10)
                    If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, SHeight + 0, (LineCount + 37) * 15 + prnTop + 10, 790, (LineCount + 37) * 15 + prnTop + 10)
                    PrintSalesAmount = True

                End If

                ' In the sales part the remark prints only when PURCHASE is False; otherwise it is
                ' left for the purchase part. BillRem is cleared after printing so it never
                ' appears twice.
                If Trim(BillRem) <> "" And PURCHASE = False Then
                    LineCount = LineCount + 1

                    ' The remark gets the prefix "Rem: " and is drawn in a 545-wide cell from x =
                    ' 70. It takes one row before the summary space check below.
                    PrintStr = "Rem: " & Trim(BillRem)
                    drawRect = New RectangleF(SHeight + 5 + 35, LineCount * 15 + prnTop, 545, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 35, (LineCount + 37) * 15 + prnTop, 545, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If
                    BillRem = ""

                End If

                ' p1 counts the summary rows still to come: 1 for discount, 1 for IGST or 2 for
                ' CGST plus SGST, 1 for round-off, and 1 for the TOTAL or BILL AMOUNT line.
                ' Example: a discount with CGST/SGST and no round-off gives 4, so two-copy output
                ' breaks when LineCount + 4 > 25. Single-copy output checks only row 52 and does
                ' not use p1.
                Dim p1 As Integer = 0
                If Not Val(PrnDiscount) = 0 Then p1 = p1 + 1
                If Not Val(PrnTax) = 0 Then
                    If IGST = True Then
                        p1 = p1 + 1
                    Else
                        p1 = p1 + 2
                    End If
                End If
                If Not Val(PrnRndOff) = 0 Then p1 = p1 + 1

                ' The last +1 counts the TOTAL or BILL AMOUNT line even when PrnTax is zero and
                ' neither line is drawn, so the check can reserve one row more than the summary
                ' uses.
                p1 = p1 + 1

                If Printformats = 1 Then
                    ' Single-copy output re-tests only row 52 here. The loop has already returned
                    ' above row 52, so this triggers only when the TOTAL rows or the remark pushed
                    ' LineCount past it.
                    If LineCount > 52 Then
                        e.HasMorePages = True
                        Return
                    End If
                ElseIf LineCount + p1 > 25 Then
                    e.HasMorePages = True
                    Return
                End If

                ' Cells 0 to 6 are blanked so that no item-row text reaches the empty cells of the
                ' summary rows. Each summary row then sets its own label in cell 6 and its amount
                ' in cell 7.
                StrAry(0) = ""
                StrAry(1) = ""
                StrAry(2) = ""
                StrAry(3) = ""
                StrAry(4) = ""
                StrAry(5) = ""
                StrAry(6) = ""

                ' The discount prints whether or not there is tax. Round-off and the TOTAL or BILL
                ' AMOUNT line print only inside the non-zero-tax block below.
                If Not Val(PrnDiscount) = 0 Then
                    StrAry(0) = ""
                    StrAry(1) = ""
                    StrAry(2) = ""
                    StrAry(3) = ""
                    StrAry(4) = ""
                    StrAry(5) = ""
                    StrAry(6) = "DISCOUNT"
                    StrAry(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                    PrintStr = StrAry(0) & " " & StrAry(1) & " " & StrAry(2) & " " & StrAry(3) & " " & StrAry(4) & " " & StrAry(6) & " " & StrAry(7)

                    LineCount = LineCount + 1
                    PrintStr = StrAry(0)
                    ' Every summary row uses the same five cells: empty cells at x = 35, 90 and
                    ' 285, the label right-aligned in a 260-wide cell ending at 620, and the
                    ' amount right-aligned in a 105-wide cell ending at 785.
                    drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(1)
                    drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(2)
                    drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(6)
                    drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                    ' DISCOUNT is right-aligned so it ends at x = 620, leaving 60 points before
                    ' the amount cell begins at 680.
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If

                    PrintStr = StrAry(7)
                    drawRect = New RectangleF(SHeight + 5 + 645, LineCount * 15 + prnTop, 105, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 645, (LineCount + 37) * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If


                    Fnt2012 = New Font("Lucida Console", 9, FontStyle.Regular)
                End If

                If Not Val(PrnTax) = 0 Then


                    ' IGST prints the whole PrnTax on one line, always labelled "IGST 3 %"
                    ' whatever PTaxPer holds. The same form-level flag also selects the purchase
                    ' tax layout further down.
                    If IGST = True Then
                        StrAry(0) = ""
                        StrAry(1) = ""
                        StrAry(2) = ""
                        StrAry(3) = ""
                        StrAry(4) = ""
                        StrAry(5) = ""
                        StrAry(6) = "IGST 3 % "
                        StrAry(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00"))

                        LineCount = LineCount + 1
                        PrintStr = StrAry(0)

                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(1)
                        drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(2)
                        drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(6)
                        drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If


                        PrintStr = StrAry(7)
                        drawRect = New RectangleF(SHeight + 5 + 645, LineCount * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 645, (LineCount + 37) * 15 + prnTop, 105, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If
                    Else
                        StrAry(0) = ""
                        StrAry(1) = ""
                        StrAry(2) = ""
                        StrAry(3) = ""
                        StrAry(4) = ""
                        StrAry(5) = ""
                        ' PTaxPer 12 gives "CGST 6 %"; any other value gives "CGST 1.5 %". The
                        ' SGST label below uses the same test, so the two lines always show the
                        ' same rate.
                        If PTaxPer = 12 Then
                            StrAry(6) = "CGST 6 % "
                        Else
                            StrAry(6) = "CGST 1.5 % "
                        End If
                        ' CGST and SGST each show half of PrnTax. For example, PrnTax 300 prints
                        ' 150.00 on each line, while IGST would show the full 300.00.
                        StrAry(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))

                        ' CGST and SGST take one row each. Together they use the two rows counted
                        ' for them in p1.
                        LineCount = LineCount + 1
                        PrintStr = StrAry(0)

                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(1)
                        drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(2)
                        drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(6)
                        drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If


                        PrintStr = StrAry(7)
                        drawRect = New RectangleF(SHeight + 5 + 645, LineCount * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 645, (LineCount + 37) * 15 + prnTop, 105, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If


                        StrAry(0) = ""
                        StrAry(1) = ""
                        StrAry(2) = ""
                        StrAry(3) = ""
                        StrAry(4) = ""
                        StrAry(5) = ""
                        If PTaxPer = 12 Then
                            StrAry(6) = "SGST 6 % "
                        Else
                            StrAry(6) = "SGST 1.5 % "
                        End If
                        StrAry(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))

                        LineCount = LineCount + 1
                        PrintStr = StrAry(0)

                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(1)
                        drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(2)
                        drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(6)
                        drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If


                        PrintStr = StrAry(7)
                        drawRect = New RectangleF(SHeight + 5 + 645, LineCount * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 645, (LineCount + 37) * 15 + prnTop, 105, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If


                    End If


                    ' On the sales side, round-off prints with its own sign, for example 0.40 or
                    ' -0.35. It is added, not subtracted, in the bill amount below.
                    If Not Val(PrnRndOff) = 0 Then

                        StrAry(0) = ""
                        StrAry(1) = ""
                        StrAry(2) = ""
                        StrAry(3) = ""
                        StrAry(4) = ""
                        StrAry(5) = ""
                        StrAry(6) = "ROUND OFF"
                        ' Round-off 0.4 is formatted as 0.40 and drawn in the same amount cell,
                        ' ending at x = 785.
                        StrAry(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00"))

                        LineCount = LineCount + 1
                        PrintStr = StrAry(0)

                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(1)
                        drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(2)
                        drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(6)
                        drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If


                        PrintStr = StrAry(7)
                        drawRect = New RectangleF(SHeight + 5 + 645, LineCount * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 645, (LineCount + 37) * 15 + prnTop, 105, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If
                    End If
                    ' BILL AMOUNT replaces TOTAL whenever the discount or the round-off is
                    ' non-zero, and a rule is drawn under it.
                    If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                        StrAry(0) = ""
                        StrAry(1) = ""
                        StrAry(2) = ""
                        StrAry(3) = ""
                        StrAry(4) = ""
                        StrAry(5) = ""
                        StrAry(6) = "BILL AMOUNT"
                        ' On the sales side, round-off is added and discount subtracted. For
                        ' example, PrnTotal 10300, PrnRndOff 0.40 and PrnDiscount 100 give
                        ' 10200.40. A result of zero prints blank.
                        StrAry(7) = IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00"))

                        ' BILL AMOUNT takes the next row and uses the same five cells as the
                        ' discount, tax and round-off lines above it.
                        LineCount = LineCount + 1
                        PrintStr = StrAry(0)

                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(1)
                        drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(2)
                        drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(6)
                        drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If


                        PrintStr = StrAry(7)
                        drawRect = New RectangleF(SHeight + 5 + 645, LineCount * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 645, (LineCount + 37) * 15 + prnTop, 105, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If
                        ' The rule under BILL AMOUNT takes a row of its own, so this branch uses
                        ' one row more than the TOTAL branch.
                        LineCount = LineCount + 1
                        e.Graphics.DrawLine(Pens.Gray, SHeight + 0, LineCount * 15 + prnTop + 10, 790, LineCount * 15 + prnTop + 10)
                        If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, SHeight + 0, (LineCount + 37) * 15 + prnTop + 10, 790, (LineCount + 37) * 15 + prnTop + 10)


                        ' TotPurchaseAmount takes the sales bill amount here. The purchase part
                        ' overwrites it later if that part runs.
                        TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00") 'Bill Amount
                    Else
                        StrAry(0) = ""
                        StrAry(1) = ""
                        StrAry(2) = ""
                        StrAry(3) = ""
                        StrAry(4) = ""
                        StrAry(5) = ""
                        StrAry(6) = "TOTAL"
                        ' This branch runs only when the discount and round-off are both zero, so
                        ' it shows PrnTotal.
                        StrAry(7) = IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00"))

                        LineCount = LineCount + 1
                        PrintStr = StrAry(0)

                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(1)
                        drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(2)
                        drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(6)
                        drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If


                        PrintStr = StrAry(7)
                        drawRect = New RectangleF(SHeight + 5 + 645, LineCount * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 645, (LineCount + 37) * 15 + prnTop, 105, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If
                    End If
                End If

                ' TotSalesAmount adds the discount back in. With the figures above it is 10300 +
                ' 0.40 + 100 = 10400.40.
                TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                ' This resets the counters so the purchase part scans and numbers from its own
                ' first row.
                StartLine = 0
                ' RollNo and PRollNo restart at 0, so the purchase table numbers its own rows from
                ' 1.
                RollNo = 0
                PRollNo = 0
            End If
            ' Every break above returns before reaching this point. It is reached only once the
            ' sales part has finished, or when it was already done. Clearing the sales sums here
            ' keeps them from carrying into later pages.
            PrintSales = False
            SalesP = False
            netWt = 0
            PrnAmount = 0
            PrnTax = 0
            PrnTotal = 0
            ' PrintPurchase is not changed anywhere in this handler. Every later page of a bill
            ' with it set therefore enters this branch again.
            If PrintPurchase = True Then
                ' StartLine is 0 right after the sales part, and past the last row once the
                ' purchase rows have printed. A continuation page therefore skips the purchase
                ' heading and rows and goes straight to the purchase totals.
                If StartLine <= DataSalView.RowCount - 2 Then
                    ' SALES selects the heading. False gives a heading built around CONSUMER
                    ' PURCHASE. True gives SALES RETURN, EXCHANGE or both under the sales part.
                    ' Both headings then draw the same BILL NO and DATE row.
                    If SALES = False Then
                        LineCount = LineCount + 1
                        ' For these three company codes, a sales-return heading omits "CONSUMER
                        ' PURCHASE".
                        If SR = True Then PrintStr = "SALES RETURN"
                        If (UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5") And SR = True Then
                        Else
                            If Trim(PrintStr) <> "" Then PrintStr = PrintStr & "&"
                            ' For example, SR True with any company code other than the three
                            ' listed gives "SALES RETURN&CONSUMER PURCHASE".
                            PrintStr = PrintStr & "CONSUMER PURCHASE"
                        End If
                        ' The heading box uses the same coordinates as the sales heading: a
                        ' 675-wide centred box from x = 35, with BILL NO at 35 and DATE at 570 on
                        ' the same row.
                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 675, 40)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, drawforamat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 675, 40)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, drawforamat)
                        End If

                        ' Here BILL NO and DATE are drawn in both layouts. The sales heading draws
                        ' them only for two-copy output.
                        PrintStr = "BILL NO"
                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 100, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 100, 20)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = ":"
                        drawRect = New RectangleF(SHeight + 5 + 100, LineCount * 15 + prnTop, 10, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 100, (LineCount + 37) * 15 + prnTop, 10, 20)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = PrnBillNo
                        drawRect = New RectangleF(SHeight + 5 + 110, LineCount * 15 + prnTop, 100, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 110, (LineCount + 37) * 15 + prnTop, 100, 20)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = "DATE"
                        drawRect = New RectangleF(SHeight + 540, LineCount * 15 + prnTop, 100, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 540, (LineCount + 37) * 15 + prnTop, 100, 20)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = ":"
                        drawRect = New RectangleF(SHeight + 540 + 100, LineCount * 15 + prnTop, 10, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 540 + 100, (LineCount + 37) * 15 + prnTop, 10, 20)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = PrnBillDate
                        drawRect = New RectangleF(SHeight + 540 + 110, LineCount * 15 + prnTop, 100, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 540 + 110, (LineCount + 37) * 15 + prnTop, 100, 20)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        End If
                        ' +2 moves past the 40-point heading box. When SRRef is present it takes
                        ' the next row, and the rule is drawn under it, one row lower.
                        LineCount = LineCount + 2
                        ' When SRRef is not blank, it prints on its own row under the heading.
                        If Trim(SRRef) <> "" Then
                            ' SRRef is drawn as stored, left-aligned across the full 675-point
                            ' width from x = 35.
                            drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 675, 20)
                            e.Graphics.DrawString(SRRef, Fnt20B, Brushes.Black, drawRect, stringFormat)
                            If Printformats = 0 Then
                                drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 675, 20)
                                e.Graphics.DrawString(SRRef, Fnt20B, Brushes.Black, drawRect, stringFormat)
                            End If
                            LineCount = LineCount + 1
                        End If
                        e.Graphics.DrawLine(Pens.Gray, SHeight + 0, LineCount * 15 + prnTop, 790, LineCount * 15 + prnTop)
                        If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, SHeight + 0, (LineCount + 37) * 15 + prnTop, 790, (LineCount + 37) * 15 + prnTop)
                    Else
                        ' PrintStr is cleared first here. When SR is False and neither Exchange
                        ' nor Pur is set, the heading box is empty and only BILL NO and DATE
                        ' appear on that row.
                        LineCount = LineCount + 1
                        PrintStr = ""
                        If SR = True Then PrintStr = "SALES RETURN"
                        ' In a sales bill, the heading reads SALES RETURN, EXCHANGE, or both
                        ' joined by "&".
                        If Exchange Or Pur Then
                            If Trim(PrintStr) <> "" Then PrintStr = PrintStr & "&"
                            ' SR True with Exchange gives "SALES RETURN&EXCHANGE". SR False with
                            ' Pur set gives "EXCHANGE" alone.
                            PrintStr = PrintStr & "EXCHANGE"
                        End If
                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 675, 40)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, drawforamat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 675, 40)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, drawforamat)
                        End If

                        PrintStr = "BILL NO"
                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 100, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 100, 20)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = ":"
                        drawRect = New RectangleF(SHeight + 5 + 100, LineCount * 15 + prnTop, 10, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 100, (LineCount + 37) * 15 + prnTop, 10, 20)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = PrnBillNo
                        drawRect = New RectangleF(SHeight + 5 + 110, LineCount * 15 + prnTop, 100, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 110, (LineCount + 37) * 15 + prnTop, 100, 20)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = "DATE"
                        drawRect = New RectangleF(SHeight + 540, LineCount * 15 + prnTop, 100, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 540, (LineCount + 37) * 15 + prnTop, 100, 20)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = ":"
                        drawRect = New RectangleF(SHeight + 540 + 100, LineCount * 15 + prnTop, 10, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 540 + 100, (LineCount + 37) * 15 + prnTop, 10, 20)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = PrnBillDate
                        drawRect = New RectangleF(SHeight + 540 + 110, LineCount * 15 + prnTop, 100, 20)
                        e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 540 + 110, (LineCount + 37) * 15 + prnTop, 100, 20)
                            e.Graphics.DrawString(PrintStr, Fnt18Bold, Brushes.Black, drawRect, stringFormat)
                        End If
                        LineCount = LineCount + 2
                        If Trim(SRRef) <> "" Then
                            drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 675, 20)
                            e.Graphics.DrawString(SRRef, Fnt20B, Brushes.Black, drawRect, stringFormat)
                            If Printformats = 0 Then
                                drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 675, 20)
                                e.Graphics.DrawString(SRRef, Fnt20B, Brushes.Black, drawRect, stringFormat)
                            End If
                            LineCount = LineCount + 1
                        End If
                        ' This rule sits on the row's top edge with no +10, as under the sales
                        ' heading.
                        e.Graphics.DrawLine(Pens.Gray, SHeight + 0, LineCount * 15 + prnTop, 790, LineCount * 15 + prnTop)
                        If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, SHeight + 0, (LineCount + 37) * 15 + prnTop, 790, (LineCount + 37) * 15 + prnTop)
                    End If
                    ' Purchase column layout differs from the sales table: S.No at x = 35, HSN at
                    ' 90, description from 165 (365 wide); weight right-aligned to 655, amount to
                    ' 785.
                    Fnt2012 = New Font("Lucida Console", 9, FontStyle.Regular)
                    StrAry(0) = "S.No"
                    StrAry(1) = "HSN"
                    StrAry(2) = "Description"
                    StrAry(6) = ""
                    StrAry(3) = "GROSS WT"
                    StrAry(4) = "STN/LS WT"
                    StrAry(5) = "Weight"
                    StrAry(7) = "AMOUNT"
                    ' Five headings are drawn on one row: S.No, HSN, Description, Weight and
                    ' AMOUNT, all in fnt10B.
                    LineCount = LineCount + 1
                    PrintStr = StrAry(0)
                    drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                    e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(1)
                    ' The HSN heading cell is 75 wide, from x = 90 to 165, where the description
                    ' starts.
                    drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 75, 20)
                    e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(2)
                    ' The Description heading spans 365 points, from x = 165 to 530, where the
                    ' weight cell begins.
                    drawRect = New RectangleF(SHeight + 5 + 130, LineCount * 15 + prnTop, 365, 20)
                    e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 130, (LineCount + 37) * 15 + prnTop, 365, 20)
                        e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(5)
                    ' The Weight heading is right-aligned in a 125-wide cell ending at x = 655,
                    ' above the net weight of each purchase row.
                    drawRect = New RectangleF(SHeight + 5 + 495, LineCount * 15 + prnTop, 125, 20)
                    e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 495, (LineCount + 37) * 15 + prnTop, 125, 20)
                        e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormatR)
                    End If

                    PrintStr = StrAry(7)
                    drawRect = New RectangleF(SHeight + 5 + 620, LineCount * 15 + prnTop, 130, 20)
                    e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 620, (LineCount + 37) * 15 + prnTop, 130, 20)
                        e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, stringFormatR)
                    End If

                    LineCount = LineCount + 1
                    ' The rule under the purchase headings marks the top of the row after them.
                    ' The first purchase row is drawn one row lower.
                    e.Graphics.DrawLine(Pens.Gray, SHeight + 0, LineCount * 15 + prnTop, 790, LineCount * 15 + prnTop)
                    If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, SHeight + 0, (LineCount + 37) * 15 + prnTop, 790, (LineCount + 37) * 15 + prnTop)

                    PrnTax = 0
                    ' With a sales bill, the discount and round-off have already printed on the
                    ' sales side. They are cleared here so the purchase summary does not repeat
                    ' them. On a purchase-only bill they are kept and appear in the purchase
                    ' summary.
                    If SALES = True Then
                        PrnDiscount = 0
                        PrnRndOff = 0
                    End If
                    ' These resets apply whether or not the sales part ran on this page. The
                    ' purchase scan therefore always starts at grid row 0 with both serial
                    ' counters at 0.
                    StartLine = 0
                    RollNo = 0
                    PRollNo = 0
                    ' dt1 is DataSalView, the grid that also supplied the customer code. Only its
                    ' rows whose RecIss is "R" print here.
                    dt1 = DataSalView
                    ' The purchase rows print in a single pass with no page check inside the loop.
                    ' Checks happen only after it.
                    For i1 = StartLine To dt1.RowCount - 2
                        If UCase(Trim(dt1.Item("RecIss", i1).Value & "")) = "R" Then
                            ' Only main rows, those with Sno 0, get a purchase serial number and
                            ' add to the purchase totals. Other rows print only when DiaStone is
                            ' "D" and add nothing.
                            If Val(Trim(dt1.Item("Sno", i1).Value & "")) = 0 Then
                                ' Sales-return rows keep their item name, tagged "[SR]", and their
                                ' own HSNCode. A blank HSNCode defaults to "7114" for metal "S"
                                ' and "7113" for any other metal.
                                If UCase(Trim(dt1.Item("BillType", i1).Value & "")) = "SR" Then
                                    StrAry(4) = ""
                                    PrintStr = Trim(dt1.Item(0, StartLine).Value & "")
                                    StrAry(0) = Val(Trim(dt1.Item("Pieces", i1).Value & ""))
                                    StrAry(1) = "[SR] " & Trim(dt1.Item("ItemName", i1).Value & "")
                                    If Trim(dt1.Item("HSNCode", i1).Value & "") <> "" Then
                                        StrAry(2) = Trim(dt1.Item("HSNCode", i1).Value & "")
                                    Else
                                        If UCase(Trim(dt1.Item("Metal", i1).Value & "")) = "S" Then
                                            StrAry(2) = RSet("7114", 4)
                                        Else
                                            StrAry(2) = RSet("7113", 4)
                                        End If
                                    End If
                                Else
                                    StrAry(4) = Trim(dt1.Item("Wastage", i1).Value & "")
                                    PrintStr = Trim(dt1.Item(0, StartLine).Value & "")
                                    StrAry(0) = Val(Trim(dt1.Item("Pieces", i1).Value & ""))
                                    ' Other receipt rows print as old-ornament purchases. Metals
                                    ' "G" and "C" share the gold wording and code, "S" uses the
                                    ' silver wording, and any other metal keeps its item name with
                                    ' the silver code.
                                    If UCase(Trim(dt1.Item("Metal", i1).Value & "")) = "G" Then
                                        ' Metal is compared after UCase, so "g" and "c" also take
                                        ' the gold wording and code.
                                        StrAry(1) = "PURCHASE OLD ORNAMENT-GOLD"
                                        StrAry(2) = "7108"
                                    ElseIf UCase(Trim(dt1.Item("Metal", i1).Value & "")) = "C" Then
                                        StrAry(1) = "PURCHASE OLD ORNAMENT-GOLD"
                                        StrAry(2) = "7108"
                                    ElseIf UCase(Trim(dt1.Item("Metal", i1).Value & "")) = "S" Then
                                        StrAry(1) = "PURCHASE OLD ORNAMENT-SILVER"
                                        StrAry(2) = "7106"
                                    Else
                                        StrAry(1) = Trim(dt1.Item("ItemName", i1).Value & "")
                                        StrAry(2) = "7106"
                                    End If
                                End If
                                StrAry(6) = ""
                                ' Purchase lines have their own serial numbers, separate from the
                                ' sales RollNo.
                                PRollNo = PRollNo + 1
                                ' The first cell shows PRollNo, the purchase serial number, in a
                                ' 50-wide cell at x = 35.
                                StrAry(0) = PRollNo
                                ' Weight goes into cell 3 and NetWeight into cell 5. The weight
                                ' column draws cell 5, the NetWeight text as stored, right-aligned
                                ' to x = 655.
                                StrAry(3) = Trim(dt1.Item("Weight", i1).Value & "")
                                StrAry(5) = Trim(dt1.Item("NetWeight", i1).Value & "")
                                ' The amount is drawn as stored, right-aligned in a 130-wide cell
                                ' ending at x = 785, and its numeric value is added to PrnPAmount.
                                StrAry(7) = Trim(dt1.Item("Amount", i1).Value & "")

                                LineCount = LineCount + 1
                                PrintStr = StrAry(0)
                                drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                If Printformats = 0 Then
                                    drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                End If

                                PrintStr = StrAry(2)
                                drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 75, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                If Printformats = 0 Then
                                    drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 75, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                End If

                                PrintStr = StrAry(1)
                                ' The description cell is 365 wide from x = 165. The [SR] item
                                ' names and the old-ornament wording print here.
                                drawRect = New RectangleF(SHeight + 5 + 130, LineCount * 15 + prnTop, 365, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                If Printformats = 0 Then
                                    drawRect = New RectangleF(SHeight + 5 + 130, (LineCount + 37) * 15 + prnTop, 365, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                End If

                                PrintStr = StrAry(5)
                                drawRect = New RectangleF(SHeight + 5 + 495, LineCount * 15 + prnTop, 125, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                                If Printformats = 0 Then
                                    drawRect = New RectangleF(SHeight + 5 + 495, (LineCount + 37) * 15 + prnTop, 125, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                                End If

                                PrintStr = StrAry(7)
                                drawRect = New RectangleF(SHeight + 5 + 620, LineCount * 15 + prnTop, 130, 20)
                                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                                If Printformats = 0 Then
                                    drawRect = New RectangleF(SHeight + 5 + 620, (LineCount + 37) * 15 + prnTop, 130, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                                End If

                                ' Purchase sums use their own PrnP fields, separate from the sales
                                ' sums. Like those, they keep adding across PrintPage calls and
                                ' are not reset in this handler.
                                PrnPAmount = Val(PrnPAmount) + Val(Trim(dt1.Item("Amount", i1).Value & ""))
                                PrnPTotal = Val(PrnPTotal) + Val(Trim(dt1.Item("Total", i1).Value & ""))
                                ' PrnPTax decides whether the purchase tax lines and the purchase
                                ' TOTAL line print.
                                PrnPTax = Val(PrnPTax) + Val(Trim(dt1.Item("Tax", i1).Value & ""))
                                PrnPQty = PrnPQty + Val(Trim(dt1.Item("Pieces", i1).Value & ""))
                                ' Gross weight is summed for every main purchase row, SR rows
                                ' included. Only the less-weight total treats SR rows differently.
                                PrnPGrsWt = PrnPGrsWt + Val(Trim(dt1.Item("Weight", i1).Value & ""))
                                ' Wastage is added to the less-weight total only for non-SR rows.
                                If UCase(Trim(dt1.Item("BillType", i1).Value & "")) <> "SR" Then PrnPLessWt = PrnPLessWt + Val(Trim(dt1.Item("Wastage", i1).Value & ""))
                                PrnPNetWt = PrnPNetWt + Val(Trim(dt1.Item("NetWeight", i1).Value & ""))
                            Else
                                ' Purchase detail rows use ItemName alone, with no trailing code
                                ' as on sales detail rows. The pieces, carat or gram weight, and
                                ' amount are built the same way. The text starts at x = 90 and
                                ' runs 440 wide, to 530.
                                If UCase(Trim(dt1.Item("DiaStone", i1).Value & "")) = "D" Then
                                    LineCount = LineCount + 1
                                    StrAry(0) = ""
                                    StrAry(1) = Trim(dt1.Item("ItemName", i1).Value & "")
                                    StrAry(2) = IIf(Val(Trim(dt1.Item("Pieces", i1).Value & "")) = 0, "", Val(Trim(dt1.Item("Pieces", i1).Value & "")) & " Pcs")
                                    StrAry(6) = IIf(Val(Trim(dt1.Item("DiaWtCt", i1).Value & "")) = 0, IIf(Val(Trim(dt1.Item("StnWt", i1).Value & "")) = 0, "", Format(Val(Trim(dt1.Item("StnWt", i1).Value & "")), "0.000") & "Gm"), Format(Val(Trim(dt1.Item("DiaWtCt", i1).Value & "")), "0.000") & "Ct")
                                    StrAry(4) = ""
                                    StrAry(5) = ""
                                    StrAry(4) = ""
                                    StrAry(3) = Trim(dt1.Item("Amount", i1).Value & "")
                                    StrAry(7) = ""

                                    PrintStr = StrAry(0)
                                    drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                    If Printformats = 0 Then
                                        drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                    End If

                                    PrintStr = StrAry(1) & "(" & StrAry(2) & " - " & StrAry(6) & " - " & StrAry(3) & ")"
                                    drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 440, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                    If Printformats = 0 Then
                                        drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 440, 20)
                                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                                    End If

                                    PrintStr = StrAry(4)
                                    drawRect = New RectangleF(SHeight + 5 + 495, LineCount * 15 + prnTop, 125, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                                    If Printformats = 0 Then
                                        drawRect = New RectangleF(SHeight + 5 + 495, (LineCount + 37) * 15 + prnTop, 125, 20)
                                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                                    End If

                                    PrintStr = StrAry(7)
                                    drawRect = New RectangleF(SHeight + 5 + 620, LineCount * 15 + prnTop, 130, 20)
                                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                                    If Printformats = 0 Then
                                        drawRect = New RectangleF(SHeight + 5 + 620, (LineCount + 37) * 15 + prnTop, 130, 20)
                                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                                    End If
                                End If
                            End If
                        End If
                        ' StartLine advances for every grid row, so after the loop it equals
                        ' RowCount - 1. With 6 grid rows it ends at 5. On a later page the test 5
                        ' <= 4 fails, and the heading and rows are skipped.
                        StartLine = StartLine + 1
                    Next
                    dt1 = Nothing
                End If
                ' The purchase part allows up to row 27 on two-copy output, two rows more than the
                ' sales part.
                If Printformats = 1 Then
                    If LineCount > 52 Then
                        e.HasMorePages = True
                        Return
                    End If
                ElseIf LineCount > 27 Then
                    e.HasMorePages = True
                    Return
                End If
                LineCount = LineCount + 1
                e.Graphics.DrawLine(Pens.Gray, SHeight + 0, LineCount * 15 + prnTop + 10, 790, LineCount * 15 + prnTop + 10)
                If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, SHeight + 0, (LineCount + 37) * 15 + prnTop + 10, 790, (LineCount + 37) * 15 + prnTop + 10)

                StrAry(4) = Format(Val(PrnPLessWt), "0.000")
                PrintStr = ""
                StrAry(0) = Val(PrnPQty)
                StrAry(1) = "TOTAL"
                StrAry(2) = ""
                StrAry(6) = ""
                StrAry(3) = Format(Val(PrnPGrsWt), "0.000")
                StrAry(5) = Format(Val(PrnPNetWt), "0.000")
                ' Unlike the sales TOTAL, the purchase amount total always prints with two
                ' decimals, so a bill with no purchase rows shows 0.00.
                StrAry(7) = Format(Val(PrnPAmount), "0.00")

                LineCount = LineCount + 1
                PrintStr = StrAry(0)
                PrintStr = StrAry(2)
                PrintStr = StrAry(1)
                ' TOTAL is drawn in the description cell from x = 165, level with the item
                ' descriptions above it.
                drawRect = New RectangleF(SHeight + 5 + 130, LineCount * 15 + prnTop, 365, 20)
                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 130, (LineCount + 37) * 15 + prnTop, 365, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                End If

                PrintStr = StrAry(3)
                PrintStr = StrAry(4)
                ' Only the net weight total is drawn in the weight column, to match the item rows.
                PrintStr = StrAry(5)
                drawRect = New RectangleF(SHeight + 5 + 495, LineCount * 15 + prnTop, 125, 20)
                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 495, (LineCount + 37) * 15 + prnTop, 125, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                End If

                PrintStr = StrAry(7)
                drawRect = New RectangleF(SHeight + 5 + 620, LineCount * 15 + prnTop, 130, 20)
                e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                If Printformats = 0 Then
                    drawRect = New RectangleF(SHeight + 5 + 620, (LineCount + 37) * 15 + prnTop, 130, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                End If

                LineCount = LineCount + 1
                e.Graphics.DrawLine(Pens.Gray, SHeight + 0, LineCount * 15 + prnTop + 10, 790, LineCount * 15 + prnTop + 10)
                If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, SHeight + 0, (LineCount + 37) * 15 + prnTop + 10, 790, (LineCount + 37) * 15 + prnTop + 10)

                ' This remark has no PURCHASE condition. Because BillRem is cleared once printed,
                ' a remark already shown in the sales part does not appear again here.
                If Trim(BillRem) <> "" Then
                    LineCount = LineCount + 1
                    PrintStr = "Rem: " & Trim(BillRem)
                    drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 545, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 545, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If
                    BillRem = ""
                End If

                If Printformats = 1 Then
                    If LineCount > 52 Then
                        e.HasMorePages = True
                        Return
                    End If
                ElseIf LineCount > 27 Then
                    e.HasMorePages = True
                    Return
                End If

                StrAry(0) = ""
                StrAry(1) = ""
                StrAry(2) = ""
                StrAry(3) = ""
                StrAry(4) = ""
                StrAry(5) = ""
                StrAry(6) = ""

                ' The purchase tax lines and the purchase TOTAL print only when PrnPTax is
                ' non-zero.
                If Not Val(PrnPTax) = 0 Then
                    If IGST = True Then
                        StrAry(0) = ""
                        StrAry(1) = ""
                        StrAry(3) = ""
                        StrAry(4) = ""
                        StrAry(5) = ""
                        ' Purchase IGST is also labelled "3 %" and shows the whole PrnPTax on one
                        ' line.
                        StrAry(6) = "IGST 3 % "
                        StrAry(7) = IIf(Val(PrnPTax) = 0, "", Format(Val(PrnPTax), "0.00"))

                        LineCount = LineCount + 1
                        PrintStr = StrAry(0)
                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(1)
                        drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(2)
                        drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(6)
                        drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If

                        ' Purchase summary amounts use SHeight + 5 + 585 = 620 with width 105, so
                        ' they end at x = 725. That is 60 points left of both the sales summary
                        ' amounts and the purchase AMOUNT column, which end at 785.
                        PrintStr = StrAry(7)
                        drawRect = New RectangleF(SHeight + 5 + 585, LineCount * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 585, (LineCount + 37) * 15 + prnTop, 105, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If
                    Else
                        StrAry(0) = ""
                        StrAry(1) = ""
                        StrAry(3) = ""
                        StrAry(4) = ""
                        StrAry(5) = ""
                        ' Purchase CGST and SGST take the same PTaxPer labels as the sales side,
                        ' and each shows PrnPTax / 2.
                        If PTaxPer = 12 Then
                            StrAry(6) = "CGST 6 % "
                        Else
                            StrAry(6) = "CGST 1.5 % "
                        End If
                        StrAry(7) = IIf(Val(PrnPTax) = 0, "", Format(Val(PrnPTax) / 2, "0.00"))

                        LineCount = LineCount + 1
                        PrintStr = StrAry(0)
                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(1)
                        drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(2)
                        drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(6)
                        drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If

                        PrintStr = StrAry(7)
                        drawRect = New RectangleF(SHeight + 5 + 585, LineCount * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 585, (LineCount + 37) * 15 + prnTop, 105, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If

                        StrAry(0) = ""
                        StrAry(1) = ""
                        StrAry(3) = ""
                        StrAry(4) = ""
                        StrAry(5) = ""
                        If PTaxPer = 12 Then
                            StrAry(6) = "SGST 6 % "
                        Else
                            StrAry(6) = "SGST 1.5 % "
                        End If
                        StrAry(7) = IIf(Val(PrnPTax) = 0, "", Format(Val(PrnPTax) / 2, "0.00"))

                        LineCount = LineCount + 1
                        PrintStr = StrAry(0)
                        drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(1)
                        drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(2)
                        drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                        End If

                        PrintStr = StrAry(6)
                        drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If

                        PrintStr = StrAry(7)
                        drawRect = New RectangleF(SHeight + 5 + 585, LineCount * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        If Printformats = 0 Then
                            drawRect = New RectangleF(SHeight + 5 + 585, (LineCount + 37) * 15 + prnTop, 105, 20)
                            e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                        End If
                    End If

                    StrAry(0) = ""
                    StrAry(1) = ""
                    StrAry(2) = ""
                    StrAry(3) = ""
                    StrAry(4) = ""
                    StrAry(5) = ""
                    StrAry(6) = "TOTAL"
                    ' A zero PrnPTotal prints blank here, unlike the PrnPAmount total above, which
                    ' always shows two decimals.
                    StrAry(7) = IIf(Val(PrnPTotal) = 0, "", Format(Val(PrnPTotal), "0.00"))

                    LineCount = LineCount + 1
                    PrintStr = StrAry(0)
                    drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(1)
                    drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(2)
                    drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(6)
                    drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If

                    PrintStr = StrAry(7)
                    drawRect = New RectangleF(SHeight + 5 + 585, LineCount * 15 + prnTop, 105, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 585, (LineCount + 37) * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If
                End If

                If Not Val(PrnDiscount) = 0 Then
                    StrAry(0) = ""
                    StrAry(1) = ""
                    StrAry(2) = ""
                    StrAry(3) = ""
                    StrAry(4) = ""
                    StrAry(5) = ""
                    StrAry(6) = "DISCOUNT"
                    StrAry(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                    PrintStr = StrAry(0) & " " & StrAry(1) & " " & StrAry(2) & " " & StrAry(3) & " " & StrAry(4) & " " & StrAry(6) & " " & StrAry(7)

                    LineCount = LineCount + 1
                    PrintStr = StrAry(0)
                    drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(1)
                    drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(2)
                    drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(6)
                    drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If

                    PrintStr = StrAry(7)
                    drawRect = New RectangleF(SHeight + 5 + 585, LineCount * 15 + prnTop, 105, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 585, (LineCount + 37) * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If
                End If

                If Not Val(PrnRndOff) = 0 Then
                    StrAry(0) = ""
                    StrAry(1) = ""
                    StrAry(2) = ""
                    StrAry(3) = ""
                    StrAry(4) = ""
                    StrAry(5) = ""
                    StrAry(6) = "ROUND OFF"
                    ' On the purchase side, round-off is subtracted, so it prints negated. For
                    ' example, PrnRndOff 0.30 shows -0.30.
                    StrAry(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00"))

                    LineCount = LineCount + 1
                    PrintStr = StrAry(0)
                    drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(1)
                    drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(2)
                    drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(6)
                    drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If

                    PrintStr = StrAry(7)
                    drawRect = New RectangleF(SHeight + 5 + 585, LineCount * 15 + prnTop, 105, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 585, (LineCount + 37) * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If
                End If

                If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                    StrAry(0) = ""
                    StrAry(1) = ""
                    StrAry(2) = ""
                    StrAry(3) = ""
                    StrAry(4) = ""
                    StrAry(5) = ""
                    StrAry(6) = "BILL AMOUNT"
                    ' Purchase bill amount = PrnPTotal - PrnRndOff - PrnDiscount. For example,
                    ' 50000 - 0.30 - 0 = 49999.70.
                    StrAry(7) = IIf(Val(PrnPTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnPTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00"))

                    LineCount = LineCount + 1
                    PrintStr = StrAry(0)
                    drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(1)
                    drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(2)
                    drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(6)
                    drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If

                    PrintStr = StrAry(7)
                    drawRect = New RectangleF(SHeight + 5 + 585, LineCount * 15 + prnTop, 105, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 585, (LineCount + 37) * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If
                    LineCount = LineCount + 1
                    e.Graphics.DrawLine(Pens.Gray, SHeight + 0, LineCount * 15 + prnTop + 10, 790, LineCount * 15 + prnTop + 10)
                    If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, SHeight + 0, (LineCount + 37) * 15 + prnTop + 10, 790, (LineCount + 37) * 15 + prnTop + 10)

                    TotPurchaseAmount = Format(Val(PrnPTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                    StrAry(0) = ""
                    StrAry(1) = ""
                    StrAry(2) = ""
                    StrAry(3) = ""
                    StrAry(4) = ""
                    StrAry(5) = ""
                Else
                    ' With no discount or round-off, this reduces to PrnPTotal.
                    TotPurchaseAmount = Format(Val(PrnPTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                End If

                If Printformats = 1 Then
                    If LineCount > 52 Then
                        e.HasMorePages = True
                        Return
                    End If
                ElseIf LineCount + DataColl.Rows.Count - 2 > 25 Then
                    e.HasMorePages = True
                End If


                ' Payment lines: rows marked "R" print their amount negated, and a CASH row among
                ' them is relabelled "TO PAY". For example, CASH 2500 prints "TO PAY  -2500.00".
                ' Other rows print the amount text as stored, with CASH shown as "CASH RECEIVED".
                For i1 = 0 To DataColl.RowCount - 2
                    StrAry(0) = ""
                    StrAry(1) = ""
                    StrAry(2) = ""
                    StrAry(3) = ""
                    StrAry(4) = ""
                    StrAry(5) = ""
                    PrintStr = Trim(DataColl.Item(0, 0).Value & "")
                    ' The Details text is the row's label. Only the exact word CASH, in any letter
                    ' case, is relabelled, so "Cash" becomes TO PAY or CASH RECEIVED while "CASH
                    ' CARD" keeps its own text.
                    StrAry(6) = Trim(DataColl.Item("Details", i1).Value & "")

                    ' RecIss "R" in DataColl marks a payment line whose amount is printed with its
                    ' sign reversed and two decimals.
                    If UCase(Trim(DataColl.Item("RecIss", i1).Value & "")) = "R" Then
                        If UCase(Trim(StrAry(6))) = "CASH" Then
                            StrAry(6) = "TO PAY"
                            StrAry(7) = Format(Val(Trim(DataColl.Item("Amounts", i1).Value & "")) * -1, "0.00")
                        Else
                            ' A non-cash "R" row, such as a card line, keeps its label but still
                            ' prints its amount negated, so 1200 prints as -1200.00.
                            StrAry(7) = Format(Val(Trim(DataColl.Item("Amounts", i1).Value & "")) * -1, "0.00")
                        End If
                    Else
                        If UCase(Trim(StrAry(6))) = "CASH" Then
                            ' CASH on a row not marked "R" becomes CASH RECEIVED, and its amount
                            ' is drawn without Val or Format.
                            StrAry(6) = "CASH RECEIVED"
                        End If
                        StrAry(7) = Trim(DataColl.Item("Amounts", i1).Value & "")
                    End If

                    ' Each payment takes one row, and no page check runs inside this loop.
                    LineCount = LineCount + 1
                    PrintStr = StrAry(0)
                    drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(1)
                    drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(2)
                    drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(6)
                    drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If


                    PrintStr = StrAry(7)
                    drawRect = New RectangleF(SHeight + 5 + 585, LineCount * 15 + prnTop, 105, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 585, (LineCount + 37) * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If
                Next

                ' PURCHASE is tested where the sales remark is printed.
                PURCHASE = False
            Else
                ' Without a purchase part, the payment amounts right-align to x = 785, matching
                ' the sales amount column. In the purchase branch above they right-align to 725.
                For i1 = 0 To DataColl.RowCount - 2
                    StrAry(0) = ""
                    StrAry(1) = ""
                    StrAry(2) = ""
                    StrAry(3) = ""
                    StrAry(4) = ""
                    StrAry(5) = ""
                    PrintStr = Trim(DataColl.Item(0, 0).Value & "")
                    StrAry(6) = Trim(DataColl.Item("Details", i1).Value & "")

                    If UCase(Trim(DataColl.Item("RecIss", i1).Value & "")) = "R" Then
                        If UCase(Trim(StrAry(6))) = "CASH" Then
                            StrAry(6) = "TO PAY"
                            StrAry(7) = Format(Val(Trim(DataColl.Item("Amounts", i1).Value & "")) * -1, "0.00")
                        Else
                            StrAry(7) = Format(Val(Trim(DataColl.Item("Amounts", i1).Value & "")) * -1, "0.00")
                        End If
                    Else
                        If UCase(Trim(StrAry(6))) = "CASH" Then
                            StrAry(6) = "CASH RECEIVED"
                        End If
                        StrAry(7) = Trim(DataColl.Item("Amounts", i1).Value & "")
                    End If

                    LineCount = LineCount + 1
                    PrintStr = StrAry(0)
                    drawRect = New RectangleF(SHeight + 5, LineCount * 15 + prnTop, 50, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5, (LineCount + 37) * 15 + prnTop, 50, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(1)
                    drawRect = New RectangleF(SHeight + 5 + 55, LineCount * 15 + prnTop, 195, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 55, (LineCount + 37) * 15 + prnTop, 195, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(2)
                    drawRect = New RectangleF(SHeight + 5 + 250, LineCount * 15 + prnTop, 75, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 250, (LineCount + 37) * 15 + prnTop, 75, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormat)
                    End If

                    PrintStr = StrAry(6)
                    drawRect = New RectangleF(SHeight + 5 + 325, LineCount * 15 + prnTop, 260, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 325, (LineCount + 37) * 15 + prnTop, 260, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If


                    PrintStr = StrAry(7)
                    drawRect = New RectangleF(SHeight + 5 + 645, LineCount * 15 + prnTop, 105, 20)
                    e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    If Printformats = 0 Then
                        drawRect = New RectangleF(SHeight + 5 + 645, (LineCount + 37) * 15 + prnTop, 105, 20)
                        e.Graphics.DrawString(PrintStr, Fnt20B, Brushes.Black, drawRect, stringFormatR)
                    End If
                Next
            End If
            If Not Printformats = 0 Then
                ' Besides the jump from the top of the handler, the table is reached only in
                ' single-copy output, for these three company codes, with PrnCashDenomination on.
                If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Then
                    ' PrnCashDenomination turns the table on. PrintCashDenomination is a separate
                    ' field, set just below; the top of the handler tests it to jump back here.
                    If PrnCashDenomination = True Then

' The GoTo at the top lands on this label, past the Printformats, company-code and
' PrnCashDenomination tests, so a continuation page draws the table without checking them again.
SKCASHDenom:
                        ' This flag is set before the space check below. If this page is too full,
                        ' the next PrintPage call jumps straight to the table and skips the bill
                        ' body.
                        PrintCashDenomination = 1
                        Dim myddr As SqlDataReader
                        Dim Str As Integer = 10
                        myddr = Nothing
                        Str = 0
                        ' This grouping must list the same denominations as the per-note queries
                        ' below and their final "not in" list. Otherwise the reserved height (Str)
                        ' no longer matches the rows drawn. Every other value folds into one
                        ' Others group, so Others costs at most one row. CashDenominationStr is
                        ' appended after an existing where condition, so it must be empty or begin
                        ' with its own "and".
                        myddr = conset.SKDATA("Select (case when isnull(CardAmount,0) not in(2000,1000,500,200,100,50,20,10) then 'Others' else cast(CardAmount as varchar(50)) end) Details from cardtrans with (nolock) where isnull(de,'')<>'Y' " & CashDenominationStr & " group by (case when isnull(CardAmount,0) not in(2000,1000,500,200,100,50,20,10) then 'Others' else cast(CardAmount as varchar(50)) end)  ", conset.TranCon)
                        ' Each returned group adds one to Str. With no matching cardtrans rows the
                        ' grouped query returns nothing, and Str ends at 1 once the Total row is
                        ' counted.
                        Do While myddr.Read
                            Str = Str + 1
                        Loop
                        Str = Str + 1
                        If myddr.IsClosed = False Then
                            myddr.Close()
                        End If
                        ' Str is the number of denomination groups plus one row for the Total
                        ' line. The table is anchored to the bottom: its heading sits at row 64 -
                        ' Str. When the bill already reaches that row, the whole table moves to
                        ' the next page rather than being split.
                        If LineCount >= (64 - Str) Then
                            e.HasMorePages = True
                            Return
                        End If
                        ' Worked example: three groups give Str = 4 and LineCount = 60. The
                        ' heading then sits at y = 60 * 15 = 900, the note rows at 915, 930 and
                        ' 945 (plus 5), and Total at 960 (plus 8). All of this is just above the
                        ' fixed bottom border at y = 985.
                        SHeight = -50
                        ' prnTop 0 and SHeight -50 move only the table, because nothing else is
                        ' drawn on this page after it. They are locals, so the next page starts
                        ' again from 30 and 60.
                        prnTop = 0
                        LineCount = (64 - Str)
                        ' With SHeight = -50 the box spans x = 140 to 340. The inner rules at x =
                        ' 185 and 240 divide it into cells for the label, piece count and amount,
                        ' drawn from x = 145, 180 and 230.
                        Dim Column1 As Integer = SHeight + 190
                        ' RowD is the top edge of the box and RowF its fixed bottom at 985, so the
                        ' box is 985 - (64 - Str) * 15 points high. With Str 4 that is 985 - 900 =
                        ' 85.
                        Dim RowD As Integer = LineCount * 15 + prnTop

                        Dim Column3 As Integer = SHeight + 390
                        Dim RowF As Integer = 985 + prnTop

                        ' The four outline lines draw the box: left and right edges at x = 140 and
                        ' 340, the top at RowD and the bottom at RowF.
                        e.Graphics.DrawLine(Pens.Gray, Column1, RowD, Column1, RowF)
                        e.Graphics.DrawLine(Pens.Gray, Column3, RowD, Column3, RowF)
                        e.Graphics.DrawLine(Pens.Gray, Column1, RowD, Column3, RowD)
                        e.Graphics.DrawLine(Pens.Gray, Column1, RowF, Column3, RowF)

                        ' The rule 16 points below the top separates the title from the note rows.
                        ' The rule 20 points above the bottom, at y = 965, marks off the Total
                        ' row.
                        e.Graphics.DrawLine(Pens.Gray, Column1, RowD + 16, Column3, RowD + 16)
                        e.Graphics.DrawLine(Pens.Gray, SHeight + 5 + 190 + 40, RowD + 15, SHeight + 5 + 190 + 40, RowF)
                        e.Graphics.DrawLine(Pens.Gray, SHeight + 5 + 190 + 40 + 50 + 5, RowD + 15, SHeight + 5 + 190 + 40 + 50 + 5, RowF)
                        e.Graphics.DrawLine(Pens.Gray, Column1, RowF - 20, Column3, RowF - 20)
                        PrintStr = "Cash Denomination"
                        ' The title is centred in a 200-wide cell from x = 145, one point below
                        ' the box top, in fnt10B.
                        drawRect = New RectangleF(SHeight + 5 + 190, LineCount * 15 + prnTop + 1, 200, 20)
                        e.Graphics.DrawString(PrintStr, fnt10B, Brushes.Black, drawRect, drawforamat)

                        ' Each denomination has its own sum query: the same filter as the grouping
                        ' query plus an equality test on CardAmount. The note value is written
                        ' into the SQL text as a literal number.
                        myddr = conset.SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans with (nolock) where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=" & 2000 & " ", conset.TranCon)
                        ' A sum query with no GROUP BY returns one row even when nothing matches.
                        ' Its NULL sums become "" through & "" and then 0 through Val, so the row
                        ' check below fails and nothing is drawn.
                        If myddr.Read Then
                            ' A denomination row is drawn only when its pieces, or its amount
                            ' rounded to two places, are non-zero. Str counted every group, so a
                            ' group that sums to zero leaves an empty row inside the box instead
                            ' of moving the Total.
                            If Not Val(myddr.Item("pieces") & "") = 0 Or Not Val(Format(Val(myddr.Item("Amount") & ""), "0.00")) = 0 Then
                                LineCount = LineCount + 1
                                ' The concatenation builds the label 2000 X, right-aligned in a
                                ' 35-wide cell ending at x = 180, the first of the three cells.
                                PrintStr = "" & 2000 & " X"
                                drawRect = New RectangleF(SHeight + 5 + 190, LineCount * 15 + prnTop + 5, 35, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                ' The query names the column Pieces, but it is read as "pieces".
                                ' SqlDataReader falls back to a case-insensitive name match, so
                                ' the lookup still finds it. The count ends at x = 230, and the
                                ' amount, formatted to two decimals, at 330.
                                PrintStr = Val(myddr.Item("pieces") & "")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35, LineCount * 15 + prnTop + 5, 50, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Format(Val(myddr.Item("Amount") & ""), "0.00")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35 + 50, LineCount * 15 + prnTop + 5, 100, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                            End If
                        End If
                        If myddr.IsClosed = False Then
                            myddr.Close()
                        End If

                        myddr = conset.SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans with (nolock) where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=" & 1000 & " ", conset.TranCon)
                        If myddr.Read Then
                            If Not Val(myddr.Item("pieces") & "") = 0 Or Not Val(Format(Val(myddr.Item("Amount") & ""), "0.00")) = 0 Then
                                LineCount = LineCount + 1
                                PrintStr = "" & 1000 & " X"
                                drawRect = New RectangleF(SHeight + 5 + 190, LineCount * 15 + prnTop + 5, 35, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Val(myddr.Item("pieces") & "")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35, LineCount * 15 + prnTop + 5, 50, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Format(Val(myddr.Item("Amount") & ""), "0.00")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35 + 50, LineCount * 15 + prnTop + 5, 100, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                            End If
                        End If
                        If myddr.IsClosed = False Then
                            myddr.Close()
                        End If


                        ' Example: four 500 notes summing to 2000 print a row reading 500 X, 4 and
                        ' 2000.00.
                        myddr = conset.SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans with (nolock) where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=" & 500 & " ", conset.TranCon)
                        If myddr.Read Then
                            If Not Val(myddr.Item("pieces") & "") = 0 Or Not Val(Format(Val(myddr.Item("Amount") & ""), "0.00")) = 0 Then
                                LineCount = LineCount + 1
                                PrintStr = "" & 500 & " X"
                                drawRect = New RectangleF(SHeight + 5 + 190, LineCount * 15 + prnTop + 5, 35, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Val(myddr.Item("pieces") & "")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35, LineCount * 15 + prnTop + 5, 50, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Format(Val(myddr.Item("Amount") & ""), "0.00")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35 + 50, LineCount * 15 + prnTop + 5, 100, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                            End If
                        End If
                        If myddr.IsClosed = False Then
                            myddr.Close()
                        End If


                        ' Rows are placed only by the groups that print. If no 2000 or 1000 notes
                        ' are recorded, 500 X is the first row under the title and 200 X the
                        ' second.
                        myddr = conset.SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans with (nolock) where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=" & 200 & " ", conset.TranCon)
                        If myddr.Read Then
                            If Not Val(myddr.Item("pieces") & "") = 0 Or Not Val(Format(Val(myddr.Item("Amount") & ""), "0.00")) = 0 Then
                                LineCount = LineCount + 1
                                PrintStr = "" & 200 & " X"
                                drawRect = New RectangleF(SHeight + 5 + 190, LineCount * 15 + prnTop + 5, 35, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Val(myddr.Item("pieces") & "")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35, LineCount * 15 + prnTop + 5, 50, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Format(Val(myddr.Item("Amount") & ""), "0.00")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35 + 50, LineCount * 15 + prnTop + 5, 100, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                            End If
                        End If
                        If myddr.IsClosed = False Then
                            myddr.Close()
                        End If


                        myddr = conset.SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans with (nolock) where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=" & 100 & " ", conset.TranCon)
                        If myddr.Read Then
                            If Not Val(myddr.Item("pieces") & "") = 0 Or Not Val(Format(Val(myddr.Item("Amount") & ""), "0.00")) = 0 Then
                                LineCount = LineCount + 1
                                PrintStr = "" & 100 & " X"
                                drawRect = New RectangleF(SHeight + 5 + 190, LineCount * 15 + prnTop + 5, 35, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Val(myddr.Item("pieces") & "")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35, LineCount * 15 + prnTop + 5, 50, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Format(Val(myddr.Item("Amount") & ""), "0.00")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35 + 50, LineCount * 15 + prnTop + 5, 100, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                            End If
                        End If
                        If myddr.IsClosed = False Then
                            myddr.Close()
                        End If


                        myddr = conset.SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans with (nolock) where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=" & 50 & " ", conset.TranCon)
                        If myddr.Read Then
                            If Not Val(myddr.Item("pieces") & "") = 0 Or Not Val(Format(Val(myddr.Item("Amount") & ""), "0.00")) = 0 Then
                                LineCount = LineCount + 1
                                PrintStr = "" & 50 & " X"
                                drawRect = New RectangleF(SHeight + 5 + 190, LineCount * 15 + prnTop + 5, 35, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Val(myddr.Item("pieces") & "")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35, LineCount * 15 + prnTop + 5, 50, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Format(Val(myddr.Item("Amount") & ""), "0.00")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35 + 50, LineCount * 15 + prnTop + 5, 100, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                            End If
                        End If
                        If myddr.IsClosed = False Then
                            myddr.Close()
                        End If
                        ' With prnTop 0 each row's y is LineCount * 15 + 5. If the title is on row
                        ' 55, the sixth printed row is at 61 * 15 + 5 = 920.
                        myddr = conset.SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans with (nolock) where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=" & 20 & " ", conset.TranCon)
                        If myddr.Read Then
                            If Not Val(myddr.Item("pieces") & "") = 0 Or Not Val(Format(Val(myddr.Item("Amount") & ""), "0.00")) = 0 Then
                                LineCount = LineCount + 1
                                PrintStr = "" & 20 & " X"
                                drawRect = New RectangleF(SHeight + 5 + 190, LineCount * 15 + prnTop + 5, 35, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Val(myddr.Item("pieces") & "")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35, LineCount * 15 + prnTop + 5, 50, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Format(Val(myddr.Item("Amount") & ""), "0.00")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35 + 50, LineCount * 15 + prnTop + 5, 100, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                            End If
                        End If
                        If myddr.IsClosed = False Then
                            myddr.Close()
                        End If
                        myddr = conset.SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans with (nolock) where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=" & 10 & " ", conset.TranCon)
                        If myddr.Read Then
                            If Not Val(myddr.Item("pieces") & "") = 0 Or Not Val(Format(Val(myddr.Item("Amount") & ""), "0.00")) = 0 Then
                                LineCount = LineCount + 1
                                PrintStr = "" & 10 & " X"
                                drawRect = New RectangleF(SHeight + 5 + 190, LineCount * 15 + prnTop + 5, 35, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Val(myddr.Item("pieces") & "")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35, LineCount * 15 + prnTop + 5, 50, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Format(Val(myddr.Item("Amount") & ""), "0.00")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35 + 50, LineCount * 15 + prnTop + 5, 100, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                            End If
                        End If
                        If myddr.IsClosed = False Then
                            myddr.Close()
                        End If
                        ' The not in list repeats the eight values, so Others collects every other
                        ' CardAmount. A NULL amount, which isnull turns into 0, is included, as in
                        ' the grouping query's Others case.
                        myddr = conset.SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans with (nolock) where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0) not in(" & 2000 & "," & 1000 & "," & 500 & "," & 200 & "," & 100 & "," & 50 & "," & 20 & "," & 10 & ") ", conset.TranCon)
                        If myddr.Read Then
                            If Not Val(myddr.Item("pieces") & "") = 0 Or Not Val(Format(Val(myddr.Item("Amount") & ""), "0.00")) = 0 Then
                                LineCount = LineCount + 1
                                PrintStr = "Others"
                                drawRect = New RectangleF(SHeight + 5 + 190, LineCount * 15 + prnTop + 5, 35, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Val(myddr.Item("pieces") & "")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35, LineCount * 15 + prnTop + 5, 50, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                                PrintStr = Format(Val(myddr.Item("Amount") & ""), "0.00")
                                drawRect = New RectangleF(SHeight + 5 + 190 + 35 + 50, LineCount * 15 + prnTop + 5, 100, 20)
                                e.Graphics.DrawString(PrintStr, fnt09, Brushes.Black, drawRect, stringFormatR)
                            End If
                        End If
                        If myddr.IsClosed = False Then
                            myddr.Close()
                        End If

                        ' The Total row always prints, one row below the last printed group, with
                        ' a +8 offset instead of +5. When every counted group prints, it lands on
                        ' row 64, at y = 968, just below the rule at 965.
                        LineCount = LineCount + 1
                        PrintStr = "Total"
                        ' The Total label and figures use fnt08B, 8 point bold, while the note
                        ' rows above use fnt09, 7 point regular.
                        drawRect = New RectangleF(SHeight + 5 + 190, LineCount * 15 + prnTop + 8, 35, 20)
                        e.Graphics.DrawString(PrintStr, fnt08B, Brushes.Black, drawRect, stringFormatR)
                        ' The Total uses the same filter with no denomination condition. It
                        ' therefore matches the rows above only while every group falls under one
                        ' of them. If the reader returns no row, the Total prints 0 and 0.00.
                        myddr = conset.SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans with (nolock) where isnull(de,'')<>'Y' " & CashDenominationStr & " ", conset.TranCon)
                        If myddr.Read Then
                            PrintStr = Val(myddr.Item("pieces") & "")
                            drawRect = New RectangleF(SHeight + 5 + 190 + 35, LineCount * 15 + prnTop + 8, 50, 20)
                            e.Graphics.DrawString(PrintStr, fnt08B, Brushes.Black, drawRect, stringFormatR)
                            PrintStr = Format(Val(myddr.Item("Amount") & ""), "0.00")
                            drawRect = New RectangleF(SHeight + 5 + 190 + 35 + 50, LineCount * 15 + prnTop + 8, 100, 20)
                            e.Graphics.DrawString(PrintStr, fnt08B, Brushes.Black, drawRect, stringFormatR)
                        Else
                            PrintStr = 0
                            drawRect = New RectangleF(SHeight + 5 + 190 + 35, LineCount * 15 + prnTop + 8, 50, 20)
                            e.Graphics.DrawString(PrintStr, fnt08B, Brushes.Black, drawRect, stringFormatR)
                            PrintStr = "0.00"
                            drawRect = New RectangleF(SHeight + 5 + 190 + 35 + 50, LineCount * 15 + prnTop + 8, 100, 20)
                            e.Graphics.DrawString(PrintStr, fnt08B, Brushes.Black, drawRect, stringFormatR)
                        End If
                        If myddr.IsClosed = False Then
                            myddr.Close()
                        End If
                    End If
                End If
            End If
        End If
        LineCount = 27
        ' Reaching this point means every part of the bill has been printed, so the document ends
        ' here.
        e.HasMorePages = False
    End Sub
End Class
