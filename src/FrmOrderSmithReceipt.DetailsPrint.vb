Partial Public Class FrmOrderSmithReceipt
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Writes the body of the receipt to file number 1, which must already be open, then closes it
    ''' and sends it to the printer. StartLine and the Prn totals are shared fields: StartLine is
    ''' advanced here, and PrnAmount, PrnTotal and PrnTax are only added to, so callers set their
    ''' starting values.
    ''' </summary>
    Private Sub DetailsPrint()
        Dim J As Integer, K As Double, L As Double, M As Double, I As Integer
        Dim PrnRemark As String, ColPos(10) As String, ExScr As String = ""
        PrnRemark = "" : ColPos(0) = 0 : K = 0 : L = 0 : M = 0 : I = 0
        With DataSalView
            ' Discount and added weight restart at zero on each call, unlike PrnAmount, PrnTotal
            ' and PrnTax.
            PrnDiscount = 0 : PrnAddWt = 0
            ' Runs one short of RowCount, so the grid's last row is never read. StartLine moves in
            ' step with J, and StartLine + 1 is the printed serial number.
            For J = StartLine To .RowCount - 2
                ' The row's remark prints later as its own indented line when it is not blank.
                ExScr = .Item("Remarks", J).Value & ""
                ' Sales rows print only when SALES is set and PURCHASE is not, and R rows are left
                ' to the purchase block below.
                If SALES = True And PURCHASE = False Then
                    If UCase(Trim(.Item("RecIss", J).Value & "")) <> "R" Then
                        PrnRemark = Trim(.Item(0, StartLine).Value & "")
                        ' The serial number is StartLine + 1 padded to 3, so the first row prints
                        ' as "1" followed by two spaces.
                        ColPos(0) = LSet(StartLine + 1, 3)
                        ColPos(1) = LSet(Trim(.Item("ItemName", J).Value & ""), 25)
                        ' Pieces print with one decimal, right-aligned in 7 columns, so 2 becomes
                        ' "    2.0".
                        ColPos(2) = RSet(Format(Val(Trim(.Item("Pieces", J).Value & "")), "0.0"), 7)
                        ' The item amount is shown gross, as Amount plus Discount. For example,
                        ' 950 + 50 prints 1000.00, and the 50 goes to PrnDiscount for the separate
                        ' DISC line.
                        ColPos(3) = RSet(IIf(Val(Val(.Item("Amount", J).Value & "") + Val(.Item("Discount", J).Value & "")) = 0, "", Format(Val(.Item("Amount", J).Value & "") + Val(.Item("Discount", J).Value & ""), "0.00")), 9)
                        ' For these company codes wastage prints as its raw value. For all other
                        ' codes, a nonzero WasPer prints as a percentage instead.
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            ' For listed codes a nonzero wastage prints as its raw text, e.g.
                            ' "0.400" right-aligned in 8 columns.
                            ColPos(4) = RSet(IIf(Val(Trim(.Item("Wastage", J).Value & "")) = 0, "", Trim(.Item("Wastage", J).Value & "")), 8)
                        Else
                            If Val(.Item("WasPer", J).Value & "") <> 0 Then
                                ' A nonzero WasPer prints with a percent sign, so 12.5 shows as "
                                ' 12.5%" in 8 columns.
                                ColPos(4) = RSet(Val(.Item("WasPer", J).Value & "") & "%", 8)
                            Else
                                ' With no percentage the wastage text prints as entered, so a
                                ' stored "0" still shows.
                                ColPos(4) = RSet(IIf(Trim(.Item("Wastage", J).Value & "") = "", "", Trim(.Item("Wastage", J).Value & "")), 8)
                            End If
                        End If
                        ColPos(6) = RSet(IIf(Val(Trim(.Item("MakCharge", J).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", J).Value & "")), "0")), 7)

                        ' A zero rate prints blank; otherwise the value goes through Val, so
                        ' 6450.00 prints as 6450.
                        ColPos(5) = RSet(IIf(Val(Trim(.Item("Rate", J).Value & "")) = 0, "", Val(Trim(.Item("Rate", J).Value & ""))), 6)

                        ColPos(7) = RSet(IIf(Val(Trim(.Item("Amount", J).Value & "")) + Val(Trim(.Item("Discount", J).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", J).Value & "")) + Val(Trim(.Item("Discount", J).Value & "")), "0.00")), 11)
                        ' The printed item line is serial (3), name (25), pieces (7) and gross
                        ' amount (9), 44 characters in all.
                        PrnRemark = ColPos(0) & ColPos(1) & ColPos(2) & ColPos(3)
                        ' Discount is summed separately so that the DISC line can show it and the
                        ' net figure can deduct it.
                        PrnDiscount = PrnDiscount + Val(Trim(.Item("Discount", J).Value & ""))
                        ' In this branch PrnAmount sums Pieces, not money. The TOTAL row prints it
                        ' in the pieces column with one decimal.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Pieces", J).Value & ""))
                        ' PrnTotal is summed gross as well, so the net line further down takes
                        ' PrnDiscount back off.
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Amount", J).Value & "")) + Val(Trim(.Item("Discount", J).Value & ""))
                        ' Tax is summed for the GST line printed after the totals.
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", J).Value & ""))
                        I = I + 1
                        PrintLine(1, Chr(27) & Chr(18) & PrnRemark)
                        ' Prints net weight, then gross and less weight in brackets, e.g. RecdWt :
                        ' 10.500 (11.000-0.500).
                        PrintLine(1, Chr(27) & Chr(18) & "RecdWt : " & Format(Val(.Item("NetWeight", J).Value & ""), "0.000") & " (" & Format(Val(.Item("Weight", J).Value & ""), "0.000") & "-" & Format(Val(.Item("LessWeight", J).Value & ""), "0.000") & ")")
                        ' PlusWt is the tag gross weight padded to 9, followed by the wastage only
                        ' when it is nonzero, e.g. "PlusWt : 8.250    Was 0.400".
                        PrintLine(1, Chr(27) & Chr(18) & "PlusWt : " & LSet(Format(Val(.Item("TagGrsWeight", J).Value & ""), "0.000"), 9) & IIf(Val(.Item("Wastage", J).Value & "") = 0, "", "Was " & Format(Val(.Item("Wastage", J).Value & ""), "0.000")))
                        ' TotalWt is tag gross weight plus wastage, e.g. 8.250 + 0.400 = 8.650.
                        PrintLine(1, Chr(27) & Chr(18) & "TotalWt: " & LSet(Format(Val(.Item("TagGrsWeight", J).Value & "") + Val(.Item("Wastage", J).Value & ""), "0.000"), 9) & IIf(Val(.Item("MakCharge", J).Value & "") = 0, "", "MC  " & Format(Val(.Item("MakCharge", J).Value & ""), "0.00")) & IIf(Val(.Item("Rate", J).Value & "") = 0, "", " * " & Format(Val(.Item("Rate", J).Value & ""), "0.000")))
                        ' Only rows without a rate add their total weight to PrnAddWt, rounded
                        ' first to three decimals. For example, 8.2504 + 0.4 adds 8.650.
                        If Val(.Item("Rate", J).Value & "") = 0 Then PrnAddWt = Val(PrnAddWt) + Val(Format(Val(.Item("TagGrsWeight", J).Value & "") + Val(.Item("Wastage", J).Value & ""), "0.000"))
                        If Trim(ExScr) <> "" Then I = I + 1 : PrintLine(1, Space(3) & Trim(ExScr))
                        ' After 17 counted lines the page is ejected and the heading reprinted;
                        ' the check runs once per item, after its remark.
                        If I >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            I = 0
                        End If
                    End If
                End If

                ' Every R row adds its Total to L, whatever the mode. When not in purchase mode, L
                ' is the purchase offset printed after the totals.
                If UCase(Trim(.Item("RecIss", J).Value & "")) = "R" Then
                    K = Val(K) + Val(Trim(.Item("Amount", J).Value & ""))
                    L = Val(L) + Val(Trim(.Item("Total", J).Value & ""))
                    M = Val(M) + Val(Trim(.Item("Tax", J).Value & ""))
                End If
                ' Purchase rows print in their own wider layout whenever PURCHASE is set, whatever
                ' SALES holds.
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", J).Value & "")) = "R" Then
                        PrnRemark = Trim(.Item(0, StartLine).Value & "")
                        ColPos(0) = LSet(StartLine + 1, 3)
                        ColPos(1) = LSet(Trim(.Item("ItemName", J).Value & ""), 25)
                        ColPos(2) = RSet(Format(Val(Trim(.Item("Pieces", J).Value & "")), "0.0"), 7)
                        ' In the purchase layout the amount column shows the raw Weight text
                        ' instead of money, padded to 9.
                        ColPos(3) = RSet(IIf(Trim(.Item("Weight", J).Value & "") = "", "", Trim(.Item("Weight", J).Value & "")), 9)

                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            ' For these codes a zero wastage falls back to showing LessWeight.
                            ColPos(4) = RSet(IIf(Val(Trim(.Item("Wastage", J).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", J).Value & "")) = 0, "", Trim(.Item("LessWeight", J).Value & "")), Trim(.Item("Wastage", J).Value & "")), 8)
                        Else
                            If Val(.Item("WasPer", J).Value & "") <> 0 Then
                                ColPos(4) = RSet(Val(.Item("WasPer", J).Value & "") & "%", 8)
                            Else
                                ColPos(4) = RSet(IIf(Trim(.Item("Wastage", J).Value & "") = "", "", Trim(.Item("Wastage", J).Value & "")), 8)
                            End If
                        End If
                        ColPos(6) = RSet(IIf(Val(Trim(.Item("MakCharge", J).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", J).Value & "")), "0")), 7)

                        ColPos(5) = RSet(IIf(Val(Trim(.Item("Rate", J).Value & "")) = 0, "", Val(Trim(.Item("Rate", J).Value & ""))), 6)
                        ColPos(7) = RSet(IIf(Val(Trim(.Item("Amount", J).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", J).Value & "")), "0.00")), 11)
                        ' The purchase line carries every column: 3, 25, 7, 9 and 8, a space, 6, a
                        ' space, then 7 and 11, 78 characters in all.
                        PrnRemark = ColPos(0) & ColPos(1) & ColPos(2) & ColPos(3) & ColPos(4) & " " & ColPos(5) & " " & ColPos(6) & ColPos(7)
                        ' Here PrnAmount sums money, not pieces, and PrnTotal takes the row's
                        ' Total rather than Amount plus Discount.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", J).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", J).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", J).Value & ""))

                        I = I + 1
                        PrintLine(1, Chr(27) & Chr(18) & PrnRemark)
                        ' Seventeen counted lines fill a page. A form feed ejects it, and
                        ' CompanyHead reprints the heading before the count restarts.
                        If I >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            I = 0
                        End If
                        ' An extra line for hallmark, stone and diamond amounts prints when their
                        ' sum is nonzero, and each part shows only if its own value is nonzero,
                        ' e.g. "HallMark :45 Stone Amt:1200".
                        If Val(Trim(.Item("StoneAmt", J).Value & "")) + Val(Trim(.Item("DiamondAmt", J).Value & "")) + Val(Trim(.Item("HM", J).Value & "")) <> 0 Then
                            I = I + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", J).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", J).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", J).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", J).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", J).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", J).Value & ""))))
                            If I >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                I = 0
                            End If
                        End If
                        If Trim(ExScr) <> "" Then
                            I = I + 1 : PrintLine(1, Space(3) & Trim(ExScr))
                            If I >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                I = 0
                            End If
                        End If
                    End If
                End If
                ' StartLine moves with J, so once the loop has run it equals RowCount - 1 and
                ' callers can see how far the grid was printed.
                StartLine = StartLine + 1
            Next J
        End With
        I = I + 1 : PrintLine(1, "---------------------------------------------")
        ColPos(0) = LSet("", 3)
        ' The TOTAL label is followed by the added weight in 9 columns (blank when zero) and 7
        ' spaces, held to 25 so that the pieces total lands under the pieces column, e.g. "TOTAL
        ' 8.650    " plus 7 spaces.
        ColPos(1) = LSet("TOTAL    " & LSet(IIf(Val(PrnAddWt) = 0, "", Format(Val(PrnAddWt), "0.000")), 9) & Space(7), 25)
        ColPos(2) = RSet(Format(Val(PrnAmount), "0.0"), 7)
        ColPos(3) = RSet(Format(Val(PrnTotal), "0.00"), 9)
        PrintLine(1, ColPos(0) & ColPos(1) & ColPos(2) & ColPos(3))
        PrintLine(1, "---------------------------------------------")
        ColPos(6) = LSet("Amount", 7)
        ColPos(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        PrnRemark = ColPos(0) & " " & ColPos(1) & " " & ColPos(2) & " " & ColPos(3) & " " & ColPos(4) & " " & ColPos(5) & " " & ColPos(6) & " " & ColPos(7)
        I = I + 1
        ' A DISC line prints only when the summed discount is nonzero.
        If Val(PrnDiscount) <> 0 Then
            ColPos(0) = LSet("", 4)
            ColPos(1) = LSet("", 24)
            ColPos(2) = RSet("", 7)
            ColPos(3) = RSet("", 14)
            ColPos(4) = RSet("", 10)
            ColPos(5) = RSet("", 10)
            ColPos(6) = LSet("DISC", 7)
            ColPos(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            PrnRemark = ColPos(0) & " " & ColPos(1) & " " & ColPos(2) & " " & ColPos(3) & " " & ColPos(4) & " " & ColPos(5) & " " & ColPos(6) & " " & ColPos(7)
            I = I + 1
            ' Space(62), the 7-wide label and the 11-wide amount together fill 80 columns.
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & ColPos(6) & ColPos(7))
            If I >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                I = 0
            End If
            ' PrnDiscount keeps its value, so the net figures below subtract the discount.
        End If
        ' GST and a Total line print only when some tax was summed, and Total shows PrnTotal as it
        ' stands.
        If Val(PrnTax) <> 0 Then
            ColPos(0) = LSet("", 4)
            ColPos(1) = LSet("", 24)
            ColPos(2) = RSet("", 7)
            ColPos(3) = RSet("", 14)
            ColPos(4) = RSet("", 10)
            ColPos(5) = RSet("", 10)
            ColPos(6) = LSet("GST", 7)
            ColPos(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            PrnRemark = ColPos(0) & " " & ColPos(1) & " " & ColPos(2) & " " & ColPos(3) & " " & ColPos(4) & " " & ColPos(5) & " " & ColPos(6) & " " & ColPos(7)
            I = I + 1
            ' Space(62) pushes the label and amount into the right-hand amount column.
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & ColPos(6) & ColPos(7))
            If I >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                I = 0
            End If
            ColPos(0) = LSet("", 4)
            ColPos(1) = LSet("", 24)
            ColPos(2) = RSet("", 7)
            ColPos(3) = RSet("", 14)
            ColPos(4) = RSet("", 10)
            ColPos(5) = RSet("", 10)
            ColPos(6) = LSet("Total", 7)
            ColPos(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            PrnRemark = ColPos(0) & " " & ColPos(1) & " " & ColPos(2) & " " & ColPos(3) & " " & ColPos(4) & " " & ColPos(5) & " " & ColPos(6) & " " & ColPos(7)
            I = I + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & ColPos(6) & ColPos(7))
            If I >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                I = 0
            End If
        End If
        ColPos(6) = LSet("", 7)
        ColPos(7) = RSet("-----------", 11)
        I = I + 1
        ' A dashed rule sits over the net figure in the same right-hand position.
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & ColPos(6) & ColPos(7))
        PrnRemark = ColPos(0) & " " & ColPos(1) & " " & ColPos(2) & " " & ColPos(3)
        ColPos(0) = LSet("", 4)
        ColPos(1) = LSet("", 24)
        ColPos(2) = RSet("", 7)
        ColPos(3) = RSet("", 14)
        ColPos(4) = RSet("", 10)
        ColPos(5) = RSet("", 10)
        ColPos(6) = LSet("", 7)
        ' The net figure is PrnTotal + PrnRndOff - PrnDiscount, e.g. 1000 + 0.25 - 50 = 950.25.
        ' PrnRndOff is not set here, so its value comes from the caller, and a zero result prints
        ' blank.
        ColPos(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 11)
        PrnRemark = ColPos(0) & " " & ColPos(1) & " " & ColPos(2) & " " & ColPos(3) & " " & ColPos(4) & " " & ColPos(5) & " " & ColPos(6) & " " & ColPos(7)
        I = I + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & ColPos(6) & ColPos(7))
        ' Outside purchase mode the purchase offset, payment lines and balance follow; in purchase
        ' mode the body ends after the net figure.
        If PURCHASE = False Then
            If Val(L) <> 0 Then
                ColPos(0) = LSet("", 4)
                ColPos(1) = LSet("", 24)
                ColPos(2) = RSet("", 7)
                ColPos(3) = RSet("", 14)
                ColPos(4) = RSet("", 10)
                ColPos(5) = RSet("", 10)
                ' Purchase has 8 letters, so LSet to 7 prints it as "Purchas".
                ColPos(6) = LSet("Purchase", 7)
                ColPos(7) = RSet(IIf(Val(L) = 0, "", Format(Val(L), "0.00")), 11)
                PrnRemark = ColPos(0) & " " & ColPos(1) & " " & ColPos(2) & " " & ColPos(3) & " " & ColPos(4) & " " & ColPos(5) & " " & ColPos(6) & " " & ColPos(7)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & ColPos(6) & ColPos(7))
                If I >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    I = 0
                End If
                ColPos(6) = LSet("", 7)
                ColPos(7) = RSet("-----------", 11)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & ColPos(6) & ColPos(7))
                If I >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    I = 0
                End If
                PrnRemark = ColPos(0) & " " & ColPos(1) & " " & ColPos(2) & " " & ColPos(3) & " " & ColPos(4) & " " & ColPos(5) & " " & ColPos(6) & " " & ColPos(7)
                ColPos(0) = LSet("", 4)
                ColPos(1) = LSet("", 24)
                ColPos(2) = RSet("", 7)
                ColPos(3) = RSet("", 14)
                ColPos(4) = RSet("", 10)
                ColPos(5) = RSet("", 10)
                ColPos(6) = LSet("", 7)
                ' This is the balance after the purchase offset: PrnTotal + PrnRndOff -
                ' (PrnDiscount + L). For example, 10000 + 0.40 - (0 + 2500) = 7500.40.
                ColPos(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(L)) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(L)), "0.00")), 11)
                PrnRemark = ColPos(0) & " " & ColPos(1) & " " & ColPos(2) & " " & ColPos(3) & " " & ColPos(4) & " " & ColPos(5) & " " & ColPos(6) & " " & ColPos(7)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & ColPos(6) & ColPos(7))
                If I >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    I = 0
                End If
                ColPos(6) = LSet("", 7)
                ColPos(7) = RSet("-----------", 11)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & ColPos(6) & ColPos(7))
            Else
                ' Without a purchase offset, only a closing rule follows the net figure.
                ColPos(6) = LSet("", 7)
                ColPos(7) = RSet("-----------", 11)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & ColPos(6) & ColPos(7))
            End If
            Dim TotalAmount As Double, TotalRec As Double
            With DataColl
                ' Uses the same one-short bound as the item grid. R rows add to TotalAmount and
                ' all other rows to TotalRec.
                For J = 0 To .RowCount - 2
                    ' Details is cut or padded to 7 characters and compared in that form, so a
                    ' PURCHASE label becomes PURCHAS.
                    ColPos(0) = LSet(Trim(.Item("Details", J).Value & ""), 7)
                    If UCase(Trim(.Item("RecIss", J).Value & "")) = "R" Then
                        TotalAmount = Val(TotalAmount) + Val(Trim(.Item("Amounts", J).Value & ""))
                    Else
                        If UCase(Trim(ColPos(0))) = "ORDER" And UCase(Trim(.Item("RecIss", J).Value & "")) = "I" Then
                        Else
                            TotalRec = Val(TotalRec) + Val(Trim(.Item("Amounts", J).Value & ""))
                        End If
                    End If
                    PrnRemark = Trim(.Item(0, 0).Value & "")
                    If UCase(Trim(.Item("RecIss", J).Value & "")) = "R" Then
                        ' Received amounts print negated, e.g. 500 shows as -500.00.
                        ColPos(1) = RSet(IIf(Val(Trim(.Item("Amounts", J).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", J).Value & "")) * -1, "0.00")), 11)
                    Else
                        ColPos(1) = RSet(IIf(Val(Trim(.Item("Amounts", J).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", J).Value & "")), "0.00")), 11)
                    End If
                    PrnRemark = ColPos(0) & " " & ColPos(1)
                    ' Rows labelled PURCHAS and ORDER or REPAIR rows marked R are not printed,
                    ' though their amounts were already added to the totals above.
                    If UCase(Trim(Mid$(ColPos(0), 1, 7))) = "PURCHAS" Then
                    Else
                        If UCase(Trim(ColPos(0))) = "ORDER" And UCase(Trim(.Item("RecIss", J).Value & "")) = "R" Then
                        Else
                            If UCase(Trim(ColPos(0))) = "REPAIR" And UCase(Trim(.Item("RecIss", J).Value & "")) = "R" Then
                            Else
                                ' "ADVANCE" is exactly seven characters, so it fills the label
                                ' column without being cut.
                                If UCase(Trim(ColPos(0))) = "ORDER" And UCase(Trim(.Item("RecIss", J).Value & "")) = "I" Then ColPos(0) = LSet(Trim("ADVANCE"), 7)
                                If UCase(Trim(ColPos(0))) = "REPAIR" And UCase(Trim(.Item("RecIss", J).Value & "")) = "I" Then ColPos(0) = LSet(Trim("ADVANCE"), 7)
                                I = I + 1
                                ' Each payment line is the 7-wide label and the 11-wide amount,
                                ' e.g. "ADVANCE    2500.00".
                                PrintLine(1, Chr(27) & Chr(18) & ColPos(0) & ColPos(1))
                            End If
                        End If
                    End If
                Next J
                ' Balance is PrnTotal less TotalRec, without round-off or discount, so 10000 -
                ' 2500 prints 7500.00; nothing prints when the two are equal.
                If Val(PrnTotal) - Val(TotalRec) <> 0 Then
                    I = I + 1
                    ColPos(0) = LSet("Balance", 7)
                    ColPos(1) = RSet(Format(Val(PrnTotal) - Val(TotalRec), "0.00"), 11)
                    PrintLine(1, Chr(27) & Chr(18) & ColPos(0) & ColPos(1))
                End If
            End With
        Else

        End If
        ' Nine blank lines follow the last printed line.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        ' Closing file 1 writes out its buffered lines, and this must happen before the batch
        ' reads the output.
        FileClose(1)
        ' The batch is written only when it is absent. An existing SKBill.Bat runs unchanged, so a
        ' changed command needs the old file removed.
        If Dir$(SKCurDir & "\SKBill.Bat") = "" Then
            ' File number 1 is free again after the close above, so it is reused to write the
            ' batch.
            FileOpen(1, SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' The batch copies SKBill.txt to the PRN device as raw text, so the embedded control
            ' characters reach the printer unchanged.
            PrintLine(1, ("type """ & SKCurDir & "\SKBill.txt""" + ">Prn"))
            PrintLine(1, ("Exit"))
            FileClose(1)
        End If
        If Not LazerPrint Then
            ' When LazerPrint is set, the batch is not run. Shell returns without waiting for the
            ' batch to finish.
            Shell("""" & SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
        End If
    End Sub
End Class
