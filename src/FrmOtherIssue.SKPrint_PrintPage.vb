' Draws one page of a bill for SKPrint and SKPrint2 from the DataSalView item grid, the DataColl
' grid and a customer row from the database. Paging state lives in form fields: StartLine is the
' next grid row, SalesP marks the sales section as due, PURCHASE and SALES choose sections, and
' the Prn* totals carry across calls, so all must be set before printing starts. Code 0000000
' jumps to a compact invoice at Line21. Other codes print a header, the customer and the sales
' section, with the purchase section on a new page when PURCHASE is True.
Imports System.ComponentModel
Imports OBVITO.ConnectionModule
Imports System.Drawing.Printing
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form
#Region "REPORT PRINTING"
    ''' <summary>
    ''' Handles PrintPage for both documents, so SKPrint and SKPrint2 share this layout and the same
    ''' form fields. Each call draws one page and sets e.HasMorePages to ask for another page or to
    ''' end the job.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage, SKPrint2.PrintPage
        Dim I As Integer
        Dim SqlSkCommand As System.Data.SqlClient.SqlDataReader
        Dim sName As String = ""
        Dim HalfSal As Boolean = False
        ' Company code 0000000, after trimming and upper-casing, skips the default layout and its
        ' local setup and prints the compact invoice from Line21 instead. That layout uses literal
        ' x positions rather than TextSpace.
        If UCase(Trim(conset.compcode)) = "0000000" Then
            GoTo Line21
        End If
        Dim TextSpace As Integer
        Dim Top As Integer
        Dim Str As String
        Dim FontHead As Font
        Dim BrushForMain As SolidBrush
        ' Every row is drawn at y = I * 20 + Top. With Top = -10, row 1 lands at y = 10, row 5 at
        ' y = 90 and row 40 at y = 790. TextSpace is a left margin of 10 that is added to most x
        ' positions.
        Top = -10
        TextSpace = 10
        I = 0
        FontHead = New Font("Lucida Console", 12, FontStyle.Bold)
        BrushForMain = New SolidBrush(Color.Black)
        If UCase(Trim(conset.compcode)) <> "SRR69" And UCase(Trim(conset.compcode)) <> "SRR70" And UCase(Trim(conset.compcode)) <> "SRR87" And UCase(Trim(conset.compcode)) <> "SRR88" Then
            ' Loads the logo from the application folder on every page. PictureBox.Load throws
            ' when the file cannot be read, so the handler then ends before anything else is
            ' drawn.
            PhotoPictureLogo.Load(conset.SKCurDir & "/CompLogo.jpg")
            PhotoPictureLogo.Refresh()
            e.Graphics.DrawImage(PhotoPictureLogo.Image, 10, 5, 50, 50)
            ' Three codes print a fixed heading. Every other code, including the five named in the
            ' ElseIf, prints the trimmed company name from conset.COM.
            If UCase(Trim(conset.compcode)) = "ANNAI" Then
                sName = "NORTHWIND FINANCE"
            ElseIf UCase(Trim(conset.compcode)) = "KGL12" Then
                sName = "BLUEHILL CREDITS"
            ElseIf UCase(Trim(conset.compcode)) = "SRILJ" Then
                sName = "MORNINGSTAR ORNAMENTS"
            ElseIf UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                sName = Trim(conset.COM)
            Else
                sName = Trim(conset.COM)
            End If
            I = I + 1
            e.Graphics.DrawString(sName, FontHead, BrushForMain, TextSpace + 60, I * 20 + Top)
            I = I + 1
            ' Each address part brings its own comma only when it is not blank. For example, add1
            ' = "Main Road" with an empty add2 prints "Main Road, ", and two blank parts print an
            ' empty line.
            sName = IIf(Trim(conset.add1) = "", "", conset.add1 & ", ") & IIf(Trim(conset.add2) = "", "", conset.add2 & "")
            e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)

            I = I + 1
            sName = IIf(Trim(conset.area) = "", "", conset.area & ", ") & conset.city
            e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)
            I = I + 1
            sName = Trim(conset.phone)
            e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)
            I = I + 1
            sName = "GST NO : " & GSTNO
            e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 60, (I + 1) * 20 + Top)



        Else
            I = 5
        End If
        ' The customer is looked up by the TCusCode of grid row 0 only. Val makes the code
        ' numeric, so a blank cell looks up cuscode 0. The reader stays open through the customer
        ' block and is closed before any section is drawn.
        SqlSkCommand = conset.SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
        ' Gold and silver rates also come from row 0 and are kept as two-decimal text in form
        ' fields. Only the four-code branch below prints them.
        PrnGRate = Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")
        PrnSRate = Format(Val(DataSalView.Item("SRate", 0).Value & ""), "0.00")
        ' For the four codes, the name is drawn in the larger font at row 9 on the left, with the
        ' two rates at x = 580. The address, cell and ID lines are skipped when blank, so the
        ' height of the block varies.
        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
            If SqlSkCommand.Read() Then
                FontHead = New Font("Lucida Console", 12, FontStyle.Bold)
                I = I + 4
                sName = "Mr/Ms : " & SqlSkCommand("Cusname") & ""
                e.Graphics.DrawString(sName, FontHead, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)
                FontHead = New Font("Lucida Console", 9, FontStyle.Bold)
                ' Formatting the stored text again and right-aligning it in 9 characters makes the
                ' gold and silver values end at the same column.
                sName = "Gold Rate   : " & RSet(Format(PrnGRate, "0.00"), 9)
                e.Graphics.DrawString(sName, FontHead, System.Drawing.Brushes.Black, TextSpace + 570, I * 20 + Top)
                I = I + 1
                sName = "Silver Rate : " & RSet(Format(PrnSRate, "0.00"), 9)
                e.Graphics.DrawString(sName, FontHead, System.Drawing.Brushes.Black, TextSpace + 570, I * 20 + Top)
                sName = Trim(SqlSkCommand("Sof") & "")
                e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)
                sName = IIf(Trim(SqlSkCommand("add1") & "") = "", "", SqlSkCommand("add1") & "" & ", ") & IIf(Trim(SqlSkCommand("add2") & "") = "", "", SqlSkCommand("add2") & "" & ", ")
                If Trim(sName) <> "" Then
                    I = I + 1
                    e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)
                End If
                ' City and Pincode are always joined with a hyphen, so this string is never blank.
                ' The row is always drawn, even as a lone "-" when area, city and pincode are all
                ' empty.
                sName = IIf(Trim(SqlSkCommand("area") & "") = "", "", SqlSkCommand("area") & "" & ", ") & SqlSkCommand("city") & "" & "-" & SqlSkCommand("Pincode") & ""
                If Trim(sName) <> "" Then
                    I = I + 1
                    e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)
                End If
                sName = SqlSkCommand("Cell") & ""
                If Trim(sName) <> "" Then
                    I = I + 1
                    e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)
                End If

                ' The Cus_ID row appears only when Oper_SHName is set. Only then is row 0's
                ' SalesMans value drawn, at the fixed point x = 720, y = 1000 + Top = 990, near
                ' the page bottom and independent of I.
                sName = SqlSkCommand("Oper_SHName") & ""
                If Trim(sName) <> "" Then
                    I = I + 1
                    e.Graphics.DrawString("Cus_ID : " & sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)

                    sName = Trim(DataSalView.Item("SalesMans", 0).Value & "")
                    e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 710, 1000 + Top)
                End If
            Else
                ' With no customer row, the counter still moves four rows, so the section below
                ' starts where it would after a name.
                I = I + 4

            End If

        Else
            ' For other codes the name goes at row I + 3, then a blank row, then the address, city
            ' and cell lines. These lines are drawn even when empty. With no customer row, the
            ' Else skips six rows.
            If SqlSkCommand.Read() Then
                FontHead = New Font("Lucida Console", 9, FontStyle.Bold)
                I = I + 3
                sName = "Mr/Ms : " & SqlSkCommand("Cusname") & ""
                e.Graphics.DrawString(sName, FontHead, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)

                I = I + 2
                sName = IIf(Trim(SqlSkCommand("add1") & "") = "", "", SqlSkCommand("add1") & "" & ", ") & IIf(Trim(SqlSkCommand("add2") & "") = "", "", SqlSkCommand("add2") & "" & ", ")
                e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)

                I = I + 1
                sName = IIf(Trim(SqlSkCommand("area") & "") = "", "", SqlSkCommand("area") & "" & ", ") & SqlSkCommand("city") & "" & "-" & SqlSkCommand("Pincode") & ""
                e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)
                I = I + 1
                sName = SqlSkCommand("Cell") & ""
                e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, TextSpace + 60, I * 20 + Top)

            Else
                I = I + 6
            End If
        End If
        SqlSkCommand.Close()
        Dim DCave As String()
        ' DCave is the column buffer reused for every printed row; only indices 0 to 7 are used. A
        ' row prints whatever each slot still holds, so every slot that appears in a row must be
        ' reassigned for that row.
        ReDim DCave(10)
        I = I + 2
        FontHead = New Font("Lucida Console", 9, FontStyle.Bold)
        Dim SalesAmount As Double = 0
        ' SalesP True means the sales section still has to be printed. It is cleared once the
        ' sales totals are drawn, so a later call with PURCHASE still True takes the Else and
        ' prints the purchase section.
        If SalesP = True Then
            ' The sales heading row holds the bill number padded to 20 characters at x = 15, the
            ' word SALES in the larger font at x = 360, and the date right-aligned in 23
            ' characters at x = 600.
            sName = Microsoft.VisualBasic.LSet("BillNo   : " + PrnBillNo, 20)
            e.Graphics.DrawString(sName, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
            sName = "SALES"
            FontHead = New Font("Lucida Console", 12, FontStyle.Bold)
            e.Graphics.DrawString(sName, FontHead, System.Drawing.Brushes.Black, TextSpace + 350, I * 20 + Top)

            FontHead = New Font("Lucida Console", 9, FontStyle.Bold)
            sName = RSet("Date : " & PrnBillDate, 23)
            e.Graphics.DrawString(sName, FontHead, System.Drawing.Brushes.Black, TextSpace + 590, I * 20 + Top)
            I = I + 1
            ' Gray rules run across the page from the margin to x = 850, on the row boundary just
            ' below the text.
            e.Graphics.DrawLine(Pens.Gray, TextSpace + 0, I * 20 + Top, 850, I * 20 + Top)

            ' Cells are assigned by index but joined in the order 0, 1, 2, 6, 3, 4, 5, 7, so index
            ' 6 (Gross Wt) is the fourth column. Widths 7+24+4+14+10+10+10 plus seven separators
            ' put the Amount column at character 86. Lucida Console is monospaced, so characters
            ' are columns.
            DCave(0) = Microsoft.VisualBasic.LSet("Qty", 7)
            DCave(1) = Microsoft.VisualBasic.LSet("Description", 24)
            DCave(2) = Microsoft.VisualBasic.RSet("HSN", 4)
            DCave(6) = Microsoft.VisualBasic.RSet("Gross Wt", 14)
            DCave(3) = Microsoft.VisualBasic.RSet("Stone Wt", 10)
            DCave(4) = Microsoft.VisualBasic.RSet("Net Wt", 10)
            DCave(5) = Microsoft.VisualBasic.RSet("V.Addn", 10)
            DCave(7) = Microsoft.VisualBasic.RSet("Amount", 13)

            Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(6) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(7)
            I = I + 1
            FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
            I = I + 1
            e.Graphics.DrawLine(Pens.Gray, TextSpace + 0, I * 20 + Top, 850, I * 20 + Top)
            Dim VAddition As Double
            Dim RowNo As Integer = 0
            ' Scans from StartLine to RowCount - 2, leaving out the grid's last row. Only rows
            ' whose RecIss is not R print here; R rows belong to the purchase section. StartLine
            ' moves forward for every row, whether printed or not.
            For RowNo = StartLine To DataSalView.RowCount - 2
                If UCase(Trim(DataSalView.Item("RecIss", RowNo).Value & "")) <> "R" Then
                    sName = Trim(DataSalView.Item(0, StartLine).Value & "")
                    ' Pieces goes through Val, so a blank cell prints as 0. The HSN column is the
                    ' same fixed text on every row.
                    DCave(0) = Microsoft.VisualBasic.LSet(Val(Trim(DataSalView.Item("Pieces", RowNo).Value & "")), 7)
                    DCave(1) = Microsoft.VisualBasic.LSet(Trim(DataSalView.Item("ItemName", RowNo).Value & ""), 24)
                    DCave(2) = Microsoft.VisualBasic.RSet("7113", 4)
                    DCave(6) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Weight", RowNo).Value & ""), 14)
                    DCave(4) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Wastage", RowNo).Value & ""), 10)
                    ' Value addition is Wastage * Rate + MakCharge - Discount. For example,
                    ' wastage 1.2, rate 5000, making 300 and discount 100 give 6000 + 300 - 100 =
                    ' 6200.
                    VAddition = Val(Val(Val(DataSalView.Item("Wastage", RowNo).Value & "") * Val(DataSalView.Item("Rate", RowNo).Value & "")) + Val(DataSalView.Item("MakCharge", RowNo).Value & "")) - Val(DataSalView.Item("Discount", RowNo).Value & "")

                    ' Items weighing under 8.5, or with a Metal other than G, show that figure as
                    ' an amount. Heavier G items show it as a percentage of Weight * Rate, e.g.
                    ' 6200 / (10 * 5000) * 100 = 12.40%. The 8.5 test also means the weight in the
                    ' divisor is never zero.
                    If Val(Trim(DataSalView.Item("Weight", RowNo).Value & "")) < 8.5 Or UCase(Trim(DataSalView.Item("Metal", RowNo).Value & "")) <> "G" Then
                        DCave(5) = Microsoft.VisualBasic.RSet(Format(Val(VAddition), "0.00"), 10)
                    Else
                        VAddition = Val(VAddition) / Val((Val(DataSalView.Item("Weight", RowNo).Value & "") * Val(DataSalView.Item("Rate", RowNo).Value & "")))
                        VAddition = Format(Val(VAddition) * 100, "0.00")
                        DCave(5) = Microsoft.VisualBasic.RSet(Format(Val(VAddition), "0.00") & "%", 10)
                    End If

                    ' DCave(4) was first set to Wastage above and is overwritten here, so the Net
                    ' Wt column shows NetWeight.
                    DCave(4) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("NetWeight", RowNo).Value & ""), 10)

                    DCave(3) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("LessWeight", RowNo).Value & ""), 10)
                    DCave(7) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Amount", RowNo).Value & ""), 13)

                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(6) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(7)
                    ' PrnAmount, PrnTotal and PrnTax are not reset in this branch. They add onto
                    ' whatever the form fields held before and keep growing across pages. The
                    ' quantity and weight sums feed the TOTAL row.
                    PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", RowNo).Value & ""))
                    PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", RowNo).Value & ""))
                    PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", RowNo).Value & ""))
                    PrnSQty = PrnSQty + Val(Trim(DataSalView.Item("Pieces", RowNo).Value & ""))
                    PrnSGrsWt = PrnSGrsWt + Val(Trim(DataSalView.Item("Weight", RowNo).Value & ""))
                    PrnSLessWt = PrnSLessWt + Val(Trim(DataSalView.Item("LessWeight", RowNo).Value & ""))
                    PrnSNetWt = PrnSNetWt + Val(Trim(DataSalView.Item("NetWeight", RowNo).Value & ""))

                    I = I + 1
                    FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)

                    ' A non-zero StoneAmt adds a second row that has text only in the description
                    ' column. "Stone Amount " takes 13 of its 24 characters, so the value is cut
                    ' to the remaining 11.
                    If Val(DataSalView.Item("StoneAmt", RowNo).Value & "") <> 0 Then
                        DCave(0) = Microsoft.VisualBasic.LSet("", 7)
                        DCave(1) = Microsoft.VisualBasic.LSet("Stone Amount " & Trim(DataSalView.Item("StoneAmt", RowNo).Value & ""), 24)
                        DCave(2) = Microsoft.VisualBasic.RSet("", 4)
                        DCave(6) = Microsoft.VisualBasic.RSet("", 14)
                        DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                        DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                        DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                        DCave(3) = Microsoft.VisualBasic.RSet("", 10)
                        DCave(7) = Microsoft.VisualBasic.RSet("", 13)
                        Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(6) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(7)
                        I = I + 1
                        FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)

                    End If
                End If
                ' After a full pass, StartLine equals RowCount - 1, so a later call resumes after
                ' the last row handled.
                StartLine = StartLine + 1
            Next
            ' The page-full test runs only after all rows are drawn; past row 40 the totals move
            ' to a new page. StartLine is then past the last row and SalesP is still True. The
            ' next call therefore redraws the header, customer and column headings, then goes to
            ' the totals with the Prn* sums intact.
            If I > 40 Then
                e.HasMorePages = True
                Return

            End If
            I = I + 1
            ' The rule is offset 10 units below the row, so it falls between the last item row and
            ' the TOTAL row.
            e.Graphics.DrawLine(Pens.Gray, TextSpace + 0, I * 20 + Top + 10, 850, I * 20 + Top + 10)
            sName = ""
            ' The TOTAL row uses the same column order and widths as the item rows, so each sum
            ' sits under its column. Weights show three decimals, and a zero amount prints blank.
            DCave(0) = Microsoft.VisualBasic.LSet(Val(PrnSQty), 7)
            DCave(1) = Microsoft.VisualBasic.LSet("TOTAL", 24)
            DCave(2) = Microsoft.VisualBasic.RSet("", 4)
            DCave(6) = Microsoft.VisualBasic.RSet(Format(Val(PrnSGrsWt), "0.000"), 14)
            DCave(4) = Microsoft.VisualBasic.RSet(Format(Val(PrnSNetWt), "0.000"), 10)
            DCave(5) = Microsoft.VisualBasic.RSet("", 10)
            DCave(3) = Microsoft.VisualBasic.RSet(Format(Val(PrnSLessWt), "0.000"), 10)
            DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
            Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(6) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(7)
            I = I + 1
            FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)

            I = I + 1
            e.Graphics.DrawLine(Pens.Gray, TextSpace + 0, I * 20 + Top + 10, 850, I * 20 + Top + 10)
            ' From here, summary rows join DCave in plain index order 0 to 7. Blank cells of
            ' widths 4+24+7+14+10+10 plus six separators put the 10-wide label at character 76 and
            ' its amount at character 86, under the table's Amount column.
            DCave(0) = Microsoft.VisualBasic.LSet("", 4)
            DCave(1) = Microsoft.VisualBasic.LSet("", 24)
            DCave(2) = Microsoft.VisualBasic.RSet("", 7)
            DCave(3) = Microsoft.VisualBasic.RSet("", 14)
            DCave(4) = Microsoft.VisualBasic.RSet("", 10)
            DCave(5) = Microsoft.VisualBasic.RSet("", 10)


            DCave(6) = Microsoft.VisualBasic.LSet("", 10)
            ' PrnDiscount is not computed in this handler; it comes from the form's state and is
            ' shown only when it is non-zero.
            If Val(PrnDiscount) <> 0 Then
                DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                DCave(5) = Microsoft.VisualBasic.RSet("", 10)

                DCave(6) = Microsoft.VisualBasic.LSet("Discount", 10)
                DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)

                Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                I = I + 1
                FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)

            End If
            ' Tax is shown as two equal lines, CGST and SGST, each PrnTax / 2; tax of 1500 gives
            ' 750.00 twice. DCave(3) widens to 32 while (4) and (5) shrink to 1, which keeps the
            ' label at character 76. That holds only because DCave(2) still has its seven spaces
            ' from above.
            If Val(PrnTax) <> 0 Then
                I = I + 1
                FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                DCave(3) = Microsoft.VisualBasic.LSet("", 32)
                DCave(4) = Microsoft.VisualBasic.RSet("", 1)
                DCave(5) = Microsoft.VisualBasic.RSet("", 1)
                DCave(6) = Microsoft.VisualBasic.LSet("CGST 1.5 % ", 10)
                DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                I = I + 1
                DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                DCave(3) = Microsoft.VisualBasic.LSet("", 32)
                DCave(4) = Microsoft.VisualBasic.RSet("", 1)
                DCave(5) = Microsoft.VisualBasic.RSet("", 1)
                DCave(6) = Microsoft.VisualBasic.LSet("SGST 1.5 % ", 10)
                DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                ' The Total row shows PrnTotal + PrnDiscount, e.g. 51500 + 0 = 51500.00. It
                ' appears only together with the tax lines.
                DCave(6) = Microsoft.VisualBasic.LSet("Total", 10)
                DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00")), 13)
                Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                I = I + 1
                FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)


            End If

            ' When a purchase follows, PrnAmount is reset and refilled with the Total column of
            ' the R rows, scanning from row 0 rather than StartLine. The Net Amount row below
            ' subtracts this purchase figure from the sales bill.
            If PURCHASE = True Then
                PrnAmount = 0
                For RowNo = 0 To DataSalView.RowCount - 2
                    If UCase(Trim(DataSalView.Item("RecIss", RowNo).Value & "")) = "R" Then
                        PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Total", RowNo).Value & ""))
                    End If
                Next
                ' TotSalesAmount holds the sales bill as text: Total + RndOff + Discount. It is
                ' assigned again below with the same value, and the no-purchase path sets it too,
                ' so it holds that figure on either path.
                TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")

                DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                DCave(5) = Microsoft.VisualBasic.RSet("", 10)

                DCave(6) = Microsoft.VisualBasic.LSet("Purchase", 10)
                DCave(7) = Microsoft.VisualBasic.RSet(Format(Val(PrnAmount), "0.00"), 13)

                Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                I = I + 1
                FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                ' Round Off prints with its own sign, and only when it is non-zero.
                If Val(PrnRndOff) <> 0 Then
                    DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                    DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                    DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                    DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                    DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                    DCave(5) = Microsoft.VisualBasic.RSet("", 10)

                    DCave(6) = Microsoft.VisualBasic.LSet("Round Off", 10)
                    DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)

                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                    I = I + 1
                    FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                End If
                DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                DCave(5) = Microsoft.VisualBasic.RSet("", 10)

                DCave(6) = Microsoft.VisualBasic.LSet("Net Amount", 10)
                ' Net Amount is (Total + RndOff + Discount) - purchase total. For example, 50000 +
                ' 0.40 + 0 - 20000 = 30000.40. A zero result prints blank.
                DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) = 0, "", Format(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount), "0.00")), 13)

                Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                I = I + 1
                FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                If Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) > 0 Then
                    DCave(0) = Microsoft.VisualBasic.LSet("(" + CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount), "0")) + ")", 74)
                ElseIf Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) < 0 Then
                    DCave(0) = Microsoft.VisualBasic.LSet("(" + CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format((Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount)) * -1, "0")) + ")", 74)
                Else
                    DCave(0) = Microsoft.VisualBasic.LSet("", 74)
                End If
                Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)

            Else
                ' Without a purchase, the bill closes with an optional Round Off row and
                ' BillAmount = Total + RndOff + Discount. For example, 51500 + (-0.40) + 0 =
                ' 51499.60.
                If Val(PrnRndOff) <> 0 Then
                    DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                    DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                    DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                    DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                    DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                    DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                    DCave(6) = Microsoft.VisualBasic.LSet("Round Off", 10)
                    DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                    I = I + 1
                    FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                End If
                DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                DCave(6) = Microsoft.VisualBasic.LSet("", 10)
                DCave(6) = Microsoft.VisualBasic.LSet("BillAmount", 10)
                DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")), 13)

                Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                I = I + 1
                FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                ' TotSalesAmount gets the same Total + RndOff + Discount text as on the purchase
                ' path.
                TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")

                DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                ' As with Net Amount, the words are drawn on the BillAmount row without advancing
                ' I. A negative figure is passed as its magnitude, and otherwise only spaces are
                ' drawn.
                If Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount) > 0 Then
                    DCave(0) = Microsoft.VisualBasic.LSet("(" + CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount), "0")) + ")", 74)
                ElseIf Val(Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount) < 0 Then
                    DCave(0) = Microsoft.VisualBasic.LSet("(" + CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format((Val(Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount)) * -1, "0")) + ")", 74)
                Else
                    DCave(0) = Microsoft.VisualBasic.LSet("", 74)
                End If
                Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
            End If
            ' Each DataColl row uses only DCave(6) and (7): Details cut or padded to 10
            ' characters, then Amounts right-aligned in 13, at the left margin. R rows are shown
            ' negated, so 500 prints as -500.00; other rows print their text as stored.
            For RowNo = 0 To DataColl.RowCount - 2
                DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                sName = Trim(DataColl.Item(0, 0).Value & "")
                DCave(6) = Microsoft.VisualBasic.LSet(Trim(DataColl.Item("Details", RowNo).Value & ""), 10)
                If UCase(Trim(DataColl.Item("RecIss", RowNo).Value & "")) = "R" Then
                    DCave(7) = Microsoft.VisualBasic.RSet(Format(Val(Trim(DataColl.Item("Amounts", RowNo).Value & "")) * -1, "0.00"), 13)
                Else
                    DCave(7) = Microsoft.VisualBasic.RSet(Trim(DataColl.Item("Amounts", RowNo).Value & ""), 13)
                End If
                Str = DCave(6) & " " & DCave(7)
                I = I + 1
                FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
            Next
            ' Clearing SalesP ends the sales section. With PURCHASE True the page ends here, and
            ' the next call, finding SalesP False, prints the purchase section. Otherwise the job
            ' ends at line14.
            SalesP = False

            If PURCHASE = True Then
                e.HasMorePages = True
                Return
            Else
                GoTo Line14
            End If
        Else
            ' Purchase section. PrnAmount, PrnTax and PrnTotal restart at zero here, so sales sums
            ' do not carry into the purchase totals. If PURCHASE is False, nothing more is drawn
            ' and the job ends.
            SalesP = False
            Dim NetAmount As Double = 0
            PrnAmount = 0
            PrnTax = 0
            PrnTotal = 0
            If PURCHASE = True Then
                I = I + 1

                FontHead = New Font("Lucida Console", 9, FontStyle.Bold)

                sName = Microsoft.VisualBasic.LSet("BillNo   : " + PrnBillNo, 20)
                e.Graphics.DrawString(sName, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                FontHead = New Font("Lucida Console", 12, FontStyle.Bold)
                sName = "PURCHASE"
                e.Graphics.DrawString(sName, FontHead, System.Drawing.Brushes.Black, TextSpace + 350, I * 20 + Top)

                FontHead = New Font("Lucida Console", 9, FontStyle.Bold)

                sName = RSet("Date : " & PrnBillDate, 23)
                e.Graphics.DrawString(sName, FontHead, System.Drawing.Brushes.Black, TextSpace + 600, I * 20 + Top)
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, TextSpace + 0, I * 20 + Top, 850, I * 20 + Top)
                FontHead = New Font("Lucida Console", 9, FontStyle.Regular)

                DCave(0) = Microsoft.VisualBasic.LSet("Qty", 7)
                DCave(1) = Microsoft.VisualBasic.LSet("Description", 24)
                DCave(2) = Microsoft.VisualBasic.RSet("HSN", 4)
                ' The purchase headings put Rate (index 6, 10 wide) in the fourth column and Gross
                ' Wt in index 3, 14 wide. The widths 7+24+4+10+14+10+10 plus seven separators
                ' still put Amount at character 86.
                DCave(6) = Microsoft.VisualBasic.RSet("Rate", 10)
                DCave(3) = Microsoft.VisualBasic.RSet("Gross Wt", 14)
                DCave(4) = Microsoft.VisualBasic.RSet("Less Wt", 10)
                DCave(5) = Microsoft.VisualBasic.RSet("Net Wt", 10)
                DCave(7) = Microsoft.VisualBasic.RSet("Amount", 13)
                Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(6) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(7)
                I = I + 1
                FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, TextSpace + 0, I * 20 + Top, 850, I * 20 + Top)
                PrnTax = 0
                ' When the purchase is tied to a sale, PrnDiscount and PrnRndOff are zeroed, so
                ' the sales bill's adjustments do not appear on the purchase.
                If SALES = True Then
                    PrnDiscount = 0
                    PrnRndOff = 0


                End If
                Dim PRowNo As Integer

                ' StartLine goes back to 0, so the purchase scan covers the whole grid and not
                ' just the rows after the sales section. As in sales, it advances once per row.
                StartLine = 0

                For PRowNo = StartLine To DataSalView.RowCount - 2
                    If UCase(Trim(DataSalView.Item("RecIss", PRowNo).Value & "")) = "R" Then
                        ' For BillType SR the Less Wt cell is blank; other R rows show Wastage
                        ' there.
                        If UCase(Trim(DataSalView.Item("BillType", PRowNo).Value & "")) = "SR" Then
                            DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                        Else
                            DCave(4) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Wastage", PRowNo).Value & ""), 10)
                        End If

                        sName = Trim(DataSalView.Item(0, StartLine).Value & "")
                        DCave(0) = Microsoft.VisualBasic.LSet(Val(Trim(DataSalView.Item("Pieces", PRowNo).Value & "")), 7)
                        DCave(1) = Microsoft.VisualBasic.LSet(Trim(DataSalView.Item("ItemName", PRowNo).Value & ""), 24)

                        DCave(2) = Microsoft.VisualBasic.RSet("7113", 4)
                        DCave(6) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Rate", PRowNo).Value & ""), 10)


                        DCave(3) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Weight", PRowNo).Value & ""), 14)
                        DCave(5) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("NetWeight", PRowNo).Value & ""), 10)
                        DCave(7) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Amount", PRowNo).Value & ""), 13)
                        Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(6) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(7)
                        PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", PRowNo).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", PRowNo).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", PRowNo).Value & ""))
                        ' Purchase quantity and weights add up in the PrnP* fields, which this
                        ' handler never resets, so they must start at zero for each bill.
                        ' PrnPLessWt sums Wastage even for SR rows that print that cell blank.
                        PrnPQty = PrnPQty + Val(Trim(DataSalView.Item("Pieces", PRowNo).Value & ""))
                        PrnPGrsWt = PrnPGrsWt + Val(Trim(DataSalView.Item("Weight", PRowNo).Value & ""))
                        PrnPLessWt = PrnPLessWt + Val(Trim(DataSalView.Item("Wastage", PRowNo).Value & ""))
                        PrnPNetWt = PrnPNetWt + Val(Trim(DataSalView.Item("NetWeight", PRowNo).Value & ""))
                        I = I + 1
                        FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)

                    End If
                    StartLine = StartLine + 1
                Next
                ' Past row 40 the page ends. The next call comes back to this branch, because
                ' PURCHASE is still True and SalesP is False.
                If I > 40 Then
                    e.HasMorePages = True

                    Return
                End If
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, TextSpace + 0, I * 20 + Top + 10, 850, I * 20 + Top + 10)
                ' The TOTAL row's Less Wt slot is filled first, and the cells after it do not
                ' touch index 4. Weight sums show three decimals; the amount shows two and prints
                ' 0.00 rather than blank when it is zero.
                DCave(4) = Microsoft.VisualBasic.RSet(Format(Val(PrnPLessWt), "0.000"), 10)
                sName = ""

                DCave(0) = Microsoft.VisualBasic.LSet(Val(PrnPQty), 7)
                DCave(1) = Microsoft.VisualBasic.LSet("TOTAL", 24)
                DCave(2) = Microsoft.VisualBasic.RSet("", 4)
                DCave(6) = Microsoft.VisualBasic.RSet("", 10)
                DCave(3) = Microsoft.VisualBasic.RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                DCave(5) = Microsoft.VisualBasic.RSet(Format(Val(PrnPNetWt), "0.000"), 10)

                DCave(7) = Microsoft.VisualBasic.RSet(Format(Val(PrnAmount), "0.00"), 13)
                Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(6) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(7)
                I = I + 1
                FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, TextSpace + 0, I * 20 + Top + 10, 850, I * 20 + Top + 10)

                DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                DCave(6) = Microsoft.VisualBasic.LSet("", 10)
                ' These are the same split tax lines and 32-wide spacer as in sales. Total here is
                ' PrnTotal alone, with no discount added.
                If Val(PrnTax) <> 0 Then
                    I = I + 1
                    FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                    DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                    DCave(3) = Microsoft.VisualBasic.LSet("", 32)
                    DCave(4) = Microsoft.VisualBasic.RSet("", 1)
                    DCave(5) = Microsoft.VisualBasic.RSet("", 1)
                    DCave(6) = Microsoft.VisualBasic.LSet("CGST 1.5 % ", 10)
                    DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                    e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                    I = I + 1
                    DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                    DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                    DCave(3) = Microsoft.VisualBasic.LSet("", 32)
                    DCave(4) = Microsoft.VisualBasic.RSet("", 1)
                    DCave(5) = Microsoft.VisualBasic.RSet("", 1)
                    DCave(6) = Microsoft.VisualBasic.LSet("SGST 1.5 % ", 10)
                    DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                    e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                    DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                    DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                    DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                    DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                    DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                    DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                    DCave(6) = Microsoft.VisualBasic.LSet("Total", 10)
                    DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                    I = I + 1
                    FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)


                End If
                If Val(PrnDiscount) <> 0 Then

                    DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                    DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                    DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                    DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                    DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                    DCave(5) = Microsoft.VisualBasic.RSet("", 10)

                    DCave(6) = Microsoft.VisualBasic.LSet("Discount", 10)
                    DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)

                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                    I = I + 1
                    FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)

                End If
                If Val(PrnRndOff) <> 0 Then
                    DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                    DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                    DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                    DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                    DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                    DCave(5) = Microsoft.VisualBasic.RSet("", 10)

                    DCave(6) = Microsoft.VisualBasic.LSet("Round Off", 10)
                    ' Round Off is shown with its sign flipped. BillAmount below subtracts both
                    ' adjustments: Total - RndOff - Discount, e.g. 20000 - 0.40 - 100 = 19899.60.
                    DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00")), 13)

                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                    I = I + 1
                    FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                End If
                ' Either adjustment adds the BillAmount row and a rule below it. Both paths set
                ' TotPurchaseAmount to the same Total - RndOff - Discount text and draw its words
                ' on a new row, using its magnitude when it is negative.
                If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                    DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                    DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                    DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                    DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                    DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                    DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                    DCave(6) = Microsoft.VisualBasic.LSet("BillAmount", 10)
                    DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)

                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                    I = I + 1
                    FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                    I = I + 1
                    e.Graphics.DrawLine(Pens.Gray, TextSpace + 0, I * 20 + Top + 10, 850, I * 20 + Top + 10)

                    TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                    DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                    DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                    DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                    DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                    DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                    DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                    If Val(TotPurchaseAmount) > 0 Then
                        DCave(0) = Microsoft.VisualBasic.LSet("(" + CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount), "0")) + ")", 74)
                    ElseIf Val(TotPurchaseAmount) < 0 Then
                        DCave(0) = Microsoft.VisualBasic.LSet("(" + CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) + ")", 74)
                    Else
                        DCave(0) = Microsoft.VisualBasic.LSet("", 74)
                    End If
                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                    I = I + 1
                    FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)

                Else
                    TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                    DCave(0) = Microsoft.VisualBasic.LSet("", 4)
                    DCave(1) = Microsoft.VisualBasic.LSet("", 24)
                    DCave(2) = Microsoft.VisualBasic.RSet("", 7)
                    DCave(3) = Microsoft.VisualBasic.RSet("", 14)
                    DCave(4) = Microsoft.VisualBasic.RSet("", 10)
                    DCave(5) = Microsoft.VisualBasic.RSet("", 10)
                    If Val(TotPurchaseAmount) > 0 Then
                        DCave(0) = Microsoft.VisualBasic.LSet("(" + CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount), "0")) + ")", 74)
                    ElseIf Val(TotPurchaseAmount) < 0 Then
                        DCave(0) = Microsoft.VisualBasic.LSet("(" + CType(conset.SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) + ")", 74)
                    Else
                        DCave(0) = Microsoft.VisualBasic.LSet("", 74)
                    End If
                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
                    I = I + 1
                    FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, TextSpace + 5, I * 20 + Top)
                End If
                ' A purchase linked to a sale ends with the sales bill number (PrnBillNo), drawn
                ' at x = 5 without the TextSpace margin.
                If SALES = True Then
                    sName = Trim(PrnBillNo)

                    DCave(0) = Microsoft.VisualBasic.LSet("AGAINST SALES BILLNO : ", 30)
                    DCave(1) = sName

                    Str = DCave(0) & " " & DCave(1)
                    I = I + 1
                    FontHead = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Str, FontHead, System.Drawing.Brushes.Black, 5, I * 20 + Top)

                End If
                ' Clearing PURCHASE marks the purchase section as done before control falls
                ' through to line14.
                PURCHASE = False
            End If
        End If
' line14 ends the print job: HasMorePages False stops further PrintPage calls.
line14:
        I = 52
        e.HasMorePages = False
        Exit Sub
' The compact invoice for code 0000000 puts the company header at x = 60 and the customer to its
' right at x = 460, from row 1. Below come one item table for either sales or purchase, totals
' from row 19, then DataColl lines or the linked bill number, and signatures at row 27.
Line21:
        Top = -10
        I = 0
        PhotoPictureLogo.Load(conset.SKCurDir & "/CompLogo.jpg")
        PhotoPictureLogo.Refresh()
        e.Graphics.DrawImage(PhotoPictureLogo.Image, 10, 5, 50, 50)
        If UCase(Trim(conset.compcode)) = "ANNAI" Then
            sName = "NORTHWIND FINANCE"
        ElseIf UCase(Trim(conset.compcode)) = "KGL12" Then
            sName = "BLUEHILL CREDITS"
        ElseIf UCase(Trim(conset.compcode)) = "SRILJ" Then
            sName = "MORNINGSTAR ORNAMENTS"
        ElseIf UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
            sName = Trim(conset.COM)
        Else
            sName = Trim(conset.COM)
        End If
        Dim Font As Font
        Dim Br As SolidBrush
        Font = New Font("Lucida Console", 12, FontStyle.Bold)
        Br = New SolidBrush(Color.Black)
        I = I + 1
        e.Graphics.DrawString(sName, Font, Br, 60, I * 20 + Top)
        I = I + 1
        sName = IIf(Trim(conset.add1) = "", "", conset.add1 & ", ") & IIf(Trim(conset.add2) = "", "", conset.add2 & "")
        e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, 60, I * 20 + Top)
        sName = IIf(Trim(conset.area) = "", "", conset.area & ", ") & conset.city
        e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, 60, (I + 1) * 20 + Top)
        sName = "GST NO : " & GSTNO
        e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, 60, (I + 2) * 20 + Top)
        SqlSkCommand = conset.SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
        If SqlSkCommand.Read() Then
            I = 0

            I = I + 1
            sName = "Mr/Ms : " & SqlSkCommand("Cusname") & ""
            e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, 460, I * 20 + Top)

            I = I + 1
            sName = IIf(Trim(SqlSkCommand("add1") & "") = "", "", SqlSkCommand("add1") & "" & ", ") & IIf(Trim(SqlSkCommand("add2") & "") = "", "", SqlSkCommand("add2") & "" & ", ")
            e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, 460, I * 20 + Top)

            I = I + 1
            sName = IIf(Trim(SqlSkCommand("area") & "") = "", "", SqlSkCommand("area") & "" & ", ") & SqlSkCommand("city") & "" & "-" & SqlSkCommand("Pincode") & ""
            e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, 460, I * 20 + Top)
            I = I + 1
            sName = SqlSkCommand("Cell") & ""
            e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, 460, I * 20 + Top)

        Else
            I = 4

        End If
        SqlSkCommand.Close()

        ReDim DCave(10)
        I = I + 1
        Font = New Font("Lucida Console", 9, FontStyle.Bold)
        ' The title follows PURCHASE: TAX INVOICE when it is False, PURCHASE INVOICE when it is
        ' True. It is drawn on row 5, with the bill number at x = 460 and the date at x = 600.
        If PURCHASE = False Then
            sName = "TAX INVOICE"
        Else
            sName = "PURCHASE INVOICE"
        End If
        e.Graphics.DrawString(sName, Font, System.Drawing.Brushes.Black, 5, I * 20 + Top)
        sName = Microsoft.VisualBasic.LSet("BillNo   : " + PrnBillNo, 20)
        e.Graphics.DrawString(sName, Font, System.Drawing.Brushes.Black, 460, I * 20 + Top)
        sName = RSet("Date : " & PrnBillDate, 23)
        e.Graphics.DrawString(sName, Font, System.Drawing.Brushes.Black, 600, I * 20 + Top)

        I = I + 1
        e.Graphics.DrawLine(Pens.Gray, 0, I * 20 + Top, 850, I * 20 + Top)

        ' Columns join in index order: S.No 4, Particulars 24, Pieces 7, Weight 14, Wastage 10,
        ' Making 10, Rate 10, Amount 13. That is 79 characters plus seven separators, which puts
        ' Amount at character 86, the same offset as the summary labels' amounts.
        DCave(0) = Microsoft.VisualBasic.LSet("S.No", 4)
        DCave(1) = Microsoft.VisualBasic.LSet("Particulars", 24)
        DCave(2) = Microsoft.VisualBasic.RSet("Pieces", 7)
        DCave(3) = Microsoft.VisualBasic.RSet("Weight", 14)
        DCave(4) = Microsoft.VisualBasic.RSet("Wastage", 10)
        DCave(5) = Microsoft.VisualBasic.RSet("Making", 10)
        DCave(6) = Microsoft.VisualBasic.RSet("Rate", 10)
        DCave(7) = Microsoft.VisualBasic.RSet("Amount", 13)
        Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
        I = I + 1
        Font = New Font("Lucida Console", 9, FontStyle.Regular)
        e.Graphics.DrawString(Str, Font, System.Drawing.Brushes.Black, 5, I * 20 + Top)

        I = I + 1
        e.Graphics.DrawLine(Pens.Gray, 0, I * 20 + Top, 850, I * 20 + Top)

        Dim Si As Integer
        ' One table serves both cases. With SALES True and PURCHASE False only non-R rows print;
        ' with PURCHASE True only R rows print; if neither holds, no rows print. S.No is StartLine
        ' + 1, the grid position, so skipped rows leave gaps such as 1, 2, 4.
        For Si = StartLine To DataSalView.RowCount - 2
            If SALES = True And PURCHASE = False Then


                If UCase(Trim(DataSalView.Item("RecIss", Si).Value & "")) <> "R" Then
                    sName = Trim(DataSalView.Item(0, StartLine).Value & "")
                    DCave(0) = Microsoft.VisualBasic.LSet(StartLine + 1, 4)
                    DCave(1) = Microsoft.VisualBasic.LSet(Trim(DataSalView.Item("ItemName", Si).Value & ""), 24)
                    DCave(2) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Pieces", Si).Value & ""), 7)
                    DCave(3) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Weight", Si).Value & ""), 14)


                    DCave(4) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Wastage", Si).Value & ""), 10)
                    DCave(5) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("MakCharge", Si).Value & ""), 10)
                    DCave(6) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Rate", Si).Value & ""), 10)
                    DCave(7) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Amount", Si).Value & ""), 13)
                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)

                    ' Amount, Total and Tax add into the same Prn fields as the default layout;
                    ' nothing in this branch resets them first.
                    PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", Si).Value & ""))
                    PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", Si).Value & ""))
                    PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", Si).Value & ""))
                    I = I + 1
                    Font = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Str, Font, System.Drawing.Brushes.Black, 5, I * 20 + Top)


                End If
            End If
            If PURCHASE = True Then


                If UCase(Trim(DataSalView.Item("RecIss", Si).Value & "")) = "R" Then
                    sName = Trim(DataSalView.Item(0, StartLine).Value & "")
                    DCave(0) = Microsoft.VisualBasic.LSet(StartLine + 1, 4)
                    DCave(1) = Microsoft.VisualBasic.LSet(Trim(DataSalView.Item("ItemName", Si).Value & ""), 24)
                    DCave(2) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Pieces", Si).Value & ""), 7)
                    DCave(3) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Weight", Si).Value & ""), 14)


                    DCave(4) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Wastage", Si).Value & ""), 10)
                    DCave(5) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("MakCharge", Si).Value & ""), 10)
                    DCave(6) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Rate", Si).Value & ""), 10)
                    DCave(7) = Microsoft.VisualBasic.RSet(Trim(DataSalView.Item("Amount", Si).Value & ""), 13)
                    Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)

                    PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", Si).Value & ""))
                    PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", Si).Value & ""))
                    PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", Si).Value & ""))
                    I = I + 1
                    Font = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Str, Font, System.Drawing.Brushes.Black, 5, I * 20 + Top)


                End If
            End If
            StartLine = StartLine + 1
        Next
        If I > 17 Then
            e.HasMorePages = True
            Return
        End If
        For Si = I To 17
            I = I + 1
        Next

        ' The rule sits at row 18, y = 350. The Amount row follows at row 19.
        e.Graphics.DrawLine(Pens.Gray, 0, I * 20 + Top, 850, I * 20 + Top)

        DCave(0) = Microsoft.VisualBasic.LSet("", 4)
        DCave(1) = Microsoft.VisualBasic.LSet("", 24)
        DCave(2) = Microsoft.VisualBasic.RSet("", 7)
        DCave(3) = Microsoft.VisualBasic.RSet("", 14)
        DCave(4) = Microsoft.VisualBasic.RSet("", 10)
        DCave(5) = Microsoft.VisualBasic.RSet("", 10)
        DCave(6) = Microsoft.VisualBasic.LSet("Amount", 10)
        DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)

        Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
        I = I + 1
        Font = New Font("Lucida Console", 9, FontStyle.Regular)
        e.Graphics.DrawString(Str, Font, System.Drawing.Brushes.Black, 5, I * 20 + Top)

        DCave(0) = Microsoft.VisualBasic.LSet("", 4)
        DCave(1) = Microsoft.VisualBasic.LSet("", 24)
        ' GST is one line carrying the whole PrnTax, with a label naming both halves in the
        ' 32-wide DCave(3). DCave(2) keeps the seven spaces set just above. This line and the
        ' Total row appear only when the tax is non-zero.
        DCave(3) = Microsoft.VisualBasic.LSet("CGST : 1.5%  SGST: 1.5 % ", 32)
        DCave(4) = Microsoft.VisualBasic.RSet("", 1)
        DCave(5) = Microsoft.VisualBasic.RSet("", 1)
        DCave(6) = Microsoft.VisualBasic.LSet("GST", 10)
        DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 13)

        Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
        If Val(PrnTax) <> 0 Then
            I = I + 1
            Font = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Str, Font, System.Drawing.Brushes.Black, 5, I * 20 + Top)
            DCave(0) = Microsoft.VisualBasic.LSet("", 4)
            DCave(1) = Microsoft.VisualBasic.LSet("", 24)
            DCave(2) = Microsoft.VisualBasic.RSet("", 7)
            DCave(3) = Microsoft.VisualBasic.RSet("", 14)
            DCave(4) = Microsoft.VisualBasic.RSet("", 10)
            DCave(5) = Microsoft.VisualBasic.RSet("", 10)
            DCave(6) = Microsoft.VisualBasic.LSet("Total", 10)
            DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)

            Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
            I = I + 1
            Font = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Str, Font, System.Drawing.Brushes.Black, 5, I * 20 + Top)
        End If

        If Val(PrnDiscount) <> 0 Then
            DCave(0) = Microsoft.VisualBasic.LSet("", 4)
            DCave(1) = Microsoft.VisualBasic.LSet("", 24)
            DCave(2) = Microsoft.VisualBasic.RSet("", 7)
            DCave(3) = Microsoft.VisualBasic.RSet("", 14)
            DCave(4) = Microsoft.VisualBasic.RSet("", 10)
            DCave(5) = Microsoft.VisualBasic.RSet("", 10)

            DCave(6) = Microsoft.VisualBasic.LSet("Discount", 10)
            DCave(7) = Microsoft.VisualBasic.RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)

            Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
            I = I + 1
            Font = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Str, Font, System.Drawing.Brushes.Black, 5, I * 20 + Top)
        End If

        DCave(0) = Microsoft.VisualBasic.LSet("", 4)
        DCave(1) = Microsoft.VisualBasic.LSet("", 24)
        DCave(2) = Microsoft.VisualBasic.RSet("", 7)
        DCave(3) = Microsoft.VisualBasic.RSet("", 14)
        DCave(4) = Microsoft.VisualBasic.RSet("", 10)
        DCave(5) = Microsoft.VisualBasic.RSet("", 10)
        DCave(6) = Microsoft.VisualBasic.LSet("Balance", 10)
        ' Balance is Total + RndOff - Discount, e.g. 51500 + 0.40 - 500 = 51000.40. A zero balance
        ' prints blank. This row is always drawn, unlike the GST, Total and Discount rows.
        DCave(7) = Microsoft.VisualBasic.RSet(IIf((Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount) = 0, "", Format(((Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount)), "0.00")), 13)

        Str = DCave(0) & " " & DCave(1) & " " & DCave(2) & " " & DCave(3) & " " & DCave(4) & " " & DCave(5) & " " & DCave(6) & " " & DCave(7)
        I = I + 1
        Font = New Font("Lucida Console", 9, FontStyle.Regular)
        e.Graphics.DrawString(Str, Font, System.Drawing.Brushes.Black, 5, I * 20 + Top)


        I = 18
        If PURCHASE = False Then
            For Si = 0 To DataColl.RowCount - 2
                sName = Trim(DataColl.Item(0, 0).Value & "")
                DCave(0) = Microsoft.VisualBasic.LSet(Trim(DataColl.Item("Details", Si).Value & ""), 20)
                DCave(1) = Microsoft.VisualBasic.RSet(Trim(DataColl.Item("Amounts", Si).Value & ""), 13)
                Str = DCave(0) & " " & DCave(1)

                I = I + 1
                Font = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Str, Font, System.Drawing.Brushes.Black, 5, I * 20 + Top)
            Next


        Else
            ' A purchase prints no DataColl lines. When it is linked to a sale, it shows the sales
            ' bill number instead.
            If SALES = True Then
                sName = Trim(PrnBillNo)

                DCave(0) = Microsoft.VisualBasic.LSet("AGAINST SALES BILLNO : ", 30)
                DCave(1) = sName

                Str = DCave(0) & " " & DCave(1)
                I = I + 1
                Font = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Str, Font, System.Drawing.Brushes.Black, 5, I * 20 + Top)

            End If
        End If

line20:
        ' Signatures sit at the fixed row 27 (y = 530): the customer's at the left margin and the
        ' other at x = 700. HasMorePages False then ends the job after this page.
        I = 27
        sName = "SIGNATURE"
        e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, 700, I * 20 + Top)
        sName = "CUSTOMER SIGNATURE"
        e.Graphics.DrawString(sName, TxtAmount.Font, System.Drawing.Brushes.Black, 5, I * 20 + Top)
        e.HasMorePages = False

    End Sub


#End Region
End Class
