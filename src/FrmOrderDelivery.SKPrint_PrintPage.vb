' Draws one page of an order-delivery bill each time the print document raises PrintPage, and
' picks one of two layouts from the company code. In the main layout, form-level flags decide what
' a call draws. While SalesP is set, the call prints the letterhead, the customer block, the non-R
' rows of DataSalView with their totals, and the DataColl collection lines. It then clears SalesP
' and, when PURCHASE is set, requests another page so the next call prints the R rows as a
' purchase bill. StartLine, the running totals (PrnAmount, PrnTotal, PrnTax and the quantity and
' weight sums) and the flags all carry state from one call to the next, so they must be prepared
' before printing starts. Each text row is placed by the counter D at a height of D * 20 - 10, and
' a section ends its page early through e.HasMorePages when D passes a row limit.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

#Region "PrintBilling"

    ''' <summary>
    ''' The Else part at the end builds a compact tax or purchase invoice with its own row limits.
    ''' Every other path follows the same pattern: fill the StrTit cells, join them into Line1,
    ''' advance D, then draw. Returning with e.HasMorePages = True makes the print document call
    ''' this handler again with a fresh page.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        ' D is the row counter for the page. Each DrawString below uses D * 20 + X1 as its
        ' vertical position, so row 3 lands at 3 * 20 - 10 = 50.
        Dim D As Integer
        Dim Line1 As String = ""
        Dim Rd As SqlDataReader
        Dim Isd As Boolean = False
        ' SPROG and RDNP each hold the result of a condition just before the If that tests it.
        ' They are reassigned for unrelated tests throughout, so their value only matters on the
        ' next If.
        Dim SPROG As Boolean
        Dim RDNP As Boolean
        ' The single fixed code sends printing to the compact invoice layout in the outer Else.
        ' Every other code takes the main layout that follows.
        If UCase(Trim(compcode)) <> "0000000" Then
            ' The axes are swapped by name. Y1 is passed as the horizontal argument of DrawString
            ' and X1 as the vertical one, so Y1 + 60 means 70 points from the left and X1 lifts
            ' every row by 10 points.
            Dim X1 As Integer = -10
            Dim Y1 As Integer = 10
            D = 0
            Dim PrnF As Font
            Dim PrnB As SolidBrush
            PrnF = New Font("Lucida Console", 12, FontStyle.Bold)
            PrnB = New SolidBrush(Color.Black)
            ' True for every code except the four listed. Those four get no logo or letterhead;
            ' the Else below only moves D to row 5, leaving the top of the page empty.
            SPROG = (UCase(Trim(compcode)) <> "SRR69") And (UCase(Trim(compcode)) <> "SRR70") And (UCase(Trim(compcode)) <> "SRR87") And (UCase(Trim(compcode)) <> "SRR88")
            If SPROG = True Then


                ' The logo file is read from the application folder on every page, so CompLogo.jpg
                ' must exist there. It is drawn scaled into a 50 by 50 box at the top left.
                PhotoPictureLogo.Load(SKCurDir & "/CompLogo.jpg")
                PhotoPictureLogo.Refresh()
                e.Graphics.DrawImage(PhotoPictureLogo.Image, 10, 5, 50, 50)

                ' Three codes print a fixed trading name. All remaining codes print COM, because
                ' both arms of the innermost test assign the same value.
                SPROG = UCase(Trim(compcode)) = "ANNAI"
                If SPROG = True Then

                    Line1 = "RIVERSIDE PAWN CREDIT"
                Else
                    SPROG = UCase(Trim(compcode)) = "KGL12"
                    If SPROG = True Then
                        Line1 = "HILLTOP PAWN CREDIT"
                    Else
                        SPROG = UCase(Trim(compcode)) = "SRILJ"
                        If SPROG = True Then
                            Line1 = "MAPLE ORNAMENT HOUSE"
                        Else
                            SPROG = UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or
                                UCase(Trim(compcode)) = "SRRA0"

                            If SPROG = True Then
                                Line1 = Trim(COM)
                            Else
                                Line1 = Trim(COM)
                            End If
                        End If
                    End If
                End If

                ' The letterhead fills rows 1 to 5 at 70 points from the left: name, street
                ' address, area and city, phone, then the GST number.
                D = D + 1
                e.Graphics.DrawString(Line1, PrnF, PrnB, Y1 + 60, D * 20 + X1)

                D = D + 1
                ' IIf drops an empty address part together with its comma. For example, add1 'Main
                ' Road' with a blank add2 gives 'Main Road, ', and two blanks give an empty row.
                Line1 = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & "")
                e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, Y1 + 60, D * 20 + X1)

                D = D + 1
                Line1 = IIf(Trim(area) = "", "", area & ", ") & city
                e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, Y1 + 60, D * 20 + X1)

                D = D + 1
                Line1 = Trim(phone)

                e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, Y1 + 60, D * 20 + X1)

                D = D + 1
                Line1 = "GST NO : " & GSTNO
                ' The GST line is drawn at D + 1 while D stays at 5. This leaves one blank row
                ' after the phone and puts the GST text on row 6.
                e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, Y1 + 60, (D + 1) * 20 + X1)
            Else
                ' Without a letterhead, the customer block still starts below row 5, so the top of
                ' the sheet stays blank.
                D = 5
            End If
            ' The customer is found from the TCusCode cell of the first grid row. Val turns the
            ' cell into a number before it is joined into the SQL text, so a blank or non-numeric
            ' code becomes 0 and simply matches no customer.
            Rd = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), MainCon)
            ' The gold and silver rates also come from the first grid row. They are kept as
            ' two-decimal strings in form-level fields and shown only in the larger customer block
            ' below.
            PrnGRate = Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")
            PrnSRate = Format(Val(DataSalView.Item("SRate", 0).Value & ""), "0.00")
            ' The four codes without a letterhead get a larger customer block with the metal rates
            ' on the right. Every other code gets the shorter block in the Else part.
            SPROG = UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88"
            If SPROG = True Then
                ' Only the first matching customer row is read. If none is found, D still moves
                ' down four rows, so the bill heading is not drawn at the top of the sheet.
                RDNP = Rd.Read
                If RDNP = True Then
                    PrnF = New Font("Lucida Console", 12, FontStyle.Bold)
                    D = D + 4
                    Line1 = "Mr/Ms : " & Rd.Item("Cusname") & ""
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 60, D * 20 + X1)

                    PrnF = New Font("Lucida Console", 9, FontStyle.Bold)
                    ' RSet right-aligns the rate in nine characters, so 6250.00 becomes two spaces
                    ' followed by 6250.00. The rates are drawn at 580 points from the left, beside
                    ' the customer name.
                    Line1 = "Gold Rate   : " & RSet(Format(PrnGRate, "0.00"), 9)
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 570, D * 20 + X1)
                    D = D + 1
                    Line1 = "Silver Rate : " & RSet(Format(PrnSRate, "0.00"), 9)
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 570, D * 20 + X1)
                    ' Sof is drawn on the same row as the silver rate but at the left margin. The
                    ' address rows follow beneath it.
                    Line1 = Trim(Rd.Item("Sof") & "")
                    e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, Y1 + 60, D * 20 + X1)

                    ' Each optional row advances D only when it is drawn, so an empty address
                    ' leaves no blank row in the block.
                    Line1 = IIf(Trim(Rd.Item("add1") & "") = "", "", Rd.Item("add1") & "" & ", ") & IIf(Trim(Rd.Item("add2") & "") = "", "", Rd.Item("add2") & "" & ", ")
                    RDNP = Trim(Line1) <> ""
                    If RDNP = True Then
                        D = D + 1
                        e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, Y1 + 60, D * 20 + X1)
                    End If

                    ' Even with area, city and pincode all empty, this line still holds '-'. The
                    ' test therefore always passes, and this row is always printed.
                    Line1 = IIf(Trim(Rd.Item("area") & "") = "", "", Rd.Item("area") & "" & ", ") & Rd.Item("city") & "" & "-" & Rd.Item("Pincode") & ""
                    RDNP = Trim(Line1) <> ""
                    If RDNP = True Then
                        D = D + 1
                        e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, Y1 + 60, D * 20 + X1)
                    End If

                    Line1 = Rd.Item("Cell") & ""
                    RDNP = Trim(Line1) <> ""
                    If RDNP = True Then
                        D = D + 1
                        e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, Y1 + 60, D * 20 + X1)
                    End If

                    ' Oper_SHName is shown with a Cus_ID label. Only in this case is the salesman
                    ' from the first grid row drawn, at a fixed spot near the page bottom (720
                    ' across, 990 down) instead of at row D.
                    Line1 = Rd.Item("Oper_SHName") & ""
                    RDNP = Trim(Line1) <> ""
                    If RDNP = True Then
                        D = D + 1
                        e.Graphics.DrawString("Cus_ID : " & Line1, TxtAmount.Font, Brushes.Black, Y1 + 60, D * 20 + X1)
                        Line1 = Trim(DataSalView.Item("SalesMans", 0).Value & "")
                        e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, Y1 + 710, 1000 + X1)
                    End If
                Else
                    ' With no customer record, the same four rows are skipped so the heading keeps
                    ' some distance from the top.
                    D = D + 4
                End If

            Else
                ' This shorter block uses the 9 point font. Unlike the larger block, it draws its
                ' address and phone rows even when they are empty, so a found customer always
                ' takes the same seven rows.
                RDNP = Rd.Read
                If RDNP = True Then
                    PrnF = New Font("Lucida Console", 9, FontStyle.Bold)
                    D = D + 3
                    Line1 = "Mr/Ms : " & Rd.Item("Cusname") & ""
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 60, D * 20 + X1)

                    ' Moving two rows leaves a blank row between the customer name and the
                    ' address.
                    D = D + 2
                    Line1 = IIf(Trim(Rd.Item("add1") & "") = "", "", Rd.Item("add1") & "" & ", ") & IIf(Trim(Rd.Item("add2") & "") = "", "", Rd.Item("add2") & "" & ", ")
                    e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, Y1 + 60, D * 20 + X1)
                    D = D + 1
                    Line1 = IIf(Trim(Rd.Item("area") & "") = "", "", Rd.Item("area") & "" & ", ") & Rd.Item("city") & "" & "-" & Rd.Item("Pincode") & ""
                    e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, Y1 + 60, D * 20 + X1)
                    D = D + 1
                    Line1 = Rd.Item("Cell") & ""
                    e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, Y1 + 60, D * 20 + X1)
                Else
                    ' With no customer, D jumps six rows so the bill heading still sits well below
                    ' the letterhead.
                    D = D + 6
                End If
            End If

            ' StrTit holds one padded column per index. Lucida Console is fixed width, so padding
            ' each cell with LSet or RSet to a set length and joining the cells with single spaces
            ' keeps columns aligned from row to row. LSet and RSet also cut text that is longer
            ' than the width.
            Dim StrTit(10) As String
            D = D + 2
            PrnF = New Font("Lucida Console", 9, FontStyle.Bold)
            ' WVal_Rate holds each item's value-addition figure, either as money or as a
            ' percentage, depending on weight and metal.
            Dim WVal_Rate As Double = 0
            ' SalesP selects the sales section. The Else branch further down prints the purchase
            ' section, normally on the page after this one.
            If SalesP = True Then
                Line1 = LSet("BillNo   : " & PrnBillNo, 20)
                e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                Line1 = "ORDER DELIVERY"
                PrnF = New Font("Lucida Console", 12, FontStyle.Bold)
                e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 350, D * 20 + X1)
                PrnF = New Font("Lucida Console", 9, FontStyle.Bold)
                ' The date is right-aligned in 23 characters and drawn at 600 across, so it ends
                ' near the right edge on the same row as the bill number and title.
                Line1 = RSet("Date : " & PrnBillDate, 23)
                e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 590, D * 20 + X1)

                D = D + 1
                e.Graphics.DrawLine(Pens.Gray, Y1 + 0, D * 20 + X1, 850, D * 20 + X1)
                ' The header joins the cells in index order 0, 1, 2, 6, 3, 4, 5, 7, so index 6
                ' (Gross Wt) comes right after HSN. The item and total rows below must join in
                ' that same order to stay under their headings.
                StrTit(0) = LSet("Qty", 7)
                StrTit(1) = LSet("Description", 24)
                StrTit(2) = RSet("HSN", 4)
                StrTit(6) = RSet("Gross Wt", 14)
                StrTit(3) = RSet("Stone Wt", 10)
                StrTit(4) = RSet("Net Wt", 10)
                StrTit(5) = RSet("V.Addn", 10)
                StrTit(7) = RSet("Amount", 13)
                Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(6) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(7)
                D = D + 1
                PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                D = D + 1
                e.Graphics.DrawLine(Pens.Gray, Y1 + 0, D * 20 + X1, 850, D * 20 + X1)

                ' K runs from StartLine to RowCount - 2, which leaves out the grid's last row.
                ' StartLine is a form field that advances with K, so after the loop it equals
                ' RowCount - 1, and a repeat call for this section draws no further rows.
                Dim K As Integer = 0
                With DataSalView
                    For K = StartLine To .RowCount - 2
                        'RecIss Pieces ItemName Weight MakCharge Rate NetWeight WastageGold  Amount 
                        RDNP = UCase(Trim(.Item("RecIss", K).Value & "")) <> "R"
                        If RDNP = True Then
                            Line1 = Trim(.Item(0, StartLine).Value & "")
                            StrTit(0) = LSet(Val(Trim(.Item("Pieces", K).Value & "")), 7)
                            StrTit(1) = LSet(Trim(.Item("ItemName", K).Value & ""), 24)
                            ' The HSN column prints the same fixed code on every item row.
                            StrTit(2) = RSet("7113", 4)
                            StrTit(6) = RSet(Trim(.Item("Weight", K).Value & ""), 14)
                            StrTit(4) = RSet(Trim(.Item("Wastage", K).Value & ""), 10)
                            ' Value addition starts as Wastage * Rate + MakCharge. For example,
                            ' wastage 0.5 at rate 6000 with making 500 gives 3000 + 500 = 3500.
                            WVal_Rate = Val(Val(.Item("Wastage", K).Value & "") * Val(.Item("Rate", K).Value & ""))
                            WVal_Rate = WVal_Rate + Val(.Item("MakCharge", K).Value & "")
                            ' Items under 4 weight units, and any metal other than G, show that
                            ' figure as money. Heavier G items show it as a percentage of weight
                            ' times rate instead.
                            RDNP = Val(Trim(.Item("Weight", K).Value & "")) < 4 Or UCase(Trim(.Item("Metal", K).Value & "")) <> "G"
                            If RDNP = True Then
                                StrTit(5) = RSet(Format(Val(WVal_Rate), "0.00"), 10)
                            Else
                                ' The percentage path computes (3500 - Discount) / (Weight *
                                ' Rate). With weight 10, rate 6000 and no discount, that is 3500 /
                                ' 60000 = 0.0583, which is multiplied by 100 and printed as 5.83%.
                                ' Weight is at least 4 here, but a zero Rate gives a zero divisor,
                                ' which for Double produces infinity or NaN rather than an
                                ' exception.
                                WVal_Rate = Val(WVal_Rate - Val(.Item("Discount", K).Value & "")) / Val(Val(.Item("Weight", K).Value & "") * Val(.Item("Rate", K).Value & ""))
                                WVal_Rate = Format(Val(WVal_Rate) * 100, "0.00")
                                StrTit(5) = RSet(Format(Val(WVal_Rate), "0.00") & "%", 10)
                            End If

                            ' The Net Wt column shows NetWeight. This assignment replaces the
                            ' Wastage text that StrTit(4) was given earlier in the row, and Stone
                            ' Wt comes from LessWeight.
                            StrTit(4) = RSet(Trim(.Item("NetWeight", K).Value & ""), 10)
                            StrTit(3) = RSet(Trim(.Item("LessWeight", K).Value & ""), 10)
                            StrTit(7) = RSet(Trim(.Item("Amount", K).Value & ""), 13)
                            Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(6) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(7)
                            ' These running totals are only ever added to in the sales section,
                            ' never reset, so they must be zero before the first page prints.
                            ' Amount, Total and Tax are kept apart because the tax rows, the bill
                            ' amount and the words each use a different one.
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", K).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", K).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", K).Value & ""))

                            PrnSQty = PrnSQty + Val(Trim(.Item("Pieces", K).Value & ""))
                            PrnSGrsWt = PrnSGrsWt + Val(Trim(.Item("Weight", K).Value & ""))
                            PrnSLessWt = PrnSLessWt + Val(Trim(.Item("LessWeight", K).Value & ""))
                            PrnSNetWt = PrnSNetWt + Val(Trim(.Item("NetWeight", K).Value & ""))
                            D = D + 1
                            PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                            ' A row with a non-zero StoneAmt gets an extra line beneath it. Only
                            ' the description cell is filled, with the label and value cut to 24
                            ' characters.
                            RDNP = Val(.Item("StoneAmt", K).Value & "") <> 0
                            If RDNP = True Then

                                StrTit(0) = LSet("", 7)
                                StrTit(1) = LSet("Stone Amount " & Trim(.Item("StoneAmt", K).Value & ""), 24)
                                StrTit(2) = RSet("", 4)
                                StrTit(6) = RSet("", 14)
                                StrTit(4) = RSet("", 10)
                                StrTit(5) = RSet("", 10)
                                StrTit(4) = RSet("", 10)
                                StrTit(3) = RSet("", 10)
                                StrTit(7) = RSet("", 13)
                                Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(6) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(7)


                                D = D + 1
                                PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                            End If
                        End If
                        ' StartLine advances for every row, including the R rows skipped above. It
                        ' always tracks K, so the next call knows where this one stopped.
                        StartLine = StartLine + 1
                    Next
                End With
                ' The 40-row limit is checked only after all remaining rows are drawn, so item
                ' rows are never split across pages. Past the limit, the page ends; the next call,
                ' with SalesP still set, reprints the letterhead and heading and then the totals,
                ' because StartLine has already passed every row.
                RDNP = D > 40
                If RDNP = True Then
                    e.HasMorePages = True
                    Exit Sub
                End If

                D = D + 1

                ' The extra 10 points place the rule halfway between the last item row and the
                ' totals row.
                e.Graphics.DrawLine(Pens.Gray, Y1 + 0, D * 20 + X1 + 10, 850, D * 20 + X1 + 10)
                Line1 = ""
                ' The totals row puts the quantity, weight sums and amount under their column
                ' headings, using the same 0, 1, 2, 6, 3, 4, 5, 7 join order as the item rows.
                StrTit(0) = LSet(Val(PrnSQty), 7)
                StrTit(1) = LSet("TOTAL", 24)
                StrTit(2) = RSet("", 4)
                StrTit(6) = RSet(Format(Val(PrnSGrsWt), "0.000"), 14)
                StrTit(4) = RSet(Format(Val(PrnSNetWt), "0.000"), 10)
                StrTit(5) = RSet("", 10)
                StrTit(3) = RSet(Format(Val(PrnSLessWt), "0.000"), 10)
                ' A zero amount prints as blank rather than 0.00. The same IIf pattern is used on
                ' each money row below.
                StrTit(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)


                Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(6) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(7)
                D = D + 1
                PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)

                D = D + 1
                e.Graphics.DrawLine(Pens.Gray, Y1 + 0, D * 20 + X1 + 10, 850, D * 20 + X1 + 10)
                ' The cells are cleared before the optional rows so no totals text carries into
                ' them. Each of those rows sets StrTit(6) and StrTit(7) itself.
                StrTit(0) = LSet("", 4)
                StrTit(1) = LSet("", 24)
                StrTit(2) = RSet("", 7)
                StrTit(3) = RSet("", 14)
                StrTit(4) = RSet("", 10)
                StrTit(5) = RSet("", 10)
                StrTit(6) = LSet("", 10)
                ' The discount row appears only when PrnDiscount is non-zero, and it advances D
                ' only in that case.
                RDNP = (Val(PrnDiscount) <> 0)
                If RDNP = True Then
                    StrTit(0) = LSet("", 4)
                    StrTit(1) = LSet("", 24)
                    StrTit(2) = RSet("", 7)
                    StrTit(3) = RSet("", 14)
                    StrTit(4) = RSet("", 10)
                    StrTit(5) = RSet("", 10)
                    StrTit(6) = LSet("Discount", 10)
                    StrTit(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                    ' These summary rows join the cells in plain order 0 to 7. The widths 4, 24,
                    ' 7, 14, 10 and 10 plus six spaces add up to 75 characters, the same offset as
                    ' the V.Addn column in item rows (7, 24, 4, 14, 10, 10 plus spaces). The
                    ' labels therefore sit under V.Addn and the amounts under Amount.
                    Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                    D = D + 1
                    PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                End If
                ' PrnTax is split evenly between the two rows: tax 300 prints as 150.00 on CGST
                ' and 150.00 on SGST. The 1.5 % in the labels is fixed text and is not used in the
                ' calculation. The wider StrTit(3) and the one-character cells 4 and 5 still add
                ' up to the 75-character offset.
                RDNP = (Val(PrnTax) <> 0)
                If RDNP = True Then
                    D = D + 1
                    PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                    StrTit(0) = LSet("", 4)
                    StrTit(1) = LSet("", 24)
                    StrTit(3) = LSet("", 32)
                    StrTit(4) = RSet("", 1)
                    StrTit(5) = RSet("", 1)
                    StrTit(6) = LSet("CGST 1.5 % ", 10)
                    StrTit(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                    D = D + 1
                    StrTit(0) = LSet("", 4)
                    StrTit(1) = LSet("", 24)
                    StrTit(3) = LSet("", 32)
                    StrTit(4) = RSet("", 1)
                    StrTit(5) = RSet("", 1)
                    StrTit(6) = LSet("SGST 1.5 % ", 10)
                    StrTit(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                    StrTit(0) = LSet("", 4)
                    StrTit(1) = LSet("", 24)
                    StrTit(2) = RSet("", 7)
                    StrTit(3) = RSet("", 14)
                    StrTit(4) = RSet("", 10)
                    StrTit(5) = RSet("", 10)
                    StrTit(6) = LSet("Total", 10)
                    ' The Total row adds the discount back onto PrnTotal. For example, a total of
                    ' 50000 with a discount of 500 prints 50500.00.
                    StrTit(7) = RSet(IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00")), 13)
                    Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                    D = D + 1
                    PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                End If

                ' With PURCHASE set, the bill is an exchange: the purchase value is printed and
                ' subtracted, and a further page follows for the purchase rows.
                If PURCHASE = True Then
                    With DataSalView
                        ' PrnAmount is reused here. It is reset and refilled with the Total of
                        ' every R row from the top of the grid (K starts at 0, not StartLine),
                        ' giving the purchase value that is deducted.
                        PrnAmount = 0
                        For K = 0 To .RowCount - 2
                            'RecIss Pieces ItemName Weight MakCharge Rate NetWeight WastageGold  Amount 
                            RDNP = UCase(Trim(.Item("RecIss", K).Value & "")) = "R"
                            If RDNP = True Then
                                PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Total", K).Value & ""))
                            End If
                        Next

                        ' TotSalesAmount is PrnTotal + PrnRndOff + PrnDiscount, kept as a
                        ' two-decimal string in a form-level field.
                        TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")

                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(2) = RSet("", 7)
                        StrTit(3) = RSet("", 14)
                        StrTit(4) = RSet("", 10)
                        StrTit(5) = RSet("", 10)
                        StrTit(6) = LSet("Purchase", 10)
                        StrTit(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                        Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                        ' The round-off row appears only when PrnRndOff is non-zero.
                        RDNP = (Val(PrnRndOff) <> 0)
                        If RDNP = True Then
                            StrTit(0) = LSet("", 4)
                            StrTit(1) = LSet("", 24)
                            StrTit(2) = RSet("", 7)
                            StrTit(3) = RSet("", 14)
                            StrTit(4) = RSet("", 10)
                            StrTit(5) = RSet("", 10)
                            StrTit(6) = LSet("Round Off", 10)
                            StrTit(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                            Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                            D = D + 1
                            PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                        End If
                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(2) = RSet("", 7)
                        StrTit(3) = RSet("", 14)
                        StrTit(4) = RSet("", 10)
                        StrTit(5) = RSet("", 10)
                        StrTit(6) = LSet("Net Amount", 10)
                        ' Net Amount is (Total + RndOff + Discount) - purchase value. For example,
                        ' a total of 50000 with round off 0.40, no discount and a purchase of
                        ' 20000 prints 30000.40, while a zero result prints blank.
                        StrTit(7) = RSet(IIf(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) = 0, "", Format(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount), "0.00")), 13)
                        Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)

                        TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(2) = RSet("", 7)
                        StrTit(3) = RSet("", 14)
                        StrTit(4) = RSet("", 10)
                        StrTit(5) = RSet("", 10)
                        ' Format with "0" rounds the net to a whole number before it goes to
                        ' SKPer.NoToWord, and the result is put in brackets. A negative net is
                        ' flipped positive first, so -10000 gives the same words as 10000, and a
                        ' zero net leaves the cell blank.
                        If Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) > 0 Then
                            StrTit(0) = LSet("(" & SKPer.NoToWord(Format(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount), "0")) & ")", 74)
                        Else
                            If Val(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount)) < 0 Then StrTit(0) = LSet("(" & SKPer.NoToWord(Format(((Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount)) * -1), "0")) & ")", 74) Else StrTit(0) = LSet("", 74)
                        End If
                        ' D is not advanced, so this bracketed text is drawn on the same row as
                        ' Net Amount. The 74-character first cell pushes the net amount text
                        ' further right.
                        Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                    End With
                Else

                    ' When there is no exchange, the sale ends with an optional round-off row and
                    ' the bill amount.
                    RDNP = (Val(PrnRndOff) <> 0)
                    If RDNP = True Then
                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(2) = RSet("", 7)
                        StrTit(3) = RSet("", 14)
                        StrTit(4) = RSet("", 10)
                        StrTit(5) = RSet("", 10)
                        StrTit(6) = LSet("Round Off", 10)
                        StrTit(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                        Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                    End If

                    StrTit(0) = LSet("", 4)
                    StrTit(1) = LSet("", 24)
                    StrTit(2) = RSet("", 7)
                    StrTit(3) = RSet("", 14)
                    StrTit(4) = RSet("", 10)
                    StrTit(5) = RSet("", 10)
                    StrTit(6) = LSet("", 10)
                    StrTit(6) = LSet("BillAmount", 10)
                    ' BillAmount is Total + RndOff + Discount. For example, 50000 + 0.40 + 0
                    ' prints 50000.40.
                    StrTit(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")), 13)
                    Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                    StrTit(0) = LSet("", 4)
                    StrTit(1) = LSet("", 24)
                    StrTit(2) = RSet("", 7)
                    StrTit(3) = RSet("", 14)
                    StrTit(4) = RSet("", 10)
                    StrTit(5) = RSet("", 10)
                    D = D + 1
                    PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)

                    TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                    StrTit(0) = LSet("", 4)
                    StrTit(1) = LSet("", 24)
                    StrTit(2) = RSet("", 7)
                    StrTit(3) = RSet("", 14)
                    StrTit(4) = RSet("", 10)
                    StrTit(5) = RSet("", 10)
                    ' The bracketed words are drawn on the BillAmount row because D is not
                    ' advanced before the draw. The 74-character cell keeps them to the left.
                    If Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount) > 0 Then
                        StrTit(0) = LSet("(" & SKPer.NoToWord(Format(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount)), "0")) & ")", 74)
                    Else
                        If Val(Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount) < 0 Then
                            StrTit(0) = LSet("(" & SKPer.NoToWord(Format(((Val(Val(Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount))) * -1), "0")) & ")", 74)
                        Else
                            StrTit(0) = LSet("", 74)
                        End If
                    End If
                    Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                    PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                End If

                ' Each DataColl row except the last prints its Details label and Amounts value
                ' from the left margin, one row apiece. R rows are negated, so 500 shows as
                ' -500.00, while other rows print the cell text as it is.
                With DataColl
                    For K = 0 To .RowCount - 2
                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(2) = RSet("", 7)
                        StrTit(3) = RSet("", 14)
                        StrTit(4) = RSet("", 10)
                        StrTit(5) = RSet("", 10)
                        Line1 = Trim(.Item(0, 0).Value & "")

                        StrTit(6) = LSet(Trim(.Item("Details", K).Value & ""), 10)
                        RDNP = UCase(Trim(.Item("RecIss", K).Value & "")) = "R"
                        If RDNP = True Then
                            StrTit(7) = RSet(Format((Val(Trim(.Item("Amounts", K).Value & "")) * -1), "0.00"), 13)
                        Else
                            StrTit(7) = RSet(Trim(.Item("Amounts", K).Value & ""), 13)
                        End If

                        Line1 = StrTit(6) & " " & StrTit(7)
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                    Next
                End With

                ' SalesP is cleared so the next PrintPage call takes the purchase branch. Only
                ' when PURCHASE is set does this page ask for another; otherwise printing stops at
                ' the HasMorePages = False at the end.
                SalesP = False
                RDNP = PURCHASE = True
                If RDNP = True Then
                    e.HasMorePages = True
                    Exit Sub
                End If
            Else
                ' Purchase section: reached on the page after the sales section, or straight away
                ' when SalesP was not set. The money totals restart at zero here, but the purchase
                ' quantity and weight sums (PrnPQty and the rest) are only added to.
                SalesP = False
                Dim DiffAmount As Double = 0
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                ' When PURCHASE is not set, nothing more is drawn. The call falls through to the
                ' end with HasMorePages = False after only the letterhead and customer block.
                RDNP = PURCHASE = True
                If RDNP = True Then
                    D = D + 1
                    PrnF = New Font("Lucida Console", 9, FontStyle.Bold)
                    Line1 = LSet("BillNo   : " & PrnBillNo, 20)
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                    PrnF = New Font("Lucida Console", 12, FontStyle.Bold)
                    Line1 = "PURCHASE"
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 350, D * 20 + X1)
                    PrnF = New Font("Lucida Console", 9, FontStyle.Bold)
                    Line1 = RSet("Date : " & PrnBillDate, 23)
                    ' The date is drawn at 610 across here, slightly further right than in the
                    ' sales heading.
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 600, D * 20 + X1)

                    D = D + 1
                    e.Graphics.DrawLine(Pens.Gray, Y1 + 0, D * 20 + X1, 850, D * 20 + X1)
                    PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                    StrTit(0) = LSet("Qty", 7)
                    StrTit(1) = LSet("Description", 24)
                    StrTit(2) = RSet("HSN", 4)
                    ' The purchase header uses the same 0, 1, 2, 6, 3, 4, 5, 7 join order, with
                    ' Rate in index 6 after HSN and Less Wt in index 4.
                    StrTit(6) = RSet("Rate", 10)
                    StrTit(3) = RSet("Gross Wt", 14)
                    StrTit(4) = RSet("Less Wt", 10)
                    StrTit(5) = RSet("Net Wt", 10)
                    StrTit(7) = RSet("Amount", 13)
                    Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(6) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(7)
                    D = D + 1
                    PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                    D = D + 1
                    e.Graphics.DrawLine(Pens.Gray, Y1 + 0, D * 20 + X1, 850, D * 20 + X1)
                    PrnTax = 0
                    ' When the bill also had a sale, its discount and round off are cleared so
                    ' they do not reduce the purchase bill amount below.
                    If SALES = True Then
                        PrnDiscount = 0
                        PrnRndOff = 0
                    End If
                    ' Purchase rows are scanned from the top of the grid, whatever row the sales
                    ' section stopped at.
                    StartLine = 0
                    Dim K As Integer
                    With DataSalView
                        For K = StartLine To .RowCount - 2
                            RDNP = UCase(Trim(.Item("RecIss", K).Value & "")) = "R"
                            If RDNP = True Then
                                ' SR bill types leave the Less Wt cell blank. The Less Wt total
                                ' below still adds their Wastage value.
                                RDNP = UCase(Trim(.Item("BillType", K).Value & "")) = "SR"
                                If RDNP = True Then
                                    StrTit(4) = RSet("", 10)
                                Else
                                    StrTit(4) = RSet(Trim(.Item("Wastage", K).Value & ""), 10)
                                End If
                                Line1 = Trim(.Item(0, StartLine).Value & "")
                                StrTit(0) = LSet(Val(Trim(.Item("Pieces", K).Value & "")), 7)
                                StrTit(1) = LSet(Trim(.Item("ItemName", K).Value & ""), 24)
                                StrTit(2) = RSet("7113", 4)
                                StrTit(6) = RSet(Trim(.Item("Rate", K).Value & ""), 10)
                                StrTit(3) = RSet(Trim(.Item("Weight", K).Value & ""), 14)
                                StrTit(5) = RSet(Trim(.Item("NetWeight", K).Value & ""), 10)
                                StrTit(7) = RSet(Trim(.Item("Amount", K).Value & ""), 13)
                                Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(6) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(7)
                                ' Each R row adds to the money totals reset above and to the
                                ' purchase quantity and weight sums. These form the totals row and
                                ' the summary rows.
                                PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", K).Value & ""))
                                PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", K).Value & ""))
                                PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", K).Value & ""))
                                PrnPQty = PrnPQty + Val(Trim(.Item("Pieces", K).Value & ""))
                                PrnPGrsWt = PrnPGrsWt + Val(Trim(.Item("Weight", K).Value & ""))
                                PrnPLessWt = PrnPLessWt + Val(Trim(.Item("Wastage", K).Value & ""))
                                PrnPNetWt = PrnPNetWt + Val(Trim(.Item("NetWeight", K).Value & ""))

                                D = D + 1
                                PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                            End If
                            StartLine = StartLine + 1
                        Next
                    End With
                    ' As in the sales section, the 40-row check runs only after every purchase row
                    ' is drawn, so the totals move to a new page when the list is long.
                    RDNP = D > 40
                    If RDNP = True Then
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    D = D + 1
                    e.Graphics.DrawLine(Pens.Gray, Y1 + 0, D * 20 + X1 + 10, 850, D * 20 + X1 + 10)
                    ' The Less Wt total is the sum of Wastage from the purchase rows, shown with
                    ' three decimals like the other weights.
                    StrTit(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)
                    Line1 = ""
                    StrTit(0) = LSet(Val(PrnPQty), 7)
                    StrTit(1) = LSet("TOTAL", 24)
                    StrTit(2) = RSet("", 4)
                    StrTit(6) = RSet("", 10)
                    StrTit(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                    StrTit(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                    StrTit(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                    Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(6) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(7)
                    D = D + 1
                    PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                    D = D + 1
                    e.Graphics.DrawLine(Pens.Gray, Y1 + 0, D * 20 + X1 + 10, 850, D * 20 + X1 + 10)
                    StrTit(0) = LSet("", 4)
                    StrTit(1) = LSet("", 24)
                    StrTit(2) = RSet("", 7)
                    StrTit(3) = RSet("", 14)
                    StrTit(4) = RSet("", 10)
                    StrTit(5) = RSet("", 10)
                    StrTit(6) = LSet("", 10)
                    ' The tax rows split PrnTax evenly between CGST and SGST, as in the sales
                    ' section. Here the Total row shows PrnTotal alone, without adding the
                    ' discount back.
                    RDNP = (Val(PrnTax) <> 0)
                    If RDNP = True Then
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(3) = LSet("", 32)
                        StrTit(4) = RSet("", 1)
                        StrTit(5) = RSet("", 1)
                        StrTit(6) = LSet("CGST 1.5 % ", 10)
                        StrTit(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                        D = D + 1
                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(3) = LSet("", 32)
                        StrTit(4) = RSet("", 1)
                        StrTit(5) = RSet("", 1)
                        StrTit(6) = LSet("SGST 1.5 % ", 10)
                        StrTit(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)

                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(2) = RSet("", 7)
                        StrTit(3) = RSet("", 14)
                        StrTit(4) = RSet("", 10)
                        StrTit(5) = RSet("", 10)
                        StrTit(6) = LSet("Total", 10)
                        StrTit(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                        Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                    End If
                    RDNP = (Val(PrnDiscount) <> 0)
                    If RDNP = True Then
                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(2) = RSet("", 7)
                        StrTit(3) = RSet("", 14)
                        StrTit(4) = RSet("", 10)
                        StrTit(5) = RSet("", 10)
                        StrTit(6) = LSet("Discount", 10)
                        StrTit(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                        Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)

                    End If
                    ' The round-off row appears only when PrnRndOff is non-zero.
                    RDNP = (Val(PrnRndOff) <> 0)
                    If RDNP = True Then
                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(2) = RSet("", 7)
                        StrTit(3) = RSet("", 14)
                        StrTit(4) = RSet("", 10)
                        StrTit(5) = RSet("", 10)
                        StrTit(6) = LSet("Round Off", 10)
                        ' The round off is printed with its sign flipped: a stored 0.40 shows as
                        ' -0.40, matching its subtraction in the bill amount.
                        StrTit(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00")), 13)
                        Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                    End If
                    ' The BillAmount row appears only when there is a discount or round off. Its
                    ' value is Total - RndOff - Discount, so 20000.40 - 0.40 - 0 prints 20000.00.
                    RDNP = (Val(PrnDiscount) <> 0) Or (Val(PrnRndOff) <> 0)
                    If RDNP = True Then
                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(2) = RSet("", 7)
                        StrTit(3) = RSet("", 14)
                        StrTit(4) = RSet("", 10)
                        StrTit(5) = RSet("", 10)
                        StrTit(6) = LSet("BillAmount", 10)
                        StrTit(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                        Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                        D = D + 1
                        e.Graphics.DrawLine(Pens.Gray, Y1 + 0, D * 20 + X1 + 10, 850, D * 20 + X1 + 10)
                        ' TotPurchaseAmount holds the same figure as a two-decimal string. Its
                        ' rounded absolute value is written in words, and zero leaves the words
                        ' blank.
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(2) = RSet("", 7)
                        StrTit(3) = RSet("", 14)
                        StrTit(4) = RSet("", 10)
                        StrTit(5) = RSet("", 10)
                        If Val(TotPurchaseAmount) > 0 Then
                            StrTit(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) + ")", 74)
                        Else
                            If Val(TotPurchaseAmount) < 0 Then StrTit(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) + ")", 74) Else StrTit(0) = LSet("", 74)
                        End If
                        ' Unlike the sales section, D is advanced here, so the words get a row of
                        ' their own beneath BillAmount.
                        Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                    Else
                        ' Without a discount or round off, only the words row is printed, using
                        ' the same Total - RndOff - Discount figure as the branch above.
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                        StrTit(0) = LSet("", 4)
                        StrTit(1) = LSet("", 24)
                        StrTit(2) = RSet("", 7)
                        StrTit(3) = RSet("", 14)
                        StrTit(4) = RSet("", 10)
                        StrTit(5) = RSet("", 10)
                        If Val(TotPurchaseAmount) > 0 Then
                            StrTit(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) + ")", 74)
                        Else
                            If Val(TotPurchaseAmount) < 0 Then StrTit(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) + ")", 74) Else StrTit(0) = LSet("", 74)
                        End If
                        Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, Y1 + 5, D * 20 + X1)
                    End If
                    ' When the bill also had a sale, a reference line with PrnBillNo is added at
                    ' the left margin beneath the words.
                    RDNP = SALES = True
                    If RDNP = True Then
                        Line1 = Trim(PrnBillNo)
                        StrTit(0) = LSet("AGAINST SALES BILLNO : ", 30)
                        StrTit(1) = Line1
                        Line1 = StrTit(0) & " " & StrTit(1)
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 5, D * 20 + X1)
                    End If
                    ' PURCHASE is cleared after the purchase section prints, so a later print of
                    ' this form does not repeat it unless the flag is set again.
                    PURCHASE = False
                End If

                D = 52
                ' The purchase section always ends the document, whatever row D reached.
                e.HasMorePages = False
                Exit Sub
            End If
        Else
            ' Compact invoice layout for the one fixed code. It has no Y1, so horizontal positions
            ' here are literal values.
            Dim X1 As Integer = -10
            D = 0

            ' The logo and company name are chosen exactly as in the main layout, including the
            ' same three fixed names and COM for the rest.
            PhotoPictureLogo.Load(SKCurDir & "/CompLogo.jpg")
            PhotoPictureLogo.Refresh()
            e.Graphics.DrawImage(PhotoPictureLogo.Image, 10, 5, 50, 50)

            SPROG = UCase(Trim(compcode)) = "ANNAI"
            If SPROG = True Then

                Line1 = "RIVERSIDE PAWN CREDIT"
            Else
                SPROG = UCase(Trim(compcode)) = "KGL12"
                If SPROG = True Then
                    Line1 = "HILLTOP PAWN CREDIT"
                Else
                    SPROG = UCase(Trim(compcode)) = "SRILJ"
                    If SPROG = True Then
                        Line1 = "MAPLE ORNAMENT HOUSE"
                    Else
                        SPROG = UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or
                            UCase(Trim(compcode)) = "SRRA0"

                        If SPROG = True Then
                            Line1 = Trim(COM)
                        Else
                            Line1 = Trim(COM)
                        End If
                    End If
                End If
            End If

            Dim PrnF As Font
            Dim PrnB As SolidBrush
            PrnF = New Font("Lucida Console", 12, FontStyle.Bold)
            PrnB = New SolidBrush(Color.Black)
            D = D + 1
            e.Graphics.DrawString(Line1, PrnF, PrnB, 60, D * 20 + X1)

            D = D + 1
            ' The letterhead here has no phone row. The GST number sits on row 4.
            Line1 = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & "")
            e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, 60, D * 20 + X1)

            D = D + 1
            Line1 = IIf(Trim(area) = "", "", area & ", ") & city
            e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, 60, D * 20 + X1)

            D = D + 1
            Line1 = "GST NO : " & GSTNO
            e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, 60, D * 20 + X1)


            ' The customer lookup matches the main layout. The block is drawn at 460 across, to
            ' the right of the letterhead.
            Rd = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), MainCon)
            RDNP = Rd.Read
            If RDNP = True Then
                ' D is reset to 0 so the four customer rows sit beside letterhead rows 1 to 4
                ' instead of below them.
                D = 0
                D = D + 1
                Line1 = "Mr/Ms : " & Rd.Item("Cusname") & ""
                e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, 460, D * 20 + X1)
                D = D + 1
                Line1 = IIf(Trim(Rd.Item("add1") & "") = "", "", Rd.Item("add1") & "" & ", ") & IIf(Trim(Rd.Item("add2") & "") = "", "", Rd.Item("add2") & "" & ", ")
                e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, 460, D * 20 + X1)
                D = D + 1
                Line1 = IIf(Trim(Rd.Item("area") & "") = "", "", Rd.Item("area") & "" & ", ") & Rd.Item("city") & "" & "-" & Rd.Item("Pincode") & ""
                e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, 460, D * 20 + X1)
                D = D + 1
                Line1 = Rd.Item("Cell") & ""
                e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, 460, D * 20 + X1)
            Else
                ' Without a customer, D is set to 4, the same row a found customer would leave it
                ' on.
                D = 4
            End If
            Dim StrTit(10) As String
            D = D + 1
            PrnF = New Font("Lucida Console", 9, FontStyle.Bold)
            ' The title depends on PURCHASE alone. Bill number and date share its row at 460 and
            ' 600 across.
            Line1 = IIf(PURCHASE = False, "TAX INVOICE", "PURCHASE INVOICE")
            e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 5, D * 20 + X1)
            Line1 = LSet("BillNo   : " & PrnBillNo, 20)
            e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 460, D * 20 + X1)
            Line1 = RSet("Date : " & PrnBillDate, 23)
            e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 600, D * 20 + X1)
            D = D + 1
            e.Graphics.DrawLine(Pens.Gray, 0, D * 20 + X1, 850, D * 20 + X1)
            ' Columns join in plain index order 0 to 7 here. The summary rows below use the same
            ' widths, so their labels fall under Rate and their amounts under Amount.
            StrTit(0) = LSet("S.No", 4)
            StrTit(1) = LSet("Particulars", 24)
            StrTit(2) = RSet("Pieces", 7)
            StrTit(3) = RSet("Weight", 14)
            StrTit(4) = RSet("Wastage", 10)
            StrTit(5) = RSet("Making", 10)
            StrTit(6) = RSet("Rate", 10)
            StrTit(7) = RSet("Amount", 13)
            Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
            D = D + 1
            PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 5, D * 20 + X1)
            D = D + 1
            e.Graphics.DrawLine(Pens.Gray, 0, D * 20 + X1, 850, D * 20 + X1)

            Dim K As Integer = 0
            With DataSalView
                For K = StartLine To .RowCount - 2
                    ' Sale rows print only when SALES is set and PURCHASE is not. When both are
                    ' set, this invoice lists only the R rows as a purchase.
                    RDNP = SALES And Not PURCHASE
                    If RDNP = True Then
                        RDNP = UCase(Trim(.Item("RecIss", K).Value & "")) <> "R"
                        If RDNP = True Then
                            Line1 = Trim(.Item(0, StartLine).Value & "")
                            ' S.No is the grid position StartLine + 1, not a running count. For
                            ' example, a sale in row 0, a receipt in row 1 and a sale in row 2
                            ' print serial numbers 1 and 3.
                            StrTit(0) = LSet(StartLine + 1, 4)
                            StrTit(1) = LSet(Trim(.Item("ItemName", K).Value & ""), 24)
                            StrTit(2) = RSet(Trim(.Item("Pieces", K).Value & ""), 7)
                            StrTit(3) = RSet(Trim(.Item("Weight", K).Value & ""), 14)
                            StrTit(4) = RSet(Trim(.Item("Wastage", K).Value & ""), 10)
                            StrTit(5) = RSet(Trim(.Item("MakCharge", K).Value & ""), 10)
                            StrTit(6) = RSet(Trim(.Item("Rate", K).Value & ""), 10)
                            StrTit(7) = RSet(Trim(.Item("Amount", K).Value & ""), 13)
                            Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                            ' Both row kinds add to the same PrnAmount, PrnTotal and PrnTax. These
                            ' totals are not reset in this layout, so they must start at zero
                            ' before printing.
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", K).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", K).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", K).Value & ""))
                            D = D + 1
                            PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 5, D * 20 + X1)
                        End If
                    End If

                    RDNP = PURCHASE
                    If RDNP = True Then
                        RDNP = UCase(Trim(.Item("RecIss", K).Value & "")) = "R"
                        If RDNP = True Then
                            Line1 = Trim(.Item(0, StartLine).Value & "")
                            StrTit(0) = LSet(StartLine + 1, 4)
                            StrTit(1) = LSet(Trim(.Item("ItemName", K).Value & ""), 24)
                            StrTit(2) = RSet(Trim(.Item("Pieces", K).Value & ""), 7)
                            StrTit(3) = RSet(Trim(.Item("Weight", K).Value & ""), 14)
                            StrTit(4) = RSet(Trim(.Item("Wastage", K).Value & ""), 10)
                            StrTit(5) = RSet(Trim(.Item("MakCharge", K).Value & ""), 10)
                            StrTit(6) = RSet(Trim(.Item("Rate", K).Value & ""), 10)
                            StrTit(7) = RSet(Trim(.Item("Amount", K).Value & ""), 13)
                            Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", K).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", K).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", K).Value & ""))
                            D = D + 1
                            PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 5, D * 20 + X1)
                        End If
                    End If
                    StartLine = StartLine + 1
                Next
            End With
            ' The compact layout allows item rows only up to row 17. Past that, the page ends and
            ' the next call reprints the heading; StartLine has already passed every row, so no
            ' rows repeat.
            RDNP = D > 17
            If RDNP = True Then
                e.HasMorePages = True
                Exit Sub
            End If
            ' The loop runs once for each value from D to 17, which lifts D to 18 whenever it
            ' started at 17 or below. For example, D = 12 gives six passes and ends at 18, so the
            ' totals always start from the same row.
            For K = D To 17
                D = D + 1
            Next
            ' The rule under the item area is drawn at row 18, which is 18 * 20 - 10 = 350 points
            ' down.
            e.Graphics.DrawLine(Pens.Gray, 0, D * 20 + X1, 850, D * 20 + X1)
            StrTit(0) = LSet("", 4)
            StrTit(1) = LSet("", 24)
            StrTit(2) = RSet("", 7)
            StrTit(3) = RSet("", 14)
            StrTit(4) = RSet("", 10)
            StrTit(5) = RSet("", 10)
            StrTit(6) = LSet("Amount", 10)
            StrTit(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
            Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
            D = D + 1
            PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 5, D * 20 + X1)
            ' StrTit(3) carries the fixed GST rate text in 32 characters. With the one-character
            ' cells 4 and 5, the GST label still lines up with the other summary labels.
            StrTit(0) = LSet("", 4)
            StrTit(1) = LSet("", 24)
            StrTit(3) = LSet("CGST : 1.5%  SGST: 1.5 % ", 32)
            StrTit(4) = RSet("", 1)
            StrTit(5) = RSet("", 1)
            StrTit(6) = LSet("GST", 10)
            ' Unlike the main layout, the full PrnTax is shown on one GST row, and only when it is
            ' non-zero.
            StrTit(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 13)
            Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
            RDNP = (Val(PrnTax) <> 0)
            If RDNP = True Then
                D = D + 1
                PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 5, D * 20 + X1)
                StrTit(0) = LSet("", 4)
                StrTit(1) = LSet("", 24)
                StrTit(2) = RSet("", 7)
                StrTit(3) = RSet("", 14)
                StrTit(4) = RSet("", 10)
                StrTit(5) = RSet("", 10)
                StrTit(6) = LSet("Total", 10)
                StrTit(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                D = D + 1
                PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 5, D * 20 + X1)
            End If
            ' The discount row appears only when PrnDiscount is non-zero.
            RDNP = (Val(PrnDiscount) <> 0)
            If RDNP = True Then
                StrTit(0) = LSet("", 4)
                StrTit(1) = LSet("", 24)
                StrTit(2) = RSet("", 7)
                StrTit(3) = RSet("", 14)
                StrTit(4) = RSet("", 10)
                StrTit(5) = RSet("", 10)
                StrTit(6) = LSet("Discount", 10)
                StrTit(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
                D = D + 1
                PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 5, D * 20 + X1)
            End If
            StrTit(0) = LSet("", 4)
            StrTit(1) = LSet("", 24)
            StrTit(2) = RSet("", 7)
            StrTit(3) = RSet("", 14)
            StrTit(4) = RSet("", 10)
            StrTit(5) = RSet("", 10)
            StrTit(6) = LSet("Balance", 10)
            ' Balance is Total + RndOff - Discount. For example, 50000 + 0.40 - 500 prints
            ' 49500.40.
            StrTit(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
            Line1 = StrTit(0) & " " & StrTit(1) & " " & StrTit(2) & " " & StrTit(3) & " " & StrTit(4) & " " & StrTit(5) & " " & StrTit(6) & " " & StrTit(7)
            D = D + 1
            PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 5, D * 20 + X1)

            ' D is set back to 18 so the collection lines fill the rows beside the summary rows.
            ' They take about 34 characters from the left edge, while the summary labels start 75
            ' characters in.
            D = 18
            RDNP = (PURCHASE = False)
            If RDNP = True Then
                With DataColl
                    ' Each collection line shows Details and Amounts as stored, without negating R
                    ' rows as the main layout does.
                    For K = 0 To .RowCount - 2
                        Line1 = Trim(.Item(0, 0).Value & "")
                        StrTit(0) = LSet(Trim(.Item("Details", K).Value & ""), 20)
                        StrTit(1) = RSet(Trim(.Item("Amounts", K).Value & ""), 13)
                        Line1 = StrTit(0) & " " & StrTit(1)
                        D = D + 1
                        PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 5, D * 20 + X1)
                    Next
                End With

            Else
                ' On a purchase invoice, the collection lines are replaced by the sales bill
                ' reference when SALES is also set.
                RDNP = SALES = True
                If RDNP = True Then
                    Line1 = Trim(PrnBillNo)
                    StrTit(0) = LSet("AGAINST SALES BILLNO : ", 30)
                    StrTit(1) = Line1
                    Line1 = StrTit(0) & " " & StrTit(1)
                    D = D + 1
                    PrnF = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Line1, PrnF, Brushes.Black, 5, D * 20 + X1)
                End If
            End If

            ' Both signature labels sit on row 27 (530 points down): the customer's at the left
            ' and the other at 700 across, whatever row the content above reached.
            D = 27
            Line1 = "SIGNATURE"
            e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, 700, D * 20 + X1)
            Line1 = "CUSTOMER SIGNATURE"
            e.Graphics.DrawString(Line1, TxtAmount.Font, Brushes.Black, 5, D * 20 + X1)
        End If
        ' Every path that reaches here ends the print job. Paths that need another page set
        ' HasMorePages = True and exit before this line.
        e.HasMorePages = False
    End Sub
#End Region

End Class
