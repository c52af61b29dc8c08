' Draws one printed bill page for the sales form: a rate block, a customer block read from the
' customer table, a sales section built from grid rows not marked "R", a purchase or exchange
' section built from rows marked "R", and the payment rows from DataColl. Every text line is a
' string of fixed-width columns built with LSet/RSet and drawn in monospaced Lucida Console, so
' the columns line up by character count. Each row sits 20 units below the one before it. Running
' totals, StartLine and the SalesP, SALES and PURCHASE flags are form-level state that this
' handler reads and changes as it goes. PURCHASE is cleared once its section has printed.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Drawing
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs once per page of SKPrint1. The vertical position is kept as a row counter (yPos), and
    ''' each draw turns it into a page coordinate as yPos * 20 + PrintText. For example, row 10
    ''' lands at 10 * 20 + 30 = 230. Setting e.HasMorePages to True makes the print document raise
    ''' this event again. Setting it to False at the end finishes the job.
    ''' </summary>
    Private Sub SKPrint1_PrintPage(sender As System.Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint1.PrintPage
        Dim Brush As SolidBrush
        Dim Fnt As Font
        Dim Prt As String = ""
        Dim yPos As Integer
        Dim xPos As Integer
        Dim Records As Boolean = False
        ' Fixed top margin added to every computed y coordinate.
        Dim PrintText As Integer = 30
        ' Left edge of the layout. The rate block is drawn at xPos + 10 and the customer block at
        ' xPos + 350, so both can share the same rows.
        xPos = 60
        yPos = 0
        Fnt = New Font("Lucida Console", 10, FontStyle.Bold)
        Brush = New SolidBrush(Color.Black)
        ' The rate block starts at row 10 (6 + 4). Gold, silver, bill number and date then fill
        ' rows 10 to 13.
        yPos = 6
        yPos += 4
        ' Format with "0.00" always shows two decimals, so a rate of 6500 prints as "6500.00".
        Prt = "Gold Rate   : " & VB.Format(PrnGRate, "0.00")
        e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 10, yPos * 20 + PrintText)
        yPos += 1
        Prt = "Silver Rate : " & VB.Format(PrnSRate, "0.00")
        e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 10, yPos * 20 + PrintText)
        yPos += 1
        Prt = "BillNo      : " & PrnBillNo
        e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 10, yPos * 20 + PrintText)
        yPos += 1
        Prt = "Bill Date   : " & PrnBillDate
        e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 10, yPos * 20 + PrintText)
        ' Resets to row 6 so that, after the +4 below, the customer name is drawn on row 10,
        ' beside the gold rate and not under the rate block.
        yPos = 6
        Dim Cusread As SqlClient.SqlDataReader
        ' The customer code is taken from the TCusCode cell of grid row 0 and passed through Val.
        ' A blank or non-numeric cell therefore becomes 0 and the query looks up cuscode=0.
        Cusread = conset.SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
        ' When no customer row is found, the else branch still advances four rows, so the section
        ' below starts from row 12 either way.
        If Cusread.Read Then
            Fnt = New Font("Lucida Console", 12, FontStyle.Bold)
            yPos += 4
            ' A blank Salutation is replaced by "Mr/Ms". The name is appended after " : " with a
            ' bigger 12 pt font, so it stands out from the 9 pt address lines.
            Prt = VB.IIf(Trim(Cusread("Salutation") & "") = "", "Mr/Ms", Trim(Cusread("Salutation") & "")) & " : " & Cusread("Cusname") & ""
            e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 350, yPos * 20 + PrintText)
            Fnt = New Font("Lucida Console", 9, FontStyle.Bold)
            Prt = Trim(Cusread("Cof") & "")
            ' Each optional customer line is drawn, and yPos moved down, only when its text is
            ' non-blank. Missing fields therefore leave no empty rows.
            If Not Trim(Prt) = "" Then
                yPos += 1
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 350, yPos * 20 + PrintText)
            End If
            ' DoorNo is followed by "," while add1 and add2 are each followed by ", ", and blank
            ' parts are skipped. For example, DoorNo "12", add1 "Main St" and a blank add2 give
            ' "12,Main St, ".
            Prt = VB.IIf(Trim(Cusread("DoorNo") & "") = "", "", Trim(Cusread("DoorNo") & "") & ",") & VB.IIf(Trim(Cusread("add1") & "") = "", "", Cusread("add1") & "" & ", ") & VB.IIf(Trim(Cusread("add2") & "") = "", "", Cusread("add2") & "" & ", ")
            If Not Trim(Prt) = "" Then
                yPos += 1
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 350, yPos * 20 + PrintText)
            End If
            Prt = Trim(Cusread("add3") & "")
            If Not Trim(Prt) = "" Then
                yPos += 1
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 350, yPos * 20 + PrintText)
            End If
            ' City and pincode are always joined by "-". With area, city and pincode all blank the
            ' text is just "-", and the check below skips that case as well as an empty line.
            Prt = VB.IIf(Trim(Cusread("area") & "") = "", "", Cusread("area") & "" & ", ") & Cusread("city") & "" & "-" & Cusread("Pincode") & ""
            If Not Trim(Prt) = "" And Not Trim(Prt) = "-" Then
                yPos += 1
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 350, yPos * 20 + PrintText)
            End If
            Prt = Cusread("Cell") & ""
            If Not Trim(Prt) = "" Then
                yPos += 1
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 350, yPos * 20 + PrintText)
            End If
            ' GSTIN and PAN share one line. The GSTIN part ends in ten spaces so the PAN follows
            ' at a gap. Either part is left out when its column is blank.
            Prt = ""
            If Not Trim(Cusread("GstNos") & "") = "" Then
                Prt = "GSTIN : " & Trim(Cusread("GstNos") & "") & "          "
            End If
            If Not Trim(Cusread("PanNo") & "") = "" Then
                Prt = Prt + "PAN NO : " & Trim(Cusread("PanNo") & "") & ""
            End If

            If Not Trim(Prt) = "" Then
                yPos += 1
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 350, yPos * 20 + PrintText)
            End If

        Else
            yPos += 4
        End If
        ' Column buffer reused for every table row. Which slot holds which column changes from
        ' section to section, so each join line below sets the printed order.
        Dim VName(10) As String
        ' Two blank rows separate the customer block from the section title.
        yPos += 2
        Fnt = New Font("Lucida Console", 9, FontStyle.Bold)
        Dim CGSTAmt As Double = 0

        ' The sales section is printed only when SalesP is True. Otherwise control goes straight
        ' to the purchase section or the payment rows.
        If SalesP = True Then
            ' When TxtPrintFormat holds "EQ" (any case, trimmed), the title becomes "ESTIMATE"
            ' with the bill number on the left. Any other value prints a centred "SALES" title.
            If Not UCase(Trim(TxtPrintFormat.Text)) = "EQ" Then
                Prt = "SALES"
                Fnt = New Font("Lucida Console", 12, FontStyle.Bold)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 315, yPos * 20 + PrintText)
            Else
                Prt = LSet("EstimateNo: " & PrnBillNo, 20)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
                Fnt = New Font("Lucida Console", 12, FontStyle.Bold)
                Prt = "ESTIMATE"
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 300, yPos * 20 + PrintText)
            End If
            Fnt = New Font("Lucida Console", 9, FontStyle.Bold)
            yPos += 1
            e.Graphics.DrawLine(Pens.Gray, xPos + -27, yPos * 20 + PrintText, 760, yPos * 20 + PrintText)
            ' The header widths are Qty 7, Description 24, HSN 4, Gross Wt 14, Stone Wt 10, Net Wt
            ' 10 and Amount 13. With the six single spaces this makes an 88-character line, and
            ' the item rows below must keep the same widths for the columns to line up.
            VName(0) = LSet("Qty", 7)
            VName(1) = LSet("Description", 24)
            VName(2) = RSet("HSN", 4)
            VName(6) = RSet("Gross Wt", 14)
            VName(3) = RSet("Stone Wt", 10)
            VName(4) = RSet("Net Wt", 10)
            VName(7) = RSet("Amount", 13)
            Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(6) & " " & VName(3) & " " & VName(4) & " " & VName(7)
            yPos += 1
            Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
            yPos += 1
            e.Graphics.DrawLine(Pens.Gray, xPos + -27, yPos * 20 + PrintText, 760, yPos * 20 + PrintText)

            Dim P As Integer = 0
            ' Visits grid rows from StartLine up to RowCount - 2, so the last grid row is never
            ' printed. The For bounds are fixed when the loop starts, so the StartLine += 1 inside
            ' it does not change which rows are visited. It only leaves StartLine one past each
            ' row looked at.
            For P = StartLine To DataSalView.RowCount - 2
                ' Rows marked "R" belong to the purchase section and are skipped here.
                If Not UCase(Trim(DataSalView.Item("RecIss", P).Value & "")) = "R" Then
                    ' A Sno of 0 (blank counts as 0 through Val) marks a main item line. Rows with
                    ' any other Sno are treated as detail lines and printed only when DiaStone is
                    ' "D".
                    If Val(Trim(DataSalView.Item("Sno", P).Value & "")) = 0 Then
                        Prt = Trim(DataSalView.Item(0, StartLine).Value & "")
                        ' LSet accepts the Double from Val and pads its text form, so 2 pieces
                        ' prints as "2" followed by six spaces.
                        VName(0) = LSet(Val(Trim(DataSalView.Item("Pieces", P).Value & "")), 7)
                        VName(1) = LSet(Trim(DataSalView.Item("ItemName", P).Value & ""), 24)
                        ' HSN is chosen by metal: "S" gets 7114 and every other metal 7113. For
                        ' the four company codes below, silver with SubCode 529 and gold with
                        ' SubCode 300 get their own codes instead.
                        If UCase(Trim(DataSalView.Item("Metal", P).Value & "")) = "S" Then
                            VName(2) = RSet("7114", 4)
                        Else
                            VName(2) = RSet("7113", 4)
                        End If
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                            If UCase(Trim(DataSalView.Item("Metal", P).Value & "")) = "S" And Val(Trim(DataSalView.Item("SubCode", P).Value & "")) = 529 Then
                                VName(2) = RSet("7104", 4)
                            ElseIf UCase(Trim(DataSalView.Item("Metal", P).Value & "")) = "G" And Val(Trim(DataSalView.Item("SubCode", P).Value & "")) = 300 Then
                                VName(2) = RSet("7118", 4)
                            End If
                        End If

                        ' RSet right-aligns and cuts to the width. A weight like "12.345" fills
                        ' the 14-character Gross Wt column with 8 leading spaces, and a value
                        ' longer than the width loses its right-hand characters.
                        VName(6) = RSet(Trim(DataSalView.Item("Weight", P).Value & ""), 14)
                        VName(4) = RSet(Trim(DataSalView.Item("Wastage", P).Value & ""), 10)
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                            If Not UCase(Trim(TxtPrintFormat.Text)) = "EQ" Then
                                CGSTAmt = Val(Val(Val(DataSalView.Item("Wastage", P).Value & "") * Val(DataSalView.Item("Rate", P).Value & "")) + Val(DataSalView.Item("MakCharge", P).Value & "")) - Val(DataSalView.Item("Discount", P).Value & "")
                            Else
                                CGSTAmt = Val(Val(Val(DataSalView.Item("Wastage", P).Value & "") * Val(DataSalView.Item("Rate", P).Value & "")) + Val(DataSalView.Item("MakCharge", P).Value & "") + Val(DataSalView.Item("Tax", P).Value & "")) - Val(DataSalView.Item("Discount", P).Value & "")
                            End If
                        Else
                            CGSTAmt = Val(Val(Val(DataSalView.Item("Wastage", P).Value & "") * Val(DataSalView.Item("Rate", P).Value & "")) + Val(DataSalView.Item("MakCharge", P).Value & "")) - Val(DataSalView.Item("Discount", P).Value & "")
                        End If

                        If Val(Trim(DataSalView.Item("Weight", P).Value & "")) < 8.5 Or Not UCase(Trim(DataSalView.Item("Metal", P).Value & "")) = "G" Then
                            VName(5) = RSet(Format(Val(CGSTAmt), "0.00"), 10)
                        Else
                            CGSTAmt = Val(CGSTAmt) / Val(Val(DataSalView.Item("Weight", P).Value & "") * Val(DataSalView.Item("Rate", P).Value & ""))
                            CGSTAmt = Format(Val(CGSTAmt) * 100, "0.00")
                            VName(5) = RSet(Format(Val(CGSTAmt), "0.00") & "%", 10)
                        End If
                        VName(5) = Space(10)
                        ' Net Wt comes from NetWeight and Stone Wt from LessWeight. These
                        ' assignments decide what the item line actually shows in those two
                        ' columns.
                        VName(4) = RSet(Trim(DataSalView.Item("NetWeight", P).Value & ""), 10)
                        VName(3) = RSet(Trim(DataSalView.Item("LessWeight", P).Value & ""), 10)

                        ' The Amount column shows the grid Amount, except in "EQ" format for the
                        ' four company codes listed, where it shows the Total column instead.
                        If Not UCase(Trim(TxtPrintFormat.Text)) = "EQ" Then
                            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                                VName(7) = RSet(Trim(DataSalView.Item("Amount", P).Value & ""), 13)
                            Else
                                VName(7) = RSet(Trim(DataSalView.Item("Amount", P).Value & ""), 13)
                            End If
                        Else
                            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                                VName(7) = RSet(Trim(DataSalView.Item("Total", P).Value & ""), 13)
                            Else
                                VName(7) = RSet(Trim(DataSalView.Item("Amount", P).Value & ""), 13)
                            End If
                        End If
                        Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(6) & " " & VName(3) & " " & VName(4) & " " & VName(7)

                        ' Each printed item adds its Amount, Total and Tax into the form-level
                        ' sums used for the totals block. Pieces and the three weights go into the
                        ' separate sales counters PrnSQty, PrnSGrsWt, PrnSLessWt and PrnSNetWt.
                        PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", P).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", P).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", P).Value & ""))
                        PrnSQty += Val(Trim(DataSalView.Item("Pieces", P).Value & ""))
                        PrnSGrsWt += Val(Trim(DataSalView.Item("Weight", P).Value & ""))
                        PrnSLessWt += Val(Trim(DataSalView.Item("LessWeight", P).Value & ""))
                        PrnSNetWt += Val(Trim(DataSalView.Item("NetWeight", P).Value & ""))
                        yPos += 1
                        Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)

                    Else
                        ' Detail rows marked "D" print only in the description column, as item
                        ' name plus amount. For example, "Diamond" and "4500" become "Diamond
                        ' 4500", padded or cut to 24 characters.
                        If UCase(Trim(DataSalView.Item("DiaStone", P).Value & "")) = "D" Then
                            VName(0) = LSet("", 7)
                            VName(1) = LSet(Trim(DataSalView.Item("ItemName", P).Value & "") & " " & Trim(DataSalView.Item("Amount", P).Value & ""), 24)
                            VName(2) = RSet("", 4)
                            VName(6) = RSet("", 14)
                            VName(4) = RSet("", 10)
                            VName(5) = RSet("", 10)
                            VName(4) = RSet("", 10)
                            VName(3) = RSet("", 10)
                            VName(7) = RSet("", 13)
                            Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(6) & " " & VName(3) & " " & VName(4) & " " & VName(7)
                            yPos += 1
                            Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
                        End If
                    End If
                End If
                StartLine += 1
            Next
            ' Past row 40 the handler returns before the totals, so this page ends at the last
            ' item row and PrintPage is raised again. The running sums are not cleared before this
            ' return.
            If yPos > 40 Then
                e.HasMorePages = True
                Return
            End If
            yPos += 1
            e.Graphics.DrawLine(Pens.Gray, xPos + -27, yPos * 20 + PrintText + 10, 760, yPos * 20 + PrintText + 10)
            Prt = ""

            ' Totals row: pieces plus gross, stone and net weight to three decimals, so 12.5 g
            ' prints as "12.500". The amount cell is left blank when the sum is 0.
            VName(0) = LSet(Val(PrnSQty), 7)
            VName(1) = LSet("TOTAL", 24)
            VName(2) = RSet("", 4)
            VName(6) = RSet(Format(Val(PrnSGrsWt), "0.000"), 14)
            VName(4) = RSet(Format(Val(PrnSNetWt), "0.000"), 10)
            VName(5) = RSet("", 10)
            VName(3) = RSet(Format(Val(PrnSLessWt), "0.000"), 10)
            ' The amount total follows the same choice as the item rows: PrnTotal for "EQ" with
            ' the four listed codes, and PrnAmount in every other case.
            If Not UCase(Trim(TxtPrintFormat.Text)) = "EQ" Then
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    VName(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                Else
                    VName(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                End If
            Else
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    VName(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                Else
                    VName(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                End If
            End If
            Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(6) & " " & VName(3) & " " & VName(4) & " " & VName(7)
            yPos += 1
            Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)

            yPos += 1
            e.Graphics.DrawLine(Pens.Gray, xPos + -27, yPos * 20 + PrintText + 10, 760, yPos * 20 + PrintText + 10)

            ' Summary rows use widths 4, 24, 7, 14 and 10 before a 10-character label. That puts
            ' the label at character 64 and the 13-character value at character 75, which is
            ' exactly where the item rows' Amount column starts.
            VName(0) = LSet("", 4)
            VName(1) = LSet("", 24)
            VName(2) = RSet("", 7)
            VName(3) = RSet("", 14)
            VName(4) = RSet("", 10)
            VName(5) = RSet("", 10)
            VName(6) = LSet("", 10)
            ' The discount line appears only when PrnDiscount is non-zero.
            If Not Val(PrnDiscount) = 0 Then
                VName(0) = LSet("", 4)
                VName(1) = LSet("", 24)
                VName(2) = RSet("", 7)
                VName(3) = RSet("", 14)
                VName(4) = RSet("", 10)
                VName(5) = RSet("", 10)
                VName(6) = LSet("Discount", 10)
                VName(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(6) & " " & VName(7)
                yPos += 1
                Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
            End If
            ' Tax, round-off and bill-amount lines print only outside "EQ" format, and only when
            ' the summed Tax is non-zero.
            If Not UCase(Trim(TxtPrintFormat.Text)) = "EQ" Then
                If Not Val(PrnTax) = 0 Then
                    yPos += 1
                    Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    VName(0) = LSet("", 4)
                    VName(1) = LSet("", 24)
                    VName(2) = RSet("", 7)
                    VName(3) = LSet("", 14)
                    VName(4) = RSet("", 10)
                    VName(5) = RSet("", 10)
                    ' LSet to 10 cuts the 11-character label "CGST 1.5 % " to "CGST 1.5 %". The
                    ' value is simply half of the summed Tax column, so a PrnTax of 300 prints
                    ' 150.00 on both the CGST and the SGST line.
                    VName(6) = LSet("CGST 1.5 % ", 10)
                    VName(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(6) & " " & VName(7)
                    e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
                    yPos += 1
                    VName(0) = LSet("", 4)
                    VName(1) = LSet("", 24)
                    VName(2) = RSet("", 7)
                    VName(3) = LSet("", 14)
                    VName(4) = RSet("", 10)
                    VName(5) = RSet("", 10)
                    VName(6) = LSet("SGST 1.5 % ", 10)
                    VName(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(6) & " " & VName(7)
                    e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
                    ' In the sales section the round-off line can only appear inside this tax
                    ' branch.
                    If Not Val(PrnRndOff) = 0 Then
                        VName(0) = LSet("", 4)
                        VName(1) = LSet("", 24)
                        VName(2) = RSet("", 7)
                        VName(3) = RSet("", 14)
                        VName(4) = RSet("", 10)
                        VName(5) = RSet("", 10)
                        VName(6) = LSet("Round Off", 10)
                        VName(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                        Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(6) & " " & VName(7)
                        yPos += 1
                        Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
                    End If
                    ' With a discount or round-off the final line is "BillAmount" = PrnTotal +
                    ' PrnRndOff - PrnDiscount. For example, 10000 + 0.40 - 100 prints 9900.40, and
                    ' the same value is stored in TotPurchaseAmount.
                    If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                        VName(0) = LSet("", 4)
                        VName(1) = LSet("", 24)
                        VName(2) = RSet("", 7)
                        VName(3) = RSet("", 14)
                        VName(4) = RSet("", 10)
                        VName(5) = RSet("", 10)
                        VName(6) = LSet("BillAmount", 10)
                        VName(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                        Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(6) & " " & VName(7)
                        yPos += 1
                        Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
                        yPos += 1
                        e.Graphics.DrawLine(Pens.Gray, xPos + -27, yPos * 20 + PrintText + 10, 760, yPos * 20 + PrintText + 10)
                        TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                    Else
                        VName(0) = LSet("", 4)
                        VName(1) = LSet("", 24)
                        VName(2) = RSet("", 7)
                        VName(3) = RSet("", 14)
                        VName(4) = RSet("", 10)
                        VName(5) = RSet("", 10)
                        ' This branch runs only when both discount and round-off are 0, so the
                        ' "Total" value shown equals PrnTotal.
                        VName(6) = LSet("Total", 10)
                        VName(7) = RSet(IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00")), 13)
                        Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(6) & " " & VName(7)
                        yPos += 1
                        Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
                    End If
                End If
            End If
            ' TotSalesAmount is set whenever the sales section reaches its end, in "EQ" format
            ' too. Its formula adds PrnDiscount, while the BillAmount line above subtracts it.
            TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
        End If
        ' Clears the shared amount, tax and total sums so the purchase section adds up only its
        ' own rows. The sales piece and weight counters are not touched here.
        CGSTAmt = 0
        PrnAmount = 0
        PrnTax = 0
        PrnTotal = 0
        If PURCHASE = True Then
            ' A purchase-only bill gets its own header line: bill or estimate number on the left,
            ' title in the middle and date at xPos + 600. When SALES is also True, the title
            ' "EXCHANGE" (or "PURCHASE ESTIMATE" in "EQ") is drawn with no bill number or date,
            ' because the sales part already showed them.
            If Not SALES = True Then
                yPos += 1
                Fnt = New Font("Lucida Console", 9, FontStyle.Bold)
                If Not UCase(Trim(TxtPrintFormat.Text)) = "EQ" Then
                    Prt = LSet("BillNo   : " & PrnBillNo, 20)
                    e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)


                    Fnt = New Font("Lucida Console", 12, FontStyle.Bold)
                    Prt = "PURCHASE"
                    e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 300, yPos * 20 + PrintText)
                Else
                    Prt = LSet("Estimate No : " & PrnBillNo, 20)
                    e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)

                    Fnt = New Font("Lucida Console", 12, FontStyle.Bold)
                    Prt = "PURCHASE ESTIMATE"
                    e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 350, yPos * 20 + PrintText)
                End If
                Fnt = New Font("Lucida Console", 9, FontStyle.Bold)
                Prt = RSet("Date : " & PrnBillDate, 23)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 600, yPos * 20 + PrintText)
                yPos += 1
                e.Graphics.DrawLine(Pens.Gray, xPos + -27, yPos * 20 + PrintText, 760, yPos * 20 + PrintText)
            Else
                yPos += 1
                Fnt = New Font("Lucida Console", 9, FontStyle.Bold)
                If Not UCase(Trim(TxtPrintFormat.Text)) = "EQ" Then
                    Fnt = New Font("Lucida Console", 12, FontStyle.Bold)
                    Prt = "EXCHANGE"
                    e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 300, yPos * 20 + PrintText)
                Else
                    Prt = LSet("Estimate No : " & PrnBillNo, 20)
                    e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)

                    Fnt = New Font("Lucida Console", 12, FontStyle.Bold)
                    Prt = "PURCHASE ESTIMATE"
                    e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 350, yPos * 20 + PrintText)
                End If

                Fnt = New Font("Lucida Console", 9, FontStyle.Bold)
                yPos += 1
                e.Graphics.DrawLine(Pens.Gray, xPos + -27, yPos * 20 + PrintText, 760, yPos * 20 + PrintText)
            End If
            Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
            ' The purchase header uses Gross Wt 14, Less Wt 10 and Net Wt 10. Slot 6 is set blank
            ' but is not part of the joined line.
            VName(0) = LSet("Qty", 7)
            VName(1) = LSet("Description", 24)
            VName(2) = RSet("HSN", 4)
            VName(6) = RSet("", 10)
            VName(3) = RSet("Gross Wt", 14)
            VName(4) = RSet("Less Wt", 10)
            VName(5) = RSet("Net Wt", 10)
            VName(7) = RSet("Amount", 13)
            Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(5) & " " & VName(7)
            yPos += 1
            Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
            yPos += 1
            e.Graphics.DrawLine(Pens.Gray, xPos + -27, yPos * 20 + PrintText, 760, yPos * 20 + PrintText)
            PrnTax = 0
            ' When SALES is True, discount and round-off are cleared here, so the purchase totals
            ' below never show them for a bill that also has a sales part.
            If SALES = True Then
                PrnDiscount = 0
                PrnRndOff = 0
            End If
            ' StartLine is set back to 0 so the purchase loop scans the grid from its first row,
            ' whatever the sales loop left in it.
            StartLine = 0
            RollNo = 0
            PRollNo = 0
            ' Only rows marked "R" are printed here, and the last grid row is left out as in the
            ' sales loop.
            For P As Integer = StartLine To DataSalView.RowCount - 2
                If UCase(Trim(DataSalView.Item("RecIss", P).Value & "")) = "R" Then
                    ' Rows with BillType "SR" show a blank Less Wt. Their Wastage is still added
                    ' to PrnPLessWt below, so the total can include weight that no row displays.
                    If UCase(Trim(DataSalView.Item("BillType", P).Value & "")) = "SR" Then
                        VName(4) = RSet("", 10)
                    Else
                        VName(4) = RSet(Trim(DataSalView.Item("Wastage", P).Value & ""), 10)
                    End If
                    Prt = Trim(DataSalView.Item(0, StartLine).Value & "")
                    VName(0) = LSet(Val(Trim(DataSalView.Item("Pieces", P).Value & "")), 7)
                    ' Metal "G" and "C" both print "WORN OUT GOLD" and "S" prints "WORN OUT
                    ' SILVER". Only other metals use the grid's item name. Every purchase row gets
                    ' HSN 7106.
                    If UCase(Trim(DataSalView.Item("Metal", P).Value & "")) = "G" Then
                        VName(1) = LSet("WORN OUT GOLD", 24)
                    ElseIf UCase(Trim(DataSalView.Item("Metal", P).Value & "")) = "C" Then
                        VName(1) = LSet("WORN OUT GOLD", 24)
                    ElseIf UCase(Trim(DataSalView.Item("Metal", P).Value & "")) = "S" Then
                        VName(1) = LSet("WORN OUT SILVER", 24)
                    Else
                        VName(1) = LSet(Trim(DataSalView.Item("ItemName", P).Value & ""), 24)
                    End If
                    VName(2) = RSet("7106", 4)
                    VName(6) = RSet("", 10)
                    VName(3) = RSet(Trim(DataSalView.Item("Weight", P).Value & ""), 14)
                    VName(5) = RSet(Trim(DataSalView.Item("NetWeight", P).Value & ""), 10)
                    VName(7) = RSet(Trim(DataSalView.Item("Amount", P).Value & ""), 13)
                    Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(5) & " " & VName(7)
                    ' Purchase rows add into the shared Amount, Total and Tax sums, which were
                    ' cleared before this section. Pieces and weights go into the separate
                    ' purchase counters PrnPQty, PrnPGrsWt, PrnPLessWt and PrnPNetWt.
                    PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", P).Value & ""))
                    PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", P).Value & ""))
                    PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", P).Value & ""))
                    PrnPQty += Val(Trim(DataSalView.Item("Pieces", P).Value & ""))
                    PrnPGrsWt += Val(Trim(DataSalView.Item("Weight", P).Value & ""))
                    PrnPLessWt += Val(Trim(DataSalView.Item("Wastage", P).Value & ""))
                    PrnPNetWt += Val(Trim(DataSalView.Item("NetWeight", P).Value & ""))
                    yPos += 1
                    Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
                End If
                StartLine += 1
            Next
            ' Same page-break rule as the sales loop: past row 40 the page ends before the
            ' purchase totals.
            If yPos > 40 Then
                e.HasMorePages = True
                Return
            End If
            yPos += 1
            e.Graphics.DrawLine(Pens.Gray, xPos + -27, yPos * 20 + PrintText + 10, 760, yPos * 20 + PrintText + 10)
            VName(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)
            Prt = ""
            VName(0) = LSet(Val(PrnPQty), 7)
            VName(1) = LSet("TOTAL", 24)
            VName(2) = RSet("", 4)
            VName(6) = RSet("", 10)
            VName(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
            VName(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
            ' Unlike the sales totals, the purchase amount is printed even when it is 0, as
            ' "0.00".
            VName(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
            Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(5) & " " & VName(7)
            yPos += 1
            Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
            yPos += 1
            e.Graphics.DrawLine(Pens.Gray, xPos + -27, yPos * 20 + PrintText + 10, 760, yPos * 20 + PrintText + 10)
            VName(0) = LSet("", 4)
            VName(1) = LSet("", 24)
            VName(2) = RSet("", 7)
            VName(3) = RSet("", 14)
            VName(4) = RSet("", 10)
            VName(5) = RSet("", 10)
            VName(6) = LSet("", 10)
            If Not Val(PrnTax) = 0 Then
                yPos += 1
                Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                VName(0) = LSet("", 4)
                VName(1) = LSet("", 24)
                ' Here slot 3 is 21 wide and slots 4 and 5 are 1 wide, while slot 2 is still the 7
                ' blanks set just above. Joined with eight spaces this again puts the label at
                ' character 64 and the value at 75.
                VName(3) = LSet("", 21)
                VName(4) = RSet("", 1)
                VName(5) = RSet("", 1)
                VName(6) = LSet("CGST 1.5 % ", 10)
                VName(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(5) & " " & VName(6) & " " & VName(7)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
                yPos += 1
                VName(0) = LSet("", 4)
                VName(1) = LSet("", 24)
                VName(3) = LSet("", 21)
                VName(4) = RSet("", 1)
                VName(5) = RSet("", 1)
                VName(6) = LSet("SGST 1.5 % ", 10)
                VName(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(5) & " " & VName(6) & " " & VName(7)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)

                VName(0) = LSet("", 4)
                VName(1) = LSet("", 24)
                VName(2) = RSet("", 7)
                VName(3) = RSet("", 14)
                VName(4) = RSet("", 10)
                VName(5) = RSet("", 10)
                ' In the purchase section a "Total" line follows the two tax lines, showing
                ' PrnTotal. It is blank when that sum is 0.
                VName(6) = LSet("Total", 10)
                VName(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(6) & " " & VName(7)
                yPos += 1
                Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
            End If
            If Not Val(PrnDiscount) = 0 Then
                VName(0) = LSet("", 4)
                VName(1) = LSet("", 24)
                VName(2) = RSet("", 7)
                VName(3) = RSet("", 14)
                VName(4) = RSet("", 10)
                VName(5) = RSet("", 10)
                VName(6) = LSet("Discount", 10)
                VName(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(6) & " " & VName(7)
                yPos += 1
                Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
            End If
            If Not Val(PrnRndOff) = 0 Then
                VName(0) = LSet("", 4)
                VName(1) = LSet("", 24)
                VName(2) = RSet("", 7)
                VName(3) = RSet("", 14)
                VName(4) = RSet("", 10)
                VName(5) = RSet("", 10)
                VName(6) = LSet("Round Off", 10)
                ' Round-off is printed with its sign flipped, so a stored 0.40 appears as -0.40.
                ' This matches the subtraction in the bill amount below.
                VName(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00")), 13)
                Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(6) & " " & VName(7)
                yPos += 1
                Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
            End If
            If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                VName(0) = LSet("", 4)
                VName(1) = LSet("", 24)
                VName(2) = RSet("", 7)
                VName(3) = RSet("", 14)
                VName(4) = RSet("", 10)
                VName(5) = RSet("", 10)
                VName(6) = LSet("BillAmount", 10)
                ' Purchase bill amount = PrnTotal - PrnRndOff - PrnDiscount. For example, 50000 -
                ' 0.40 - 0 prints 49999.60.
                VName(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(6) & " " & VName(7)
                yPos += 1
                Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
                yPos += 1
                e.Graphics.DrawLine(Pens.Gray, xPos + -27, yPos * 20 + PrintText + 10, 760, yPos * 20 + PrintText + 10)
                TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                VName(0) = LSet("", 4)
                VName(1) = LSet("", 24)
                VName(2) = RSet("", 7)
                VName(3) = RSet("", 14)
                VName(4) = RSet("", 10)
                VName(5) = RSet("", 10)
                ' The amount in words is built from the value rounded to a whole number by Format
                ' "0". A negative amount is made positive first, and the text is wrapped in
                ' parentheses and padded to 74 characters.
                If Val(TotPurchaseAmount) > 0 Then
                    VName(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                ElseIf Val(TotPurchaseAmount) < 0 Then
                    VName(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                Else
                    VName(0) = LSet("", 74)
                End If
                Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(6) & " " & VName(7)
                yPos += 1
                Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)

            Else
                ' With neither discount nor round-off, TotPurchaseAmount is simply PrnTotal
                ' formatted to two decimals.
                TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                VName(0) = LSet("", 4)
                VName(1) = LSet("", 24)
                VName(2) = RSet("", 7)
                VName(3) = RSet("", 14)
                VName(4) = RSet("", 10)
                VName(5) = RSet("", 10)
                If Val(TotPurchaseAmount) > 0 Then
                    VName(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                ElseIf Val(TotPurchaseAmount) < 0 Then
                    VName(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                Else
                    VName(0) = LSet("", 74)
                End If
                Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(4) & " " & VName(6) & " " & VName(7)
                yPos += 1
                Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
            End If
            If Not Val(TotPurchaseAmount) = 0 And Not Val(TotSalesAmount) = 0 Then
            End If

            ' Payment rows from DataColl, again leaving out its last row. Widths 4, 13, 7 and 14
            ' plus four spaces end at character 42, and the 32-wide right-aligned Details then put
            ' the amount at character 75, under the bill amounts.
            For B As Integer = 0 To DataColl.RowCount - 2
                VName(0) = LSet("", 4)
                VName(1) = LSet("", 13)
                VName(2) = RSet("", 7)
                VName(3) = RSet("", 14)
                VName(4) = RSet("", 10)
                VName(5) = RSet("", 10)
                Prt = Trim(DataColl(0, 0).Value & "")
                VName(6) = RSet(Trim(DataColl.Item("Details", B).Value & ""), 32)
                ' Rows marked "R" print their amount negated, so 500 shows as -500.00, and a
                ' "CASH" detail is renamed "TO PAY". On other rows "CASH" becomes "CASH RECEIVED"
                ' and the amount text is printed as stored, not reformatted.
                If UCase(Trim(DataColl.Item("RecIss", B).Value & "")) = "R" Then
                    If UCase(Trim(VName(6))) = "CASH" Then
                        VName(6) = RSet("TO PAY", 32)
                        VName(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", B).Value & "")) * -1, "0.00"), 13)
                    Else
                        VName(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", B).Value & "")) * -1, "0.00"), 13)
                    End If
                Else
                    If UCase(Trim(VName(6))) = "CASH" Then
                        VName(6) = RSet("CASH RECEIVED", 32)
                    End If
                    VName(7) = RSet(Trim(DataColl.Item("Amounts", B).Value & ""), 13)
                End If

                Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(6) & " " & VName(7)
                yPos += 1
                Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
            Next

            ' Cleared after printing, so a later print that leaves the flag unset skips the
            ' purchase section.
            PURCHASE = False
        Else
            ' With no purchase section, the payment rows follow the sales section directly, using
            ' the same layout and sign rules as above.
            For B As Integer = 0 To DataColl.RowCount - 2
                VName(0) = LSet("", 4)
                VName(1) = LSet("", 13)
                VName(2) = RSet("", 7)
                VName(3) = RSet("", 14)
                VName(4) = RSet("", 10)
                VName(5) = RSet("", 10)
                Prt = Trim(DataColl(0, 0).Value & "")
                VName(6) = RSet(Trim(DataColl.Item("Details", B).Value & ""), 32)
                If UCase(Trim(DataColl.Item("RecIss", B).Value & "")) = "R" Then
                    If UCase(Trim(VName(6))) = "CASH" Then
                        VName(6) = RSet("TO PAY", 32)
                        VName(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", B).Value & "")) * -1, "0.00"), 13)
                    Else
                        VName(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", B).Value & "")) * -1, "0.00"), 13)
                    End If
                Else
                    If UCase(Trim(VName(6))) = "CASH" Then
                        VName(6) = RSet("CASH RECEIVED", 32)
                    End If
                    VName(7) = RSet(Trim(DataColl.Item("Amounts", B).Value & ""), 13)
                End If

                Prt = VName(0) & " " & VName(1) & " " & VName(2) & " " & VName(3) & " " & VName(6) & " " & VName(7)
                yPos += 1
                Fnt = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, Fnt, Brushes.Black, xPos + 5, yPos * 20 + PrintText)
            Next
        End If
        yPos = 52
        ' Reaching this line means the whole bill fit, so the print job ends after this page.
        e.HasMorePages = False
    End Sub
End Class
