' Prints an order or estimate bill as fixed-width text lines to file number 1, closes that file,
' and then, unless LazerPrint is set, runs a batch file that types SKBill.txt to the Prn device.
' DetailsPrint walks the DataSalView grid row by row. Issue rows use the sales layout and receipt
' rows use the purchase layout, and running sums are kept both in locals and in form-level fields
' such as PrnAmount, PrnTotal, PrnTax and PrnDiscount. After the rows it prints the amount,
' discount, tax and net lines, then the DataColl payment rows, then a balance by weight or by
' amount. Colmn counts printed lines; when it reaches 17 the code emits a form feed, calls
' CompanyHead and restarts the count. File 1 must already be open for output when this is called.
Imports System.Drawing.Image
Imports System.Drawing.Printing

Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads StartLine, SALES, PURCHASE, AdvWt, AdvAmt, PrnRndOff and conset from the form, and
    ''' leaves StartLine advanced by one for each grid row visited. PrnAmount, PrnTotal and PrnTax
    ''' are added to but never cleared here, so any value they hold on entry is carried into the
    ''' printed totals. PrnDiscount is the only one reset.
    ''' </summary>
    Private Sub DetailsPrint()
        Dim Str1, Spnd, StWt, StAmt, StDia, StHM As String
        Dim SPc, SOAmt As Double
        Dim M, I, Colmn As Integer
        ' Locals start at zero. TotDisc collects the same sum as PrnDiscount but is never cleared,
        ' so the weight summary at the end still sees the discount after PrnDiscount is reset
        ' following its own line.
        Dim TAmt, TWt, TotAmt, TotWt, TotMc, CFix, FixAmt, MKAMT, STOAMT, TotVa, DiscAmt, TotDisc As Double
        Dim PrnDetails As String = ""
        ' Prn holds the cells of the line being built. Slots are reused across layouts, so each
        ' branch sets every cell it prints before joining them.
        Dim Prn(10) As String
        Dim StnRem As String = ""
        ' DelRecord sums Pieces of printed sales items and DeliRec sums their NetWeight. TtlLessWt
        ' sums the Weight column. These feed the totals line and the weight summary.
        Dim DelRecord As Double = 0
        Dim DeliRec As Double = 0
        Dim TtlLessWt As Double = 0
        With DataSalView
            PrnDiscount = 0
            ' The loop stops at RowCount - 2, so the grid's last row is left out. StartLine moves
            ' in step with M, so inside the loop StartLine equals M.
            For M = StartLine To .RowCount - 2
                ' Remarks are read up front so either layout can print them as an indented line
                ' under the row.
                StnRem = .Item("Remarks", M).Value & ""
                ' The sales layout applies only when SALES is set and PURCHASE is not. Receipt
                ' rows ("R") are skipped here and summed further down instead.
                If SALES = True And PURCHASE = False Then
                    If UCase(Trim(.Item("RecIss", M).Value & "")) <> "R" Then
                        ' An empty StoneCalc marks a metal item. "P", "C" and "G" select the stone
                        ' layouts below, and any other value prints nothing.
                        If Trim(.Item("StoneCalc", M).Value & "") = "" Then
                            PrnDetails = Trim(.Item(0, StartLine).Value & "")
                            Prn(0) = LSet(Trim(.Item("TagID", M).Value & ""), 10)
                            Prn(1) = LSet(Trim(.Item("ItemName", M).Value & ""), 27)
                            ' Pieces always shows one decimal, so an empty cell prints 0.0 rather
                            ' than a blank.
                            Prn(2) = RSet(Format(Val(Trim(.Item("Pieces", M).Value & "")), "0.0"), 7)
                            DelRecord = Val(DelRecord) + Val(Trim(.Item("Pieces", M).Value & ""))
                            Prn(3) = RSet(IIf(Trim(.Item("Weight", M).Value & "") = "", "", Trim(.Item("Weight", M).Value & "")), 10)
                            ' For the listed company codes, the wastage cell shows the Wastage
                            ' value, or a blank when it is zero. For other codes a nonzero WasPer
                            ' wins and prints as a percentage (WasPer 8 gives "      8%" in 8
                            ' columns); otherwise the raw Wastage text is used.
                            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                                Prn(4) = RSet(IIf(Val(Trim(.Item("Wastage", M).Value & "")) = 0, "", Trim(.Item("Wastage", M).Value & "")), 8)
                            ElseIf (Val(.Item("WasPer", M).Value & "")) <> 0 Then
                                Prn(4) = RSet(Val(.Item("WasPer", M).Value & "") & "%", 8)
                            Else
                                Prn(4) = RSet(IIf(Trim(.Item("Wastage", M).Value & "") = "", "", Trim(.Item("Wastage", M).Value & "")), 8)
                            End If

                            ' The making charge first prints as a whole number. It is then
                            ' replaced by the per-unit rate from the first nonzero of MCPCS, MCGM,
                            ' MCFIX and MCPER, in that order. For example, MakCharge 1200 with
                            ' MCPCS 0 and MCGM 300 prints "@300.00"; if all four are zero, the
                            ' whole-number total stays.
                            Prn(6) = RSet(IIf(Val(Trim(.Item("MakCharge", M).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", M).Value & "")), "0")), 11)
                            If Val(.Item("MakCharge", M).Value & "") <> 0 Then
                                If Val(.Item("MCPCS", M).Value & "") <> 0 Then
                                    Prn(6) = RSet("@" & Format(Val(.Item("MCPCS", M).Value & ""), "0.00"), 11)
                                ElseIf Val(.Item("MCGM", M).Value & "") <> 0 Then
                                    Prn(6) = RSet("@" & Format(Val(.Item("MCGM", M).Value & ""), "0.00"), 11)
                                ElseIf Val(.Item("MCFIX", M).Value & "") <> 0 Then
                                    Prn(6) = RSet("@" & Format(Val(.Item("MCFIX", M).Value & ""), "0.00"), 11)
                                ElseIf Val(.Item("MCPER", M).Value & "") <> 0 Then
                                    Prn(6) = RSet("@" & Format(Val(.Item("MCPER", M).Value & ""), "0.00") & "%", 11)
                                End If
                            End If

                            Prn(5) = RSet(IIf(Val(Trim(.Item("Rate", M).Value & "")) = 0, "", Val(Trim(.Item("Rate", M).Value & ""))), 6)
                            ' The amount cell shows Amount plus Discount, the value before
                            ' discount, with the discount appearing later on its own line. For
                            ' example, Amount 9500 and Discount 500 print 10000.00.
                            Prn(7) = RSet(IIf((Val(Trim(.Item("Amount", M).Value & "")) + Val(Trim(.Item("Discount", M).Value & ""))) = 0, "", Format((Val(Trim(.Item("Amount", M).Value & ""))) + Val(Trim(.Item("Discount", M).Value & "")), "0.00")), 10)

                            PrnDiscount = PrnDiscount + Val(Trim(.Item("Discount", M).Value & ""))
                            TotDisc = TotDisc + Val(Trim(.Item("Discount", M).Value & ""))
                            ' PrnAmount sums the same pre-discount figure shown on each row, so
                            ' the Amount line equals the total of the printed amount column.
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", M).Value & "")) + Val(Trim(.Item("Discount", M).Value & ""))
                            ' TotVa gathers the charges later printed as VA: making, hallmark,
                            ' stone, diamond and OTHERS. Only the weight summary at the end reads
                            ' it.
                            TotVa = Val(TotVa) + Val(Trim(.Item("MakCharge", M).Value & "")) + Val(Trim(.Item("HM", M).Value & "")) + Val(Trim(.Item("StoneAmt", M).Value & "")) + Val(Trim(.Item("DiamondAmt", M).Value & "")) + Val(.Item("OTHERS", M).Value & "")
                            ' TotWt adds Wastage as a number, so a row with only a WasPer
                            ' percentage and an empty Wastage adds zero.
                            TotWt = Val(TotWt) + Val(Trim(.Item("Wastage", M).Value & ""))
                            TtlLessWt = Val(TtlLessWt) + Val(Trim(.Item("Weight", M).Value & ""))
                            DeliRec = Val(DeliRec) + Val(Trim(.Item("NetWeight", M).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", M).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", M).Value & ""))

                            ' Each item adds one to Colmn even though the two PrintLine calls
                            ' below print two lines.
                            Colmn = Colmn + 1
                            PrnDetails = Prn(1) & Prn(2) & Prn(7)

                            ' The first line holds name(27), pieces(7) and amount(10). The second
                            ' line puts weight(10), wastage(8) and making charge(11) beneath it.
                            PrintLine(1, Chr(27) & Chr(18) & PrnDetails)
                            PrintLine(1, Prn(3) & Prn(4) & Prn(6))

                            ' The detail line prints only when less weight, stone, diamond or
                            ' hallmark figures are present, and each part appears only when its
                            ' own value is nonzero.
                            If Val(Trim(.Item("LessWeight", M).Value & "")) + Val(Trim(.Item("StoneAmt", M).Value & "")) + Val(Trim(.Item("DiamondAmt", M).Value & "")) + Val(Trim(.Item("HM", M).Value & "")) <> 0 Then

                                ' One company code suppresses this detail line; the page check
                                ' below still runs.
                                If UCase(Trim(conset.compcode)) = "SRILJ" Then
                                Else
                                    Colmn = Colmn + 1
                                    PrintLine(1, Space(3) & IIf(Val(Trim(.Item("LessWeight", M).Value & "")) = 0, "", "LessWt :" & Val(Trim(.Item("LessWeight", M).Value & ""))) & " " & IIf(Val(Trim(.Item("HM", M).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", M).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", M).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", M).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", M).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", M).Value & ""))))

                                End If
                                ' 5 + 12 is the line count that ends a page. On reaching it,
                                ' Chr(12) (form feed) is printed and CompanyHead is called before
                                ' counting restarts from zero.
                                If Colmn >= 5 + 12 Then
                                    PrintLine(1, Chr(12))
                                    CompanyHead()
                                    Colmn = 0
                                End If
                            End If
                            ' Remarks print indented by three spaces and count as one line toward
                            ' the page.
                            If Trim(StnRem) <> "" Then
                                Colmn = Colmn + 1
                                PrintLine(1, Space(3) & Trim(StnRem))
                            End If
                            If Colmn >= 5 + 12 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                Colmn = 0
                            End If
                        ElseIf Trim(.Item("StoneCalc", M).Value & "") = "P" Then
                            Prn(0) = LSet(.Item("ItemName", M).Value & "", 9)
                            ' This named charge row has no quantity or rate, so both cells are
                            ' blank padding of the same width.
                            If UCase(Trim(.Item("ItemName", M).Value & "")) = "IGI CHARGES" Then
                                Prn(1) = RSet("", 9)
                                Prn(2) = RSet("", 8)
                            Else
                                ' Quantity is pieces with one decimal. When pieces is zero it
                                ' falls back to stone weight with a "G" prefix and three decimals,
                                ' so stnwt 1.25 prints "G1.250".
                                Prn(1) = RSet(IIf(Val(.Item("Pieces", M).Value & "") = 0, IIf(Val(.Item("stnwt", M).Value & "") = 0, "", "G" & Format(Val(.Item("stnwt", M).Value & ""), "0.000")), Format(Val(.Item("Pieces", M).Value & ""), "0.0")), 9)
                                Prn(2) = RSet(IIf(Val(.Item("Rate", M).Value & "") = 0, "", Format(Val(.Item("Rate", M).Value & ""), "0")), 8)
                            End If
                            Prn(4) = RSet(IIf(Val(.Item("Amount", M).Value & "") = 0, "", Format(Val(.Item("Amount", M).Value & ""), "0.00")), 11)
                            PrintLine(1, Prn(0) & Prn(1) & Prn(2) & Prn(4))
                        ElseIf Trim(.Item("StoneCalc", M).Value & "") = "C" Then
                            ' "C" rows take two lines: name and amount first, then pieces and
                            ' carat weight packed into 18 columns followed by the rate, for
                            ' example "Pcs 12 Ct 0.450".
                            Prn(0) = LSet(.Item("ItemName", M).Value, 9)
                            Prn(1) = RSet("", 9)
                            Prn(2) = RSet("", 8)
                            Prn(4) = RSet(IIf(Val(.Item("Amount", M).Value & "") = 0, "", Format(Val(.Item("Amount", M).Value & ""), "0.00")), 11)
                            PrintLine(1, Prn(0) & Prn(1) & Prn(2) & Prn(4))

                            PrintLine(1, LSet(IIf(Val(.Item("Pieces", M).Value & "") = 0, "", "Pcs " & Val(.Item("Pieces", M).Value & "") & " ") & IIf(Val(.Item("DiaWtCt", M).Value & "") = 0, "", "Ct " & Format(Val(.Item("DiaWtCt", M).Value & ""), "0.000")), 18) & RSet(IIf(Val(.Item("Rate", M).Value & "") = 0, "", Format(Val(.Item("Rate", M).Value & ""), "0")), 8))
                        ElseIf Trim(.Item("StoneCalc", M).Value & "") = "G" Then
                            ' "G" rows always show the stone weight with a "G" prefix, never
                            ' pieces.
                            Prn(0) = LSet(.Item("ItemName", M).Value, 9)
                            Prn(1) = RSet(IIf(Val(.Item("stnwt", M).Value & "") = 0, "", "G" & Format(Val(.Item("stnwt", M).Value & ""), "0.000")), 9)
                            Prn(2) = RSet(IIf(Val(.Item("Rate", M).Value & "") = 0, "", Format(Val(.Item("Rate", M).Value & ""), "0")), 8)
                            Prn(4) = RSet(IIf(Val(.Item("Amount", M).Value & "") = 0, "", Format(Val(.Item("Amount", M).Value & ""), "0.00")), 11)
                            PrintLine(1, Prn(0) & Prn(1) & Prn(2) & Prn(4))
                        End If
                    End If
                End If
                ' Receipt rows are summed in every mode. TotAmt, the sum of their Total, is later
                ' printed as the Purchase deduction.
                If UCase(Trim(.Item("RecIss", M).Value & "")) = "R" Then
                    TAmt = Val(TAmt) + Val(Trim(.Item("Amount", M).Value & ""))
                    TotAmt = Val(TotAmt) + Val(Trim(.Item("Total", M).Value & ""))
                    TotMc = Val(TotMc) + Val(Trim(.Item("Tax", M).Value & ""))
                End If

                ' The purchase layout prints only receipt rows, one line each.
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", M).Value & "")) = "R" Then
                        PrnDetails = Trim(.Item(0, StartLine).Value & "")
                        ' Because StartLine equals M here, the serial is the grid row number plus
                        ' one.
                        Prn(0) = LSet(CStr(StartLine + 1), 3)
                        Prn(1) = LSet(Trim(.Item("ItemName", M).Value & ""), 27)
                        Prn(2) = RSet(Format(Val(Trim(.Item("Pieces", M).Value & "")), "0.0"), 7)
                        Prn(3) = RSet(IIf(Trim(.Item("Weight", M).Value & "") = "", "", Trim(.Item("Weight", M).Value & "")), 9)
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            ' For the listed codes, a zero Wastage falls back to LessWeight in
                            ' this layout.
                            Prn(4) = RSet(IIf(Val(Trim(.Item("Wastage", M).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", M).Value & "")) = 0, "", Trim(.Item("LessWeight", M).Value & "")), Trim(.Item("Wastage", M).Value & "")), 8)
                        ElseIf (Val(.Item("WasPer", M).Value & "")) <> 0 Then
                            Prn(4) = RSet(Val(.Item("WasPer", M).Value & "") & "%", 8)
                        Else
                            Prn(4) = RSet(IIf(Trim(.Item("Wastage", M).Value & "") = "", "", Trim(.Item("Wastage", M).Value & "")), 8)
                        End If
                        Prn(6) = RSet(IIf(Val(Trim(.Item("MakCharge", M).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", M).Value & "")), "0")), 7)
                        Prn(5) = RSet(IIf(Val(Trim(.Item("Rate", M).Value & "")) = 0, "", Val(Trim(.Item("Rate", M).Value & ""))), 6)
                        Prn(7) = RSet(IIf(Val(Trim(.Item("Amount", M).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", M).Value & "")), "0.00")), 11)
                        ' Purchase line layout: serial(3), name(27), pieces(7), weight(9),
                        ' wastage(8), then a space, rate(6), a space, making(7) and amount(11).
                        Str1 = Prn(0) & Prn(1) & Prn(2) & Prn(3) & Prn(4) & " " & Prn(5) & " " & Prn(6) & Prn(7)
                        ' Purchase rows add Amount with no discount, unlike the sales layout.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", M).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", M).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", M).Value & ""))
                        Colmn = Colmn + 1
                        PrintLine(1, Chr(27) & Chr(18) & Str1)
                        If Colmn >= 5 + 12 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            Colmn = 0
                        End If
                        ' The hallmark, stone and diamond line prints only when their sum is
                        ' nonzero. Less weight is not part of it here, unlike the sales detail
                        ' line.
                        If Val(Trim(.Item("StoneAmt", M).Value & "")) + Val(Trim(.Item("DiamondAmt", M).Value & "")) + Val(Trim(.Item("HM", M).Value & "")) = 0 Then
                        Else
                            Colmn = Colmn + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", M).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", M).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", M).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", M).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", M).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", M).Value & ""))))
                            If Colmn >= 5 + 12 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                Colmn = 0
                            End If
                        End If
                        If Trim(StnRem) <> "" Then
                            Colmn = Colmn + 1
                            PrintLine(1, Space(3) & Trim(StnRem))
                            If Colmn >= 5 + 12 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                Colmn = 0
                            End If
                        End If
                    End If
                End If
                ' StartLine advances once per row in every mode, so afterwards it points past the
                ' last row read.
                StartLine = StartLine + 1
            Next M
        End With

        ' Colmn is increased here even when the totals line below does not print.
        Colmn = Colmn + 1
        ' The totals line puts the weight sum in the first 10 columns and, after 17 spaces, the
        ' piece count at column 27. This lines up with the weight cell of the second item line and
        ' the pieces cell of the first.
        If Val(TtlLessWt) <> 0 Or Val(DelRecord) <> 0 Then
            PrintLine(1, "--------------------------------------------")
            Prn(1) = RSet(Format(Val(TtlLessWt), "0.000"), 10)
            Prn(2) = RSet(Format(Val(DelRecord), "0.0"), 7)
            PrintLine(1, Chr(27) & Chr(18) & Prn(1) & Space(17) & Prn(2))
        End If
        PrintLine(1, "--------------------------------------------")
        ' Amount line: 23 spaces + label(10) + value(11) = 44 characters, the width of the dash
        ' rule. Every later summary line uses this same shape.
        Prn(6) = LSet("Amount", 10)
        Prn(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        Colmn = Colmn + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(23) & Prn(6) & Prn(7))
        ' The Discount line prints only when some sales row carried a discount.
        If Val(PrnDiscount) <> 0 Then
            Prn(0) = LSet("", 4)
            Prn(1) = LSet("", 24)
            Prn(2) = RSet("", 7)
            Prn(3) = RSet("", 14)
            Prn(4) = RSet("", 10)
            Prn(5) = RSet("", 10)
            Prn(6) = LSet("Discount", 10)
            Prn(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            Str1 = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)

            Colmn = Colmn + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(23) & Prn(6) & Prn(7))
            If Colmn >= 5 + 12 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                Colmn = 0
            End If
            ' PrnDiscount is cleared after printing, so it reads zero in the net and Purchase
            ' figures below whenever a discount line was printed. TotDisc keeps the sum.
            PrnDiscount = 0
        End If

        ' GST prints only when tax was summed. The Total block that follows only fills Prn cells.
        If Val(PrnTax) <> 0 Then
            Prn(0) = LSet("", 4)
            Prn(1) = LSet("", 24)
            Prn(2) = RSet("", 7)
            Prn(3) = RSet("", 14)
            Prn(4) = RSet("", 10)
            Prn(5) = RSet("", 10)
            Prn(6) = LSet("GST", 10)
            Prn(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            Str1 = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)
            Colmn = Colmn + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(23) & Prn(6) & Prn(7))
            If Colmn >= 5 + 12 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                Colmn = 0
            End If

            Prn(0) = LSet("", 4)
            Prn(1) = LSet("", 24)
            Prn(2) = RSet("", 7)
            Prn(3) = RSet("", 14)
            Prn(4) = RSet("", 10)
            Prn(5) = RSet("", 10)
            Prn(6) = LSet("Total", 10)
            Prn(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            Str1 = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)

        End If
        Colmn = Colmn + 1
        PrintLine(1, "--------------------------------------------")
        Str1 = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)

        Prn(0) = LSet("", 4)
        Prn(1) = LSet("", 24)
        Prn(2) = RSet("", 7)
        Prn(3) = RSet("", 14)
        Prn(4) = RSet("", 10)
        Prn(5) = RSet("", 10)
        Prn(6) = LSet("", 10)
        ' The net figure has a blank label: PrnTotal + PrnRndOff - PrnDiscount, left blank when
        ' the result is zero. For example, PrnTotal 10300, PrnRndOff 0.40 and PrnDiscount 0 print
        ' 10300.40.
        Prn(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 11)
        Str1 = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)
        Colmn = Colmn + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(23) & Prn(6) & Prn(7))

        SPc = 0
        SOAmt = 0
        ' This part runs only when not in purchase mode. SPc and SOAmt are zeroed just above so
        ' the payment loop starts from nothing.
        If PURCHASE = False Then
            ' When receipts exist, this prints Purchase = TotAmt, a rule, then PrnTotal +
            ' PrnRndOff - (PrnDiscount + TotAmt). For example, 10300.40 with TotAmt 4000 gives
            ' 6300.40.
            If Val(TotAmt) <> 0 Then
                Prn(0) = LSet("", 4)
                Prn(1) = LSet("", 24)
                Prn(2) = RSet("", 7)
                Prn(3) = RSet("", 14)
                Prn(4) = RSet("", 10)
                Prn(5) = RSet("", 10)
                Prn(6) = LSet("Purchase", 10)
                Prn(7) = RSet(IIf(Val(TotAmt) = 0, "", Format(Val(TotAmt), "0.00")), 11)
                Str1 = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)
                Colmn = Colmn + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(23) & Prn(6) & Prn(7))
                If Colmn >= 5 + 12 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    Colmn = 0
                End If

                Prn(6) = LSet("", 10)
                Prn(7) = RSet("-----------", 11)
                Colmn = Colmn + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(23) & Prn(6) & Prn(7))
                If Colmn >= 5 + 12 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    Colmn = 0
                End If
                Str1 = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)
                Prn(0) = LSet("", 4)
                Prn(1) = LSet("", 24)
                Prn(2) = RSet("", 7)
                Prn(3) = RSet("", 14)
                Prn(4) = RSet("", 10)
                Prn(5) = RSet("", 10)
                Prn(6) = LSet("", 10)
                Prn(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(TotAmt)) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(TotAmt)), "0.00")), 11)
                Str1 = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)
                Colmn = Colmn + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(23) & Prn(6) & Prn(7))
                If Colmn >= 5 + 12 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    Colmn = 0
                End If
                Prn(6) = LSet("", 10)
                Prn(7) = RSet("-----------", 11)
                Colmn = Colmn + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(23) & Prn(6) & Prn(7))
                If Colmn >= 5 + 12 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    Colmn = 0
                End If
            Else
                ' Without receipts, only the closing rule is printed.
                Prn(6) = LSet("", 10)
                Prn(7) = RSet("-----------", 11)
                Colmn = Colmn + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(23) & Prn(6) & Prn(7))
                If Colmn >= 5 + 12 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    Colmn = 0
                End If
            End If
            ' Payment rows come from DataColl and, like the main grid, stop at RowCount - 2.
            With DataColl
                For M = 0 To .RowCount - 2
                    ' Details is cut or padded to 7 characters, so "PURCHASE" becomes "PURCHAS",
                    ' which is the text the skip test below compares.
                    Prn(0) = LSet(Trim(.Item("Details", M).Value & ""), 7)

                    ' Receipt rows sum into SPc. Other rows sum into SOAmt, except ORDER issue
                    ' rows, which print as an advance but are not added to SOAmt.
                    If UCase(Trim(.Item("RecIss", M).Value & "")) = "R" Then
                        SPc = Val(SPc) + Val(Trim(.Item("Amounts", M).Value & ""))
                    Else
                        If UCase(Trim(Prn(0))) = "ORDER" And UCase(Trim(.Item("RecIss", M).Value & "")) = "I" Then
                        Else
                            SOAmt = Val(SOAmt) + Val(Trim(.Item("Amounts", M).Value & ""))
                        End If
                    End If

                    PrnDetails = Trim(.Item(0, 0).Value & "")
                    If UCase(Trim(.Item("RecIss", M).Value & "")) = "R" Then
                        ' Receipt amounts print negated, so 2500 shows as -2500.00.
                        Prn(1) = RSet(IIf(Val(Trim(.Item("Amounts", M).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", M).Value & "")) * -1, "0.00")), 11)
                    Else
                        Prn(1) = RSet(IIf(Val(Trim(.Item("Amounts", M).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", M).Value & "")), "0.00")), 11)
                    End If
                    PrnDetails = Prn(0) & " " & Prn(1)

                    ' PURCHAS rows and ORDER receipt rows are summed above but never printed.
                    If UCase(Trim(Mid(Prn(0), 1, 7))) = "PURCHAS" Then
                    Else
                        If UCase(Trim(Prn(0))) = "ORDER" And UCase(Trim(.Item("RecIss", M).Value & "")) = "R" Then
                        Else
                            ' ORDER issue rows print under the label ADVANCE.
                            If UCase(Trim(Prn(0))) = "ORDER" And UCase(Trim(.Item("RecIss", M).Value & "")) = "I" Then
                                Prn(0) = LSet(Trim("ADVANCE"), 7)
                            End If
                            ' Here the page check runs before printing, so a full page breaks
                            ' ahead of the next payment line rather than after the previous one.
                            If Colmn >= 5 + 12 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                Colmn = 0
                            End If
                            Colmn = Colmn + 1
                            ' 26 spaces + 7 + 11 = 44 columns, so the right edge matches the
                            ' summary lines.
                            PrintLine(1, Chr(27) & Chr(18) & Space(26) & Prn(0) & Prn(1))
                        End If
                    End If
                Next M
                ' For the ORDER BOOKING view, Balance is PrnTotal - SOAmt, printed from column 62.
                ' For example, a 25000 total with 5000 paid gives 20000.00.
                If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    If Val(PrnTotal) - Val(SOAmt) <> 0 Then
                        Colmn = Colmn + 1
                        Prn(0) = LSet("Balance", 7)
                        Prn(1) = RSet(Format(Val(PrnTotal) - Val(SOAmt), "0.00"), 11)

                        PrintLine(1, Chr(27) & Chr(18) & Space(62) & Prn(0) & Prn(1))

                    End If
                End If
            End With
        End If
        ' The weight summary prints only when both an advance weight and a delivered net weight
        ' exist. Otherwise the money-advance summary may print instead.
        If Val(AdvWt) <> 0 And Val(DeliRec) <> 0 Then
            PrintLine(1, "")
            ' Delivery weight is net weight plus wastage, and balance weight subtracts AdvWt. For
            ' example, DeliRec 20.000, TotWt 1.500 and AdvWt 10.000 give a delivery of 21.500 and
            ' a balance of 11.500.
            PrintLine(1, "Delivery Wt : " & RSet(Format(Val(DeliRec) + Val(TotWt), "0.000"), 14))

            PrintLine(1, "Advance  Wt : " & RSet(Format(Val(AdvWt), "0.000"), 14))
            PrintLine(1, "----------------------------")
            PrintLine(1, "Balance  Wt : " & RSet(Format(Val(DeliRec) + Val(TotWt) - Val(AdvWt), "0.000"), 14))
            ' The rate comes from GRate of the first grid row only. None of these summary lines
            ' touch Colmn or the page check.
            PrintLine(1, "Rate        : " & RSet(Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00"), 14))
            PrintLine(1, "----------------------------")
            ' Amount is the rate rounded to 2 decimals times the balance weight rounded to 3, each
            ' rounded through Format and then Val. For example, 6000.00 x 11.500 = 69000.00.
            PrintLine(1, "Amount      : " & RSet(Format((Val(Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")) * Val(Format((Val(DeliRec) + Val(TotWt) - Val(AdvWt)), "0.000"))), "0.00"), 14))
            If Val(TotVa) <> 0 Then
                PrintLine(1, "VA          : " & RSet(Format(Val(TotVa), "0.00"), 14))
                If Val(TotDisc) <> 0 Then
                    PrintLine(1, "Discount    : " & RSet(Format(Val(TotDisc), "0.00"), 14))
                End If
                PrintLine(1, "----------------------------")
                ' This Total adds TotVa minus TotDisc to the amount, so 69000 + 3000 - 500 =
                ' 71500.00.
                PrintLine(1, "Total       : " & RSet(Format(Val(Val(Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")) * Val(Format((Val(DeliRec) + Val(TotWt) - Val(AdvWt)), "0.000"))) + Val(Format((Val(TotVa) - Val(TotDisc)), "0.00")), "0.00"), 14))
            Else
                If Val(TotDisc) <> 0 Then
                    PrintLine(1, "Discount    : " & RSet(Format(Val(TotDisc), "0.00"), 14))
                End If
            End If
            If Val(PrnTax) <> 0 Then
                PrintLine(1, "Tax         : " & RSet(Format(Val(PrnTax), "0.00"), 14))
            End If
            PrintLine(1, "----------------------------")
            ' The final total adds tax to the same sum. TotDisc is subtracted here even when no VA
            ' line was printed.
            PrintLine(1, "Total       : " & RSet(Format(Val(Val(Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")) * Val(Format((Val(DeliRec) + Val(TotWt) - Val(AdvWt)), "0.000"))) + Val(Format((Val(TotVa) - Val(TotDisc)), "0.00")) + Val(Format(Val(PrnTax), "0.00")), "0.00"), 14))
            PrintLine(1, "----------------------------")
        Else
            ' Balance Amt = (PrnTotal - SOAmt) - (AdvAmt + TotAmt). SOAmt is zero in purchase mode
            ' because the payment loop runs only otherwise.
            If Val(AdvAmt) <> 0 Then
                PrintLine(1, "")
                PrintLine(1, "Advance Amt : " & RSet(Format(Val(AdvAmt), "0.00"), 14))
                PrintLine(1, "----------------------------")
                PrintLine(1, "Balance Amt : " & RSet(Format(Val(Val(PrnTotal) - Val(SOAmt)) - Val(Val(AdvAmt) + Val(TotAmt)), "0.00"), 14))
                PrintLine(1, "----------------------------")

            End If
        End If

        ' File number 1 is reused just below to write the batch file, so it has to be closed
        ' first.
        FileClose(1)
        ' The batch is written only if it is absent, so an existing SKBill.Bat in SKCurDir is used
        ' as it stands. The written batch types SKBill.txt to the Prn device and exits.
        If Dir(conset.SKCurDir & "\SKBill.Bat") = "" Then
            FileOpen(1, conset.SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If

        ' When LazerPrint is set, the batch is not run. Shell starts it without waiting, so this
        ' method returns while the copy runs.
        If LazerPrint = False Then
            Shell("""" & conset.SKCurDir & "\SKBill.Bat""")
        End If
    End Sub
End Class
