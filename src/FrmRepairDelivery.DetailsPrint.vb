' Writes the detail, totals and settlement sections of a repair-delivery bill as fixed-width text
' lines to file number 1, which must already be open for output when DetailsPrint runs, then
' closes it and sends SKBill.txt to the PRN device through a batch file. Rows come from the
' DataSalView grid starting at StartLine: sales mode prints issued rows in four columns, and
' purchase mode prints received rows in eight. The running sums PrnAmount, PrnTotal, PrnTax and
' PrnDiscount, together with PrnRndOff, feed the totals block. The DataColl grid supplies the
' payment lines and the closing balance. A counter of printed lines triggers a form feed and a
' fresh CompanyHead once it reaches 17.
Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

#Region "Print"
    ''' <summary>
    ''' Reads form-level state (SALES, PURCHASE, compcode, StartLine and the Prn totals) and leaves
    ''' StartLine advanced past the last row read. PrnDiscount is reset here, but PrnAmount,
    ''' PrnTotal and PrnTax are only added to, so any value they hold on entry is carried into the
    ''' printed totals.
    ''' </summary>
    Private Sub DetailsPrint()
        Dim k As Integer
        Dim i As Integer
        ' sS holds the fixed-width column strings of one output line; slots 0 to 7 are reused for
        ' each detail row and again for each totals line.
        Dim sRemark As String, s As String = "", sS(10) As String
        ' j, Y0 and T0 accumulate Amount, Total and Tax of received ("R") rows in every mode; Y0
        ' is later shown as the Purchase deduction.
        Dim j As Double, T0 As Double, Y0 As Double
        sRemark = ""

        '================================= Details Printing ===================================
        i = 0
        j = 0
        Y0 = 0
        T0 = 0
        k = 0


        With DataSalView
            PrnDiscount = 0
            ' The upper bound RowCount - 2 leaves the grid's final row out. StartLine rises by one
            ' on every pass alongside k, so the serial number StartLine + 1 equals k + 1 and
            ' counts skipped rows too: with StartLine at 0, a receipt in the third row makes the
            ' issued rows print as 1, 2, 4.
            For k = StartLine To .RowCount - 2
                sRemark = .Item("Remarks", k).Value & ""
                ' Sales-only mode prints just the rows whose RecIss is not "R", that is, the items
                ' being handed out.
                If SALES = True And PURCHASE = False Then
                    If UCase(Trim(.Item("RecIss", k).Value & "")) <> "R" Then
                        s = Trim(.Item(0, StartLine).Value & "")
                        '.....1 Sno
                        sS(0) = LSet(CStr(StartLine + 1), 3)

                        ' LSet pads or cuts the item name to exactly 25 characters, keeping the
                        ' columns aligned on the fixed-pitch printout.
                        sS(1) = LSet(Trim(.Item("ItemName", k).Value & ""), 25)

                        ' Pieces is parsed with Val, so blank or non-numeric text prints as 0.0;
                        ' RSet right-aligns it in 7 characters.
                        sS(2) = RSet(Format(Val(Trim(.Item("Pieces", k).Value & "")), "0.0"), 7)

                        sS(3) = RSet(IIf(Trim(.Item("Weight", k).Value & "") = "", "", Trim(.Item("Weight", k).Value & "")), 9)

                        ' For these listed company codes the wastage column shows the raw Wastage
                        ' text, blank when it parses to zero; every other code prefers the
                        ' percentage in WasPer.
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            sS(4) = RSet(IIf(Val(Trim(.Item("Wastage", k).Value & "")) = 0, "", Trim(.Item("Wastage", k).Value & "")), 8)
                        Else
                            If Val(.Item("WasPer", k).Value & "") <> 0 Then
                                ' A non-zero percentage is shown with a trailing "%", e.g. WasPer
                                ' 12.5 becomes "   12.5%" in the 8-character field.
                                sS(4) = RSet(Val(.Item("WasPer", k).Value & "") & "%", 8)
                            Else
                                sS(4) = RSet(IIf(Trim(.Item("Wastage", k).Value & "") = "", "", Trim(.Item("Wastage", k).Value & "")), 8)
                            End If
                        End If


                        '.....5 Rate
                        sS(6) = RSet(IIf(Val(Trim(.Item("MakCharge", k).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", k).Value & "")), "0")), 7)
                        ' Rate, making charge and the gross amount (Amount plus Discount) are
                        ' computed for the full layout, but the sales line assembled below uses
                        ' only the first four columns.
                        sS(5) = RSet(IIf(Val(Trim(.Item("Rate", k).Value & "")) = 0, "", Val(Trim(.Item("Rate", k).Value & ""))), 6)

                        '.....5 Amount
                        sS(7) = RSet(IIf(Val(Trim(.Item("Amount", k).Value & "")) + Val(Trim(.Item("Discount", k).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", k).Value & "")) + Val(Trim(.Item("Discount", k).Value & "")), "0.00")), 11)
                        ' Only serial, item, pieces and weight are printed for a sales row; with
                        ' widths 3, 25, 7 and 9 the line is 44 characters.
                        s = sS(0) & sS(1) & sS(2) & sS(3)

                        ' In sales mode PrnAmount collects pieces and PrnTotal collects weight, so
                        ' the TOTAL line below shows piece and weight sums for these rows.
                        PrnDiscount = PrnDiscount + Val(Trim(.Item("Discount", k).Value & ""))
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Pieces", k).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Weight", k).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", k).Value & ""))

                        '.....1 PRINTING

                        i = i + 1
                        ' Each detail line is prefixed with characters 27 and 18 as a printer
                        ' control sequence before the text.
                        PrintLine(1, Chr(27) & Chr(18) & s)
                        ' The page check runs after the line is written, so the 17th line still
                        ' lands on the current page and the next one follows a new header.
                        If i >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            i = 0
                        End If


                        ' A non-empty Remarks value adds an indented line under the item and
                        ' counts toward the page limit.
                        If Not Trim(sRemark) = "" Then
                            i = i + 1
                            PrintLine(1, Space(3) & Trim(sRemark))
                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                    End If
                End If
                ' Receipt rows are summed in both modes; in sales mode they are not printed as
                ' items, but their Total reappears as the Purchase deduction.
                If UCase(Trim(.Item("RecIss", k).Value & "")) = "R" Then
                    j = Val(j) + Val(Trim(.Item("Amount", k).Value & ""))
                    Y0 = Val(Y0) + Val(Trim(.Item("Total", k).Value & ""))
                    T0 = Val(T0) + Val(Trim(.Item("Tax", k).Value & ""))

                End If
                ' Purchase mode prints the received rows, whatever SALES holds.
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", k).Value & "")) = "R" Then
                        s = Trim(.Item(0, StartLine).Value & "")
                        '.....1 Sno
                        sS(0) = LSet(CStr(StartLine + 1), 3)

                        sS(1) = LSet(Trim(.Item("ItemName", k).Value & ""), 25)
                        sS(2) = RSet(Format(Val(Trim(.Item("Pieces", k).Value & "")), "0.0"), 7)

                        sS(3) = RSet(IIf(Trim(.Item("Weight", k).Value & "") = "", "", Trim(.Item("Weight", k).Value & "")), 9)
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            ' For the listed codes a zero Wastage falls back to LessWeight, and
                            ' when both are zero the column is left blank.
                            sS(4) = RSet(IIf(Val(Trim(.Item("Wastage", k).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", k).Value & "")) = 0, "", Trim(.Item("LessWeight", k).Value & "")), Trim(.Item("Wastage", k).Value & "")), 8)
                        Else
                            If Val(.Item("WasPer", k).Value & "") <> 0 Then
                                sS(4) = RSet(Val(.Item("WasPer", k).Value & "") & "%", 8)
                            Else
                                sS(4) = RSet(IIf(Trim(.Item("Wastage", k).Value & "") = "", "", Trim(.Item("Wastage", k).Value & "")), 8)
                            End If
                        End If


                        sS(6) = RSet(IIf(Val(Trim(.Item("MakCharge", k).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", k).Value & "")), "0")), 7)
                        '.....7 Rate
                        sS(5) = RSet(IIf(Val(Trim(.Item("Rate", k).Value & "")) = 0, "", Val(Trim(.Item("Rate", k).Value & ""))), 6)

                        '.....8 Amount
                        sS(7) = RSet(IIf(Val(Trim(.Item("Amount", k).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", k).Value & "")), "0.00")), 11)

                        ' The purchase line joins all eight columns, with single spaces around
                        ' rate: widths 3+25+7+9+8+1+6+1+7+11 give 78 characters.
                        s = sS(0) & sS(1) & sS(2) & sS(3) & sS(4) & " " & sS(5) & " " & sS(6) & sS(7)
                        ' Here PrnAmount and PrnTotal collect money (Amount and Total) rather than
                        ' pieces and weight.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", k).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", k).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", k).Value & ""))

                        '.....1 PRINTING

                        i = i + 1
                        PrintLine(1, Chr(27) & Chr(18) & s)


                        If i >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            i = 0
                        End If

                        ' A second indented line lists hallmark, stone and diamond charges only
                        ' when their sum is non-zero; each zero part is left out, but its
                        ' separating space stays.
                        If Not Val(Trim(.Item("StoneAmt", k).Value & "")) + Val(Trim(.Item("DiamondAmt", k).Value & "")) + Val(Trim(.Item("HM", k).Value & "")) = 0 Then
                            '.....1 PRINTING
                            i = i + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", k).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", k).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", k).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", k).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", k).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", k).Value & ""))))
                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If

                        End If
                        If Not Trim(sRemark) = "" Then
                            i = i + 1
                            PrintLine(1, Space(3) & Trim(sRemark))
                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                    End If
                End If
                ' Advancing StartLine keeps it in step with k, both for the serial numbers and for
                ' the caller, which sees it past the last row read.
                StartLine = StartLine + 1
            Next
        End With

        ' The totals block begins here; several of its lines are written without the 17-line
        ' check.
        i = i + 1
        PrintLine(1, "---------------------------------------------")

        sS(0) = LSet("", 3)
        sS(1) = LSet("TOTAL", 25)

        ' PrnAmount prints with one decimal and PrnTotal with three, matching the pieces and
        ' weight columns above.
        sS(2) = RSet(Format(Val(PrnAmount), "0.0"), 7)
        sS(3) = RSet(Format(Val(PrnTotal), "0.000"), 9)
        PrintLine(1, sS(0) & sS(1) & sS(2) & sS(3))
        PrintLine(1, "---------------------------------------------")
        sS(6) = LSet("Amount", 7)
        sS(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        s = sS(0) & " " & sS(1) & " " & sS(2) & " " & sS(3) & " " & sS(4) & " " & sS(5) & " " & sS(6) & " " & sS(7)
        i = i + 1

        ' Discount, GST and total lines are right-hand entries made of 62 spaces, a 7-character
        ' label and an 11-character value, so labels are cut to 7 characters.
        If Not Val(PrnDiscount) = 0 Then
            sS(0) = LSet("", 4)
            sS(1) = LSet("", 24)
            sS(2) = RSet("", 7)
            sS(3) = RSet("", 14)
            sS(4) = RSet("", 10)
            sS(5) = RSet("", 10)
            sS(6) = LSet("Discount", 7)
            sS(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)

            s = sS(0) & " " & sS(1) & " " & sS(2) & " " & sS(3) & " " & sS(4) & " " & sS(5) & " " & sS(6) & " " & sS(7)
            i = i + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & sS(6) & sS(7))

            If i >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
        End If

        ' The GST line and the Total line after it appear only when PrnTax is non-zero.
        If Not Val(PrnTax) = 0 Then
            sS(0) = LSet("", 4)
            sS(1) = LSet("", 24)
            sS(2) = RSet("", 7)
            sS(3) = RSet("", 14)
            sS(4) = RSet("", 10)
            sS(5) = RSet("", 10)
            sS(6) = LSet("GST", 7)
            sS(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)

            s = sS(0) & " " & sS(1) & " " & sS(2) & " " & sS(3) & " " & sS(4) & " " & sS(5) & " " & sS(6) & " " & sS(7)
            i = i + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & sS(6) & sS(7))
            If i >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
            sS(0) = LSet("", 4)
            sS(1) = LSet("", 24)
            sS(2) = RSet("", 7)
            sS(3) = RSet("", 14)
            sS(4) = RSet("", 10)
            sS(5) = RSet("", 10)
            sS(6) = LSet("Total", 7)
            sS(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            s = sS(0) & " " & sS(1) & " " & sS(2) & " " & sS(3) & " " & sS(4) & " " & sS(5) & " " & sS(6) & " " & sS(7)
            i = i + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & sS(6) & sS(7))
            If i >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If


        End If

        sS(6) = LSet("", 7)
        sS(7) = RSet("-----------", 11)

        i = i + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & sS(6) & sS(7))
        s = sS(0) & " " & sS(1) & " " & sS(2) & " " & sS(3)


        sS(0) = LSet("", 4)
        sS(1) = LSet("", 24)
        sS(2) = RSet("", 7)
        sS(3) = RSet("", 14)
        sS(4) = RSet("", 10)
        sS(5) = RSet("", 10)
        sS(6) = LSet("", 7)
        ' The net figure is PrnTotal plus PrnRndOff minus PrnDiscount, so 1000 + 0.40 - 50 gives
        ' 950.40; a net of exactly zero prints blank.
        sS(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 11)

        s = sS(0) & " " & sS(1) & " " & sS(2) & " " & sS(3) & " " & sS(4) & " " & sS(5) & " " & sS(6) & " " & sS(7)
        i = i + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & sS(6) & sS(7))
        ' The purchase deduction and the payment list are printed only outside purchase mode.
        If PURCHASE = False Then
            ' When received rows carried a Total, it is shown as a deduction and a second net
            ' follows.
            If Not Val(Y0) = 0 Then


                sS(0) = LSet("", 4)
                sS(1) = LSet("", 24)
                sS(2) = RSet("", 7)
                sS(3) = RSet("", 14)
                sS(4) = RSet("", 10)
                sS(5) = RSet("", 10)
                sS(6) = LSet("Purchase", 7)
                sS(7) = RSet(IIf(Val(Y0) = 0, "", Format(Val(Y0), "0.00")), 11)

                s = sS(0) & " " & sS(1) & " " & sS(2) & " " & sS(3) & " " & sS(4) & " " & sS(5) & " " & sS(6) & " " & sS(7)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & sS(6) & sS(7))

                If i >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                sS(6) = LSet("", 7)
                sS(7) = RSet("-----------", 11)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & sS(6) & sS(7))

                If i >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                s = sS(0) & " " & sS(1) & " " & sS(2) & " " & sS(3) & " " & sS(4) & " " & sS(5) & " " & sS(6) & " " & sS(7)
                sS(0) = LSet("", 4)
                sS(1) = LSet("", 24)
                sS(2) = RSet("", 7)
                sS(3) = RSet("", 14)
                sS(4) = RSet("", 10)
                sS(5) = RSet("", 10)
                sS(6) = LSet("", 7)
                ' The second net subtracts both discount and Y0: with total 1000, round-off 0.40,
                ' discount 50 and purchase 200 it prints 750.40.
                sS(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(Y0)) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(Y0)), "0.00")), 11)

                s = sS(0) & " " & sS(1) & " " & sS(2) & " " & sS(3) & " " & sS(4) & " " & sS(5) & " " & sS(6) & " " & sS(7)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & sS(6) & sS(7))
                If i >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                sS(6) = LSet("", 7)
                sS(7) = RSet("-----------", 11)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & sS(6) & sS(7))
            Else

                sS(6) = LSet("", 7)
                sS(7) = RSet("-----------", 11)

                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & sS(6) & sS(7))
            End If
            ' stk sums receipt amounts in DataColl, and stt sums the other rows except issued
            ' ORDER rows; only stt enters the Balance.
            Dim stk As Double, stt As Double
            stk = 0
            stt = 0
            With DataColl
                For k = 0 To .RowCount - 2
                    ' Details is cut to 7 characters, so a PURCHASE label becomes PURCHAS, which
                    ' is why the skip test below compares only the first 7 characters.
                    sS(0) = LSet(Trim(.Item("Details", k).Value & ""), 7)
                    ' The empty ElseIf branch keeps issued ORDER rows out of both sums.
                    If UCase(Trim(.Item("RecIss", k).Value & "")) = "R" Then
                        stk = Val(stk) + Val(Trim(.Item("Amounts", k).Value & ""))
                    ElseIf UCase(Trim(sS(0))) = "ORDER" And UCase(Trim(.Item("RecIss", k).Value & "")) = "I" Then
                    Else
                        stt = Val(stt) + Val(Trim(.Item("Amounts", k).Value & ""))
                    End If
                    s = Trim(.Item(0, 0).Value & "")

                    If UCase(Trim(.Item("RecIss", k).Value & "")) = "R" Then
                        ' Received amounts print negated, e.g. 500 shows as -500.00.
                        sS(1) = RSet(IIf(Val(Trim(.Item("Amounts", k).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", k).Value & "")) * -1, "0.00")), 11)
                    Else
                        sS(1) = RSet(IIf(Val(Trim(.Item("Amounts", k).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", k).Value & "")), "0.00")), 11)
                    End If

                    s = sS(0) & " " & sS(1)
                    ' Purchase rows and received ORDER or REPAIR rows are summed but not printed;
                    ' issued ORDER and REPAIR rows print under the label ADVANCE.
                    If Not UCase(Trim(Mid(sS(0), 1, 7))) = "PURCHAS" Then
                        If UCase(Trim(sS(0))) = "ORDER" And UCase(Trim(.Item("RecIss", k).Value & "")) = "R" Then
                        ElseIf UCase(Trim(sS(0))) = "REPAIR" And UCase(Trim(.Item("RecIss", k).Value & "")) = "R" Then
                        Else
                            If UCase(Trim(sS(0))) = "ORDER" And UCase(Trim(.Item("RecIss", k).Value & "")) = "I" Then
                                sS(0) = LSet(Trim("ADVANCE"), 7)
                            End If
                            If UCase(Trim(sS(0))) = "REPAIR" And UCase(Trim(.Item("RecIss", k).Value & "")) = "I" Then
                                sS(0) = LSet(Trim("ADVANCE"), 7)
                            End If
                            i = i + 1
                            PrintLine(1, Chr(27) & Chr(18) & sS(0) & sS(1))
                        End If
                    End If
                Next
                ' Balance is PrnTotal minus stt, so 1000 - 600 prints 400.00; it is skipped when
                ' exactly zero, and discount, round-off and stk do not enter it.
                If Not Val(PrnTotal) - Val(stt) = 0 Then
                    i = i + 1
                    sS(0) = LSet("Balance", 7)
                    sS(1) = RSet(Format(Val(PrnTotal) - Val(stt), "0.00"), 11)
                    PrintLine(1, Chr(27) & Chr(18) & sS(0) & sS(1))
                End If
            End With
        Else


        End If

        ' Nine blank lines feed the paper past the last entry before the file is closed.
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        ' Closing file 1 ends the bill output before printing is triggered below.
        FileClose(1)

        ' Dir returns an empty string when the file is absent, so SKBill.Bat is written only then
        ' and an existing copy is reused as is.
        If Dir(SKCurDir & "\SKBill.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' The batch copies SKBill.txt to the PRN device with the shell's type command, then
            ' exits.
            PrintLine(1, "type """ & SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If

        ' With LazerPrint set, no batch runs here; otherwise Shell starts the batch minimized and
        ' returns without waiting for it to finish.
        If LazerPrint = False Then
            Shell("""" & SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
        End If


    End Sub

#End Region

End Class
