' Draws one printed page of an order-delivery or estimate bill each time the print document raises
' PrintPage, reading rows from the DataSalView and DataColl grids and from form-level totals. Each
' call draws the rate block and the customer address, then the issue rows (RecIss not "R") while
' SalesP is set, then the receipt rows (RecIss "R") as a purchase or exchange section while
' PURCHASE is set, then the payment rows from DataColl. Table rows are fixed-width strings built
' with LSet and RSet and drawn in Lucida Console, so the columns line up; row n is drawn at y = n
' * 20 + 30. StartLine, PURCHASE and the Prn* running totals are form fields shared between calls,
' so a page break resumes the sales rows where the previous page stopped while the totals keep
' growing. TxtPrintFormat "EQ" switches the headings to estimate wording, and conset.compcode
' selects some HSN codes and amount columns.
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles one page. Returning with e.HasMorePages = True makes the print document call it
    ''' again for the next page. Locals start fresh on each call, so only form fields such as
    ''' StartLine, the Prn* totals and PURCHASE carry state from one page to the next.
    ''' </summary>
    Private Sub SKPrint1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint1.PrintPage
        Dim Cnt As Integer
        Dim RemItems As Boolean = False
        Dim TPrnLine As Integer = 30    'Initial Margin
        Dim TIndent As Integer = 60      'left margin
        ' tprnline1 counts 20-unit rows. Every draw below places text at y = tprnline1 * 20 +
        ' TPrnLine, so row 10 lands at y = 230.
        Dim tprnline1 As Integer = 0
        Dim i As Pen
        Dim TSFDetails As StringFormat
        Dim TSFAmount As StringFormat
        Dim TSFTitle As StringFormat
        TSFDetails = New StringFormat
        TSFDetails.Alignment = StringAlignment.Near
        TSFDetails.FormatFlags = StringFormatFlags.LineLimit
        TSFAmount = New StringFormat
        TSFAmount.Alignment = StringAlignment.Far
        TSFAmount.FormatFlags = StringFormatFlags.LineLimit
        TSFTitle = New StringFormat
        TSFTitle.Alignment = StringAlignment.Center
        TSFTitle.FormatFlags = StringFormatFlags.LineLimit
        Dim Txth As New RectangleF(80, 0, 150, 15)

        Dim fnt6 As Font
        Dim fnt6b As Font
        Dim fnt8 As Font
        Dim fnt8b As Font
        Dim fnt9 As Font
        Dim fnt9b As Font
        Dim fnt10 As Font
        Dim fnt10b As Font
        Dim fnt11 As Font
        Dim fnt11b As Font
        Dim fnt12 As Font
        Dim fnt12b As Font
        Dim fnt14 As Font
        Dim fnt14b As Font
        Dim fnt16b As Font
        Dim BILLHead As Font
        Dim drawFont As Font
        Dim drawBrush As SolidBrush
        i = New Pen(Color.Black, 1)
        fnt6 = New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        fnt6b = New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        fnt8 = New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        fnt8b = New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        fnt9 = New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        fnt9b = New Font("BebasNeue-Bold", 9, FontStyle.Bold)
        fnt10 = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        fnt10b = New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        fnt11 = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        fnt11b = New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        fnt12 = New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        fnt12b = New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        fnt14 = New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        fnt14b = New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        fnt16b = New Font("Times New Roman", 16, FontStyle.Bold)
        BILLHead = New Font("Lucida Console", 10, FontStyle.Bold)
        drawBrush = New SolidBrush(Color.Black)
        Dim CustomerDetails As String = ""
        Dim tarray() As String
        Dim amt As Double
        ' The rate block starts on row 10 (6 + 4), which leaves the top of the page above y = 230
        ' unprinted.
        tprnline1 = 6
        tprnline1 = tprnline1 + 4
        Dim Rsnew As SqlClient.SqlDataReader
        ' The labels are padded to the same width so the colons line up in the monospaced Lucida
        ' Console font. The rates print with two decimals.
        CustomerDetails = "Gold Rate   : " + Format(PrnGRate, "0.00")
        ' Text is placed with its top-left corner at x = TIndent + 10 = 70 and the current row's
        ' y.
        e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 10, (tprnline1 * 20) + TPrnLine)
        tprnline1 = tprnline1 + 1
        CustomerDetails = "Silver Rate : " + Format(PrnSRate, "0.00")
        e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 10, (tprnline1 * 20) + TPrnLine)
        tprnline1 = tprnline1 + 1
        CustomerDetails = "BillNo      : " + PrnBillNo
        e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 10, (tprnline1 * 20) + TPrnLine)
        tprnline1 = tprnline1 + 1
        CustomerDetails = "Bill Date   : " + PrnBillDate
        e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 10, (tprnline1 * 20) + TPrnLine)
        ' Back to row 6 so that the customer block, which also adds 4, starts on row 10 beside the
        ' rate block at x = 410 rather than below it.
        tprnline1 = 6

        ' The customer is looked up from the TCusCode cell of the first grid row. Val turns an
        ' empty or non-numeric code into 0, so the query still runs and finds no match unless a
        ' customer has code 0.
        Rsnew = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), MainCon)
        ' With no customer row the address block is skipped, but the counter still moves to row
        ' 10. With a customer it moves one further row for each non-blank address line, so the
        ' table starts on row 12 at the earliest.
        If Rsnew.Read = True Then
            BILLHead = New Font("Lucida Console", 12, FontStyle.Bold)
            tprnline1 = tprnline1 + 4
            ' The name is drawn on the same row as the gold rate. Each following line is drawn
            ' only when it has text, and only those lines move the counter down, so blank fields
            ' leave no gaps.
            CustomerDetails = "Mr/Ms : " & Rsnew!Cusname & ""
            e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 350, (tprnline1 * 20) + TPrnLine)
            BILLHead = New Font("Lucida Console", 9, FontStyle.Bold)
            CustomerDetails = Trim(Rsnew!Cof & "")
            If Trim(CustomerDetails) <> "" Then
                tprnline1 = tprnline1 + 1
                ' Address lines use TxtAmount's font, so changing that text box's font also
                ' changes the printed address.
                e.Graphics.DrawString(CustomerDetails, TxtAmount.Font, Brushes.Black, TIndent + 350, (tprnline1 * 20) + TPrnLine)
            End If
            CustomerDetails = IIf(Trim(Rsnew!DoorNo & "") = "", "", Trim(Rsnew!DoorNo & "") & ",") & IIf(Trim(Rsnew!add1 & "") = "", "", Rsnew!add1 & "" & ", ") & IIf(Trim(Rsnew!add2 & "") = "", "", Rsnew!add2 & "" & ", ")
            If Trim(CustomerDetails) <> "" Then
                tprnline1 = tprnline1 + 1
                e.Graphics.DrawString(CustomerDetails, TxtAmount.Font, Brushes.Black, TIndent + 350, (tprnline1 * 20) + TPrnLine)
            End If
            CustomerDetails = Trim(Rsnew!add3 & "")
            If Trim(CustomerDetails) <> "" Then
                tprnline1 = tprnline1 + 1
                e.Graphics.DrawString(CustomerDetails, TxtAmount.Font, Brushes.Black, TIndent + 350, (tprnline1 * 20) + TPrnLine)
            End If
            ' Area, city and pincode are joined around a fixed hyphen, so with all three blank the
            ' text is just "-", which the next check treats as empty. With a blank area, city
            ' "Town" and no pincode, the line prints "Town-".
            CustomerDetails = IIf(Trim(Rsnew!area & "") = "", "", Rsnew!area & "" & ", ") & (Rsnew!city & "") & "-" & (Rsnew!Pincode & "")
            If Trim(CustomerDetails) <> "" And Trim(CustomerDetails) <> "-" Then
                tprnline1 = tprnline1 + 1
                e.Graphics.DrawString(CustomerDetails, TxtAmount.Font, Brushes.Black, TIndent + 350, (tprnline1 * 20) + TPrnLine)
            End If
            CustomerDetails = Rsnew!Cell & ""
            If Trim(CustomerDetails) <> "" Then
                tprnline1 = tprnline1 + 1
                e.Graphics.DrawString(CustomerDetails, TxtAmount.Font, Brushes.Black, TIndent + 350, (tprnline1 * 20) + TPrnLine)
            End If
            ' The "GSTIN : " prefix is added only when drawing, so the emptiness test works on the
            ' raw value.
            CustomerDetails = Trim(Rsnew!GstNos & "")
            If Trim(CustomerDetails) <> "" Then
                tprnline1 = tprnline1 + 1
                e.Graphics.DrawString("GSTIN : " & CustomerDetails, TxtAmount.Font, Brushes.Black, TIndent + 350, (tprnline1 * 20) + TPrnLine)
            End If
        Else
            tprnline1 = tprnline1 + 4
        End If
        ' tarray holds the cells of one table row, indices 0 to 10. Each row below sets the cells
        ' it uses before joining them.
        ReDim tarray(10)
        ' Two blank rows separate the address block from the section title.
        tprnline1 = tprnline1 + 2
        BILLHead = New Font("Lucida Console", 9, FontStyle.Bold)

        amt = 0
        'Printing Sales Details
        If SalesP = True Then
            ' Any print format other than "EQ" (compared trimmed and upper-cased) prints the ORDER
            ' DELIVERY title at x = 310. "EQ" prints the estimate number at the left and an
            ' ESTIMATE title.
            If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                CustomerDetails = "ORDER DELIVERY"
                BILLHead = New Font("Lucida Console", 12, FontStyle.Bold)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 250, (tprnline1 * 20) + TPrnLine)
            Else
                ' LSet pads to 20 characters and also cuts longer text, so a long bill number is
                ' shortened here.
                CustomerDetails = LSet("EstimateNo: " & PrnBillNo, 20)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
                CustomerDetails = "ESTIMATE"
                BILLHead = New Font("Lucida Console", 12, FontStyle.Bold)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 300, (tprnline1 * 20) + TPrnLine)
            End If
            BILLHead = New Font("Lucida Console", 9, FontStyle.Bold)
            tprnline1 = tprnline1 + 1
            ' Rules run in grey from x = 33 to 760, the full width of the table.
            e.Graphics.DrawLine(Pens.Gray, TIndent - 27, (tprnline1 * 20) + TPrnLine, 760, (tprnline1 * 20) + TPrnLine)
            ' Item rows use Qty 7, Description 24, HSN 4, Gross Wt 14, Stone Wt 10, Net Wt 10 and
            ' Amount 13 characters, joined by single spaces into 88 characters. The amount
            ' therefore fills characters 75 to 87, and every summary row below is padded so its
            ' figure lands there too.
            tarray(0) = LSet("Qty", 7)
            tarray(1) = LSet("Description", 24)
            tarray(2) = RSet("HSN", 4)
            tarray(6) = RSet("Gross Wt", 14)
            tarray(3) = RSet("Stone Wt", 10)
            tarray(4) = RSet("Net Wt", 10)
            tarray(7) = RSet("Amount", 13)

            ' Cells are joined in the order 0, 1, 2, 6, 3, 4, 7, so Gross Wt is kept in tarray(6)
            ' yet prints before Stone Wt.
            CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(6) & " " & tarray(3) & " " & tarray(4) & " " & tarray(7)
            tprnline1 = tprnline1 + 1
            BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
            tprnline1 = tprnline1 + 1
            e.Graphics.DrawLine(Pens.Gray, TIndent - 27, (tprnline1 * 20) + TPrnLine, 760, (tprnline1 * 20) + TPrnLine)
            Cnt = 0
            ' The last grid row is never visited (RowCount - 2). Starting at StartLine lets a
            ' continuation page pick up after the last row handled on the previous page. The
            ' bounds are fixed when the loop begins.
            For Cnt = StartLine To DataSalView.RowCount - 2
                ' Receipt rows (RecIss "R") are left for the purchase section, but they still
                ' advance StartLine.
                If UCase(Trim(DataSalView.Item("RecIss", Cnt).Value & "")) <> "R" Then
                    ' A row with Sno 0 prints as a full item line. A row with a non-zero Sno
                    ' prints only when DiaStone is "D", as a sub-line, and any other row prints
                    ' nothing.
                    If Val(Trim(DataSalView.Item("Sno", Cnt).Value & "")) = 0 Then
                        CustomerDetails = Trim(DataSalView.Item(0, StartLine).Value & "")
                        ' Pieces goes through Val, so a blank or text count prints as 0.
                        tarray(0) = LSet(Val(Trim(DataSalView.Item("Pieces", Cnt).Value & "")), 7)
                        tarray(1) = LSet(Trim(DataSalView.Item("ItemName", Cnt).Value & ""), 24)
                        ' HSN defaults to 7113. For the four listed company codes, silver with
                        ' SubCode 529 and gold with SubCode 300 get other codes.
                        tarray(2) = RSet("7113", 4)
                        ' The company code is trimmed and upper-cased before comparing, so case
                        ' and surrounding spaces don't matter.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                            If UCase(Trim(DataSalView.Item("Metal", Cnt).Value & "")) = "S" And Val(Trim(DataSalView.Item("SubCode", Cnt).Value & "")) = 529 Then
                                tarray(2) = RSet("7104", 4)
                            ElseIf UCase(Trim(DataSalView.Item("Metal", Cnt).Value & "")) = "G" And Val(Trim(DataSalView.Item("SubCode", Cnt).Value & "")) = 300 Then
                                tarray(2) = RSet("7118", 4)
                            End If
                        End If
                        tarray(6) = RSet(Trim(DataSalView.Item("Weight", Cnt).Value & ""), 14)
                        tarray(4) = RSet(Trim(DataSalView.Item("Wastage", Cnt).Value & ""), 10)
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                            If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                                amt = Val(Val(Val(DataSalView.Item("Wastage", Cnt).Value & "") * Val(DataSalView.Item("Rate", Cnt).Value & "")) + Val(DataSalView.Item("MakCharge", Cnt).Value & "")) - Val(DataSalView.Item("Discount", Cnt).Value & "")
                            Else
                                amt = Val(Val(Val(DataSalView.Item("Wastage", Cnt).Value & "") * Val(DataSalView.Item("Rate", Cnt).Value & "")) + Val(DataSalView.Item("MakCharge", Cnt).Value & "") + Val(DataSalView.Item("Tax", Cnt).Value & "")) - Val(DataSalView.Item("Discount", Cnt).Value & "")
                            End If
                        Else
                            amt = Val(Val(Val(DataSalView.Item("Wastage", Cnt).Value & "") * Val(DataSalView.Item("Rate", Cnt).Value & "")) + Val(DataSalView.Item("MakCharge", Cnt).Value & "")) - Val(DataSalView.Item("Discount", Cnt).Value & "")
                        End If

                        If Val(Trim(DataSalView.Item("Weight", Cnt).Value & "")) < 8.5 Or UCase(Trim(DataSalView.Item("Metal", Cnt).Value & "")) <> "G" Then
                            tarray(5) = RSet(Format(Val(amt), "0.00"), 10)
                        Else
                            amt = Val(amt) / Val(Val(DataSalView.Item("Weight", Cnt).Value & "") * Val(DataSalView.Item("Rate", Cnt).Value & ""))
                            amt = Format(Val(amt) * 100, "0.00")
                            tarray(5) = RSet(Format(Val(amt), "0.00") & "%", 10)
                        End If
                        tarray(5) = Space(10)
                        ' Net Wt and Stone Wt print NetWeight and LessWeight as the grid holds
                        ' them, right-aligned but not reformatted.
                        tarray(4) = RSet(Trim(DataSalView.Item("NetWeight", Cnt).Value & ""), 10)
                        tarray(3) = RSet(Trim(DataSalView.Item("LessWeight", Cnt).Value & ""), 10)
                        ' The Amount column shows the grid's Amount, except on an "EQ" estimate
                        ' for the four listed company codes, which shows Total instead. The totals
                        ' row uses the same rule.
                        If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                                tarray(7) = RSet(Trim(DataSalView.Item("Amount", Cnt).Value & ""), 13)
                            Else
                                tarray(7) = RSet(Trim(DataSalView.Item("Amount", Cnt).Value & ""), 13)
                            End If
                        Else
                            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                                tarray(7) = RSet(Trim(DataSalView.Item("Total", Cnt).Value & ""), 13)
                            Else
                                tarray(7) = RSet(Trim(DataSalView.Item("Amount", Cnt).Value & ""), 13)
                            End If
                        End If

                        CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(6) & " " & tarray(3) & " " & tarray(4) & " " & tarray(7)
                        ' None of the Prn* sums is zeroed before this loop, so they keep growing
                        ' across continuation pages and give whole-bill figures in the totals row.
                        ' They must therefore be zero when a print job begins. For example, rows
                        ' with Amount 1000 and 2500.50 leave PrnAmount at 3500.5.
                        PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", Cnt).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", Cnt).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", Cnt).Value & ""))
                        PrnSQty = PrnSQty + Val(Trim(DataSalView.Item("Pieces", Cnt).Value & ""))
                        PrnSGrsWt = PrnSGrsWt + Val(Trim(DataSalView.Item("Weight", Cnt).Value & ""))
                        PrnSLessWt = PrnSLessWt + Val(Trim(DataSalView.Item("LessWeight", Cnt).Value & ""))
                        PrnSNetWt = PrnSNetWt + Val(Trim(DataSalView.Item("NetWeight", Cnt).Value & ""))
                        tprnline1 = tprnline1 + 1
                        BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                        ' Each item line is drawn at x = 65, one row below the previous line.
                        e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
                    ElseIf UCase(Trim(DataSalView.Item("DiaStone", Cnt).Value & "")) = "D" Then
                        ' A diamond sub-line leaves every column blank except Description, which
                        ' holds the item name and its amount together, cut to 24 characters. Its
                        ' values are not added to any Prn* total.
                        tarray(0) = LSet("", 7)
                        tarray(1) = LSet(Trim(DataSalView.Item("ItemName", Cnt).Value & "") & " " & Trim(DataSalView.Item("Amount", Cnt).Value & ""), 24)
                        tarray(2) = RSet("", 4)
                        tarray(6) = RSet("", 14)
                        tarray(4) = RSet("", 10)
                        tarray(5) = RSet("", 10)
                        tarray(4) = RSet("", 10)
                        tarray(3) = RSet("", 10)
                        tarray(7) = RSet("", 13)
                        CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(6) & " " & tarray(3) & " " & tarray(4) & " " & tarray(7)
                        tprnline1 = tprnline1 + 1
                        BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
                    End If

                End If
                ' StartLine moves past every visited row, whether printed or not, so the next page
                ' never repeats a row.
                StartLine = StartLine + 1
                ' Once a row lands below row 40 (y = 830) the page counts as full. The next call
                ' redraws the header blocks and continues from StartLine, so the totals and later
                ' sections are drawn only on the page where this loop finishes.
                If tprnline1 > 40 Then
                    e.HasMorePages = True   'New page
                    Return
                End If
            Next
            tprnline1 = tprnline1 + 1
            ' The closing rule sits 10 units lower than a row boundary so it clears the last item
            ' line.
            e.Graphics.DrawLine(Pens.Gray, TIndent - 27, (tprnline1 * 20) + TPrnLine + 10, 760, (tprnline1 * 20) + TPrnLine + 10)
            CustomerDetails = ""
            ' In the totals row, quantity and the three weights come from the running sums, with
            ' weights at three decimals. For example, gross weights 4.25 and 10.5 print as 14.750.
            tarray(0) = LSet(Val(PrnSQty), 7)
            tarray(1) = LSet("TOTAL", 24)
            tarray(2) = RSet("", 4)
            tarray(6) = RSet(Format(Val(PrnSGrsWt), "0.000"), 14)
            tarray(4) = RSet(Format(Val(PrnSNetWt), "0.000"), 10)
            tarray(5) = RSet("", 10)
            tarray(3) = RSet(Format(Val(PrnSLessWt), "0.000"), 10)
            If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    ' A zero total leaves the Amount cell blank instead of printing 0.00.
                    tarray(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                Else
                    tarray(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                End If
            Else
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    tarray(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                Else
                    tarray(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                End If
            End If

            CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(6) & " " & tarray(3) & " " & tarray(4) & " " & tarray(7)
            tprnline1 = tprnline1 + 1
            BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
            tprnline1 = tprnline1 + 1
            e.Graphics.DrawLine(Pens.Gray, TIndent - 27, (tprnline1 * 20) + TPrnLine + 10, 760, (tprnline1 * 20) + TPrnLine + 10)
            ' Summary rows split the space as 4, 24, 7, 14 and 10 characters, then a 10-character
            ' label in tarray(6) and the 13-character figure in tarray(7), 88 characters in all.
            ' The label fills characters 64 to 73 and the figure lines up under Amount.
            tarray(0) = LSet("", 4)
            tarray(1) = LSet("", 24)
            tarray(2) = RSet("", 7)
            tarray(3) = RSet("", 14)
            tarray(4) = RSet("", 10)
            tarray(5) = RSet("", 10)
            tarray(6) = LSet("", 10)
            ' The discount line appears only when PrnDiscount is non-zero, and its figure is shown
            ' as a positive value.
            If Val(PrnDiscount) <> 0 Then
                tarray(0) = LSet("", 4)
                tarray(1) = LSet("", 24)
                tarray(2) = RSet("", 7)
                tarray(3) = RSet("", 14)
                tarray(4) = RSet("", 10)
                tarray(5) = RSet("", 10)
                tarray(6) = LSet("Discount", 10)
                tarray(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(6) & " " & tarray(7)
                tprnline1 = tprnline1 + 1
                BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
            End If

            ' Tax, round-off and bill amount lines print only for non-"EQ" formats and only when
            ' PrnTax is non-zero. Otherwise the section ends at the totals row and any discount
            ' line.
            If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                If Val(PrnTax) <> 0 Then
                    tprnline1 = tprnline1 + 1
                    BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    tarray(0) = LSet("", 4)
                    tarray(1) = LSet("", 24)
                    tarray(2) = RSet("", 7)
                    tarray(3) = LSet("", 14)
                    tarray(4) = RSet("", 10)
                    tarray(5) = RSet("", 10)
                    ' LSet to 10 characters cuts the 11-character label down to "CGST 1.5 %". The
                    ' tax total is split evenly between CGST and SGST, so PrnTax 300 prints 150.00
                    ' on each line.
                    tarray(6) = LSet("CGST 1.5 % ", 10)
                    tarray(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(6) & " " & tarray(7)
                    ' The CGST line uses the row advanced to above. The counter moves once more
                    ' before the SGST line is drawn.
                    e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
                    tprnline1 = tprnline1 + 1
                    tarray(0) = LSet("", 4)
                    tarray(1) = LSet("", 24)
                    tarray(2) = RSet("", 7)
                    tarray(3) = LSet("", 14)
                    tarray(4) = RSet("", 10)
                    tarray(5) = RSet("", 10)
                    tarray(6) = LSet("SGST 1.5 % ", 10)
                    tarray(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(6) & " " & tarray(7)
                    e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
                    If Val(PrnRndOff) <> 0 Then
                        tarray(0) = LSet("", 4)
                        tarray(1) = LSet("", 24)
                        tarray(2) = RSet("", 7)
                        tarray(3) = RSet("", 14)
                        tarray(4) = RSet("", 10)
                        tarray(5) = RSet("", 10)
                        tarray(6) = LSet("Round Off", 10)
                        tarray(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                        CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(6) & " " & tarray(7)
                        tprnline1 = tprnline1 + 1
                        BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
                    End If
                    ' With a discount or a round-off, BillAmount = PrnTotal + PrnRndOff -
                    ' PrnDiscount, e.g. 10000 + 0.40 - 100 = 9900.40, and a zero result leaves the
                    ' cell blank.
                    If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                        tarray(0) = LSet("", 4)
                        tarray(1) = LSet("", 24)
                        tarray(2) = RSet("", 7)
                        tarray(3) = RSet("", 14)
                        tarray(4) = RSet("", 10)
                        tarray(5) = RSet("", 10)
                        tarray(6) = LSet("BillAmount", 10)
                        tarray(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                        CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(6) & " " & tarray(7)
                        tprnline1 = tprnline1 + 1
                        BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)

                        tprnline1 = tprnline1 + 1
                        e.Graphics.DrawLine(Pens.Gray, TIndent - 27, (tprnline1 * 20) + TPrnLine + 10, 760, (tprnline1 * 20) + TPrnLine + 10)
                        ' The same figure is stored as text with two decimals. When the purchase
                        ' section runs later, it overwrites TotPurchaseAmount.
                        TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                    Else
                        tarray(0) = LSet("", 4)
                        tarray(1) = LSet("", 24)
                        tarray(2) = RSet("", 7)
                        tarray(3) = RSet("", 14)
                        tarray(4) = RSet("", 10)
                        tarray(5) = RSet("", 10)
                        tarray(6) = LSet("Total", 10)
                        tarray(7) = RSet(IIf((Val(PrnTotal) + Val(PrnDiscount)) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00")), 13)
                        CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(6) & " " & tarray(7)
                        tprnline1 = tprnline1 + 1
                        BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)

                    End If
                End If
            End If
            ' TotSalesAmount uses the same formula as BillAmount and is set even for estimates and
            ' tax-free bills.
            TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
        End If
        'Printing Purchase Details
        amt = 0
        ' Only the amount, tax and total sums are cleared before the receipt rows. Quantity and
        ' weight sums are kept per section, in the PrnS* and PrnP* fields.
        PrnAmount = 0
        PrnTax = 0
        PrnTotal = 0
        If PURCHASE = True Then
            ' The heading depends on SALES. Without sales it is a stand-alone purchase with its
            ' own bill number and date; with sales it is an EXCHANGE block, or a purchase estimate
            ' for "EQ".
            If SALES = False Then
                tprnline1 = tprnline1 + 1
                BILLHead = New Font("Lucida Console", 9, FontStyle.Bold)
                If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                    ' In a stand-alone purchase the bill number prints at the left of the title
                    ' row and the title at x = 360.
                    CustomerDetails = LSet("BillNo   : " & PrnBillNo, 20)
                    e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
                    BILLHead = New Font("Lucida Console", 12, FontStyle.Bold)
                    CustomerDetails = "PURCHASE"
                    e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 300, (tprnline1 * 20) + TPrnLine)
                Else
                    CustomerDetails = LSet("Estimate No : " & PrnBillNo, 20)
                    e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
                    BILLHead = New Font("Lucida Console", 12, FontStyle.Bold)
                    CustomerDetails = "PURCHASE ESTIMATE"
                    e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 350, (tprnline1 * 20) + TPrnLine)
                End If
                BILLHead = New Font("Lucida Console", 9, FontStyle.Bold)
                ' The date is right-aligned in 23 characters at x = 660, so it ends near the right
                ' edge of the table.
                CustomerDetails = RSet("Date : " & PrnBillDate, 23)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 600, (tprnline1 * 20) + TPrnLine)
                tprnline1 = tprnline1 + 1
                e.Graphics.DrawLine(Pens.Gray, TIndent - 27, (tprnline1 * 20) + TPrnLine, 760, (tprnline1 * 20) + TPrnLine)
            Else
                tprnline1 = tprnline1 + 1
                BILLHead = New Font("Lucida Console", 9, FontStyle.Bold)
                If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                    BILLHead = New Font("Lucida Console", 12, FontStyle.Bold)
                    CustomerDetails = "EXCHANGE"
                    e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 300, (tprnline1 * 20) + TPrnLine)
                Else
                    CustomerDetails = LSet("Estimate No : " & PrnBillNo, 20)
                    e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
                    BILLHead = New Font("Lucida Console", 12, FontStyle.Bold)
                    CustomerDetails = "PURCHASE ESTIMATE"
                    e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 350, (tprnline1 * 20) + TPrnLine)
                End If
                BILLHead = New Font("Lucida Console", 9, FontStyle.Bold)
                tprnline1 = tprnline1 + 1
                e.Graphics.DrawLine(Pens.Gray, TIndent - 27, (tprnline1 * 20) + TPrnLine, 760, (tprnline1 * 20) + TPrnLine)
            End If
            BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
            ' The purchase header joins indices 0 to 5 and then 7 in order: Gross Wt in tarray(3),
            ' Less Wt in tarray(4) and Net Wt in tarray(5). tarray(6) is blanked but left out of
            ' the row.
            tarray(0) = LSet("Qty", 7)
            tarray(1) = LSet("Description", 24)
            tarray(2) = RSet("HSN", 4)
            tarray(6) = RSet("", 10)
            tarray(3) = RSet("Gross Wt", 14)
            tarray(4) = RSet("Less Wt", 10)
            tarray(5) = RSet("Net Wt", 10)
            tarray(7) = RSet("Amount", 13)

            CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(5) & " " & tarray(7)
            tprnline1 = tprnline1 + 1
            BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
            tprnline1 = tprnline1 + 1
            e.Graphics.DrawLine(Pens.Gray, TIndent - 27, (tprnline1 * 20) + TPrnLine, 760, (tprnline1 * 20) + TPrnLine)
            PrnTax = 0
            ' When the bill also has sales, their discount and round-off are cleared so they don't
            ' reappear in the purchase summary. These form fields stay zero after this point.
            If SALES = True Then
                PrnDiscount = 0
                PrnRndOff = 0
            End If
            ' The receipt loop always scans the whole grid from row 0, again skipping the last
            ' row, and leaves StartLine just past the last row scanned.
            StartLine = 0
            For Cnt = StartLine To DataSalView.RowCount - 2
                If UCase(Trim(DataSalView.Item("RecIss", Cnt).Value & "")) = "R" Then
                    ' Rows with BillType "SR" print a blank Less Wt cell. Other receipt rows show
                    ' Wastage there.
                    If UCase(Trim(DataSalView.Item("BillType", Cnt).Value & "")) = "SR" Then
                        tarray(4) = RSet("", 10)
                    Else
                        tarray(4) = RSet(Trim(DataSalView.Item("Wastage", Cnt).Value & ""), 10)
                    End If
                    CustomerDetails = Trim(DataSalView.Item(0, StartLine).Value & "")
                    tarray(0) = LSet(Val(Trim(DataSalView.Item("Pieces", Cnt).Value & "")), 7)
                    ' Gold and silver receipts print a fixed worn-out description, and other
                    ' metals print their item name. HSN is always 7106 in this section.
                    If UCase(Trim(DataSalView.Item("Metal", Cnt).Value & "")) = "G" Then
                        tarray(1) = LSet("WORN OUT GOLD", 24)
                    ElseIf UCase(Trim(DataSalView.Item("Metal", Cnt).Value & "")) = "S" Then
                        tarray(1) = LSet("WORN OUT SILVER", 24)
                    Else
                        tarray(1) = LSet(Trim(DataSalView.Item("ItemName", Cnt).Value & ""), 24)
                    End If
                    tarray(2) = RSet("7106", 4)
                    tarray(6) = RSet("", 10)
                    tarray(3) = RSet(Trim(DataSalView.Item("Weight", Cnt).Value & ""), 14)
                    tarray(5) = RSet(Trim(DataSalView.Item("NetWeight", Cnt).Value & ""), 10)
                    tarray(7) = RSet(Trim(DataSalView.Item("Amount", Cnt).Value & ""), 13)

                    CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(5) & " " & tarray(7)
                    PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", Cnt).Value & ""))
                    PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", Cnt).Value & ""))
                    PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", Cnt).Value & ""))
                    PrnPQty = PrnPQty + Val(Trim(DataSalView.Item("Pieces", Cnt).Value & ""))
                    PrnPGrsWt = PrnPGrsWt + Val(Trim(DataSalView.Item("Weight", Cnt).Value & ""))
                    ' The less-weight sum adds Wastage for each receipt row.
                    PrnPLessWt = PrnPLessWt + Val(Trim(DataSalView.Item("Wastage", Cnt).Value & ""))
                    PrnPNetWt = PrnPNetWt + Val(Trim(DataSalView.Item("NetWeight", Cnt).Value & ""))
                    tprnline1 = tprnline1 + 1
                    BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
                End If
                StartLine = StartLine + 1
            Next
            ' This page check runs only after every receipt row has been drawn, so receipt rows
            ' are not split between pages. A full page stops before the totals and asks for
            ' another page.
            If tprnline1 > 40 Then
                e.HasMorePages = True   'New page
                Return
            End If
            tprnline1 = tprnline1 + 1
            e.Graphics.DrawLine(Pens.Gray, TIndent - 27, (tprnline1 * 20) + TPrnLine + 10, 760, (tprnline1 * 20) + TPrnLine + 10)
            ' In the receipt totals row the amount is always printed, even when it is zero.
            tarray(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)
            CustomerDetails = ""
            tarray(0) = LSet(Val(PrnPQty), 7)
            tarray(1) = LSet("TOTAL", 24)
            tarray(2) = RSet("", 4)
            tarray(6) = RSet("", 10)
            tarray(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
            tarray(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
            tarray(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)

            CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(5) & " " & tarray(7)
            tprnline1 = tprnline1 + 1
            BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
            tprnline1 = tprnline1 + 1
            e.Graphics.DrawLine(Pens.Gray, TIndent - 27, (tprnline1 * 20) + TPrnLine + 10, 760, (tprnline1 * 20) + TPrnLine + 10)
            tarray(0) = LSet("", 4)
            tarray(1) = LSet("", 24)
            tarray(2) = RSet("", 7)
            tarray(3) = RSet("", 14)
            tarray(4) = RSet("", 10)
            tarray(5) = RSet("", 10)
            tarray(6) = LSet("", 10)

            ' The purchase tax block prints the CGST and SGST halves and then a Total of PrnTotal,
            ' only when tax is non-zero. tarray(2) still holds seven spaces from above, and the
            ' widths of 21, 1 and 1 keep the line at 88 characters.
            If Val(PrnTax) <> 0 Then
                tprnline1 = tprnline1 + 1
                BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                tarray(0) = LSet("", 4)
                tarray(1) = LSet("", 24)
                tarray(3) = LSet("", 21)
                tarray(4) = RSet("", 1)
                tarray(5) = RSet("", 1)
                tarray(6) = LSet("CGST 1.5 % ", 10)
                tarray(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(5) & " " & tarray(6) & " " & tarray(7)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
                tprnline1 = tprnline1 + 1
                tarray(0) = LSet("", 4)
                tarray(1) = LSet("", 24)
                tarray(3) = LSet("", 21)
                tarray(4) = RSet("", 1)
                tarray(5) = RSet("", 1)
                tarray(6) = LSet("SGST 1.5 % ", 10)
                tarray(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(5) & " " & tarray(6) & " " & tarray(7)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
                tarray(0) = LSet("", 4)
                tarray(1) = LSet("", 24)
                tarray(2) = RSet("", 7)
                tarray(3) = RSet("", 14)
                tarray(4) = RSet("", 10)
                tarray(5) = RSet("", 10)
                tarray(6) = LSet("Total", 10)
                tarray(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(6) & " " & tarray(7)
                tprnline1 = tprnline1 + 1
                BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)

            End If
            ' A discount line prints only when PrnDiscount is non-zero. With sales on the bill it
            ' was cleared above, so this applies to stand-alone purchases.
            If Val(PrnDiscount) <> 0 Then
                tarray(0) = LSet("", 4)
                tarray(1) = LSet("", 24)
                tarray(2) = RSet("", 7)
                tarray(3) = RSet("", 14)
                tarray(4) = RSet("", 10)
                tarray(5) = RSet("", 10)
                tarray(6) = LSet("Discount", 10)
                tarray(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(6) & " " & tarray(7)
                tprnline1 = tprnline1 + 1
                BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
            End If
            If Val(PrnRndOff) <> 0 Then
                tarray(0) = LSet("", 4)
                tarray(1) = LSet("", 24)
                tarray(2) = RSet("", 7)
                tarray(3) = RSet("", 14)
                tarray(4) = RSet("", 10)
                tarray(5) = RSet("", 10)
                tarray(6) = LSet("Round Off", 10)
                ' Round-off prints with its sign reversed because the purchase bill amount
                ' subtracts it, so PrnRndOff 0.30 prints as -0.30.
                tarray(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format((Val(PrnRndOff) * -1), "0.00")), 13)
                CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(6) & " " & tarray(7)
                tprnline1 = tprnline1 + 1
                BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
            End If
            If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                tarray(0) = LSet("", 4)
                tarray(1) = LSet("", 24)
                tarray(2) = RSet("", 7)
                tarray(3) = RSet("", 14)
                tarray(4) = RSet("", 10)
                tarray(5) = RSet("", 10)
                tarray(6) = LSet("BillAmount", 10)
                ' The purchase BillAmount is PrnTotal - PrnRndOff - PrnDiscount, e.g. 5000 - 0.30
                ' - 50 = 4949.70.
                tarray(7) = RSet(IIf((Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)

                CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(6) & " " & tarray(7)
                tprnline1 = tprnline1 + 1
                BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)

                tprnline1 = tprnline1 + 1
                e.Graphics.DrawLine(Pens.Gray, TIndent - 27, (tprnline1 * 20) + TPrnLine + 10, 760, (tprnline1 * 20) + TPrnLine + 10)
                ' The same figure is kept as text with two decimals and is spelled out on the next
                ' line.
                TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                tarray(0) = LSet("", 4)
                tarray(1) = LSet("", 24)
                tarray(2) = RSet("", 7)
                tarray(3) = RSet("", 14)
                tarray(4) = RSet("", 10)
                tarray(5) = RSet("", 10)
                ' The amount in words uses the whole-number value, rounded by Format "0" and made
                ' positive, so -1234.56 is spelled from 1235. A zero amount gives a blank line.
                If Val(TotPurchaseAmount) > 0 Then
                    ' conset.SKPer is cast to SKINDIAN._SKINDIANFORMAT for its NoToWord method.
                    ' The words are wrapped in brackets and padded or cut to 74 characters.
                    tarray(0) = LSet("(" & CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                ElseIf Val(TotPurchaseAmount) < 0 Then
                    tarray(0) = LSet("(" & CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                Else
                    tarray(0) = LSet("", 74)
                End If
                CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(6) & " " & tarray(7)
                tprnline1 = tprnline1 + 1
                BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
            Else
                ' Without a discount or round-off, the stored and spelled amount is just PrnTotal,
                ' and no BillAmount line is printed.
                TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                tarray(0) = LSet("", 4)
                tarray(1) = LSet("", 24)
                tarray(2) = RSet("", 7)
                tarray(3) = RSet("", 14)
                tarray(4) = RSet("", 10)
                tarray(5) = RSet("", 10)
                If Val(TotPurchaseAmount) > 0 Then
                    tarray(0) = LSet("(" & CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                ElseIf Val(TotPurchaseAmount) < 0 Then
                    tarray(0) = LSet("(" & CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                Else
                    tarray(0) = LSet("", 74)
                End If
                CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(4) & " " & tarray(6) & " " & tarray(7)
                tprnline1 = tprnline1 + 1
                BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)

            End If
            ' Payment rows from DataColl, again skipping its last row, follow the purchase
            ' section. Each line uses widths 4, 13, 7 and 14, then a 32-character label and the
            ' 13-character amount, 88 characters in all, so amounts line up with the columns
            ' above.
            For Cnt = 0 To DataColl.RowCount - 2
                tarray(0) = LSet("", 4)
                tarray(1) = LSet("", 13)
                tarray(2) = RSet("", 7)
                tarray(3) = RSet("", 14)
                tarray(4) = RSet("", 10)
                tarray(5) = RSet("", 10)
                CustomerDetails = Trim(DataColl.Item(0, 0).Value & "")
                tarray(6) = RSet(Trim(DataColl.Item("Details", Cnt).Value & ""), 32)
                ' The label is matched trimmed and upper-cased. For rows marked "R" the amount
                ' prints negated and CASH becomes TO PAY. For other rows the amount prints as
                ' stored and CASH becomes CASH RECEIVED. ORDER becomes ORDER ADVANCE ADJUST either
                ' way, and other labels print unchanged.
                If UCase(Trim(DataColl.Item("RecIss", Cnt).Value & "")) = "R" Then
                    If UCase(Trim(tarray(6))) = "CASH" Then
                        tarray(6) = RSet("TO PAY", 32)
                        tarray(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Cnt).Value & "")) * -1, "0.00"), 13)
                    ElseIf UCase(Trim(tarray(6))) = "ORDER" Then
                        tarray(6) = RSet("ORDER ADVANCE ADJUST", 32)
                        tarray(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Cnt).Value & "")) * -1, "0.00"), 13)
                    Else
                        tarray(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Cnt).Value & "")) * -1, "0.00"), 13)
                    End If
                Else
                    If UCase(Trim(tarray(6))) = "CASH" Then
                        tarray(6) = RSet("CASH RECEIVED", 32)
                    ElseIf UCase(Trim(tarray(6))) = "ORDER" Then
                        tarray(6) = RSet("ORDER ADVANCE ADJUST", 32)
                    End If
                    ' Non-"R" amounts print as the raw cell text, not reformatted to two decimals.
                    tarray(7) = RSet(Trim(DataColl.Item("Amounts", Cnt).Value & ""), 13)
                End If
                CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(6) & " " & tarray(7)
                tprnline1 = tprnline1 + 1
                BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
            Next
            ' Clearing PURCHASE sends any later call to the Else branch, which prints only the
            ' payment rows and not the purchase section again.
            PURCHASE = False
        Else
            ' Without a purchase section, the payment rows follow the sales summary directly, with
            ' the same labels and signs as above.
            For Cnt = 0 To DataColl.RowCount - 2
                tarray(0) = LSet("", 4)
                tarray(1) = LSet("", 13)
                tarray(2) = RSet("", 7)
                tarray(3) = RSet("", 14)
                tarray(4) = RSet("", 10)
                tarray(5) = RSet("", 10)
                CustomerDetails = Trim(DataColl.Item(0, 0).Value & "")
                tarray(6) = RSet(Trim(DataColl.Item("Details", Cnt).Value & ""), 32)
                If UCase(Trim(DataColl.Item("RecIss", Cnt).Value & "")) = "R" Then
                    If UCase(Trim(tarray(6))) = "CASH" Then
                        tarray(6) = RSet("TO PAY", 32)
                        tarray(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Cnt).Value & "")) * -1, "0.00"), 13)
                    ElseIf UCase(Trim(tarray(6))) = "ORDER" Then
                        tarray(6) = RSet("ORDER ADVANCE ADJUST", 32)
                        tarray(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Cnt).Value & "")) * -1, "0.00"), 13)
                    Else
                        tarray(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Cnt).Value & "")) * -1, "0.00"), 13)
                    End If
                Else
                    If UCase(Trim(tarray(6))) = "CASH" Then
                        tarray(6) = RSet("CASH RECEIVED", 32)
                    ElseIf UCase(Trim(tarray(6))) = "ORDER" Then
                        tarray(6) = RSet("ORDER ADVANCE ADJUST", 32)
                    End If
                    tarray(7) = RSet(Trim(DataColl.Item("Amounts", Cnt).Value & ""), 13)
                End If
                CustomerDetails = tarray(0) & " " & tarray(1) & " " & tarray(2) & " " & tarray(3) & " " & tarray(6) & " " & tarray(7)
                tprnline1 = tprnline1 + 1
                BILLHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(CustomerDetails, BILLHead, Brushes.Black, TIndent + 5, (tprnline1 * 20) + TPrnLine)
            Next
        End If

        tprnline1 = 52    'Total No.of Lines
        ' Reaching this point means every section fit on the page, so the job ends after this
        ' page.
        e.HasMorePages = False

    End Sub

End Class
