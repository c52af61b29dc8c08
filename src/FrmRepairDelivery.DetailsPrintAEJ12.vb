' Prints the item lines and footer of a repair delivery bill as plain text to file number 1, which
' must already be open, then closes it and, unless LazerPrint is set, sends the text file to the
' printer through a batch file. Rows of DataSalView from StartLine on print either as sales lines
' (RecIss not R, when SALES is set and PURCHASE is not) or as purchase lines (RecIss R, when
' PURCHASE is set). Running totals build up in the non-local PrnAmount, PrnTotal, PrnTax and
' PrnDiscount values. The footer prints the totals, discount, GST, the net figure, any purchase
' deduction, then the DataColl payment rows and the remaining balance. A local line count i forces
' a form feed and CompanyHead after 17 lines in the purchase part and parts of the footer.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows.Forms
Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

#Region "  Form Level Variables  "

    ''' <summary>
    ''' The caller sets StartLine to the first DataSalView row to print, and StartLine moves up by
    ''' one per row, so afterwards it points past the rows handled. Only PrnDiscount is reset here;
    ''' PrnAmount, PrnTotal and PrnTax are added to, so they carry in whatever value they held
    ''' before the call.
    ''' </summary>
    Private Sub DetailsPrintAEJ12()

        Dim TmpLine As String = ""
        Dim TmpSpace As String = ""
        ' Eleven slots, 0 to 10. Slots 0 to 7 hold the fixed-width columns of one printed line and
        ' are filled again for each footer line.
        Dim PrintField(10) As String
        Dim i As Integer = 0
        Dim Amount As Double = 0, Total As Double = 0, Tax As Double = 0

        Dim sno As Integer = 0
        With DataSalView
            PrnDiscount = 0
            ' The loop stops at RowCount - 2, so the last grid row is never printed. sno starts at
            ' StartLine and both go up by one each pass, so they stay equal and StartLine + 1 in
            ' column 0 is the 1-based row number.
            For sno = StartLine To (.RowCount - 2)
                ' Row remarks, printed as an indented line of their own when not blank.
                TmpSpace = .Item("Remarks", sno).Value & ""

                ' Sales lines take only rows whose RecIss is anything but R, including a blank
                ' RecIss.
                If SALES = True And PURCHASE = False Then
                    If UCase(Trim(.Item("RecIss", sno).Value & "")) <> "R" Then

                        TmpLine = Trim(.Item(0, StartLine).Value & "")
                        PrintField(0) = LSet(StartLine + 1, 3)
                        PrintField(1) = LSet(Trim(.Item("ItemName", sno).Value & ""), 25)
                        PrintField(2) = RSet(Format(Val(Trim(.Item("Pieces", sno).Value & "")), "0.0"), 7)
                        ' The gross amount is Amt plus Discount1, so the discount is added back
                        ' here and taken off once in the footer; a zero sum prints blank. Example:
                        ' Amt 950 with Discount1 50 gives 1000.00 right-aligned in 9 characters.
                        PrintField(3) = RSet(IIf(Val(Val(.Item("Amt", sno).Value & "") + Val(.Item("Discount1", sno).Value & "")) = 0, "", Format(Val(.Item("Amt", sno).Value & "") + Val(.Item("Discount1", sno).Value & ""), "0.00")), 9)
                        ' For the listed company codes the wastage column shows the raw Wastage
                        ' value. For every other code it shows WasPer with a percent sign when
                        ' non-zero, else the Wastage1 text. Example: WasPer 8 gives six spaces and
                        ' 8% in 8 characters.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            PrintField(4) = RSet(IIf(Val(Trim(.Item("Wastage", sno).Value & "")) = 0, "", Trim(.Item("Wastage", sno).Value & "")), 8)
                        Else
                            If Not (Val(.Item("WasPer", sno).Value & "") = 0) Then
                                PrintField(4) = RSet(Val(.Item("WasPer", sno).Value & "") & "%", 8)
                            Else
                                PrintField(4) = RSet(IIf(Trim(.Item("Wastage1", sno).Value & "") = "", "", Trim(.Item("Wastage1", sno).Value & "")), 8)
                            End If
                        End If
                        PrintField(6) = RSet(IIf(Val(Trim(.Item("MakCharge1", sno).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge1", sno).Value & "")), "0")), 7)
                        PrintField(5) = RSet(IIf(Val(Trim(.Item("Rate1", sno).Value & "")) = 0, "", Val(Trim(.Item("Rate1", sno).Value & ""))), 6)
                        PrintField(7) = RSet(IIf(Val(Trim(.Item("Amt", sno).Value & "")) + Val(Trim(.Item("Discount1", sno).Value & "")) = 0, "", Format(Val(Trim(.Item("Amt", sno).Value & "")) + Val(Trim(.Item("Discount1", sno).Value & "")), "0.00")), 11)

                        ' The printed sales line holds only serial number, item name, pieces and
                        ' gross amount.
                        TmpLine = PrintField(0) & PrintField(1) & PrintField(2) & PrintField(3)
                        PrnDiscount += Val(Trim(.Item("Discount1", sno).Value & ""))
                        ' In the sales branch PrnAmount sums Pieces rather than money, which is
                        ' why the TOTAL footer line prints it with one decimal.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Pieces", sno).Value & ""))
                        ' PrnTotal sums gross amounts (Amt plus Discount1), the same figure shown
                        ' in column 3.
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Amt", sno).Value & "")) + Val(Trim(.Item("Discount1", sno).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", sno).Value & ""))

                        i += 1

                        PrintLine(1, Chr(27) & Chr(18) & TmpLine)

                        ' With a LessWeight the stored NetWeight is printed with the weight and
                        ' the deduction beside it, for example RecdWt : 10.250 (10.500-0.250);
                        ' otherwise only Weight is printed.
                        If Not (Val(.Item("LessWeight", sno).Value & "") = 0) Then
                            PrintLine(1, Chr(27) & Chr(18) & "RecdWt : " & Format(Val(.Item("NetWeight", sno).Value & ""), "0.000") & " (" & Format(Val(.Item("Weight", sno).Value & ""), "0.000") & "-" & Format(Val(.Item("LessWeight", sno).Value & ""), "0.000") & ")")
                        Else
                            PrintLine(1, Chr(27) & Chr(18) & "RecdWt : " & Format(Val(.Item("Weight", sno).Value & ""), "0.000"))
                        End If
                        ' The delivered weight is padded to 9 characters so the making-charge text
                        ' lines up after it; a zero MakCharge1 leaves that part empty.
                        PrintLine(1, Chr(27) & Chr(18) & "DelvWt : " & LSet(Format(Val(.Item("TagGrsWeight", sno).Value & ""), "0.000"), 9) & "   " & IIf(Val(.Item("MakCharge1", sno).Value & "") = 0, "", "MC  " & Format(Val(.Item("MakCharge1", sno).Value & ""), "0.00")))
                        ' AddWt shows TagGrsWeight1, then Wastage1 times Rate1, all to three
                        ' decimals.
                        PrintLine(1, Chr(27) & Chr(18) & "AddWt  : " & LSet(Format(Val(.Item("TagGrsWeight1", sno).Value & ""), "0.000"), 9) & " + Was " & Format(Val(.Item("Wastage1", sno).Value & ""), "0.000") & " * " & Format(Val(.Item("Rate1", sno).Value & ""), "0.000"))
                        ' The sales branch counts its lines in i but never starts a new page.
                        If Not (Trim(TmpSpace) = "") Then

                            i += 1
                            PrintLine(1, Space(3) & Trim(TmpSpace))

                        End If
                    End If
                End If
                ' Receipt rows are summed into the local Amount, Total and Tax whether or not they
                ' print. Total later becomes the Purchase deduction in the footer.
                If UCase(Trim(.Item("RecIss", sno).Value & "")) = "R" Then

                    Amount = Val(Amount) + Val(Trim(.Item("Amount", sno).Value & ""))
                    Total = Val(Total) + Val(Trim(.Item("Total", sno).Value & ""))
                    Tax = Val(Tax) + Val(Trim(.Item("Tax", sno).Value & ""))
                End If
                ' Purchase lines take only R rows and print all eight columns.
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", sno).Value & "")) = "R" Then

                        TmpLine = Trim(.Item(0, StartLine).Value & "")
                        PrintField(0) = LSet(StartLine + 1, 3)
                        PrintField(1) = LSet(Trim(.Item("ItemName", sno).Value & ""), 25)
                        PrintField(2) = RSet(Format(Val(Trim(.Item("Pieces", sno).Value & "")), "0.0"), 7)
                        ' The Weight text is printed as stored, not reformatted, and a blank
                        ' weight stays blank.
                        PrintField(3) = RSet(IIf(Trim(.Item("Weight", sno).Value & "") = "", "", Trim(.Item("Weight", sno).Value & "")), 9)
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            ' For the listed codes a zero Wastage falls back to LessWeight; if
                            ' that is zero too, the column is blank.
                            PrintField(4) = RSet(IIf(Val(Trim(.Item("Wastage", sno).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", sno).Value & "")) = 0, "", Trim(.Item("LessWeight", sno).Value & "")), Trim(.Item("Wastage", sno).Value & "")), 8)
                        Else
                            If Not (Val(.Item("WasPer", sno).Value & "") = 0) Then
                                PrintField(4) = RSet(Val(.Item("WasPer", sno).Value & "") & "%", 8)
                            Else
                                PrintField(4) = RSet(IIf(Trim(.Item("Wastage", sno).Value & "") = "", "", Trim(.Item("Wastage", sno).Value & "")), 8)
                            End If

                        End If
                        ' Making charge prints with no decimals, rate as Val returns it, and
                        ' amount with two decimals.
                        PrintField(6) = RSet(IIf(Val(Trim(.Item("MakCharge", sno).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", sno).Value & "")), "0")), 7)
                        PrintField(5) = RSet(IIf(Val(Trim(.Item("Rate", sno).Value & "")) = 0, "", Val(Trim(.Item("Rate", sno).Value & ""))), 6)
                        PrintField(7) = RSet(IIf(Val(Trim(.Item("Amount", sno).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", sno).Value & "")), "0.00")), 11)
                        TmpLine = PrintField(0) & PrintField(1) & PrintField(2) & PrintField(3) & PrintField(4) & " " & PrintField(5) & " " & PrintField(6) & PrintField(7)

                        ' Here PrnAmount sums the Amount column and PrnTotal sums Total, so both
                        ' hold different figures than in the sales branch.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", sno).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", sno).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", sno).Value & ""))
                        i += 1
                        PrintLine(1, Chr(27) & Chr(18) & TmpLine)
                        ' After 17 counted lines a form feed, Chr(12), ends the page and
                        ' CompanyHead prints a new heading before i restarts at 0.
                        If i >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            i = 0
                        End If
                        ' The extra line appears only when hallmark, stone and diamond amounts add
                        ' up to non-zero; any of the three that is zero is left out of the text.
                        If Not (Val(Trim(.Item("StoneAmt", sno).Value & "")) + Val(Trim(.Item("DiamondAmt", sno).Value & "")) + Val(Trim(.Item("HM", sno).Value & "")) = 0) Then
                            i = i + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", sno).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", sno).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", sno).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", sno).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", sno).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", sno).Value & ""))))

                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                        ' Remarks print as their own indented line and count toward the page.
                        If Not (Trim(TmpSpace) = "") Then
                            i += 1

                            PrintLine(1, Space(3) & Trim(TmpSpace))
                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If

                    End If
                End If
                StartLine += 1
            Next
        End With
        i = i + 1
        ' The footer starts here. The TOTAL line shows PrnAmount with one decimal and PrnTotal
        ' with two.
        PrintLine(1, "---------------------------------------------")
        PrintField(0) = LSet("", 3)
        PrintField(1) = LSet("TOTAL", 25)
        PrintField(2) = RSet(Format(Val(PrnAmount), "0.0"), 7)
        PrintField(3) = RSet(Format(Val(PrnTotal), "0.00"), 9)
        PrintLine(1, PrintField(0) & PrintField(1) & PrintField(2) & PrintField(3))
        PrintLine(1, "---------------------------------------------")
        PrintField(6) = LSet("Amount", 7)

        PrintField(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)

        TmpLine = PrintField(0) & " " & PrintField(1) & " " & PrintField(2) & " " & PrintField(3) & " " & PrintField(4) & " " & PrintField(5) & " " & PrintField(6) & " " & PrintField(7)
        i += 1
        ' The DISC line prints only for a non-zero PrnDiscount, and at the left margin. The GST
        ' and Total lines below are pushed 62 spaces to the right.
        If Not (Val(PrnDiscount) = 0) Then
            PrintField(0) = LSet("", 4)
            PrintField(1) = LSet("", 24)
            PrintField(2) = RSet("", 7)
            PrintField(3) = RSet("", 14)
            PrintField(4) = RSet("", 10)
            PrintField(5) = RSet("", 10)
            PrintField(6) = LSet("DISC", 7)
            PrintField(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            TmpLine = PrintField(0) & " " & PrintField(1) & " " & PrintField(2) & " " & PrintField(3) & " " & PrintField(4) & " " & PrintField(5) & " " & PrintField(6) & " " & PrintField(7)
            i += 1
            PrintLine(1, Chr(27) & Chr(18) & PrintField(6) & PrintField(7))
            If i >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
        End If
        ' The GST line and the Total line under it print only when PrnTax is non-zero.
        If Not (Val(PrnTax) = 0) Then
            PrintField(0) = LSet("", 4)
            PrintField(1) = LSet("", 24)
            PrintField(2) = RSet("", 7)
            PrintField(3) = RSet("", 14)
            PrintField(4) = RSet("", 10)
            PrintField(5) = RSet("", 10)
            PrintField(6) = LSet("GST", 7)
            PrintField(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            TmpLine = PrintField(0) & " " & PrintField(1) & " " & PrintField(2) & " " & PrintField(3) & " " & PrintField(4) & " " & PrintField(5) & " " & PrintField(6) & " " & PrintField(7)
            i += 1
            ' The GST and Total figures print 62 spaces in, as do the rule, net, Purchase and
            ' balance-rule lines after them.
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrintField(6) & PrintField(7))
            If i >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
            PrintField(0) = LSet("", 4)
            PrintField(1) = LSet("", 24)
            PrintField(2) = RSet("", 7)
            PrintField(3) = RSet("", 14)
            PrintField(4) = RSet("", 10)
            PrintField(5) = RSet("", 10)
            PrintField(6) = LSet("Total", 7)
            PrintField(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            TmpLine = PrintField(0) & " " & PrintField(1) & " " & PrintField(2) & " " & PrintField(3) & " " & PrintField(4) & " " & PrintField(5) & " " & PrintField(6) & " " & PrintField(7)
            i = i + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrintField(6) & PrintField(7))
            If i >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
        End If
        PrintField(6) = LSet("", 7)
        PrintField(7) = RSet("-----------", 11)

        i += 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrintField(6) & PrintField(7))
        TmpLine = PrintField(0) & " " & PrintField(1) & " " & PrintField(2) & " " & PrintField(3)


        PrintField(0) = LSet("", 4)
        PrintField(1) = LSet("", 24)
        PrintField(2) = RSet("", 7)
        PrintField(3) = RSet("", 14)
        PrintField(4) = RSet("", 10)
        PrintField(5) = RSet("", 10)
        PrintField(6) = LSet("", 7)
        ' The net figure is PrnTotal plus PrnRndOff minus PrnDiscount, blank when it is zero.
        ' Example: 1000 + 0.40 - 50 gives 950.40.
        PrintField(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(((Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount)), "0.00")), 11)
        TmpLine = PrintField(0) & " " & PrintField(1) & " " & PrintField(2) & " " & PrintField(3) & " " & PrintField(4) & " " & PrintField(5) & " " & PrintField(6) & " " & PrintField(7)


        i += 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrintField(6) & PrintField(7))
        ' The purchase deduction and the payment rows print only when PURCHASE is not set.
        If PURCHASE = False Then

            ' A non-zero Total from receipt rows is printed as Purchase and taken off the net
            ' figure; LSet to 7 cuts the label to Purchas. Example: 1000 + 0.40 - (50 + 300) gives
            ' 650.40.
            If Not (Val(Total) = 0) Then

                PrintField(0) = LSet("", 4)
                PrintField(1) = LSet("", 24)
                PrintField(2) = RSet("", 7)
                PrintField(3) = RSet("", 14)
                PrintField(4) = RSet("", 10)
                PrintField(5) = RSet("", 10)
                PrintField(6) = LSet("Purchase", 7)
                PrintField(7) = RSet(IIf(Val(Total) = 0, "", Format(Val(Total), "0.00")), 11)
                TmpLine = PrintField(0) & " " & PrintField(1) & " " & PrintField(2) & " " & PrintField(3) & " " & PrintField(4) & " " & PrintField(5) & " " & PrintField(6) & " " & PrintField(7)


                i += 1

                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrintField(6) & PrintField(7))
                If i >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                PrintField(6) = LSet("", 7)
                PrintField(7) = RSet("-----------", 11)
                i += 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrintField(6) & PrintField(7))
                If i >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                TmpLine = PrintField(0) & " " & PrintField(1) & " " & PrintField(2) & " " & PrintField(3) & " " & PrintField(4) & " " & PrintField(5) & " " & PrintField(6) & " " & PrintField(7)
                PrintField(0) = LSet("", 4)
                PrintField(1) = LSet("", 24)
                PrintField(2) = RSet("", 7)
                PrintField(3) = RSet("", 14)
                PrintField(4) = RSet("", 10)
                PrintField(5) = RSet("", 10)
                PrintField(6) = LSet("", 7)
                PrintField(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(Total)) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(Total)), "0.00")), 11)
                TmpLine = PrintField(0) & " " & PrintField(1) & " " & PrintField(2) & " " & PrintField(3) & " " & PrintField(4) & " " & PrintField(5) & " " & PrintField(6) & " " & PrintField(7)
                i += 1

                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrintField(6) & PrintField(7))
                If i >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If

                PrintField(6) = LSet("", 7)
                PrintField(7) = RSet("-----------", 11)
                i += 1

                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrintField(6) & PrintField(7))
            Else

                PrintField(6) = LSet("", 7)
                PrintField(7) = RSet("-----------", 11)
                i += 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & PrintField(6) & PrintField(7))
            End If


            Dim BalamtCredit As Double = 0
            Dim BalamtDebit As Double = 0
            With DataColl
                For sno = 0 To (.RowCount - 2)
                    ' Details is cut to 7 characters, so PURCHASE becomes PURCHAS; the test below
                    ' therefore compares only the first seven letters.
                    PrintField(0) = LSet(Trim(.Item("Details", sno).Value & ""), 7)
                    If UCase(Trim(.Item("RecIss", sno).Value & "")) = "R" Then
                        BalamtCredit = Val(BalamtCredit) + Val(Trim(.Item("Amounts", sno).Value & ""))
                    ElseIf UCase(Trim(PrintField(0))) = "ORDER" And UCase(Trim(.Item("RecIss", sno).Value & "")) = "I" Then
                    Else
                        BalamtDebit = Val(BalamtDebit) + Val(Trim(.Item("Amounts", sno).Value & ""))

                    End If
                    TmpLine = Trim(.Item(0, 0).Value & "")

                    If UCase(Trim(.Item("RecIss", sno).Value & "")) = "R" Then
                        PrintField(1) = RSet(IIf(Val(Trim(.Item("Amounts", sno).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", sno).Value & "")) * -1, "0.00")), 11)
                    Else
                        PrintField(1) = RSet(IIf(Val(Trim(.Item("Amounts", sno).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", sno).Value & "")), "0.00")), 11)
                    End If
                    TmpLine = PrintField(0) & " " & PrintField(1)
                    If UCase(Trim(Mid(PrintField(0), 1, 7))) = "PURCHAS" Then
                        GoTo Node
                    ElseIf UCase(Trim(PrintField(0))) = "ORDER" And UCase(Trim(.Item("RecIss", sno).Value & "")) = "R" Then
                        GoTo Node
                    ElseIf UCase(Trim(PrintField(0))) = "REPAIR" And UCase(Trim(.Item("RecIss", sno).Value & "")) = "R" Then
                        GoTo Node
                    ElseIf UCase(Trim(PrintField(0))) = "ORDER" And UCase(Trim(.Item("RecIss", sno).Value & "")) = "I" Then
                        PrintField(0) = LSet(Trim("ADVANCE"), 7)
                    ElseIf UCase(Trim(PrintField(0))) = "REPAIR" And UCase(Trim(.Item("RecIss", sno).Value & "")) = "I" Then
                        PrintField(0) = LSet(Trim("ADVANCE"), 7)
                    End If
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & PrintField(0) & PrintField(1))


Node:
                Next

                ' The balance is computed from PrnTotal and BalamtDebit alone and is skipped when
                ' zero. Example: PrnTotal 1000 with debit rows of 600 prints Balance and 400.00.
                If Not (Val(PrnTotal) - Val(BalamtDebit) = 0) Then
                    i = i + 1
                    PrintField(0) = LSet("Balance", 7)
                    PrintField(1) = RSet(Format(Val(PrnTotal) - Val(BalamtDebit), "0.00"), 11)
                    PrintLine(1, Chr(27) & Chr(18) & PrintField(0) & PrintField(1))
                End If
            End With
        Else

        End If

        ' Nine blank lines feed the paper past the bill before file 1 is closed.
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        FileClose(1)
        ' The batch file is written only when it does not exist yet. It holds a DOS type command
        ' that copies SKBill.txt to the Prn device, then Exit.
        If Dir(conset.SKCurDir & "\SKBill.Bat") = "" Then
            FileOpen(1, conset.SKCurDir & "\SKBill.Bat", OpenMode.Output)
            PrintLine(1, "type """ & conset.SKCurDir & "\SKBill.txt""" & ">" & "Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell does not wait, so this returns while printing is still going on. With LazerPrint
        ' set, nothing is sent from here.
        If Not (LazerPrint = True) Then Shell("""" & conset.SKCurDir & "\SKBill.Bat""")
    End Sub

#End Region


End Class
