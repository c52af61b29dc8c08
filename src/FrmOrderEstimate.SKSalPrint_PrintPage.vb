' Prints the estimate for the bill on this form, with three sections after the customer block: a
' sales table from the MsfS grid with its tax summary, a purchase, exchange or sales-return table
' built from the received rows of DataSalView with a summary of its own, and the payment lines
' from DataColl. The customer block comes from one Customer row fetched through SKDATA on MainCon,
' keyed by the first grid row's customer code. Item rows add to running sums in the Prn* and PrnP*
' fields, and the TOTAL and summary rows then read those sums back. The summaries also store
' TotSalesAmount and TotPurchaseAmount in form-level fields. Flags this handler only reads, such
' as PrintPurchase, SALES, IGST and PTaxPer, decide which sections and tax rows appear.
Imports System.Data.SqlClient

Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one page of the estimate. Every text and rule is drawn twice: once at y = LineGap * 15
    ''' + CurY and once 37 rows (555 units) lower, so both copies share one LineGap counter and must
    ''' stay in step. The routine runs again for each page. StartLine, RollNo, PRollNo, PrintSales,
    ''' PrintSalesAmount, PrintPurchase, BillRem and the Prn* totals are held outside it and carry
    ''' the row position and running sums from one page to the next. Each page starts with the
    ''' customer block, then the heading of whichever section is still open.
    ''' </summary>
    Private Sub SKSalPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKSalPrint.PrintPage

        ' CurY is the top margin added to every row position LineGap * 15. CurX starts at 60 but
        ' is set to 30 before anything is drawn, so 30 is the value every box and rule line is
        ' measured from.
        Dim CurX As Integer = 60
        Dim CurY As Integer = 30
        ' LineGap is the row counter, and each row is 15 units tall. It is a local, so every call,
        ' and therefore every page, starts counting again from the customer block rather than from
        ' where the previous page stopped.
        Dim LineGap As Integer = 0
        Dim pen1 As New Pen(Color.Black, 1)
        Dim prtFont As Font, prtFontB As Font, prtFont10 As Font, prtFont10B As Font, prtFont11 As Font, prtFont11B As Font
        Dim prtFont12 As Font, prtFont12B As Font, prtFont14 As Font, prtFont14B As Font, prtFont9 As Font, prtFont9B As Font, prtFont6 As Font, prtFont6B As Font
        Dim prtFont8 As Font, prtFont8B As Font, prtFontAL As Font, prtFontLC As Font
        ' Line1 holds the text for the next DrawString pair. It is reassigned before each pair, so
        ' both copies always print the same string.
        Dim Line1 As String = ""

        ' sf left-aligns text, sf1 right-aligns figures at the box's right edge, and sf2 centres
        ' titles. With LineLimit, a line that does not fit whole within the box height is not
        ' drawn.
        Dim sf As StringFormat, rtext As New System.Drawing.RectangleF(80, 0, 150, 15)
        sf = New StringFormat
        sf.Alignment = StringAlignment.Near
        sf.FormatFlags = StringFormatFlags.LineLimit
        Dim sf1 As StringFormat = New StringFormat()
        sf1.Alignment = StringAlignment.Far
        sf1.FormatFlags = StringFormatFlags.LineLimit

        Dim sf2 As StringFormat = New StringFormat()
        sf2.Alignment = StringAlignment.Center
        sf2.FormatFlags = StringFormatFlags.LineLimit

        Dim Lastpcs As Double
        Dim BillHead As Boolean
        Dim PurHead, SalHead As Boolean
        Dim PAGE, TOTPAGE As Integer
        Dim TPagecount As Double
        Dim BillRemLine As Integer
        Dim SRemark, SRessno As Integer

        BillHead = False

        ' Sizes are in points. prtFont9 is 11-point bold Times New Roman, whatever its name
        ' suggests, and is used for titles and the BILL NO and DATE fields.
        prtFont6 = New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        prtFont6B = New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        prtFont8 = New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        prtFont8B = New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        ' prtFontAL, 9-point regular, is the body face used for most data cells, summary rows,
        ' payment rows, the address lines, remarks and the reference line.
        prtFontAL = New Font("Times New Roman (Western)", 9, FontStyle.Regular)
        ' prtFont9B, the 9-point bold face, is used only for the column headings of the sales and
        ' purchase tables.
        prtFont9B = New Font("BebasNeue-Bold", 9, FontStyle.Bold)
        prtFont = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        ' prtFontB prints the customer name and the GSTIN/PAN line. The plain prtFont is used only
        ' for the Cell/Phone line.
        prtFontB = New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        prtFont11 = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        prtFont11B = New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        prtFont12 = New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        prtFont12B = New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        prtFont14 = New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        prtFont14B = New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        prtFont9 = New Font("Times New Roman (Western)", 11, FontStyle.Bold)
        prtFontLC = New Font("Lucida Console", 10, FontStyle.Bold)
        Dim Brush1 As New SolidBrush(Color.Black)

        ' Starting at -3 puts the customer name, after one increment, at LineGap -2. That is y =
        ' -2 * 15 + 30 = 0 in the upper copy and (-2 + 37) * 15 + 30 = 555 in the lower one.
        LineGap = -3
        ' From here on CurX is 30. Rule lines run from x = 30 to 790, and text boxes start at CurX
        ' + 5 plus a column offset, so column offsets below are measured from x = 35.
        CurX = 30
        Dim DetainsRs As SqlDataReader
        ' The customer comes from the first row's TCusCode. Val turns a blank or non-numeric code
        ' into 0.
        DetainsRs = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")) & "", MainCon)
        ' Only the first matching row is read. When Read returns False because no customer has
        ' that code, control goes to the Else branch and no address is printed.
        If DetainsRs.Read Then
            LineGap = LineGap + 1
            ' A blank salutation prints as Mr/Ms.
            Line1 = IIf(Trim(DetainsRs.Item("Salutation") & "") = "", "Mr/Ms", Trim(DetainsRs.Item("Salutation") & "")) & " : " & DetainsRs.Item("Cusname") & ""

            ' Customer lines start at x = 30 + 5 + 100 = 135 and are 475 wide, so the left 100
            ' units of the block stay empty. The name box is 25 high, against 20 for the lines
            ' below it.
            rtext = New RectangleF(CurX + 5 + 100, LineGap * 15 + CurY, 475, 25)
            e.Graphics.DrawString(Line1, prtFontB, Brushes.Black, rtext, sf)

            ' Second copy, 37 rows lower. Every DrawString and DrawLine in this routine comes as
            ' such a pair. Adding or moving an element in only one of them makes the two copies
            ' differ.
            rtext = New RectangleF(CurX + 5 + 100, (LineGap + 37) * 15 + CurY, 475, 25)
            e.Graphics.DrawString(Line1, prtFontB, Brushes.Black, rtext, sf)

            prtFontLC = New Font("Lucida Console", 9, FontStyle.Bold)

            ' The Cof field, when it has text, takes the row directly under the name. A blank
            ' value takes no row, so the address moves up.
            Line1 = Trim(DetainsRs.Item("Cof") & "")

            If Trim(Line1) <> "" Then
                LineGap = LineGap + 1
                rtext = New RectangleF(CurX + 5 + 100, LineGap * 15 + CurY, 475, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 100, (LineGap + 37) * 15 + CurY, 475, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
            End If
            Line1 = ""


            Line1 = Trim(DetainsRs.Item("DoorNo") & "")

            ' Parts are joined with ", " only when both sides have text. A line that ends up empty
            ' takes no row, so the block shrinks when fields are missing.
            If Trim(Line1) <> "" And Trim(DetainsRs.Item("Add1") & "") <> "" Then Line1 = Line1 + ", "
            ' Example: DoorNo "12" and Add1 "Main Road" give "12, Main Road". With DoorNo blank no
            ' separator is added, so the row is just the Add1 text.
            Line1 = Line1 + Trim(DetainsRs.Item("Add1") & "")
            If Trim(Line1) <> "" Then
                LineGap = LineGap + 1
                rtext = New RectangleF(CurX + 5 + 100, LineGap * 15 + CurY, 475, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 100, (LineGap + 37) * 15 + CurY, 475, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
            End If
            ' Add2 and add3 share the next row by the same rule. If only add3 has text the row
            ' holds add3 alone, and if both are blank the row is skipped.
            Line1 = Trim(DetainsRs.Item("Add2") & "")
            If Trim(Line1) <> "" And Trim(DetainsRs.Item("add3") & "") <> "" Then Line1 = Line1 + ", "
            Line1 = Trim(Line1) & Trim(DetainsRs.Item("add3") & "")
            If Trim(Line1) <> "" Then
                LineGap = LineGap + 1
                rtext = New RectangleF(CurX + 5 + 100, LineGap * 15 + CurY, 475, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 100, (LineGap + 37) * 15 + CurY, 475, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
            End If
            Line1 = ""

            ' Area, City and Pincode share one row. With all three blank the test below fails, no
            ' row is used, and the block is one row shorter.
            Line1 = Trim(DetainsRs.Item("Area") & "")
            If Trim(Line1) <> "" And Trim(DetainsRs.Item("City") & "") <> "" Then Line1 = Line1 + ", "
            Line1 = Trim(Line1) & Trim(DetainsRs.Item("City") & "")
            ' Pincode is joined with "-", giving e.g. "Area, City-123456". Either side may be
            ' missing.
            If Trim(Line1) <> "" And Trim(DetainsRs.Item("Pincode") & "") <> "" Then Line1 = Line1 + "-"
            Line1 = Trim(Line1) & Trim(DetainsRs.Item("Pincode") & "")

            If Trim(Line1) <> "" And Trim(Line1) <> "-" Then
                LineGap = LineGap + 1
                rtext = New RectangleF(CurX + 5 + 100, LineGap * 15 + CurY, 475, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 100, (LineGap + 37) * 15 + CurY, 475, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
            End If

            ' Cell and Phone share a row and print in the regular 10-point face, not the body face
            ' used for the address.
            Line1 = Trim(DetainsRs.Item("Cell") & "")
            If Trim(Line1) <> "" And Trim(DetainsRs.Item("Phone") & "") <> "" Then Line1 = Line1 + ", "
            Line1 = Trim(Line1) & Trim(DetainsRs.Item("Phone") & "")
            If Trim(Line1) <> "" Then
                LineGap = LineGap + 1
                rtext = New RectangleF(CurX + 5 + 100, LineGap * 15 + CurY, 475, 20)
                e.Graphics.DrawString(Line1, prtFont, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 100, (LineGap + 37) * 15 + CurY, 475, 20)
                e.Graphics.DrawString(Line1, prtFont, Brushes.Black, rtext, sf)
            End If

            ' Line1 first holds the raw GST number and is replaced by the labelled form when it is
            ' non-blank. The bare number is therefore never printed, and a blank number leaves
            ' Line1 empty for the PAN test.
            Line1 = Trim(DetainsRs.Item("GstNos") & "")
            ' Builds e.g. "GSTIN : x, PAN NO : y". A blank part is left out, along with its
            ' separator.
            If Trim(DetainsRs.Item("GstNos") & "") <> "" Then Line1 = "GSTIN : " + Trim(DetainsRs.Item("GstNos") & "")
            ' Example: with GstNos blank and a PAN present, Line1 is still empty here, so no comma
            ' is added and the row reads just "PAN NO : " followed by the number.
            If Trim(Line1) <> "" And Trim(DetainsRs.Item("PanNo") & "") <> "" Then Line1 = Line1 + ", "
            If Trim(DetainsRs.Item("PanNo") & "") <> "" Then Line1 = Line1 + "PAN NO : " + Trim(DetainsRs.Item("PanNo") & "")
            If Trim(Line1) <> "" Then
                LineGap = LineGap + 1
                rtext = New RectangleF(CurX + 5 + 100, LineGap * 15 + CurY, 475, 20)
                e.Graphics.DrawString(Line1, prtFontB, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 100, (LineGap + 37) * 15 + CurY, 475, 20)
                e.Graphics.DrawString(Line1, prtFontB, Brushes.Black, rtext, sf)
            End If

        Else
            ' No customer row was found, so the address block is skipped and the layout continues
            ' from row 4 as after a full address.
            LineGap = 4
        End If
        ' Line is a scratch array with slots 0 to 10. Slots 0 to 7 are filled by the table,
        ' summary and payment rows. Each row assigns the slots it draws, so a slot not reassigned
        ' keeps the previous row's text.
        Dim Line(10) As String
        ' The customer block can reach at most row 4: the name at -2 plus six optional lines. The
        ' no-customer branch also sets 4. So LineGap is always 4 here, and the rule line and
        ' everything below start at the same height whatever the address length.
        If LineGap < 4 Then
            LineGap = 4
        End If
        Dim LineCnt As Double = 0
        ' The first rule line goes one row below the customer block, at row 5. That gives y = 5 *
        ' 15 + 30 + 10 = 115 in the upper copy and (5 + 37) * 15 + 40 = 670 in the lower one.
        LineGap = LineGap + 1
        ' Rule lines run from CurX to 790 and sit 10 units below the top of the row they follow.
        e.Graphics.DrawLine(Pens.Gray, CurX, (LineGap * 15) + (CurY + 10), 790, (LineGap * 15) + CurY + 10)
        e.Graphics.DrawLine(Pens.Gray, CurX, ((LineGap + 37) * 15) + (CurY + 10), 790, ((LineGap + 37) * 15) + CurY + 10)
        ' The sales part runs while PrintSales is True. A page break below exits before PrintSales
        ' is cleared, so the next page redraws this heading and resumes at StartLine. PrintSales
        ' becomes False only once the section, including its summary, has been printed.
        If PrintSales = True Then
            ' The heading row is row 6 on every page that reaches the sales part, because the
            ' block above always ends at row 5.
            LineGap = LineGap + 1
            ' PrintHead is centred across the full 675 width on the same row as BILL NO (left) and
            ' DATE (right). Its 40-high box lets a long title wrap onto the next row, which is why
            ' LineGap then steps by 2.
            Line1 = PrintHead
            rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 675, 40)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf2)
            rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 675, 40)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf2)

            ' BILL NO, its colon and PrnBillNo sit at x = 35, 135 and 145, inside the left end of
            ' the centred title box on the same row.
            Line1 = "BILL NO"
            rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 100, 20)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
            rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 100, 20)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
            Line1 = ":"
            rtext = New RectangleF(CurX + 5 + 100, LineGap * 15 + CurY, 10, 20)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
            rtext = New RectangleF(CurX + 5 + 100, (LineGap + 37) * 15 + CurY, 10, 20)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)

            ' PrnBillNo and PrnBillDate are drawn exactly as held, with no formatting here. The
            ' purchase heading draws the same pair again.
            Line1 = PrnBillNo
            rtext = New RectangleF(CurX + 5 + 110, LineGap * 15 + CurY, 100, 20)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
            rtext = New RectangleF(CurX + 5 + 110, (LineGap + 37) * 15 + CurY, 100, 20)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)

            ' DATE, its colon and PrnBillDate sit at x = 570, 670 and 680. The date box ends at
            ' 780, inside the 790 end of the rule lines.
            Line1 = "DATE"
            rtext = New RectangleF(CurX + 540, LineGap * 15 + CurY, 100, 20)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
            rtext = New RectangleF(CurX + 540, (LineGap + 37) * 15 + CurY, 100, 20)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
            Line1 = ":"
            rtext = New RectangleF(CurX + 540 + 100, LineGap * 15 + CurY, 10, 20)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
            rtext = New RectangleF(CurX + 540 + 100, (LineGap + 37) * 15 + CurY, 10, 20)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)

            Line1 = PrnBillDate
            rtext = New RectangleF(CurX + 540 + 110, LineGap * 15 + CurY, 100, 20)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
            rtext = New RectangleF(CurX + 540 + 110, (LineGap + 37) * 15 + CurY, 100, 20)
            e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)

            ' From heading row 6 this moves to row 8. The rule there sits at y = 8 * 15 + 30 =
            ' 150, flush with the row top, without the +10 offset used for the rules around
            ' totals.
            LineGap = LineGap + 2
            prtFontLC = New Font("Lucida Console", 9, FontStyle.Bold)
            e.Graphics.DrawLine(Pens.Gray, CurX, LineGap * 15 + CurY, 790, LineGap * 15 + CurY)
            e.Graphics.DrawLine(Pens.Gray, CurX, ((LineGap + 37) * 15) + CurY, 790, ((LineGap + 37) * 15) + CurY)
            ' Column headings take row 9.
            LineGap = LineGap + 1


            ' Sales column boxes, as offsets from x = 35: S.No 0 to 50, HSN 55 to 160, Description
            ' 160 to 385, Pcs 385 to 475, Weight 475 to 645, Amount 645 to 750. The item and TOTAL
            ' rows reuse these same boxes, so moving a column means changing the heading and the
            ' row code together.
            Line1 = "S.No"
            rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
            e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf)
            rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
            e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf)

            Line1 = "HSN"
            rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 105, 20)
            e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf)
            rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 105, 20)
            e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf)

            Line1 = "Description"
            rtext = New RectangleF(CurX + 5 + 160, LineGap * 15 + CurY, 225, 20)
            e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf)
            rtext = New RectangleF(CurX + 5 + 160, (LineGap + 37) * 15 + CurY, 225, 20)
            e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf)

            Line1 = "Pcs"
            ' Pieces, weights and amounts are right-aligned so decimals line up. The amount box
            ' ends at 30 + 5 + 645 + 105 = 785, just inside the 790 end of the rule lines.
            rtext = New RectangleF(CurX + 5 + 385, LineGap * 15 + CurY, 90, 20)
            e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf1)
            rtext = New RectangleF(CurX + 5 + 385, (LineGap + 37) * 15 + CurY, 90, 20)
            e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf1)


            ' This heading sits over the NetWeight values of item rows and the net weight total of
            ' the TOTAL row. Its box is 170 wide and right-aligned.
            Line1 = "Weight in Grams"
            rtext = New RectangleF(CurX + 5 + 475, LineGap * 15 + CurY, 170, 20)
            e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf1)
            rtext = New RectangleF(CurX + 5 + 475, (LineGap + 37) * 15 + CurY, 170, 20)
            e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf1)

            Line1 = "AMOUNT"
            rtext = New RectangleF(CurX + 5 + 645, LineGap * 15 + CurY, 105, 20)
            e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf1)
            rtext = New RectangleF(CurX + 5 + 645, (LineGap + 37) * 15 + CurY, 105, 20)
            e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf1)
            ' The rule under the headings lands on row 10, so the first item row is row 11 on
            ' every page of the sales part.
            LineGap = LineGap + 1
            e.Graphics.DrawLine(Pens.Gray, CurX, (LineGap * 15) + CurY, 790, (LineGap * 15) + CurY)
            e.Graphics.DrawLine(Pens.Gray, CurX, ((LineGap + 37) * 15) + CurY, 790, ((LineGap + 37) * 15) + CurY)
            Dim I As Integer = 0
            ' The sales rows come from MsfS. The columns RecIss, Sno, Metal, MetalName, ItemName,
            ' HSNCode, Pieces, Weight, LessWeight, NetWeight, Amount, Total, Tax, DiaStone,
            ' DiaWtCt and StnWt are all read by name.
            With MsfS
                ' Resumes at StartLine, as left by the previous page. The loop stops at RowCount -
                ' 2, so the last grid row is never read. Rows marked R in RecIss are passed over
                ' here; the purchase part prints R rows from DataSalView.
                For I = StartLine To .RowCount - 2
                    ' The test is trimmed and upper-cased, so " r" counts as R. An empty RecIss is
                    ' not R, so such a row belongs to the sales table.
                    If UCase(Trim(.Item("RecIss", I).Value & "")) <> "R" Then

                        ' Sno 0 marks a main item row: it gets a serial number, fills every column
                        ' and is added to the running totals. A row with a non-zero Sno prints
                        ' only when DiaStone is D, as one description line with no serial number,
                        ' and never counts in the totals. Other non-zero Sno rows print nothing.
                        If Val(Trim(.Item("Sno", I).Value & "")) = 0 Then
                            ' Each printed row moves down before drawing, so when the page check
                            ' runs LineGap names the row just drawn.
                            LineGap = LineGap + 1
                            ' RollNo is not reset on a page break, so serial numbers continue on
                            ' the next page. It goes back to 0 only after the sales summary is
                            ' printed.
                            RollNo = RollNo + 1

                            Line(0) = Val(RollNo)
                            Line1 = Line(0)
                            rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                            rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                            ' Metal S and other metals take the same path. The description is
                            ' MetalName and ItemName joined by "-", e.g. "GOLD" and "RING" give
                            ' "GOLD-RING". The HSN is the row's HSNCode, or 7113 when that cell is
                            ' blank.
                            If UCase(Trim(.Item("Metal", I).Value & "")) = "S" Then
                                Line(1) = Trim(.Item("MetalName", I).Value & "") + "-" + Trim(.Item("ItemName", I).Value & "")

                                Line1 = Line(1)
                                rtext = New RectangleF(CurX + 5 + 160, LineGap * 15 + CurY, 225, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                                rtext = New RectangleF(CurX + 5 + 160, (LineGap + 37) * 15 + CurY, 225, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                                If Trim(.Item("HSNCode", I).Value & "") <> "" Then
                                    Line(2) = Trim(.Item("HSNCode", I).Value & "")
                                Else
                                    ' Used when the row carries no HSN code of its own.
                                    Line(2) = RSet("7113", 4)
                                End If
                            Else
                                Line(1) = Trim(.Item("MetalName", I).Value & "") + "-" + Trim(.Item("ItemName", I).Value & "")

                                Line1 = Line(1)
                                rtext = New RectangleF(CurX + 5 + 160, LineGap * 15 + CurY, 225, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                                rtext = New RectangleF(CurX + 5 + 160, (LineGap + 37) * 15 + CurY, 225, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                                If Trim(.Item("HSNCode", I).Value & "") <> "" Then
                                    Line(2) = Trim(.Item("HSNCode", I).Value & "")
                                Else
                                    ' RSet pads to four characters. "7113" is already four long,
                                    ' so the text prints unchanged.
                                    Line(2) = RSet("7113", 4)
                                End If
                            End If

                            ' The HSN cell is drawn after the description although it sits to the
                            ' left. Each box is placed absolutely, so the drawing order does not
                            ' affect the layout.
                            Line1 = Line(2)
                            rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 105, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                            rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 105, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                            ' Pieces pass through Val, so a blank cell prints 0 and "2.0" prints
                            ' 2.
                            Line(0) = Val(Trim(.Item("Pieces", I).Value & ""))
                            Line1 = Line(0)
                            rtext = New RectangleF(CurX + 5 + 385, LineGap * 15 + CurY, 90, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                            rtext = New RectangleF(CurX + 5 + 385, (LineGap + 37) * 15 + CurY, 90, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                            ' The weight column shows NetWeight, because Line(4) is overwritten
                            ' with it before drawing. Gross and less weight only go into the
                            ' running totals.
                            Line(6) = Trim(.Item("Weight", I).Value & "")
                            Line1 = Line(6)

                            Line(3) = Trim(.Item("LessWeight", I).Value & "")

                            Line(4) = Trim(.Item("Wastage", I).Value & "")
                            Line(5) = ""

                            Line(4) = Trim(.Item("NetWeight", I).Value & "")
                            Line1 = Line(4)

                            rtext = New RectangleF(CurX + 5 + 475, LineGap * 15 + CurY, 170, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                            rtext = New RectangleF(CurX + 5 + 475, (LineGap + 37) * 15 + CurY, 170, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                            ' The amount is printed as stored in the grid, not reformatted, so its
                            ' decimals depend on how the cell was filled. The TOTAL row below
                            ' formats its sum to two places.
                            Line(7) = Trim(.Item("Amount", I).Value & "")
                            Line1 = Line(7)
                            rtext = New RectangleF(CurX + 5 + 645, LineGap * 15 + CurY, 105, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                            rtext = New RectangleF(CurX + 5 + 645, (LineGap + 37) * 15 + CurY, 105, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                            ' Running totals for the sales part. A page break does not clear them,
                            ' so later pages keep adding to them. PrnAmount, PrnTax and PrnTotal
                            ' are cleared once the sales summary has been handled.
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", I).Value & ""))
                            ' PrnTotal sums the grid's Total column and drives the closing TOTAL
                            ' or BILL AMOUNT figure. PrnAmount sums Amount for the TOTAL row of
                            ' the table.
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", I).Value & ""))
                            ' PrnTax sums the Tax column. Its being non-zero is what makes the tax
                            ' rows, the round-off row and the closing row of the summary appear.
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", I).Value & ""))
                            ' The quantity and weight sums are plain Doubles that carry across
                            ' pages like the amount totals. They are formatted to three decimals
                            ' only when the TOTAL row is drawn.
                            PrnSQty = PrnSQty + Val(Trim(.Item("Pieces", I).Value & ""))
                            PrnSGrsWt = PrnSGrsWt + Val(Trim(.Item("Weight", I).Value & ""))
                            PrnSLessWt = PrnSLessWt + Val(Trim(.Item("LessWeight", I).Value & ""))
                            PrnSNetWt = PrnSNetWt + Val(Trim(.Item("NetWeight", I).Value & ""))

                        ElseIf UCase(Trim(.Item("DiaStone", I).Value & "")) = "D" Then
                            ' A stone line takes a row too, so it counts toward the 25-row page
                            ' limit even though it has no serial number.
                            LineGap = LineGap + 1

                            Line(0) = ""
                            Line(1) = Trim(.Item("MetalName", I).Value & "") + "-" + Trim(.Item("ItemName", I).Value & "")

                            ' Pieces become text such as "2 Pcs", or an empty string when Val
                            ' gives 0. With no pieces the stone line reads e.g. "GOLD-RING( -
                            ' 0.150Ct - 4500)-7102".
                            Line(2) = IIf(Val(Trim(.Item("Pieces", I).Value & "")) = 0, "", Val(Trim(.Item("Pieces", I).Value & "")) & " Pcs")
                            ' Stone weight text: carats from DiaWtCt when that is not zero,
                            ' otherwise grams from StnWt, otherwise empty. Example: DiaWtCt 0.15
                            ' gives "0.150Ct"; DiaWtCt 0 with StnWt 1.2 gives "1.200Gm".
                            Line(6) = IIf(Val(Trim(.Item("DiaWtCt", I).Value & "")) = 0, IIf(Val(Trim(.Item("StnWt", I).Value & "")) = 0, "", Format(Val(Trim(.Item("StnWt", I).Value & "")), "0.000") & "Gm"), Format(Val(Trim(.Item("DiaWtCt", I).Value & "")), "0.000") & "Ct")
                            Line(4) = ""
                            Line(5) = ""
                            Line(4) = ""
                            Line(3) = Trim(.Item("Amount", I).Value & "")
                            Line(7) = ""
                            Line1 = Line(0)
                            rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                            rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                            ' The whole stone line goes into one wide cell, e.g.
                            ' "MetalName-ItemName(2 Pcs - 0.150Ct - 4500)-7102", with the amount
                            ' inside the brackets. The AMOUNT column stays blank for these rows.
                            Line1 = Line(1) & "(" & Line(2) & " - " & Line(6) & " - " & Line(3) & ")" & "-7102"
                            ' The combined text gets a 440-wide box from offset 55, covering the
                            ' HSN, Description and Pcs columns up to offset 495.
                            rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 440, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                            rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 440, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)


                            Line1 = Line(4)
                            rtext = New RectangleF(CurX + 5 + 495, LineGap * 15 + CurY, 90, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                            rtext = New RectangleF(CurX + 5 + 495, (LineGap + 37) * 15 + CurY, 90, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                            Line1 = Line(7)
                            rtext = New RectangleF(CurX + 5 + 645, LineGap * 15 + CurY, 105, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                            rtext = New RectangleF(CurX + 5 + 645, (LineGap + 37) * 15 + CurY, 105, 20)
                            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                        End If
                    End If
                    ' StartLine advances for every grid row, printed or passed over, so a page
                    ' that breaks here resumes at the next unread row. The test runs after the row
                    ' is drawn. Past row 25 the upper copy reaches y = 26 * 15 + 30 = 420 and
                    ' beyond, while the lower copy's customer name starts at 555.
                    StartLine = StartLine + 1
                    ' With the first item on row 11, rows 11 to 26 can be drawn. The row that
                    ' brings LineGap to 26 is the last one, so a page holds at most 16 printed
                    ' rows. Rows that are passed over do not count.
                    If LineGap > 25 Then
                        ' Setting HasMorePages and returning makes the print system call this
                        ' handler again for a new page, which redraws the customer block and
                        ' heading before resuming.
                        e.HasMorePages = True
                        Exit Sub
                    End If
                Next
            End With

            ' The TOTAL row and its two rule lines need three more rows. If they do not fit,
            ' StartLine already points past the last row. The next page then prints the heading,
            ' finds no rows left in the loop and goes straight to the totals.
            If (LineGap + 3) > 25 Then
                e.HasMorePages = True
                Exit Sub
            End If

            ' PrintSalesAmount makes the TOTAL row print once. Later pages that still run the
            ' sales part skip it.
            If PrintSalesAmount = False Then
                ' The TOTAL block takes three rows: a rule 10 units into the first, the figures on
                ' the second, and a rule 10 units into the third. From LineGap 22 this gives a
                ' rule at y = 23 * 15 + 40 = 385, figures on row 24, and a closing rule at y =
                ' 415.
                LineGap = LineGap + 1
                e.Graphics.DrawLine(Pens.Gray, CurX, (LineGap * 15) + CurY + 10, 790, (LineGap * 15) + CurY + 10)
                e.Graphics.DrawLine(Pens.Gray, CurX, ((LineGap + 37) * 15) + CurY + 10, 790, ((LineGap + 37) * 15) + CurY + 10)
                Line1 = ""

                ' The row shows the pieces total under Pcs, the word TOTAL under Description, the
                ' net weight under Weight and the amount under AMOUNT, using the heading boxes.
                Line(0) = Val(PrnSQty)
                Line(1) = "TOTAL"
                Line(2) = ""
                Line(6) = Format(Val(PrnSGrsWt), "0.000")
                ' Net weight is fixed to three decimals, e.g. a sum of 12.5 prints as 12.500.
                Line(4) = Format(Val(PrnSNetWt), "0.000")
                Line(5) = ""
                Line(3) = Format(Val(PrnSLessWt), "0.000")
                ' Left blank rather than 0.00 when there is no amount.
                Line(7) = IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00"))
                LineGap = LineGap + 1
                Line1 = Line(0)


                rtext = New RectangleF(CurX + 5 + 385, LineGap * 15 + CurY, 90, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 385, (LineGap + 37) * 15 + CurY, 90, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)



                Line1 = Line(1)

                rtext = New RectangleF(CurX + 5 + 160, LineGap * 15 + CurY, 225, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 160, (LineGap + 37) * 15 + CurY, 225, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(4)
                rtext = New RectangleF(CurX + 5 + 475, LineGap * 15 + CurY, 170, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 475, (LineGap + 37) * 15 + CurY, 170, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                Line1 = Line(7)
                rtext = New RectangleF(CurX + 5 + 645, LineGap * 15 + CurY, 105, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 645, (LineGap + 37) * 15 + CurY, 105, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                prtFontLC = New Font("Lucida Console", 9, FontStyle.Regular)

                LineGap = LineGap + 1

                e.Graphics.DrawLine(Pens.Gray, CurX, (LineGap * 15) + CurY + 10, 790, (LineGap * 15) + CurY + 10)
                e.Graphics.DrawLine(Pens.Gray, CurX, ((LineGap + 37) * 15) + CurY + 10, 790, ((LineGap + 37) * 15) + CurY + 10)
                ' This is set only after both rules are drawn. A break caused by the summary check
                ' below therefore finds it True on the next page, and the TOTAL block is not drawn
                ' twice.
                PrintSalesAmount = True

            End If
            ' The remark prints at most once because it is cleared right after drawing. In the
            ' sales part it prints only when PURCHASE is False; otherwise it waits for the
            ' purchase part.
            If Trim(BillRem) <> "" And PURCHASE = False Then
                ' The remark takes one row in a 545-wide box from offset 55, ending at offset 600.
                ' It wraps only if the text fits within the 20-high box.
                LineGap = LineGap + 1
                Line1 = "Rem: " & Trim(BillRem)
                rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 545, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 545, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                BillRem = ""
            End If
            ' Counts the rows the summary below needs. Discount takes 1, tax takes 1 for IGST or 2
            ' for CGST plus SGST, round off takes 1, and the closing TOTAL or BILL AMOUNT row
            ' takes 1. Example: discount, CGST/SGST and round off need 5 rows; at LineGap 21 that
            ' makes 26, which is over 25, so the summary moves to the next page.
            Dim StartdisLine As Integer = 0
            If Val(PrnDiscount) <> 0 Then
                StartdisLine = StartdisLine + 1
            End If
            If Val(PrnTax) <> 0 Then
                If IGST = True Then
                    StartdisLine = StartdisLine + 1
                Else
                    StartdisLine = StartdisLine + 2
                End If
            End If
            If Val(PrnRndOff) <> 0 Then
                StartdisLine = StartdisLine + 1
            End If

            ' The final +1 reserves the closing row whatever the other counts are. Example: with
            ' only IGST tax, StartdisLine is 2, so the summary stays on this page while LineGap is
            ' 23 or less.
            StartdisLine = StartdisLine + 1
            If (LineGap + StartdisLine) > 25 Then
                ' Leaving here keeps PrintSales True and PrintSalesAmount True. The next page
                ' draws the heading, finds the loop exhausted, skips the TOTAL block and starts
                ' the summary at row 11.
                e.HasMorePages = True
                Exit Sub
            End If

            ' Slots 0 to 6 are blanked, so the summary rows draw empty cells in every box except
            ' the label and the amount.
            Line(0) = ""
            Line(1) = ""
            Line(2) = ""
            Line(3) = ""
            Line(4) = ""
            Line(5) = ""
            Line(6) = ""
            If Val(PrnDiscount) <> 0 Then
                Line(0) = ""
                Line(1) = ""
                Line(2) = ""
                Line(3) = ""
                Line(4) = ""
                Line(5) = ""
                Line(6) = "DISCOUNT"
                ' Inside this block PrnDiscount is non-zero, so the IIf always takes its format
                ' branch, e.g. 500 prints as 500.00.
                Line(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))

                Line1 = Line(0) & " " & Line(1) & " " & Line(2) & " " & Line(3) & " " & Line(4) & " " & Line(6) & " " & Line(7)
                LineGap = LineGap + 1
                ' Summary rows use their own boxes, as offsets from x = 35: 0 to 50, 55 to 250,
                ' 250 to 325, the label from 325 to 585 (right-aligned), and the amount from 645
                ' to 750. Only the label and amount cells carry text.
                Line1 = Line(0)
                rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(1)
                rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(2)
                rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(6)
                rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                Line1 = Line(7)
                rtext = New RectangleF(CurX + 5 + 645, LineGap * 15 + CurY, 105, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 645, (LineGap + 37) * 15 + CurY, 105, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                prtFontLC = New Font("Lucida Console", 9, FontStyle.Regular)

            End If

            ' Round off and the TOTAL or BILL AMOUNT row sit inside this block, so they print only
            ' when PrnTax is not zero. The discount row above prints on its own.
            If Val(PrnTax) <> 0 Then
                ' IGST is a form-level flag. True gives one tax row and False gives the CGST and
                ' SGST pair, the same choice the row count above was based on.
                If IGST = True Then
                    Line(0) = ""
                    Line(1) = ""
                    Line(2) = ""
                    Line(3) = ""
                    Line(4) = ""
                    Line(5) = ""
                    ' IGST prints the whole tax on one line, and its label reads 3 % whatever
                    ' PTaxPer is.
                    Line(6) = "IGST 3 % "

                    ' The IIf never blanks here, because this block runs only when PrnTax is not
                    ' zero. For example, PrnTax 900 prints 900.00.
                    Line(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00"))

                    LineGap = LineGap + 1
                    Line1 = Line(0)
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)


                    Line1 = Line(1)
                    rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(2)
                    rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(6)

                    rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                    Line1 = Line(7)
                    rtext = New RectangleF(CurX + 5 + 645, LineGap * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 645, (LineGap + 37) * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                Else
                    Line(0) = ""
                    Line(1) = ""
                    Line(2) = ""
                    Line(3) = ""
                    Line(4) = ""
                    Line(5) = ""
                    ' Without IGST the tax is split into two lines, CGST and SGST, each showing
                    ' half of PrnTax. The label reads 6 % when PTaxPer is 12 and 1.5 % otherwise.
                    ' Example: PrnTax 450 prints 225.00 on each line.
                    Line(6) = IIf(PTaxPer = 12, "CGST 6 % ", "CGST 1.5 % ")

                    Line(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))

                    LineGap = LineGap + 1
                    Line1 = Line(0)
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(1)
                    rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(2)
                    rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(6)

                    rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                    Line1 = Line(7)
                    rtext = New RectangleF(CurX + 5 + 645, LineGap * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 645, (LineGap + 37) * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                    Line(0) = ""
                    Line(1) = ""
                    Line(2) = ""
                    Line(3) = ""
                    Line(4) = ""
                    Line(5) = ""
                    ' SGST repeats the CGST label rule and the same half of PrnTax, so the two
                    ' rows always show the same figure.
                    Line(6) = IIf(PTaxPer = 12, "SGST 6 % ", "SGST 1.5 % ")

                    Line(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))

                    LineGap = LineGap + 1
                    Line1 = Line(0)
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(1)
                    rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(2)
                    rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(6)

                    rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                    Line1 = Line(7)
                    rtext = New RectangleF(CurX + 5 + 645, LineGap * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 645, (LineGap + 37) * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                End If

                ' Round off prints with its stored sign here, and BILL AMOUNT below adds it.
                ' Example: PrnRndOff -0.30 prints -0.30. The purchase summary flips the sign
                ' instead.
                If Val(PrnRndOff) <> 0 Then
                    Line(0) = ""
                    Line(1) = ""
                    Line(2) = ""
                    Line(3) = ""
                    Line(4) = ""
                    Line(5) = ""
                    Line(6) = "ROUND OFF"
                    Line(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00"))

                    LineGap = LineGap + 1
                    Line1 = Line(0)
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(1)
                    rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(2)
                    rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(6)
                    rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                    Line1 = Line(7)
                    rtext = New RectangleF(CurX + 5 + 645, LineGap * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 645, (LineGap + 37) * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                End If

                ' With a discount or a round off, the closing row is BILL AMOUNT with both
                ' applied. With neither, it is a plain TOTAL row.
                If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                    Line(0) = ""
                    Line(1) = ""
                    Line(2) = ""
                    Line(3) = ""
                    Line(4) = ""
                    Line(5) = ""
                    Line(6) = "BILL AMOUNT"
                    ' Bill amount = total + round off - discount. Example: PrnTotal 25000.00,
                    ' PrnRndOff 0.40 and PrnDiscount 500 give 24500.40. The cell is left blank
                    ' when the result is exactly 0.
                    Line(7) = IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00"))

                    LineGap = LineGap + 1
                    Line1 = Line(0)
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)


                    Line1 = Line(1)
                    rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(2)
                    rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(6)
                    rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                    Line1 = Line(7)
                    rtext = New RectangleF(CurX + 5 + 645, LineGap * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 645, (LineGap + 37) * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                    ' A rule 10 units into the next row closes the summary. The plain TOTAL branch
                    ' below draws no closing rule.
                    LineGap = LineGap + 1

                    e.Graphics.DrawLine(Pens.Gray, CurX, (LineGap * 15) + CurY + 10, 790, (LineGap * 15) + CurY + 10)
                    e.Graphics.DrawLine(Pens.Gray, CurX, ((LineGap + 37) * 15) + CurY + 10, 790, ((LineGap + 37) * 15) + CurY + 10)
                    ' This stores the sales figure. If the purchase part reaches its summary
                    ' later, it overwrites this value with the purchase figure.
                    TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                Else
                    Line(0) = ""
                    Line(1) = ""
                    Line(2) = ""
                    Line(3) = ""
                    Line(4) = ""
                    Line(5) = ""
                    Line(6) = "TOTAL"
                    ' This branch runs only when discount and round off are both 0, so the figure
                    ' printed is PrnTotal.
                    Line(7) = IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00"))

                    LineGap = LineGap + 1
                    Line1 = Line(0)
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(1)
                    rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(2)
                    rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(6)
                    rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                    Line1 = Line(7)
                    rtext = New RectangleF(CurX + 5 + 645, LineGap * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 645, (LineGap + 37) * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                End If

            End If

            ' Taken here because PrnTotal is cleared a few lines below.
            TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
            ' The sales part is finished. Resetting the row pointer and serial numbers lets the
            ' purchase part start from the first grid row with its own numbering.
            StartLine = 0
            RollNo = 0
            PRollNo = 0
        End If
        ' Cleared on every page that gets this far, so pages after the sales part never print it
        ' again.
        PrintSales = False
        SalesP = False
        Lastpcs = 0
        ' Runs on every page that reaches here, including pages where the sales part was already
        ' finished.
        PrnAmount = 0 : PrnTax = 0 : PrnTotal = 0

        ' When PrintPurchase is False, only the payment rows in the Else branch follow the sales
        ' part, with their amounts at offset 645.
        If PrintPurchase = True Then
            ' This is False when StartLine has already run past the last row. That happens on the
            ' page after a break that followed the purchase rows: the heading and rows are skipped
            ' and only what comes after them prints.
            If StartLine <= DataSalView.RowCount - 2 Then
                ' SALES picks the title. With no sale on the bill, metal taken in is titled
                ' CONSUMER PURCHASE; with a sale it is titled EXCHANGE. SR puts SALES RETURN in
                ' front, joined with &, e.g. "SALES RETURN&EXCHANGE".
                If SALES = False Then
                    ' The purchase title goes one row below wherever the sales part ended. On a
                    ' page that starts with the purchase part, it lands on row 6.
                    LineGap = LineGap + 1
                    Line1 = ""
                    If SR = True Then Line1 = "SALES RETURN"
                    ' Example: SR True with Exchange True gives "SALES RETURN&CONSUMER PURCHASE".
                    ' SR False with Exchange and Pur both False leaves the title empty, while BILL
                    ' NO and DATE still print.
                    If Me.Exchange = True Or Me.Pur = True Then
                        If Trim(Line1) <> "" Then Line1 = Line1 + "&"
                        Line1 = Line1 + "CONSUMER PURCHASE"
                    End If
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 675, 40)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf2)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 675, 40)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf2)

                    Line1 = "BILL NO"
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    Line1 = ":"
                    rtext = New RectangleF(CurX + 5 + 100, LineGap * 15 + CurY, 10, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 100, (LineGap + 37) * 15 + CurY, 10, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)

                    Line1 = PrnBillNo
                    rtext = New RectangleF(CurX + 5 + 110, LineGap * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 110, (LineGap + 37) * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)

                    Line1 = "DATE"
                    rtext = New RectangleF(CurX + 540, LineGap * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 540, (LineGap + 37) * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    Line1 = ":"
                    rtext = New RectangleF(CurX + 540 + 100, LineGap * 15 + CurY, 10, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 540 + 100, (LineGap + 37) * 15 + CurY, 10, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)

                    Line1 = PrnBillDate
                    rtext = New RectangleF(CurX + 540 + 110, LineGap * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 540 + 110, (LineGap + 37) * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    LineGap = LineGap + 2
                    ' The reference line takes a row only when SRRef is not empty.
                    If Trim(SRRef) <> "" Then
                        rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 675, 20)
                        e.Graphics.DrawString(SRRef, prtFontAL, Brushes.Black, rtext, sf)
                        rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 675, 20)
                        e.Graphics.DrawString(SRRef, prtFontAL, Brushes.Black, rtext, sf)
                        LineGap = LineGap + 1
                    End If


                    ' This rule is drawn at the row top with no +10 offset, like the one above the
                    ' sales column headings. The headings go on the next row.
                    e.Graphics.DrawLine(Pens.Gray, CurX, LineGap * 15 + CurY, 790, LineGap * 15 + CurY)
                    e.Graphics.DrawLine(Pens.Gray, CurX, ((LineGap + 37) * 15) + CurY, 790, ((LineGap + 37) * 15) + CurY)
                Else

                    ' This branch has the same layout as the one above, and only the title word
                    ' differs. A change to the BILL NO and DATE row has to be made in both
                    ' branches.
                    LineGap = LineGap + 1
                    Line1 = ""
                    If SR = True Then Line1 = "SALES RETURN"
                    If Me.Exchange = True Or Me.Pur = True Then
                        If Trim(Line1) <> "" Then Line1 = Line1 + "&"
                        Line1 = Line1 + "EXCHANGE"
                    End If
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 675, 40)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf2)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 675, 40)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf2)

                    Line1 = "BILL NO"
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    Line1 = ":"
                    rtext = New RectangleF(CurX + 5 + 100, LineGap * 15 + CurY, 10, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 100, (LineGap + 37) * 15 + CurY, 10, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)

                    Line1 = PrnBillNo
                    rtext = New RectangleF(CurX + 5 + 110, LineGap * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 110, (LineGap + 37) * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)

                    Line1 = "DATE"
                    rtext = New RectangleF(CurX + 540, LineGap * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 540, (LineGap + 37) * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    Line1 = ":"
                    rtext = New RectangleF(CurX + 540 + 100, LineGap * 15 + CurY, 10, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 540 + 100, (LineGap + 37) * 15 + CurY, 10, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)

                    Line1 = PrnBillDate
                    rtext = New RectangleF(CurX + 540 + 110, LineGap * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 540 + 110, (LineGap + 37) * 15 + CurY, 100, 20)
                    e.Graphics.DrawString(Line1, prtFont9, Brushes.Black, rtext, sf)
                    LineGap = LineGap + 2
                    If Trim(SRRef) <> "" Then
                        rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 675, 20)
                        e.Graphics.DrawString(SRRef, prtFontAL, Brushes.Black, rtext, sf)
                        rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 675, 20)
                        e.Graphics.DrawString(SRRef, prtFontAL, Brushes.Black, rtext, sf)
                        LineGap = LineGap + 1
                    End If


                    e.Graphics.DrawLine(Pens.Gray, CurX, LineGap * 15 + CurY, 790, LineGap * 15 + CurY)
                    e.Graphics.DrawLine(Pens.Gray, CurX, ((LineGap + 37) * 15) + CurY, 790, ((LineGap + 37) * 15) + CurY)
                End If
                prtFontLC = New Font("Lucida Console", 9, FontStyle.Regular)

                ' Only S.No, HSN, Description, Weight and AMOUNT are drawn in this table. Its
                ' columns differ from the sales table: HSN is 75 wide, the description starts at x
                ' + 130, and the amount starts at x + 620.
                Line(0) = "S.No"
                Line(1) = "HSN"
                Line(2) = "Description"
                Line(6) = ""
                Line(3) = "GROSS WT"
                Line(4) = "STN/LS WT"
                Line(5) = "Weight"
                Line(7) = "AMOUNT"

                ' Purchase column boxes, as offsets from x = 35: S.No 0 to 50, HSN 55 to 130,
                ' Description 130 to 495, Weight 495 to 620, Amount 620 to 750. The data rows
                ' below reuse them.
                LineGap = LineGap + 1
                Line1 = Line(0)
                rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf)

                Line1 = Line(1)
                rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 75, 20)
                e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 75, 20)
                e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf)


                Line1 = Line(2)
                rtext = New RectangleF(CurX + 5 + 130, LineGap * 15 + CurY, 365, 20)
                e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 130, (LineGap + 37) * 15 + CurY, 365, 20)
                e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf)

                Line1 = Line(5)
                rtext = New RectangleF(CurX + 5 + 495, LineGap * 15 + CurY, 125, 20)
                e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 495, (LineGap + 37) * 15 + CurY, 125, 20)
                e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf1)

                Line1 = Line(7)
                rtext = New RectangleF(CurX + 5 + 620, LineGap * 15 + CurY, 130, 20)
                e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 620, (LineGap + 37) * 15 + CurY, 130, 20)
                e.Graphics.DrawString(Line1, prtFont9B, Brushes.Black, rtext, sf1)
                ' The rule under the purchase headings sits at the next row top. The first
                ' received row is drawn on the row after it.
                LineGap = LineGap + 1
                e.Graphics.DrawLine(Pens.Gray, CurX, (LineGap * 15) + CurY, 790, (LineGap * 15) + CurY)
                e.Graphics.DrawLine(Pens.Gray, CurX, ((LineGap + 37) * 15) + CurY, 790, ((LineGap + 37) * 15) + CurY)
                PrnTax = 0

                ' When the bill also has a sale, discount and round off were already shown in the
                ' sales summary. Clearing them keeps the purchase summary from showing them a
                ' second time.
                If SALES = True Then
                    PrnDiscount = 0
                    PrnRndOff = 0
                End If
                ' Every R row is printed in this one pass from the first grid row. The only page
                ' check comes after the loop ends.
                StartLine = 0
                ' PRollNo restarts here, so the first received row prints serial 1 whatever the
                ' sales table reached.
                RollNo = 0
                PRollNo = 0


                ' DataSalView columns read by name here are RecIss, Sno, BillType, ItemName,
                ' HSNCode, Metal, Pieces, Wastage, Weight, NetWeight, Amount, Total, Tax,
                ' DiaStone, DiaWtCt and StnWt.
                With DataSalView
                    For I As Integer = StartLine To .RowCount - 2
                        ' Only R rows belong to this table. Rows with any other RecIss are passed
                        ' over, and StartLine still advances for them.
                        If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then

                            ' Sno 0 rows are main lines: they get a serial and add to the PrnP*
                            ' totals. A non-zero Sno prints only as a stone line when DiaStone is
                            ' D, and it never adds to the totals.
                            If Val(Trim(.Item("Sno", I).Value & "")) = 0 Then
                                ' Sales-return rows keep their item name, tagged [SR]. Without an
                                ' HSN code on the row, silver (Metal S) falls back to 7114 and
                                ' anything else to 7113.
                                If UCase(Trim(.Item("BillType", I).Value & "")) = "SR" Then
                                    Line(4) = ""
                                    Line1 = Trim(DataSalView.Item(0, StartLine).Value & "")
                                    Line(0) = Val(Trim(.Item("Pieces", I).Value & ""))
                                    ' Example: ItemName "RING" on a sales-return row prints as
                                    ' "[SR] RING".
                                    Line(1) = "[SR] " + Trim(.Item("ItemName", I).Value & "")
                                    If Trim(.Item("HSNCode", I).Value & "") <> "" Then
                                        Line(2) = Trim(.Item("HSNCode", I).Value & "")
                                    ElseIf UCase(Trim(.Item("Metal", I).Value & "")) = "S" Then
                                        Line(2) = RSet("7114", 4)
                                    Else
                                        Line(2) = RSet("7113", 4)
                                    End If
                                Else
                                    ' Metal sets the description and HSN for metal taken in: G and
                                    ' C both print as gold with 7108, S prints as silver with
                                    ' 7106, and any other code keeps the item name with 7106.
                                    Line(4) = Trim(.Item("Wastage", I).Value & "")
                                    Line1 = Trim(DataSalView.Item(0, StartLine).Value & "")
                                    Line(0) = Val(Trim(.Item("Pieces", I).Value & ""))
                                    If UCase(Trim(.Item("Metal", I).Value & "")) = "G" Then
                                        Line(1) = "PURCHASE OLD ORNAMENT-GOLD"

                                        Line(2) = "7108"
                                    ElseIf UCase(Trim(.Item("Metal", I).Value & "")) = "C" Then
                                        Line(1) = "PURCHASE OLD ORNAMENT-GOLD"

                                        Line(2) = "7108"
                                    ElseIf UCase(Trim(.Item("Metal", I).Value & "")) = "S" Then
                                        Line(1) = "PURCHASE OLD ORNAMENT-SILVER"

                                        Line(2) = "7106"
                                    Else
                                        Line(1) = Trim(.Item("ItemName", I).Value & "")

                                        Line(2) = "7106"
                                    End If

                                End If
                                Line(6) = ""

                                ' Serial numbers in this table come from PRollNo, replacing the
                                ' pieces value just placed in Line(0).
                                PRollNo = PRollNo + 1
                                Line(0) = PRollNo

                                ' Weight goes into Line(3) and is only summed. The Weight column
                                ' shows NetWeight from Line(5).
                                Line(3) = Trim(.Item("Weight", I).Value & "")
                                Line(5) = Trim(.Item("NetWeight", I).Value & "")
                                Line(7) = Trim(.Item("Amount", I).Value & "")
                                ' Each main row takes one row, and its cells reuse the heading
                                ' boxes, so the serial, HSN, description, net weight and amount
                                ' line up under their titles.
                                LineGap = LineGap + 1
                                Line1 = Line(0)
                                rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                                rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                                Line1 = Line(2)
                                rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 75, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                                rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 75, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                                Line1 = Line(1)
                                rtext = New RectangleF(CurX + 5 + 130, LineGap * 15 + CurY, 365, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                                rtext = New RectangleF(CurX + 5 + 130, (LineGap + 37) * 15 + CurY, 365, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)


                                Line1 = Line(5)
                                rtext = New RectangleF(CurX + 5 + 495, LineGap * 15 + CurY, 125, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                                rtext = New RectangleF(CurX + 5 + 495, (LineGap + 37) * 15 + CurY, 125, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                                Line1 = Line(7)
                                rtext = New RectangleF(CurX + 5 + 620, LineGap * 15 + CurY, 130, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                                rtext = New RectangleF(CurX + 5 + 620, (LineGap + 37) * 15 + CurY, 130, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                                ' Purchase totals go into their own PrnP* fields, kept apart from
                                ' the sales sums, and only the purchase TOTAL and summary rows
                                ' read them.
                                PrnPAmount = Val(PrnPAmount) + Val(Trim(.Item("Amount", I).Value & ""))
                                PrnPTotal = Val(PrnPTotal) + Val(Trim(.Item("Total", I).Value & ""))
                                PrnPTax = Val(PrnPTax) + Val(Trim(.Item("Tax", I).Value & ""))
                                PrnPQty = PrnPQty + Val(Trim(.Item("Pieces", I).Value & ""))
                                PrnPGrsWt = PrnPGrsWt + Val(Trim(.Item("Weight", I).Value & ""))
                                ' Wastage is summed only for rows that are not sales returns,
                                ' matching Line(4), which is empty for [SR] rows.
                                If UCase(Trim(.Item("BillType", I).Value & "")) <> "SR" Then
                                    PrnPLessWt = PrnPLessWt + Val(Trim(.Item("Wastage", I).Value & ""))
                                End If
                                PrnPNetWt = PrnPNetWt + Val(Trim(.Item("NetWeight", I).Value & ""))

                            ElseIf UCase(Trim(.Item("DiaStone", I).Value & "")) = "D" Then
                                LineGap = LineGap + 1

                                Line(0) = ""
                                Line(1) = Trim(.Item("ItemName", I).Value & "")

                                Line(2) = IIf(Val(Trim(.Item("Pieces", I).Value & "")) = 0, "", Val(Trim(.Item("Pieces", I).Value & "")) & " Pcs")
                                Line(6) = IIf(Val(Trim(.Item("DiaWtCt", I).Value & "")) = 0, IIf(Val(Trim(.Item("StnWt", I).Value & "")) = 0, "", Format(Val(Trim(.Item("StnWt", I).Value & "")), "0.000") & "Gm"), Format(Val(Trim(.Item("DiaWtCt", I).Value & "")), "0.000") & "Ct")
                                Line(4) = ""
                                Line(5) = ""
                                Line(4) = ""
                                Line(3) = Trim(.Item("Amount", I).Value & "")
                                Line(7) = ""

                                Line1 = Line(0)
                                rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                                rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                                ' Same stone line as in the sales table, but with no MetalName
                                ' prefix and no -7102 suffix.
                                Line1 = Line(1) & "(" & Line(2) & " - " & Line(6) & " - " & Line(3) & ")"
                                rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 440, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                                rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 440, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)


                                Line1 = Line(4)
                                rtext = New RectangleF(CurX + 5 + 495, LineGap * 15 + CurY, 125, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                                rtext = New RectangleF(CurX + 5 + 495, (LineGap + 37) * 15 + CurY, 125, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                                Line1 = Line(7)
                                rtext = New RectangleF(CurX + 5 + 620, LineGap * 15 + CurY, 130, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                                rtext = New RectangleF(CurX + 5 + 620, (LineGap + 37) * 15 + CurY, 130, 20)
                                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                            End If
                        End If
                        StartLine = StartLine + 1

                    Next
                End With

            End If
            ' The whole purchase table has been drawn in one pass. If it ran past row 27, the rest
            ' goes to the next page, where StartLine, now past the last row, skips the heading and
            ' the rows.
            If LineGap > 27 Then
                ' The purchase part allows rows up to 27 before breaking, two more than the 25 of
                ' the sales part.
                e.HasMorePages = True
                Exit Sub
            End If

            ' The purchase TOTAL block uses three rows like the sales one. From LineGap 20 the
            ' rule is at y = 21 * 15 + 40 = 355, the figures are on row 22, and the closing rule
            ' is at y = 385.
            LineGap = LineGap + 1
            e.Graphics.DrawLine(Pens.Gray, CurX, (LineGap * 15) + CurY + 10, 790, (LineGap * 15) + CurY + 10)
            e.Graphics.DrawLine(Pens.Gray, CurX, ((LineGap + 37) * 15) + CurY + 10, 790, ((LineGap + 37) * 15) + CurY + 10)
            Line(4) = Format(Val(PrnPLessWt), "0.000")

            Line1 = ""

            Line(0) = Val(PrnPQty)
            Line(1) = "TOTAL"
            Line(2) = ""
            Line(6) = ""
            Line(3) = Format(Val(PrnPGrsWt), "0.000")
            Line(5) = Format(Val(PrnPNetWt), "0.000")
            ' The amount total always prints, even 0.00, whereas the sales TOTAL row leaves a zero
            ' amount blank.
            Line(7) = Format(Val(PrnPAmount), "0.00")
            LineGap = LineGap + 1

            ' Only the last value given to Line1 before each DrawString is drawn. This row shows
            ' TOTAL, the net weight total and the amount total.
            Line1 = Line(0)
            Line1 = Line(2)
            Line1 = Line(1)
            rtext = New RectangleF(CurX + 5 + 130, LineGap * 15 + CurY, 365, 20)
            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
            rtext = New RectangleF(CurX + 5 + 130, (LineGap + 37) * 15 + CurY, 365, 20)
            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

            Line1 = Line(3)
            Line1 = Line(4)
            Line1 = Line(5)
            rtext = New RectangleF(CurX + 5 + 495, LineGap * 15 + CurY, 125, 20)
            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
            rtext = New RectangleF(CurX + 5 + 495, (LineGap + 37) * 15 + CurY, 125, 20)
            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

            Line1 = Line(7)
            rtext = New RectangleF(CurX + 5 + 620, LineGap * 15 + CurY, 130, 20)
            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
            rtext = New RectangleF(CurX + 5 + 620, (LineGap + 37) * 15 + CurY, 130, 20)
            e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
            LineGap = LineGap + 1
            e.Graphics.DrawLine(Pens.Gray, CurX, (LineGap * 15) + CurY + 10, 790, (LineGap * 15) + CurY + 10)
            e.Graphics.DrawLine(Pens.Gray, CurX, ((LineGap + 37) * 15) + CurY + 10, 790, ((LineGap + 37) * 15) + CurY + 10)
            ' This prints a remark the sales part left, because PURCHASE was True, or any remark
            ' when there was no sales part. It is cleared after drawing, so it appears once.
            If Trim(BillRem) <> "" Then
                LineGap = LineGap + 1

                Line1 = "Rem: " & Trim(BillRem)
                rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 545, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 545, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                BillRem = ""
            End If

            ' Checked again after the TOTAL row and remark. If the summary would start past row
            ' 27, it moves to the next page.
            If LineGap > 27 Then
                e.HasMorePages = True
                Exit Sub
            End If



            ' Line(2) is blanked only here. The IGST and CGST/SGST branches below do not reassign
            ' it, so this reset is what keeps their 250-to-325 box empty.
            Line(0) = ""
            Line(1) = ""
            Line(2) = ""
            Line(3) = ""
            Line(4) = ""
            Line(5) = ""
            Line(6) = ""
            ' The purchase TOTAL row is inside this block, so it prints only when PrnPTax is not
            ' zero. Discount and round off below print on their own.
            If Val(PrnPTax) <> 0 Then
                If IGST = True Then
                    Line(0) = ""
                    Line(1) = ""
                    Line(3) = ""
                    Line(4) = ""
                    Line(5) = ""
                    Line(6) = "IGST 3 % "
                    Line(7) = IIf(Val(PrnPTax) = 0, "", Format(Val(PrnPTax), "0.00"))

                    LineGap = LineGap + 1
                    Line1 = Line(0)
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(1)
                    rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(2)
                    rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(6)

                    rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                    Line1 = Line(7)
                    ' Purchase summary amounts are right-aligned in a box starting at x + 585, not
                    ' x + 645 as in the sales summary.
                    rtext = New RectangleF(CurX + 5 + 585, LineGap * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 585, (LineGap + 37) * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                Else
                    Line(0) = ""
                    Line(1) = ""

                    Line(3) = ""
                    Line(4) = ""
                    Line(5) = ""
                    ' This uses the same label rule as the sales summary: PTaxPer 12 gives 6 % and
                    ' any other value gives 1.5 %.
                    If PTaxPer = 12 Then
                        Line(6) = "CGST 6 % "
                    Else
                        Line(6) = "CGST 1.5 % "
                    End If
                    ' Example: PrnPTax 300 prints 150.00 on this CGST row and again on the SGST
                    ' row.
                    Line(7) = IIf(Val(PrnPTax) = 0, "", Format(Val(PrnPTax) / 2, "0.00"))

                    LineGap = LineGap + 1
                    Line1 = Line(0)
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(1)
                    rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(2)
                    rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(6)

                    rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                    Line1 = Line(7)
                    rtext = New RectangleF(CurX + 5 + 585, LineGap * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 585, (LineGap + 37) * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                    Line(0) = ""
                    Line(1) = ""

                    Line(3) = ""
                    Line(4) = ""
                    Line(5) = ""
                    If PTaxPer = 12 Then
                        Line(6) = "SGST 6 % "
                    Else
                        Line(6) = "SGST 1.5 % "
                    End If
                    Line(7) = IIf(Val(PrnPTax) = 0, "", Format(Val(PrnPTax) / 2, "0.00"))

                    LineGap = LineGap + 1
                    Line1 = Line(0)
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(1)
                    rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(2)
                    rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(6)

                    rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                    Line1 = Line(7)
                    rtext = New RectangleF(CurX + 5 + 585, LineGap * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 585, (LineGap + 37) * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                End If

                Line(0) = ""
                Line(1) = ""
                Line(2) = ""
                Line(3) = ""
                Line(4) = ""
                Line(5) = ""
                Line(6) = "TOTAL"

                ' The TOTAL shows PrnPTotal, the sum of the Total column over main received rows.
                ' It is blank only when that sum is exactly 0.
                Line(7) = IIf(Val(PrnPTotal) = 0, "", Format(Val(PrnPTotal), "0.00"))

                LineGap = LineGap + 1
                Line1 = Line(0)
                rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(1)
                rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(2)
                rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(6)
                rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                Line1 = Line(7)
                rtext = New RectangleF(CurX + 5 + 585, LineGap * 15 + CurY, 105, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 585, (LineGap + 37) * 15 + CurY, 105, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


            End If


            ' Once the purchase heading has run on a bill with SALES True, PrnDiscount and
            ' PrnRndOff are zero. On such a bill the discount, round-off and BILL AMOUNT rows
            ' below do not appear.
            If Val(PrnDiscount) <> 0 Then
                Line(0) = ""
                Line(1) = ""
                Line(2) = ""
                Line(3) = ""
                Line(4) = ""
                Line(5) = ""
                Line(6) = "DISCOUNT"
                ' Example: PrnDiscount 250 prints as 250.00 in the amount box at offset 585.
                Line(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))

                Line1 = Line(0) & " " & Line(1) & " " & Line(2) & " " & Line(3) & " " & Line(4) & " " & Line(6) & " " & Line(7)
                LineGap = LineGap + 1
                Line1 = Line(0)
                rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(1)
                rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(2)
                rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(6)
                rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                Line1 = Line(7)
                rtext = New RectangleF(CurX + 5 + 585, LineGap * 15 + CurY, 105, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 585, (LineGap + 37) * 15 + CurY, 105, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


            End If
            If Val(PrnRndOff) <> 0 Then
                Line(0) = ""
                Line(1) = ""
                Line(2) = ""
                Line(3) = ""
                Line(4) = ""
                Line(5) = ""
                Line(6) = "ROUND OFF"
                ' Round off prints with its sign flipped, matching BILL AMOUNT below, which
                ' subtracts it. Example: PrnRndOff 0.40 shows as -0.40, and PrnPTotal 20000.00
                ' then gives a bill amount of 19999.60.
                Line(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * (-1), "0.00"))

                LineGap = LineGap + 1
                Line1 = Line(0)
                rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(1)
                rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(2)
                rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(6)
                rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                Line1 = Line(7)
                rtext = New RectangleF(CurX + 5 + 585, LineGap * 15 + CurY, 105, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 585, (LineGap + 37) * 15 + CurY, 105, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
            End If

            ' With neither a discount nor a round off, the Else branch draws nothing and only
            ' stores TotPurchaseAmount.
            If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                Line(0) = ""
                Line(1) = ""
                Line(2) = ""
                Line(3) = ""
                Line(4) = ""
                Line(5) = ""
                Line(6) = "BILL AMOUNT"
                ' Purchase bill amount = total - round off - discount. It is blank when the result
                ' is exactly 0.
                Line(7) = IIf(Val(PrnPTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnPTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00"))

                LineGap = LineGap + 1
                Line1 = Line(0)
                rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                Line1 = Line(1)
                rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(2)
                rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                Line1 = Line(6)
                rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                Line1 = Line(7)
                rtext = New RectangleF(CurX + 5 + 585, LineGap * 15 + CurY, 105, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                rtext = New RectangleF(CurX + 5 + 585, (LineGap + 37) * 15 + CurY, 105, 20)
                e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                LineGap = LineGap + 1

                e.Graphics.DrawLine(Pens.Gray, CurX, (LineGap * 15) + CurY + 10, 790, (LineGap * 15) + CurY + 10)
                e.Graphics.DrawLine(Pens.Gray, CurX, ((LineGap + 37) * 15) + CurY + 10, 790, ((LineGap + 37) * 15) + CurY + 10)
                ' The same value is stored in both branches, so TotPurchaseAmount is always set
                ' once this part runs.
                TotPurchaseAmount = Format(Val(PrnPTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")


                Line(0) = ""
                Line(1) = ""
                Line(2) = ""
                Line(3) = ""
                Line(4) = ""
                Line(5) = ""
            Else
                ' With both figures zero, this is just PrnPTotal, e.g. 20000 stores "20000.00".
                TotPurchaseAmount = Format(Val(PrnPTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")


            End If


            If (LineGap + DataColl.Rows.Count - 2) > 25 Then
                e.HasMorePages = True


            End If
            ' DataColl holds the payment lines. Each row gives one printed row, read from Details,
            ' RecIss and Amounts, with text only in the label and amount cells.
            With DataColl
                For I As Integer = 0 To .RowCount - 2
                    ' Slots 0 to 5 are blanked on each pass, so the boxes left of the label draw
                    ' nothing.
                    Line(0) = ""
                    Line(1) = ""
                    Line(2) = ""
                    Line(3) = ""
                    Line(4) = ""
                    Line(5) = ""

                    Line1 = Trim(.Item(0, 0).Value & "")

                    Line(6) = Trim(.Item("Details", I).Value & "")

                    ' Payment rows. R rows print with the sign flipped, and a CASH R row reads TO
                    ' PAY. Other rows keep the amount text as entered, and CASH reads CASH
                    ' RECEIVED. Example: an R row of 1500 prints as -1500.00.
                    If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                        If UCase(Trim(Line(6))) = "CASH" Then
                            Line(6) = "TO PAY"
                            Line(7) = Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00")
                        Else
                            Line(7) = Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00")
                        End If
                    Else
                        If UCase(Trim(Line(6))) = "CASH" Then
                            Line(6) = "CASH RECEIVED"
                        End If

                        Line(7) = Trim(.Item("Amounts", I).Value & "")
                    End If

                    Line1 = Line(0)
                    ' Each payment adds one row. For example, three payments after a summary that
                    ' ended on row 20 fill rows 21 to 23.
                    LineGap = LineGap + 1
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(1)
                    rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(2)
                    rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)


                    Line1 = Line(6)
                    rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                    ' Amounts are right-aligned in the box from offset 585, the same box the
                    ' purchase summary uses, so the payments continue its amount column.
                    Line1 = Line(7)
                    rtext = New RectangleF(CurX + 5 + 585, LineGap * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 585, (LineGap + 37) * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                Next
                ' PURCHASE is cleared only here, after the payment rows that follow a purchase
                ' part. The remark test in the sales part reads this flag.
                PURCHASE = False
            End With
        Else
            ' With no purchase part, the payment rows follow the sales summary and line up with
            ' its amount column at x + 645. After a purchase part they use x + 585.
            With DataColl
                For I As Integer = 0 To .RowCount - 2
                    Line(0) = ""
                    Line(1) = ""
                    Line(2) = ""
                    Line(3) = ""
                    Line(4) = ""
                    Line(5) = ""

                    Line1 = Trim(.Item(0, 0).Value & "")

                    Line(6) = Trim(.Item("Details", I).Value & "")

                    ' The R and non-R rules match the payment loop above. A change to how payments
                    ' are labelled or signed has to be made in both loops.
                    If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                        If UCase(Trim(Line(6))) = "CASH" Then
                            Line(6) = "TO PAY"
                            Line(7) = Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00")
                        Else
                            Line(7) = Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00")
                        End If
                    Else
                        If UCase(Trim(Line(6))) = "CASH" Then
                            Line(6) = "CASH RECEIVED"
                        End If
                        Line(7) = Trim(.Item("Amounts", I).Value & "")
                    End If

                    Line1 = Line(0)
                    LineGap = LineGap + 1
                    rtext = New RectangleF(CurX + 5, LineGap * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5, (LineGap + 37) * 15 + CurY, 50, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(1)
                    rtext = New RectangleF(CurX + 5 + 55, LineGap * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 55, (LineGap + 37) * 15 + CurY, 195, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)

                    Line1 = Line(2)
                    rtext = New RectangleF(CurX + 5 + 250, LineGap * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)
                    rtext = New RectangleF(CurX + 5 + 250, (LineGap + 37) * 15 + CurY, 75, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf)


                    Line1 = Line(6)
                    rtext = New RectangleF(CurX + 5 + 325, LineGap * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 325, (LineGap + 37) * 15 + CurY, 260, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)

                    Line1 = Line(7)
                    rtext = New RectangleF(CurX + 5 + 645, LineGap * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)
                    rtext = New RectangleF(CurX + 5 + 645, (LineGap + 37) * 15 + CurY, 105, 20)
                    e.Graphics.DrawString(Line1, prtFontAL, Brushes.Black, rtext, sf1)


                Next
            End With
        End If
        LineGap = 27
        ' The estimate is complete; this page ends the print job.
        e.HasMorePages = False

    End Sub

End Class
