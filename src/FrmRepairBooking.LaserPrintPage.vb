Imports C1.Win.C1FlexGrid
Imports SKINDIAN
Imports OBVITO.ModGlobal
Imports OBVITO.ModPrint
Imports System.ComponentModel

Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every exit sets e.HasMorePages. It is True when K has passed the page limit after an item
    ''' loop, or when a purchase page is still due. It is False after the purchase section, after a
    ''' booking section with no purchase (through Line1), and at the end of the 0000000 invoice
    ''' layout.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim K As Integer
        ' PrgDrt is reused as the text of whichever line is being drawn; each DrawString uses the
        ' value assigned just before it.
        Dim PrgDrt As String = ""
        Dim BillPrint As Boolean
        Dim rs As SqlClient.SqlDataReader
        BillPrint = False
        ' StartY lifts every row by ten pixels, so row K sits at K * 20 - 10: row 1 at y 10, row 6
        ' at y 110, row 40 at y 790.
        Dim StartX As Integer, StartY As Integer

        ' Any code except 0000000 gets the booking layout inside this block, which always leaves
        ' by Return, GoTo Line1 or Exit Sub; code 0000000 skips the block and uses the invoice
        ' layout after it.
        If UCase(Trim(conset.compcode)) <> "0000000" Then
            StartY = -10
            StartX = 10
            K = 0
            Dim bFont As New Font("Lucida Console", 12, FontStyle.Bold)
            Dim bBrush As New SolidBrush(Color.Black)
            ' These four codes get no logo and no company header. The Else branch sets K to 5, the
            ' same value the header leaves behind, so the customer block starts on the same row
            ' either way.
            If UCase(Trim(conset.compcode)) <> "SRR69" And UCase(Trim(conset.compcode)) <> "SRR70" And UCase(Trim(conset.compcode)) <> "SRR87" And UCase(Trim(conset.compcode)) <> "SRR88" Then
                ' The logo is read from CompLogo.jpg under conset.SKCurDir on every page and drawn
                ' 50 by 50 pixels at the top left.
                PhotoPictureLogo.Load(conset.SKCurDir & "/CompLogo.jpg")
                PhotoPictureLogo.Refresh()
                e.Graphics.DrawImage(PhotoPictureLogo.Image, 10, 5, 50, 50)
                ' Three codes print a fixed heading; every other code, including the five listed
                ' next, prints the trimmed company name from conset.COM.
                If UCase(Trim(conset.compcode)) = "ANNAI" Then
                    PrgDrt = "NORTHWIND FINANCE"
                ElseIf UCase(Trim(conset.compcode)) = "KGL12" Then
                    PrgDrt = "CONTOSO FINANCE"
                ElseIf UCase(Trim(conset.compcode)) = "SRILJ" Then
                    PrgDrt = "FABRIKAM ORNAMENTS"
                ElseIf UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                    PrgDrt = Trim(conset.COM)
                Else
                    PrgDrt = Trim(conset.COM)
                End If
                ' The header takes rows 1 to 4 at x 70 (name, address, area and city, phone). The
                ' GST line is drawn one row lower, at row 6, while K stays at 5.
                K = K + 1
                e.Graphics.DrawString(PrgDrt, bFont, bBrush, StartX + 60, (K * 20) + StartY)
                K = K + 1
                ' Each address part is added with its trailing comma only when it is non-blank, so
                ' an empty add1 leaves no leading comma.
                PrgDrt = IIf(Trim(conset.add1) = "", "", conset.add1 & ", ") & IIf(Trim(conset.add2) = "", "", conset.add2 & "")
                ' Address lines use TxtAmount's font, so changing that text box's font also
                ' changes the printed header.
                e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 60, (K * 20) + StartY)
                K = K + 1
                PrgDrt = IIf(Trim(conset.area) = "", "", conset.area & ", ") & conset.city
                e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 60, (K * 20) + StartY)
                K = K + 1
                PrgDrt = Trim(conset.phone)
                e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 60, (K * 20) + StartY)
                K = K + 1
                PrgDrt = "GST NO : " & GSTNO
                e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 60, ((K + 1) * 20) + StartY)

            Else
                K = 5
            End If
            ' Only the first grid row's TCusCode picks the customer. Val turns it into a number,
            ' so a blank cell queries cuscode=0. When no record comes back, Read is False and the
            ' customer lines are skipped, but K still moves on.
            rs = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            ' The gold and silver rates also come from the first grid row, as two-decimal text,
            ' for the rate lines printed beside the customer name.
            PrnGRate = Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")
            PrnSRate = Format(Val(DataSalView.Item("SRate", 0).Value & ""), "0.00")

            ' For these four codes the customer name is printed in 12-point bold, with the gold
            ' and silver rates at x 580 on the right. Address, area, cell and Cus_ID rows follow,
            ' each behind a non-blank test that decides whether K moves on.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                If rs.Read Then
                    bFont = New Font("Lucida Console", 12, FontStyle.Bold)
                    ' K goes from 5 to 9, so the name row is at y 170.
                    K = K + 4
                    ' A blank Salutation prints as Mr/Ms, followed by ' : ' and the customer name.
                    PrgDrt = IIf(Trim(rs.Item("Salutation") & "") = "", "Mr/Ms", Trim(rs.Item("Salutation") & "")) & " : " & rs.Item("Cusname") & ""
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 60, (K * 20) + StartY)
                    bFont = New Font("Lucida Console", 9, FontStyle.Bold)
                    PrgDrt = "Gold Rate   : " & RSet(Format(PrnGRate, "0.00"), 9)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 570, (K * 20) + StartY)
                    K = K + 1
                    PrgDrt = "Silver Rate : " & RSet(Format(PrnSRate, "0.00"), 9)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 570, (K * 20) + StartY)

                    ' The Sof text goes on the silver rate row (K was just advanced), on the left
                    ' side of the page.
                    PrgDrt = Trim(rs.Item("Sof") & "")
                    e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 60, (K * 20) + StartY)
                    ' add1 and add2 each carry a trailing comma when present, so a filled line
                    ' ends with ', '. A fully blank result keeps K where it is.
                    PrgDrt = IIf(Trim(rs.Item("add1") & "") = "", "", rs.Item("add1") & "" & ", ") & IIf(Trim(rs.Item("add2") & "") = "", "", rs.Item("add2") & "" & ", ")
                    If Trim(PrgDrt) <> "" Then
                        K = K + 1
                        e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 60, (K * 20) + StartY)
                    End If

                    PrgDrt = IIf(Trim(rs.Item("area") & "") = "", "", rs.Item("area") & "" & ", ") & rs.Item("city") & "" & "-" & rs.Item("Pincode") & ""
                    If Trim(PrgDrt) <> "" Then
                        K = K + 1
                        e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 60, (K * 20) + StartY)
                    End If

                    PrgDrt = rs.Item("Cell") & ""
                    If Trim(PrgDrt) <> "" Then
                        K = K + 1
                        e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 60, (K * 20) + StartY)
                    End If

                    PrgDrt = rs.Item("Oper_SHName") & ""
                    If Trim(PrgDrt) <> "" Then
                        K = K + 1
                        ' The salesman from the first grid row is drawn at a fixed spot, x 720 and
                        ' y 990, not on row K. It appears only when the customer has an
                        ' Oper_SHName.
                        e.Graphics.DrawString("Cus_ID : " & PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 60, (K * 20) + StartY)
                        PrgDrt = Trim(DataSalView.Item("SalesMans", 0).Value & "")
                        e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 710, (1000) + StartY)
                    End If
                Else
                    ' With no customer record, four rows are still reserved, so the section
                    ' heading keeps a similar height.
                    K = K + 4
                End If
            Else
                ' Other codes print the name in 9-point bold at row 8, then leave a blank row.
                ' Address goes on row 10, area, city and pincode on 11 and cell on 12, each
                ' printed even when empty.
                If rs.Read Then
                    bFont = New Font("Lucida Console", 9, FontStyle.Bold)
                    K = K + 3
                    PrgDrt = IIf(Trim(rs.Item("Salutation") & "") = "", "Mr/Ms", Trim(rs.Item("Salutation") & "")) & " : " & rs.Item("Cusname") & ""
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 60, (K * 20) + StartY)
                    K = K + 2
                    PrgDrt = IIf(Trim(rs.Item("add1") & "") = "", "", rs.Item("add1") & "" & ", ") & IIf(Trim(rs.Item("add2") & "") = "", "", rs.Item("add2") & "" & ", ")
                    e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 60, (K * 20) + StartY)

                    K = K + 1
                    PrgDrt = IIf(Trim(rs.Item("area") & "") = "", "", rs.Item("area") & "" & ", ") & rs.Item("city") & "" & "-" & rs.Item("Pincode") & ""
                    e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 60, (K * 20) + StartY)

                    K = K + 1
                    PrgDrt = rs.Item("Cell") & ""
                    e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, StartX + 60, (K * 20) + StartY)
                Else
                    ' Without a customer K moves by 6 to 11, one row short of the 12 reached when
                    ' the record exists.
                    K = K + 6
                End If
            End If
            ' Clm holds the padded columns of one line. LSet pads on the right and RSet on the
            ' left to a fixed width, and both cut longer text. With the monospaced Lucida Console
            ' font, the columns then line up from line to line.
            Dim Clm(10) As String
            ' Two spare rows separate the customer block from the section title.
            K = K + 2
            bFont = New Font("Lucida Console", 9, FontStyle.Bold)
            ' RecIssAmt holds the per-row charge worked out for the App.Charge column.
            Dim RecIssAmt As Double
            RecIssAmt = 0
            '-----------------------------------------------------------------------------------------
            If SalesP = True Then
                ' The 20-character pad leaves nine characters for the bill number after the
                ' 11-character label; a longer number is cut off.
                PrgDrt = LSet(("BillNo   : " & PrnBillNo), 20)
                e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                PrgDrt = "REPAIR BOOKING"
                bFont = New Font("Lucida Console", 12, FontStyle.Bold)
                e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 350, (K * 20) + StartY)
                bFont = New Font("Lucida Console", 9, FontStyle.Bold)
                ' The date is right-aligned in 23 characters, which leaves 16 for the date after
                ' 'Date : '.
                PrgDrt = RSet(("Date : " & PrnBillDate), 23)
                e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 590, (K * 20) + StartY)
                K = K + 1
                e.Graphics.DrawLine(Pens.Gray, StartX + 0, (K * 20) + StartY, 850, (K * 20) + StartY)
                ' Headings and item rows use widths 7, 24, 4, 14, 10, 10, 10 and 13, joined in the
                ' order 0, 1, 2, 6, 3, 4, 5, 7. With the seven single spaces each line is 99
                ' characters, so Amount always ends at character 99.
                Clm(0) = LSet(("Qty"), 7)
                Clm(1) = LSet(("Description"), 24)
                Clm(2) = RSet(("HSN"), 4)
                Clm(6) = RSet(("Gross Wt"), 14)
                Clm(3) = RSet(("Dust Wt"), 10)
                Clm(4) = RSet(("Net Wt"), 10)
                Clm(5) = RSet(("App.Charge"), 10)
                Clm(7) = RSet(("Amount"), 13)
                PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(6) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(7)
                K = K + 1
                bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                K = K + 1
                e.Graphics.DrawLine(Pens.Gray, StartX + 0, (K * 20) + StartY, 850, (K * 20) + StartY)
                ' StartLine moves on by one for every row visited, printed or not. The last grid
                ' row (index RowCount - 1) is never read here or in any other row loop of this
                ' method.
                For i = StartLine To DataSalView.RowCount - 2
                    ' Rows marked R belong to the purchase section and are skipped here.
                    If UCase(Trim(DataSalView.Item("RecIss", i).Value & "")) <> "R" Then
                        PrgDrt = Trim(DataSalView.Item(0, StartLine).Value & "")
                        Clm(0) = LSet(Val(Trim(DataSalView.Item("Pieces", i).Value & "")), 7)
                        Clm(1) = LSet(Trim(DataSalView.Item("ItemName", i).Value & ""), 24)
                        ' The HSN column carries the same fixed text on every row.
                        Clm(2) = RSet(("7113"), 4)
                        Clm(6) = RSet(Trim(DataSalView.Item("Weight", i).Value & ""), 14)
                        Clm(4) = RSet(Trim(DataSalView.Item("Wastage", i).Value & ""), 10)
                        ' The charge is Wastage * Rate + MakCharge. For example, Wastage 0.5, Rate
                        ' 6000 and MakCharge 300 give 3300.
                        RecIssAmt = Val(Val(Val(DataSalView.Item("Wastage", i).Value & "") * Val(DataSalView.Item("Rate", i).Value & "")) + Val(DataSalView.Item("MakCharge", i).Value & ""))
                        ' Items with a weight under 4, or whose Metal is not G, show the charge as
                        ' an amount. Gold items of weight 4 or more show it as a percent of Weight
                        ' * Rate.
                        If ((Val(Trim(DataSalView.Item("Weight", i).Value & "")) < 4) Or (UCase(Trim(DataSalView.Item("Metal", i).Value & "")) <> "G")) Then
                            Clm(5) = RSet(Format(Val(RecIssAmt), "0.00"), 10)
                        Else
                            ' Discount comes off before dividing. With 3300, Discount 0, Weight 10
                            ' and Rate 6000, the ratio is 3300 / 60000 = 0.055.
                            RecIssAmt = Val(RecIssAmt - Val(DataSalView.Item("Discount", i).Value & "")) / Val(Val(DataSalView.Item("Weight", i).Value & "") * Val(DataSalView.Item("Rate", i).Value & ""))
                            ' Storing the formatted text back into the Double rounds the percent
                            ' to two places, so 0.055 becomes 5.50, which is then printed with a %
                            ' sign.
                            RecIssAmt = Format(Val(RecIssAmt) * 100, "0.00")
                            Clm(5) = RSet(Format(Val(RecIssAmt), "0.00") & "%", 10)
                        End If
                        Clm(4) = RSet(Trim(DataSalView.Item("NetWeight", i).Value & ""), 10)
                        Clm(3) = RSet(Trim(DataSalView.Item("LessWeight", i).Value & ""), 10)
                        ' Amount is printed as the grid holds it; only the totals below pass it
                        ' through Val.
                        Clm(7) = RSet(Trim(DataSalView.Item("Amount", i).Value & ""), 13)
                        PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(6) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(7)
                        ' The totals are not reset in this section, so whatever they hold before
                        ' printing is included in the TOTAL row and the summary.
                        PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", i).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", i).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", i).Value & ""))
                        ' These sums feed the TOTAL row. PrnSLessWt adds LessWeight, the same
                        ' field shown under Dust Wt.
                        PrnSQty = PrnSQty + Val(Trim(DataSalView.Item("Pieces", i).Value & ""))
                        PrnSGrsWt = PrnSGrsWt + Val(Trim(DataSalView.Item("Weight", i).Value & ""))
                        PrnSLessWt = PrnSLessWt + Val(Trim(DataSalView.Item("LessWeight", i).Value & ""))
                        PrnSNetWt = PrnSNetWt + Val(Trim(DataSalView.Item("NetWeight", i).Value & ""))
                        K = K + 1
                        bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                        ' A non-zero StoneAmt adds a second line under the item, with the value
                        ' written into the description and zero weights and amount. No total here
                        ' changes because of it.
                        If Val(DataSalView.Item("StoneAmt", i).Value & "") <> 0 Then
                            Clm(0) = LSet((""), 7)
                            ' 'Stone Amount ' is 13 characters long, so the 24-wide column leaves
                            ' 11 characters for the value.
                            Clm(1) = LSet(("Stone Amount " & Trim(DataSalView.Item("StoneAmt", i).Value & "")), 24)
                            Clm(2) = RSet(("7113"), 4)
                            Clm(6) = RSet(("0.000"), 14)
                            Clm(4) = RSet(("0.000"), 10)
                            Clm(5) = RSet(("0.00"), 10)
                            Clm(4) = RSet(("0.000"), 10)
                            Clm(3) = RSet(("0.000"), 10)
                            Clm(7) = RSet(("0.00"), 13)
                            PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(6) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(7)
                            K = K + 1
                            bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                        End If
                    End If
                    StartLine = StartLine + 1
                Next
                ' The limit is checked once, after the item loop. With K above 40 (y 790), the
                ' page ends here and the totals wait for the next call.
                If K > 40 Then
                    e.HasMorePages = True
                    Return
                End If
                K = K + 1
                ' The divider sits 10 pixels below the row line, between the last item and the
                ' TOTAL row.
                e.Graphics.DrawLine(Pens.Gray, StartX + 0, (K * 20) + StartY + 10, 850, (K * 20) + StartY + 10)
                PrgDrt = ""
                ' The TOTAL row uses the item layout, with quantity, the three weight sums to
                ' three places, and the amount left blank when zero.
                Clm(0) = LSet((Val(PrnSQty)), 7)
                Clm(1) = LSet(("TOTAL"), 24)
                Clm(2) = RSet(("    "), 4)
                Clm(6) = RSet(Format(Val(PrnSGrsWt), "0.000"), 14)
                Clm(4) = RSet(Format(Val(PrnSNetWt), "0.000"), 10)
                Clm(5) = RSet(("     "), 10)
                Clm(3) = RSet(Format(Val(PrnSLessWt), "0.000"), 10)
                Clm(7) = RSet((IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00"))), 13)
                PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(6) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(7)
                K = K + 1
                bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                K = K + 1
                e.Graphics.DrawLine(Pens.Gray, StartX + 0, (K * 20) + StartY + 10, 850, (K * 20) + StartY + 10)
                ' From here the summary rows use widths 4, 24, 7, 14, 10, 10, 10 and 13 in plain
                ' order, also 99 characters. Each value therefore lands under Amount, with its
                ' label in Clm(6) just to the left.
                Clm(0) = LSet(("    "), 4)
                Clm(1) = LSet(("    "), 24)
                Clm(2) = RSet(("       "), 7)
                Clm(3) = RSet(("      "), 14)
                Clm(4) = RSet(("      "), 10)
                Clm(5) = RSet(("      "), 10)
                Clm(6) = LSet(("         "), 10)
                ' PrnDiscount is set outside this method; a zero value hides the Discount row.
                If Val(PrnDiscount) <> 0 Then
                    Clm(0) = LSet(("    "), 4)
                    Clm(1) = LSet(("    "), 24)
                    Clm(2) = RSet(("       "), 7)
                    Clm(3) = RSet(("      "), 14)
                    Clm(4) = RSet(("      "), 10)
                    Clm(5) = RSet(("      "), 10)
                    Clm(6) = LSet(("Discount"), 10)
                    Clm(7) = RSet((IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))), 13)
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                End If

                ' PrnTax is split in half between the CGST and SGST rows, so a tax of 300 prints
                ' 150.00 on each. The labels are cut to 10 characters by LSet.
                If Val(PrnTax) <> 0 Then
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    Clm(0) = LSet(("    "), 4)
                    Clm(1) = LSet(("    "), 24)
                    ' Clm(2) is not reset here and still holds the 7-wide blank from above. With
                    ' widths 4, 24, 7, 32, 1, 1, 10 and 13, the row again totals 99 characters.
                    Clm(3) = LSet(("       "), 32)
                    Clm(4) = RSet(("      "), 1)
                    Clm(5) = RSet(("      "), 1)
                    Clm(6) = LSet(("CGST 1.5 % "), 10)
                    Clm(7) = RSet((IIf(Val(PrnTax) = 0, "", Format(((Val(PrnTax)) / 2), "0.00"))), 13)
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)

                    K = K + 1
                    Clm(0) = LSet(("    "), 4)
                    Clm(1) = LSet(("    "), 24)
                    Clm(3) = LSet(("       "), 32)
                    Clm(4) = RSet(("      "), 1)
                    Clm(5) = RSet(("      "), 1)
                    Clm(6) = LSet(("SGST 1.5 % "), 10)
                    Clm(7) = RSet((IIf(Val(PrnTax) = 0, "", Format(((Val(PrnTax)) / 2), "0.00"))), 13)
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)

                    Clm(0) = LSet(("    "), 4)
                    Clm(1) = LSet(("    "), 24)
                    Clm(2) = RSet(("       "), 7)
                    Clm(3) = RSet(("      "), 14)
                    Clm(4) = RSet(("      "), 10)
                    Clm(5) = RSet(("      "), 10)
                    Clm(6) = LSet(("Total"), 10)
                    ' Total adds PrnDiscount back onto PrnTotal: 9900 with a discount of 100
                    ' prints 10000.00.
                    Clm(7) = RSet((IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00"))), 13)
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)

                End If

                ' When a purchase follows, the booking page shows it as a deduction. PrnAmount is
                ' recomputed from the Total column of every R row, scanning the whole grid from
                ' row 0 rather than from StartLine.
                If PURCHASE = True Then
                    PrnAmount = 0
                    For i = 0 To DataSalView.RowCount - 2
                        If UCase(Trim(DataSalView.Item("RecIss", i).Value & "")) = "R" Then PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Total", i).Value & ""))
                    Next
                    ' TotSalesAmount keeps PrnTotal + PrnRndOff + PrnDiscount as two-decimal text.
                    TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                    Clm(0) = LSet(("    "), 4)
                    Clm(1) = LSet(("    "), 24)
                    Clm(2) = RSet(("       "), 7)
                    Clm(3) = RSet(("      "), 14)
                    Clm(4) = RSet(("      "), 10)
                    Clm(5) = RSet(("      "), 10)
                    Clm(6) = LSet(("Purchase"), 10)
                    ' The purchase deduction is printed even when it is 0.00.
                    Clm(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                    If Val(PrnRndOff) <> 0 Then
                        Clm(0) = LSet(("    "), 4)
                        Clm(1) = LSet(("    "), 24)
                        Clm(2) = RSet(("       "), 7)
                        Clm(3) = RSet(("      "), 14)
                        Clm(4) = RSet(("      "), 10)
                        Clm(5) = RSet(("      "), 10)
                        Clm(6) = LSet(("Round Off"), 10)
                        Clm(7) = RSet((IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00"))), 13)
                        PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                        K = K + 1
                        bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                    End If
                    Clm(0) = LSet(("    "), 4)
                    Clm(1) = LSet(("    "), 24)
                    Clm(2) = RSet(("       "), 7)
                    Clm(3) = RSet(("      "), 14)
                    Clm(4) = RSet(("      "), 10)
                    Clm(5) = RSet(("      "), 10)
                    Clm(6) = LSet(("Net Amount"), 10)
                    ' Net Amount is the bill figure less the purchase. PrnTotal 10000, PrnRndOff
                    ' 0.40, PrnDiscount 0 and a purchase of 4000 give 6000.40. A zero result is
                    ' left blank.
                    Clm(7) = RSet((IIf(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) = 0, "", Format((Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount)), "0.00"))), 13)
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                    TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                    Clm(0) = LSet(("    "), 4)
                    Clm(1) = LSet(("    "), 24)
                    Clm(2) = RSet(("       "), 7)
                    Clm(3) = RSet(("      "), 14)
                    Clm(4) = RSet(("      "), 10)
                    Clm(5) = RSet(("      "), 10)
                    ' The words use the size of the net figure, rounded by the '0' format (6000.40
                    ' gives 6000) and passed to conset.SKPer.NoToWord; a negative figure is made
                    ' positive first. K is not advanced, so this text shares the Net Amount row,
                    ' and the 74-wide Clm(0) pushes Clm(6) and Clm(7) far to the right.
                    If (Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) > 0) Then
                        Clm(0) = LSet(("(" & conset.SKPer.NoToWord(Format(((Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount))), "0"))) & ")", 74)
                    ElseIf (Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) < 0) Then
                        Clm(0) = LSet(("(" & conset.SKPer.NoToWord(Format((((Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount)) * -1)), "0"))) & ")", 74)
                    Else
                        Clm(0) = LSet(("         "), 74)
                    End If
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)

                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                Else
                    ' Without a purchase the booking page ends with Round Off (when non-zero),
                    ' then BillAmount and the bill in words.
                    If Val(PrnRndOff) <> 0 Then
                        Clm(0) = LSet(("    "), 4)
                        Clm(1) = LSet(("    "), 24)
                        Clm(2) = RSet(("       "), 7)
                        Clm(3) = RSet(("      "), 14)
                        Clm(4) = RSet(("      "), 10)
                        Clm(5) = RSet(("      "), 10)
                        Clm(6) = LSet(("Round Off"), 10)
                        Clm(7) = RSet((IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00"))), 13)
                        PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                        K = K + 1
                        bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                    End If

                    Clm(0) = LSet(("    "), 4)
                    Clm(1) = LSet(("    "), 24)
                    Clm(2) = RSet(("       "), 7)
                    Clm(3) = RSet(("      "), 14)
                    Clm(4) = RSet(("      "), 10)
                    Clm(5) = RSet(("      "), 10)
                    Clm(6) = LSet(("         "), 10)
                    Clm(6) = LSet(("BillAmount"), 10)
                    ' BillAmount is PrnTotal + PrnRndOff + PrnDiscount and is left blank when
                    ' zero.
                    Clm(7) = RSet((IIf(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00"))), 13)

                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)

                    Clm(0) = LSet(("    "), 4)
                    Clm(1) = LSet(("    "), 24)
                    Clm(2) = RSet(("       "), 7)
                    Clm(3) = RSet(("      "), 14)
                    Clm(4) = RSet(("      "), 10)
                    Clm(5) = RSet(("      "), 10)
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                    TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                    Clm(0) = LSet(("    "), 4)
                    Clm(1) = LSet(("    "), 24)
                    Clm(2) = RSet(("       "), 7)
                    Clm(3) = RSet(("      "), 14)
                    Clm(4) = RSet(("      "), 10)
                    Clm(5) = RSet(("      "), 10)
                    ' The words are drawn without advancing K, so they share the BillAmount row.
                    ' When neither test holds, only padding is printed.
                    If (Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) > 0 Then
                        Clm(0) = LSet(("(" & conset.SKPer.NoToWord(Format(((Val(Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount))), "0"))) & ")", 74)
                    ElseIf (Val(Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount) < 0) Then
                        Clm(0) = LSet(("(" & conset.SKPer.NoToWord(Format((((Val(Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount)) * -1)), "0"))) & ")", 74)
                    Else
                        Clm(0) = LSet(("         "), 74)
                    End If
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)

                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                End If
                ' Collection lines print every DataColl row except one whose Details, trimmed and
                ' upper-cased, equals JEWEL REPAIR. Each line shows Details cut to 10 characters
                ' and its Amounts.
                For i = 0 To DataColl.RowCount - 2
                    If UCase(Trim(DataColl.Item("Details", i).Value & "")) <> "JEWEL REPAIR" Then
                        Clm(0) = LSet((""), 4)
                        Clm(1) = LSet((""), 24)
                        Clm(2) = RSet((""), 7)
                        Clm(3) = RSet((""), 14)
                        Clm(4) = RSet((""), 10)
                        Clm(5) = RSet((""), 10)
                        PrgDrt = Trim(DataColl.Item(0, 0).Value & "")
                        Clm(6) = LSet(Trim(DataColl.Item("Details", i).Value & ""), 10)
                        If UCase(Trim(DataColl.Item("RecIss", i).Value & "")) = "R" Then
                            ' Amounts on R rows are negated, so 500 prints as -500.00. Other rows
                            ' print the grid text unformatted.
                            Clm(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", i).Value & ""))) * -1, "0.00"), 13)
                            ' Clm(6) has been cut to ten characters, so this test matches any
                            ' Details beginning with JEWEL REPA other than exactly JEWEL REPAIR,
                            ' which the outer test already skipped.
                            If UCase(Trim(Clm(6))) = "JEWEL REPA" Then Clm(6) = LSet(Trim("ADVANCE"), 10)
                        Else
                            Clm(7) = RSet(Trim(DataColl.Item("Amounts", i).Value & ""), 13)
                        End If
                        ' Only the label and the amount are joined, giving a 24-character line at
                        ' x 15 that does not line up with the summary column.
                        PrgDrt = Clm(6) & " " & Clm(7)
                        K = K + 1
                        bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                    End If
                Next
                ' SalesP is cleared before leaving, so later calls skip the booking section. With
                ' PURCHASE set, another page is requested, and that call goes straight to the
                ' purchase section.
                SalesP = False
                If PURCHASE = True Then
                    e.HasMorePages = True
                    Return
                End If
                ' Without a purchase the job ends at Line1, which sets HasMorePages to False.
                GoTo Line1
            End If
            ' This point is reached when SalesP is False: on the first call, or on the page after
            ' the booking section. The amount, tax and total sums restart from zero, but the
            ' quantity and weight sums (PrnPQty and the others) keep their earlier values.
            SalesP = False
            RecIssAmt = 0
            PrnAmount = 0
            PrnTax = 0
            PrnTotal = 0
            ' The purchase section covers rows whose RecIss is R and prints its own title,
            ' headings and totals.
            If PURCHASE = True Then
                K = K + 1
                bFont = New Font("Lucida Console", 9, FontStyle.Bold)
                PrgDrt = LSet(("BillNo   : " & PrnBillNo), 20)
                e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                bFont = New Font("Lucida Console", 12, FontStyle.Bold)
                PrgDrt = "PURCHASE"
                e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 350, (K * 20) + StartY)
                bFont = New Font("Lucida Console", 9, FontStyle.Bold)
                PrgDrt = RSet(("Date : " & PrnBillDate), 23)
                ' The date sits at x 610 here, ten pixels right of its place in the booking
                ' section.
                e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 600, (K * 20) + StartY)
                K = K + 1
                e.Graphics.DrawLine(Pens.Gray, StartX + 0, (K * 20) + StartY, 850, (K * 20) + StartY)
                bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                ' Purchase columns are joined in the order 0, 1, 2, 6, 3, 4, 5, 7 with widths 7,
                ' 24, 4, 10, 14, 10, 10 and 13. That is 99 characters, with Rate in the fourth
                ' column.
                Clm(0) = LSet(("Qty"), 7)
                Clm(1) = LSet(("Description"), 24)
                Clm(2) = RSet(("HSN"), 4)
                Clm(6) = RSet(("Rate"), 10)
                Clm(3) = RSet(("Gross Wt"), 14)
                Clm(4) = RSet(("Less Wt"), 10)
                Clm(5) = RSet(("Net Wt"), 10)
                Clm(7) = RSet(("Amount"), 13)
                PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(6) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(7)
                K = K + 1
                bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                K = K + 1
                e.Graphics.DrawLine(Pens.Gray, StartX + 0, (K * 20) + StartY, 850, (K * 20) + StartY)
                PrnTax = 0
                ' When the bill also has a sales part, discount and round-off are cleared. The
                ' purchase page then shows neither row, and neither changes its BillAmount.
                If SALES = True Then
                    PrnDiscount = 0
                    PrnRndOff = 0
                End If
                ' StartLine restarts at 0 so the loop below checks every grid row again.
                StartLine = 0
                For i = StartLine To DataSalView.RowCount - 2
                    If UCase(Trim(DataSalView.Item("RecIss", i).Value & "")) = "R" Then
                        ' Rows whose BillType is SR leave the Less Wt column blank; other purchase
                        ' rows show Wastage there. PrnPLessWt adds Wastage in both cases.
                        If UCase(Trim(DataSalView.Item("BillType", i).Value & "")) = "SR" Then
                            Clm(4) = RSet((""), 10)
                        Else
                            Clm(4) = RSet(Trim(DataSalView.Item("Wastage", i).Value & ""), 10)
                        End If
                        PrgDrt = Trim(DataSalView.Item(0, StartLine).Value & "")
                        Clm(0) = LSet(Val(Trim(DataSalView.Item("Pieces", i).Value & "")), 7)
                        Clm(1) = LSet(Trim(DataSalView.Item("ItemName", i).Value & ""), 24)
                        Clm(2) = RSet(("7113"), 4)
                        Clm(6) = RSet(Trim(DataSalView.Item("Rate", i).Value & ""), 10)
                        Clm(3) = RSet(Trim(DataSalView.Item("Weight", i).Value & ""), 14)
                        Clm(5) = RSet(Trim(DataSalView.Item("NetWeight", i).Value & ""), 10)
                        Clm(7) = RSet(Trim(DataSalView.Item("Amount", i).Value & ""), 13)
                        PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(6) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(7)
                        ' Purchase totals add the same Amount, Total and Tax fields as the booking
                        ' totals, into the accumulators zeroed above.
                        PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", i).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", i).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", i).Value & ""))
                        PrnPQty = PrnPQty + Val(Trim(DataSalView.Item("Pieces", i).Value & ""))
                        PrnPGrsWt = PrnPGrsWt + Val(Trim(DataSalView.Item("Weight", i).Value & ""))
                        PrnPLessWt = PrnPLessWt + Val(Trim(DataSalView.Item("Wastage", i).Value & ""))
                        PrnPNetWt = PrnPNetWt + Val(Trim(DataSalView.Item("NetWeight", i).Value & ""))
                        K = K + 1
                        bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                    End If
                    StartLine = StartLine + 1
                Next
                ' This is the same page-full test as in the booking section, made after the item
                ' loop.
                If K > 40 Then
                    e.HasMorePages = True
                    Return
                End If
                K = K + 1
                e.Graphics.DrawLine(Pens.Gray, StartX + 0, (K * 20) + StartY + 10, 850, (K * 20) + StartY + 10)
                ' Clm(4) is filled before the other total columns but still forms part of the
                ' TOTAL row built below.
                Clm(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)
                PrgDrt = ""
                Clm(0) = LSet((Val(PrnPQty)), 7)
                Clm(1) = LSet(("TOTAL"), 24)
                Clm(2) = RSet((""), 4)
                Clm(6) = RSet((""), 10)
                Clm(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                Clm(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                ' The purchase TOTAL always prints PrnAmount, even when it is 0.00.
                Clm(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(6) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(7)
                K = K + 1
                bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                K = K + 1
                e.Graphics.DrawLine(Pens.Gray, StartX + 0, (K * 20) + StartY + 10, 850, (K * 20) + StartY + 10)
                Clm(0) = LSet((""), 4)
                Clm(1) = LSet((""), 24)
                Clm(2) = RSet((""), 7)
                Clm(3) = RSet((""), 14)
                Clm(4) = RSet((""), 10)
                Clm(5) = RSet((""), 10)
                Clm(6) = LSet((""), 10)
                ' The tax rows follow the same halving and 99-character layout as the booking
                ' section; here Total is PrnTotal alone.
                If Val(PrnTax) <> 0 Then
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    Clm(0) = LSet((""), 4)
                    Clm(1) = LSet((""), 24)
                    Clm(3) = LSet((""), 32)
                    Clm(4) = RSet((""), 1)
                    Clm(5) = RSet((""), 1)
                    Clm(6) = LSet(("CGST 1.5 % "), 10)
                    Clm(7) = RSet((IIf(Val(PrnTax) = 0, "", Format(((Val(PrnTax)) / 2), "0.00"))), 13)
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)

                    K = K + 1
                    Clm(0) = LSet((""), 4)
                    Clm(1) = LSet((""), 24)
                    Clm(3) = LSet((""), 32)
                    Clm(4) = RSet((""), 1)
                    Clm(5) = RSet((""), 1)
                    Clm(6) = LSet(("SGST 1.5 % "), 10)
                    Clm(7) = RSet((IIf(Val(PrnTax) = 0, "", Format(((Val(PrnTax)) / 2), "0.00"))), 13)
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)

                    Clm(0) = LSet((""), 4)
                    Clm(1) = LSet((""), 24)
                    Clm(2) = RSet((""), 7)
                    Clm(3) = RSet((""), 14)
                    Clm(4) = RSet((""), 10)
                    Clm(5) = RSet((""), 10)
                    Clm(6) = LSet(("Total"), 10)
                    Clm(7) = RSet((IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00"))), 13)
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                End If
                If Val(PrnDiscount) <> 0 Then
                    Clm(0) = LSet((""), 4)
                    Clm(1) = LSet((""), 24)
                    Clm(2) = RSet((""), 7)
                    Clm(3) = RSet((""), 14)
                    Clm(4) = RSet((""), 10)
                    Clm(5) = RSet((""), 10)
                    Clm(6) = LSet(("Discount"), 10)
                    Clm(7) = RSet((IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))), 13)
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                End If
                If Val(PrnRndOff) <> 0 Then
                    Clm(0) = LSet((""), 4)
                    Clm(1) = LSet((""), 24)
                    Clm(2) = RSet((""), 7)
                    Clm(3) = RSet((""), 14)
                    Clm(4) = RSet((""), 10)
                    Clm(5) = RSet((""), 10)
                    Clm(6) = LSet(("Round Off"), 10)
                    ' Round Off is shown with its sign flipped, to match the subtraction in
                    ' BillAmount: a round-off of 0.30 prints -0.30.
                    Clm(7) = RSet((IIf(Val(PrnRndOff) = 0, "", Format((Val(PrnRndOff) * -1), "0.00"))), 13)
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                End If
                ' BillAmount and a divider appear only when there is a discount or round-off. The
                ' value is PrnTotal - PrnRndOff - PrnDiscount, so 5000, 0.30 and 100 give 4899.70.
                If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                    Clm(0) = LSet((""), 4)
                    Clm(1) = LSet((""), 24)
                    Clm(2) = RSet((""), 7)
                    Clm(3) = RSet((""), 14)
                    Clm(4) = RSet((""), 10)
                    Clm(5) = RSet((""), 10)
                    Clm(6) = LSet(("BillAmount"), 10)
                    Clm(7) = RSet((IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format((Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount)), "0.00"))), 13)
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)

                    K = K + 1
                    e.Graphics.DrawLine(Pens.Gray, StartX + 0, (K * 20) + StartY + 10, 850, (K * 20) + StartY + 10)
                    ' TotPurchaseAmount is stored as text with the same formula in both branches.
                    ' Its size, rounded to a whole number, is printed in words on its own row, or
                    ' padding when it is zero.
                    TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                    Clm(0) = LSet((""), 4)
                    Clm(1) = LSet((""), 24)
                    Clm(2) = RSet((""), 7)
                    Clm(3) = RSet((""), 14)
                    Clm(4) = RSet((""), 10)
                    Clm(5) = RSet((""), 10)
                    If Val(TotPurchaseAmount) > 0 Then
                        Clm(0) = LSet(("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")"), 74)
                    ElseIf Val(TotPurchaseAmount) < 0 Then
                        Clm(0) = LSet(("(" & conset.SKPer.NoToWord(Format((Val(TotPurchaseAmount) * -1), "0")) & ")"), 74)
                    Else
                        Clm(0) = LSet((""), 74)
                    End If
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                Else
                    TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                    Clm(0) = LSet((""), 4)
                    Clm(1) = LSet((""), 24)
                    Clm(2) = RSet((""), 7)
                    Clm(3) = RSet((""), 14)
                    Clm(4) = RSet((""), 10)
                    Clm(5) = RSet((""), 10)
                    If Val(TotPurchaseAmount) > 0 Then
                        Clm(0) = LSet(("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")"), 74)
                    ElseIf Val(TotPurchaseAmount) < 0 Then
                        Clm(0) = LSet(("(" & conset.SKPer.NoToWord(Format((Val(TotPurchaseAmount) * -1), "0")) & ")"), 74)
                    Else
                        Clm(0) = LSet((""), 74)
                    End If
                    PrgDrt = Clm(0) & " " & Clm(1) & " " & Clm(2) & " " & Clm(3) & " " & Clm(4) & " " & Clm(5) & " " & Clm(6) & " " & Clm(7)
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, StartX + 5, (K * 20) + StartY)
                End If
                ' For a purchase made against a sale, the bill number is printed as a reference at
                ' x 5, without the StartX offset.
                If SALES = True Then
                    PrgDrt = Trim(PrnBillNo)
                    Clm(0) = LSet(("AGAINST SALES BILLNO : "), 30)
                    Clm(1) = PrgDrt
                    PrgDrt = Clm(0) & " " & Clm(1)
                    K = K + 1
                    bFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont, Brushes.Black, 5, (K * 20) + StartY)
                End If
                ' Clearing PURCHASE ends the chain, so this is the last page.
                PURCHASE = False
            End If
            K = 52
            e.HasMorePages = False
            Exit Sub
        End If

        ' In the layout for code 0000000, the company header goes on the left at x 60, and the
        ' customer block goes at x 460 on rows 1 to 4 beside it.
        StartY = -10
        K = 0
        PhotoPictureLogo.Load(conset.SKCurDir & "/CompLogo.jpg")
        PhotoPictureLogo.Refresh()
        e.Graphics.DrawImage(PhotoPictureLogo.Image, 10, 5, 50, 50)
        If UCase(Trim(conset.compcode)) = "ANNAI" Then
            PrgDrt = "NORTHWIND FINANCE"
        ElseIf UCase(Trim(conset.compcode)) = "KGL12" Then
            PrgDrt = "CONTOSO FINANCE"
        ElseIf UCase(Trim(conset.compcode)) = "SRILJ" Then
            PrgDrt = "FABRIKAM ORNAMENTS"
        ElseIf UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
            PrgDrt = Trim(conset.COM)
        Else
            PrgDrt = Trim(conset.COM)
        End If
        Dim bFont1 As New Font("Lucida Console", 12, FontStyle.Bold)
        Dim bBrush1 As New SolidBrush(Color.Black)
        K = K + 1
        e.Graphics.DrawString(PrgDrt, bFont1, bBrush1, 60, (K * 20) + StartY)
        K = K + 1
        PrgDrt = IIf(Trim(conset.add1) = "", "", conset.add1 & ", ") & IIf(Trim(conset.add2) = "", "", conset.add2 & "")
        e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, 60, (K * 20) + StartY)
        ' Area and city and the GST line are drawn one and two rows below K without changing it,
        ' so K stays at 2.
        PrgDrt = IIf(Trim(conset.area) = "", "", conset.area & ", ") & conset.city
        e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, 60, ((K + 1) * 20) + StartY)
        PrgDrt = "GST NO : " & GSTNO
        e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, 60, ((K + 2) * 20) + StartY)

        ' The customer is found by the same lookup on the first row's TCusCode. K is reset to 0 so
        ' the customer lines sit on rows 1 to 4, level with the company lines.
        rs = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
        If rs.Read Then
            K = 0
            K = K + 1
            PrgDrt = IIf(Trim(rs.Item("Salutation") & "") = "", "Mr/Ms", Trim(rs.Item("Salutation") & "")) & " : " & rs.Item("Cusname") & ""
            e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, 460, (K * 20) + StartY)
            K = K + 1
            PrgDrt = IIf(Trim(rs.Item("add1") & "") = "", "", rs.Item("add1") & "" & ", ") & IIf(Trim(rs.Item("add2") & "") = "", "", rs.Item("add2") & "" & ", ")
            e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, 460, (K * 20) + StartY)
            K = K + 1
            PrgDrt = IIf(Trim(rs.Item("area") & "") = "", "", rs.Item("area") & "" & ", ") & rs.Item("city") & "" & "-" & rs.Item("Pincode") & ""
            e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, 460, (K * 20) + StartY)
            K = K + 1
            PrgDrt = rs.Item("Cell") & ""
            e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, 460, (K * 20) + StartY)
        Else
            ' With no record, K jumps to 4, the row the customer block would otherwise have ended
            ' on.
            K = 4
        End If
        Dim Clm2(10) As String
        '-----------------------------------------------------------------------------
        K = K + 1
        bFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
        ' The title depends only on PURCHASE: TAX INVOICE when it is False, PURCHASE INVOICE when
        ' it is True.
        If Not PURCHASE Then
            PrgDrt = "TAX INVOICE"
        Else
            PrgDrt = "PURCHASE INVOICE"

        End If
        ' The title at x 5, the bill number at x 460 and the date at x 600 share one row.
        e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 5, (K * 20) + StartY)
        PrgDrt = LSet(("BillNo   : " & PrnBillNo), 20)
        e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 460, (K * 20) + StartY)
        PrgDrt = RSet(("Date : " & PrnBillDate), 23)
        e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 600, (K * 20) + StartY)

        K = K + 1
        e.Graphics.DrawLine(Pens.Gray, 0, (K * 20) + StartY, 850, (K * 20) + StartY)
        ' Invoice columns use widths 4, 24, 7, 14, 10, 10, 10 and 13 in plain order, the same
        ' 99-character line as the summary rows.
        Clm2(0) = LSet(("S.No"), 4)
        Clm2(1) = LSet(("Particulars"), 24)
        Clm2(2) = RSet(("Pieces"), 7)
        Clm2(3) = RSet(("Weight"), 14)
        Clm2(4) = RSet(("Wastage"), 10)
        Clm2(5) = RSet(("Making"), 10)
        Clm2(6) = RSet(("Rate"), 10)
        Clm2(7) = RSet(("Amount"), 13)
        PrgDrt = Clm2(0) & " " & Clm2(1) & " " & Clm2(2) & " " & Clm2(3) & " " & Clm2(4) & " " & Clm2(5) & " " & Clm2(6) & " " & Clm2(7)
        K = K + 1
        bFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
        e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 5, (K * 20) + StartY)

        K = K + 1
        e.Graphics.DrawLine(Pens.Gray, 0, (K * 20) + StartY, 850, (K * 20) + StartY)

        ' The loop starts at StartLine. Sales rows (not R) print only while SALES is True and
        ' PURCHASE is False, and purchase rows (R) print whenever PURCHASE is True. Rows of the
        ' other kind are skipped but still move StartLine on.
        For i = StartLine To DataSalView.RowCount - 2
            If SALES = True And PURCHASE = False Then
                If UCase(Trim(DataSalView.Item("RecIss", i).Value & "")) <> "R" Then
                    PrgDrt = Trim(DataSalView.Item(0, StartLine).Value & "")
                    ' S.No is the grid row number plus one, not a count of printed rows, so
                    ' skipped rows leave gaps: printing rows 0 and 2 shows 1 and 3.
                    Clm2(0) = LSet((StartLine + 1), 4)
                    Clm2(1) = LSet(Trim(DataSalView.Item("ItemName", i).Value & ""), 24)
                    Clm2(2) = RSet(Trim(DataSalView.Item("Pieces", i).Value & ""), 7)
                    Clm2(3) = RSet(Trim(DataSalView.Item("Weight", i).Value & ""), 14)
                    Clm2(4) = RSet(Trim(DataSalView.Item("Wastage", i).Value & ""), 10)
                    Clm2(5) = RSet(Trim(DataSalView.Item("MakCharge", i).Value & ""), 10)
                    Clm2(6) = RSet(Trim(DataSalView.Item("Rate", i).Value & ""), 10)
                    Clm2(7) = RSet(Trim(DataSalView.Item("Amount", i).Value & ""), 13)
                    PrgDrt = Clm2(0) & " " & Clm2(1) & " " & Clm2(2) & " " & Clm2(3) & " " & Clm2(4) & " " & Clm2(5) & " " & Clm2(6) & " " & Clm2(7)
                    PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", i).Value & ""))
                    PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", i).Value & ""))
                    PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", i).Value & ""))
                    K = K + 1
                    bFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 5, (K * 20) + StartY)
                End If
            End If

            ' Only one of the two blocks can run in a call, because one needs PURCHASE False and
            ' the other PURCHASE True.
            If PURCHASE = True Then
                If UCase(Trim(DataSalView.Item("RecIss", i).Value & "")) = "R" Then
                    PrgDrt = Trim(DataSalView.Item(0, StartLine).Value & "")
                    Clm2(0) = LSet((StartLine + 1), 4)
                    Clm2(1) = LSet(Trim(DataSalView.Item("ItemName", i).Value & ""), 24)
                    Clm2(2) = RSet(Trim(DataSalView.Item("Pieces", i).Value & ""), 7)
                    Clm2(3) = RSet(Trim(DataSalView.Item("Weight", i).Value & ""), 14)
                    Clm2(4) = RSet(Trim(DataSalView.Item("Wastage", i).Value & ""), 10)
                    Clm2(5) = RSet(Trim(DataSalView.Item("MakCharge", i).Value & ""), 10)
                    Clm2(6) = RSet(Trim(DataSalView.Item("Rate", i).Value & ""), 10)
                    Clm2(7) = RSet(Trim(DataSalView.Item("Amount", i).Value & ""), 13)
                    PrgDrt = Clm2(0) & " " & Clm2(1) & " " & Clm2(2) & " " & Clm2(3) & " " & Clm2(4) & " " & Clm2(5) & " " & Clm2(6) & " " & Clm2(7)
                    PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", i).Value & ""))
                    PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", i).Value & ""))
                    PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", i).Value & ""))
                    K = K + 1
                    bFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 5, (K * 20) + StartY)
                End If
            End If
            StartLine = StartLine + 1
        Next
        ' This layout fits items up to row 17. Past that, the page ends and another page is
        ' requested.
        If K > 17 Then
            e.HasMorePages = True
            Return
        End If
        ' The loop runs 18 - K times, so K always ends at 18; from 12 it runs 6 times. The totals
        ' therefore start at row 19 whatever the item count.
        For i = K To 17
            K = K + 1
        Next
        e.Graphics.DrawLine(Pens.Gray, 0, (K * 20) + StartY, 850, (K * 20) + StartY)
        Clm2(0) = LSet(("    "), 4)
        Clm2(1) = LSet(("    "), 24)
        Clm2(2) = RSet(("       "), 7)
        Clm2(3) = RSet(("      "), 14)
        Clm2(4) = RSet(("      "), 10)
        Clm2(5) = RSet(("      "), 10)
        Clm2(6) = LSet(("Amount"), 10)
        ' Amount is PrnAmount, the sum of the Amount column over printed rows, and is blank when
        ' zero.
        Clm2(7) = RSet((IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00"))), 13)
        PrgDrt = Clm2(0) & " " & Clm2(1) & " " & Clm2(2) & " " & Clm2(3) & " " & Clm2(4) & " " & Clm2(5) & " " & Clm2(6) & " " & Clm2(7)
        K = K + 1
        bFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
        e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 5, (K * 20) + StartY)

        Clm2(0) = LSet(("    "), 4)
        Clm2(1) = LSet(("    "), 24)
        ' The rate note fills the 32-wide column, and with Clm(2) kept from above the row is 99
        ' characters. It is built here but drawn only when PrnTax is non-zero, together with the
        ' Total row after it.
        Clm2(3) = LSet(("CGST : 1.5%  SGST: 1.5 % "), 32)
        Clm2(4) = RSet(("      "), 1)
        Clm2(5) = RSet(("      "), 1)
        Clm2(6) = LSet(("GST"), 10)
        Clm2(7) = RSet((IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00"))), 13)
        PrgDrt = Clm2(0) & " " & Clm2(1) & " " & Clm2(2) & " " & Clm2(3) & " " & Clm2(4) & " " & Clm2(5) & " " & Clm2(6) & " " & Clm2(7)
        If Val(PrnTax) <> 0 Then
            K = K + 1
            bFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 5, (K * 20) + StartY)

            Clm2(0) = LSet(("    "), 4)
            Clm2(1) = LSet(("    "), 24)
            Clm2(2) = RSet(("       "), 7)
            Clm2(3) = RSet(("      "), 14)
            Clm2(4) = RSet(("      "), 10)
            Clm2(5) = RSet(("      "), 10)
            Clm2(6) = LSet(("Total"), 10)
            Clm2(7) = RSet((IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00"))), 13)
            PrgDrt = Clm2(0) & " " & Clm2(1) & " " & Clm2(2) & " " & Clm2(3) & " " & Clm2(4) & " " & Clm2(5) & " " & Clm2(6) & " " & Clm2(7)
            K = K + 1
            bFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 5, (K * 20) + StartY)
        End If
        If Val(PrnDiscount) <> 0 Then
            Clm2(0) = LSet(("    "), 4)
            Clm2(1) = LSet(("    "), 24)
            Clm2(2) = RSet(("       "), 7)
            Clm2(3) = RSet(("      "), 14)
            Clm2(4) = RSet(("      "), 10)
            Clm2(5) = RSet(("      "), 10)
            Clm2(6) = LSet(("Discount"), 10)
            Clm2(7) = RSet((IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))), 13)
            PrgDrt = Clm2(0) & " " & Clm2(1) & " " & Clm2(2) & " " & Clm2(3) & " " & Clm2(4) & " " & Clm2(5) & " " & Clm2(6) & " " & Clm2(7)
            K = K + 1
            bFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 5, (K * 20) + StartY)
        End If
        Clm2(0) = LSet(("    "), 4)
        Clm2(1) = LSet(("    "), 24)
        Clm2(2) = RSet(("       "), 7)
        Clm2(3) = RSet(("      "), 14)
        Clm2(4) = RSet(("      "), 10)
        Clm2(5) = RSet(("      "), 10)
        Clm2(6) = LSet(("Balance"), 10)
        ' Balance is PrnTotal + PrnRndOff - PrnDiscount, so 10300, 0.20 and 300 give 10000.20. A
        ' zero result prints blank.
        Clm2(7) = RSet((IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)), "0.00"))), 13)
        PrgDrt = Clm2(0) & " " & Clm2(1) & " " & Clm2(2) & " " & Clm2(3) & " " & Clm2(4) & " " & Clm2(5) & " " & Clm2(6) & " " & Clm2(7)
        K = K + 1
        bFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
        e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 5, (K * 20) + StartY)
        ' K goes back to 18, so the collection lines start at row 19 on the left, sharing rows
        ' with the totals whose left side is blank.
        K = 18
        If Not PURCHASE Then
            ' Every DataColl row prints, with Details left-aligned in 20 characters and Amounts
            ' right-aligned in 13.
            For i = 0 To DataColl.RowCount - 2
                PrgDrt = Trim(DataColl.Item(0, 0).Value & "")
                Clm2(0) = LSet(Trim(DataColl.Item("Details", i).Value & ""), 20)
                Clm2(1) = RSet(Trim(DataColl.Item("Amounts", i).Value & ""), 13)
                PrgDrt = Clm2(0) & " " & Clm2(1)
                K = K + 1
                bFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 5, (K * 20) + StartY)
            Next
        Else
            ' With PURCHASE set no collection lines print; only the sales bill reference appears,
            ' and only when SALES is also True.
            If SALES = True Then
                PrgDrt = Trim(PrnBillNo)
                Clm2(0) = LSet(("AGAINST SALES BILLNO : "), 30)
                Clm2(1) = PrgDrt
                PrgDrt = Clm2(0) & " " & Clm2(1)
                K = K + 1
                bFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrgDrt, bFont1, Brushes.Black, 5, (K * 20) + StartY)
            End If
        End If
        ' Both signature labels sit on the fixed row 27 (y 530): CUSTOMER SIGNATURE at x 5 and
        ' SIGNATURE at x 700.
        K = 27
        PrgDrt = "SIGNATURE"
        e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, 700, (K * 20) + StartY)
        PrgDrt = "CUSTOMER SIGNATURE"
        e.Graphics.DrawString(PrgDrt, TxtAmount.Font, Brushes.Black, 5, (K * 20) + StartY)
' The booking section jumps to this shared end point when no purchase page follows.
Line1:
        e.HasMorePages = False
    End Sub

End Class
