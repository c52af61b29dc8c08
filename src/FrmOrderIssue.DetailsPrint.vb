' Prints the detail rows and footer of a transaction as fixed-width text to file number 1, then
' sends that output to the printer through a batch file. DetailsPrint walks the item grid
' DataSalView and prints either sales rows or purchase receipt rows, depending on the SALES and
' PURCHASE flags. While doing so it adds quantities and values into the form-level totals
' PrnAmount, PrnTotal, PrnTax and PrnDiscount. It then prints a totals block and, outside purchase
' mode, walks the payment grid DataColl to print payment lines and a balance. A shared line
' counter triggers a form feed and CompanyHead every 17 counted lines, and StartLine is advanced
' in place as rows are read.
Imports C1.Win.C1FlexGrid
Imports System.Math
Partial Public Class FrmOrderIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every line with PrintLine(1, ...), so file number 1 must already be open for output
    ''' on entry, and the method closes it near the end. PrnAmount, PrnTotal and PrnTax are only
    ''' added to here, never cleared, so they build on whatever they held on entry.
    ''' </summary>
    Private Sub DetailsPrint()
        ' Counts lines since the last page break. At 17 a form feed is sent, CompanyHead reprints
        ' the heading, and counting restarts from 0.
        Dim i As Integer
        ' Running sums over issue (RecIss "I") rows. a2, the sum of their Total column, is later
        ' shown as the purchase deduction in the footer.
        Dim a1, a2, a3 As Double
        Dim currRow As Integer
        Dim TStr As String = ""
        Dim Str1 As String = ""
        ' Holds the column pieces of one output line. Each piece is padded or cut to a fixed width
        ' by LSet/RSet, so columns line up on a monospaced printout.
        Dim PrnStr(10) As String
        i = 0
        a1 = 0
        a2 = 0
        a3 = 0
        currRow = 0
        With DataSalView
            ' Discount is summed from zero for this printout, unlike the other Prn totals.
            PrnDiscount = 0
            ' Stops one short of the last grid row. StartLine moves in step with currRow, so
            ' StartLine + 1 is the row's 1-based grid position. Rows skipped by the filters below
            ' leave gaps in the serials: an issue row at position 1 makes the next sale print as
            ' 2.
            For currRow = StartLine To .RowCount - 2
                Str1 = .Item("Remarks", currRow).Value & ""
                ' In sales mode every row except issue rows is printed. Issue rows are only summed
                ' further down.
                If SALES = True And PURCHASE = False Then
                    If Not UCase(Trim(.Item("RecIss", currRow).Value & "")) = "I" Then
                        TStr = Trim(.Item(0, StartLine).Value & "")
                        ' Serial (3), item name (21), pieces (7) and weight (9) make a
                        ' 40-character line, which matches the 40-dash rules around the TOTAL row.
                        PrnStr(0) = LSet(CStr(StartLine + 1), 3)
                        PrnStr(1) = LSet(Trim((.Item("ItemName", currRow).Value & "")), 21)
                        PrnStr(2) = RSet(Format(Val(Trim(.Item("Pieces", currRow).Value & "")), "0.0"), 7)
                        PrnStr(3) = RSet(IIf(Trim(.Item("Weight", currRow).Value & "") = "", "", Trim(.Item("Weight", currRow).Value & "")), 9)
                        ' For this fixed list of company codes, the wastage column shows the raw
                        ' Wastage value and is blank when it reads as zero. Other companies show
                        ' WasPer with a percent sign when it is non-zero, and otherwise the raw
                        ' Wastage text.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            PrnStr(4) = RSet(IIf(Val(Trim(.Item("Wastage", currRow).Value & "")) = 0, "", Trim(.Item("Wastage", currRow).Value & "")), 8)
                        ElseIf Not Val(.Item("WasPer", currRow).Value & "") = 0 Then
                            PrnStr(4) = RSet(Val((.Item("WasPer", currRow).Value & "")) & "%", 8)
                        Else
                            PrnStr(4) = RSet(IIf(Trim(.Item("Wastage", currRow).Value & "") = "", "", Trim(.Item("Wastage", currRow).Value & "")), 8)
                        End If
                        PrnStr(6) = RSet(IIf(Val(Trim(.Item("MakCharge", currRow).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", currRow).Value & "")), "0")), 7)
                        PrnStr(5) = RSet(IIf(Val(Trim(.Item("Rate", currRow).Value & "")) = 0, "", Val(Trim(.Item("Rate", currRow).Value & ""))), 6)
                        PrnStr(7) = RSet(IIf((Val(Trim(.Item("Amount", currRow).Value & "")) + Val(Trim(.Item("Discount", currRow).Value & ""))) = 0, "", Format((Val(Trim(.Item("Amount", currRow).Value & "")) + Val(Trim(.Item("Discount", currRow).Value & ""))), "0.00")), 11)
                        TStr = PrnStr(0) + PrnStr(1) + PrnStr(2) + PrnStr(3)

                        ' In sales mode PrnAmount sums pieces and PrnTotal sums weight. This is
                        ' why the TOTAL row formats them with one and three decimals.
                        PrnDiscount = PrnDiscount + Val(Trim(.Item("Discount", currRow).Value & ""))
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Pieces", currRow).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Weight", currRow).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", currRow).Value & ""))

                        i = i + 1
                        ' Chr(27) & Chr(18) is a printer control prefix sent ahead of each item
                        ' line.
                        PrintLine(1, Chr(27) & Chr(18) & TStr)
                        ' Page break: after 17 counted lines a form feed (Chr(12)) ends the page
                        ' and CompanyHead starts the next one.
                        If i >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            i = 0
                        End If
                        ' Non-blank remarks go on their own line, indented three spaces, and count
                        ' toward the page limit.
                        If Not Trim(Str1) = "" Then
                            i = i + 1
                            PrintLine(1, Space(3) & Trim(Str1))
                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                    End If
                End If
                ' Runs for every issue row in any mode, including rows the sales branch skipped.
                If UCase(Trim(.Item("RecIss", currRow).Value & "")) = "I" Then
                    a1 = Val(a1) + Val(Trim(.Item("Amount", currRow).Value & ""))
                    a2 = Val(a2) + Val(Trim(.Item("Total", currRow).Value & ""))
                    a3 = Val(a3) + Val(Trim(.Item("Tax", currRow).Value & ""))
                End If
                ' Purchase mode prints only receipt (R) rows.
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", currRow).Value & "")) = "R" Then
                        TStr = Trim(.Item(0, StartLine).Value & "")
                        PrnStr(0) = LSet(CStr(StartLine + 1), 3)
                        ' The item name gets 27 characters here. Together with the other columns
                        ' the line is 3+27+7+9+8+1+6+1+7+11 = 80 characters.
                        PrnStr(1) = LSet(Trim((.Item("ItemName", currRow).Value & "")), 27)
                        PrnStr(2) = RSet(Format(Val(Trim(.Item("Pieces", currRow).Value & "")), "0.0"), 7)
                        PrnStr(3) = RSet(IIf(Trim(.Item("Weight", currRow).Value & "") = "", "", Trim(.Item("Weight", currRow).Value & "")), 9)
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            ' For the listed company codes, the column shows Wastage when it is
                            ' non-zero. Otherwise it falls back to LessWeight when that is
                            ' non-zero, and is blank if both are zero.
                            PrnStr(4) = RSet(IIf(Val(Trim(.Item("Wastage", currRow).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", currRow).Value & "")) = 0, "", Trim(.Item("LessWeight", currRow).Value & "")), Trim(.Item("Wastage", currRow).Value & "")), 8)
                        Else
                            If Not Val(.Item("WasPer", currRow).Value & "") = 0 Then
                                PrnStr(4) = RSet(Val((.Item("WasPer", currRow).Value & "")) & "%", 8)
                            Else
                                PrnStr(4) = RSet(IIf(Trim(.Item("Wastage", currRow).Value & "") = "", "", Trim(.Item("Wastage", currRow).Value & "")), 8)
                            End If
                        End If
                        PrnStr(6) = RSet(IIf(Val(Trim(.Item("MakCharge", currRow).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", currRow).Value & "")), "0")), 7)
                        PrnStr(5) = RSet(IIf(Val(Trim(.Item("Rate", currRow).Value & "")) = 0, "", Val(Trim(.Item("Rate", currRow).Value & ""))), 6)
                        PrnStr(7) = RSet(IIf(Val(Trim(.Item("Amount", currRow).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", currRow).Value & "")), "0.00")), 11)
                        TStr = PrnStr(0) & PrnStr(1) & PrnStr(2) & PrnStr(3) & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & PrnStr(7)

                        ' In purchase mode PrnAmount and PrnTotal sum money (Amount and Total),
                        ' not the pieces and weight summed in sales mode.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", currRow).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", currRow).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", currRow).Value & ""))
                        i = i + 1
                        PrintLine(1, Chr(27) & Chr(18) & TStr)
                        If i >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            i = 0
                        End If
                        ' The extra line appears only when HallMark, stone and diamond amounts sum
                        ' to non-zero, so values of 100 and -100 cancel and print nothing. Each
                        ' part appears only if its own value is non-zero: HM 0, stone 150, diamond
                        ' 0 shows just "Stone Amt:150".
                        If Not (Val(Trim(.Item("StoneAmt", currRow).Value & "")) + Val(Trim(.Item("DiamondAmt", currRow).Value & "")) + Val(Trim(.Item("HM", currRow).Value & ""))) = 0 Then
                            i = i + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", currRow).Value & "")) = 0, "", "HallMark :" & (Val(Trim(.Item("HM", currRow).Value & "")))) & " " & IIf(Val(Trim(.Item("StoneAmt", currRow).Value & "")) = 0, "", "Stone Amt:" & (Val(Trim(.Item("StoneAmt", currRow).Value & "")))) & " " & IIf(Val(Trim(.Item("DiamondAmt", currRow).Value & "")) = 0, "", "Diamond Amt:" & (Val(Trim(.Item("DiamondAmt", currRow).Value & "")))))
                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                        If Not Trim(Str1) = "" Then
                            i = i + 1
                            PrintLine(1, Space(3) & Trim(Str1))
                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                    End If
                End If
                ' Keeps StartLine equal to currRow + 1 after each pass, so it ends one past the
                ' last row read.
                StartLine = StartLine + 1
            Next
        End With
        i = i + 1
        PrintLine(1, "----------------------------------------")
        ' The TOTAL row reuses the sales column widths 3, 21, 7 and 9.
        PrnStr(0) = LSet("", 3)
        PrnStr(1) = LSet("TOTAL", 21)
        ' PrnAmount gets one decimal and PrnTotal three, so 12 and 45.5 print as 12.0 and 45.500.
        PrnStr(2) = RSet(Format(Val(PrnAmount), "0.0"), 7)
        PrnStr(3) = RSet(Format(Val(PrnTotal), "0.000"), 9)
        PrintLine(1, PrnStr(0) & PrnStr(1) & PrnStr(2) & PrnStr(3))
        PrintLine(1, "----------------------------------------")
        PrnStr(6) = LSet("Amount", 7)
        PrnStr(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        TStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
        i = i + 1
        ' Footer rows start at column 63: 62 spaces, a 7-character label and an 11-character value
        ' fill 80 characters. Only PrnStr(6) and PrnStr(7) reach the printer.
        If Not Val(PrnDiscount) = 0 Then
            PrnStr(0) = LSet("", 4)
            PrnStr(1) = LSet("", 24)
            PrnStr(2) = RSet("", 7)
            PrnStr(3) = RSet("", 14)
            PrnStr(4) = RSet("", 10)
            PrnStr(5) = RSet("", 10)
            ' The 7-character width cuts the label to "Discoun".
            PrnStr(6) = LSet("Discount", 7)
            PrnStr(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            TStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
            i = i + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
            If i >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
            PrnDiscount = 0
        End If
        ' GST and Total rows print only when summed tax is non-zero. Otherwise the footer goes
        ' straight to the rule and net figure.
        If Not Val(PrnTax) = 0 Then
            PrnStr(0) = LSet("", 4)
            PrnStr(1) = LSet("", 24)
            PrnStr(2) = RSet("", 7)
            PrnStr(3) = RSet("", 14)
            PrnStr(4) = RSet("", 10)
            PrnStr(5) = RSet("", 10)
            PrnStr(6) = LSet("GST", 7)
            PrnStr(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            TStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
            i = i + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
            If i >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If

            PrnStr(0) = LSet("", 4)
            PrnStr(1) = LSet("", 24)
            PrnStr(2) = RSet("", 7)
            PrnStr(3) = RSet("", 14)
            PrnStr(4) = RSet("", 10)
            PrnStr(5) = RSet("", 10)
            PrnStr(6) = LSet("Total", 7)
            PrnStr(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            TStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
            i = i + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
            If i >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
        End If
        ' An 11-dash rule sits under the value column.
        PrnStr(6) = LSet("", 7)
        PrnStr(7) = RSet("-----------", 11)
        i = i + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
        TStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3)
        PrnStr(0) = LSet("", 4)
        PrnStr(1) = LSet("", 24)
        PrnStr(2) = RSet("", 7)
        PrnStr(3) = RSet("", 14)
        PrnStr(4) = RSet("", 10)
        PrnStr(5) = RSet("", 10)
        PrnStr(6) = LSet("", 7)
        ' The net figure is PrnTotal + PrnRndOff - PrnDiscount, left blank when it comes to zero.
        ' For example, 1000 + 0.40 - 0 prints 1000.40.
        PrnStr(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)), "0.00")), 11)
        TStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
        i = i + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
        ' The purchase deduction and payment details print only outside purchase mode.
        If Not PURCHASE Then
            ' When issue rows give a non-zero a2, it is shown as a deduction and a second net
            ' figure follows.
            If Not Val(a2) = 0 Then
                PrnStr(0) = LSet("", 4)
                PrnStr(1) = LSet("", 24)
                PrnStr(2) = RSet("", 7)
                PrnStr(3) = RSet("", 14)
                PrnStr(4) = RSet("", 10)
                PrnStr(5) = RSet("", 10)
                ' The 7-character width cuts the label to "Purchas".
                PrnStr(6) = LSet("Purchase", 7)
                PrnStr(7) = RSet(IIf(Val(a2) = 0, "", Format(Val(a2), "0.00")), 11)
                TStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
                If i >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                PrnStr(6) = LSet("", 7)
                PrnStr(7) = RSet("-----------", 11)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
                If i >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                TStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
                PrnStr(0) = LSet("", 4)
                PrnStr(1) = LSet("", 24)
                PrnStr(2) = RSet("", 7)
                PrnStr(3) = RSet("", 14)
                PrnStr(4) = RSet("", 10)
                PrnStr(5) = RSet("", 10)
                PrnStr(6) = LSet("", 7)
                ' The second net figure is PrnTotal + PrnRndOff - (PrnDiscount + a2). For example,
                ' 1000 + 0 - (0 + 300) prints 700.00.
                PrnStr(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(a2))) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(a2))), "0.00")), 11)
                TStr = PrnStr(0) & " " & PrnStr(1) & " " & PrnStr(2) & " " & PrnStr(3) & " " & PrnStr(4) & " " & PrnStr(5) & " " & PrnStr(6) & " " & PrnStr(7)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
                If i >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                PrnStr(6) = LSet("", 7)
                PrnStr(7) = RSet("-----------", 11)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
            Else
                PrnStr(6) = LSet("", 7)
                PrnStr(7) = RSet("-----------", 11)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(6) & PrnStr(7))
            End If
            Dim b1, b2 As Double
            b1 = 0
            b2 = 0
            ' Each payment row prints the first 7 characters of Details and its Amounts.
            ' Non-receipt rows feed the balance.
            With DataColl
                ' Uses the same one-short bound as the item loop, but starts from row 0.
                For currRow = 0 To .RowCount - 2
                    PrnStr(0) = LSet(Trim((.Item("Details", currRow).Value & "")), 7)
                    ' b1 sums receipt rows, and ORDER issue rows are left out of both sums. Every
                    ' other row adds to b2, which is subtracted for the balance.
                    If UCase(Trim(.Item("RecIss", currRow).Value & "")) = "R" Then
                        b1 = Val(b1) + Val(Trim(.Item("Amounts", currRow).Value & ""))
                    ElseIf UCase(Trim(PrnStr(0))) = "ORDER" And UCase(Trim(.Item("RecIss", currRow).Value & "")) = "I" Then
                    Else
                        b2 = Val(b2) + Val(Trim(.Item("Amounts", currRow).Value & ""))
                    End If
                    TStr = Trim(.Item(0, 0).Value & "")
                    If UCase(Trim(.Item("RecIss", currRow).Value & "")) = "R" Then
                        ' Receipt amounts print negated, so 100 shows as -100.00.
                        PrnStr(1) = RSet(IIf(Val(Trim(.Item("Amounts", currRow).Value & "")) = 0, "", Format((Val(Trim(.Item("Amounts", currRow).Value & "")) * -1), "0.00")), 11)
                    Else
                        PrnStr(1) = RSet(IIf(Val(Trim(.Item("Amounts", currRow).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", currRow).Value & "")), "0.00")), 11)
                    End If
                    TStr = PrnStr(0) & " " & PrnStr(1)
                    ' Details are already cut to 7 characters, so "PURCHASE" becomes "PURCHAS" and
                    ' matches here. Those rows and ORDER receipt rows are not printed.
                    If Not UCase(Trim(Mid(PrnStr(0), 1, 7))) = "PURCHAS" Then
                        If UCase(Trim(PrnStr(0))) = "ORDER" And UCase(Trim(.Item("RecIss", currRow).Value & "")) = "R" Then
                        Else
                            If UCase(Trim(PrnStr(0))) = "ORDER" And UCase(Trim(.Item("RecIss", currRow).Value & "")) = "I" Then
                                ' An ORDER issue row prints under the label ADVANCE.
                                PrnStr(0) = LSet(Trim("ADVANCE"), 7)
                            End If
                            ' Here the page check runs before the line is counted and printed, the
                            ' reverse of the item loop.
                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                            i = i + 1
                            PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(0) & PrnStr(1))
                        End If
                    End If
                Next
                ' The balance is PrnTotal - b2, printed only when non-zero. With PrnTotal 1000 and
                ' payments Cash I 400, ORDER I 200 and Card R 100, b2 is 400 and 600.00 is
                ' printed.
                If Not Val(PrnTotal) - Val(b2) = 0 Then
                    i = i + 1
                    PrnStr(0) = LSet("Balance", 7)
                    PrnStr(1) = RSet(Format(Val(PrnTotal) - Val(b2), "0.00"), 11)
                    PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrnStr(0) & PrnStr(1))
                End If
            End With
        End If
        ' Nine blank lines end the printout.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        ' Ends all writing done through file number 1. The same number is then reused for the
        ' batch file.
        FileClose(1)
        ' The batch is written only if it does not exist yet, so an existing SKBill.Bat is reused
        ' unchanged. It types SKBill.txt from SKCurDir to the PRN device and exits.
        If Dir(conset.SKCurDir & "\SKBill.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Runs only when LazerPrint is False. The batch runs minimized with Wait set to False, so
        ' the method returns without waiting for it to finish.
        If LazerPrint = False Then Shell("""" & conset.SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus, False, -1)
    End Sub
End Class
