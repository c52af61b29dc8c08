' Prints the rows of DataSalView as bill lines to file number 1, which must already be open
' because nothing here opens it, and then sends the result to a printer. A first pass prints
' issued rows as sales while summing received ("R") rows into AggAmount. If that sum is non-zero,
' PURCHASE is switched on and the same loop runs again from row 0 to print the R rows as
' purchases. PrnDiscount survives the rerun, PrnAmount restarts each pass, and PrnTotal and PrnTax
' keep adding onto whatever they held on entry. Discount, GST, total, net and DataColl payment
' lines follow, then file 1 is closed and SKBill.Bat is written if absent and run unless
' LazerPrint is set.
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form
    Private Sub DetailsPrintSRR83()
        Dim I As Integer
        Dim j As Double
        Dim K As Double
        Dim StrPrint As String
        Dim StrPrnLine As String
        Dim Prnstr() As String
        Dim AggAmount As Double
        Dim Remarks As String
        Dim z As Integer
        Dim LeftSalesPrint As Double = 0
        ' Cleared above the Jump label, so sales-pass discounts are still in PrnDiscount when the
        ' purchase pass and the closing net and balance lines use it.
        PrnDiscount = 0
Jump:
        ' Everything from here to the loop is reset on each pass, but PrnTotal and PrnTax are not
        ' cleared anywhere in this method, so they accumulate across both passes.
        PrnAmount = 0
        StrPrnLine = ""
        Remarks = ""
        ReDim Prnstr(10)
        I = 0
        j = 0
        AggAmount = 0
        K = 0
        ' StartLine is advanced together with z at the bottom of the loop, so it tracks the
        ' current row. The last grid row is never read, and if StartLine is already at or past
        ' RowCount - 1 the pass prints nothing.
        For z = StartLine To DataSalView.RowCount - 2
            Remarks = DataSalView.Item("Remarks", z).Value & ""
            ' Sales printing only happens in the first pass. Rows with a non-blank StoneCalc are
            ' skipped entirely, including their remarks.
            If SALES = True And PURCHASE = False Then
                If UCase(Trim(DataSalView.Item("RecIss", z).Value & "")) <> "R" Then
                    If Trim(DataSalView.Item("StoneCalc", z).Value & "") = "" Then
                        StrPrnLine = Trim(DataSalView.Item(0, StartLine).Value & "")
                        Prnstr(0) = LSet(StartLine + 1, 3)
                        Prnstr(1) = LSet(Trim(DataSalView.Item("ItemName", z).Value & ""), 24)
                        Prnstr(2) = RSet(Format(Val(Trim(DataSalView.Item("Pieces", z).Value & "")), "0.0"), 7)
                        Prnstr(3) = RSet(IIf(Trim(DataSalView.Item("NetWeight", z).Value & "") = "", "", Trim(DataSalView.Item("NetWeight", z).Value & "")), 9)
                        ' The wastage column has three sources. For the listed company codes it is
                        ' the raw Wastage, blank when zero. Otherwise a non-zero WasPer is shown
                        ' as a percentage, for example 8 becoming "8%" right-aligned in 8
                        ' characters. Failing that, the raw Wastage text is shown.
                        If UCase(Trim(CompCode)) = "SRR69" Or UCase(Trim(CompCode)) = "SRR70" Or UCase(Trim(CompCode)) = "SRR87" Or UCase(Trim(CompCode)) = "SRR88" Or UCase(Trim(CompCode)) = "SRRV0" Or UCase(Trim(CompCode)) = "SRR11" Or UCase(Trim(CompCode)) = "SRRAQ" Or UCase(Trim(CompCode)) = "SRRAR" Or UCase(Trim(CompCode)) = "SRRA0" Or UCase(Trim(CompCode)) = "SRILJ" Or UCase(Trim(CompCode)) = "BBBBB" Or UCase(Trim(CompCode)) = "DDDDD" Then
                            Prnstr(4) = RSet(IIf(Val(Trim(DataSalView.Item("Wastage", z).Value & "")) = 0, "", Trim(DataSalView.Item("Wastage", z).Value & "")), 8)
                        ElseIf Val(DataSalView.Item("WasPer", z).Value & "") <> 0 Then
                            Prnstr(4) = RSet(Val(DataSalView.Item("WasPer", z).Value & "") & "%", 8)
                        Else
                            Prnstr(4) = RSet(IIf(Trim(DataSalView.Item("Wastage", z).Value & "") = "", "", Trim(DataSalView.Item("Wastage", z).Value & "")), 8)
                        End If
                        Prnstr(6) = RSet(IIf(Val(Trim(DataSalView.Item("MakCharge", z).Value & "")) = 0, "", Format(Val(Trim(DataSalView.Item("MakCharge", z).Value & "")), "0")), 7)
                        Prnstr(5) = RSet(IIf(Val(Trim(DataSalView.Item("Rate", z).Value & "")) = 0, "", Val(Trim(DataSalView.Item("Rate", z).Value & ""))), 6)
                        ' The amount column shows the gross before discount. For example, Amount
                        ' 9500 and Discount 500 print as "10000.00", and a row whose two values
                        ' sum to 0 prints blank.
                        Prnstr(7) = RSet(IIf(Val(Trim(DataSalView.Item("Amount", z).Value & "")) + Val(Trim(DataSalView.Item("Discount", z).Value & "")) = 0, "", Format(Val(Trim(DataSalView.Item("Amount", z).Value & "")) + Val(Trim(DataSalView.Item("Discount", z).Value & "")), "0.00")), 11)
                        ' Each item takes two printed lines: name, net weight and gross amount,
                        ' then pieces, wastage, rate and making charge.
                        StrPrint = Prnstr(1) & " " & Prnstr(3) & " " & Prnstr(7)
                        PrintLine(1, Chr(27) & Chr(18) & StrPrint)
                        StrPrint = Prnstr(2) & " " & Prnstr(4) & " " & Prnstr(5) & " " & Prnstr(6)
                        PrintLine(1, Chr(27) & Chr(18) & StrPrint)
                        PrnDiscount = PrnDiscount + Val(Trim(DataSalView.Item("Discount", z).Value & ""))
                        ' PrnAmount adds up the same gross figure that is printed, so the SALES
                        ' subtotal includes discounts. The discount is taken off later through
                        ' PrnDiscount.
                        PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", z).Value & "")) + Val(Trim(DataSalView.Item("Discount", z).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", z).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", z).Value & ""))
                        I = I + 1
                        ' When less weight, stone, diamond and hallmark are all zero, the detail
                        ' line is skipped and control goes straight to the remarks.
                        If Val(Trim(DataSalView.Item("LessWeight", z).Value & "")) + Val(Trim(DataSalView.Item("StoneAmt", z).Value & "")) + Val(Trim(DataSalView.Item("DiamondAmt", z).Value & "")) + Val(Trim(DataSalView.Item("HM", z).Value & "")) = 0 Then
                            GoTo jump1
                        End If
                        If UCase(Trim(CompCode)) = "SRILJ" Then
                        Else
                            I = I + 1
                            ' Each part appears only when its value is non-zero. Missing parts
                            ' still leave their separating spaces.
                            PrintLine(1, Space(3) & IIf(Val(Trim(DataSalView.Item("LessWeight", z).Value & "")) = 0, "", "LessWt :" & Val(Trim(DataSalView.Item("LessWeight", z).Value & ""))) & " " & IIf(Val(Trim(DataSalView.Item("HM", z).Value & "")) = 0, "", "HallMark :" & Val(Trim(DataSalView.Item("HM", z).Value & ""))) & " " & IIf(Val(Trim(DataSalView.Item("StoneAmt", z).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(DataSalView.Item("StoneAmt", z).Value & ""))) & " " & IIf(Val(Trim(DataSalView.Item("DiamondAmt", z).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(DataSalView.Item("DiamondAmt", z).Value & ""))))
                        End If
                        If I >= 17 Then
                            I = 0
                        End If
jump1:
                        If Trim(Remarks) <> "" Then
                            I = I + 1
                            PrintLine(1, Space(3) & Trim(Remarks))
                            If I >= 17 Then
                                I = 0
                            End If
                        End If
                    End If
                End If
            End If
            ' Received rows are summed in every pass whatever the SALES and PURCHASE flags are, so
            ' AggAmount comes out the same after the purchase pass.
            If UCase(Trim(DataSalView.Item("RecIss", z).Value & "")) = "R" Then            ' Aggregate Function *****
                j = Val(j) + Val(Trim(DataSalView.Item("Amount", z).Value & ""))
                AggAmount = Val(AggAmount) + Val(Trim(DataSalView.Item("Total", z).Value & ""))
                K = Val(K) + Val(Trim(DataSalView.Item("Tax", z).Value & ""))
            End If
            ' Purchase printing covers only R rows and runs either in the second pass or when
            ' PURCHASE was already True on entry.
            If PURCHASE = True Then ' Print Purchase
                If UCase(Trim(DataSalView.Item("RecIss", z).Value & "")) = "R" Then
                    StrPrnLine = Trim(DataSalView.Item(0, StartLine).Value & "")
                    Prnstr(0) = LSet(StartLine + 1, 3)
                    Prnstr(1) = LSet(Trim(DataSalView.Item("ItemName", z).Value & ""), 24)
                    Prnstr(2) = RSet(Format(Val(Trim(DataSalView.Item("Pieces", z).Value & "")), "0.0"), 7)
                    ' Purchases show gross Weight where sales show NetWeight.
                    Prnstr(3) = RSet(IIf(Trim(DataSalView.Item("Weight", z).Value & "") = "", "", Trim(DataSalView.Item("Weight", z).Value & "")), 9)
                    If UCase(Trim(CompCode)) = "SRR69" Or UCase(Trim(CompCode)) = "SRR70" Or UCase(Trim(CompCode)) = "SRR87" Or UCase(Trim(CompCode)) = "SRR88" Or UCase(Trim(CompCode)) = "SRRV0" Or UCase(Trim(CompCode)) = "SRR11" Or UCase(Trim(CompCode)) = "SRRAQ" Or UCase(Trim(CompCode)) = "SRRAR" Or UCase(Trim(CompCode)) = "SRRA0" Or UCase(Trim(CompCode)) = "SRILJ" Or UCase(Trim(CompCode)) = "BBBBB" Or UCase(Trim(CompCode)) = "DDDDD" Then
                        ' For the listed company codes, a zero wastage falls back to showing
                        ' LessWeight, and is blank only when both are zero.
                        Prnstr(4) = RSet(IIf(Val(Trim(DataSalView.Item("Wastage", z).Value & "")) = 0, IIf(Val(Trim(DataSalView.Item("LessWeight", z).Value & "")) = 0, "", Trim(DataSalView.Item("LessWeight", z).Value & "")), Trim(DataSalView.Item("Wastage", z).Value & "")), 8)
                    ElseIf Val(DataSalView.Item("WasPer", z).Value & "") <> 0 Then
                        Prnstr(4) = RSet(Val(DataSalView.Item("WasPer", z).Value & "") & "%", 8)
                    Else
                        Prnstr(4) = RSet(IIf(Val(Trim(DataSalView.Item("Wastage", z).Value & "")) = 0, "", Trim(DataSalView.Item("Wastage", z).Value & "")), 8)
                    End If
                    ' The making-charge slot holds Purity, rounded to a whole percent. For
                    ' example, 91.6 prints as "92%".
                    Prnstr(6) = RSet(IIf(Val(Trim(DataSalView.Item("Purity", z).Value & "")) = 0, "", Format(Val(Trim(DataSalView.Item("Purity", z).Value & "")), "0") & "%"), 7)
                    Prnstr(5) = RSet(IIf(Val(Trim(DataSalView.Item("Rate", z).Value & "")) = 0, "", Val(Trim(DataSalView.Item("Rate", z).Value & ""))), 6)
                    Prnstr(7) = RSet(IIf(Val(Trim(DataSalView.Item("Amount", z).Value & "")) = 0, "", Format(Val(Trim(DataSalView.Item("Amount", z).Value & "")), "0.00")), 11)
                    StrPrint = Prnstr(1) & " " & Prnstr(3) & " " & Prnstr(7)
                    PrintLine(1, Chr(27) & Chr(18) & StrPrint)
                    StrPrint = Prnstr(2) & " " & Prnstr(4) & " " & Prnstr(5) & " " & Prnstr(6)
                    PrintLine(1, Chr(27) & Chr(18) & StrPrint)
                    ' Purchase amounts are added without any discount, unlike the sales pass.
                    PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", z).Value & ""))
                    PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", z).Value & ""))
                    PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", z).Value & ""))
                    I = I + 1
                    If I >= 17 Then
                        I = 0
                    End If
                    ' Unlike the sales detail line, less weight is not part of this check or line,
                    ' because it was already shown in the wastage slot.
                    If Val(Trim(DataSalView.Item("StoneAmt", z).Value & "")) + Val(Trim(DataSalView.Item("DiamondAmt", z).Value & "")) + Val(Trim(DataSalView.Item("HM", z).Value & "")) = 0 Then
                        GoTo jump2
                    End If
                    I = I + 1
                    PrintLine(1, Space(3) & IIf(Val(Trim(DataSalView.Item("HM", z).Value & "")) = 0, "", "HallMark :" & Val(Trim(DataSalView.Item("HM", z).Value & ""))) & " " & IIf(Val(Trim(DataSalView.Item("StoneAmt", z).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(DataSalView.Item("StoneAmt", z).Value & ""))) & " " & IIf(Val(Trim(DataSalView.Item("DiamondAmt", z).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(DataSalView.Item("DiamondAmt", z).Value & ""))))
                    If I >= 17 Then
                        I = 0
                    End If
jump2:
                    If Trim(Remarks) <> "" Then
                        I = I + 1
                        PrintLine(1, Space(3) & Trim(Remarks))
                        If I >= 17 Then
                            I = 0
                        End If
                    End If
                End If
            End If  ' Print Purchase
            ' This keeps StartLine equal to the next row, so the pass's starting row is lost once
            ' the loop ends.
            StartLine = StartLine + 1
        Next ' Repeat for Each item
        I = I + 1
        PrintLine(1, "----------------------------------------------")
        If I >= 17 Then
            I = 0
        End If
        If PURCHASE = False Then
            ' LSet pads or truncates to 7 characters, so "PURCHASE" prints as "PURCHAS".
            Prnstr(6) = LSet("SALES", 7)
        Else
            Prnstr(6) = LSet("PURCHASE", 7)
        End If
        If PURCHASE = False Then
            ' The gross sales subtotal is kept aside because PrnAmount is reset when the purchase
            ' pass begins. If PURCHASE was True on entry, this stays 0.
            LeftSalesPrint = PrnAmount
        End If
        Prnstr(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        StrPrnLine = Prnstr(0) & " " & Prnstr(1) & " " & Prnstr(2) & " " & Prnstr(3) & " " & Prnstr(4) & " " & Prnstr(5) & " " & Prnstr(6) & " " & Prnstr(7)
        I = I + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(28) & Prnstr(6) & Prnstr(7))
        If I >= 17 Then
            I = 0
        End If
        ' The rerun happens at most once, because PURCHASE is now True when the check is reached
        ' again. StartLine 0 makes the second pass scan every row from the top under a "PURCHASE"
        ' heading.
        If PURCHASE = False And AggAmount <> 0 Then
            PURCHASE = True
            StartLine = 0
            RollNo = 0 : PRollNo = 0
            If PURCHASE = False Then If Trim(CboViewType.Text) = "ORDER BOOKING" Then StrPrint = "ORDER BOOKING" Else StrPrint = "SALES INVOICE"
            If PURCHASE = True Then StrPrint = "PURCHASE"
            Prnstr(1) = StrPrint
            PrintLine(1, Chr(27) & Chr(18) & Prnstr(1))
            PrintLine(1, "--------")
            GoTo Jump
        End If
        ' Clearing PURCHASE here means the payment block further down always runs, and the form is
        ' left in sales mode.
        PURCHASE = False
        ' The discount line appears only when some sales row carried a discount.
        If Val(PrnDiscount) <> 0 Then
            Prnstr(0) = LSet("", 4)
            Prnstr(1) = LSet("", 24)
            Prnstr(2) = RSet("", 7)
            Prnstr(3) = RSet("", 14)
            Prnstr(4) = RSet("", 10)
            Prnstr(5) = RSet("", 10)
            Prnstr(6) = LSet("Discount", 7)
            Prnstr(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            StrPrnLine = Prnstr(0) & " " & Prnstr(1) & " " & Prnstr(2) & " " & Prnstr(3) & " " & Prnstr(4) & " " & Prnstr(5) & " " & Prnstr(6) & " " & Prnstr(7)
            I = I + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(28) & Prnstr(6) & Prnstr(7))
            If I >= 17 Then
                I = 0
            End If
        End If
        ' The GST and Total lines appear only when tax is non-zero. Total shows PrnTotal
        ' accumulated over both passes, plus any value it held on entry.
        If Val(PrnTax) <> 0 Then
            Prnstr(0) = LSet("", 4)
            Prnstr(1) = LSet("", 24)
            Prnstr(2) = RSet("", 7)
            Prnstr(3) = RSet("", 14)
            Prnstr(4) = RSet("", 10)
            Prnstr(5) = RSet("", 10)
            Prnstr(6) = LSet("GST", 7)
            Prnstr(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            StrPrnLine = Prnstr(0) & " " & Prnstr(1) & " " & Prnstr(2) & " " & Prnstr(3) & " " & Prnstr(4) & " " & Prnstr(5) & " " & Prnstr(6) & " " & Prnstr(7)
            I = I + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(28) & Prnstr(6) & Prnstr(7))
            If I >= 17 Then
                I = 0
            End If
            Prnstr(0) = LSet("", 4)
            Prnstr(1) = LSet("", 24)
            Prnstr(2) = RSet("", 7)
            Prnstr(3) = RSet("", 14)
            Prnstr(4) = RSet("", 10)
            Prnstr(5) = RSet("", 10)
            Prnstr(6) = LSet("Total", 7)
            Prnstr(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            StrPrnLine = Prnstr(0) & " " & Prnstr(1) & " " & Prnstr(2) & " " & Prnstr(3) & " " & Prnstr(4) & " " & Prnstr(5) & " " & Prnstr(6) & " " & Prnstr(7)
            I = I + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(28) & Prnstr(6) & Prnstr(7))
            If I >= 17 Then
                I = 0
            End If
        End If
        ' This rule underlines the last amount printed above it, before the net figure.
        Prnstr(6) = LSet("", 7)  ''Repeated Printing For Total
        Prnstr(7) = RSet("-----------", 11)
        I = I + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(28) & Prnstr(6) & Prnstr(7))
        If I >= 17 Then
            I = 0
        End If
        StrPrnLine = Prnstr(0) & " " & Prnstr(1) & " " & Prnstr(2) & " " & Prnstr(3) & " " & Prnstr(4) & " " & Prnstr(5) & " " & Prnstr(6) & " " & Prnstr(7)
        Prnstr(0) = LSet("", 4)
        Prnstr(1) = LSet("", 24)
        Prnstr(2) = RSet("", 7)
        Prnstr(3) = RSet("", 14)
        Prnstr(4) = RSet("", 10)
        Prnstr(5) = RSet("", 10)
        Prnstr(6) = LSet("", 7)
        ' PrnTotal is overwritten with gross sales minus the purchase total and stored as
        ' formatted text, and every later line reads this net value.
        PrnTotal = Format(LeftSalesPrint - AggAmount, "0.00")
        ' The net payable is PrnTotal plus PrnRndOff minus PrnDiscount. For example, sales gross
        ' 10000, purchase 3000, discount 500 and round-off 0 give 7000 - 500 = "6500.00".
        Prnstr(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 11)
        StrPrnLine = Prnstr(0) & " " & Prnstr(1) & " " & Prnstr(2) & " " & Prnstr(3) & " " & Prnstr(4) & " " & Prnstr(5) & " " & Prnstr(6) & " " & Prnstr(7)
        I = I + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(28) & Prnstr(6) & Prnstr(7))
        PrintLine(1, "")
        If I >= 17 Then
            I = 0
        End If
        If PURCHASE = False Then
            If Val(AggAmount) <> 0 Then
                Prnstr(0) = LSet("", 4)
                Prnstr(1) = LSet("", 24)
                Prnstr(2) = RSet("", 7)
                Prnstr(3) = RSet("", 14)
                Prnstr(4) = RSet("", 10)
                Prnstr(5) = RSet("", 10)
                Prnstr(6) = LSet("Purchase", 7)
                Prnstr(7) = RSet(IIf(Val(AggAmount) = 0, "", Format(Val(AggAmount), "0.00")), 11)
                StrPrnLine = Prnstr(0) & " " & Prnstr(1) & " " & Prnstr(2) & " " & Prnstr(3) & " " & Prnstr(4) & " " & Prnstr(5) & " " & Prnstr(6) & " " & Prnstr(7)
                I = I + 1
                If I >= 17 Then
                    I = 0
                End If
                Prnstr(6) = LSet("", 7)  ''Repeated Printing For Total
                Prnstr(7) = RSet("-----------", 11)
                I = I + 1
                If I >= 17 Then
                    I = 0
                End If
                StrPrnLine = Prnstr(0) & " " & Prnstr(1) & " " & Prnstr(2) & " " & Prnstr(3) & " " & Prnstr(4) & " " & Prnstr(5) & " " & Prnstr(6) & " " & Prnstr(7)
                Prnstr(0) = LSet("", 4)
                Prnstr(1) = LSet("", 24)
                Prnstr(2) = RSet("", 7)
                Prnstr(3) = RSet("", 14)
                Prnstr(4) = RSet("", 10)
                Prnstr(5) = RSet("", 10)
                Prnstr(6) = LSet("", 7)
                Prnstr(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(AggAmount)) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(AggAmount)), "0.00")), 11)
                StrPrnLine = Prnstr(0) & " " & Prnstr(1) & " " & Prnstr(2) & " " & Prnstr(3) & " " & Prnstr(4) & " " & Prnstr(5) & " " & Prnstr(6) & " " & Prnstr(7)
                I = I + 1
                If I >= 17 Then
                    I = 0
                End If
                Prnstr(6) = LSet("", 7)
                Prnstr(7) = RSet("-----------", 11)
                I = I + 1
                If I >= 17 Then
                    I = 0
                End If
            Else
                Prnstr(6) = LSet("", 7)
                Prnstr(7) = RSet("-----------", 11)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(28) & Prnstr(6) & Prnstr(7))
                If I >= 17 Then
                    I = 0
                End If
            End If
            Dim CashRec As Double = 0
            Dim CashIss As Double = 0
            ' Payment rows are read from DataColl, again leaving out its last row. CashRec sums
            ' received amounts and CashIss sums the others.
            For z = 0 To DataColl.RowCount - 2
                ' The Details text is padded or cut to 7 characters, so the checks below compare
                ' against forms such as "PURCHAS".
                Prnstr(0) = LSet(Trim(DataColl.Item("Details", z).Value & ""), 7)
                If UCase(Trim(DataColl.Item("RecIss", z).Value & "")) = "R" Then
                    CashRec = Val(CashRec) + Val(Trim(DataColl.Item("Amounts", z).Value & ""))
                Else
                    ' Issued ORDER rows are left out of CashIss, so they do not reduce the balance
                    ' below.
                    If UCase(Trim(Prnstr(0))) = "ORDER" And UCase(Trim(DataColl.Item("RecIss", z).Value & "")) = "I" Then
                    Else
                        CashIss = Val(CashIss) + Val(Trim(DataColl.Item("Amounts", z).Value & ""))
                    End If
                End If
                StrPrint = Trim(DataColl.Item(0, 0).Value & "")
                If UCase(Trim(DataColl.Item("RecIss", z).Value & "")) = "R" Then
                    ' Received amounts are printed negated, for example 2000 printing as
                    ' "-2000.00". A received CASH row is relabelled "TO PAY".
                    If UCase(Trim(Prnstr(0))) = "CASH" Then Prnstr(0) = LSet("TO PAY", 7)
                    Prnstr(1) = RSet(IIf(Val(Trim(DataColl.Item("Amounts", z).Value & "")) = 0, "", Format(Val(Trim(DataColl.Item("Amounts", z).Value & "")) * -1, "0.00")), 11)
                Else
                    Prnstr(1) = RSet(IIf(Val(Trim(DataColl.Item("Amounts", z).Value & "")) = 0, "", Format(Val(Trim(DataColl.Item("Amounts", z).Value & "")), "0.00")), 11)
                End If
                StrPrint = Prnstr(0) & " " & Prnstr(1)
                ' Rows whose detail begins with PURCHAS, and received ORDER rows, are not printed,
                ' although their amounts were already added to the sums above.
                If UCase(Trim(Mid(Prnstr(0), 1, 7))) <> "PURCHAS" Then
                    If UCase(Trim(Prnstr(0))) = "ORDER" And UCase(Trim(DataColl.Item("RecIss", z).Value & "")) = "R" Then
                    Else
                        ' Issued ORDER rows are printed under the label "ADVANCE".
                        If UCase(Trim(Prnstr(0))) = "ORDER" And UCase(Trim(DataColl.Item("RecIss", z).Value & "")) = "I" Then Prnstr(0) = LSet(Trim("ADVANCE"), 7)
                        ' Here the counter is wrapped before it is incremented, the reverse of the
                        ' order used elsewhere.
                        If I >= 17 Then I = 0
                        I = I + 1
                        PrintLine(1, Chr(27) & Chr(18) & Space(28) & Prnstr(0) & Prnstr(1))
                    End If
                End If
            Next
            ' The balance is printed only in the order-booking view and only when it is non-zero.
            ' For example, net 7000, discount 500 and CashIss 2000 print "4500.00".
            If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                If Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) - Val(CashIss) <> 0 Then
                    I = I + 1
                    Prnstr(0) = LSet("Balance", 7)
                    Prnstr(1) = RSet(Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) - Val(CashIss), "0.00"), 11)
                    PrintLine(1, Chr(27) & Chr(18) & Space(28) & Prnstr(0) & Prnstr(1))
                End If
            End If
        End If
        ' Nine lines containing a single space are written after the bill body.
        PrintLine(1, Chr(32))
        PrintLine(1, Chr(32)) : PrintLine(1, Chr(32)) : PrintLine(1, Chr(32)) : PrintLine(1, Chr(32)) : PrintLine(1, Chr(32))
        PrintLine(1, Chr(32)) : PrintLine(1, Chr(32))
        PrintLine(1, Chr(32))
        ' File 1 must stay open up to this point, because every PrintLine above writes to it.
        FileClose(1)
        ' Dir returns an empty string when the file is missing, so the batch file is written once
        ' and reused on later calls. It types SKBill.txt from SKCurDir to Prn and then exits.
        If FileSystem.Dir(SKCurDir & "\SKBill.Bat") = "" Then
            FileOpen(1, SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' The batch file is started minimized and is not waited on. When LazerPrint is True,
        ' nothing is sent to the printer here.
        If LazerPrint = False Then Shell("""" & SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
    End Sub

End Class
