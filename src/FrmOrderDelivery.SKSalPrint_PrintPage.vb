' Draws the pages of a delivery bill from form state, one page per call. The page holds a customer
' block read from the customer table, a sales table from the MsfS grid, a return and purchase
' table from the DataSalView rows marked R, and payment lines from DataColl. For three company
' codes it also adds a cash denomination box summed from cardtrans. The sections run in that order
' on every call. When a row-limit check fails, the handler sets HasMorePages and returns, and the
' next call redraws the customer block and skips whatever the flags and StartLine mark as
' finished. When the sales section completes it resets StartLine, RollNo and PRollNo, which lets
' the purchase section start again from grid row 0.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws one page of the order-delivery bill. Every early Return sets HasMorePages to True, and
    ''' the printing framework then calls this handler again for the next page. Progress between
    ''' pages lives only in fields: StartLine, RollNo, PRollNo, the Prn* accumulators, PrintSales,
    ''' PrintSalesAmount, BillRem, PURCHASE and PrintCashDenomination. Locals such as LineNpR,
    ''' TopPos and LeftPos start over on every call, so the customer block is drawn again at the top
    ''' of each page. With Printformats 0, every row is also drawn 37 rows (555 units) lower as a
    ''' duplicate copy on the same sheet. With Printformats 1 only one copy is drawn, and it starts
    ''' lower on the page.
    ''' </summary>
    Private Sub SKSalPrint_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles SKSalPrint.PrintPage
        Dim Bpen As Pen
        Dim Rect As RectangleF
        Dim SKFONT11R, SKFONT12R As Font, SKFONT11B As Font, SKFONT11BO As Font
        Dim SKFONT14R As Font, SKFONT14BO As Font, SKFONT10R As Font
        Dim SKFONT12BO As Font
        Dim SKFONT10_5BO, SKFONT9BO, SKFONT7BO As Font
        Dim SKFONT6_5BO, SKFONTHo As Font, SKFONT8R As Font, SKFONT7R As Font, SKFONT6R As Font
        Dim SKFONT6_5R As Font
        Dim SKBRUSH As SolidBrush, SKNewFont As Font, SREC As StringFormat
        ' LineNpR is the row cursor for the page. A row's top edge is LineNpR * 15 + TopPos
        ' everywhere except the right-hand heading block, which steps by 20. Each section adds to
        ' it before drawing, so after a section it holds the last row used. Every page-limit check
        ' compares it with a row count such as 25, 27 or 52.
        Dim LineNpR As Integer, ValidFlag As Boolean
        Dim TLStr As String = ""
        Dim SLEFT As StringFormat
        Dim SCENTER As StringFormat
        ' ValueCol is scratch space for the cells of one printed row, and its slot meanings change
        ' between sections. In a sales item, slot 4 carries the net weight and slot 7 the amount.
        ' In a stone line, slot 3 carries the amount shown inside the brackets. In the purchase
        ' table, slot 5 is the weight. Check the assignments in the block you are editing before
        ' reusing a slot.
        Dim ValueCol() As String
        ' RowNo indexes the sales and purchase grids, and Cnt indexes the payment grid. Neither
        ' keeps any meaning between pages; the position that survives a page break is StartLine.
        Dim RowNo, Cnt As Integer
        ValidFlag = False
        Dim LeftPos As Integer
        ' TopPos is the y origin shared by every bill row, including the format 0 copy, which is
        ' measured from it too. Only the denomination box replaces it, with 0, because that box is
        ' placed from a fixed bottom edge.
        Dim TopPos As Integer = 30
        Dim CumAmount As Double
        ' LeftPos is 60 only for the right-hand heading block, which puts its label, colon and
        ' value at x 500, 600 and 610. It is set to 30 before the customer block and stays at 30
        ' for the rest of the bill.
        LeftPos = 60

        ' Printformats 1 moves everything down. The first right-hand heading row lands at y = -2 *
        ' 20 + 255 = 215, and the first customer row at y = -2 * 15 + 255 = 225. Every other
        ' Printformats value keeps TopPos at 30.
        If Printformats = 1 Then TopPos = 255

        LineNpR = 0
        ' Three StringFormats are built on each page and share the LineLimit flag. They differ
        ' only in alignment: SLEFT for labels and descriptions, SREC for numbers and summary
        ' labels, and SCENTER for section titles and the denomination heading.
        SLEFT = New StringFormat
        SLEFT.Alignment = StringAlignment.Near
        ' LineLimit lays out only whole lines inside each rectangle. A 20-unit-high box therefore
        ' shows one line. Text that wraps past the 475-unit width loses the lines that do not fit
        ' completely, rather than showing them cut in half.
        SLEFT.FormatFlags = StringFormatFlags.LineLimit

        ' SREC right-aligns text inside its rectangle, so the numbers in a column line up on the
        ' rectangle's right edge whatever their length. For the sales amount column, LeftPos 30 +
        ' 5 + 645 + 105 puts that edge at x 785. The AMOUNT heading uses the same box, so it sits
        ' flush above the figures.
        SREC = New StringFormat
        SREC.Alignment = StringAlignment.Far
        SREC.FormatFlags = StringFormatFlags.LineLimit

        ' SCENTER centres text horizontally in its box. Section titles use a 675-unit box starting
        ' at x 35, so they centre near x 372, regardless of the bill number and date drawn at the
        ' edges of the same row.
        SCENTER = New StringFormat
        SCENTER.Alignment = StringAlignment.Center
        SCENTER.FormatFlags = StringFormatFlags.LineLimit

        Rect = New RectangleF(80, 0, 150, 15)
        Bpen = New Pen(Color.Black, 1)

        ' Most faces use the "BebasNeue-Bold" family. The size or style in a variable's name does
        ' not always match the font: SKFONT6_5R is 7-point bold, SKFONT7BO is 8-point bold, and
        ' SKFONT10R is 9-point "Times New Roman (Western)". Check the constructor, not the name,
        ' before changing sizes.
        SKFONT6R = New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        SKFONT6_5BO = New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        SKFONT7R = New Font("BebasNeue-Bold", 7, FontStyle.Regular)
        SKFONT6_5R = New Font("BebasNeue-Bold", 7, FontStyle.Bold)
        SKFONT8R = New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        SKFONT7BO = New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        SKFONT10R = New Font("Times New Roman (Western)", 9, FontStyle.Regular)
        SKFONT9BO = New Font("BebasNeue-Bold", 9, FontStyle.Bold)

        SKFONTHo = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        SKFONT10_5BO = New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        SKFONT11R = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        SKFONT11B = New Font("BebasNeue-Bold", 11, FontStyle.Bold)

        SKFONT12R = New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        SKFONT12BO = New Font("BebasNeue-Bold", 12, FontStyle.Bold)

        SKFONT14R = New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        SKFONT14BO = New Font("BebasNeue-Bold", 14, FontStyle.Bold)

        SKFONT11BO = New Font("Times New Roman (Western)", 11, FontStyle.Bold)
        SKNewFont = New Font("Lucida Console", 10, FontStyle.Bold)

        SKBRUSH = New SolidBrush(Color.Black)

        ' Starting at -3 makes the first drawn row index -2, which puts it above TopPos. With
        ' Printformats 0 the customer name lands at y = -2 * 15 + 30 = 0.
        LineNpR = LineNpR - 3

        ' This right-hand block, at x 500 to 710, appears only when Printformats is not 0. Format
        ' 0 prints the bill number and date on the sales title row instead. These rows use a
        ' 20-unit pitch, unlike the 15-unit pitch used everywhere else.
        If Not Printformats = 0 Then
            ' Every row here advances LineNpR before it is drawn, so the four rows use indexes -2,
            ' -1, 0 and 1. With Printformats 1 and TopPos 255 they land at y 215, 235, 255 and
            ' 275, spaced 20 apart. The customer rows beside them are spaced 15 apart, so the two
            ' blocks do not line up row for row.
            LineNpR = LineNpR + 1
            TLStr = "BILL NO"
            Rect = New RectangleF(LeftPos + 440, LineNpR * 20 + TopPos, 100, 20)
            e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)
            TLStr = ":"
            Rect = New RectangleF(LeftPos + 440 + 100, LineNpR * 20 + TopPos, 10, 20)
            e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)
            ' The trimmed company prefix is joined straight onto the bill number with no
            ' separator. For example, prefix "AB" and PrnBillNo 123 print as "AB123". The title
            ' rows of the sales and purchase sections print PrnBillNo without this prefix.
            TLStr = Trim(StrCompanyPrefix) & PrnBillNo
            Rect = New RectangleF(LeftPos + 440 + 110, LineNpR * 20 + TopPos, 150, 20)
            e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)

            LineNpR = LineNpR + 1
            TLStr = "BILL DATE"
            Rect = New RectangleF(LeftPos + 440, LineNpR * 20 + TopPos, 100, 20)
            e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)
            TLStr = ":"
            Rect = New RectangleF(LeftPos + 440 + 100, LineNpR * 20 + TopPos, 10, 20)
            e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)
            ' PrnBillDate is drawn as the text it already holds. Nothing here formats it, so its
            ' date layout is decided wherever the field is filled.
            TLStr = PrnBillDate
            Rect = New RectangleF(LeftPos + 440 + 110, LineNpR * 20 + TopPos, 150, 20)
            e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)

            LineNpR = LineNpR + 1
            TLStr = "GOLD RATE"
            Rect = New RectangleF(LeftPos + 440, LineNpR * 20 + TopPos, 100, 20)
            e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)
            TLStr = ":"
            Rect = New RectangleF(LeftPos + 440 + 100, LineNpR * 20 + TopPos, 10, 20)
            e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)
            ' Rates are shown with two decimals. For example, PrnGRate 5432.1 prints as 5432.10
            ' and 6000 prints as 6000.00. The value box is 100 units wide, narrower than the
            ' 150-unit boxes used for the bill number and date.
            TLStr = Format(PrnGRate, "0.00")
            Rect = New RectangleF(LeftPos + 440 + 110, LineNpR * 20 + TopPos, 100, 20)
            e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)

            LineNpR = LineNpR + 1
            TLStr = "SILVER RATE"
            Rect = New RectangleF(LeftPos + 440, LineNpR * 20 + TopPos, 100, 20)
            e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)
            TLStr = ":"
            Rect = New RectangleF(LeftPos + 440 + 100, LineNpR * 20 + TopPos, 10, 20)
            e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)
            ' The silver rate row uses the same format string and box sizes as the gold rate row.
            ' It is the last row of the block before LineNpR is moved back.
            TLStr = Format(PrnSRate, "0.00")
            Rect = New RectangleF(LeftPos + 440 + 110, LineNpR * 20 + TopPos, 100, 20)
            e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)

            ' Puts LineNpR back to -3, so the customer rows share the same vertical band as this
            ' heading block, side by side. This is the same start they would have if the block
            ' were skipped.
            LineNpR = LineNpR - 4
        End If

        ' From here on, every section measures x from LeftPos 30. Changing it moves the customer
        ' block, both tables, the summaries and the payment lines together. Only the denomination
        ' box later sets its own LeftPos.
        LeftPos = 30
        ' DataR holds at most the single customer row read below. Each optional field after the
        ' name is drawn only when its trimmed text is non-empty.
        Dim DataR As SqlDataReader
        ' The customer is looked up from the TCusCode cell of row 0 of DataSalView. Val turns that
        ' cell into a number, so a blank or non-numeric cell looks up cuscode 0.
        DataR = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView("TCusCode", 0).Value & "")), MainCon)
        ' When no customer matches, Read returns False and the whole block is skipped, name line
        ' included. The page then begins with the item table at its fixed starting row.
        If DataR.Read Then
            LineNpR = LineNpR + 1
            ' A blank salutation falls back to "Mr/Ms", so the name line always carries a label.
            ' For example, a blank Salutation with Cusname X prints "Mr/Ms : X", and Salutation
            ' "Dr" prints "Dr : X".
            TLStr = IIf(Trim(DataR("Salutation") & "") = "", "Mr/Ms", Trim(DataR("Salutation") & "")) & " : " & _
                DataR("Cusname") & ""

            ' Format 0 indents the customer block by 100 (x = 135) and draws it twice. Other
            ' formats draw it once at x = 35.
            If Printformats = 0 Then
                ' Format 0 has no right-hand heading block on the page. That leaves room to indent
                ' the customer block to x 135 and still run its 475-unit box to x 610.
                Rect = New RectangleF(LeftPos + 5 + 100, LineNpR * 15 + TopPos, 475, 25)
                e.Graphics.DrawString(TLStr, SKFONT10_5BO, Brushes.Black, Rect, SLEFT)
                ' Duplicate copy for Printformats 0. Adding 37 to the row index moves the same
                ' text 37 * 15 = 555 units down the sheet. Every draw in this handler repeats this
                ' pattern, so a new field must be drawn at both positions to appear on both
                ' copies.
                Rect = New RectangleF(LeftPos + 5 + 100, (LineNpR + 37) * 15 + TopPos, 475, 25)
                e.Graphics.DrawString(TLStr, SKFONT10_5BO, Brushes.Black, Rect, SLEFT)
            Else
                ' Without the indent, the block starts at x 35 and shares its rows with the
                ' heading block on the right, whose labels begin at x 500.
                Rect = New RectangleF(LeftPos + 5 + 0, LineNpR * 15 + TopPos, 475, 25)
                e.Graphics.DrawString(TLStr, SKFONT10_5BO, Brushes.Black, Rect, SLEFT)
            End If

            SKNewFont = New Font("Lucida Console", 9, FontStyle.Bold)
            ' The Cof value, when present, gets its own row directly under the name, in the
            ' 9-point Times face that the address rows also use.
            TLStr = Trim(DataR("Cof") & "")
            ' Each optional customer line advances LineNpR only when it has text. Blank fields
            ' therefore leave no empty row, and the block shrinks to fit.
            If Not Trim(TLStr) = "" Then

                ' Each optional row uses a 20-unit box on the 15-unit pitch, so neighbouring boxes
                ' overlap by 5 units. A wrapped second line does not fit the box height, and
                ' LineLimit drops it instead of letting it run into the next row.
                LineNpR = LineNpR + 1
                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 100, LineNpR * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    Rect = New RectangleF(LeftPos + 5 + 100, (LineNpR + 37) * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                Else
                    Rect = New RectangleF(LeftPos + 5 + 0, LineNpR * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                End If

            End If
            TLStr = ""
            ' DoorNo and Add1 form the first address row. Either part alone prints without the
            ' separator, and when both are blank no row is used.
            TLStr = Trim(DataR("DoorNo") & "")
            ' The ", " goes in only when both parts have text. For example, DoorNo "12" with an
            ' empty Add1 gives "12", not "12, ".
            If Not Trim(TLStr) = "" And Not Trim(DataR("Add1") & "") = "" Then TLStr = TLStr & ", "
            TLStr = TLStr & Trim(DataR("Add1") & "")

            If Not Trim(TLStr) = "" Then
                LineNpR = LineNpR + 1

                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 100, LineNpR * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    Rect = New RectangleF(LeftPos + 5 + 100, (LineNpR + 37) * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                Else
                    Rect = New RectangleF(LeftPos + 5 + 0, LineNpR * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                End If

            End If
            ' Add2 and add3 follow the same joining rule as DoorNo and Add1. For example, Add2
            ' "Main Road" with add3 "Block 4" gives "Main Road, Block 4", and an empty Add2 gives
            ' just "Block 4".
            TLStr = Trim(DataR("Add2") & "")
            If Not Trim(TLStr) = "" And Not Trim(DataR("add3") & "") = "" Then TLStr = TLStr & ", "
            TLStr = Trim(TLStr) & Trim(DataR("add3") & "")
            If Not Trim(TLStr) = "" Then
                LineNpR = LineNpR + 1

                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 100, LineNpR * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    Rect = New RectangleF(LeftPos + 5 + 100, (LineNpR + 37) * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                Else
                    Rect = New RectangleF(LeftPos + 5 + 0, LineNpR * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                End If

            End If
            TLStr = ""
            ' Area, City and Pincode share one row. Each separator is added only when the text
            ' before it exists and the next part is non-empty, so missing parts never leave a
            ' dangling comma or dash.
            TLStr = Trim(DataR("Area") & "")
            If Not Trim(TLStr) = "" And Not Trim(DataR("City") & "") = "" Then TLStr = TLStr & ", "
            TLStr = Trim(TLStr) & Trim(DataR("City") & "")
            ' Pieces join as "Area, City-Pincode". For example, "North, Town-123456". With only a
            ' pincode, the result is "123456" with no dash.
            If Not Trim(TLStr) = "" And Not Trim(DataR("Pincode") & "") = "" Then TLStr = TLStr & "-"
            TLStr = Trim(TLStr) & Trim(DataR("Pincode") & "")
            If Not Trim(TLStr) = "" And Not Trim(TLStr) = "-" Then
                LineNpR = LineNpR + 1

                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 100, LineNpR * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    Rect = New RectangleF(LeftPos + 5 + 100, (LineNpR + 37) * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                Else
                    Rect = New RectangleF(LeftPos + 5 + 0, LineNpR * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                End If
            End If
            ' Cell and Phone are joined with ", " only when both have text. The row is drawn in
            ' SKFONTHo, the 10-point regular face, slightly larger than the 9-point address rows.
            TLStr = Trim(DataR("Cell") & "")
            If Not Trim(TLStr) = "" And Not Trim(DataR("Phone") & "") = "" Then TLStr = TLStr & ", "
            TLStr = Trim(TLStr) & Trim(DataR("Phone") & "")
            If Not Trim(TLStr) = "" Then
                LineNpR = LineNpR + 1

                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 100, LineNpR * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)
                    Rect = New RectangleF(LeftPos + 5 + 100, (LineNpR + 37) * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)
                Else
                    Rect = New RectangleF(LeftPos + 5 + 0, LineNpR * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONTHo, Brushes.Black, Rect, SLEFT)
                End If

            End If
            TLStr = Trim(DataR("GstNos") & "")

            ' Produces "GSTIN : x, PAN NO : y". When only one of the two is present, only that
            ' labelled part is printed, with no comma.
            If Not Trim(DataR("GstNos") & "") = "" Then TLStr = "GSTIN : " & Trim(DataR("GstNos") & "")
            If Not Trim(TLStr) = "" And Not Trim(DataR("PanNo") & "") = "" Then TLStr = TLStr & ", "

            If Not Trim(DataR("PanNo") & "") = "" Then TLStr = TLStr & "PAN NO : " & Trim(DataR("PanNo") & "")
            ' The identifier row uses the same 10-point bold face as the name line, so both stand
            ' out from the address rows between them.
            If Not Trim(TLStr) = "" Then
                LineNpR = LineNpR + 1

                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 100, LineNpR * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10_5BO, Brushes.Black, Rect, SLEFT)
                    Rect = New RectangleF(LeftPos + 5 + 100, (LineNpR + 37) * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10_5BO, Brushes.Black, Rect, SLEFT)
                Else
                    Rect = New RectangleF(LeftPos + 5 + 0, LineNpR * 15 + TopPos, 475, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10_5BO, Brushes.Black, Rect, SLEFT)
                End If

            End If
        Else
            ' With no matching customer, the item table starts at the fixed row set here.
            LineNpR = 4
        End If


        ' ValueCol is given eleven slots, indexes 0 to 10, and the code below writes and reads
        ' only slots 0 to 7. The ReDim runs on every page, so no cell text carries over from a
        ' previous call.
        ReDim ValueCol(10)
        ' The item table never starts above row 5, even with a short address. For example, a
        ' name-only customer leaves LineNpR at -2, which is raised to 4 and then becomes 5 below.
        If LineNpR < 4 Then
            LineNpR = 4
        End If
        CumAmount = 0
        ' The first table row is therefore at least row 5. For example, with TopPos 30 at row 5,
        ' the rule below sits at y 5 * 15 + 30 + 10 = 115 and runs from x 30 to 790. In format 0
        ' its copy is at y 670.
        LineNpR = LineNpR + 1
        ' Each rule is drawn 10 units below the top of its row, so it falls between this row and
        ' the next.
        e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, LineNpR * 15 + (TopPos + 10), 790, LineNpR * 15 + TopPos + 10)
        If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, (LineNpR + 37) * 15 + (TopPos + 10), 790, (LineNpR + 37) * 15 + TopPos + 10)
        ' PrintDenomination is local, so it starts False on every page. It becomes True in one of
        ' two ways: straight away on a denomination-only retry page, or after the bill body when
        ' the company code and PrnCashDenomination checks further down pass.
        Dim PrintDenomination As Boolean = False
        ' PrintCashDenomination = 1 means this page carries only the denomination box. It is set
        ' at the start of that box, so a page break inside it reaches this branch.
        If PrintCashDenomination = 1 Then
            ' On this path the sales, purchase and payment sections are all skipped. So is the
            ' block that clears PrintSales and the sales sums, so those fields keep the values the
            ' earlier page left.
            PrintDenomination = True
        Else
            ' PrintSales is cleared once the sales section has finished completely. The section is
            ' therefore drawn, possibly over several pages, only once per bill.
            If PrintSales = True Then
                LineNpR = LineNpR + 1
                ' The title is centred across 675 units (x 35 to 710). For format 0, the bill
                ' number and date are written on the same row at the left and right edges of that
                ' band.
                TLStr = PrintHead
                ' The title box is 40 units high and centred across x 35 to 710. In format 0, the
                ' bill number and date are drawn afterwards into the same row, at its edges.
                Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 675, 40)
                e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SCENTER)
                ' Only format 0 prints the bill number and date on the title row, because it has
                ' no right-hand heading block. Every other format has already shown them in that
                ' block.
                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 675, 40)
                    e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SCENTER)
                End If

                If Printformats = 0 Then
                    TLStr = "BILL NO"
                    ' The number group starts at x 35: the label in a 100-unit box, the colon at x
                    ' 135, and the number in a 100-unit box at x 145.
                    Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 100, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ":"
                    Rect = New RectangleF(LeftPos + 5 + 100, LineNpR * 15 + TopPos, 10, 20)
                    e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 100, (LineNpR + 37) * 15 + TopPos, 10, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = PrnBillNo
                    Rect = New RectangleF(LeftPos + 5 + 110, LineNpR * 15 + TopPos, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 110, (LineNpR + 37) * 15 + TopPos, 100, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = "DATE"
                    ' The date group mirrors the number group at the right edge. The label is at x
                    ' 570, the colon at x 670, and the date at x 680, in a box that ends at x 780.
                    Rect = New RectangleF(LeftPos + 5 + 535, LineNpR * 15 + TopPos, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 535, (LineNpR + 37) * 15 + TopPos, 100, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ":"
                    Rect = New RectangleF(LeftPos + 5 + 535 + 100, LineNpR * 15 + TopPos, 10, 20)
                    e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 535 + 100, (LineNpR + 37) * 15 + TopPos, 10, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = PrnBillDate
                    Rect = New RectangleF(LeftPos + 5 + 535 + 110, LineNpR * 15 + TopPos, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 535 + 110, (LineNpR + 37) * 15 + TopPos, 100, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                    End If

                End If

                ' Leaves one blank row under the title before the column rule.
                LineNpR = LineNpR + 2
                SKNewFont = New Font("Lucida Console", 9, FontStyle.Bold)

                ' This rule is drawn at the row's top edge, not 10 units lower like the rules
                ' around the totals. It therefore sits directly on top of the column heading row.
                e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, LineNpR * 15 + TopPos, 790, LineNpR * 15 + TopPos)
                If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, (LineNpR + 37) * 15 + TopPos, 790, (LineNpR + 37) * 15 + TopPos)
                ' The headings go on the row right after this rule, and the data rule follows one
                ' row lower, so the heading band takes exactly one row.
                LineNpR = LineNpR + 1

                ' Sales columns with LeftPos 30 are S.No 35 to 85, HSN 90 to 195, Description 195
                ' to 420, Pcs 420 to 510, Weight 510 to 680 and Amount 680 to 785, with the last
                ' three right-aligned. Item rows and the TOTAL row reuse these exact boxes, so a
                ' change to a heading box has to be copied to them.
                TLStr = "S.No"
                Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SLEFT)
                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SLEFT)
                End If

                TLStr = "HSN"
                Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 105, 20)
                e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SLEFT)
                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 105, 20)
                    e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SLEFT)
                End If

                TLStr = "Description"
                Rect = New RectangleF(LeftPos + 5 + 160, LineNpR * 15 + TopPos, 225, 20)
                e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SLEFT)
                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 160, (LineNpR + 37) * 15 + TopPos, 225, 20)
                    e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SLEFT)
                End If
                ' The Pcs, Weight and AMOUNT headings are right-aligned in the same boxes their
                ' figures use, so each heading ends where its numbers end.
                TLStr = "Pcs"
                Rect = New RectangleF(LeftPos + 5 + 385, LineNpR * 15 + TopPos, 90, 20)
                e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SREC)
                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 385, (LineNpR + 37) * 15 + TopPos, 90, 20)
                    e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SREC)
                End If
                TLStr = "Weight in Grams"
                Rect = New RectangleF(LeftPos + 5 + 475, LineNpR * 15 + TopPos, 170, 20)
                e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SREC)
                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 475, (LineNpR + 37) * 15 + TopPos, 170, 20)
                    e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SREC)
                End If
                TLStr = "AMOUNT"
                Rect = New RectangleF(LeftPos + 5 + 645, LineNpR * 15 + TopPos, 105, 20)
                e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SREC)
                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 645, (LineNpR + 37) * 15 + TopPos, 105, 20)
                    e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SREC)
                End If


                ' After the headings, LineNpR moves down one row and the rule is drawn at that
                ' row's top edge, between the headings and the first item.
                LineNpR = LineNpR + 1

                e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, LineNpR * 15 + TopPos, 790, LineNpR * 15 + TopPos)
                If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, (LineNpR + 37) * 15 + TopPos, 790, (LineNpR + 37) * 15 + TopPos)
                RowNo = 0
                ' Sales rows are read from MsfS, while the customer lookup, the purchase list and
                ' the StartLine test before it use DataSalView. StartLine is shared, so it indexes
                ' MsfS during this loop and DataSalView during the purchase loop.
                With MsfS
                    ' Resumes at StartLine, where the previous page stopped. The loop stops at
                    ' RowCount - 2, so the grid's last row is never printed.
                    For RowNo = StartLine To .RowCount - 2
                        ' Rows marked R are left for the purchase and return section further down.
                        If Not UCase(Trim(.Item("RecIss", RowNo).Value & "")) = "R" Then
                            ' A row with Sno 0 is a main item row. A row with a non-zero Sno is
                            ' drawn only when DiaStone is D, as a stone detail line under its
                            ' item, with no serial number.
                            If Val(Trim(.Item("Sno", RowNo).Value & "")) = 0 Then
                                ' Only main rows receive a serial number. Stone lines share the
                                ' row pitch but leave S.No blank, so the numbers count items
                                ' rather than printed lines.
                                LineNpR = LineNpR + 1
                                ' RollNo is a field, so serial numbers continue across pages. It
                                ' is reset once the sales section is complete.
                                RollNo = RollNo + 1
                                ValueCol(0) = Val(RollNo)
                                TLStr = ValueCol(0)
                                ' S.No is left-aligned in a 50-unit box, unlike the numeric
                                ' columns, so serial numbers start at x 35 rather than ending on a
                                ' right edge.
                                Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                                e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                If Printformats = 0 Then
                                    Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                End If
                                ' The description depends on Metal. S, and any value other than G,
                                ' print MetalName-ItemName, for example "SILVER-ANKLET"; G puts
                                ' KaratName in front. Apart from that text, the three branches do
                                ' the same work: draw the description and choose the HSN.
                                If UCase(Trim(.Item("Metal", RowNo).Value & "")) = "S" Then
                                    ValueCol(1) = Trim(.Item("MetalName", RowNo).Value & "") & _
                                    "-" & Trim(.Item("ItemName", RowNo).Value & "")
                                    TLStr = ValueCol(1)
                                    Rect = New RectangleF(LeftPos + 5 + 160, LineNpR * 15 + TopPos, 225, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    If Printformats = 0 Then
                                        Rect = New RectangleF(LeftPos + 5 + 160, (LineNpR + 37) * 15 + TopPos, 225, 20)
                                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    End If

                                    ' A stored HSNCode wins whenever it has text after trimming.
                                    ' The fallback is used only for the blank case.
                                    If Not Trim(.Item("HSNCode", RowNo).Value & "") = "" Then
                                        ValueCol(2) = Trim(.Item("HSNCode", RowNo).Value & "")
                                    Else
                                        ' RSet to a width of 4 leaves "7113" as it is. On the
                                        ' sales side, every metal with a blank HSNCode falls back
                                        ' to this code.
                                        ValueCol(2) = RSet("7113", 4)
                                    End If
                                ElseIf UCase(Trim(.Item("Metal", RowNo).Value & "")) = "G" Then
                                    ' The karat name goes directly in front of the metal name with
                                    ' no space between them, for example "22KGOLD-RING".
                                    ValueCol(1) = Trim(.Item("KaratName", RowNo).Value & "") & Trim(.Item("MetalName", RowNo).Value & "") & "-" & Trim(.Item("ItemName", RowNo).Value & "")
                                    TLStr = ValueCol(1)
                                    Rect = New RectangleF(LeftPos + 5 + 160, LineNpR * 15 + TopPos, 225, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    If Printformats = 0 Then
                                        Rect = New RectangleF(LeftPos + 5 + 160, (LineNpR + 37) * 15 + TopPos, 225, 20)
                                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    End If

                                    If Not Trim(.Item("HSNCode", RowNo).Value & "") = "" Then
                                        ValueCol(2) = Trim(.Item("HSNCode", RowNo).Value & "")
                                    Else
                                        ValueCol(2) = RSet("7113", 4)
                                    End If
                                Else
                                    ValueCol(1) = Trim(.Item("MetalName", RowNo).Value & "") & "-" & Trim(.Item("ItemName", RowNo).Value & "")
                                    TLStr = ValueCol(1)
                                    Rect = New RectangleF(LeftPos + 5 + 160, LineNpR * 15 + TopPos, 225, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    If Printformats = 0 Then
                                        Rect = New RectangleF(LeftPos + 5 + 160, (LineNpR + 37) * 15 + TopPos, 225, 20)
                                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    End If

                                    If Not Trim(.Item("HSNCode", RowNo).Value & "") = "" Then
                                        ValueCol(2) = Trim(.Item("HSNCode", RowNo).Value & "")
                                    Else
                                        ValueCol(2) = RSet("7113", 4)
                                    End If

                                End If
                                ' The HSN chosen in the metal branches is drawn once here, in the
                                ' 105-unit box at x 90, after the description has already been
                                ' drawn.
                                TLStr = ValueCol(2)
                                Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 105, 20)
                                e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                If Printformats = 0 Then
                                    Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 105, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                End If

                                ' Pieces passes through Val, so a blank cell prints "0" rather
                                ' than leaving the box empty, and text such as "2.0" prints as
                                ' "2".
                                ValueCol(0) = Val(Trim(.Item("Pieces", RowNo).Value & ""))
                                TLStr = ValueCol(0)
                                Rect = New RectangleF(LeftPos + 5 + 385, LineNpR * 15 + TopPos, 90, 20)
                                e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                If Printformats = 0 Then
                                    Rect = New RectangleF(LeftPos + 5 + 385, (LineNpR + 37) * 15 + TopPos, 90, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                End If

                                ' Only NetWeight is printed in the weight column. Weight and
                                ' LessWeight are read here only to feed the totals, and the
                                ' Wastage value is overwritten on the next line.
                                ValueCol(6) = Trim(.Item("Weight", RowNo).Value & "")
                                TLStr = ValueCol(6)
                                ValueCol(3) = Trim(.Item("LessWeight", RowNo).Value & "")
                                ValueCol(4) = Trim(.Item("Wastage", RowNo).Value & "")
                                ValueCol(5) = ""
                                ValueCol(4) = Trim(.Item("NetWeight", RowNo).Value & "")

                                ' NetWeight is drawn as the grid holds it, with no Format call, so
                                ' its decimals follow the grid. For example, "12.5" prints as
                                ' 12.5, while the TOTAL row formats its sum to three places.
                                TLStr = ValueCol(4)
                                Rect = New RectangleF(LeftPos + 5 + 475, LineNpR * 15 + TopPos, 170, 20)
                                e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                If Printformats = 0 Then
                                    Rect = New RectangleF(LeftPos + 5 + 475, (LineNpR + 37) * 15 + TopPos, 170, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                End If

                                ' Amount is drawn unformatted as well. The sum below adds the same
                                ' cell through Val, so a cell that is not a number prints as its
                                ' text but adds 0 to PrnAmount.
                                ValueCol(7) = Trim(.Item("Amount", RowNo).Value & "")
                                TLStr = ValueCol(7)
                                Rect = New RectangleF(LeftPos + 5 + 645, LineNpR * 15 + TopPos, 105, 20)
                                e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                If Printformats = 0 Then
                                    Rect = New RectangleF(LeftPos + 5 + 645, (LineNpR + 37) * 15 + TopPos, 105, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                End If

                                ' These sums are fields, not locals, so they keep adding across
                                ' pages. The sales totals on the final page therefore cover rows
                                ' drawn on earlier pages. PrnAmount, PrnTax and PrnTotal are
                                ' zeroed after the sales section ends. The quantity and weight
                                ' sums are not reset anywhere in this handler.
                                PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", RowNo).Value & ""))
                                ' PrnTotal sums the Total column and feeds the TOTAL or BILL
                                ' AMOUNT summary line. PrnAmount sums the Amount column and feeds
                                ' only the table's TOTAL row. PrnTax sums the Tax column and
                                ' decides whether any tax lines print.
                                PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", RowNo).Value & ""))
                                PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", RowNo).Value & ""))
                                PrnSQty = PrnSQty + Val(Trim(.Item("Pieces", RowNo).Value & ""))
                                PrnSGrsWt = PrnSGrsWt + Val(Trim(.Item("Weight", RowNo).Value & ""))
                                PrnSLessWt = PrnSLessWt + Val(Trim(.Item("LessWeight", RowNo).Value & ""))
                                PrnSNetWt = PrnSNetWt + Val(Trim(.Item("NetWeight", RowNo).Value & ""))
                            ElseIf UCase(Trim(.Item("DiaStone", RowNo).Value & "")) = "D" Then
                                LineNpR = LineNpR + 1


                                ValueCol(0) = ""
                                ValueCol(1) = Trim(.Item("MetalName", RowNo).Value & "") & "-" & Trim(.Item("ItemName", RowNo).Value & "")
                                ' Pieces becomes text such as "2 Pcs", or an empty string when it
                                ' is zero or blank.
                                ValueCol(2) = IIf(Val(Trim(.Item("Pieces", RowNo).Value & "")) = 0, "", Val(Trim(.Item("Pieces", RowNo).Value & "")) & " Pcs")
                                ' The carat weight wins over the stone weight. For example,
                                ' DiaWtCt 0.25 gives "0.250Ct". With DiaWtCt 0 and StnWt 1.2, it
                                ' gives "1.200Gm". If both are 0, the part is empty.
                                ValueCol(6) = IIf(Val(Trim(.Item("DiaWtCt", RowNo).Value & "")) = 0, IIf(Val(Trim(.Item("StnWt", RowNo).Value & "")) = 0, "", Format(Val(Trim(.Item("StnWt", RowNo).Value & "")), "0.000") & "Gm"), Format(Val(Trim(.Item("DiaWtCt", RowNo).Value & "")), "0.000") & "Ct")
                                ValueCol(4) = ""
                                ValueCol(5) = ""
                                ValueCol(4) = ""
                                ' The stone amount stays as stored text for the bracketed
                                ' description. It reaches no amount column and no sum.
                                ValueCol(3) = Trim(.Item("Amount", RowNo).Value & "")
                                ValueCol(7) = ""
                                TLStr = ValueCol(0)
                                Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                                e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)

                                If Printformats = 0 Then
                                    Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                End If

                                ' Every sales stone line ends with "-7102". For example, "X-Y(2
                                ' Pcs - 0.150Ct - 3000)-7102". The stone amount appears only
                                ' inside the brackets.
                                TLStr = ValueCol(1) & "(" & ValueCol(2) & " - " & ValueCol(6) & " - " & ValueCol(3) & _
                                    ")-7102"
                                ' This box runs 440 units, from x 90 to 530, across the HSN,
                                ' Description and Pcs columns, so stone text is not cut at the
                                ' 225-unit description width.
                                Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 440, 20)
                                e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)

                                If Printformats = 0 Then
                                    Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 440, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                End If

                                ' ValueCol(4) and ValueCol(7) are empty for stone rows. The weight
                                ' and amount cells therefore stay blank, and the stone amount does
                                ' not add to PrnAmount.
                                TLStr = ValueCol(4)
                                Rect = New RectangleF(LeftPos + 5 + 495, LineNpR * 15 + TopPos, 90, 20)
                                e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)

                                If Printformats = 0 Then
                                    Rect = New RectangleF(LeftPos + 5 + 495, (LineNpR + 37) * 15 + TopPos, 90, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                End If

                                TLStr = ValueCol(7)
                                Rect = New RectangleF(LeftPos + 5 + 645, LineNpR * 15 + TopPos, 105, 20)
                                e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)

                                If Printformats = 0 Then
                                    Rect = New RectangleF(LeftPos + 5 + 645, (LineNpR + 37) * 15 + TopPos, 105, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                End If
                            End If
                        End If
                        ' StartLine moves on for every row, including the R rows this section
                        ' skips, and it does so before the page check. A Return below therefore
                        ' resumes on the next page at the row after the one just handled, so no
                        ' row is drawn twice or lost.
                        StartLine = StartLine + 1
                        If Printformats = 1 Then
                            ' Printformats 1 allows 52 rows on the page. Format 0 allows only 25,
                            ' because the duplicate copy starts 37 rows lower. Row 25 ends near y
                            ' = 25 * 15 + 30 = 405, while the copy's first customer row sits at y
                            ' = 555.
                            If LineNpR > 52 Then
                                ' PrintSales is still True on the next call. That page therefore
                                ' draws the customer block, the sales title and the column
                                ' headings again before the loop resumes at StartLine, so a
                                ' continued table always starts under its own headings.
                                e.HasMorePages = True
                                Return
                            End If
                        Else
                            ' This Else also serves Printformats values other than 0 and 1. They
                            ' get format 0's 25-row limit but no duplicate copy, since every copy
                            ' draw tests for 0 only.
                            If LineNpR > 25 Then
                                e.HasMorePages = True
                                Return
                            End If
                        End If
                    Next
                End With

                ' Three more rows are needed for the rule, the TOTAL row and the closing rule.
                ' Breaking here keeps the totals together on the next page. On that page the item
                ' loop draws nothing, because StartLine is already past the last row.
                If Printformats = 1 Then
                    If LineNpR + 3 > 52 Then
                        e.HasMorePages = True
                        Return
                    End If
                Else
                    If LineNpR + 3 > 25 Then
                        e.HasMorePages = True
                        Return
                    End If
                End If


                ' PrintSalesAmount becomes True once the totals block is drawn. If the summary
                ' check further down then forces a new page, the next call skips this block
                ' instead of printing the totals a second time. The item loop above also draws
                ' nothing on that call, because StartLine is already past the last row.
                If PrintSalesAmount = False Then
                    ' The rows after the last item hold a rule 10 units down, then the TOTAL row,
                    ' then a closing rule. These are the three rows the check above reserves.
                    LineNpR = LineNpR + 1

                    e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, LineNpR * 15 + TopPos + 10, 790, LineNpR * 15 + TopPos + 10)
                    If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, (LineNpR + 37) * 15 + TopPos + 10, 790, (LineNpR + 37) * 15 + TopPos + 10)
                    TLStr = ""
                    ' The totals row prints pieces, the TOTAL label, net weight and amount. Gross
                    ' and less weight are formatted here but not drawn, and a zero amount shows as
                    ' blank.
                    ValueCol(0) = Val(PrnSQty)
                    ValueCol(1) = "TOTAL"
                    ValueCol(2) = ""
                    ValueCol(6) = Format(Val(PrnSGrsWt), "0.000")
                    ' The net weight sum is printed with three decimals. For example, rows holding
                    ' 12.5 and 7.25 give 19.750.
                    ValueCol(4) = Format(Val(PrnSNetWt), "0.000")
                    ValueCol(5) = ""
                    ValueCol(3) = Format(Val(PrnSLessWt), "0.000")
                    ValueCol(7) = IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00"))
                    LineNpR = LineNpR + 1
                    TLStr = ValueCol(0)
                    ' The pieces total is a number turned into text, so a total of 0 still prints
                    ' "0" in the Pcs column, unlike the amount, which is blanked at zero.
                    Rect = New RectangleF(LeftPos + 5 + 385, LineNpR * 15 + TopPos, 90, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 385, (LineNpR + 37) * 15 + TopPos, 90, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    End If

                    TLStr = ValueCol(1)
                    Rect = New RectangleF(LeftPos + 5 + 160, LineNpR * 15 + TopPos, 225, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 160, (LineNpR + 37) * 15 + TopPos, 225, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(4)
                    Rect = New RectangleF(LeftPos + 5 + 475, LineNpR * 15 + TopPos, 170, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 475, (LineNpR + 37) * 15 + TopPos, 170, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    End If

                    TLStr = ValueCol(7)
                    Rect = New RectangleF(LeftPos + 5 + 645, LineNpR * 15 + TopPos, 105, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 645, (LineNpR + 37) * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    End If

                    SKNewFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    LineNpR = LineNpR + 1

                    e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, LineNpR * 15 + TopPos + 10, 790, LineNpR * 15 + TopPos + 10)
                    If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, (LineNpR + 37) * 15 + TopPos + 10, 790, (LineNpR + 37) * 15 + TopPos + 10)
                    PrintSalesAmount = True

                End If

                ' While PURCHASE is set, the remark waits and is printed in the purchase section
                ' instead. Clearing BillRem after printing stops it from appearing again on a
                ' later page or in that section.
                If Trim(BillRem) <> "" And PURCHASE = False Then
                    ' The remark box starts at x 90 and is 545 units wide, ending at x 635, short
                    ' of the amount column. Text wider than that wraps, and LineLimit keeps only
                    ' what fits in the 20-unit height.
                    LineNpR = LineNpR + 1


                    TLStr = "Rem: " & Trim(BillRem)
                    Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 545, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 545, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    BillRem = ""

                End If

                ' Counts the summary rows so they can be kept together on one page. Discount adds
                ' 1, IGST adds 1, CGST plus SGST adds 2, round off adds 1, and the final TOTAL or
                ' BILL AMOUNT row adds 1.
                Dim Nol As Integer
                Nol = 0
                If Not Val(PrnDiscount) = 0 Then Nol = Nol + 1
                If Not Val(PrnTax) = 0 Then
                    If IGST = True Then
                        Nol = Nol + 1
                    Else
                        Nol = Nol + 2
                    End If
                End If
                If Not Val(PrnRndOff) = 0 Then Nol = Nol + 1
                ' The final +1 reserves the TOTAL or BILL AMOUNT row. It is counted even when
                ' PrnTax is zero, although that row is only drawn inside the tax test.
                Nol = Nol + 1
                ' If the summary rows would pass the page limit, they all move to the next page.
                ' There the loop and the totals block are skipped.
                If Printformats = 1 Then
                    ' For example, at row 48 with a discount, CGST and SGST, and a round off, Nol
                    ' is 5 and 48 + 5 = 53 exceeds 52. On format 1 the whole summary then moves to
                    ' the next page.
                    If LineNpR + Nol > 52 Then
                        e.HasMorePages = True
                        Return
                    End If
                Else
                    If LineNpR + Nol > 25 Then
                        e.HasMorePages = True
                        Return
                    End If
                End If
                ' Slots 0 to 6 are cleared before the summary rows. Slot 7 keeps its old text
                ' until each summary row sets its own amount.
                ValueCol(0) = ""
                ValueCol(1) = ""
                ValueCol(2) = ""
                ValueCol(3) = ""
                ValueCol(4) = ""
                ValueCol(5) = ""
                ValueCol(6) = ""
                ' The discount row comes before the tax lines, and its amount is shown with two
                ' decimals and its stored sign.
                If Not Val(PrnDiscount) = 0 Then
                    ValueCol(0) = ""
                    ValueCol(1) = ""
                    ValueCol(2) = ""
                    ValueCol(3) = ""
                    ValueCol(4) = ""
                    ValueCol(5) = ""
                    ValueCol(6) = "DISCOUNT"
                    ValueCol(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                    TLStr = ValueCol(0) & " " & ValueCol(1) & " " & ValueCol(2) & " " & ValueCol(3) & " " & ValueCol(4) & " " & ValueCol(6) & " " & ValueCol(7)
                    LineNpR = LineNpR + 1
                    ' The first three cells of this summary row are empty, so only the
                    ' right-aligned label and the amount show. The empty draws keep the same cell
                    ' layout as the other summary rows.
                    TLStr = ValueCol(0)
                    Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(1)
                    Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(2)
                    Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(6)
                    ' Summary labels are right-aligned in the band from x 360 to 620. Their
                    ' amounts use the item amount column, which ends at x 785.
                    Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    End If

                    TLStr = ValueCol(7)
                    Rect = New RectangleF(LeftPos + 5 + 645, LineNpR * 15 + TopPos, 105, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    Rect = New RectangleF(LeftPos + 5 + 645, (LineNpR + 37) * 15 + TopPos, 105, 20)
                    If Printformats = 0 Then
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        SKNewFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    End If

                End If
                ' The tax lines, the ROUND OFF line and the TOTAL or BILL AMOUNT line are all
                ' inside this test. With PrnTax at zero, only the DISCOUNT line above can appear
                ' in the sales summary.
                If Not Val(PrnTax) = 0 Then
                    ' IGST True gives one line for the whole tax. Otherwise the tax is split
                    ' across a CGST line and an SGST line. This matches the 1 or 2 rows that Nol
                    ' reserved for tax.
                    If IGST = True Then
                        ValueCol(0) = ""
                        ValueCol(1) = ""
                        ValueCol(2) = ""
                        ValueCol(3) = ""
                        ValueCol(4) = ""
                        ValueCol(5) = ""
                        ' The label always reads "IGST 3 %" whatever PTaxPer holds, and the full
                        ' PrnTax is shown on this one line.
                        ValueCol(6) = "IGST 3 % "
                        ' The blank-on-zero test can never trigger here, because this block runs
                        ' only when PrnTax is non-zero.
                        ValueCol(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00"))
                        LineNpR = LineNpR + 1
                        TLStr = ValueCol(0)
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(1)
                        Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(2)
                        Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(6)
                        Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        TLStr = ValueCol(7)
                        Rect = New RectangleF(LeftPos + 5 + 645, LineNpR * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 645, (LineNpR + 37) * 15 + TopPos, 105, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                    Else
                        ValueCol(0) = ""
                        ValueCol(1) = ""
                        ValueCol(2) = ""
                        ValueCol(3) = ""
                        ValueCol(4) = ""
                        ValueCol(5) = ""
                        ' PTaxPer 12 gives the 6 % labels, and any other value gives 1.5 %. The
                        ' amount is always half of PrnTax. For example, PrnTax 300.50 prints as
                        ' 150.25 on both the CGST and SGST lines.
                        If PTaxPer = 12 Then
                            ValueCol(6) = "CGST 6 % "
                        Else
                            ValueCol(6) = "CGST 1.5 % "
                        End If
                        ValueCol(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))
                        ' The row advances once per tax line, so a split tax uses two rows here,
                        ' as Nol assumed.
                        LineNpR = LineNpR + 1
                        TLStr = ValueCol(0)
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(1)
                        Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(2)
                        Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(6)
                        Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        TLStr = ValueCol(7)
                        Rect = New RectangleF(LeftPos + 5 + 645, LineNpR * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 645, (LineNpR + 37) * 15 + TopPos, 105, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        ValueCol(0) = ""
                        ValueCol(1) = ""
                        ValueCol(2) = ""
                        ValueCol(3) = ""
                        ValueCol(4) = ""
                        ValueCol(5) = ""
                        ' The SGST label follows the same PTaxPer test and uses the same half
                        ' amount as CGST, so the two lines always show equal figures.
                        If PTaxPer = 12 Then
                            ValueCol(6) = "SGST 6 % "
                        Else
                            ValueCol(6) = "SGST 1.5 % "
                        End If
                        ValueCol(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))
                        LineNpR = LineNpR + 1
                        TLStr = ValueCol(0)
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(1)
                        Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(2)
                        Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(6)
                        Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        TLStr = ValueCol(7)
                        Rect = New RectangleF(LeftPos + 5 + 645, LineNpR * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 645, (LineNpR + 37) * 15 + TopPos, 105, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                    End If
                    If Not Val(PrnRndOff) = 0 Then
                        ValueCol(0) = ""
                        ValueCol(1) = ""
                        ValueCol(2) = ""
                        ValueCol(3) = ""
                        ValueCol(4) = ""
                        ValueCol(5) = ""
                        ValueCol(6) = "ROUND OFF"
                        ' Sales round off is printed with its stored sign. For example, -0.40
                        ' prints as -0.40.
                        ValueCol(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00"))
                        LineNpR = LineNpR + 1
                        TLStr = ValueCol(0)
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(1)
                        Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(2)
                        Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(6)
                        Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        TLStr = ValueCol(7)
                        Rect = New RectangleF(LeftPos + 5 + 645, LineNpR * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 645, (LineNpR + 37) * 15 + TopPos, 105, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                    End If

                    ' BILL AMOUNT replaces TOTAL only when a discount or round off exists. For
                    ' example, PrnTotal 10250.40, PrnRndOff -0.40 and PrnDiscount 250 give
                    ' 10250.40 - 0.40 - 250 = 10000.00.
                    If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                        ValueCol(0) = ""
                        ValueCol(1) = ""
                        ValueCol(2) = ""
                        ValueCol(3) = ""
                        ValueCol(4) = ""
                        ValueCol(5) = ""
                        ValueCol(6) = "BILL AMOUNT"
                        ' A result of exactly zero leaves the amount blank. For example, PrnTotal
                        ' 250 and PrnDiscount 250 with no round off print BILL AMOUNT with an
                        ' empty amount cell.
                        ValueCol(7) = IIf((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)), "0.00"))
                        LineNpR = LineNpR + 1
                        TLStr = ValueCol(0)
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(1)
                        Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(2)
                        Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(6)
                        Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        TLStr = ValueCol(7)
                        Rect = New RectangleF(LeftPos + 5 + 645, LineNpR * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 645, (LineNpR + 37) * 15 + TopPos, 105, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        ' Only the BILL AMOUNT branch draws a closing rule under its row. The
                        ' plain TOTAL branch below ends without one.
                        LineNpR = LineNpR + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, LineNpR * 15 + TopPos + 10, 790, LineNpR * 15 + TopPos + 10)
                        If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, (LineNpR + 37) * 15 + TopPos + 10, 790, (LineNpR + 37) * 15 + TopPos + 10)
                        ' On the sales side, TotPurchaseAmount receives the sales bill amount, and
                        ' only when a discount or round off line was drawn. The purchase section
                        ' below sets it again with its own formula.
                        TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                    Else
                        ValueCol(0) = ""
                        ValueCol(1) = ""
                        ValueCol(2) = ""
                        ValueCol(3) = ""
                        ValueCol(4) = ""
                        ValueCol(5) = ""
                        ValueCol(6) = "TOTAL"
                        ' This branch runs only when both discount and round off are zero. Adding
                        ' PrnDiscount therefore leaves PrnTotal unchanged, and a zero total prints
                        ' as blank.
                        ValueCol(7) = IIf((Val(PrnTotal) + Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) + Val(PrnDiscount)), "0.00"))
                        ' The TOTAL row uses the same label and amount boxes as BILL AMOUNT, so
                        ' whichever of the two ends the sales summary lands in the same place.
                        LineNpR = LineNpR + 1
                        TLStr = ValueCol(0)
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(1)
                        Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(2)
                        Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(6)
                        Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        TLStr = (ValueCol(7))
                        Rect = New RectangleF(LeftPos + 5 + 645, LineNpR * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 645, (LineNpR + 37) * 15 + TopPos, 105, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                    End If
                End If
                ' Unlike BILL AMOUNT, this adds the discount. With PrnTotal 10250.40, round off
                ' -0.40 and discount 250, it gives 10500.00.
                TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")

                ' Resets the row cursor and both serial counters. The purchase section then scans
                ' its grid from row 0 and numbers its lines from 1.
                StartLine = 0
                RollNo = 0
                PRollNo = 0
            End If
            ' Runs on every page that is not a denomination-only page. Once the sales section has
            ' finished, these flags stop later pages from repeating it. The sales money sums are
            ' cleared before the purchase section runs.
            PrintSales = False
            SalesP = False
            CumAmount = 0
            PrnAmount = 0
            PrnTax = 0
            PrnTotal = 0
            ' With PrintPurchase False, the payment lines follow the sales summary straight away.
            ' With it True, they come after the purchase summary instead.
            If PrintPurchase = True Then
                ' StartLine beyond RowCount - 2 means an earlier page already drew the purchase
                ' heading and rows. A continuation page then skips straight to the purchase
                ' totals, tax and payment lines. The PrnP* sums it prints still hold their values
                ' from that earlier page.
                If StartLine <= (DataSalView.RowCount - 2) Then

                    ' The heading text depends on SALES. Without it, the heading reads "SALES
                    ' RETURN", "CONSUMER PURCHASE" or both joined by "&". With it, "EXCHANGE"
                    ' replaces "CONSUMER PURCHASE", as in "SALES RETURN&EXCHANGE".
                    If Not SALES Then
                        ' The purchase title row draws the bill number and date at its edges for
                        ' every Printformats value. On the sales title, only format 0 adds them.
                        LineNpR = LineNpR + 1

                        If SR = True Then TLStr = "SALES RETURN"
                        If Exchange = True Or Pur = True Then
                            If Not Trim(TLStr) = "" Then TLStr = TLStr & "&"
                            TLStr = TLStr & "CONSUMER PURCHASE"
                        End If

                        ' The heading box matches the sales title box: 675 by 40 units from x 35,
                        ' centred.
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 675, 40)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SCENTER)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 675, 40)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SCENTER)
                        End If

                        TLStr = "BILL NO"
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 100, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 100, 20)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ":"
                        Rect = New RectangleF(LeftPos + 5 + 100, LineNpR * 15 + TopPos, 10, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 100, (LineNpR + 37) * 15 + TopPos, 10, 20)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        End If

                        ' PrnBillNo is printed here without StrCompanyPrefix, as on the sales
                        ' title.
                        TLStr = PrnBillNo
                        Rect = New RectangleF(LeftPos + 5 + 110, LineNpR * 15 + TopPos, 100, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 110, (LineNpR + 37) * 15 + TopPos, 100, 20)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = "DATE"
                        Rect = New RectangleF(LeftPos + 5 + 535, LineNpR * 15 + TopPos, 100, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 535, (LineNpR + 37) * 15 + TopPos, 100, 20)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ":"
                        Rect = New RectangleF(LeftPos + 5 + 535 + 100, LineNpR * 15 + TopPos, 10, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 535 + 100, (LineNpR + 37) * 15 + TopPos, 10, 20)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = PrnBillDate
                        Rect = New RectangleF(LeftPos + 5 + 535 + 110, LineNpR * 15 + TopPos, 100, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 535 + 110, (LineNpR + 37) * 15 + TopPos, 100, 20)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        End If

                        ' Skips a row under the heading. The SRRef reference line is drawn only
                        ' when it has text, and it takes one more row.
                        LineNpR = LineNpR + 2
                        ' SRRef is drawn as given across the full 675-unit width, with no label
                        ' added. Long text wraps and is cut by LineLimit at the 20-unit height.
                        If Not Trim(SRRef) = "" Then
                            Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 675, 20)
                            e.Graphics.DrawString(SRRef, SKFONT10R, Brushes.Black, Rect, SLEFT)
                            If Printformats = 0 Then
                                Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 675, 20)
                                e.Graphics.DrawString(SRRef, SKFONT10R, Brushes.Black, Rect, SLEFT)
                            End If

                            LineNpR = LineNpR + 1
                        End If

                        ' The rule is drawn at the top edge of the row after the heading or the
                        ' SRRef line, directly above the column headings.
                        e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, LineNpR * 15 + TopPos, 790, LineNpR * 15 + TopPos)
                        If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, (LineNpR + 37) * 15 + TopPos, 790, (LineNpR + 37) * 15 + TopPos)
                    Else
                        ' TLStr is emptied before this heading is built, so it holds only the
                        ' words added below.
                        LineNpR = LineNpR + 1
                        TLStr = ""

                        If SR = True Then TLStr = "SALES RETURN"
                        If Exchange = True Or Pur = True Then
                            If Not Trim(TLStr) = "" Then TLStr = TLStr & "&"
                            TLStr = TLStr & "EXCHANGE"
                        End If

                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 675, 40)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SCENTER)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 675, 40)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SCENTER)
                        End If

                        TLStr = "BILL NO"
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 100, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 100, 20)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ":"
                        Rect = New RectangleF(LeftPos + 5 + 100, LineNpR * 15 + TopPos, 10, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 100, (LineNpR + 37) * 15 + TopPos, 10, 20)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = PrnBillNo
                        Rect = New RectangleF(LeftPos + 5 + 110, LineNpR * 15 + TopPos, 100, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 110, (LineNpR + 37) * 15 + TopPos, 100, 20)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = "DATE"
                        Rect = New RectangleF(LeftPos + 5 + 535, LineNpR * 15 + TopPos, 100, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 535, (LineNpR + 37) * 15 + TopPos, 100, 20)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ":"
                        Rect = New RectangleF(LeftPos + 5 + 535 + 100, LineNpR * 15 + TopPos, 10, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 535 + 100, (LineNpR + 37) * 15 + TopPos, 10, 20)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = PrnBillDate
                        Rect = New RectangleF(LeftPos + 5 + 535 + 110, LineNpR * 15 + TopPos, 100, 20)
                        e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 535 + 110, (LineNpR + 37) * 15 + TopPos, 100, 20)
                            e.Graphics.DrawString(TLStr, SKFONT11BO, Brushes.Black, Rect, SLEFT)
                        End If

                        LineNpR = LineNpR + 2
                        If Not Trim(SRRef) = "" Then
                            Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 675, 20)
                            e.Graphics.DrawString(SRRef, SKFONT10R, Brushes.Black, Rect, SLEFT)
                            If Printformats = 0 Then
                                Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 675, 20)
                                e.Graphics.DrawString(SRRef, SKFONT10R, Brushes.Black, Rect, SLEFT)
                            End If

                            LineNpR = LineNpR + 1
                        End If

                        e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, LineNpR * 15 + TopPos, 790, LineNpR * 15 + TopPos)
                        If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, (LineNpR + 37) * 15 + TopPos, 790, (LineNpR + 37) * 15 + TopPos)

                    End If
                    SKNewFont = New Font("Lucida Console", 9, FontStyle.Regular)




                    ' The purchase table uses its own columns. HSN sits at x 60 (75 wide),
                    ' Description at x 135 (365 wide), Weight ends at x 655 and AMOUNT ends at x
                    ' 785. GROSS WT and STN/LS WT are set here but never drawn.
                    ValueCol(0) = "S.No"
                    ValueCol(1) = "HSN"
                    ValueCol(2) = "Description"
                    ValueCol(6) = ""
                    ValueCol(3) = "GROSS WT"
                    ValueCol(4) = "STN/LS WT"
                    ValueCol(5) = "Weight"
                    ValueCol(7) = "AMOUNT"
                    LineNpR = LineNpR + 1
                    ' With LeftPos 30, the purchase columns are S.No 35 to 85, HSN 90 to 165,
                    ' Description 165 to 530, Weight 530 to 655 and Amount 655 to 785. The data
                    ' rows and the TOTAL row reuse these boxes.
                    TLStr = ValueCol(0)
                    Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(1)
                    Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 75, 20)
                    e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(2)
                    Rect = New RectangleF(LeftPos + 5 + 130, LineNpR * 15 + TopPos, 365, 20)
                    e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 130, (LineNpR + 37) * 15 + TopPos, 365, 20)
                        e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SLEFT)
                    End If

                    ' The purchase weight and amount headings are right-aligned in the same boxes
                    ' their figures use.
                    TLStr = ValueCol(5)
                    Rect = New RectangleF(LeftPos + 5 + 495, LineNpR * 15 + TopPos, 125, 20)
                    e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 495, (LineNpR + 37) * 15 + TopPos, 125, 20)
                        e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SREC)
                    End If

                    TLStr = ValueCol(7)
                    Rect = New RectangleF(LeftPos + 5 + 620, LineNpR * 15 + TopPos, 130, 20)
                    e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 620, (LineNpR + 37) * 15 + TopPos, 130, 20)
                        e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SREC)
                    End If

                    LineNpR = LineNpR + 1

                    ' A rule at the top edge of the next row separates the headings from the first
                    ' purchase row.
                    e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, LineNpR * 15 + TopPos, 790, LineNpR * 15 + TopPos)

                    If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, (LineNpR + 37) * 15 + TopPos, 790, (LineNpR + 37) * 15 + TopPos)

                    ' When SALES is True, the discount and round off were already printed under
                    ' the sales section. Zeroing them here keeps the purchase summary below from
                    ' showing them again. They stay zero on any continuation page, because these
                    ' fields are not refilled in this handler.
                    PrnTax = 0
                    If SALES = True Then
                        PrnDiscount = 0
                        PrnRndOff = 0
                    End If
                    ' StartLine is zeroed right before this loop, and the loop has no page check
                    ' inside it. The whole purchase list is therefore always drawn in one pass,
                    ' starting from grid row 0. When the loop ends, StartLine is past the last
                    ' row, and the check above relies on that on later pages.
                    StartLine = 0
                    RollNo = 0
                    PRollNo = 0

                    With DataSalView
                        ' The loop covers DataSalView rows 0 to RowCount - 2, so its last row is
                        ' never read, and it draws only rows marked R.
                        For RowNo = StartLine To .RowCount - 2
                            ' Only rows marked R belong to this section. Sno 0 rows are main
                            ' lines, and non-zero Sno rows with DiaStone D are stone details.
                            If UCase(Trim(.Item("RecIss", RowNo).Value & "")) = "R" Then
                                ' An R row with Sno 0 is a main line and gets a serial number.
                                ' Other R rows print only when they are D stone lines.
                                If Val(Trim(.Item("Sno", RowNo).Value & "")) = 0 Then
                                    ' SR rows are sales returns and keep their item name behind a
                                    ' "[SR]" tag. All other R rows are printed as old-ornament
                                    ' purchases.
                                    If UCase(Trim(.Item("BillType", RowNo).Value & "")) = "SR" Then
                                        ValueCol(4) = ""
                                        TLStr = Trim(.Item(0, StartLine).Value & "")
                                        ValueCol(0) = Val(Trim(.Item("Pieces", RowNo).Value & ""))
                                        ValueCol(1) = "[SR] " & Trim(.Item("ItemName", RowNo).Value & "")

                                        ' For returns, a stored HSNCode is used when present. Only
                                        ' a blank one falls back according to the metal.
                                        If Not Trim(.Item("HSNCode", RowNo).Value & "") = "" Then
                                            ValueCol(2) = Trim(.Item("HSNCode", RowNo).Value & "")

                                        Else
                                            If UCase(Trim(.Item("Metal", RowNo).Value & "")) = "S" Then
                                                ' For returns with a blank HSNCode, silver falls
                                                ' back to 7114 and every other metal to 7113.
                                                ValueCol(2) = RSet("7114", 4)
                                            Else
                                                ValueCol(2) = RSet("7113", 4)
                                            End If

                                        End If
                                    Else
                                        ValueCol(4) = Trim(.Item("Wastage", RowNo).Value & "")
                                        TLStr = Trim(.Item(0, StartLine).Value & "")
                                        ValueCol(0) = Val(Trim(.Item("Pieces", RowNo).Value & ""))

                                        ' Metals G and C both print as old gold with 7108, and S
                                        ' prints as old silver with 7106. Any other metal keeps
                                        ' its item name and also uses 7106.
                                        If UCase(Trim(.Item("Metal", RowNo).Value & "")) = "G" Then
                                            ValueCol(1) = "PURCHASE OLD ORNAMENT-GOLD"
                                            ValueCol(2) = "7108"
                                        ElseIf UCase(Trim(.Item("Metal", RowNo).Value & "")) = "C" Then
                                            ValueCol(1) = "PURCHASE OLD ORNAMENT-GOLD"
                                            ValueCol(2) = "7108"
                                        ElseIf UCase(Trim(.Item("Metal", RowNo).Value & "")) = "S" Then
                                            ValueCol(1) = "PURCHASE OLD ORNAMENT-SILVER"
                                            ValueCol(2) = "7106"
                                        Else
                                            ' For metals other than G, C and S, the description is
                                            ' the plain ItemName, with no purchase prefix.
                                            ValueCol(1) = Trim(.Item("ItemName", RowNo).Value & "")
                                            ValueCol(2) = "7106"
                                        End If

                                    End If
                                    ValueCol(6) = ""

                                    ' PRollNo numbers only main R rows and starts at 1, because it
                                    ' was zeroed just before the loop. Stone lines leave S.No
                                    ' blank.
                                    PRollNo = PRollNo + 1
                                    ' The serial number overwrites the pieces value set a few
                                    ' lines above, so the first column shows PRollNo and not the
                                    ' piece count.
                                    ValueCol(0) = PRollNo
                                    ValueCol(3) = Trim(.Item("Weight", RowNo).Value & "")

                                    ' NetWeight and Amount are drawn as stored text, like the
                                    ' sales rows, so their decimals follow the grid.
                                    ValueCol(5) = Trim(.Item("NetWeight", RowNo).Value & "")
                                    ValueCol(7) = Trim(.Item("Amount", RowNo).Value & "")
                                    LineNpR = LineNpR + 1
                                    TLStr = ValueCol(0)
                                    Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    If Printformats = 0 Then
                                        Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    End If

                                    TLStr = ValueCol(2)
                                    Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 75, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    If Printformats = 0 Then
                                        Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 75, 20)
                                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    End If

                                    TLStr = ValueCol(1)
                                    Rect = New RectangleF(LeftPos + 5 + 130, LineNpR * 15 + TopPos, 365, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    If Printformats = 0 Then
                                        Rect = New RectangleF(LeftPos + 5 + 130, (LineNpR + 37) * 15 + TopPos, 365, 20)
                                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    End If

                                    TLStr = ValueCol(5)
                                    Rect = New RectangleF(LeftPos + 5 + 495, LineNpR * 15 + TopPos, 125, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                    If Printformats = 0 Then
                                        Rect = New RectangleF(LeftPos + 5 + 495, (LineNpR + 37) * 15 + TopPos, 125, 20)
                                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                    End If

                                    TLStr = ValueCol(7)
                                    Rect = New RectangleF(LeftPos + 5 + 620, LineNpR * 15 + TopPos, 130, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                    If Printformats = 0 Then
                                        Rect = New RectangleF(LeftPos + 5 + 620, (LineNpR + 37) * 15 + TopPos, 130, 20)
                                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                    End If

                                    ' The purchase sums are never cleared in this handler, so they
                                    ' must be zero when the print job starts. They keep their
                                    ' values across pages, which lets a continuation page print
                                    ' the purchase totals for rows drawn earlier.
                                    PrnPAmount = Val(PrnPAmount) + Val(Trim(.Item("Amount", RowNo).Value & ""))
                                    PrnPTotal = Val(PrnPTotal) + Val(Trim(.Item("Total", RowNo).Value & ""))
                                    PrnPTax = Val(PrnPTax) + Val(Trim(.Item("Tax", RowNo).Value & ""))
                                    PrnPQty = PrnPQty + Val(Trim(.Item("Pieces", RowNo).Value & ""))
                                    PrnPGrsWt = PrnPGrsWt + Val(Trim(.Item("Weight", RowNo).Value & ""))
                                    ' Wastage is added to the less-weight total only for purchase
                                    ' rows, never for SR rows.
                                    If Not UCase(Trim(.Item("BillType", RowNo).Value & "")) = "SR" Then PrnPLessWt = PrnPLessWt + Val(Trim(.Item("Wastage", RowNo).Value & ""))
                                    PrnPNetWt = PrnPNetWt + Val(Trim(.Item("NetWeight", RowNo).Value & ""))
                                ElseIf UCase(Trim(.Item("DiaStone", RowNo).Value & "")) = "D" Then
                                    ' A purchase stone line takes one row with no serial number
                                    ' and adds nothing to any purchase sum.
                                    LineNpR = LineNpR + 1
                                    ValueCol(0) = ""
                                    ValueCol(1) = Trim(.Item("ItemName", RowNo).Value & "")
                                    ValueCol(2) = IIf(Val(Trim(.Item("Pieces", RowNo).Value & "")) = 0, "", Val(Trim(.Item("Pieces", RowNo).Value & "")) & " Pcs")
                                    ' The carat weight wins over the stone weight here as well.
                                    ' For example, DiaWtCt 0 with StnWt 0.5 gives "0.500Gm".
                                    ValueCol(6) = IIf(Val(Trim(.Item("DiaWtCt", RowNo).Value & "")) = 0, IIf(Val(Trim(.Item("StnWt", RowNo).Value & "")) = 0, "", Format(Val(Trim(.Item("StnWt", RowNo).Value & "")), "0.000") & "Gm"), Format(Val(Trim(.Item("DiaWtCt", RowNo).Value & "")), "0.000") & "Ct")

                                    ValueCol(4) = ""
                                    ValueCol(5) = ""
                                    ValueCol(4) = ""
                                    ValueCol(3) = Trim(.Item("Amount", RowNo).Value & "")
                                    ValueCol(7) = ""
                                    TLStr = ValueCol(0)
                                    Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    If Printformats = 0 Then

                                        Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    End If

                                    ' Purchase stone lines show only the item name, with no metal
                                    ' prefix and no HSN suffix, unlike sales stone lines.
                                    TLStr = ValueCol(1) & "(" & ValueCol(2) & " - " & ValueCol(6) & " - " & ValueCol(3) & _
                                        ")"
                                    ' The stone text box spans x 90 to 530, over the HSN and
                                    ' Description columns, so it is not limited to the description
                                    ' width.
                                    Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 440, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    If Printformats = 0 Then
                                        Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 440, 20)
                                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                                    End If

                                    TLStr = ValueCol(4)
                                    Rect = New RectangleF(LeftPos + 5 + 495, LineNpR * 15 + TopPos, 125, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                    If Printformats = 0 Then
                                        Rect = New RectangleF(LeftPos + 5 + 495, (LineNpR + 37) * 15 + TopPos, 125, 20)
                                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                    End If

                                    ' Slot 7 is empty, so the purchase amount column stays blank
                                    ' on stone lines and the stone amount appears only inside the
                                    ' brackets.
                                    TLStr = ValueCol(7)
                                    Rect = New RectangleF(LeftPos + 5 + 620, LineNpR * 15 + TopPos, 130, 20)
                                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                    If Printformats = 0 Then
                                        Rect = New RectangleF(LeftPos + 5 + 620, (LineNpR + 37) * 15 + TopPos, 130, 20)
                                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                                    End If

                                End If
                            End If
                            ' StartLine ends one past the last row scanned. The check at the top
                            ' of this section depends on that to skip the list on later pages.
                            StartLine = StartLine + 1
                        Next
                    End With
                End If

                ' After the list, Printformats 1 allows 52 rows and other formats allow 27.
                ' Breaking here sends the purchase totals, tax and payment lines to the next page.
                If Printformats = 1 Then
                    If LineNpR > 52 Then
                        e.HasMorePages = True
                        Return

                    End If
                Else
                    ' This limit is 27, two rows more than the 25 used by the sales checks and the
                    ' payment check on the same formats.
                    If LineNpR > 27 Then
                        e.HasMorePages = True
                        Return
                    End If
                End If
                LineNpR = LineNpR + 1
                ' The rule above the purchase TOTAL row sits 10 units below the row top, like the
                ' rules around the sales totals.
                e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, LineNpR * 15 + (TopPos + 10), 790, LineNpR * 15 + TopPos + 10)
                If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, (LineNpR + 37) * 15 + (TopPos + 10), 790, (LineNpR + 37) * 15 + TopPos + 10)
                ValueCol(4) = Format(Val(PrnPLessWt), "0.000")
                '' ### Last Total Printing
                TLStr = ""

                ValueCol(0) = CStr(Val(PrnPQty))
                ValueCol(1) = "TOTAL"
                ValueCol(2) = ""
                ValueCol(6) = ""
                ValueCol(3) = Format(Val(PrnPGrsWt), "0.000")
                ValueCol(5) = Format(Val(PrnPNetWt), "0.000")
                ' The purchase amount total is always formatted, so an empty list prints 0.00,
                ' whereas the sales TOTAL row leaves a zero amount blank.
                ValueCol(7) = Format(Val(PrnPAmount), "0.00")
                LineNpR = LineNpR + 1
                ' Only the last assignment in each group reaches DrawString. The row shows the
                ' TOTAL label, the net weight and the amount. Pieces, HSN, gross and less weight
                ' are not drawn.
                TLStr = ValueCol(0)
                TLStr = ValueCol(2)
                TLStr = ValueCol(1)
                ' TOTAL is drawn in the purchase description column, starting at x 165.
                Rect = New RectangleF(LeftPos + 5 + 130, LineNpR * 15 + TopPos, 365, 20)
                e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 130, (LineNpR + 37) * 15 + TopPos, 365, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                End If

                TLStr = ValueCol(3)
                TLStr = ValueCol(4)
                TLStr = ValueCol(5)
                ' The net weight total goes in the purchase Weight box, x 530 to 655, with three
                ' decimals. For example, 8.2 and 3.15 give 11.350.
                Rect = New RectangleF(LeftPos + 5 + 495, LineNpR * 15 + TopPos, 125, 20)
                e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 495, (LineNpR + 37) * 15 + TopPos, 125, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                End If

                TLStr = ValueCol(7)
                Rect = New RectangleF(LeftPos + 5 + 620, LineNpR * 15 + TopPos, 130, 20)
                e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                If Printformats = 0 Then
                    Rect = New RectangleF(LeftPos + 5 + 620, (LineNpR + 37) * 15 + TopPos, 130, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                End If

                LineNpR = LineNpR + 1
                e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, LineNpR * 15 + (TopPos + 10), 790, LineNpR * 15 + TopPos + 10)
                If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, (LineNpR + 37) * 15 + (TopPos + 10), 790, (LineNpR + 37) * 15 + TopPos + 10)

                ' This prints a remark that the sales section held back while PURCHASE was set.
                ' BillRem is cleared afterwards so the remark appears only once.
                If Trim(BillRem) <> "" Then
                    ' The remark is drawn under the purchase TOTAL rule, in the same x 90 to 635
                    ' box as the sales remark.
                    LineNpR = LineNpR + 1

                    TLStr = "Rem: " & Trim(BillRem)
                    Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 545, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 545, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    BillRem = ""

                End If

                If Printformats = 1 Then
                    ' This second check covers the rule and remark just drawn. If it fails, the
                    ' next page skips the list, draws the purchase TOTAL row again from the kept
                    ' sums and continues with the tax lines. The remark does not return, because
                    ' BillRem was cleared.
                    If LineNpR > 52 Then
                        e.HasMorePages = True
                        Return

                    End If
                Else
                    If LineNpR > 27 Then
                        e.HasMorePages = True
                        Return
                    End If
                End If
                ValueCol(0) = ""
                ValueCol(1) = ""
                ValueCol(2) = ""
                ValueCol(3) = ""
                ValueCol(4) = ""
                ValueCol(5) = ""
                ValueCol(6) = ""
                ' The purchase tax lines and their TOTAL appear only when PrnPTax is non-zero.
                ' Discount, round off and BILL AMOUNT below do not depend on it.
                If Not Val(PrnPTax) = 0 Then
                    ' The choice between IGST and CGST/SGST matches the sales summary, but it uses
                    ' PrnPTax, the tax summed from the purchase rows.
                    If IGST = True Then
                        ValueCol(0) = ""
                        ValueCol(1) = ""
                        ValueCol(3) = ""
                        ValueCol(4) = ""
                        ValueCol(5) = ""
                        ValueCol(6) = "IGST 3 % "
                        ValueCol(7) = IIf(Val(PrnPTax) = 0, "", Format(Val(PrnPTax), "0.00"))

                        LineNpR = LineNpR + 1
                        TLStr = ValueCol(0)
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(1)
                        Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(2)
                        Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(6)
                        Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        TLStr = ValueCol(7)
                        ' Purchase summary amounts end at x 725. That is 60 units left of the
                        ' purchase row amounts, which end at x 785.
                        Rect = New RectangleF(LeftPos + 5 + 585, LineNpR * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 585, (LineNpR + 37) * 15 + TopPos, 105, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                    Else
                        ValueCol(0) = ""
                        ValueCol(1) = ""
                        ValueCol(3) = ""
                        ValueCol(4) = ""
                        ValueCol(5) = ""
                        ' PTaxPer 12 gives the 6 % labels, and any other value gives 1.5 %. Each
                        ' line carries half of PrnPTax.
                        If PTaxPer = 12 Then
                            ValueCol(6) = "CGST 6 % "
                        Else
                            ValueCol(6) = "CGST 1.5 % "
                        End If
                        ' For example, PrnPTax 90 prints 45.00 on the CGST line and again on the
                        ' SGST line.
                        ValueCol(7) = IIf(Val(PrnPTax) = 0, "", Format(Val(PrnPTax) / 2, "0.00"))
                        LineNpR = LineNpR + 1
                        TLStr = ValueCol(0)
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(1)
                        Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(2)
                        Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(6)
                        Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        TLStr = ValueCol(7)
                        Rect = New RectangleF(LeftPos + 5 + 585, LineNpR * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 585, (LineNpR + 37) * 15 + TopPos, 105, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        ValueCol(0) = ""
                        ValueCol(1) = ""
                        ValueCol(3) = ""
                        ValueCol(4) = ""
                        ValueCol(5) = ""
                        If PTaxPer = 12 Then
                            ValueCol(6) = "SGST 6 % "
                        Else
                            ValueCol(6) = "SGST 1.5 % "
                        End If
                        ValueCol(7) = IIf(Val(PrnPTax) = 0, "", Format(Val(PrnPTax) / 2, "0.00"))
                        LineNpR = LineNpR + 1
                        TLStr = ValueCol(0)
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(1)
                        Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(2)
                        Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(6)
                        Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        TLStr = ValueCol(7)
                        Rect = New RectangleF(LeftPos + 5 + 585, LineNpR * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 585, (LineNpR + 37) * 15 + TopPos, 105, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                    End If

                    ''TOTAL

                    ValueCol(0) = ""
                    ValueCol(1) = ""
                    ValueCol(2) = ""
                    ValueCol(3) = ""
                    ValueCol(4) = ""
                    ValueCol(5) = ""
                    ValueCol(6) = "TOTAL"
                    ' PrnPTotal is the summed Total column of the purchase rows on all pages. A
                    ' zero total prints as blank.
                    ValueCol(7) = IIf(Val(PrnPTotal) = 0, "", Format(Val(PrnPTotal), "0.00"))

                    ' The purchase TOTAL row is the last line of the tax block. When PrnPTax is
                    ' zero, the summary goes straight to any discount below.
                    LineNpR = LineNpR + 1
                    TLStr = ValueCol(0)
                    Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(1)
                    Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(2)
                    Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(6)
                    Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    End If

                    ' The TOTAL amount uses the same x 620 to 725 box as the tax lines above it.
                    TLStr = ValueCol(7)
                    Rect = New RectangleF(LeftPos + 5 + 585, LineNpR * 15 + TopPos, 105, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 585, (LineNpR + 37) * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    End If

                End If
                ' When SALES is True, PrnDiscount and PrnRndOff were already zeroed above. This
                ' line and the round off line then appear only when they were not printed under
                ' sales.
                If Not Val(PrnDiscount) = 0 Then
                    ValueCol(0) = ""
                    ValueCol(1) = ""
                    ValueCol(2) = ""
                    ValueCol(3) = ""
                    ValueCol(4) = ""
                    ValueCol(5) = ""
                    ' Purchase discount, round off and bill amount all use the amount box from x
                    ' 620 to 725, like the purchase tax lines.
                    ValueCol(6) = "DISCOUNT"
                    ValueCol(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                    TLStr = ValueCol(0) & " " & ValueCol(1) & " " & ValueCol(2) & " " & ValueCol(3) & " " & ValueCol(4) & " " & ValueCol(6) & " " & ValueCol(7)
                    LineNpR = LineNpR + 1
                    TLStr = ValueCol(0)
                    Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(1)
                    Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(2)
                    Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(6)
                    Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    End If

                    TLStr = ValueCol(7)
                    Rect = New RectangleF(LeftPos + 5 + 585, LineNpR * 15 + TopPos, 105, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 585, (LineNpR + 37) * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    End If

                End If
                ' The round off line comes after the discount and before BILL AMOUNT.
                If Not Val(PrnRndOff) = 0 Then
                    ValueCol(0) = ""
                    ValueCol(1) = ""
                    ValueCol(2) = ""
                    ValueCol(3) = ""
                    ValueCol(4) = ""
                    ValueCol(5) = ""
                    ValueCol(6) = "ROUND OFF"
                    ' Purchase round off is printed with its sign flipped, while the sales side
                    ' prints it as stored. For example, PrnRndOff 0.30 prints as ROUND OFF -0.30
                    ' here.
                    ValueCol(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00"))
                    LineNpR = LineNpR + 1
                    TLStr = ValueCol(0)
                    Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(1)
                    Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(2)
                    Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(6)
                    Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    End If

                    TLStr = ValueCol(7)
                    Rect = New RectangleF(LeftPos + 5 + 585, LineNpR * 15 + TopPos, 105, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 585, (LineNpR + 37) * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    End If

                End If

                If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                    ValueCol(0) = ""
                    ValueCol(1) = ""
                    ValueCol(2) = ""
                    ValueCol(3) = ""
                    ValueCol(4) = ""
                    ValueCol(5) = ""
                    ValueCol(6) = "BILL AMOUNT"
                    ' The purchase bill amount subtracts round off, which matches the flipped sign
                    ' shown above. For example, PrnPTotal 50000.30, PrnRndOff 0.30 and no discount
                    ' give BILL AMOUNT 50000.00. An amount that comes out at exactly zero prints
                    ' as blank.
                    ValueCol(7) = IIf((Val(PrnPTotal) - Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format(Val(PrnPTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00"))
                    LineNpR = LineNpR + 1
                    TLStr = ValueCol(0)
                    Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(1)
                    Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(2)
                    Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                    End If

                    TLStr = ValueCol(6)
                    Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    End If

                    TLStr = ValueCol(7)
                    Rect = New RectangleF(LeftPos + 5 + 585, LineNpR * 15 + TopPos, 105, 20)
                    e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    If Printformats = 0 Then
                        Rect = New RectangleF(LeftPos + 5 + 585, (LineNpR + 37) * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                    End If

                    ' The rule under BILL AMOUNT is drawn only in this branch, as in the sales
                    ' summary.
                    LineNpR = LineNpR + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, LineNpR * 15 + TopPos + 10, 790, LineNpR * 15 + TopPos + 10)
                    If Printformats = 0 Then e.Graphics.DrawLine(Pens.Gray, LeftPos + 0, (LineNpR + 37) * 15 + TopPos + 10, 790, (LineNpR + 37) * 15 + TopPos + 10)
                    ' On a bill with a purchase section, TotPurchaseAmount is always set here or
                    ' in the Else below, which replaces any value the sales summary stored.
                    TotPurchaseAmount = Format(Val(PrnPTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                    ValueCol(0) = ""
                    ValueCol(1) = ""
                    ValueCol(2) = ""
                    ValueCol(3) = ""
                    ValueCol(4) = ""
                    ValueCol(5) = ""
                Else
                    ' TotPurchaseAmount is set on every purchase pass, using the same formula as
                    ' BILL AMOUNT, even when that line is not drawn.
                    TotPurchaseAmount = Format(Val(PrnPTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                End If

                ' Keeps the payment lines on the same page as the totals where possible. It adds
                ' DataColl.Rows.Count - 2 rows to the current row before comparing with the page
                ' limit.
                If Printformats = 1 Then
                    ' For example, at LineNpR 20 with a payment grid of 5 rows, 20 + 5 - 2 = 23
                    ' stays within 25, so on a format 0 page the lines print here. At LineNpR 23
                    ' the sum is 26, which moves them to the next page.
                    If LineNpR + DataColl.Rows.Count - 2 > 52 Then
                        e.HasMorePages = True
                        Return
                    End If
                Else
                    If LineNpR + DataColl.Rows.Count - 2 > 25 Then
                        e.HasMorePages = True
                        Return
                    End If
                End If
                With DataColl
                    ' One line per payment row. The grid's last row is never read.
                    For Cnt = 0 To .RowCount - 2
                        ValueCol(0) = ""
                        ValueCol(1) = ""
                        ValueCol(2) = ""
                        ValueCol(3) = ""
                        ValueCol(4) = ""
                        ValueCol(5) = ""
                        TLStr = Trim(.Item(0, 0).Value & "")
                        ' Details supplies the payment label as stored. Only a CASH label is
                        ' renamed, according to the row's direction.
                        ValueCol(6) = Trim(.Item("Details", Cnt).Value & "")
                        ' Rows marked R print with their amount negated, and a CASH row is
                        ' relabelled "TO PAY". For example, Amounts 1500 prints as "TO PAY
                        ' -1500.00". Other rows print Amounts exactly as stored, without
                        ' formatting, and CASH becomes "CASH RECEIVED".
                        If UCase(Trim(.Item("RecIss", Cnt).Value & "")) = "R" Then
                            If UCase(Trim(ValueCol(6))) = "CASH" Then
                                ValueCol(6) = "TO PAY"
                                ' Both R branches negate the amount and format it with two
                                ' decimals. The CASH test only changes the label.
                                ValueCol(7) = Format(Val(Trim(.Item("Amounts", Cnt).Value & "")) * -1, "0.00")
                            Else
                                ValueCol(7) = Format(Val(Trim(.Item("Amounts", Cnt).Value & "")) * -1, "0.00")
                            End If

                        Else
                            If UCase(Trim(ValueCol(6))) = "CASH" Then
                                ValueCol(6) = "CASH RECEIVED"
                            End If

                            ' Amounts on rows not marked R are raw cell text, so their decimals
                            ' follow the grid, unlike the R amounts formatted above.
                            ValueCol(7) = Trim(.Item("Amounts", Cnt).Value & "")
                        End If

                        ' Each payment line takes one row, and the loop has no page check inside
                        ' it. The test before the loop is the only check on how many fit.
                        LineNpR = LineNpR + 1
                        TLStr = ValueCol(0)
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(1)
                        Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(2)
                        Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(6)
                        ' Payment labels use the summary label band. Their amounts use the
                        ' purchase summary box ending at x 725, so they line up under the purchase
                        ' BILL AMOUNT.
                        Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        TLStr = ValueCol(7)
                        Rect = New RectangleF(LeftPos + 5 + 585, LineNpR * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 585, (LineNpR + 37) * 15 + TopPos, 105, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                    Next
                End With
                ' Clearing PURCHASE lets a later sales remark print in the sales section again.
                PURCHASE = False
            Else
                ' When there is no purchase section, payment lines go straight after the sales
                ' summary with no page check. Their amounts use the sales amount column, which
                ' ends at x 785.
                With DataColl
                    For Cnt = 0 To .RowCount - 2
                        ValueCol(0) = ""
                        ValueCol(1) = ""
                        ValueCol(2) = ""
                        ValueCol(3) = ""
                        ValueCol(4) = ""
                        ValueCol(5) = ""
                        TLStr = Trim(.Item(0, 0).Value & "")
                        ValueCol(6) = Trim(.Item("Details", Cnt).Value & "")
                        If UCase(Trim(.Item("RecIss", Cnt).Value & "")) = "R" Then
                            If UCase(Trim(ValueCol(6))) = "CASH" Then
                                ValueCol(6) = "TO PAY"
                                ValueCol(7) = Format(Val(Trim(.Item("Amounts", Cnt).Value & "")) * -1, "0.00")
                            Else
                                ValueCol(7) = Format(Val(Trim(.Item("Amounts", Cnt).Value & "")) * -1, "0.00")
                            End If

                        Else
                            If UCase(Trim(ValueCol(6))) = "CASH" Then
                                ValueCol(6) = "CASH RECEIVED"
                            End If

                            ValueCol(7) = Trim(.Item("Amounts", Cnt).Value & "")
                        End If

                        LineNpR = LineNpR + 1
                        TLStr = ValueCol(0)
                        Rect = New RectangleF(LeftPos + 5, LineNpR * 15 + TopPos, 50, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5, (LineNpR + 37) * 15 + TopPos, 50, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(1)
                        Rect = New RectangleF(LeftPos + 5 + 55, LineNpR * 15 + TopPos, 195, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 55, (LineNpR + 37) * 15 + TopPos, 195, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(2)
                        Rect = New RectangleF(LeftPos + 5 + 250, LineNpR * 15 + TopPos, 75, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 250, (LineNpR + 37) * 15 + TopPos, 75, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SLEFT)
                        End If

                        TLStr = ValueCol(6)
                        Rect = New RectangleF(LeftPos + 5 + 325, LineNpR * 15 + TopPos, 260, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 325, (LineNpR + 37) * 15 + TopPos, 260, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                        TLStr = ValueCol(7)
                        ' Here the amounts use the box from x 680 to 785, the same as the sales
                        ' summary, so payments line up under the sales total.
                        Rect = New RectangleF(LeftPos + 5 + 645, LineNpR * 15 + TopPos, 105, 20)
                        e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        If Printformats = 0 Then
                            Rect = New RectangleF(LeftPos + 5 + 645, (LineNpR + 37) * 15 + TopPos, 105, 20)
                            e.Graphics.DrawString(TLStr, SKFONT10R, Brushes.Black, Rect, SREC)
                        End If

                    Next
                End With
            End If
            ' After the bill, the denomination box is added only when Printformats is not 0,
            ' compcode is one of these three codes, and PrnCashDenomination is set.
            If Not Printformats = 0 Then
                ' compcode is trimmed and upper-cased before comparing, so case and surrounding
                ' spaces make no difference.
                If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Then
                    If PrnCashDenomination Then
                        PrintDenomination = True
                    End If
                End If
            End If
        End If

        ' From here on, the drawing uses the box's own origin and row numbers, not the bill
        ' layout.
        If PrintDenomination Then
            ' The four Box values are page coordinates of the frame. DenomCount is the number of
            ' rows the box needs, including the Total row.
            Dim DenomCount, BoxLeft, BoxTop, BoxRight, BoxBottom As Integer
            Dim DataDenom As SqlDataReader
            ' This is set before the space check below on purpose. If the box does not fit and the
            ' handler returns, the next page sees PrintCashDenomination = 1 at the top. It then
            ' skips the whole bill body and draws only the customer block and this box.
            PrintCashDenomination = 1
            DenomCount = 10
            DataDenom = Nothing
            DenomCount = 0
            ' Counts how many denomination groups exist: each of 2000, 1000, 500, 200, 100, 50, 20
            ' and 10 that appears, plus one 'Others' group for any other CardAmount. Rows with de
            ' = 'Y' are left out. CashDenominationStr is pasted between the WHERE condition and
            ' GROUP BY. It must therefore be empty or a complete condition that begins with its
            ' own AND.
            DataDenom = SKDATA("Select (case when isnull(CardAmount,0) not in(2000,1000,500,200,100,50,20,10) then 'Others' else cast(CardAmount as varchar(50)) end) Details from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " group by (case when isnull(CardAmount,0) not in(2000,1000,500,200,100,50,20,10) then 'Others' else cast(CardAmount as varchar(50)) end)  ", TranCon)
            ' Each row of the grouped result is one group, so counting rows counts groups. At most
            ' nine can appear: the eight listed values plus Others.
            Do While DataDenom.Read
                DenomCount = DenomCount + 1
            Loop
            ' The extra row is for the Total line at the bottom of the box.
            DenomCount = DenomCount + 1
            ' Each reader in this box is closed before the next SKDATA call on TranCon, so at most
            ' one of them is open at a time.
            If Not DataDenom.IsClosed Then DataDenom.Close()
            ' The box takes the rows from 64 - DenomCount down to row 64. If the bill has already
            ' reached the box's first row, the whole box moves to the next page instead of
            ' overlapping the bill.
            If LineNpR >= 64 - DenomCount Then
                ' The retry page draws only the customer block, which leaves LineNpR at 5 when
                ' this test runs. DenomCount is at most 10, so the box starts no higher than row
                ' 54, and the retry always fits.
                e.HasMorePages = True
                Return
            End If
            ' The box uses its own origin and does not depend on Printformats. For example, with 3
            ' groups, DenomCount is 4, so LineNpR is 60 and BoxTop is 900. The box spans x 140 to
            ' 340 and y 900 to 985.
            LeftPos = -50
            TopPos = 0
            LineNpR = 64 - DenomCount
            BoxLeft = LeftPos + 190
            BoxTop = LineNpR * 15 + TopPos
            ' The bottom edge is fixed at 985, so the box grows upward as more denominations
            ' appear.
            BoxBottom = 985 + TopPos
            BoxRight = LeftPos + 390
            ' The four frame lines are the left edge at x 140, the right edge at x 340, the top at
            ' BoxTop and the bottom at y 985.
            e.Graphics.DrawLine(Pens.Gray, BoxLeft, BoxTop, BoxLeft, BoxBottom)
            e.Graphics.DrawLine(Pens.Gray, BoxRight, BoxTop, BoxRight, BoxBottom)
            e.Graphics.DrawLine(Pens.Gray, BoxLeft, BoxTop, BoxRight, BoxTop)
            e.Graphics.DrawLine(Pens.Gray, BoxLeft, BoxBottom, BoxRight, BoxBottom)
            ' This rule sits under the "Cash Denomination" heading row.
            e.Graphics.DrawLine(Pens.Gray, BoxLeft, BoxTop + 16, BoxRight, BoxTop + 16)
            ' These two dividers, at x 185 and x 240, separate the denomination label, the piece
            ' count and the amount.
            e.Graphics.DrawLine(Pens.Gray, LeftPos + 5 + 190 + 40, BoxTop + 15, LeftPos + 5 + 190 + 40, BoxBottom)
            e.Graphics.DrawLine(Pens.Gray, LeftPos + 5 + 190 + 40 + 50 + 5, BoxTop + 15, LeftPos + 5 + 190 + 40 + 50 + 5, BoxBottom)
            ' This rule, 20 units above the bottom, sets off the Total row.
            e.Graphics.DrawLine(Pens.Gray, BoxLeft, BoxBottom - 20, BoxRight, BoxBottom - 20)
            TLStr = "Cash Denomination"
            ' The heading takes the box's first row, one unit below the top edge, centred across x
            ' 145 to 345.
            Rect = New RectangleF(LeftPos + 5 + 190, LineNpR * 15 + TopPos + 1, 200, 20)
            e.Graphics.DrawString(TLStr, SKFONT9BO, Brushes.Black, Rect, SCENTER)

            ' Each fixed query uses the counting query's de filter and CashDenominationStr,
            ' narrowed to one CardAmount. Rows go down the box in query order: 2000 first, then
            ' 1000 down to 10, then Others.
            DataDenom = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=2000 ", TranCon)
            If DataDenom.Read Then
                ' A denomination row is drawn only when its pieces are non-zero or its amount
                ' rounds to something other than 0.00. An amount of 0.004 counts as zero. A
                ' counted group can therefore leave an unused row in the box.
                If Not Val(DataDenom("pieces") & "") = 0 Or Not Val(Format(Val(DataDenom("Amount") & ""), "0.00")) = 0 Then
                    LineNpR = LineNpR + 1
                    TLStr = "2000 X"
                    ' Each group row has three right-aligned cells, 5 units below the row top: the
                    ' label at x 145 to 180, the piece count at x 180 to 230, and the amount at x
                    ' 230 to 330.
                    Rect = New RectangleF(LeftPos + 5 + 190, LineNpR * 15 + TopPos + 5, 35, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    ' The piece sum goes through Val, so a NULL sum prints as 0.
                    TLStr = Val(DataDenom("pieces") & "")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35, LineNpR * 15 + TopPos + 5, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    ' The amount prints with two decimals. For example, a sum of 6000 prints as
                    ' 6000.00.
                    TLStr = Format(Val(DataDenom("Amount") & ""), "0.00")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35 + 50, LineNpR * 15 + TopPos + 5, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                End If
            End If
            If Not DataDenom.IsClosed Then DataDenom.Close()

            ' LineNpR advances only when a row is drawn, so absent denominations leave no gaps
            ' between the ones that are present.
            DataDenom = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=1000 ", TranCon)
            If DataDenom.Read Then
                If Not Val(DataDenom("pieces") & "") = 0 Or Not Val(Format(Val(DataDenom("Amount") & ""), "0.00")) = 0 Then
                    LineNpR = LineNpR + 1
                    TLStr = "1000 X"
                    Rect = New RectangleF(LeftPos + 5 + 190, LineNpR * 15 + TopPos + 5, 35, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Val(DataDenom("pieces") & "")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35, LineNpR * 15 + TopPos + 5, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Format(Val(DataDenom("Amount") & ""), "0.00")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35 + 50, LineNpR * 15 + TopPos + 5, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                End If
            End If
            If Not DataDenom.IsClosed Then DataDenom.Close()

            ' For example, with only 500 and 100 present, DenomCount is 3. The heading is on row
            ' 61, 500 on row 62, 100 on row 63 and Total on row 64.
            DataDenom = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=500 ", TranCon)
            If DataDenom.Read Then
                If Not Val(DataDenom("pieces") & "") = 0 Or Not Val(Format(Val(DataDenom("Amount") & ""), "0.00")) = 0 Then
                    LineNpR = LineNpR + 1
                    TLStr = "500 X"
                    Rect = New RectangleF(LeftPos + 5 + 190, LineNpR * 15 + TopPos + 5, 35, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Val(DataDenom("pieces") & "")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35, LineNpR * 15 + TopPos + 5, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Format(Val(DataDenom("Amount") & ""), "0.00")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35 + 50, LineNpR * 15 + TopPos + 5, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                End If
            End If
            If Not DataDenom.IsClosed Then DataDenom.Close()

            ' The 200 row uses the same three cells and the same zero test as the rows above.
            DataDenom = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=200 ", TranCon)
            If DataDenom.Read Then
                If Not Val(DataDenom("pieces") & "") = 0 Or Not Val(Format(Val(DataDenom("Amount") & ""), "0.00")) = 0 Then
                    LineNpR = LineNpR + 1
                    TLStr = "200 X"
                    Rect = New RectangleF(LeftPos + 5 + 190, LineNpR * 15 + TopPos + 5, 35, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Val(DataDenom("pieces") & "")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35, LineNpR * 15 + TopPos + 5, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Format(Val(DataDenom("Amount") & ""), "0.00")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35 + 50, LineNpR * 15 + TopPos + 5, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                End If
            End If
            If Not DataDenom.IsClosed Then DataDenom.Close()

            ' The 100 row follows the same pattern. Like every group row, it is drawn in SKFONT7R,
            ' the 7-point regular face.
            DataDenom = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=100 ", TranCon)
            If DataDenom.Read Then
                If Not Val(DataDenom("pieces") & "") = 0 Or Not Val(Format(Val(DataDenom("Amount") & ""), "0.00")) = 0 Then
                    LineNpR = LineNpR + 1
                    TLStr = "100 X"
                    Rect = New RectangleF(LeftPos + 5 + 190, LineNpR * 15 + TopPos + 5, 35, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Val(DataDenom("pieces") & "")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35, LineNpR * 15 + TopPos + 5, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Format(Val(DataDenom("Amount") & ""), "0.00")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35 + 50, LineNpR * 15 + TopPos + 5, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                End If
            End If
            If Not DataDenom.IsClosed Then DataDenom.Close()

            ' The 50 row follows the same pattern, one row below the last group drawn.
            DataDenom = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=50 ", TranCon)
            If DataDenom.Read Then
                If Not Val(DataDenom("pieces") & "") = 0 Or Not Val(Format(Val(DataDenom("Amount") & ""), "0.00")) = 0 Then
                    LineNpR = LineNpR + 1
                    TLStr = "50 X"
                    Rect = New RectangleF(LeftPos + 5 + 190, LineNpR * 15 + TopPos + 5, 35, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Val(DataDenom("pieces") & "")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35, LineNpR * 15 + TopPos + 5, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Format(Val(DataDenom("Amount") & ""), "0.00")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35 + 50, LineNpR * 15 + TopPos + 5, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                End If
            End If
            If Not DataDenom.IsClosed Then DataDenom.Close()

            ' The 20 row follows the same pattern and the same zero test.
            DataDenom = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=20 ", TranCon)
            If DataDenom.Read Then
                If Not Val(DataDenom("pieces") & "") = 0 Or Not Val(Format(Val(DataDenom("Amount") & ""), "0.00")) = 0 Then
                    LineNpR = LineNpR + 1
                    TLStr = "20 X"
                    Rect = New RectangleF(LeftPos + 5 + 190, LineNpR * 15 + TopPos + 5, 35, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Val(DataDenom("pieces") & "")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35, LineNpR * 15 + TopPos + 5, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Format(Val(DataDenom("Amount") & ""), "0.00")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35 + 50, LineNpR * 15 + TopPos + 5, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                End If
            End If
            If Not DataDenom.IsClosed Then DataDenom.Close()

            ' The 10 row is the last fixed value. Any CardAmount outside the eight listed values
            ' is summed in the Others row next.
            DataDenom = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0)=10 ", TranCon)
            If DataDenom.Read Then
                If Not Val(DataDenom("pieces") & "") = 0 Or Not Val(Format(Val(DataDenom("Amount") & ""), "0.00")) = 0 Then
                    LineNpR = LineNpR + 1
                    TLStr = "10 X"
                    Rect = New RectangleF(LeftPos + 5 + 190, LineNpR * 15 + TopPos + 5, 35, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Val(DataDenom("pieces") & "")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35, LineNpR * 15 + TopPos + 5, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Format(Val(DataDenom("Amount") & ""), "0.00")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35 + 50, LineNpR * 15 + TopPos + 5, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                End If
            End If
            If Not DataDenom.IsClosed Then DataDenom.Close()

            ' This uses the same NOT IN list as the counting query, so the 'Others' row and the
            ' counted 'Others' group cover the same CardAmount values.
            DataDenom = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " and isnull(CardAmount,0) not in(2000,1000,500,200,100,50,20,10) ", TranCon)
            If DataDenom.Read Then
                If Not Val(DataDenom("pieces") & "") = 0 Or Not Val(Format(Val(DataDenom("Amount") & ""), "0.00")) = 0 Then
                    LineNpR = LineNpR + 1
                    TLStr = "Others"
                    Rect = New RectangleF(LeftPos + 5 + 190, LineNpR * 15 + TopPos + 5, 35, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Val(DataDenom("pieces") & "")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35, LineNpR * 15 + TopPos + 5, 50, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                    TLStr = Format(Val(DataDenom("Amount") & ""), "0.00")
                    Rect = New RectangleF(LeftPos + 5 + 190 + 35 + 50, LineNpR * 15 + TopPos + 5, 100, 20)
                    e.Graphics.DrawString(TLStr, SKFONT7R, Brushes.Black, Rect, SREC)
                End If
            End If
            If Not DataDenom.IsClosed Then DataDenom.Close()

            ' The Total row is one below the last drawn group. When every counted group is drawn
            ' it is row 64, at y 64 * 15 + 8 = 968, just under the rule at y 965.
            LineNpR = LineNpR + 1
            TLStr = "Total"
            ' The Total cells sit 3 units lower than the group rows and use SKFONT7BO, the 8-point
            ' bold face.
            Rect = New RectangleF(LeftPos + 5 + 190, LineNpR * 15 + TopPos + 8, 35, 20)
            e.Graphics.DrawString(TLStr, SKFONT7BO, Brushes.Black, Rect, SREC)
            ' The grand total covers every denomination including Others. An aggregate with no
            ' GROUP BY returns one row even when nothing matches, and its NULL sums print as 0
            ' through Val.
            DataDenom = SKDATA("Select Sum(isnull(Pieces,0)) Pieces,Sum(isnull(Amount,0)) Amount from cardtrans where isnull(de,'')<>'Y' " & CashDenominationStr & " ", TranCon)
            If DataDenom.Read Then
                TLStr = Val(DataDenom("pieces") & "")
                Rect = New RectangleF(LeftPos + 5 + 190 + 35, LineNpR * 15 + TopPos + 8, 50, 20)
                e.Graphics.DrawString(TLStr, SKFONT7BO, Brushes.Black, Rect, SREC)
                TLStr = Format(Val(DataDenom("Amount") & ""), "0.00")
                Rect = New RectangleF(LeftPos + 5 + 190 + 35 + 50, LineNpR * 15 + TopPos + 8, 100, 20)
                e.Graphics.DrawString(TLStr, SKFONT7BO, Brushes.Black, Rect, SREC)
            Else
                TLStr = 0
                Rect = New RectangleF(LeftPos + 5 + 190 + 35, LineNpR * 15 + TopPos + 8, 50, 20)
                e.Graphics.DrawString(TLStr, SKFONT7BO, Brushes.Black, Rect, SREC)
                TLStr = "0.00"
                Rect = New RectangleF(LeftPos + 5 + 190 + 35 + 50, LineNpR * 15 + TopPos + 8, 100, 20)
                e.Graphics.DrawString(TLStr, SKFONT7BO, Brushes.Black, Rect, SREC)
            End If
            If Not DataDenom.IsClosed Then DataDenom.Close()
        End If
        ' Reaching this point means nothing is left to print, so this is the last page of the job.
        LineNpR = 27
        e.HasMorePages = False

    End Sub


End Class
