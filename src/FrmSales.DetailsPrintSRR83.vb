' Writes a text bill to file number 1 and then passes the text file to a batch job that sends it
' to the printer. The rows of DataSalView are walked in up to two passes. The first pass prints
' issued sales rows. If received rows carry a total, PURCHASE is set, the code jumps back to
' l_Bill and prints the received rows as a purchase section. Totals live in form-level fields
' (PrnAmount, PrnDiscount, PrnTotal, PrnTax) along with StartLine, SALES and PURCHASE, so file 1
' must be open for output before the call; it is closed here. Discount, GST, the net amount, the
' DataColl payment rows and an order-booking balance follow the item lines.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Drawing.Printing


Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each item takes two printed lines. The first holds the name, weight and amount. The second
    ''' holds pieces, wastage, rate and a fourth column. The fields are padded or cut to fixed
    ''' widths so the columns line up on a plain-text printer.
    ''' </summary>
    Private Sub DetailsPrintSRR83()
        Dim cntRow As Integer
        Dim sFile As String
        Dim PrnLine() As String
        Dim Linecntr As Integer
        Dim T_Amount As Double
        Dim w_Total As Double
        Dim w_Tax As Double
        Dim S_ord As String
        Dim Pono As String
        Dim Lst_Str As String
        Dim TAmount As Double = 0

        ' PrnDiscount is reset before the l_Bill label, so the sales discount survives the jump
        ' back for the purchase pass. PrnTotal and PrnTax are not reset anywhere in this method,
        ' so they keep adding up across both passes.
        PrnDiscount = 0
' Re-entry point for the purchase pass. Everything below is cleared again, including the w_Total
' that triggered the jump. The second loop rebuilds w_Total from the same received rows.
l_Bill:
        PrnAmount = 0
        S_ord = ""
        Pono = ""
        ReDim PrnLine(10)
        Linecntr = 0
        T_Amount = 0
        w_Total = 0
        w_Tax = 0
        cntRow = 0


        With DataSalView
            ' StartLine moves in step with cntRow, so inside the loop StartLine always equals
            ' cntRow. The last grid row is left out.
            For cntRow = StartLine To .RowCount - 2
                ' The remark is read for every row and printed under an item only if it is not
                ' blank. Appending "" turns a null cell into an empty string, and Val then reads
                ' it as 0.
                Pono = .Item("Remarks", cntRow).Value & ""
                ' Sales pass: only issued rows (RecIss not "R") with a blank StoneCalc are
                ' printed.
                If SALES = True And PURCHASE = False Then
                    If UCase(Trim(.Item("RecIss", cntRow).Value & "")) <> "R" Then
                        If Trim(.Item("StoneCalc", cntRow).Value & "") = "" Then
                            sFile = Trim(.Item(0, StartLine).Value & "")
                            ' The serial number is the row index plus one, padded to three
                            ' characters.
                            PrnLine(0) = LSet(StartLine + 1, 3)
                            PrnLine(1) = LSet(Trim(.Item("ItemName", cntRow).Value & ""), 24)
                            PrnLine(2) = RSet(Format(Val(Trim(.Item("Pieces", cntRow).Value & "")), "0.0"), 7)
                            PrnLine(3) = RSet(IIf(Trim(.Item("NetWeight", cntRow).Value & "") = "", "", Trim(.Item("NetWeight", cntRow).Value & "")), 9)

                            ' For the listed company codes, the wastage column shows the raw
                            ' Wastage value, or stays blank when it is zero. For other codes, a
                            ' non-zero WasPer is shown with a percent sign, for example 8 gives
                            ' "8%", and Wastage is used otherwise.
                            If UCase(Trim(conset.Compcode)) = "SRR69" Or UCase(Trim(conset.Compcode)) = "SRR70" Or UCase(Trim(conset.Compcode)) = "SRR87" Or UCase(Trim(conset.Compcode)) = "SRR88" Or UCase(Trim(conset.Compcode)) = "SRRV0" Or UCase(Trim(conset.Compcode)) = "SRR11" Or UCase(Trim(conset.Compcode)) = "SRRAQ" Or UCase(Trim(conset.Compcode)) = "SRRAR" Or UCase(Trim(conset.Compcode)) = "SRRA0" Or UCase(Trim(conset.Compcode)) = "SRILJ" Or UCase(Trim(conset.Compcode)) = "BBBBB" Or UCase(Trim(conset.Compcode)) = "DDDDD" Then
                                PrnLine(4) = RSet(IIf(Val(Trim(.Item("Wastage", cntRow).Value & "")) = 0, "", Trim(.Item("Wastage", cntRow).Value & "")), 8)
                            Else
                                If Val(.Item("WasPer", cntRow).Value & "") <> 0 Then
                                    PrnLine(4) = RSet(Val(.Item("WasPer", cntRow).Value & "") & "%", 8)
                                Else
                                    PrnLine(4) = RSet(IIf(Trim(.Item("Wastage", cntRow).Value & "") = "", "", Trim(.Item("Wastage", cntRow).Value & "")), 8)
                                End If
                            End If

                            ' Zero values print as blanks rather than "0".
                            PrnLine(6) = RSet(IIf(Val(Trim(.Item("MakCharge", cntRow).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", cntRow).Value & "")), "0")), 7)
                            PrnLine(5) = RSet(IIf(Val(Trim(.Item("Rate", cntRow).Value & "")) = 0, "", Val(Trim(.Item("Rate", cntRow).Value & ""))), 6)
                            ' The amount shown is gross, before discount. For example, Amount 9500
                            ' and Discount 500 print as "10000.00".
                            PrnLine(7) = RSet(IIf(Val(Trim(.Item("Amount", cntRow).Value & "")) + Val(Trim(.Item("Discount", cntRow).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", cntRow).Value & "")) + Val(Trim(.Item("Discount", cntRow).Value & "")), "0.00")), 11)
                            Lst_Str = PrnLine(1) & " " & PrnLine(3) & " " & PrnLine(7)
                            ' Each item line starts with the ESC, DC2 printer control pair.
                            PrintLine(1, Chr(27) & Chr(18) & Lst_Str)
                            Lst_Str = PrnLine(2) & " " & PrnLine(4) & " " & PrnLine(5) & " " & PrnLine(6)
                            PrintLine(1, Chr(27) & Chr(18) & Lst_Str)

                            ' PrnAmount gathers the same gross figure that was printed. The
                            ' discount is held apart in PrnDiscount and taken off later in the net
                            ' line.
                            PrnDiscount = PrnDiscount + Val(Trim(.Item("Discount", cntRow).Value & ""))
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", cntRow).Value & "")) + Val(Trim(.Item("Discount", cntRow).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", cntRow).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", cntRow).Value & ""))

                            ' Linecntr counts printed lines and wraps to 0 each time it reaches
                            ' 17.
                            Linecntr = Linecntr + 1
                            ' An extra detail line is printed only if less weight, stone, diamond
                            ' or hallmark is non-zero. Each part is shown only when its own value
                            ' is non-zero.
                            If (Val(Trim(.Item("LessWeight", cntRow).Value & "")) + Val(Trim(.Item("StoneAmt", cntRow).Value & "")) + Val(Trim(.Item("DiamondAmt", cntRow).Value & "")) + Val(Trim(.Item("HM", cntRow).Value & ""))) <> 0 Then
                                ' For SRILJ the detail line is skipped, but the wrap check below
                                ' still runs.
                                If UCase(Trim(conset.Compcode)) = "SRILJ" Then
                                Else
                                    Linecntr = Linecntr + 1
                                    PrintLine(1, Space(3) & IIf(Val(Trim(.Item("LessWeight", cntRow).Value & "")) = 0, "", "LessWt :" & Val(Trim(.Item("LessWeight", cntRow).Value & ""))) & " " & IIf(Val(Trim(.Item("HM", cntRow).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", cntRow).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", cntRow).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", cntRow).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", cntRow).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", cntRow).Value & ""))))
                                End If
                                If Linecntr >= 17 Then
                                    Linecntr = 0
                                End If
                            End If
                            If Not Trim(Pono) = "" Then
                                Linecntr = Linecntr + 1
                                PrintLine(1, Space(3) & Trim(Pono))
                                If Linecntr >= 17 Then
                                    Linecntr = 0
                                End If
                            End If
                        End If
                    End If
                End If
                ' Received rows are summed on every pass and in either mode. The purchase section
                ' and the net calculation later rely on w_Total.
                If UCase(Trim(.Item("RecIss", cntRow).Value & "")) = "R" Then
                    T_Amount = Val(T_Amount) + Val(Trim(.Item("Amount", cntRow).Value & ""))
                    w_Total = Val(w_Total) + Val(Trim(.Item("Total", cntRow).Value & ""))
                    w_Tax = Val(w_Tax) + Val(Trim(.Item("Tax", cntRow).Value & ""))
                End If
                ' Purchase pass: only received rows are printed. Weight replaces NetWeight, and
                ' the amount is shown as is, with no discount added back.
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", cntRow).Value & "")) = "R" Then
                        sFile = Trim(.Item(0, StartLine).Value & "")
                        PrnLine(0) = LSet(StartLine + 1, 3)
                        PrnLine(1) = LSet(Trim(.Item("ItemName", cntRow).Value & ""), 24)
                        PrnLine(2) = RSet(Format(Val(Trim(.Item("Pieces", cntRow).Value & "")), "0.0"), 7)
                        PrnLine(3) = RSet(IIf(Trim(.Item("Weight", cntRow).Value & "") = "", "", Trim(.Item("Weight", cntRow).Value & "")), 9)
                        ' For the listed codes, the wastage column falls back to LessWeight when
                        ' Wastage is zero.
                        If UCase(Trim(conset.Compcode)) = "SRR69" Or UCase(Trim(conset.Compcode)) = "SRR70" Or UCase(Trim(conset.Compcode)) = "SRR87" Or UCase(Trim(conset.Compcode)) = "SRR88" Or UCase(Trim(conset.Compcode)) = "SRRV0" Or UCase(Trim(conset.Compcode)) = "SRR11" Or UCase(Trim(conset.Compcode)) = "SRRAQ" Or UCase(Trim(conset.Compcode)) = "SRRAR" Or UCase(Trim(conset.Compcode)) = "SRRA0" Or UCase(Trim(conset.Compcode)) = "SRILJ" Or UCase(Trim(conset.Compcode)) = "BBBBB" Or UCase(Trim(conset.Compcode)) = "DDDDD" Then
                            PrnLine(4) = RSet(IIf(Val(Trim(.Item("Wastage", cntRow).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", cntRow).Value & "")) = 0, "", Trim(.Item("LessWeight", cntRow).Value & "")), Trim(.Item("Wastage", cntRow).Value & "")), 8)
                        Else
                            If Val(.Item("WasPer", cntRow).Value & "") <> 0 Then
                                PrnLine(4) = RSet(Val(.Item("WasPer", cntRow).Value & "") & "%", 8)
                            Else
                                PrnLine(4) = RSet(IIf(Val(Trim(.Item("Wastage", cntRow).Value & "")) = 0, "", Trim(.Item("Wastage", cntRow).Value & "")), 8)
                            End If
                        End If
                        ' In purchase rows the fourth column shows purity as a whole-number
                        ' percent instead of making charge.
                        PrnLine(6) = RSet(IIf(Val(Trim(.Item("Purity", cntRow).Value & "")) = 0, "", Format(Val(Trim(.Item("Purity", cntRow).Value & "")), "0") & "%"), 7)
                        PrnLine(5) = RSet(IIf(Val(Trim(.Item("Rate", cntRow).Value & "")) = 0, "", Val(Trim(.Item("Rate", cntRow).Value & ""))), 6)
                        PrnLine(7) = RSet(IIf(Val(Trim(.Item("Amount", cntRow).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", cntRow).Value & "")), "0.00")), 11)
                        Lst_Str = PrnLine(1) & " " & PrnLine(3) & " " & PrnLine(7)
                        PrintLine(1, Chr(27) & Chr(18) & Lst_Str)
                        Lst_Str = PrnLine(2) & " " & PrnLine(4) & " " & PrnLine(5) & " " & PrnLine(6)
                        PrintLine(1, Chr(27) & Chr(18) & Lst_Str)


                        ' These sums continue from the sales pass for PrnTotal and PrnTax.
                        ' PrnAmount starts again from zero at l_Bill.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", cntRow).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", cntRow).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", cntRow).Value & ""))
                        Linecntr = Linecntr + 1
                        If Linecntr >= 17 Then
                            Linecntr = 0
                        End If
                        If (Val(Trim(.Item("StoneAmt", cntRow).Value & "")) + Val(Trim(.Item("DiamondAmt", cntRow).Value & "")) + Val(Trim(.Item("HM", cntRow).Value & ""))) <> 0 Then
                            Linecntr = Linecntr + 1
                            ' Unlike the sales detail line, this one has no less-weight part and
                            ' no SRILJ exception.
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", cntRow).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", cntRow).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", cntRow).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", cntRow).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", cntRow).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", cntRow).Value & ""))))
                            If Linecntr >= 17 Then
                                Linecntr = 0
                            End If
                        End If
                        If Not Trim(Pono) = "" Then
                            Linecntr = Linecntr + 1
                            PrintLine(1, Space(3) & Trim(Pono))
                            If Linecntr >= 17 Then
                                Linecntr = 0
                            End If
                        End If
                    End If
                End If
                ' Advancing StartLine leaves it one past the last row scanned. It is set back to 0
                ' before the purchase pass.
                StartLine = StartLine + 1
            Next
        End With
        Linecntr = Linecntr + 1 : PrintLine(1, "----------------------------------------------")
        If Linecntr >= 17 Then
            Linecntr = 0
        End If
        ' PrnLine(6) is reused as the caption and PrnLine(7) as the amount in each summary line.
        ' They are printed after 28 spaces so they fall under the amount column.
        If PURCHASE = False Then
            PrnLine(6) = LSet("SALES", 7)
        Else
            PrnLine(6) = LSet("PURCHASE", 7)
        End If
        ' TAmount holds the sales gross only. In the purchase pass PURCHASE is True, so this line
        ' leaves it unchanged.
        If PURCHASE = False Then TAmount = PrnAmount

        PrnLine(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        Lst_Str = PrnLine(0) & " " & PrnLine(1) & " " & PrnLine(2) & " " & PrnLine(3) & " " & PrnLine(4) & " " & PrnLine(5) & " " & PrnLine(6) & " " & PrnLine(7)
        Linecntr = Linecntr + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(28) & PrnLine(6) & PrnLine(7))
        If Linecntr >= 17 Then
            Linecntr = 0
        End If
        ' A second pass happens only after a sales pass that found received rows with a non-zero
        ' total. Once PURCHASE is True this test fails, so the jump happens at most once.
        If PURCHASE = False And w_Total <> 0 Then
            PURCHASE = True
            StartLine = 0
            RollNo = 0 : PRollNo = 0

            ' PURCHASE was just set to True, so the heading printed here is "PURCHASE".
            If PURCHASE = False Then
                If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    S_ord = "ORDER BOOKING"
                Else
                    S_ord = "SALES INVOICE"
                End If
            Else
                S_ord = "PURCHASE"
            End If
            PrnLine(1) = S_ord
            PrintLine(1, Chr(27) & Chr(18) & PrnLine(1))
            PrintLine(1, "--------")
            GoTo l_Bill
        End If

        ' The flag is cleared so the collection section below runs and later callers start in
        ' sales mode.
        PURCHASE = False
        ' The discount is printed as its own line, since the item amounts above were gross.
        If Val(PrnDiscount) <> 0 Then
            PrnLine(0) = LSet("", 4)
            PrnLine(1) = LSet("", 24)
            PrnLine(2) = RSet("", 7)
            PrnLine(3) = RSet("", 14)
            PrnLine(4) = RSet("", 10)
            PrnLine(5) = RSet("", 10)
            PrnLine(6) = LSet("Discount", 7)
            PrnLine(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            Lst_Str = PrnLine(0) & " " & PrnLine(1) & " " & PrnLine(2) & " " & PrnLine(3) & " " & PrnLine(4) & " " & PrnLine(5) & " " & PrnLine(6) & " " & PrnLine(7)
            Linecntr = Linecntr + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(28) & PrnLine(6) & PrnLine(7))
            If Linecntr >= 17 Then
                Linecntr = 0
            End If
        End If
        ' The GST line prints only when tax is non-zero. The Total fields below are laid out into
        ' Lst_Str.
        If Val(PrnTax) <> 0 Then
            PrnLine(0) = LSet("", 4)
            PrnLine(1) = LSet("", 24)
            PrnLine(2) = RSet("", 7)
            PrnLine(3) = RSet("", 14)
            PrnLine(4) = RSet("", 10)
            PrnLine(5) = RSet("", 10)
            PrnLine(6) = LSet("GST", 7)
            PrnLine(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            Lst_Str = PrnLine(0) & " " & PrnLine(1) & " " & PrnLine(2) & " " & PrnLine(3) & " " & PrnLine(4) & " " & PrnLine(5) & " " & PrnLine(6) & " " & PrnLine(7)
            Linecntr = Linecntr + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(28) & PrnLine(6) & PrnLine(7))
            If Linecntr >= 17 Then
                Linecntr = 0
            End If

            PrnLine(0) = LSet("", 4)
            PrnLine(1) = LSet("", 24)
            PrnLine(2) = RSet("", 7)
            PrnLine(3) = RSet("", 14)
            PrnLine(4) = RSet("", 10)
            PrnLine(5) = RSet("", 10)
            PrnLine(6) = LSet("Total", 7)
            PrnLine(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            Lst_Str = PrnLine(0) & " " & PrnLine(1) & " " & PrnLine(2) & " " & PrnLine(3) & " " & PrnLine(4) & " " & PrnLine(5) & " " & PrnLine(6) & " " & PrnLine(7)
            If Linecntr >= 17 Then
                Linecntr = 0
            End If
        End If

        ' Rule printed under the amount column before the net figure.
        PrnLine(6) = LSet("", 7)
        PrnLine(7) = RSet("-----------", 11)
        Linecntr = Linecntr + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(28) & PrnLine(6) & PrnLine(7))
        If Linecntr >= 17 Then
            Linecntr = 0
        End If
        Lst_Str = PrnLine(0) & " " & PrnLine(1) & " " & PrnLine(2) & " " & PrnLine(3) & " " & PrnLine(4) & " " & PrnLine(5) & " " & PrnLine(6) & " " & PrnLine(7)


        PrnLine(0) = LSet("", 4)
        PrnLine(1) = LSet("", 24)
        PrnLine(2) = RSet("", 7)
        PrnLine(3) = RSet("", 14)
        PrnLine(4) = RSet("", 10)
        PrnLine(5) = RSet("", 10)
        PrnLine(6) = LSet("", 7)
        ' The net before round-off and discount is sales gross minus the purchase total. This
        ' overwrites the PrnTotal built up in the loops.
        PrnTotal = Format(TAmount - w_Total, "0.00")
        ' Worked example: TAmount 10000, w_Total 3000, PrnRndOff 0.4 and PrnDiscount 500 give
        ' PrnTotal 7000.00, and "6500.40" is printed.
        PrnLine(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount), "0.00")), 11)

        Lst_Str = PrnLine(0) & " " & PrnLine(1) & " " & PrnLine(2) & " " & PrnLine(3) & " " & PrnLine(4) & " " & PrnLine(5) & " " & PrnLine(6) & " " & PrnLine(7)

        Linecntr = Linecntr + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(28) & PrnLine(6) & PrnLine(7))
        PrintLine(1, "")
        If Linecntr >= 17 Then
            Linecntr = 0
        End If

        ' PURCHASE was cleared above, so this block always runs.
        If PURCHASE = False Then
            ' With a purchase total present, the purchase and balance fields are built into
            ' Lst_Str. Linecntr advances once for each one.
            If Val(w_Total) <> 0 Then
                PrnLine(0) = LSet("", 4)
                PrnLine(1) = LSet("", 24)
                PrnLine(2) = RSet("", 7)
                PrnLine(3) = RSet("", 14)
                PrnLine(4) = RSet("", 10)
                PrnLine(5) = RSet("", 10)
                PrnLine(6) = LSet("Purchase", 7)
                PrnLine(7) = RSet(IIf(Val(w_Total) = 0, "", Format(Val(w_Total), "0.00")), 11)
                Lst_Str = PrnLine(0) & " " & PrnLine(1) & " " & PrnLine(2) & " " & PrnLine(3) & " " & PrnLine(4) & " " & PrnLine(5) & " " & PrnLine(6) & " " & PrnLine(7)
                Linecntr = Linecntr + 1 : If Linecntr >= 17 Then
                    Linecntr = 0
                End If

                PrnLine(6) = LSet("", 7)
                PrnLine(7) = RSet("-----------", 11)
                Linecntr = Linecntr + 1 : If Linecntr >= 17 Then
                    Linecntr = 0
                End If
                Lst_Str = PrnLine(0) & " " & PrnLine(1) & " " & PrnLine(2) & " " & PrnLine(3) & " " & PrnLine(4) & " " & PrnLine(5) & " " & PrnLine(6) & " " & PrnLine(7)

                PrnLine(0) = LSet("", 4)
                PrnLine(1) = LSet("", 24)
                PrnLine(2) = RSet("", 7)
                PrnLine(3) = RSet("", 14)
                PrnLine(4) = RSet("", 10)
                PrnLine(5) = RSet("", 10)
                PrnLine(6) = LSet("", 7)
                ' Balance after purchase: (PrnTotal + PrnRndOff) minus (PrnDiscount + w_Total).
                ' Note that PrnTotal here has already had w_Total subtracted.
                PrnLine(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff)) - Val(Val(PrnDiscount) + Val(w_Total)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff)) - Val(Val(PrnDiscount) + Val(w_Total)), "0.00")), 11)
                Lst_Str = PrnLine(0) & " " & PrnLine(1) & " " & PrnLine(2) & " " & PrnLine(3) & " " & PrnLine(4) & " " & PrnLine(5) & " " & PrnLine(6) & " " & PrnLine(7)


                Linecntr = Linecntr + 1
                If Linecntr >= 17 Then
                    Linecntr = 0
                End If

                PrnLine(6) = LSet("", 7)
                PrnLine(7) = RSet("-----------", 11)
                Linecntr = Linecntr + 1 : If Linecntr >= 17 Then
                    Linecntr = 0
                End If
            Else
                ' With no purchase, only a rule is printed before the payment rows.
                PrnLine(6) = LSet("", 7)
                PrnLine(7) = RSet("-----------", 11)
                Linecntr = Linecntr + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(28) & PrnLine(6) & PrnLine(7))
                If Linecntr >= 17 Then
                    Linecntr = 0
                End If
            End If


            ' Payment rows: TcoTotal sums received amounts and AdvTotal sums the other rows. The
            ' same loop also prints each row that is not skipped.
            With DataColl
                Dim TcoTotal As Double = 0
                Dim AdvTotal As Double = 0
                ' As with the item grid, the last row is left out.
                For cntRow = 0 To .RowCount - 2
                    PrnLine(0) = LSet(Trim(.Item("Details", cntRow).Value & ""), 7)
                    ' Received rows go only to TcoTotal. The jump skips the advance sum but still
                    ' reaches the print step at DDnext.
                    If UCase(Trim(.Item("RecIss", cntRow).Value & "")) = "R" Then
                        TcoTotal = Val(TcoTotal) + Val(Trim(.Item("Amounts", cntRow).Value & ""))
                        GoTo DDnext
                    Else
                        ' Issued ORDER rows are kept out of AdvTotal, but they are still printed
                        ' below as ADVANCE.
                        If UCase(Trim(PrnLine(0))) = "ORDER" And UCase(Trim(.Item("RecIss", cntRow).Value & "")) = "I" Then GoTo DDnext
                        AdvTotal = Val(AdvTotal) + Val(Trim(.Item("Amounts", cntRow).Value & ""))
                    End If
DDnext:
                    S_ord = (Trim(.Item(0, 0).Value & ""))
                    ' Received amounts print negated, for example 1500 as "-1500.00", and a
                    ' received CASH row is relabelled "TO PAY".
                    If UCase(Trim(.Item("RecIss", cntRow).Value & "")) = "R" Then
                        If UCase(Trim(PrnLine(0))) = "CASH" Then PrnLine(0) = LSet("TO PAY", 7)
                        PrnLine(1) = RSet(IIf(Val(Trim(.Item("Amounts", cntRow).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", cntRow).Value & "")) * -1, "0.00")), 11)
                    Else
                        PrnLine(1) = RSet(IIf(Val(Trim(.Item("Amounts", cntRow).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", cntRow).Value & "")), "0.00")), 11)
                    End If
                    S_ord = PrnLine(0) & " " & PrnLine(1)
                    ' Rows whose detail starts with "PURCHAS", and received ORDER rows, are
                    ' counted in the totals but not printed.
                    If UCase(Trim(Mid(PrnLine(0), 1, 7))) = "PURCHAS" Then GoTo DDnext1
                    If UCase(Trim(PrnLine(0))) = "ORDER" And UCase(Trim(.Item("RecIss", cntRow).Value & "")) = "R" Then GoTo DDnext1
                    If UCase(Trim(PrnLine(0))) = "ORDER" And UCase(Trim(.Item("RecIss", cntRow).Value & "")) = "I" Then PrnLine(0) = LSet(Trim("ADVANCE"), 7)
                    ' Here the wrap check runs before the increment, the reverse of the order used
                    ' elsewhere.
                    If Linecntr >= 17 Then
                        Linecntr = 0
                    End If
                    Linecntr = Linecntr + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(28) & PrnLine(0) & PrnLine(1))
DDnext1:
                Next
                ' The balance line is only printed for order bookings. For example, PrnTotal 7000,
                ' PrnRndOff 0, PrnDiscount 500 and AdvTotal 2000 give "4500.00".
                If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    If (Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)) - Val(AdvTotal) <> 0 Then
                        Linecntr = Linecntr + 1
                        PrnLine(0) = LSet("Balance", 7)
                        PrnLine(1) = RSet(Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)) - Val(AdvTotal), "0.00"), 11)
                        PrintLine(1, Chr(27) & Chr(18) & Space(28) & PrnLine(0) & PrnLine(1))
                    End If
                End If
            End With
        End If

        ' Nine blank lines feed the paper past the printed bill.
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)

        ' File 1 must be closed before the batch prints it and before number 1 is reused for the
        ' batch file.
        FileClose(1)
        ' The batch file is written only if it does not exist yet. Its type command copies
        ' SKBill.txt from SKCurDir to the PRN device and then exits.
        If Dir(conset.SKCurDir & "\SKBill.Bat", vbNormal) = "" Then
            FileOpen(1, conset.SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' The batch runs minimized only when LazerPrint is False. Otherwise the text file is left
        ' in SKCurDir without being sent.
        If LazerPrint = False Then Call Shell("""" & conset.SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)

    End Sub

End Class
