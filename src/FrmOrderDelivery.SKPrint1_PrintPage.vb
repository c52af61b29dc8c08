' Prints a jewellery order-delivery receipt one page at a time: the gold and silver rates and bill
' details, then a customer block read from the customer table, then the item and payment sections.
' The item rows come from the DataSalView grid and the payment rows from DataColl. When SalesP is
' set it prints the sales rows with their totals, tax, discount and round-off lines. When PURCHASE
' is set it prints the purchase rows with their own totals and the amount in words, and unless a
' page break cuts it short it ends with the payment rows. The running sums and the StartLine row
' cursor are not declared in the method, so their values carry from one PrintPage call to the
' next, and a page break resumes at the row that did not fit. The EQ print format and four listed
' company codes change the headings and which grid column fills the Amount column.
Imports SKCLASS
Imports System.Drawing.Printing
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports System.Drawing.Image
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the whole receipt in one pass on a grid of 20-unit rows. Row N lands at y = N * 20 +
    ''' STopMargin, so row 10 prints at y = 230. HasMorePages is set to True only when a section's
    ''' item rows run past row 40.
    ''' </summary>
    Private Sub SKPrint1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint1.PrintPage
        Dim StringF As StringFormat, rectF As RectangleF
        Dim myPen As Pen
        Dim SalesStartP As Integer
        Dim Font8R As Font, Font8B As Font, Font9R As Font, Font9B As Font, Font10R As Font, Font10B As Font
        Dim Font11R As Font, Font11B As Font, Font12R As Font, Font12B As Font, Font13R As Font, Font13B As Font
        Dim Font18R As Font, Font10M As Font, SolidBrush1 As SolidBrush
        Dim Font16B As Font, Font18B As Font, Temp As String, Aprint As Boolean, StringFR As StringFormat
        Dim PrintLineNo As Integer
        Dim Line As String
        Dim rsP As SqlClient.SqlDataReader, LineAmount As Double, STopMargin As Integer
        Dim R As Integer
        Temp = ""
        Aprint = False
        ' STopMargin shifts every row down by 30 units, and SalesStartP = 60 is the base x
        ' position: most text starts at SalesStartP + 5 = 65 and the horizontal rules start at
        ' SalesStartP - 27 = 33.
        STopMargin = 30
        SalesStartP = 60 : PrintLineNo = 0
        StringF = New StringFormat : StringF.Alignment = StringAlignment.Near
        StringF.FormatFlags = StringFormatFlags.LineLimit
        StringFR = New StringFormat : StringFR.Alignment = StringAlignment.Far
        StringFR.FormatFlags = StringFormatFlags.LineLimit
        '
        StringF = New StringFormat : StringF.Alignment = StringAlignment.Center
        StringF.FormatFlags = StringFormatFlags.LineLimit
        rectF = New RectangleF(80, 0, 150, 15)
        myPen = New Pen(Drawing.Color.Black, 1)
        Font8R = New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        Font8B = New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        Font9R = New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        Font9B = New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        Font10R = New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        Font10B = New Font("BebasNeue-Bold", 9, FontStyle.Bold)
        Font11R = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        Font11B = New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        Font12R = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        Font12B = New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        Font13R = New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        Font13B = New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        Font18R = New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        Font18B = New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        Font16B = New Font("Times New Roman", 16, FontStyle.Bold)
        ' Font10M carries nearly all receipt text and is replaced with new 9 or 12 pt instances
        ' whenever the size or weight changes; Lucida Console is monospaced, which the
        ' space-padded columns and aligned colons rely on.
        Font10M = New Font("Lucida Console", 10, FontStyle.Bold)
        SolidBrush1 = New SolidBrush(Drawing.Color.Black)
        ' Rows 0 to 9 stay empty, and the rates and bill details take rows 10 to 13.
        PrintLineNo = 6
        PrintLineNo = PrintLineNo + 4
        Temp = "Gold Rate   : " + Format(PrnGRate, "0.00")
        e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 10), CInt(PrintLineNo * 20 + STopMargin))
        PrintLineNo = PrintLineNo + 1
        Temp = "Silver Rate : " + Format(PrnSRate, "0.00")
        e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 10), CInt(PrintLineNo * 20 + STopMargin))
        PrintLineNo = PrintLineNo + 1
        Temp = "BillNo      : " + PrnBillNo
        e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 10), CInt(PrintLineNo * 20 + STopMargin))
        PrintLineNo = PrintLineNo + 1
        Temp = "Bill Date   : " + PrnBillDate
        e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 10), CInt(PrintLineNo * 20 + STopMargin))
        ' Going back to row 6 lets the customer block start on the same row 10 as the rates, in a
        ' second column at x = SalesStartP + 350 = 410.
        PrintLineNo = 6
        ' The customer code is taken from the TCusCode cell of the first grid row; Val turns a
        ' blank or non-numeric cell into 0, so the query then looks up customer code 0.
        rsP = conset.SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
        ' Only the first matching record is read, and each optional detail line below moves down a
        ' row only when its text is non-blank, so missing fields leave no empty rows.
        If rsP.Read = True Then
            ' The name alone prints at 12 pt; the detail lines use the TxtAmount text box's font
            ' rather than Font10M.
            Font10M = New Font("Lucida Console", 12, FontStyle.Bold)
            PrintLineNo = PrintLineNo + 4
            Temp = "Mr/Ms : " & rsP!Cusname & ""
            e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 350), CInt(PrintLineNo * 20 + STopMargin))
            Font10M = New Font("Lucida Console", 9, FontStyle.Bold)
            Temp = Trim(rsP!Cof & "")
            If Trim(Temp) <> "" Then
                PrintLineNo = PrintLineNo + 1
                e.Graphics.DrawString(Temp, TxtAmount.Font, Brushes.Black, CInt(SalesStartP + 350), CInt(PrintLineNo * 20 + STopMargin))
            End If
            ' Joins door number, first and second address lines, dropping blank parts; door 12
            ' with add1 X and an empty add2 gives "12,X, ".
            Temp = IIf(Trim(rsP!DoorNo & "") = "", "", Trim(rsP!DoorNo & "") + ",") & IIf(Trim(rsP!add1 & "") = "", "", rsP!add1 & "" & ", ") & IIf(Trim(rsP!add2 & "") = "", "", rsP!add2 & "" & ", ")
            If Trim(Temp) <> "" Then
                PrintLineNo = PrintLineNo + 1
                e.Graphics.DrawString(Temp, TxtAmount.Font, Brushes.Black, CInt(SalesStartP + 350), CInt(PrintLineNo * 20 + STopMargin))
            End If
            Temp = Trim(rsP!add3 & "")
            If Trim(Temp) <> "" Then
                PrintLineNo = PrintLineNo + 1
                e.Graphics.DrawString(Temp, TxtAmount.Font, Brushes.Black, CInt(SalesStartP + 350), CInt(PrintLineNo * 20 + STopMargin))
            End If
            ' City and pincode are always joined by a hyphen, so when area, city and pincode are
            ' all empty the text is just "-", which the check below treats as blank.
            Temp = IIf(Trim(rsP!area & "") = "", "", rsP!area & "" & ", ") & rsP!city & "" & "-" & rsP!Pincode & ""
            If Trim(Temp) <> "" And Trim(Temp) <> "-" Then
                PrintLineNo = PrintLineNo + 1
                e.Graphics.DrawString(Temp, TxtAmount.Font, Brushes.Black, CInt(SalesStartP + 350), CInt(PrintLineNo * 20 + STopMargin))
            End If
            Temp = rsP!Cell & ""
            If Trim(Temp) <> "" Then
                PrintLineNo = PrintLineNo + 1
                e.Graphics.DrawString(Temp, TxtAmount.Font, Brushes.Black, CInt(SalesStartP + 350), CInt(PrintLineNo * 20 + STopMargin))
            End If
            Temp = Trim(rsP!GstNos & "")
            If Trim(Temp) <> "" Then
                PrintLineNo = PrintLineNo + 1
                e.Graphics.DrawString("GSTIN : " & Temp, TxtAmount.Font, Brushes.Black, CInt(SalesStartP + 350), CInt(PrintLineNo * 20 + STopMargin))
            End If
        Else
            ' Without a customer record the name row is still reserved, so the sections below
            ' start from row 10 either way.
            PrintLineNo = PrintLineNo + 4
        End If
        rsP.Close()
        ' Delimiters holds the padded column slots (indexes 0 to 10) that each printed line is
        ' joined from; slots are reused from line to line and keep their last value until
        ' reassigned.
        Dim Delimiters() As String = New String(10) {}
        ' Two rows of space follow the customer block; with no optional customer lines the section
        ' heading lands on row 12, y = 270.
        PrintLineNo = PrintLineNo + 2
        Font10M = New Font("Lucida Console", 9, FontStyle.Bold)
        LineAmount = 0
        ' The whole sales section depends on SalesP; when it is not set, printing goes straight to
        ' the purchase or payment part.
        If SalesP = True Then
            ' Any format other than EQ (compared trimmed and upper-case) prints the ORDER DELIVERY
            ' heading; EQ prints an estimate number at the left and an ESTIMATE heading.
            If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                Temp = "ORDER DELIVERY"
                Font10M = New Font("Lucida Console", 12, FontStyle.Bold)
                e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 250), CInt(PrintLineNo * 20 + STopMargin))
            Else
                ' LSet pads or cuts to 20 characters; the 12-character prefix leaves room for 8
                ' characters of the bill number.
                Temp = LSet("EstimateNo: " & PrnBillNo, 20)
                e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                Temp = "ESTIMATE"
                Font10M = New Font("Lucida Console", 12, FontStyle.Bold)
                e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 300), CInt(PrintLineNo * 20 + STopMargin))
            End If
            Font10M = New Font("Lucida Console", 9, FontStyle.Bold)
            PrintLineNo = PrintLineNo + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, CInt(SalesStartP - 27), CInt(PrintLineNo * 20 + STopMargin), 760, CInt(PrintLineNo * 20 + STopMargin))
            ' Widths 7, 24, 4, 14, 10, 10 and 13 plus six separating spaces make an 88-character
            ' line whose Amount column starts at character 75; the slots are filled out of index
            ' order and joined as 0, 1, 2, 6, 3, 4, 7.
            Delimiters(0) = LSet("Qty", 7)
            Delimiters(1) = LSet("Description", 24)
            Delimiters(2) = RSet("HSN", 4)
            Delimiters(6) = RSet("Gross Wt", 14)
            Delimiters(3) = RSet("Stone Wt", 10)
            Delimiters(4) = RSet("Net Wt", 10)
            Delimiters(7) = RSet("Amount", 13)
            ' Titles are padded exactly like the values under them, Qty and Description
            ' left-aligned and the numeric columns right-aligned, so titles and values share the
            ' same edges.
            Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(6) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(7)
            PrintLineNo = PrintLineNo + 1
            Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
            PrintLineNo = PrintLineNo + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, CInt(SalesStartP - 27), CInt(PrintLineNo * 20 + STopMargin), 760, CInt(PrintLineNo * 20 + STopMargin))
            ' R runs from StartLine to the second-to-last grid row, so the final grid row is never
            ' printed. StartLine advances in step with R, so when a page break returns early it
            ' still names the row that did not fit, and the next PrintPage call begins there.
            For R = StartLine To DataSalView.RowCount - 2
                ' The limit is checked before a row is drawn: at PrintLineNo 40 one more row still
                ' prints on row 41 (y = 850), and at 41 the page ends; with no optional customer
                ' lines the rows start at row 16, so 26 item rows fit.
                If PrintLineNo > 40 Then
                    e.HasMorePages = True
                    Return
                End If
                ' Only rows whose RecIss is R print in this loop; the other rows are skipped but
                ' still advance StartLine.
                If UCase(Trim(DataSalView.Item("RecIss", R).Value & "")) = "R" Then
                    ' An Sno of 0 or blank marks a main item line that prints in full and adds to
                    ' the totals; a non-zero Sno marks a sub-line that prints only as a diamond
                    ' description.
                    If Val(Trim(DataSalView.Item("Sno", R).Value & "")) = 0 Then
                        Temp = Trim(DataSalView.Item(0, StartLine).Value & "")
                        ' The piece count goes through Val, so a blank cell prints as 0.
                        Delimiters(0) = LSet(Val(Trim(DataSalView.Item("Pieces", R).Value & "")), 7)
                        Delimiters(1) = LSet(Trim(DataSalView.Item("ItemName", R).Value & ""), 24)
                        ' The HSN column defaults to 7113; for the four listed company codes,
                        ' silver with SubCode 529 and gold with SubCode 300 get their own codes.
                        Delimiters(2) = RSet("7113", 4)
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                            If UCase(Trim(DataSalView.Item("Metal", R).Value & "")) = "S" And Val(Trim(DataSalView.Item("SubCode", R).Value & "")) = 529 Then
                                Delimiters(2) = RSet("7104", 4)
                            ElseIf UCase(Trim(DataSalView.Item("Metal", R).Value & "")) = "G" And Val(Trim(DataSalView.Item("SubCode", R).Value & "")) = 300 Then
                                Delimiters(2) = RSet("7118", 4)
                            End If
                        End If
                        Delimiters(6) = RSet(Trim(DataSalView.Item("Weight", R).Value & ""), 14)
                        Delimiters(4) = RSet(Trim(DataSalView.Item("Wastage", R).Value & ""), 10)
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                            If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                                LineAmount = Val(DataSalView.Item("Wastage", R).Value & "") * Val(DataSalView.Item("Rate", R).Value & "") + Val(DataSalView.Item("MakCharge", R).Value & "") - Val(DataSalView.Item("Discount", R).Value & "")
                            Else
                                LineAmount = Val(DataSalView.Item("Wastage", R).Value & "") * Val(DataSalView.Item("Rate", R).Value & "") + Val(DataSalView.Item("MakCharge", R).Value & "") + Val(DataSalView.Item("Tax", R).Value & "") - Val(DataSalView.Item("Discount", R).Value & "")
                            End If
                        Else
                            LineAmount = Val(DataSalView.Item("Wastage", R).Value & "") * Val(DataSalView.Item("Rate", R).Value & "") + Val(DataSalView.Item("MakCharge", R).Value & "") - Val(DataSalView.Item("Discount", R).Value & "")
                        End If
                        If Val(Trim(DataSalView.Item("Weight", R).Value & "")) < 8.5 Or UCase(Trim(DataSalView.Item("Metal", R).Value & "")) <> "G" Then
                            Delimiters(5) = RSet(Format(Val(LineAmount), "0.00"), 10)
                        Else
                            LineAmount = Val(LineAmount) / Val(Val(DataSalView.Item("Weight", R).Value & "") * Val(DataSalView.Item("Rate", R).Value & ""))
                            LineAmount = Format(Val(LineAmount) * 100, "0.00")
                            Delimiters(5) = RSet(Format(Val(LineAmount), "0.00") + "%", 10)
                        End If
                        Delimiters(5) = Space(10)
                        ' NetWeight and LessWeight fill the Net Wt and Stone Wt columns, under the
                        ' matching header titles.
                        Delimiters(4) = RSet(Trim(DataSalView.Item("NetWeight", R).Value & ""), 10)
                        Delimiters(3) = RSet(Trim(DataSalView.Item("LessWeight", R).Value & ""), 10)
                        ' The Amount column shows the row's Amount cell in every case except the
                        ' EQ format for the four listed companies, where it shows the row's Total
                        ' cell.
                        If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                                Delimiters(7) = RSet(Trim(DataSalView.Item("Amount", R).Value & ""), 13)
                            Else
                                Delimiters(7) = RSet(Trim(DataSalView.Item("Amount", R).Value & ""), 13)
                            End If
                        Else
                            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                                Delimiters(7) = RSet(Trim(DataSalView.Item("Total", R).Value & ""), 13)
                            Else
                                Delimiters(7) = RSet(Trim(DataSalView.Item("Amount", R).Value & ""), 13)
                            End If
                        End If
                        Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(6) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(7)
                        ' This method never zeroes the quantity and weight sums, and it clears
                        ' PrnAmount, PrnTax and PrnTotal only after the sales section, so rows
                        ' drawn on earlier pages stay in the totals printed on the last page.
                        PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", R).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", R).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", R).Value & ""))
                        PrnSQty = PrnSQty + Val(Trim(DataSalView.Item("Pieces", R).Value & ""))
                        PrnSGrsWt = PrnSGrsWt + Val(Trim(DataSalView.Item("Weight", R).Value & ""))
                        PrnSLessWt = PrnSLessWt + Val(Trim(DataSalView.Item("LessWeight", R).Value & ""))
                        PrnSNetWt = PrnSNetWt + Val(Trim(DataSalView.Item("NetWeight", R).Value & ""))
                        PrintLineNo = PrintLineNo + 1
                        e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                    Else
                        ' A sub-line prints only when DiaStone is D. Its item name and amount
                        ' share the 24-character description column, where longer text is cut,
                        ' every other column is blank, and nothing is added to the totals.
                        If UCase(Trim(DataSalView.Item("DiaStone", R).Value & "")) = "D" Then
                            Delimiters(0) = LSet("", 7)
                            Delimiters(1) = LSet(Trim(DataSalView.Item("ItemName", R).Value & "") + " " + Trim(DataSalView.Item("Amount", R).Value & ""), 24)
                            Delimiters(2) = RSet("", 4)
                            Delimiters(6) = RSet("", 14)
                            Delimiters(4) = RSet("", 10)
                            Delimiters(5) = RSet("", 10)
                            Delimiters(4) = RSet("", 10)
                            Delimiters(3) = RSet("", 10)
                            Delimiters(7) = RSet("", 13)
                            Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(6) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(7)
                            PrintLineNo = PrintLineNo + 1
                            e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                        End If
                    End If
                End If
                ' StartLine grows for every grid row, printed or not, so it always names the next
                ' row to consider.
                StartLine = StartLine + 1
            Next R

            ' The limit is checked again so the totals block is not started past row 40; the next
            ' page redraws the header and column titles and, with StartLine past every row, goes
            ' straight to the totals.
            If PrintLineNo > 40 Then
                e.HasMorePages = True
                Return
            End If
            PrintLineNo = PrintLineNo + 1
            ' Rules under the item rows sit 10 units below their row, halfway to the next one.
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, CInt(SalesStartP - 27), CInt(PrintLineNo * 20 + STopMargin + 10), 760, CInt(PrintLineNo * 20 + STopMargin + 10))

            Temp = ""
            ' The TOTAL row takes the quantity and the three weights from the running sums, with
            ' the weights shown to three decimals; the amount is left blank when its sum is 0.
            Delimiters(0) = LSet(Val(PrnSQty), 7)
            Delimiters(1) = LSet("TOTAL", 24)
            Delimiters(2) = RSet("", 4)
            Delimiters(6) = RSet(Format(Val(PrnSGrsWt), "0.000"), 14)
            Delimiters(4) = RSet(Format(Val(PrnSNetWt), "0.000"), 10)
            Delimiters(5) = RSet("", 10)
            Delimiters(3) = RSet(Format(Val(PrnSLessWt), "0.000"), 10)
            ' The total amount follows the row rule: PrnTotal for the EQ format with the four
            ' listed companies, PrnAmount otherwise.
            If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    Delimiters(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                Else
                    Delimiters(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                End If
            Else
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    Delimiters(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                Else
                    Delimiters(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                End If
            End If
            Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(6) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(7)
            PrintLineNo = PrintLineNo + 1
            Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
            PrintLineNo = PrintLineNo + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, CInt(SalesStartP - 27), CInt(PrintLineNo * 20 + STopMargin + 10), 760, CInt(PrintLineNo * 20 + STopMargin + 10))
            ' Footer lines use slots 0 to 6 with widths 4, 24, 7, 14, 10 and 10; joined as 0, 1,
            ' 2, 3, 4, 6, 7 they put the 10-character label at character 64 and the amount at 75,
            ' under the Amount column.
            Delimiters(0) = LSet("", 4)
            Delimiters(1) = LSet("", 24)
            Delimiters(2) = RSet("", 7)
            Delimiters(3) = RSet("", 14)
            Delimiters(4) = RSet("", 10)
            Delimiters(5) = RSet("", 10)
            Delimiters(6) = LSet("", 10)
            ' The discount line prints whenever PrnDiscount is non-zero, in either print format.
            If PrnDiscount <> 0 Then
                Delimiters(0) = LSet("", 4)
                Delimiters(1) = LSet("", 24)
                Delimiters(2) = RSet("", 7)
                Delimiters(3) = RSet("", 14)
                Delimiters(4) = RSet("", 10)
                Delimiters(5) = RSet("", 10)
                Delimiters(6) = LSet("Discount", 10)
                Delimiters(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(6) + " " + Delimiters(7)
                PrintLineNo = PrintLineNo + 1
                Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
            End If
            ' The tax, round-off and closing total lines print only outside the EQ format and only
            ' when the summed Tax is non-zero; with zero tax no closing total line prints.
            If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                If PrnTax <> 0 Then
                    ' The row advances before the CGST line and again before the SGST line, so the
                    ' two print on consecutive rows.
                    PrintLineNo = PrintLineNo + 1
                    Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                    Delimiters(0) = LSet("", 4)
                    Delimiters(1) = LSet("", 24)
                    Delimiters(2) = RSet("", 7)
                    Delimiters(3) = LSet("", 14)
                    Delimiters(4) = RSet("", 10)
                    Delimiters(5) = RSet("", 10)
                    ' LSet cuts the label to 10 characters, and the CGST and SGST lines each show
                    ' half of PrnTax, so 1,500.00 of tax prints as 750.00 on each line.
                    Delimiters(6) = LSet("CGST 1.5 % ", 10)
                    Delimiters(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(6) + " " + Delimiters(7)
                    e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                    PrintLineNo = PrintLineNo + 1
                    Delimiters(0) = LSet("", 4)
                    Delimiters(1) = LSet("", 24)
                    Delimiters(2) = RSet("", 7)
                    Delimiters(3) = LSet("", 14)
                    Delimiters(4) = RSet("", 10)
                    Delimiters(5) = RSet("", 10)
                    Delimiters(6) = LSet("SGST 1.5 % ", 10)
                    Delimiters(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(6) + " " + Delimiters(7)
                    e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                    ' Round Off prints with its stored sign and is added into the bill amount
                    ' below.
                    If PrnRndOff <> 0 Then
                        Delimiters(0) = LSet("", 4)
                        Delimiters(1) = LSet("", 24)
                        Delimiters(2) = RSet("", 7)
                        Delimiters(3) = RSet("", 14)
                        Delimiters(4) = RSet("", 10)
                        Delimiters(5) = RSet("", 10)
                        Delimiters(6) = LSet("Round Off", 10)
                        Delimiters(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                        Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(6) + " " + Delimiters(7)
                        PrintLineNo = PrintLineNo + 1
                        Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                    End If
                    ' With a discount or round-off the closing line is PrnTotal + PrnRndOff -
                    ' PrnDiscount; for example, 30,000.00 + (-0.25) - 0 = 29,999.75.
                    If PrnDiscount <> 0 Or PrnRndOff <> 0 Then
                        Delimiters(0) = LSet("", 4)
                        Delimiters(1) = LSet("", 24)
                        Delimiters(2) = RSet("", 7)
                        Delimiters(3) = RSet("", 14)
                        Delimiters(4) = RSet("", 10)
                        Delimiters(5) = RSet("", 10)
                        Delimiters(6) = LSet("BillAmount", 10)
                        Delimiters(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                        Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(6) + " " + Delimiters(7)
                        PrintLineNo = PrintLineNo + 1
                        Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                        PrintLineNo = PrintLineNo + 1
                        e.Graphics.DrawLine(System.Drawing.Pens.Gray, CInt(SalesStartP - 27), CInt(PrintLineNo * 20 + STopMargin + 10), 760, CInt(PrintLineNo * 20 + STopMargin + 10))
                        ' TotPurchaseAmount receives the same figure here; the purchase block sets
                        ' it again from its own sums when it runs.
                        TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                    Else
                        ' On this path both PrnDiscount and PrnRndOff are 0, so the Total line
                        ' shows PrnTotal unchanged.
                        Delimiters(0) = LSet("", 4)
                        Delimiters(1) = LSet("", 24)
                        Delimiters(2) = RSet("", 7)
                        Delimiters(3) = RSet("", 14)
                        Delimiters(4) = RSet("", 10)
                        Delimiters(5) = RSet("", 10)
                        Delimiters(6) = LSet("Total", 10)
                        Delimiters(7) = RSet(IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00")), 13)
                        Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(6) + " " + Delimiters(7)
                        PrintLineNo = PrintLineNo + 1
                        Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                    End If
                End If
            End If
            ' Like the bill amount above, TotSalesAmount subtracts the discount:
            ' 50,000.00 + 0.40 - 500.00 = 49,500.40. It is set whenever SalesP is
            ' true, including the EQ layout where no tax or bill lines print.
            TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
        End If
        LineAmount = 0
        ' These three sums are cleared so the purchase section totals only its own rows;
        ' PrnDiscount and PrnRndOff carry over unless SALES is set.
        PrnAmount = 0 : PrnTax = 0 : PrnTotal = 0
        ' The purchase block runs only when PURCHASE is set and clears that flag at its end;
        ' otherwise only the payment rows follow.
        If PURCHASE = True Then
            ' Without SALES the block is headed as a standalone purchase with its bill number and
            ' date; with SALES it is headed EXCHANGE. The EQ format heads both PURCHASE ESTIMATE
            ' with an estimate number.
            If SALES = False Then
                PrintLineNo = PrintLineNo + 1
                Font10M = New Font("Lucida Console", 9, FontStyle.Bold)
                If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                    ' The 11-character prefix leaves 9 characters of the bill number inside the
                    ' 20-character field.
                    Temp = LSet("BillNo   : " + PrnBillNo, 20)
                    e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                    Font10M = New Font("Lucida Console", 12, FontStyle.Bold)
                    Temp = "PURCHASE"
                    e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 300), CInt(PrintLineNo * 20 + STopMargin))
                Else
                    ' The 14-character prefix leaves only 6 characters of the bill number inside
                    ' the 20-character field.
                    Temp = LSet("Estimate No : " + PrnBillNo, 20)
                    e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                    Font10M = New Font("Lucida Console", 12, FontStyle.Bold)
                    Temp = "PURCHASE ESTIMATE"
                    e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 350), CInt(PrintLineNo * 20 + STopMargin))
                End If
                Font10M = New Font("Lucida Console", 9, FontStyle.Bold)
                ' The date is right-aligned in 23 characters starting at x = 660.
                Temp = RSet("Date : " + PrnBillDate, 23)
                e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 600), CInt(PrintLineNo * 20 + STopMargin))
                PrintLineNo = PrintLineNo + 1
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, CInt(SalesStartP - 27), CInt(PrintLineNo * 20 + STopMargin), 760, CInt(PrintLineNo * 20 + STopMargin))
            Else
                PrintLineNo = PrintLineNo + 1
                Font10M = New Font("Lucida Console", 9, FontStyle.Bold)
                If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                    Font10M = New Font("Lucida Console", 12, FontStyle.Bold)
                    Temp = "EXCHANGE"
                    e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 300), CInt(PrintLineNo * 20 + STopMargin))
                Else
                    Temp = LSet("Estimate No : " + PrnBillNo, 20)
                    e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                    Font10M = New Font("Lucida Console", 12, FontStyle.Bold)
                    Temp = "PURCHASE ESTIMATE"
                    e.Graphics.DrawString(Temp, Font10M, Brushes.Black, CInt(SalesStartP + 350), CInt(PrintLineNo * 20 + STopMargin))
                End If
                Font10M = New Font("Lucida Console", 9, FontStyle.Bold)
                PrintLineNo = PrintLineNo + 1
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, CInt(SalesStartP - 27), CInt(PrintLineNo * 20 + STopMargin), 760, CInt(PrintLineNo * 20 + STopMargin))
            End If
            Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
            ' The purchase header keeps the 88-character layout but joins slots 0 to 5 in order
            ' with slot 6 left out, so Gross, Less and Net weight land in the same columns as the
            ' sales Gross, Stone and Net weight.
            Delimiters(0) = LSet("Qty", 7)
            Delimiters(1) = LSet("Description", 24)
            Delimiters(2) = RSet("HSN", 4)
            Delimiters(6) = RSet("", 10)
            Delimiters(3) = RSet("Gross Wt", 14)
            Delimiters(4) = RSet("Less Wt", 10)
            Delimiters(5) = RSet("Net Wt", 10)
            Delimiters(7) = RSet("Amount", 13)
            Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(5) + " " + Delimiters(7)
            PrintLineNo = PrintLineNo + 1
            Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
            PrintLineNo = PrintLineNo + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, CInt(SalesStartP - 27), CInt(PrintLineNo * 20 + STopMargin), 760, CInt(PrintLineNo * 20 + STopMargin))
            PrnTax = 0
            ' In a single-line If, every statement after Then is conditional, so both PrnDiscount
            ' and PrnRndOff are cleared only when SALES is set.
            If SALES = True Then PrnDiscount = 0 : PrnRndOff = 0
            ' StartLine is reset so the purchase loop scans the grid from row 0; this loop has no
            ' row-limit check of its own.
            StartLine = 0
            For R = StartLine To DataSalView.RowCount - 2
                If UCase(Trim(DataSalView.Item("RecIss", R).Value & "")) = "R" Then
                    ' Rows with BillType SR leave the Less Wt column blank, yet their Wastage is
                    ' still added to PrnPLessWt below.
                    If UCase(Trim(DataSalView.Item("BillType", R).Value & "")) = "SR" Then
                        Delimiters(4) = RSet("", 10)
                    Else
                        Delimiters(4) = RSet(Trim(DataSalView.Item("Wastage", R).Value & ""), 10)
                    End If
                    Temp = Trim(DataSalView.Item(0, StartLine).Value & "")
                    Delimiters(0) = LSet(Val(Trim(DataSalView.Item("Pieces", R).Value & "")), 7)
                    ' Gold and silver rows print fixed descriptions instead of the item name, and
                    ' each purchase row uses HSN 7106.
                    If UCase(Trim(DataSalView.Item("Metal", R).Value & "")) = "G" Then
                        Delimiters(1) = LSet("WORN OUT GOLD", 24)
                    ElseIf UCase(Trim(DataSalView.Item("Metal", R).Value & "")) = "S" Then
                        Delimiters(1) = LSet("WORN OUT SILVER", 24)
                    Else
                        Delimiters(1) = LSet(Trim(DataSalView.Item("ItemName", R).Value & ""), 24)
                    End If
                    Delimiters(2) = RSet("7106", 4)
                    Delimiters(6) = RSet("", 10)
                    Delimiters(3) = RSet(Trim(DataSalView.Item("Weight", R).Value & ""), 14)
                    Delimiters(5) = RSet(Trim(DataSalView.Item("NetWeight", R).Value & ""), 10)
                    Delimiters(7) = RSet(Trim(DataSalView.Item("Amount", R).Value & ""), 13)
                    Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(5) + " " + Delimiters(7)
                    ' Purchase quantity and weights go into their own PrnP sums, kept apart from
                    ' the sales sums; this method does not zero them either.
                    PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", R).Value & ""))
                    PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", R).Value & ""))
                    PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", R).Value & ""))
                    PrnPQty = PrnPQty + Val(Trim(DataSalView.Item("Pieces", R).Value & ""))
                    PrnPGrsWt = PrnPGrsWt + Val(Trim(DataSalView.Item("Weight", R).Value & ""))
                    PrnPLessWt = PrnPLessWt + Val(Trim(DataSalView.Item("Wastage", R).Value & ""))
                    PrnPNetWt = PrnPNetWt + Val(Trim(DataSalView.Item("NetWeight", R).Value & ""))
                    PrintLineNo = PrintLineNo + 1
                    Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                End If
                StartLine = StartLine + 1
            Next R
            ' The row limit is checked once, after every purchase row has been drawn.
            If PrintLineNo > 40 Then
                e.HasMorePages = True
                Return
            End If
            PrintLineNo = PrintLineNo + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, CInt(SalesStartP - 27), CInt(PrintLineNo * 20 + STopMargin + 10), 760, CInt(PrintLineNo * 20 + STopMargin + 10))
            ' The purchase TOTAL row fills Less Wt from PrnPLessWt and always shows the amount,
            ' even when it is 0.00.
            Delimiters(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)
            Temp = ""
            Delimiters(0) = LSet(Val(PrnPQty), 7)
            Delimiters(1) = LSet("TOTAL", 24)
            Delimiters(2) = RSet("", 4)
            Delimiters(6) = RSet("", 10)
            Delimiters(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
            Delimiters(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
            Delimiters(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
            Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(5) + " " + Delimiters(7)
            PrintLineNo = PrintLineNo + 1
            Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
            PrintLineNo = PrintLineNo + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, CInt(SalesStartP - 27), CInt(PrintLineNo * 20 + STopMargin + 10), 760, CInt(PrintLineNo * 20 + STopMargin + 10))
            Delimiters(0) = LSet("", 4)
            Delimiters(1) = LSet("", 24)
            Delimiters(2) = RSet("", 7)
            Delimiters(3) = RSet("", 14)
            Delimiters(4) = RSet("", 10)
            Delimiters(5) = RSet("", 10)
            Delimiters(6) = LSet("", 10)
            ' For the tax lines, slots 3, 4 and 5 are 21, 1 and 1 characters wide; with the extra
            ' separator this join adds they take 25 characters, the same as 14 + 10 plus one
            ' separator, so the label still starts at character 64. Slot 2 keeps the 7 blanks set
            ' just above.
            If PrnTax <> 0 Then
                PrintLineNo = PrintLineNo + 1
                Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                Delimiters(0) = LSet("", 4)
                Delimiters(1) = LSet("", 24)
                Delimiters(3) = LSet("", 21)
                Delimiters(4) = RSet("", 1)
                Delimiters(5) = RSet("", 1)
                Delimiters(6) = LSet("CGST 1.5 % ", 10)
                Delimiters(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(5) + " " + Delimiters(6) + " " + Delimiters(7)
                e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                PrintLineNo = PrintLineNo + 1
                Delimiters(0) = LSet("", 4)
                Delimiters(1) = LSet("", 24)
                Delimiters(3) = LSet("", 21)
                Delimiters(4) = RSet("", 1)
                Delimiters(5) = RSet("", 1)
                Delimiters(6) = LSet("SGST 1.5 % ", 10)
                Delimiters(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(5) + " " + Delimiters(6) + " " + Delimiters(7)
                e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))

                Delimiters(0) = LSet("", 4)
                Delimiters(1) = LSet("", 24)
                Delimiters(2) = RSet("", 7)
                Delimiters(3) = RSet("", 14)
                Delimiters(4) = RSet("", 10)
                Delimiters(5) = RSet("", 10)
                Delimiters(6) = LSet("Total", 10)
                ' The purchase Total line prints only inside the tax branch and shows PrnTotal,
                ' blank when it is 0.
                Delimiters(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(6) + " " + Delimiters(7)
                PrintLineNo = PrintLineNo + 1
                Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
            End If
            If PrnDiscount <> 0 Then
                Delimiters(0) = LSet("", 4)
                Delimiters(1) = LSet("", 24)
                Delimiters(2) = RSet("", 7)
                Delimiters(3) = RSet("", 14)
                Delimiters(4) = RSet("", 10)
                Delimiters(5) = RSet("", 10)
                Delimiters(6) = LSet("Discount", 10)
                Delimiters(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(6) + " " + Delimiters(7)
                PrintLineNo = PrintLineNo + 1
                Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
            End If
            If PrnRndOff <> 0 Then
                Delimiters(0) = LSet("", 4)
                Delimiters(1) = LSet("", 24)
                Delimiters(2) = RSet("", 7)
                Delimiters(3) = RSet("", 14)
                Delimiters(4) = RSet("", 10)
                Delimiters(5) = RSet("", 10)
                Delimiters(6) = LSet("Round Off", 10)
                ' Round Off prints negated because the bill amount below subtracts PrnRndOff: a
                ' total of 20,000.00 with PrnRndOff 0.30 prints Round Off -0.30 and BillAmount
                ' 19,999.70.
                Delimiters(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00")), 13)
                Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(6) + " " + Delimiters(7)
                PrintLineNo = PrintLineNo + 1
                Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
            End If
            If PrnDiscount <> 0 Or PrnRndOff <> 0 Then
                Delimiters(0) = LSet("", 4)
                Delimiters(1) = LSet("", 24)
                Delimiters(2) = RSet("", 7)
                Delimiters(3) = RSet("", 14)
                Delimiters(4) = RSet("", 10)
                Delimiters(5) = RSet("", 10)
                Delimiters(6) = LSet("BillAmount", 10)
                Delimiters(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(6) + " " + Delimiters(7)
                PrintLineNo = PrintLineNo + 1
                Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
                PrintLineNo = PrintLineNo + 1
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, CInt(SalesStartP - 27), CInt(PrintLineNo * 20 + STopMargin + 10), 760, CInt(PrintLineNo * 20 + STopMargin + 10))
                ' TotPurchaseAmount holds the net figure as text with two decimals, and the
                ' amount-in-words line is built from it.
                TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                Delimiters(0) = LSet("", 4)
                Delimiters(1) = LSet("", 24)
                Delimiters(2) = RSet("", 7)
                Delimiters(3) = RSet("", 14)
                Delimiters(4) = RSet("", 10)
                Delimiters(5) = RSet("", 10)
                ' NoToWord receives the amount rounded to a whole number by the "0" format, using
                ' the absolute value when it is negative, so 19,999.70 is passed as 20000; the
                ' words, in parentheses, fill a 74-character field, and nothing is written for 0.
                If Val(TotPurchaseAmount) > 0 Then
                    Delimiters(0) = LSet("(" & CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                ElseIf Val(TotPurchaseAmount) < 0 Then
                    Delimiters(0) = LSet("(" & CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                Else
                    Delimiters(0) = LSet("", 74)
                End If
                Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(6) + " " + Delimiters(7)
                PrintLineNo = PrintLineNo + 1
                Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
            Else
                ' Without a discount or round-off the net figure is just PrnTotal, and the
                ' amount-in-words line still prints.
                TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                Delimiters(0) = LSet("", 4)
                Delimiters(1) = LSet("", 24)
                Delimiters(2) = RSet("", 7)
                Delimiters(3) = RSet("", 14)
                Delimiters(4) = RSet("", 10)
                Delimiters(5) = RSet("", 10)
                If Val(TotPurchaseAmount) > 0 Then
                    Delimiters(0) = LSet("(" & CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                ElseIf Val(TotPurchaseAmount) < 0 Then
                    Delimiters(0) = LSet("(" & CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                Else
                    Delimiters(0) = LSet("", 74)
                End If
                Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(4) + " " + Delimiters(6) + " " + Delimiters(7)
                PrintLineNo = PrintLineNo + 1
                Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
            End If
            ' Payment rows come from every DataColl row except the last. Blank fields of 4, 13, 7
            ' and 14 characters, a 32-character right-aligned description and the 13-character
            ' amount, joined by five spaces, keep the amount at character 75.
            For R = 0 To DataColl.RowCount - 2
                Delimiters(0) = LSet("", 4)
                Delimiters(1) = LSet("", 13)
                Delimiters(2) = RSet("", 7)
                Delimiters(3) = RSet("", 14)
                Delimiters(4) = RSet("", 10)
                Delimiters(5) = RSet("", 10)
                Temp = Trim(DataColl.Item(0, 0).Value & "")

                ' The Details text is right-aligned in 32 characters, so the checks below trim it
                ' before comparing; "Cash" padded to 32 becomes "CASH" again after Trim and UCase.
                Delimiters(6) = RSet(Trim(DataColl.Item("Details", R).Value & ""), 32)
                ' RecIss R rows print the amount negated with two decimals, so 2000 prints as
                ' -2000.00, and CASH is relabelled TO PAY; other rows print the Amounts cell as it
                ' stands and relabel CASH as CASH RECEIVED. ORDER becomes ORDER ADVANCE ADJUST
                ' either way, and any other detail prints unchanged.
                If UCase(Trim(DataColl.Item("RecIss", R).Value & "")) = "R" Then
                    If UCase(Trim(Delimiters(6))) = "CASH" Then
                        Delimiters(6) = RSet("TO PAY", 32)
                        Delimiters(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", R).Value & "")) * -1, "0.00"), 13)
                    ElseIf UCase(Trim(Delimiters(6))) = "ORDER" Then
                        Delimiters(6) = RSet("ORDER ADVANCE ADJUST", 32)
                        Delimiters(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", R).Value & "")) * -1, "0.00"), 13)
                    Else
                        Delimiters(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", R).Value & "")) * -1, "0.00"), 13)
                    End If
                Else
                    If UCase(Trim(Delimiters(6))) = "CASH" Then
                        Delimiters(6) = RSet("CASH RECEIVED", 32)
                    ElseIf UCase(Trim(Delimiters(6))) = "ORDER" Then
                        Delimiters(6) = RSet("ORDER ADVANCE ADJUST", 32)
                    End If
                    Delimiters(7) = RSet(Trim(DataColl.Item("Amounts", R).Value & ""), 13)
                End If
                Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(6) + " " + Delimiters(7)
                PrintLineNo = PrintLineNo + 1
                Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
            Next
            ' Clearing PURCHASE keeps a later PrintPage call from drawing the purchase block
            ' again.
            PURCHASE = False
        Else
            ' Without a purchase block the payment rows follow the sales section directly, with
            ' the same labels and layout.
            For R = 0 To DataColl.RowCount - 2
                Delimiters(0) = LSet("", 4)
                Delimiters(1) = LSet("", 13)
                Delimiters(2) = RSet("", 7)
                Delimiters(3) = RSet("", 14)
                Delimiters(4) = RSet("", 10)
                Delimiters(5) = RSet("", 10)
                Temp = Trim(DataColl.Item(0, 0).Value & "")

                Delimiters(6) = RSet(Trim(DataColl.Item("Details", R).Value & ""), 32)
                If UCase(Trim(DataColl.Item("RecIss", R).Value & "")) = "R" Then
                    If UCase(Trim(Delimiters(6))) = "CASH" Then
                        Delimiters(6) = RSet("TO PAY", 32)
                        Delimiters(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", R).Value & "")) * -1, "0.00"), 13)
                    ElseIf UCase(Trim(Delimiters(6))) = "ORDER" Then
                        Delimiters(6) = RSet("ORDER ADVANCE ADJUST", 32)
                        Delimiters(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", R).Value & "")) * -1, "0.00"), 13)
                    Else
                        Delimiters(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", R).Value & "")) * -1, "0.00"), 13)
                    End If
                Else
                    If UCase(Trim(Delimiters(6))) = "CASH" Then
                        Delimiters(6) = RSet("CASH RECEIVED", 32)
                    ElseIf UCase(Trim(Delimiters(6))) = "ORDER" Then
                        Delimiters(6) = RSet("ORDER ADVANCE ADJUST", 32)
                    End If
                    Delimiters(7) = RSet(Trim(DataColl.Item("Amounts", R).Value & ""), 13)
                End If
                Line = Delimiters(0) + " " + Delimiters(1) + " " + Delimiters(2) + " " + Delimiters(3) + " " + Delimiters(6) + " " + Delimiters(7)
                PrintLineNo = PrintLineNo + 1
                Font10M = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line, Font10M, Brushes.Black, CInt(SalesStartP + 5), CInt(PrintLineNo * 20 + STopMargin))
            Next
        End If
        PrintLineNo = 52
        ' Reaching the end finishes the document. Only the row-40 checks ask for another page.
        e.HasMorePages = False
    End Sub
End Class
