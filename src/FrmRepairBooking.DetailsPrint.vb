' Writes a repair booking's item lines and totals as fixed-width text to file number 1, then
' passes a text file to the printer through a batch file. DetailsPrint walks the DataSalView grid
' from StartLine. It prints sales issue rows or purchase receipt rows depending on the SALES and
' PURCHASE flags, adding pieces, weights, amounts, discount and tax into form fields it shares
' with its caller. It then prints a totals block and, outside purchase mode, a settlement list
' from the DataColl grid that ends in a balance. File number 1 must already be open when it is
' called, and the method closes it. A new page is started with a form feed and a call to
' CompanyHead once 17 lines have been counted.
Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only rows from StartLine on are printed, and StartLine is advanced with the loop, so on
    ''' return it points past the last row handled. PrnAmount, PrnTotal, PrnTax and PrnRndOff are
    ''' form fields that are added to but not cleared here; only PrnDiscount is reset.
    ''' </summary>
    Private Sub DetailsPrint()
        Dim strprtLine As String = ""
        Dim Remarks As String = ""
        Dim Duedate As String = ""
        ' Eleven slots (0 to 10). Indices 0 to 7 are filled as padded column cells and reused for
        ' every row and for the totals block.
        Dim Columnvalue(10) As String
        Dim i As Integer
        ' Counts the lines printed since the last heading. It is compared with 17 to decide when
        ' to feed a new page.
        Dim ItemCount As Integer = 0
        Dim PrnAccount As Double = 0
        Dim PrnPurchase As Double = 0
        Dim PrnTranTax As Double = 0
        i = 0

        With DataSalView
            PrnDiscount = 0
            ' RowCount - 2 stops one row short of the grid's last row. StartLine and i start equal
            ' and both rise by one per pass, so StartLine + 1 below is the row's one-based serial
            ' number.
            For i = StartLine To .RowCount - 2
                Remarks = .Item("Remarks", i).Value & ""
                ' Duedate only changes when a row has a date. The value printed after the totals
                ' is therefore the last non-blank DueDate among the rows visited.
                If Trim(.Item("DueDate", i).Value & "") <> "" Then
                    Duedate = Format(.Item("DueDate", i).Value, "dd/MMM/yyyy")
                End If

                ' Sales mode prints only rows whose RecIss is not R. R rows are left for the
                ' receipt totals below.
                If SALES = True And PURCHASE = False Then

                    If UCase(Trim(.Item("RecIss", i).Value & "")) <> "R" Then
                        strprtLine = Trim(.Item(0, StartLine).Value & "")
                        ' LSet and RSet pad or cut each cell to its width, so a 30-character item
                        ' name prints as its first 21 characters.
                        Columnvalue(0) = LSet(CStr(StartLine + 1), 3)
                        Columnvalue(1) = LSet(Trim(.Item("ItemName", i).Value & ""), 21)
                        Columnvalue(2) = RSet(Val(Trim(.Item("Pieces", i).Value & "")), 7)
                        Columnvalue(3) = RSet(IIf(Trim(.Item("NetWeight", i).Value & "") = "", "", Trim(.Item("NetWeight", i).Value & "")), 9)
                        ' For the listed company codes, wastage prints as the raw Wastage value,
                        ' blank when it is zero. Other codes prefer the WasPer percentage.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            Columnvalue(4) = RSet(IIf(Val(Trim(.Item("Wastage", i).Value & "")) = 0, "", Trim(.Item("Wastage", i).Value & "")), 8)
                        Else
                            If Val(.Item("WasPer", i).Value & "") <> 0 Then
                                ' Example: WasPer 8 prints as "8%", right-aligned in 8 characters.
                                Columnvalue(4) = RSet(Val(.Item("WasPer", i).Value & "") & "%", 8)
                            Else
                                Columnvalue(4) = RSet(IIf(Trim(.Item("Wastage", i).Value & "") = "", "", Trim(.Item("Wastage", i).Value & "")), 8)
                            End If
                        End If
                        Columnvalue(6) = RSet(IIf(Val(Trim(.Item("MakCharge", i).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", i).Value & "")), "0")), 7)
                        Columnvalue(5) = RSet(IIf(Val(Trim(.Item("Rate", i).Value & "")) = 0, "", Val(Trim(.Item("Rate", i).Value & ""))), 6)
                        ' Amount plus Discount gives the value before discount; for example,
                        ' Amount 950 and Discount 50 print 1000.00.
                        Columnvalue(7) = RSet(IIf(Val(Trim(.Item("Amount", i).Value & "")) + Val(Trim(.Item("Discount", i).Value & "")) = 0, "", Format((Val(Trim(.Item("Amount", i).Value & "")) + Val(Trim(.Item("Discount", i).Value & ""))), "0.00")), 11)

                        ' The sales line carries serial, name, pieces and net weight in widths 3 +
                        ' 21 + 7 + 9. The TOTAL row reuses these widths so its figures sit under
                        ' these columns.
                        strprtLine = Columnvalue(0) & Columnvalue(1) & Columnvalue(2) & Columnvalue(3)


                        ' When a dust weight is recorded and differs from the gross weight, the
                        ' item line is printed at once and strprtLine is replaced by a second
                        ' line. For example, Weight 10.5 and LessWeight 0.3 give "GrsWt : 10.5
                        ' Dust.Wt : 0.3", which the PrintLine further down prints.
                        If Val(Trim(.Item("LessWeight", i).Value & "")) <> 0 And Val(Trim(.Item("LessWeight", i).Value & "")) <> Val(Trim(.Item("Weight", i).Value & "")) Then
                            ItemCount = ItemCount + 1
                            ' Every item and right-hand totals line starts with the Chr(27) &
                            ' Chr(18) control pair; remark and plain text lines are written
                            ' without it.
                            PrintLine(1, Chr(27) & Chr(18) & strprtLine)
                            Columnvalue(1) = RSet(IIf(Trim(.Item("Weight", i).Value & "") = "", "", Trim(.Item("Weight", i).Value & "")), 9)
                            Columnvalue(2) = RSet(IIf(Trim(.Item("LessWeight", i).Value & "") = "", "", Trim(.Item("LessWeight", i).Value & "")), 9)
                            strprtLine = "GrsWt : " & Trim(Columnvalue(1)) & " Dust.Wt : " & Trim(Columnvalue(2))
                        End If

                        '--------------
                        PrnDiscount = PrnDiscount + Val(Trim(.Item("Discount", i).Value & ""))
                        ' In sales mode PrnAmount sums pieces and PrnTotal sums net weight, and
                        ' the TOTAL row prints both. In purchase mode the same fields sum Amount
                        ' and Total instead.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Pieces", i).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("NetWeight", i).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", i).Value & ""))

                        ' Sales lines are counted but do not start a new page here. Only the
                        ' purchase branch, the totals block and the settlement list test the
                        ' 17-line limit.
                        ItemCount = ItemCount + 1
                        PrintLine(1, Chr(27) & Chr(18) & strprtLine)

                        If Trim(Remarks) <> "" Then
                            ItemCount = ItemCount + 1

                            PrintLine(1, Space(3) & Trim(Remarks))
                        End If
                    End If
                End If

                ' Receipt rows (RecIss R) feed PrnPurchase in either mode. Outside purchase mode
                ' that sum is deducted from the bill total later.
                If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                    PrnAccount = Val(PrnAccount) + Val(Trim(.Item("Amount", i).Value & ""))
                    PrnPurchase = Val(PrnPurchase) + Val(Trim(.Item("Total", i).Value & ""))
                    PrnTranTax = Val(PrnTranTax) + Val(Trim(.Item("Tax", i).Value & ""))
                End If

                ' Purchase mode prints only receipt rows, in a wider layout of 3 + 27 + 7 + 9 + 8
                ' + 1 + 6 + 1 + 7 + 11 = 80 characters.
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                        strprtLine = Trim(.Item(0, StartLine).Value & "")

                        Columnvalue(0) = LSet(CStr(StartLine + 1), 3)
                        Columnvalue(1) = LSet(Trim(.Item("ItemName", i).Value & ""), 27)
                        ' Pieces print with one decimal, so 2 becomes "2.0" right-aligned in 7
                        ' characters.
                        Columnvalue(2) = RSet(Format(Val(Trim(.Item("Pieces", i).Value & "")), "0.0"), 7)
                        Columnvalue(3) = RSet(IIf(Trim(.Item("Weight", i).Value & "") = "", "", Trim(.Item("Weight", i).Value & "")), 9)
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            ' For the listed company codes, a zero Wastage falls back to
                            ' LessWeight. The cell is blank only when both are zero.
                            Columnvalue(4) = RSet(IIf(Val(Trim(.Item("Wastage", i).Value & "")) = 0, _
                            IIf(Val(Trim(.Item("LessWeight", i).Value & "")) = 0, "", Trim(.Item("LessWeight", i).Value & "")), Trim(.Item("Wastage", i).Value & "")), 8)
                        Else
                            If Val(.Item("WasPer", i).Value & "") <> 0 Then
                                Columnvalue(4) = RSet(Val(.Item("WasPer", i).Value & "") & "%", 8)
                            Else
                                Columnvalue(4) = RSet(IIf(Trim(.Item("Wastage", i).Value & "") = "", "", Trim(.Item("Wastage", i).Value & "")), 8)
                            End If
                        End If

                        Columnvalue(6) = RSet(IIf(Val(Trim(.Item("MakCharge", i).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", i).Value & "")), "0")), 7)
                        Columnvalue(5) = RSet(IIf(Val(Trim(.Item("Rate", i).Value & "")) = 0, "", Val(Trim(.Item("Rate", i).Value & ""))), 6)
                        Columnvalue(7) = RSet(IIf(Val(Trim(.Item("Amount", i).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", i).Value & "")), "0.00")), 11)

                        strprtLine = Columnvalue(0) & Columnvalue(1) & Columnvalue(2) & Columnvalue(3) & Columnvalue(4) & " " & Columnvalue(5) & " " & Columnvalue(6) & Columnvalue(7)


                        '--------------
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", i).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", i).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", i).Value & ""))

                        ItemCount = ItemCount + 1
                        PrintLine(1, Chr(27) & Chr(18) & strprtLine)
                        ' After 17 counted lines, a form feed (Chr(12)) ends the page and
                        ' CompanyHead is called before the count restarts at 0. The same check
                        ' follows each extra line below.
                        If ItemCount >= 17 Then
                            'PRINTING HEADING 
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            ItemCount = 0
                        End If
                        ' An extra detail line appears when hallmark, stone and diamond charges
                        ' are not all zero. Each label shows only for its own non-zero value, so
                        ' HM 45 on its own prints "HallMark :45" followed by two spaces.
                        If Val(Trim(.Item("StoneAmt", i).Value & "")) + Val(Trim(.Item("DiamondAmt", i).Value & "")) + Val(Trim(.Item("HM", i).Value & "")) <> 0 Then
                            ItemCount = ItemCount + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", i).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", i).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", i).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", i).Value & ""))) & " " _
                            & IIf(Val(Trim(.Item("DiamondAmt", i).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", i).Value & ""))))
                            If ItemCount >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                ItemCount = 0
                            End If

                        End If
                        If Trim(Remarks) <> "" Then
                            ItemCount = ItemCount + 1

                            PrintLine(1, Space(3) & Trim(Remarks))
                            If ItemCount >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                ItemCount = 0
                            End If
                        End If

                    End If

                End If

                ' Advancing StartLine keeps the serial number in step with i.
                StartLine = StartLine + 1
            Next
        End With

        '------------------------------------Generate out
        ItemCount = ItemCount + 1
        PrintLine(1, "----------------------------------------")
        Columnvalue(0) = LSet("", 3)
        ' The TOTAL row uses the sales widths 3/21/7/9. For example, pieces totalling 5 and net
        ' weights 12.5 + 8.25 print "5" and "20.750".
        Columnvalue(1) = LSet("TOTAL", 21)
        Columnvalue(2) = RSet(Val(PrnAmount), 7)
        Columnvalue(3) = RSet(Format(Val(PrnTotal), "0.000"), 9)
        PrintLine(1, Columnvalue(0) & Columnvalue(1) & Columnvalue(2) & Columnvalue(3))
        PrintLine(1, "----------------------------------------")


        ' The salesman text always comes from the grid's first row, whatever StartLine was.
        If Trim(DataSalView.Item("SalesMans", 0).Value & "") <> "" Then
            PrintLine(1, Space(3) & Trim(DataSalView.Item("SalesMans", 0).Value & ""))
            PrintLine(1, "")
        End If
        If Trim(Duedate) <> "" Then
            PrintLine(1, "")
            PrintLine(1, Space(3) & "Due Date : " & Duedate)
        End If

        PrintLine(1, "")

        PrintLine(1, Space(3) & "Approximately Polish + Dust")

        PrintLine(1, "")

        PrintLine(1, Space(3) & "Weight Less ______ to ______")

        Columnvalue(6) = LSet("Amount", 7)
        Columnvalue(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        strprtLine = Columnvalue(0) & " " & Columnvalue(1) & " " & Columnvalue(2) & " " & Columnvalue(3) & " " & Columnvalue(4) & " " & Columnvalue(5) & " " & Columnvalue(6) & " " & Columnvalue(7)

        ItemCount = ItemCount + 1
        ' Each right-hand summary row is Space(62) plus a 7-character label and an 11-character
        ' value, ending at column 80. LSet cuts "Discount" to "Discoun".
        If Val(PrnDiscount) <> 0 Then
            Columnvalue(0) = LSet("", 4)
            Columnvalue(1) = LSet("", 24)
            Columnvalue(2) = RSet("", 7)
            Columnvalue(3) = RSet("", 14)
            Columnvalue(4) = RSet("", 10)
            Columnvalue(5) = RSet("", 10)
            Columnvalue(6) = LSet("Discount", 7)
            Columnvalue(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)

            strprtLine = Columnvalue(0) & " " & Columnvalue(1) & " " & Columnvalue(2) & " " & Columnvalue(3) & " " & Columnvalue(4) & " " & Columnvalue(5) & " " & Columnvalue(6) & " " & Columnvalue(7)

            ItemCount = ItemCount + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & Columnvalue(6) & Columnvalue(7))
            If ItemCount >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                ItemCount = 0
            End If
            PrnDiscount = 0
        End If
        ' The GST row and the Total row under it print only when some tax was summed. With zero
        ' tax, only the rule and the grand figure follow.
        If Val(PrnTax) <> 0 Then
            Columnvalue(0) = LSet("", 4)
            Columnvalue(1) = LSet("", 24)
            Columnvalue(2) = RSet("", 7)
            Columnvalue(3) = RSet("", 14)
            Columnvalue(4) = RSet("", 10)
            Columnvalue(5) = RSet("", 10)
            Columnvalue(6) = LSet("GST", 7)
            Columnvalue(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)

            strprtLine = Columnvalue(0) & " " & Columnvalue(1) & " " & Columnvalue(2) & " " & Columnvalue(3) & " " & Columnvalue(4) & " " & Columnvalue(5) & " " & Columnvalue(6) & " " & Columnvalue(7)

            ItemCount = ItemCount + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & Columnvalue(6) & Columnvalue(7))
            If ItemCount >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                ItemCount = 0
            End If

            Columnvalue(0) = LSet("", 4)
            Columnvalue(1) = LSet("", 24)
            Columnvalue(2) = RSet("", 7)
            Columnvalue(3) = RSet("", 14)
            Columnvalue(4) = RSet("", 10)
            Columnvalue(5) = RSet("", 10)
            Columnvalue(6) = LSet("Total", 7)
            Columnvalue(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)

            strprtLine = Columnvalue(0) & " " & Columnvalue(1) & " " & Columnvalue(2) & " " & Columnvalue(3) & " " & Columnvalue(4) & " " & Columnvalue(5) & " " & Columnvalue(6) & " " & Columnvalue(7)
            ItemCount = ItemCount + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & Columnvalue(6) & Columnvalue(7))
            If ItemCount >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                ItemCount = 0
            End If
        End If

        Columnvalue(6) = LSet("", 7)
        ' Prints a right-aligned 11-dash rule under the value column, separating the rows above
        ' from the grand figure.
        Columnvalue(7) = RSet("-----------", 11)
        ItemCount = ItemCount + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & Columnvalue(6) & Columnvalue(7))
        strprtLine = Columnvalue(0) & " " & Columnvalue(1) & " " & Columnvalue(2) & " " & Columnvalue(3)

        Columnvalue(0) = LSet("", 4)
        Columnvalue(1) = LSet("", 24)
        Columnvalue(2) = RSet("", 7)
        Columnvalue(3) = RSet("", 14)
        Columnvalue(4) = RSet("", 10)
        Columnvalue(5) = RSet("", 10)
        Columnvalue(6) = LSet("", 7)
        ' The grand figure is PrnTotal plus PrnRndOff less PrnDiscount, and it prints blank when
        ' that comes to zero.
        Columnvalue(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount), "0.00")), 11)

        strprtLine = Columnvalue(0) & " " & Columnvalue(1) & " " & Columnvalue(2) & " " & Columnvalue(3) & " " & Columnvalue(4) & " " & Columnvalue(5) & " " & Columnvalue(6) & " " & Columnvalue(7)
        ItemCount = ItemCount + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & Columnvalue(6) & Columnvalue(7))
        ' Outside purchase mode, the receipts summed in PrnPurchase are set against the bill and
        ' the DataColl settlement list is printed.
        If Not PURCHASE = True Then

            If Val(PrnPurchase) <> 0 Then

                Columnvalue(0) = LSet("", 4)
                Columnvalue(1) = LSet("", 24)
                Columnvalue(2) = RSet("", 7)
                Columnvalue(3) = RSet("", 14)
                Columnvalue(4) = RSet("", 10)
                Columnvalue(5) = RSet("", 10)
                ' LSet cuts "Purchase" to its first 7 letters, "Purchas".
                Columnvalue(6) = LSet("Purchase", 7)
                Columnvalue(7) = RSet(IIf(Val(PrnPurchase) = 0, "", Format(Val(PrnPurchase), "0.00")), 11)

                strprtLine = Columnvalue(0) & " " & Columnvalue(1) & " " & Columnvalue(2) & " " & Columnvalue(3) & " " & Columnvalue(4) & " " & Columnvalue(5) & " " & Columnvalue(6) & " " & Columnvalue(7)
                ItemCount = ItemCount + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & Columnvalue(6) & Columnvalue(7))
                If ItemCount >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    ItemCount = 0
                End If
                Columnvalue(6) = LSet("", 7)
                Columnvalue(7) = RSet("-----------", 11)
                ItemCount = ItemCount + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & Columnvalue(6) & Columnvalue(7))
                If ItemCount >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    ItemCount = 0
                End If
                strprtLine = Columnvalue(0) & " " & Columnvalue(1) & " " & Columnvalue(2) & " " & Columnvalue(3) & " " & Columnvalue(4) & " " & Columnvalue(5) & " " & Columnvalue(6) & " " & Columnvalue(7)


                Columnvalue(0) = LSet("", 4)
                Columnvalue(1) = LSet("", 24)
                Columnvalue(2) = RSet("", 7)
                Columnvalue(3) = RSet("", 14)
                Columnvalue(4) = RSet("", 10)
                Columnvalue(5) = RSet("", 10)
                Columnvalue(6) = LSet("", 7)
                ' Gives the net after receipts. For example, PrnTotal 5000, PrnRndOff 0.40,
                ' PrnDiscount 0 and PrnPurchase 1200 give 3800.40.
                Columnvalue(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff)) - Val(Val(PrnDiscount) + Val(PrnPurchase)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff)) - Val(Val(PrnDiscount) + Val(PrnPurchase)), "0.00")), 11)

                strprtLine = Columnvalue(0) & " " & Columnvalue(1) & " " & Columnvalue(2) & " " & Columnvalue(3) & " " & Columnvalue(4) & " " & Columnvalue(5) & " " & Columnvalue(6) & " " & Columnvalue(7)
                ItemCount = ItemCount + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & Columnvalue(6) & Columnvalue(7))
                If ItemCount >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    ItemCount = 0
                End If

                Columnvalue(6) = LSet("", 7)
                Columnvalue(7) = RSet("-----------", 11)
                ItemCount = ItemCount + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & Columnvalue(6) & Columnvalue(7))
            Else
                ' With no receipts, only a rule is printed before the settlement list.
                Columnvalue(6) = LSet("", 7)
                Columnvalue(7) = RSet("-----------", 11)
                ItemCount = ItemCount + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & Columnvalue(6) & Columnvalue(7))

            End If

            '-------------------------------------for Physical Look 
            Dim PnAccountBal As Double = 0
            Dim PnPurchase As Double = 0
            ' DataColl rows are listed in the right-hand column as a 7-character detail followed
            ' by an 11-character amount.
            With DataColl
                For i = 0 To .RowCount - 2
                    ' Details are cut to 7 characters, so "PURCHASE" becomes "PURCHAS", which the
                    ' filter below matches.
                    Columnvalue(0) = LSet(Trim(.Item("Details", i).Value & ""), 7)
                    ' Receipts go to PnAccountBal. Other rows go to PnPurchase, except ORDER rows
                    ' with RecIss I, which stay out of the sum even though they print as ADVANCE.
                    If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                        PnAccountBal = Val(PnAccountBal) + Val(Trim(.Item("Amounts", i).Value & ""))
                    Else
                        If UCase(Trim(Columnvalue(0))) = "ORDER" And UCase(Trim(.Item("RecIss", i).Value & "")) = "I" Then
                        Else
                            PnPurchase = Val(PnPurchase) + Val(Trim(.Item("Amounts", i).Value & ""))
                        End If
                    End If

                    strprtLine = Trim(.Item(0, 0).Value & "")

                    If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then

                        ' Receipt amounts print negated, so 1500 prints as -1500.00; a zero amount
                        ' prints blank.
                        Columnvalue(1) = RSet(IIf(Val(Trim(.Item("Amounts", i).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", i).Value & "")) * -1, "0.00")), 11)
                    Else
                        Columnvalue(1) = RSet(IIf(Val(Trim(.Item("Amounts", i).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", i).Value & "")), "0.00")), 11)
                    End If
                    strprtLine = Columnvalue(0) & " " & Columnvalue(1)

                    ' Rows whose detail starts with PURCHAS, and ORDER receipt rows, are not
                    ' printed. ORDER issue rows print relabelled as ADVANCE.
                    If UCase(Trim(Mid(Columnvalue(0), 1, 7))) <> "PURCHAS" Then
                        If UCase(Trim(Columnvalue(0))) = "ORDER" And UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                        Else
                            If UCase(Trim(Columnvalue(0))) = "ORDER" And UCase(Trim(.Item("RecIss", i).Value & "")) = "I" Then
                                Columnvalue(0) = LSet(Trim("ADVANCE"), 7)
                            End If
                            ' Here the page check runs before the line is counted and printed,
                            ' unlike the item loop, where it follows the print.
                            If ItemCount >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                ItemCount = 0
                            End If
                            ItemCount = ItemCount + 1
                            PrintLine(1, Chr(27) & Chr(18) & Space(62) & Columnvalue(0) & Columnvalue(1))
                        End If
                    End If
                Next
                ' Balance is PrnTotal less PnPurchase and prints only when non-zero. For example,
                ' PrnTotal 5000 and one non-order issue row of 2000 give 3000.00.
                If Val(PrnTotal) - Val(PnPurchase) <> 0 Then
                    ItemCount = ItemCount + 1
                    Columnvalue(0) = LSet("Balance", 7)
                    Columnvalue(1) = RSet(Format(Val(PrnTotal) - Val(PnPurchase), "0.00"), 11)
                    PrintLine(1, Chr(27) & Chr(18) & Space(62) & Columnvalue(0) & Columnvalue(1))
                End If
            End With

        End If

        '-------------------------------------
        PrintLine(1, " ")
        ' Nine blank lines in all follow the last figures.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")

        ' Closes file number 1, which every PrintLine above wrote to, so the same number can be
        ' reused for the batch file.
        FileClose(1)
        ' The batch file is written only when Dir finds no SKBill.Bat in SKCurDir. An existing one
        ' is run as it stands.
        If Dir(conset.SKCurDir & "\SKBill.Bat") = "" Then
            FileOpen(1, conset.SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' The batch uses the type command to copy SKBill.txt from SKCurDir to the PRN device,
            ' then exits.
            PrintLine(1, "type """ & conset.SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If

        ' When LazerPrint is False, the batch is launched through Shell, which returns without
        ' waiting for it. Otherwise nothing is sent to the printer here.
        If LazerPrint = False Then
            Call Shell("""" & conset.SKCurDir & "\SKBill.Bat""")
        End If
    End Sub
End Class
