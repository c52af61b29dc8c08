' Draws estimate and invoice pages for the SKPrint print document. Each page combines a company
' header, the customer row read from the Customer table, item rows from the DataSalView grid with
' their totals, and payment rows from the DataColl grid. Any compcode other than "0000000" uses a
' stacked layout. There, an order-delivery section prints while SalesP is set, and if PURCHASE is
' also set the handler asks for another page so the next call prints the purchase section. Code
' "0000000" gets a single fixed-height tax or purchase invoice instead. Calls share form-level
' state: StartLine, the SalesP, PURCHASE and SALES flags, and the Prn* running totals, which the
' handler reads, adds to and resets.
Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The PrintDocument calls this once per page. Setting e.HasMorePages to True makes it call
    ''' again, so each section clears its own flag before asking for a page. That is how the next
    ''' call knows which sections are already printed.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim BillD As String : BillD = "" : Dim Prt As Boolean = False
        ' Code "0000000" selects the fixed-height invoice further down. Every other code uses the
        ' line-counter layout in this block, and no path through this block ever runs that
        ' fixed-height layout.
        If UCase(Trim(compcode)) <> "0000000" Then
            Dim X1, Y1 As Integer
            ' Every row in this block is drawn at y = l * 20 + Y1, so rows sit 20 units apart and
            ' row 1 lands at y = 10. X1 moves all text 10 units to the right.
            Y1 = -10 : X1 = 10
            Dim l As Integer : l = 0
            Dim fnt As New Font("Lucida Console", 12, FontStyle.Bold) : Dim bsh As New SolidBrush(Color.Black)
            ' For these four codes no logo or company header is drawn, and l jumps straight to 5.
            ' That is the row the header would have ended on, so the customer block starts at the
            ' same height either way.
            If UCase(Trim(compcode)) <> "SRR69" And UCase(Trim(compcode)) <> "SRR70" And UCase(Trim(compcode)) <> "SRR87" And UCase(Trim(compcode)) <> "SRR88" Then
                ' The logo is reloaded from CompLogo.jpg in SKCurDir on every page and scaled into
                ' a 50 by 50 box at the top left. Header text starts at X1 + 60 = 70 to clear it.
                PhotoPictureLogo.Load(SKCurDir & "/CompLogo.jpg")
                PhotoPictureLogo.Refresh()
                e.Graphics.DrawImage(PhotoPictureLogo.Image, 10, 5, 50, 50)
                ' Three codes get a fixed title. Every other code, including the five named in the
                ' ElseIf, prints the trimmed COM value.
                If UCase(Trim(compcode)) = "ANNAI" Then
                    BillD = "FIRST SAMPLE FINANCE"
                ElseIf UCase(Trim(compcode)) = "KGL12" Then
                    BillD = "SECOND SAMPLE FINANCE"
                ElseIf UCase(Trim(compcode)) = "SRILJ" Then
                    BillD = "THIRD SAMPLE ORNAMENTS"
                ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                    BillD = Trim(COM)
                Else
                    BillD = Trim(COM)
                End If
                ' The company name prints in 12-point bold on row 1 (y = 10). Address, area/city
                ' and phone follow on rows 2 to 4 in the font of the TxtAmount control.
                l += 1 : e.Graphics.DrawString(BillD, fnt, bsh, X1 + 60, l * 20 + Y1)
                l += 1
                ' A comma separator is added only after a part that isn't blank, so an empty add1
                ' doesn't leave a stray leading ", ".
                BillD = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & "")
                e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, X1 + 60, l * 20 + Y1)
                l += 1
                BillD = IIf(Trim(area) = "", "", area & ", ") & city
                e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, X1 + 60, l * 20 + Y1)
                l += 1
                BillD = Trim(phone)
                e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, X1 + 60, l * 20 + Y1)
                l += 1
                BillD = "GST NO : " & GSTNO
                ' The GST line is drawn at row l + 1 = 6, leaving one blank row after the phone,
                ' while l itself stays at 5.
                e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, X1 + 60, (l + 1) * 20 + Y1)
            Else
                l = 5
            End If
            Dim RsC As SqlDataReader
            ' The customer is looked up by the numeric value of TCusCode in grid row 0. Val turns
            ' a blank or non-numeric code into 0. If no row matches, Read returns False and the
            ' code below only moves the row counter.
            RsC = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView("TCusCode", 0).Value & "")), MainCon)
            ' Gold and silver rates also come from grid row 0 and are formatted to two decimals.
            ' They are printed only in the four-code layout just below.
            PrnGRate = Format(Val(DataSalView("GRate", 0).Value & ""), "0.00")
            PrnSRate = Format(Val(DataSalView("SRate", 0).Value & ""), "0.00")
            ' Four-code layout: starting from l = 5, the name prints on row 9 in 12-point bold.
            ' The gold and silver rates sit at X1 + 570 on the right of rows 9 and 10.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                If RsC.Read Then
                    fnt = New Font("Lucida Console", 12, FontStyle.Bold)
                    l += 4
                    BillD = "Mr/Ms : " & RsC.Item("Cusname") & ""
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 60, l * 20 + Y1)
                    fnt = New Font("Lucida Console", 9, FontStyle.Bold)
                    BillD = "Gold Rate   : " & RSet(Format(PrnGRate, "0.00"), 9)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 570, l * 20 + Y1)
                    l += 1
                    BillD = "Silver Rate : " & RSet(Format(PrnSRate, "0.00"), 9)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 570, l * 20 + Y1)
                    ' Sof shares row 10 with the silver rate, on the left side.
                    BillD = Trim(RsC.Item("Sof") & "")
                    e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, X1 + 60, l * 20 + Y1)
                    ' The address, area/city and cell lines are drawn, and counted in l, only when
                    ' their text isn't blank. The area/city line always contains at least "-" from
                    ' the pincode join, so it always prints.
                    BillD = IIf(Trim(RsC.Item("add1") & "") = "", "", RsC.Item("add1") & "" & ", ") & IIf(Trim(RsC.Item("add2") & "") = "", "", RsC.Item("add2") & "" & ", ")
                    If Trim(BillD) <> "" Then l += 1 : e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, X1 + 60, l * 20 + Y1)
                    BillD = IIf(Trim(RsC.Item("area") & "") = "", "", RsC.Item("area") & "" & ", ") & RsC.Item("city") & "" & "-" & RsC.Item("Pincode") & ""
                    If Trim(BillD) <> "" Then l += 1 : e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, X1 + 60, l * 20 + Y1)
                    BillD = RsC.Item("Cell") & "" : If Trim(BillD) <> "" Then l += 1 : e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, X1 + 60, l * 20 + Y1)
                    ' When Oper_SHName has a value, it prints as "Cus_ID". The SalesMans value
                    ' from grid row 0 is then drawn at a fixed spot low on the page (y = 990),
                    ' independent of l.
                    BillD = RsC.Item("Oper_SHName") & ""
                    If Trim(BillD) <> "" Then
                        l += 1 : e.Graphics.DrawString("Cus_ID : " & BillD, TxtAmount.Font, Brushes.Black, X1 + 60, l * 20 + Y1)
                        BillD = Trim(DataSalView("SalesMans", 0).Value & "")
                        e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, X1 + 710, 1000 + Y1)
                    End If
                Else
                    ' With no customer row, l only moves past the space the name block would have
                    ' taken.
                    l += 4
                End If
            Else
                ' Other codes: the customer block uses 9-point bold. The name goes on row 8 (5 +
                ' 3), then a blank row, then address on row 10, area/city on 11 and cell on 12.
                ' With no customer, l advances by 6 instead of 7.
                If RsC.Read Then

                    fnt = New Font("Lucida Console", 9, FontStyle.Bold)
                    l += 3
                    BillD = "Mr/Ms : " & RsC.Item("Cusname") & ""
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 60, l * 20 + Y1)
                    l += 2
                    BillD = IIf(Trim(RsC.Item("add1") & "") = "", "", RsC.Item("add1") & "" & ", ") & IIf(Trim(RsC.Item("add2") & "") = "", "", RsC.Item("add2") & "" & ", ")
                    e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, X1 + 60, l * 20 + Y1)
                    l += 1
                    BillD = IIf(Trim(RsC.Item("area") & "") = "", "", RsC.Item("area") & "" & ", ") & RsC.Item("city") & "" & "-" & RsC.Item("Pincode") & ""
                    e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, X1 + 60, l * 20 + Y1)
                    l += 1
                    BillD = RsC.Item("Cell") & ""
                    e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, X1 + 60, l * 20 + Y1)
                Else
                    l += 6
                End If
            End If
            ' D holds the padded column texts of one printed row. Lucida Console is monospaced, so
            ' fixed-width LSet/RSet padding is what keeps the columns aligned. Both functions also
            ' cut text longer than the width, keeping its leftmost characters.
            Dim D(0 To 10) As String

            ' Two blank rows separate the customer block from the section title row.
            l += 2 : fnt = New Font("Lucida Console", 9, FontStyle.Bold)
            Dim GTotal As Double : GTotal = 0
            ' Order-delivery section. Its totals and flags feed the purchase section that may
            ' follow on the next page.
            If SalesP Then
                ' Title row: the bill number is left-justified in 20 characters at the left
                ' margin. "ORDER DELIVERY" is in 12-point bold at X1 + 350, and the date is
                ' right-justified in 23 characters at X1 + 590.
                BillD = LSet("BillNo   : " & PrnBillNo, 20)
                e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                BillD = "ORDER DELIVERY" : fnt = New Font("Lucida Console", 12, FontStyle.Bold)
                e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 350, l * 20 + Y1)
                fnt = New Font("Lucida Console", 9, FontStyle.Bold)
                BillD = RSet("Date : " & PrnBillDate, 23)
                e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 590, l * 20 + Y1)
                l += 1
                e.Graphics.DrawLine(Pens.Gray, X1 + 0, l * 20 + Y1, 850, l * 20 + Y1)
                ' Rows are joined in the order D(0), D(1), D(2), D(6), D(3), D(4), D(5), D(7), not
                ' index order. Widths 7 + 24 + 4 + 14 + 10 + 10 + 10 + 13, plus seven single
                ' spaces, give 99 characters per row.
                D(0) = LSet("Qty", 7)
                D(1) = LSet("Description", 24)
                D(2) = RSet("HSN", 4)
                D(6) = RSet("Gross Wt", 14)
                D(3) = RSet("Stone Wt", 10)
                D(4) = RSet("Net Wt", 10)
                D(5) = RSet("V.Addn", 10)
                D(7) = RSet("Amount", 13)
                BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(6) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(7)
                l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                l += 1 : e.Graphics.DrawLine(Pens.Gray, X1 + 0, l * 20 + Y1, 850, l * 20 + Y1)
                Dim Ro As Integer : Ro = 0
                With DataSalView
                    ' The loop runs from StartLine to the second-to-last grid row, so the final
                    ' grid row is never read. Rows marked "R" in RecIss are skipped here and left
                    ' to the purchase section. StartLine advances for every row, printed or not,
                    ' so afterwards it points past the last row read.
                    For Ro = StartLine To .RowCount - 2
                        If UCase(Trim(.Item("RecIss", Ro).Value & "")) <> "R" Then
                            BillD = Trim(.Item(0, StartLine).Value & "")
                            D(0) = LSet(Val(Trim(.Item("Pieces", Ro).Value & "")), 7) : D(1) = LSet(Trim(.Item("ItemName", Ro).Value & ""), 24)
                            ' Every row prints the fixed HSN text "7113". GTotal is Wastage × Rate
                            ' + MakCharge, the figure behind the V.Addn column.
                            D(2) = RSet("7113", 4) : D(6) = RSet(Trim(.Item("Weight", Ro).Value & ""), 14) : D(4) = RSet(Trim(.Item("Wastage", Ro).Value & ""), 10) : GTotal = Val(Val(Val(.Item("Wastage", Ro).Value & "") * Val(.Item("Rate", Ro).Value & "")) + Val(.Item("MakCharge", Ro).Value & ""))
                            ' Rows under weight 4, or whose Metal isn't "G", show GTotal as an
                            ' amount. Other rows show (GTotal − Discount) as a percentage of
                            ' Weight × Rate. Example: Wastage 0.5, Rate 5000, MakCharge 500 gives
                            ' GTotal 3000. With Weight 10 and Discount 0, that is 3000 / 50000 ×
                            ' 100 = 6.00%. The same row with Weight 3 shows 3000.00.
                            If Val(Trim(.Item("Weight", Ro).Value & "")) < 4 Or UCase(Trim(.Item("Metal", Ro).Value & "")) <> "G" Then
                                D(5) = RSet(Format(Val(GTotal), "0.00"), 10)
                            Else
                                GTotal = Val(GTotal - Val(.Item("Discount", Ro).Value & "")) / Val(Val(.Item("Weight", Ro).Value & "") * Val(.Item("Rate", Ro).Value & "")) : GTotal = Format(Val(GTotal) * 100, "0.00")
                                D(5) = RSet(Format(Val(GTotal), "0.00") & "%", 10)
                            End If
                            D(4) = RSet(Trim(.Item("NetWeight", Ro).Value & ""), 10)
                            D(3) = RSet(Trim(.Item("LessWeight", Ro).Value & ""), 10)
                            D(7) = RSet(Trim(.Item("Amount", Ro).Value & ""), 13)
                            BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(6) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(7)
                            ' The running totals are added to whatever values they hold on entry,
                            ' and nothing in this section zeros them. They therefore need to start
                            ' at zero for the print job. PrnSLessWt sums LessWeight, the value
                            ' shown under Stone Wt.
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", Ro).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", Ro).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", Ro).Value & ""))
                            PrnSQty = PrnSQty + Val(Trim(.Item("Pieces", Ro).Value & ""))
                            PrnSGrsWt = PrnSGrsWt + Val(Trim(.Item("Weight", Ro).Value & ""))
                            PrnSLessWt = PrnSLessWt + Val(Trim(.Item("LessWeight", Ro).Value & ""))
                            PrnSNetWt = PrnSNetWt + Val(Trim(.Item("NetWeight", Ro).Value & ""))
                            l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                            ' A nonzero StoneAmt adds an extra row with only the description
                            ' filled, such as "Stone Amount 250", cut to 24 characters.
                            If Val(.Item("StoneAmt", Ro).Value & "") <> 0 Then
                                D(0) = LSet("", 7)
                                D(1) = LSet("Stone Amount " & Trim(.Item("StoneAmt", Ro).Value & ""), 24)
                                D(2) = RSet("", 4)
                                D(6) = RSet("", 14)
                                D(4) = RSet("", 10)
                                D(5) = RSet("", 10)
                                D(4) = RSet("", 10)
                                D(3) = RSet("", 10)
                                D(7) = RSet("", 13)
                                BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(6) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(7)
                                l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                            End If
                        End If
                        StartLine += 1
                    Next Ro
                End With
                ' The page-break test runs once, after all rows are drawn. If l passed row 40, the
                ' footer is left for the next call. SalesP is still set on that call, but
                ' StartLine already points past the rows, so the loop draws nothing and the footer
                ' uses the totals gathered here.
                If l > 40 Then e.HasMorePages = True : Exit Sub
                ' Separator lines below the rows are drawn 10 units under the row position,
                ' halfway into the next row.
                l += 1 : e.Graphics.DrawLine(Pens.Gray, X1 + 0, l * 20 + Y1 + 10, 850, l * 20 + Y1 + 10)
                BillD = ""
                ' Totals row: the piece count, the three weight sums formatted to three decimals,
                ' and the amount sum, which is left blank when zero.
                D(0) = LSet(Val(PrnSQty), 7)
                D(1) = LSet("TOTAL", 24)
                D(2) = RSet("", 4)
                D(6) = RSet(Format(Val(PrnSGrsWt), "0.000"), 14)
                D(4) = RSet(Format(Val(PrnSNetWt), "0.000"), 10)
                D(5) = RSet("", 10)
                D(3) = RSet(Format(Val(PrnSLessWt), "0.000"), 10)


                D(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(6) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(7)
                l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                l += 1 : e.Graphics.DrawLine(Pens.Gray, X1 + 0, l * 20 + Y1 + 10, 850, l * 20 + Y1 + 10)
                ' Footer rows switch to index order 0 to 7, with widths 4, 24, 7, 14, 10, 10, then
                ' a 10-character label and a 13-character value. That is still 99 characters, so
                ' labels begin after 75 characters and each value lines up under the Amount
                ' column.
                D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10) : D(6) = LSet("", 10)

                ' The discount row appears only when PrnDiscount is nonzero.
                If Val(PrnDiscount) <> 0 Then
                    D(0) = LSet("", 4)
                    D(1) = LSet("", 24)
                    D(2) = RSet("", 7)
                    D(3) = RSet("", 14)
                    D(4) = RSet("", 10)
                    D(5) = RSet("", 10)
                    D(6) = LSet("Discount", 10)

                    D(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                End If
                ' Tax is split into two equal halves labelled CGST and SGST. The labels are fixed
                ' text and each amount is PrnTax / 2, so PrnTax 300 prints 150.00 twice. The
                ' 11-character labels are cut to 10. D(3) widens to 32 and D(4), D(5) shrink to 1,
                ' which keeps the 99-character row; D(2) keeps its earlier 7-character blank.
                If Val(PrnTax) <> 0 Then
                    l += 1
                    fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(3) = LSet("", 32)
                    D(4) = RSet("", 1) : D(5) = RSet("", 1)
                    D(6) = LSet("CGST 1.5 % ", 10)
                    D(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                    l += 1
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(3) = LSet("", 32)
                    D(4) = RSet("", 1) : D(5) = RSet("", 1)
                    D(6) = LSet("SGST 1.5 % ", 10)
                    D(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10) : D(6) = LSet("Total", 10)

                    ' The Total row here is PrnTotal plus PrnDiscount. For example, 10300 with a
                    ' discount of 100 prints 10400.00.
                    D(7) = RSet(IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00")), 13)
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                End If
                ' When a purchase follows, PrnAmount is rebuilt as the sum of Total over "R" rows
                ' from the top of the grid, replacing the sales amount sum. It is printed as the
                ' Purchase line.
                If PURCHASE Then
                    With DataSalView
                        PrnAmount = 0
                        For Ro = 0 To .RowCount - 2
                            If UCase(Trim(.Item("RecIss", Ro).Value & "")) = "R" Then PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Total", Ro).Value & ""))
                        Next Ro
                        ' TotSalesAmount receives the bill amount before the purchase is taken
                        ' off: PrnTotal + PrnRndOff + PrnDiscount.
                        TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                        D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10) : D(6) = LSet("Purchase", 10)
                        D(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                        BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                        l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                    End With
                    If Val(PrnRndOff) <> 0 Then
                        D(0) = LSet("", 4)
                        D(1) = LSet("", 24)
                        D(2) = RSet("", 7)
                        D(3) = RSet("", 14)
                        D(4) = RSet("", 10)
                        D(5) = RSet("", 10)
                        D(6) = LSet("Round Off", 10)

                        D(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                        BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                        l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                    End If
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10) : D(6) = LSet("Net Amount", 10)
                    ' Net Amount is PrnTotal + PrnRndOff + PrnDiscount − the purchase sum, blank
                    ' when zero. Example: 50000 + 0.40 + 0 − 20000 = 30000.40.
                    D(7) = RSet(IIf(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) = 0, "", Format(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount), "0.00")), 13)

                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                    TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10)

                    ' SKPer.NoToWord gets the absolute net amount rounded to a whole number, so
                    ' 30000.40 becomes "30000". The result is wrapped in parentheses and padded to
                    ' 74 characters. l isn't advanced, so this text is drawn on the Net Amount
                    ' row.
                    If Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) > 0 Then
                        D(0) = LSet("(" & SKPer.NoToWord(Format(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount), "0")) & ")", 74)
                    ElseIf Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) < 0 Then
                        D(0) = LSet("(" & SKPer.NoToWord(Format((Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount)) * -1, "0")) & ")", 74)
                    Else
                        D(0) = LSet("", 74)
                    End If
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                Else
                    ' Without a purchase, the footer shows the round-off row and then BillAmount =
                    ' PrnTotal + PrnRndOff + PrnDiscount.
                    If Val(PrnRndOff) <> 0 Then
                        D(0) = LSet("", 4)
                        D(1) = LSet("", 24)
                        D(2) = RSet("", 7)
                        D(3) = RSet("", 14)
                        D(4) = RSet("", 10)
                        D(5) = RSet("", 10)
                        D(6) = LSet("Round Off", 10)

                        D(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                        BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                        l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                    End If
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10) : D(6) = LSet("", 10)
                    D(6) = LSet("BillAmount", 10)
                    D(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")), 13)

                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10)
                    l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                    TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10)
                    ' The amount-in-words text is drawn on the BillAmount row, because l isn't
                    ' advanced before the draw.
                    If Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount) > 0 Then
                        D(0) = LSet("(" & SKPer.NoToWord(Format(Val(Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount), "0")) & ")", 74)
                    ElseIf Val(Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount) < 0 Then
                        D(0) = LSet("(" & SKPer.NoToWord(Format((Val(Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount)) * -1, "0")) & ")", 74)
                    Else
                        D(0) = LSet("", 74)
                    End If
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                End If
                ' Every DataColl row except the grid's last prints its Details text, cut to 10
                ' characters, and its Amounts value right-aligned in 13. "R" rows print the amount
                ' negated, so 500 becomes -500.00. Only D(6) and D(7) are joined, so these lines
                ' start at the left margin.
                With DataColl
                    For Ro = 0 To .RowCount - 2
                        D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10) : BillD = Trim(.Item(0, 0).Value & "")
                        D(6) = LSet(Trim(.Item("Details", Ro).Value & ""), 10)
                        If UCase(Trim(.Item("RecIss", Ro).Value & "")) = "R" Then D(7) = RSet(Format(Val(Trim(.Item("Amounts", Ro).Value & "")) * -1, "0.00"), 13) Else D(7) = RSet(Trim(.Item("Amounts", Ro).Value & ""), 13)
                        BillD = D(6) & " " & D(7)
                        l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                    Next Ro
                End With
                ' SalesP is cleared so the next call skips this section. With PURCHASE set,
                ' another page is requested for the purchase section; otherwise the job ends at
                ' FinalInvoice.
                SalesP = False
                If PURCHASE Then
                    e.HasMorePages = True : Exit Sub
                End If
                GoTo FinalInvoice
            End If : SalesP = False
            ' This is reached only when SalesP was False on entry. The sales sums restart here so
            ' the purchase totals don't include them.
            GTotal = 0 : PrnAmount = 0 : PrnTax = 0 : PrnTotal = 0

            ' Purchase section. On the stacked layout it runs either on the page after an
            ' order-delivery section, or alone when only PURCHASE is set.
            If PURCHASE Then
                l += 1
                fnt = New Font("Lucida Console", 9, FontStyle.Bold)
                BillD = LSet("BillNo   : " & PrnBillNo, 20)
                e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                fnt = New Font("Lucida Console", 12, FontStyle.Bold)
                BillD = "PURCHASE"
                e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 350, l * 20 + Y1)
                fnt = New Font("Lucida Console", 9, FontStyle.Bold)
                BillD = RSet("Date : " & PrnBillDate, 23)
                e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 600, l * 20 + Y1)
                l += 1
                e.Graphics.DrawLine(Pens.Gray, X1 + 0, l * 20 + Y1, 850, l * 20 + Y1)
                fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                ' Purchase columns are Qty, Description, HSN, Rate (10), Gross Wt (14), Less Wt
                ' (10), Net Wt (10) and Amount (13), again 99 characters in the same join order as
                ' the sales rows.
                D(0) = LSet("Qty", 7)
                D(1) = LSet("Description", 24)
                D(2) = RSet("HSN", 4)
                D(6) = RSet("Rate", 10)
                D(3) = RSet("Gross Wt", 14)
                D(4) = RSet("Less Wt", 10)
                D(5) = RSet("Net Wt", 10)
                D(7) = RSet("Amount", 13)

                BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(6) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(7)
                l += 1
                fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                l += 1 : e.Graphics.DrawLine(Pens.Gray, X1 + 0, l * 20 + Y1, 850, l * 20 + Y1)
                ' PrnTax always restarts. The single-line If covers both assignments after Then,
                ' so discount and round-off are zeroed only when SALES is set. A sales bill's
                ' discount therefore doesn't reappear here, while a purchase-only bill keeps its
                ' own.
                PrnTax = 0 : If SALES Then PrnDiscount = 0 : PrnRndOff = 0
                ' StartLine restarts at 0, so purchase rows are read from the top no matter where
                ' the sales loop stopped.
                Dim Ro As Integer : StartLine = 0
                With DataSalView
                    For Ro = StartLine To .RowCount - 2
                        If UCase(Trim(.Item("RecIss", Ro).Value & "")) = "R" Then

                            ' "SR" rows leave the Less Wt column blank; other "R" rows show
                            ' Wastage there.
                            If UCase(Trim(.Item("BillType", Ro).Value & "")) = "SR" Then
                                D(4) = RSet("", 10)
                            Else
                                D(4) = RSet(Trim(.Item("Wastage", Ro).Value & ""), 10)
                            End If

                            BillD = Trim(.Item(0, StartLine).Value & "")
                            D(0) = LSet(Val(Trim(.Item("Pieces", Ro).Value & "")), 7) : D(1) = LSet(Trim(.Item("ItemName", Ro).Value & ""), 24)
                            D(2) = RSet("7113", 4) : D(6) = RSet(Trim(.Item("Rate", Ro).Value & ""), 10) : D(3) = RSet(Trim(.Item("Weight", Ro).Value & ""), 14)
                            D(5) = RSet(Trim(.Item("NetWeight", Ro).Value & ""), 10) : D(7) = RSet(Trim(.Item("Amount", Ro).Value & ""), 13)
                            BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(6) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(7)
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", Ro).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", Ro).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", Ro).Value & ""))
                            ' The PrnP* purchase totals are added to, never zeroed, in this
                            ' handler, so they carry over from earlier calls.
                            PrnPQty += Val(Trim(.Item("Pieces", Ro).Value & ""))
                            PrnPGrsWt += Val(Trim(.Item("Weight", Ro).Value & ""))
                            PrnPLessWt += Val(Trim(.Item("Wastage", Ro).Value & ""))
                            PrnPNetWt += Val(Trim(.Item("NetWeight", Ro).Value & ""))
                            l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                        End If
                        StartLine += 1
                    Next Ro
                End With
                ' The same single overflow test as the sales section: past row 40, the footer
                ' waits for the next page.
                If l > 40 Then e.HasMorePages = True : Exit Sub
                l += 1 : e.Graphics.DrawLine(Pens.Gray, X1 + 0, l * 20 + Y1 + 10, 850, l * 20 + Y1 + 10)
                ' The totals row prints the summed Wastage under Less Wt, along with the quantity,
                ' gross and net weight sums and the amount sum.
                D(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)
                BillD = "" : D(0) = LSet(Val(PrnPQty), 7) : D(1) = LSet("TOTAL", 24) : D(2) = RSet("", 4) : D(6) = RSet("", 10) : D(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                D(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10) : D(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(6) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(7)
                l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                l += 1 : e.Graphics.DrawLine(Pens.Gray, X1 + 0, l * 20 + Y1 + 10, 850, l * 20 + Y1 + 10)
                D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10) : D(6) = LSet("", 10)
                ' The same CGST/SGST halving as the sales section. Here the Total row is PrnTotal
                ' alone, with no discount added.
                If Val(PrnTax) <> 0 Then
                    l += 1
                    fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(3) = LSet("", 32)
                    D(4) = RSet("", 1) : D(5) = RSet("", 1)
                    D(6) = LSet("CGST 1.5 % ", 10)
                    D(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                    l += 1
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(3) = LSet("", 32)
                    D(4) = RSet("", 1) : D(5) = RSet("", 1)
                    D(6) = LSet("SGST 1.5 % ", 10)
                    D(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10) : D(6) = LSet("Total", 10)

                    D(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                End If

                If Val(PrnDiscount) <> 0 Then
                    D(0) = LSet("", 4)
                    D(1) = LSet("", 24)
                    D(2) = RSet("", 7)
                    D(3) = RSet("", 14)
                    D(4) = RSet("", 10)
                    D(5) = RSet("", 10)
                    D(6) = LSet("Discount", 10)

                    D(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                End If
                If Val(PrnRndOff) <> 0 Then
                    D(0) = LSet("", 4)
                    D(1) = LSet("", 24)
                    D(2) = RSet("", 7)
                    D(3) = RSet("", 14)
                    D(4) = RSet("", 10)
                    D(5) = RSet("", 10)
                    D(6) = LSet("Round Off", 10)

                    ' Round-off prints negated, so PrnRndOff 0.40 shows as -0.40, matching its
                    ' subtraction from the bill amount below.
                    D(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00")), 13)
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                End If
                ' The BillAmount row and its separator appear only when a discount or round-off
                ' exists. The amount is PrnTotal − PrnRndOff − PrnDiscount; for example, 20000 −
                ' 0.40 − 100 = 19899.60. Both branches store that figure in TotPurchaseAmount and
                ' print its absolute value in words on the following row.
                If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                    D(0) = LSet("", 4)
                    D(1) = LSet("", 24)
                    D(2) = RSet("", 7)
                    D(3) = RSet("", 14)
                    D(4) = RSet("", 10)
                    D(5) = RSet("", 10)
                    D(6) = LSet("BillAmount", 10)

                    D(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                    l += 1 : e.Graphics.DrawLine(Pens.Gray, X1 + 0, l * 20 + Y1 + 10, 850, l * 20 + Y1 + 10)
                    TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10)
                    If Val(TotPurchaseAmount) > 0 Then
                        D(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                    ElseIf Val(TotPurchaseAmount) < 0 Then
                        D(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                    Else
                        D(0) = LSet("", 74)
                    End If
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                Else
                    TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                    D(0) = LSet("", 4) : D(1) = LSet("", 24) : D(2) = RSet("", 7) : D(3) = RSet("", 14) : D(4) = RSet("", 10) : D(5) = RSet("", 10)
                    If Val(TotPurchaseAmount) > 0 Then
                        D(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                    ElseIf Val(TotPurchaseAmount) < 0 Then
                        D(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                    Else
                        D(0) = LSet("", 74)
                    End If
                    BillD = D(0) & " " & D(1) & " " & D(2) & " " & D(3) & " " & D(4) & " " & D(5) & " " & D(6) & " " & D(7)
                    l += 1 : fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, X1 + 5, l * 20 + Y1)
                End If
                ' With SALES set, the purchase is tied to PrnBillNo on its own row. This row uses
                ' x = 5 rather than X1 + 5.
                If SALES Then
                    BillD = Trim(PrnBillNo)
                    D(0) = LSet("AGAINST SALES BILLNO : ", 30) : D(1) = BillD : BillD = D(0) & " " & D(1)
                    l += 1
                    fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt, Brushes.Black, 5, l * 20 + Y1)
                End If
                ' PURCHASE is cleared so a later call can't print this section again.
                PURCHASE = False
            End If : l = 52 : e.HasMorePages = False : Exit Sub
        End If
        ' Fixed-height invoice for code "0000000". Rows sit at y = H * 20 + Y, and all x positions
        ' are absolute, with no X1 offset.
        Dim Y As Integer : Y = -10
        Dim H As Integer : H = 0
        ' In this layout the logo is always drawn, for every company.
        PhotoPictureLogo.Load(SKCurDir & "/CompLogo.jpg")
        PhotoPictureLogo.Refresh()
        e.Graphics.DrawImage(PhotoPictureLogo.Image, 10, 5, 50, 50)
        If UCase(Trim(compcode)) = "ANNAI" Then
            BillD = "FIRST SAMPLE FINANCE"
        ElseIf UCase(Trim(compcode)) = "KGL12" Then
            BillD = "SECOND SAMPLE FINANCE"
        ElseIf UCase(Trim(compcode)) = "SRILJ" Then
            BillD = "THIRD SAMPLE ORNAMENTS"
        ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
            BillD = Trim(COM)
        Else
            BillD = Trim(COM)
        End If
        Dim fnt2 As New Font("Lucida Console", 12, FontStyle.Bold) : Dim bsh2 As New SolidBrush(Color.Black)
        H += 1 : e.Graphics.DrawString(BillD, fnt2, bsh2, 60, H * 20 + Y)
        H += 1
        ' The address goes on row 2, area/city on row 3 and GST on row 4. These offset H rather
        ' than advance it, so H stays at 2.
        BillD = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & "")
        e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, 60, H * 20 + Y)
        BillD = IIf(Trim(area) = "", "", area & ", ") & city
        e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, 60, (H + 1) * 20 + Y)
        BillD = "GST NO : " & GSTNO
        e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, 60, (H + 2) * 20 + Y)
        Dim RsC2 As SqlDataReader
        ' The customer block restarts H and fills rows 1 to 4 of the right-hand column at x = 460.
        ' H ends at 4 whether or not a customer row is found, so the title always lands on row 5.
        RsC2 = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView("TCusCode", 0).Value & "")), MainCon)
        If RsC2.Read Then
            H = 0
            H += 1
            BillD = "Mr/Ms : " & RsC2.Item("Cusname") & ""
            e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, 460, H * 20 + Y)
            H += 1
            BillD = IIf(Trim(RsC2.Item("add1") & "") = "", "", RsC2.Item("add1") & "" & ", ") & IIf(Trim(RsC2.Item("add2") & "") = "", "", RsC2.Item("add2") & "" & ", ")
            e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, 460, H * 20 + Y)
            H += 1
            BillD = IIf(Trim(RsC2.Item("area") & "") = "", "", RsC2.Item("area") & "" & ", ") & RsC2.Item("city") & "" & "-" & RsC2.Item("Pincode") & ""
            e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, 460, H * 20 + Y)
            H += 1
            BillD = RsC2.Item("Cell") & ""
            e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, 460, H * 20 + Y)
        Else
            H = 4
        End If
        Dim Fld(0 To 10) As String

        H += 1 : fnt2 = New Font("Lucida Console", 9, FontStyle.Bold)
        ' The title depends only on PURCHASE. The bill number and date share its row at x = 460
        ' and 600.
        If Not PURCHASE Then
            BillD = "TAX INVOICE"
        Else
            BillD = "PURCHASE INVOICE"
        End If
        e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 5, H * 20 + Y)
        BillD = LSet("BillNo   : " & PrnBillNo, 20)
        e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 460, H * 20 + Y)
        BillD = RSet("Date : " & PrnBillDate, 23)
        e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 600, H * 20 + Y)
        H += 1
        e.Graphics.DrawLine(Pens.Gray, 0, H * 20 + Y, 850, H * 20 + Y)
        ' Columns print in index order with widths 4, 24, 7, 14, 10, 10, 10 and 13: 99 characters
        ' per row.
        Fld(0) = LSet("S.No", 4)
        Fld(1) = LSet("Particulars", 24)
        Fld(2) = RSet("Pieces", 7)
        Fld(3) = RSet("Weight", 14)
        Fld(4) = RSet("Wastage", 10)
        Fld(5) = RSet("Making", 10)
        Fld(6) = RSet("Rate", 10)
        Fld(7) = RSet("Amount", 13)

        BillD = Fld(0) & " " & Fld(1) & " " & Fld(2) & " " & Fld(3) & " " & Fld(4) & " " & Fld(5) & " " & Fld(6) & " " & Fld(7)
        H += 1
        fnt2 = New Font("Lucida Console", 9, FontStyle.Regular)
        e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 5, H * 20 + Y)
        H += 1 : e.Graphics.DrawLine(Pens.Gray, 0, H * 20 + Y, 850, H * 20 + Y)
        Dim j As Integer : j = 0
        With DataSalView
            ' A sales-only bill prints its non-"R" rows and a purchase bill prints its "R" rows;
            ' with neither flag set, no item rows print. StartLine moves in step with j, so S.No
            ' is the row's grid position + 1, and skipped rows leave gaps in the numbering.
            For j = StartLine To .RowCount - 2
                If SALES And Not PURCHASE Then
                    If UCase(Trim(.Item("RecIss", j).Value & "")) <> "R" Then
                        BillD = Trim(.Item(0, StartLine).Value & "")
                        Fld(0) = LSet(StartLine + 1, 4) : Fld(1) = LSet(Trim(.Item("ItemName", j).Value & ""), 24)
                        Fld(2) = RSet(Trim(.Item("Pieces", j).Value & ""), 7) : Fld(3) = RSet(Trim(.Item("Weight", j).Value & ""), 14) : Fld(4) = RSet(Trim(.Item("Wastage", j).Value & ""), 10)
                        Fld(5) = RSet(Trim(.Item("MakCharge", j).Value & ""), 10)
                        Fld(6) = RSet(Trim(.Item("Rate", j).Value & ""), 10)
                        Fld(7) = RSet(Trim(.Item("Amount", j).Value & ""), 13)
                        BillD = Fld(0) & " " & Fld(1) & " " & Fld(2) & " " & Fld(3) & " " & Fld(4) & " " & Fld(5) & " " & Fld(6) & " " & Fld(7)
                        ' Amount, total and tax sums add onto whatever values they already hold;
                        ' nothing in this layout zeros them first.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", j).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", j).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", j).Value & ""))
                        H += 1 : fnt2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 5, H * 20 + Y)
                    End If
                End If
                If PURCHASE Then
                    If UCase(Trim(.Item("RecIss", j).Value & "")) = "R" Then
                        BillD = Trim(.Item(0, StartLine).Value & "")
                        Fld(0) = LSet(StartLine + 1, 4)
                        Fld(1) = LSet(Trim(.Item("ItemName", j).Value & ""), 24)
                        Fld(2) = RSet(Trim(.Item("Pieces", j).Value & ""), 7)
                        Fld(3) = RSet(Trim(.Item("Weight", j).Value & ""), 14)
                        Fld(4) = RSet(Trim(.Item("Wastage", j).Value & ""), 10)
                        Fld(5) = RSet(Trim(.Item("MakCharge", j).Value & ""), 10)
                        Fld(6) = RSet(Trim(.Item("Rate", j).Value & ""), 10)
                        Fld(7) = RSet(Trim(.Item("Amount", j).Value & ""), 13)
                        BillD = Fld(0) & " " & Fld(1) & " " & Fld(2) & " " & Fld(3) & " " & Fld(4) & " " & Fld(5) & " " & Fld(6) & " " & Fld(7)
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", j).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", j).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", j).Value & ""))
                        H += 1 : fnt2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 5, H * 20 + Y)
                    End If
                End If
                StartLine += 1
            Next j
        End With
        ' The item area ends at row 17. More rows than that request another page. Otherwise the
        ' loop pushes H to exactly 18, so the footer always starts at y = 350. For example, H = 9
        ' runs the loop 9 times and ends at 18.
        If H > 17 Then e.HasMorePages = True : Exit Sub
        For j = H To 17
            H += 1
        Next j
        e.Graphics.DrawLine(Pens.Gray, 0, H * 20 + Y, 850, H * 20 + Y)
        ' The footer uses 99-character rows, so each 13-character value sits under the Amount
        ' column and each label begins after 75 characters.
        Fld(0) = LSet("", 4) : Fld(1) = LSet("", 24) : Fld(2) = RSet("", 7) : Fld(3) = RSet("", 14) : Fld(4) = RSet("", 10) : Fld(5) = RSet("", 10) : Fld(6) = LSet("Amount", 10)
        Fld(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
        BillD = Fld(0) & " " & Fld(1) & " " & Fld(2) & " " & Fld(3) & " " & Fld(4) & " " & Fld(5) & " " & Fld(6) & " " & Fld(7)
        H += 1
        fnt2 = New Font("Lucida Console", 9, FontStyle.Regular)
        e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 5, H * 20 + Y)
        ' The combined GST row carries fixed label text padded to 32 and shows the full PrnTax. It
        ' and the Total row print only when tax is nonzero.
        Fld(0) = LSet("", 4) : Fld(1) = LSet("", 24) : Fld(3) = LSet("CGST : 1.5%  SGST: 1.5 % ", 32)
        Fld(4) = RSet("", 1) : Fld(5) = RSet("", 1)
        Fld(6) = LSet("GST", 10)
        Fld(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 13)
        BillD = Fld(0) & " " & Fld(1) & " " & Fld(2) & " " & Fld(3) & " " & Fld(4) & " " & Fld(5) & " " & Fld(6) & " " & Fld(7)
        If Val(PrnTax) <> 0 Then
            H += 1
            fnt2 = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 5, H * 20 + Y)
            Fld(0) = LSet("", 4) : Fld(1) = LSet("", 24) : Fld(2) = RSet("", 7) : Fld(3) = RSet("", 14) : Fld(4) = RSet("", 10) : Fld(5) = RSet("", 10) : Fld(6) = LSet("Total", 10)
            Fld(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
            BillD = Fld(0) & " " & Fld(1) & " " & Fld(2) & " " & Fld(3) & " " & Fld(4) & " " & Fld(5) & " " & Fld(6) & " " & Fld(7)
            H += 1
            fnt2 = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 5, H * 20 + Y)
        End If
        If Val(PrnDiscount) <> 0 Then
            Fld(0) = LSet("", 4) : Fld(1) = LSet("", 24) : Fld(2) = RSet("", 7) : Fld(3) = RSet("", 14) : Fld(4) = RSet("", 10) : Fld(5) = RSet("", 10)
            Fld(6) = LSet("Discount", 10)

            Fld(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
            BillD = Fld(0) & " " & Fld(1) & " " & Fld(2) & " " & Fld(3) & " " & Fld(4) & " " & Fld(5) & " " & Fld(6) & " " & Fld(7)
            H += 1 : fnt2 = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 5, H * 20 + Y)
        End If
        Fld(0) = LSet("", 4) : Fld(1) = LSet("", 24) : Fld(2) = RSet("", 7) : Fld(3) = RSet("", 14) : Fld(4) = RSet("", 10) : Fld(5) = RSet("", 10)
        Fld(6) = LSet("Balance", 10)
        ' Balance is PrnTotal + PrnRndOff − PrnDiscount, blank when zero. Example: 10300 + 0.40 −
        ' 100 = 10200.40.
        Fld(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
        BillD = Fld(0) & " " & Fld(1) & " " & Fld(2) & " " & Fld(3) & " " & Fld(4) & " " & Fld(5) & " " & Fld(6) & " " & Fld(7)
        H += 1
        fnt2 = New Font("Lucida Console", 9, FontStyle.Regular)
        e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 5, H * 20 + Y)
        ' H is reset to 18, so payment lines start on row 19, beside the totals. Each line is 34
        ' characters wide, while total labels begin after 75 characters, so the two share rows
        ' without overlapping.
        H = 18
        If Not PURCHASE Then
            With DataColl
                For Ro As Integer = 0 To .RowCount - 2
                    BillD = Trim(.Item(0, 0).Value & "")
                    Fld(0) = LSet(Trim(.Item("Details", Ro).Value & ""), 20)
                    Fld(1) = RSet(Trim(.Item("Amounts", Ro).Value & ""), 13)
                    BillD = Fld(0) & " " & Fld(1)
                    H += 1 : fnt2 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 5, H * 20 + Y)
                Next Ro
            End With
        Else
            ' A purchase invoice prints the sales bill link instead of payment rows, and only when
            ' SALES is set.
            If SALES Then
                BillD = Trim(PrnBillNo)
                Fld(0) = LSet("AGAINST SALES BILLNO : ", 30) : Fld(1) = BillD : BillD = Fld(0) & " " & Fld(1)
                H += 1
                fnt2 = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(BillD, fnt2, Brushes.Black, 5, H * 20 + Y)
            End If
        End If
        ' Both signature captions sit on row 27 (y = 530): the customer's on the left and the
        ' shop's at x = 700.
        H = 27
        BillD = "SIGNATURE"
        e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, 700, H * 20 + Y)
        BillD = "CUSTOMER SIGNATURE"
        e.Graphics.DrawString(BillD, TxtAmount.Font, Brushes.Black, 5, H * 20 + Y)
' The order-delivery section jumps here to end the job once no purchase page is needed.
FinalInvoice:
        e.HasMorePages = False
    End Sub

End Class
