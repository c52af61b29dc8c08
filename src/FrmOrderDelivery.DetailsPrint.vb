' Prints the item-wise body and totals of an order-delivery bill as fixed-width text, then sends
' that text to a printer through a batch command. It reads bill rows from the DataSalView grid and
' payment rows from the DataColl grid, and pads each value into columns with LSet/RSet. Running
' totals are kept in locals and in form-level members (PrnAmount, PrnTotal, PrnTax, PrnDiscount,
' PrnRndOff, AdvWt, StartLine); these also drive the footer. Everything goes to file number 1,
' which must already be open for output; this method closes it and then, unless LazerPrint is set,
' runs SKBill.Bat to copy the output to the printer.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Management
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Output depends on the SALES/PURCHASE flags. In sales mode, issue rows (RecIss not "R") print
    ''' as items, and receipt rows are summed as a set-off against the bill. In purchase mode,
    ''' receipt rows print as items. StartLine advances with every row, so after the loop it points
    ''' one past the last row processed. PrnAmount, PrnTotal and PrnTax are added onto whatever
    ''' values they hold on entry; only PrnDiscount is zeroed here.
    ''' </summary>
    Private Sub DetailsPrint()
        Dim CstLine As String = ""
        Dim StrCustTagID As String = ""
        Dim PreItemSNo As String = ""
        ' Scratch column cells reused for every printed line, each padded to its column width.
        ' Only slots 0 to 7 are used.
        Dim StrNameAddr2(10) As String
        ' Despite its name, TotGrs accumulates the Pieces column. GrsWt accumulates Weight, and
        ' the two print together in the footer.
        Dim TotGrs As Double = 0
        Dim I As Integer
        Dim Ind As Integer
        Dim NtWt As Double
        Dim CstGTotal As Double
        Dim CstTax As Double
        Dim GrsWt As Double
        ' TotNetWt sums the Wastage column of printed sales items. It is added to GrsWt to give
        ' the delivery weight in the advance-weight section.
        Dim TotNetWt As Double
        Dim TotalVA As Double
        Dim TotalDisc As Double
        ' ChargePrn holds the current row's PSWt value. It is printed as a "[PS]" line only when
        ' positive.
        Dim ChargePrn As Double

        I = 0
        NtWt = 0
        CstGTotal = 0
        CstTax = 0
        GrsWt = 0
        TotNetWt = 0
        TotalVA = 0
        TotalDisc = 0
        ChargePrn = 0
        Ind = 0
        With DataSalView
            ' PrnDiscount is reset before the loop so that it holds only this bill's discounts.
            ' The footer reads it several times.
            PrnDiscount = 0
            ' The upper bound stops one short of the last grid row. Because StartLine is also
            ' incremented once per pass, it equals Ind inside the body.
            For Ind = StartLine To .RowCount - 2
                ' The Remarks text is printed indented under the item whenever it is not blank.
                StrCustTagID = CStr(.Item("Remarks", Ind).Value & "")
                PreItemSNo = Trim(.Item("SalesSHName", Ind).Value & "")
                ' Sales-mode item printing applies only when SALES is set and PURCHASE is not.
                If SALES = True And PURCHASE = False Then

                    If UCase(Trim(.Item("RecIss", Ind).Value & "")) <> "R" Then
                        ' A blank StoneCalc marks an ordinary item line. The codes "P", "C" and
                        ' "G" each select a different stone-line layout further down. Any other
                        ' code prints nothing for the row.
                        If Trim(.Item("StoneCalc", Ind).Value & "") = "" Then

                            ChargePrn = Val(.Item("PSWt", Ind).Value & "")
                            CstLine = Trim(.Item(0, StartLine).Value & "")

                            ' Slots 0 (TagID) and 5 (Rate) are filled but not part of the printed
                            ' item lines; the tag prints on its own line instead.
                            StrNameAddr2(0) = LSet(Trim(.Item("TagID", Ind).Value & ""), 10)
                            StrNameAddr2(1) = LSet(Trim(.Item("ItemName", Ind).Value & ""), 27)
                            StrNameAddr2(2) = RSet(Format(Val(Trim(.Item("Pieces", Ind).Value & "")), "0.0"), 7)

                            ' Val of a blank cell is 0, so rows without pieces add nothing to the
                            ' pieces total.
                            TotGrs = Val(TotGrs) + Val(Trim(.Item("Pieces", Ind).Value & ""))

                            StrNameAddr2(3) = RSet(IIf(Trim(.Item("Weight", Ind).Value & "") = "", "", Trim(.Item("Weight", Ind).Value & "")), 10)
                            ' For this fixed list of company codes, the wastage column shows the
                            ' raw Wastage value, blank when zero. Other companies see WasPer as a
                            ' percentage (WasPer 12 prints "12%") and fall back to the Wastage
                            ' text when WasPer is zero.
                            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then

                                StrNameAddr2(4) = RSet(IIf(Val(Trim(.Item("Wastage", Ind).Value & "")) = 0, "", Trim(.Item("Wastage", Ind).Value & "")), 8)

                            ElseIf Val(.Item("WasPer", Ind).Value & "") <> 0 Then
                                StrNameAddr2(4) = RSet(Val(.Item("WasPer", Ind).Value & "") & "%", 8)

                            Else
                                StrNameAddr2(4) = RSet(IIf(Trim(.Item("Wastage", Ind).Value & "") = "", "", Trim(.Item("Wastage", Ind).Value & "")), 8)

                            End If
                            ' The making charge prints as a whole number by default. When it is
                            ' non-zero, the first non-zero rate among MCPCS, MCGM, MCFIX and MCPER
                            ' replaces it, shown with an "@" prefix. For example, MCGM 350 prints
                            ' "@350.00"; only MCPER gets a "%" suffix.
                            StrNameAddr2(6) = RSet(IIf(Val(Trim(.Item("MakCharge", Ind).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", Ind).Value & "")), "0")), 11)

                            If Val(.Item("MakCharge", Ind).Value & "") <> 0 Then
                                If Val(.Item("MCPCS", Ind).Value & "") <> 0 Then
                                    StrNameAddr2(6) = RSet("@" & Format(Val(.Item("MCPCS", Ind).Value & ""), "0.00"), 11)
                                ElseIf Val(.Item("MCGM", Ind).Value & "") <> 0 Then
                                    StrNameAddr2(6) = RSet("@" & Format(Val(.Item("MCGM", Ind).Value & ""), "0.00"), 11)
                                ElseIf Val(.Item("MCFIX", Ind).Value & "") <> 0 Then
                                    StrNameAddr2(6) = RSet("@" & Format(Val(.Item("MCFIX", Ind).Value & ""), "0.00"), 11)
                                ElseIf Val(.Item("MCPER", Ind).Value & "") <> 0 Then
                                    StrNameAddr2(6) = RSet("@" & Format(Val(.Item("MCPER", Ind).Value & ""), "0.00") & "%", 11)
                                End If
                            End If

                            StrNameAddr2(5) = RSet(IIf(Val(Trim(.Item("Rate", Ind).Value & "")) = 0, "", Val(Trim(.Item("Rate", Ind).Value & ""))), 6)
                            ' The printed amount is Amount plus Discount, the value before
                            ' discount. For example, Amount 9500 and Discount 500 print 10000.00.
                            StrNameAddr2(7) = RSet(IIf(Val(Trim(.Item("Amount", Ind).Value & "")) + Val(Trim(.Item("Discount", Ind).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", Ind).Value & "")) + Val(Trim(.Item("Discount", Ind).Value & "")), "0.00")), 10)

                            ' The discount is collected twice: PrnDiscount feeds the printed
                            ' totals block, and TotalDisc feeds the advance-weight section.
                            PrnDiscount = PrnDiscount + Val(Trim(.Item("Discount", Ind).Value & ""))

                            TotalDisc = TotalDisc + Val(Trim(.Item("Discount", Ind).Value & ""))

                            ' PrnAmount therefore totals the pre-discount amounts, matching the
                            ' per-line figures. The discount is taken off later in the footer.
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", Ind).Value & "")) + Val(Trim(.Item("Discount", Ind).Value & ""))

                            TotalVA = Val(TotalVA) + Val(Trim(.Item("MakCharge", Ind).Value & ""))
                            TotNetWt = Val(TotNetWt) + Val(Trim(.Item("Wastage", Ind).Value & ""))
                            GrsWt = Val(GrsWt) + Val(Trim(.Item("Weight", Ind).Value & ""))

                            ' PrnTotal and PrnTax take each row's Total and Tax columns unchanged.
                            ' The footer builds its totals from these.
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", Ind).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", Ind).Value & ""))
                            I = I + 1
                            ' First item line holds name (27), pieces (7) and pre-discount amount
                            ' (10). It is prefixed with the escape sequence Chr(27) & Chr(18), as
                            ' the other main lines are.
                            CstLine = StrNameAddr2(1) & StrNameAddr2(2) & StrNameAddr2(7)
                            PrintLine(1, Chr(27) & Chr(18) & CstLine)

                            ' Second item line holds weight (10), wastage (8) and making charge
                            ' (11).
                            PrintLine(1, StrNameAddr2(3) & StrNameAddr2(4) & StrNameAddr2(6))
                            If Trim(.Item("TagID", Ind).Value & "") <> "" Then
                                PrintLine(1, Trim(.Item("TagID", Ind).Value & ""))
                            End If
                            ' The extra-charges line is printed only when at least one of
                            ' LessWeight, StoneAmt, DiamondAmt or HM is non-zero. Each part is
                            ' omitted when its value is zero.
                            If Val(Trim(.Item("LessWeight", Ind).Value & "")) + Val(Trim(.Item("StoneAmt", Ind).Value & "")) + Val(Trim(.Item("DiamondAmt", Ind).Value & "")) + Val(Trim(.Item("HM", Ind).Value & "")) <> 0 Then
                                ' For company code SRILJ this line is suppressed entirely.
                                If UCase(Trim(conset.compcode)) = "SRILJ" Then
                                Else
                                    I = I + 1
                                    PrintLine(1, Space(3) & IIf(Val(Trim(.Item("LessWeight", Ind).Value & "")) = 0, "", "LessWt :" & Val(Trim(.Item("LessWeight", Ind).Value & ""))) & " " & IIf(Val(Trim(.Item("HM", Ind).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", Ind).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", Ind).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", Ind).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", Ind).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", Ind).Value & ""))))
                                End If
                            End If

                            If Trim(StrCustTagID) <> "" Then
                                I = I + 1
                                PrintLine(1, Space(3) & Trim(StrCustTagID))
                            End If

                            If Val(ChargePrn) > 0 Then
                                PrintLine(1, "[PS] " & Format(Val(ChargePrn), "0.000"))
                            End If

                            ' Every ordinary item line ends with a bracketed marker built from the
                            ' SalesSHName column.
                            PrintLine(1, "[E-" & PreItemSNo & "]")

                        ElseIf Trim(.Item("StoneCalc", Ind).Value & "") = "P" Then

                            ' Stone layout "P" prints one line: name (9), quantity (9), rate (8)
                            ' and amount (11).
                            StrNameAddr2(0) = LSet((.Item("ItemName", Ind).Value & ""), 9)
                            ' An item named "IGI CHARGES" leaves the quantity and rate columns
                            ' blank and prints only the amount.
                            If UCase(Trim(.Item("ItemName", Ind).Value & "")) = "IGI CHARGES" Then
                                StrNameAddr2(1) = RSet("", 9)
                                StrNameAddr2(2) = RSet("", 8)
                            Else
                                ' The quantity column shows pieces to one decimal place. When
                                ' pieces are zero it shows stnwt with a "G" prefix instead, for
                                ' example "G1.250", and it is blank when both are zero.
                                StrNameAddr2(1) = RSet(IIf(Val(.Item("Pieces", Ind).Value & "") = 0, IIf(Val(.Item("stnwt", Ind).Value & "") = 0, "", "G" & Format(Val(.Item("stnwt", Ind).Value & ""), "0.000")), Format(Val(.Item("Pieces", Ind).Value & ""), "0.0")), 9)
                                StrNameAddr2(2) = RSet(IIf(Val(.Item("Rate", Ind).Value & "") = 0, "", Format(Val(.Item("Rate", Ind).Value & ""), "0")), 8)
                            End If
                            StrNameAddr2(4) = RSet(IIf(Val(.Item("Amount", Ind).Value & "") = 0, "", Format(Val(.Item("Amount", Ind).Value & ""), "0.00")), 11)

                            PrintLine(1, StrNameAddr2(0) & StrNameAddr2(1) & StrNameAddr2(2) & StrNameAddr2(4))

                        ElseIf Trim(.Item("StoneCalc", Ind).Value & "") = "C" Then
                            ' Stone layout "C" prints the name and amount on one line, then a
                            ' second line with pieces, carats (DiaWtCt) and the rate.
                            StrNameAddr2(0) = LSet((.Item("ItemName", Ind).Value), 9)
                            StrNameAddr2(1) = RSet("", 9)
                            StrNameAddr2(2) = RSet("", 8)
                            StrNameAddr2(4) = RSet(IIf(Val(.Item("Amount", Ind).Value & "") = 0, "", Format(Val(.Item("Amount", Ind).Value & ""), "0.00")), 11)
                            PrintLine(1, StrNameAddr2(0) & StrNameAddr2(1) & StrNameAddr2(2) & StrNameAddr2(4))

                            ' Pieces and carats share an 18-character left-aligned field, followed
                            ' by the rate right-aligned in 8. For example, 3 pieces and 0.45 ct
                            ' give "Pcs 3 Ct 0.450".
                            PrintLine(1, LSet(IIf(Val(.Item("Pieces", Ind).Value & "") = 0, "", "Pcs " & Val(.Item("Pieces", Ind).Value & "") & " ") & IIf(Val(.Item("DiaWtCt", Ind).Value & "") = 0, "", "Ct " & Format(Val(.Item("DiaWtCt", Ind).Value & ""), "0.000")), 18) & RSet(IIf(Val(.Item("Rate", Ind).Value & "") = 0, "", Format(Val(.Item("Rate", Ind).Value & ""), "0")), 8))

                        ElseIf Trim(.Item("StoneCalc", Ind).Value & "") = "G" Then
                            StrNameAddr2(0) = LSet((.Item("ItemName", Ind).Value), 9)
                            ' Stone layout "G" always uses stnwt with a "G" prefix for the
                            ' quantity column, whatever the piece count.
                            StrNameAddr2(1) = RSet(IIf(Val(.Item("stnwt", Ind).Value & "") = 0, "", "G" & Format(Val(.Item("stnwt", Ind).Value & ""), "0.000")), 9)
                            StrNameAddr2(2) = RSet(IIf(Val(.Item("Rate", Ind).Value & "") = 0, "", Format(Val(.Item("Rate", Ind).Value & ""), "0")), 8)
                            StrNameAddr2(4) = RSet(IIf(Val(.Item("Amount", Ind).Value & "") = 0, "", Format(Val(.Item("Amount", Ind).Value & ""), "0.00")), 11)

                            PrintLine(1, StrNameAddr2(0) & StrNameAddr2(1) & StrNameAddr2(2) & StrNameAddr2(4))
                        End If

                    End If

                End If
                ' Receipt rows are summed in every mode. CstGTotal becomes the "Purchase" set-off
                ' deducted in the sales footer; NtWt and CstTax are only accumulated.
                If UCase(Trim(.Item("RecIss", Ind).Value & "")) = "R" Then

                    NtWt = Val(NtWt) + Val(Trim(.Item("Amount", Ind).Value & ""))
                    CstGTotal = Val(CstGTotal) + Val(Trim(.Item("Total", Ind).Value & ""))
                    CstTax = Val(CstTax) + Val(Trim(.Item("Tax", Ind).Value & ""))
                End If
                ' In purchase mode the receipt rows are the items. They print as a single line
                ' each, and their Amount is added without any discount adjustment.
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", Ind).Value & "")) = "R" Then

                        CstLine = Trim(.Item(0, StartLine).Value & "")
                        ' The serial number is StartLine + 1, which is the row index counted from
                        ' one. For example, grid row 0 prints "1".
                        StrNameAddr2(0) = LSet(CStr(StartLine + 1), 3)
                        StrNameAddr2(1) = LSet(Trim(.Item("ItemName", Ind).Value & ""), 27)
                        StrNameAddr2(2) = RSet(Format(Val(Trim(.Item("Pieces", Ind).Value & "")), "0.0"), 7)

                        StrNameAddr2(3) = RSet(IIf(Trim(.Item("Weight", Ind).Value & "") = "", "", Trim(.Item("Weight", Ind).Value & "")), 9)
                        ' Same company-code list as the sales branch. Here a zero Wastage falls
                        ' back to showing LessWeight.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then

                            StrNameAddr2(4) = RSet(IIf(Val(Trim(.Item("Wastage", Ind).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", Ind).Value & "")) = 0, "", Trim(.Item("LessWeight", Ind).Value & "")), Trim(.Item("Wastage", Ind).Value & "")), 8)

                        Else
                            If Val(.Item("WasPer", Ind).Value & "") <> 0 Then
                                StrNameAddr2(4) = RSet(Val(.Item("WasPer", Ind).Value & "") & "%", 8)

                            Else
                                StrNameAddr2(4) = RSet(IIf(Trim(.Item("Wastage", Ind).Value & "") = "", "", Trim(.Item("Wastage", Ind).Value & "")), 8)

                            End If

                        End If
                        StrNameAddr2(6) = RSet(IIf(Val(Trim(.Item("MakCharge", Ind).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", Ind).Value & "")), "0")), 7)
                        StrNameAddr2(5) = RSet(IIf(Val(Trim(.Item("Rate", Ind).Value & "")) = 0, "", Val(Trim(.Item("Rate", Ind).Value & ""))), 6)
                        StrNameAddr2(7) = RSet(IIf(Val(Trim(.Item("Amount", Ind).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", Ind).Value & "")), "0.00")), 11)
                        ' The purchase line is one long row: serial (3), name (27), pieces (7),
                        ' weight (9), wastage (8), rate (6), making (7) and amount (11), with
                        ' single spaces around the rate.
                        CstLine = StrNameAddr2(0) & StrNameAddr2(1) & StrNameAddr2(2) & StrNameAddr2(3) & StrNameAddr2(4) & " " & StrNameAddr2(5) & " " & StrNameAddr2(6) & StrNameAddr2(7)

                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", Ind).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", Ind).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", Ind).Value & ""))
                        I = I + 1
                        PrintLine(1, Chr(27) & Chr(18) & CstLine)
                        ' Unlike the sales branch, LessWeight is neither tested nor printed here,
                        ' and no company is excluded.
                        If Val(Trim(.Item("StoneAmt", Ind).Value & "")) + Val(Trim(.Item("DiamondAmt", Ind).Value & "")) + Val(Trim(.Item("HM", Ind).Value & "")) <> 0 Then
                            I = I + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", Ind).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", Ind).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", Ind).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", Ind).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", Ind).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", Ind).Value & ""))))
                        End If

                        If Trim(StrCustTagID) <> "" Then
                            I = I + 1
                            PrintLine(1, Space(3) & Trim(StrCustTagID))
                        End If
                    End If
                End If
                ' StartLine moves in step with Ind. The For bounds were fixed at loop entry, so
                ' this does not change the iteration count.
                StartLine = StartLine + 1
            Next
        End With
        I = I + 1
        ' The weight and pieces subtotal line is printed only when either sum is non-zero.
        If Val(GrsWt) <> 0 Or Val(TotGrs) <> 0 Then

            PrintLine(1, "--------------------------------------------")

            StrNameAddr2(1) = RSet(Format(Val(GrsWt), "0.000"), 10)
            StrNameAddr2(2) = RSet(Format(Val(TotGrs), "0.0"), 7)

            ' The weight subtotal comes first, then 17 spaces, then the pieces subtotal.
            PrintLine(1, Chr(27) & Chr(18) & StrNameAddr2(1) & Space(17) & StrNameAddr2(2))

        End If
        PrintLine(1, "--------------------------------------------")
        StrNameAddr2(6) = LSet("Amount", 10)
        ' PrnAmount is blank when zero. This Amount line is always printed.
        StrNameAddr2(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)

        I = I + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(23) & StrNameAddr2(6) & StrNameAddr2(7))

        ' When there is tax, GST is printed, then a Total of PrnTotal plus PrnDiscount. If each
        ' row's Total equals its Amount plus Tax, this Total is the pre-discount amount plus GST.
        ' For example, 10000 + 285 prints 10285.00.
        If Val(PrnTax) <> 0 Then

            StrNameAddr2(0) = LSet("", 4)
            StrNameAddr2(1) = LSet("", 24)
            StrNameAddr2(2) = RSet("", 7)
            StrNameAddr2(3) = RSet("", 14)
            StrNameAddr2(4) = RSet("", 10)
            StrNameAddr2(5) = RSet("", 10)
            StrNameAddr2(6) = LSet("GST", 10)
            StrNameAddr2(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            CstLine = StrNameAddr2(0) & " " & StrNameAddr2(1) & " " & StrNameAddr2(2) & " " & StrNameAddr2(3) & " " & StrNameAddr2(4) & " " & StrNameAddr2(5) & " " & StrNameAddr2(6) & " " & StrNameAddr2(7)
            I = I + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(23) & StrNameAddr2(6) & StrNameAddr2(7))

            PrintLine(1, "--------------------------------------------")

            StrNameAddr2(0) = LSet("", 4)
            StrNameAddr2(1) = LSet("", 24)
            StrNameAddr2(2) = RSet("", 7)
            StrNameAddr2(3) = RSet("", 14)
            StrNameAddr2(4) = RSet("", 10)
            StrNameAddr2(5) = RSet("", 10)
            StrNameAddr2(6) = LSet("Total", 10)
            StrNameAddr2(7) = RSet(IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00")), 11)
            CstLine = StrNameAddr2(0) & " " & StrNameAddr2(1) & " " & StrNameAddr2(2) & " " & StrNameAddr2(3) & " " & StrNameAddr2(4) & " " & StrNameAddr2(5) & " " & StrNameAddr2(6) & " " & StrNameAddr2(7)
            PrintLine(1, Chr(27) & Chr(18) & Space(23) & StrNameAddr2(6) & StrNameAddr2(7))

        End If

        ' When there is a discount, the Discount line is followed by a Total of plain PrnTotal.
        ' For example, 10285 − 500 prints 9785.00.
        If Val(PrnDiscount) <> 0 Then

            StrNameAddr2(0) = LSet("", 4)
            StrNameAddr2(1) = LSet("", 24)
            StrNameAddr2(2) = RSet("", 7)
            StrNameAddr2(3) = RSet("", 14)
            StrNameAddr2(4) = RSet("", 10)
            StrNameAddr2(5) = RSet("", 10)
            StrNameAddr2(6) = LSet("Discount", 10)
            StrNameAddr2(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            CstLine = StrNameAddr2(0) & " " & StrNameAddr2(1) & " " & StrNameAddr2(2) & " " & StrNameAddr2(3) & " " & StrNameAddr2(4) & " " & StrNameAddr2(5) & " " & StrNameAddr2(6) & " " & StrNameAddr2(7)
            I = I + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(23) & StrNameAddr2(6) & StrNameAddr2(7))

            PrintLine(1, "--------------------------------------------")
            ' PrnDiscount is cleared here, so from this point it is zero on both paths. The
            ' deductions in the net line and in the Purchase balance below see no discount.
            PrnDiscount = 0
            StrNameAddr2(0) = LSet("", 4)
            StrNameAddr2(1) = LSet("", 24)
            StrNameAddr2(2) = RSet("", 7)
            StrNameAddr2(3) = RSet("", 14)
            StrNameAddr2(4) = RSet("", 10)
            StrNameAddr2(5) = RSet("", 10)
            StrNameAddr2(6) = LSet("Total", 10)
            StrNameAddr2(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            CstLine = StrNameAddr2(0) & " " & StrNameAddr2(1) & " " & StrNameAddr2(2) & " " & StrNameAddr2(3) & " " & StrNameAddr2(4) & " " & StrNameAddr2(5) & " " & StrNameAddr2(6) & " " & StrNameAddr2(7)
            PrintLine(1, Chr(27) & Chr(18) & Space(23) & StrNameAddr2(6) & StrNameAddr2(7))

        End If

        I = I + 1
        PrintLine(1, "--------------------------------------------")

        CstLine = StrNameAddr2(0) & " " & StrNameAddr2(1) & " " & StrNameAddr2(2) & " " & StrNameAddr2(3) & " " & StrNameAddr2(4) & " " & StrNameAddr2(5) & " " & StrNameAddr2(6) & " " & StrNameAddr2(7)
        StrNameAddr2(0) = LSet("", 4)
        StrNameAddr2(1) = LSet("", 24)
        StrNameAddr2(2) = RSet("", 7)
        StrNameAddr2(3) = RSet("", 14)
        StrNameAddr2(4) = RSet("", 10)
        StrNameAddr2(5) = RSet("", 10)
        StrNameAddr2(6) = LSet("", 10)
        ' The unlabelled net line is PrnTotal plus PrnRndOff, less PrnDiscount, which is zero by
        ' now. For example, 9785 + 0.40 prints 9785.40. A zero result prints blank.
        StrNameAddr2(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 11)

        CstLine = StrNameAddr2(0) & " " & StrNameAddr2(1) & " " & StrNameAddr2(2) & " " & StrNameAddr2(3) & " " & StrNameAddr2(4) & " " & StrNameAddr2(5) & " " & StrNameAddr2(6) & " " & StrNameAddr2(7)
        I = I + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(23) & StrNameAddr2(6) & StrNameAddr2(7))

        If PURCHASE <> True Then
            ' In sales mode with receipt rows, the receipt total is printed as "Purchase" and
            ' deducted from the net amount. These lines start at column 62, not column 23.
            If Val(CstGTotal) <> 0 Then

                StrNameAddr2(0) = LSet("", 4)
                StrNameAddr2(1) = LSet("", 24)
                StrNameAddr2(2) = RSet("", 7)
                StrNameAddr2(3) = RSet("", 14)
                StrNameAddr2(4) = RSet("", 10)
                StrNameAddr2(5) = RSet("", 10)
                ' LSet to 7 characters cuts the label, so it prints as "Purchas".
                StrNameAddr2(6) = LSet("Purchase", 7)
                StrNameAddr2(7) = RSet(IIf(Val(CstGTotal) = 0, "", Format(Val(CstGTotal), "0.00")), 11)
                CstLine = StrNameAddr2(0) & " " & StrNameAddr2(1) & " " & StrNameAddr2(2) & " " & StrNameAddr2(3) & " " & StrNameAddr2(4) & " " & StrNameAddr2(5) & " " & StrNameAddr2(6) & " " & StrNameAddr2(7)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrNameAddr2(6) & StrNameAddr2(7))

                StrNameAddr2(6) = LSet("", 7)
                StrNameAddr2(7) = RSet("-----------", 11)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrNameAddr2(6) & StrNameAddr2(7))

                CstLine = StrNameAddr2(0) & " " & StrNameAddr2(1) & " " & StrNameAddr2(2) & " " & StrNameAddr2(3) & " " & StrNameAddr2(4) & " " & StrNameAddr2(5) & " " & StrNameAddr2(6) & " " & StrNameAddr2(7)
                StrNameAddr2(0) = LSet("", 4)
                StrNameAddr2(1) = LSet("", 24)
                StrNameAddr2(2) = RSet("", 7)
                StrNameAddr2(3) = RSet("", 14)
                StrNameAddr2(4) = RSet("", 10)
                StrNameAddr2(5) = RSet("", 10)
                StrNameAddr2(6) = LSet("", 7)
                ' The balance after purchase is PrnTotal + PrnRndOff − (PrnDiscount + CstGTotal).
                ' For example, 9785.40 − 3000 prints 6785.40.
                StrNameAddr2(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(CstGTotal)) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(CstGTotal)), "0.00")), 11)
                CstLine = StrNameAddr2(0) & " " & StrNameAddr2(1) & " " & StrNameAddr2(2) & " " & StrNameAddr2(3) & " " & StrNameAddr2(4) & " " & StrNameAddr2(5) & " " & StrNameAddr2(6) & " " & StrNameAddr2(7)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrNameAddr2(6) & StrNameAddr2(7))
                StrNameAddr2(6) = LSet("", 7)
                StrNameAddr2(7) = RSet("-----------", 11)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrNameAddr2(6) & StrNameAddr2(7))
            Else
                ' With no purchase set-off, only a separator is printed, at column 26.
                StrNameAddr2(6) = LSet("", 7)
                StrNameAddr2(7) = RSet("-----------", 11)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(26) & StrNameAddr2(6) & StrNameAddr2(7))
            End If
            Dim StrRecAmt As Double
            Dim StrAdvAmt As Double
            StrRecAmt = 0
            StrAdvAmt = 0
            With DataColl
                ' Payment rows from DataColl are summed and printed. As with the bill grid, the
                ' last grid row is excluded.
                For Ind = 0 To .RowCount - 2
                    StrNameAddr2(0) = LSet(Trim(.Item("Details", Ind).Value & ""), 7)
                    ' Receipt rows go into StrRecAmt. Other rows go into StrAdvAmt, except "ORDER"
                    ' issue rows, which are printed but not summed.
                    If UCase(Trim(.Item("RecIss", Ind).Value & "")) = "R" Then

                        StrRecAmt = Val(StrRecAmt) + Val(Trim(.Item("Amounts", Ind).Value & ""))
                    Else
                        If UCase(Trim(StrNameAddr2(0))) = "ORDER" And UCase(Trim(.Item("RecIss", Ind).Value & "")) = "I" Then
                        Else
                            StrAdvAmt = Val(StrAdvAmt) + Val(Trim(.Item("Amounts", Ind).Value & ""))
                        End If
                    End If

                    CstLine = Trim(.Item(0, 0).Value & "")
                    If UCase(Trim(.Item("RecIss", Ind).Value & "")) = "R" Then
                        ' Receipt amounts are printed negated. For example, 2000 prints
                        ' "-2000.00".
                        StrNameAddr2(1) = RSet(IIf(Val(Trim(.Item("Amounts", Ind).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", Ind).Value & "")) * -1, "0.00")), 11)
                    Else
                        StrNameAddr2(1) = RSet(IIf(Val(Trim(.Item("Amounts", Ind).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", Ind).Value & "")), "0.00")), 11)
                    End If

                    CstLine = StrNameAddr2(0) & " " & StrNameAddr2(1)
                    ' Rows whose Details start with "PURCHAS" are never printed here, because the
                    ' Purchase set-off was already shown above.
                    If UCase(Trim(Mid(StrNameAddr2(0), 1, 7))) <> "PURCHAS" Then
                        If UCase(Trim(StrNameAddr2(0))) = "ORDER" And UCase(Trim(.Item("RecIss", Ind).Value & "")) = "R" Then
                        Else
                            ' "ORDER" receipt rows are skipped. "ORDER" issue rows are printed
                            ' under the label "ADVANCE".
                            If UCase(Trim(StrNameAddr2(0))) = "ORDER" And UCase(Trim(.Item("RecIss", Ind).Value & "")) = "I" Then
                                StrNameAddr2(0) = LSet(Trim("ADVANCE"), 7)
                            End If
                            I = I + 1
                            PrintLine(1, Chr(27) & Chr(18) & Space(26) & StrNameAddr2(0) & StrNameAddr2(1))
                        End If

                    End If
                Next

                ' Only the ORDER BOOKING view prints a Balance line: PrnTotal minus StrAdvAmt. It
                ' is omitted when that difference is zero.
                If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    If Val(PrnTotal) - Val(StrAdvAmt) <> 0 Then
                        I = I + 1
                        StrNameAddr2(0) = LSet("Balance", 7)
                        StrNameAddr2(1) = RSet(Format(Val(PrnTotal) - Val(StrAdvAmt), "0.00"), 11)
                        PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrNameAddr2(0) & StrNameAddr2(1))
                    End If
                End If
            End With
        Else

        End If

        ' The weight-settlement section is printed only when both an advance weight and a
        ' delivered weight exist.
        If Val(AdvWt) <> 0 And Val(GrsWt) <> 0 Then
            PrintLine(1, "")
            ' Delivery weight is GrsWt plus the summed wastage. For example, 10.000 + 0.800 gives
            ' 10.800, and with AdvWt 4.000 the balance is 6.800.
            PrintLine(1, "Delivery Wt : " & RSet(Format(Val(GrsWt) + Val(TotNetWt), "0.000"), 14))
            PrintLine(1, "Advance  Wt : " & RSet(Format(Val(AdvWt), "0.000"), 14))
            PrintLine(1, "----------------------------")
            PrintLine(1, "Balance  Wt : " & RSet(Format(Val(GrsWt) + Val(TotNetWt) - Val(AdvWt), "0.000"), 14))
            ' The rate is always taken from the GRate cell of the first grid row.
            PrintLine(1, "Rate        : " & RSet(Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00"), 14))
            PrintLine(1, "----------------------------")
            ' Rate and balance weight are rounded to their printed precision before multiplying,
            ' so the amount matches the printed figures. For example, 6000.00 × 6.800 gives
            ' 40800.00.
            PrintLine(1, "Amount      : " & RSet(Format(Val(Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")) * Val(Format(Val(GrsWt) + Val(TotNetWt) - Val(AdvWt), "0.000")), "0.00"), 14))
            If Val(TotalVA) <> 0 Then

                PrintLine(1, "VA          : " & RSet(Format(Val(TotalVA), "0.00"), 14))
                If Val(TotalDisc) <> 0 Then
                    PrintLine(1, "----------------------------")
                    ' The intermediate Total, printed only when both VA and a discount exist, is
                    ' the weight amount plus VA before discount. For example, 40800 + 1500 gives
                    ' 42300.00.
                    PrintLine(1, "Total       : " & RSet(Format(Val(Val(Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")) * Val(Format(Val(GrsWt) + Val(TotNetWt) - Val(AdvWt), "0.000"))) + Val(Format(Val(TotalVA), "0.00")), "0.00"), 14))
                    PrintLine(1, "Discount    : " & RSet(Format(Val(TotalDisc), "0.00"), 14))
                End If
                PrintLine(1, "----------------------------")

                ' This Total subtracts the discount. For example, 40800 + 1500 − 500 gives
                ' 41800.00.
                PrintLine(1, "Total       : " & RSet(Format(Val(Val(Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")) * Val(Format(Val(GrsWt) + Val(TotNetWt) - Val(AdvWt), "0.000"))) + Val(Format(Val(TotalVA) - Val(TotalDisc), "0.00")), "0.00"), 14))
            Else
                If Val(TotalDisc) <> 0 Then
                    PrintLine(1, "Discount    : " & RSet(Format(Val(TotalDisc), "0.00"), 14))
                End If
            End If

            If Val(PrnTax) <> 0 Then
                PrintLine(1, "Tax         : " & RSet(Format(Val(PrnTax), "0.00"), 14))

            End If

            PrintLine(1, "----------------------------")
            ' The final total adds tax to the weight amount, VA and discount. For example, 41800 +
            ' 1254 gives 43054.00. It repeats the same rounded arithmetic rather than reusing a
            ' stored value.
            PrintLine(1, "Total       : " & RSet(Format(Val(Val(Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")) * Val(Format(Val(GrsWt) + Val(TotNetWt) - Val(AdvWt), "0.000"))) + Val(Format(Val(TotalVA) - Val(TotalDisc), "0.00")) + Val(Format(Val(PrnTax), "0.00")), "0.00"), 14))
            PrintLine(1, "----------------------------")
        End If

        ' File 1 must be closed before the batch command reads the output file.
        FileClose(1)

        ' The batch file is created only when it does not exist. An existing SKBill.Bat is reused
        ' as is, so its content is not refreshed if SKCurDir changes.
        If Dir(conset.SKCurDir & "\SKBill.Bat") = "" Then
            FileOpen(1, conset.SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))

            ' The batch command types SKBill.txt to the Prn device, then exits.
            PrintLine(1, "type """ & conset.SKCurDir & "\SKBill.txt""" & ">" & "Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If

        If LazerPrint = False Then
            ' When LazerPrint is not set, the batch file runs in a minimized window. Shell returns
            ' without waiting for printing to finish.
            Shell("""" & conset.SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
        End If

    End Sub
End Class
