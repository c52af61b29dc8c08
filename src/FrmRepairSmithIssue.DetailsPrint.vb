' Writes the body and totals of a bill as fixed-width text to file channel 1 from the DataSalView
' and DataColl grids, then prints that text through a batch file. In sales mode the method lists
' rows that are not issues; in purchase mode it lists receipt rows. While it does so, it adds to
' the form-level fields PrnAmount, PrnTotal, PrnTax and PrnDiscount. Next come the TOTAL line,
' discount, GST and net figures. Outside purchase mode, a Purchase deduction, the DataColl payment
' rows and a balance follow. Channel 1 must be open when the method starts, and the method closes
' it before running the batch.
Imports System.Data.OleDb

Partial Public Class FrmRepairSmithIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Printing starts at grid row StartLine. PrnAmount, PrnTotal and PrnTax are only added to and
    ''' never zeroed here, so callers must set them before calling. PrnDiscount, in contrast, is
    ''' cleared at the start.
    ''' </summary>
    Private Sub DetailsPrint()
        Dim i As Integer
        Dim TotAmt, TotTotal, TotTax As Double
        Dim RowNo As Integer
        Dim Billno As String
        ' Sets the line limit for a page. The counter i counts lines since the last break, and the
        ' checks use >=, so the form feed follows the 17th counted line.
        Const TotalLine As Integer = 17

        Dim temp As String = ""
        Dim temp1 As String = ""
        Dim StrTemp(10) As String
        i = 0
        TotAmt = 0
        TotTotal = 0
        TotTax = 0
        RowNo = 0
        With DataSalView
            PrnDiscount = 0
            ' The last grid row is never visited because the loop stops at RowCount - 2. RowNo
            ' starts from StartLine, and StartLine is advanced on every pass, so the two stay
            ' equal throughout.
            For RowNo = StartLine To .RowCount - 2
                temp1 = .Rows(RowNo).Cells("Remarks").Value & ""
                ' Sales lines print only when PURCHASE is False. If both flags are True, only the
                ' purchase branch below prints.
                If SALES = True And PURCHASE = False Then
                    If UCase(Trim(.Rows(RowNo).Cells("RecIss").Value & "")) <> "I" Then
                        temp = Trim(.Rows(StartLine).Cells(0).Value & "")
                        ' Shows how the fixed widths work: the serial is left-aligned in 3, the
                        ' item in 21, the pieces right-aligned in 7 and the weight in 9. For
                        ' example, row 0 with RING, 2 pieces and 4.250 gives "1  RING" padded to
                        ' 24 characters, then "    2.0    4.250". Longer values are cut to the
                        ' width.
                        StrTemp(0) = LSet(CStr(StartLine + 1), 3)
                        StrTemp(1) = LSet(Trim(.Rows(RowNo).Cells("ItemName").Value & ""), 21)
                        StrTemp(2) = RSet(Format(Val(Trim(.Rows(RowNo).Cells("Pieces").Value & "")), "0.0"), 7)
                        StrTemp(3) = RSet(IIf(Trim(.Rows(RowNo).Cells("Weight").Value & "") = "", "", Trim(.Rows(RowNo).Cells("Weight").Value & "")), 9)
                        ' Companies in this list show the Wastage value, left blank when it is
                        ' zero. Other companies show WasPer with a percent sign when it is
                        ' nonzero, so 12.5 gives "   12.5%"; otherwise they show the raw Wastage
                        ' text. In sales mode the printed line uses only fields 0 to 3.
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            StrTemp(4) = RSet(IIf(Val(Trim(.Rows(RowNo).Cells("Wastage").Value & "")) = 0, "", Trim(.Rows(RowNo).Cells("Wastage").Value & "")), 8)
                        ElseIf Val(.Rows(RowNo).Cells("WasPer").Value & "") <> 0 Then
                            StrTemp(4) = RSet(Val(.Rows(RowNo).Cells("WasPer").Value & "") & "%", 8)
                        Else
                            StrTemp(4) = RSet(IIf(Trim(.Rows(RowNo).Cells("Wastage").Value & "") = "", "", Trim(.Rows(RowNo).Cells("Wastage").Value & "")), 8)
                        End If
                        StrTemp(6) = RSet(IIf(Val(Trim(.Rows(RowNo).Cells("MakCharge").Value & "")) = 0, "", Format(Val(Trim(.Rows(RowNo).Cells("MakCharge").Value & "")), "0")), 7)
                        StrTemp(5) = RSet(IIf(Val(Trim(.Rows(RowNo).Cells("Rate").Value & "")) = 0, "", Val(Trim(.Rows(RowNo).Cells("Rate").Value & ""))), 6)
                        StrTemp(7) = RSet(IIf(Val(Trim(.Rows(RowNo).Cells("Amount").Value & "")) + Val(Trim(.Rows(RowNo).Cells("Discount").Value & "")) = 0, "", Format(Val(Trim(.Rows(RowNo).Cells("Amount").Value & "")) + Val(Trim(.Rows(RowNo).Cells("Discount").Value & "")), "0.00")), 11)
                        Billno = StrTemp(0) & StrTemp(1) & StrTemp(2) & StrTemp(3)
                        PrnDiscount = PrnDiscount + Val(Trim(.Rows(RowNo).Cells("Discount").Value & ""))
                        ' In sales mode PrnAmount collects Pieces and PrnTotal collects Weight.
                        ' That is why the TOTAL line later formats them as 0.0 and 0.000.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Rows(RowNo).Cells("Pieces").Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Rows(RowNo).Cells("Weight").Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Rows(RowNo).Cells("Tax").Value & ""))
                        i = i + 1
                        ' Every item line starts with the same escape prefix. Lines are counted
                        ' after printing, so when a page fills, a form feed is sent and
                        ' CompanyHead is called before the count restarts.
                        PrintLine(1, Chr(27) & Chr(18) & Billno)
                        If i >= TotalLine Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            i = 0
                        End If
                        ' A Remarks cell that is not blank adds an indented extra line, and that
                        ' line counts toward the page limit.
                        If Trim(temp1) <> "" Then
                            i = i + 1
                            PrintLine(1, Space(3) & Trim(temp1))
                            If i >= TotalLine Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                    End If
                End If
                ' Rows with RecIss "I" are summed in every mode. TotTotal later supplies the
                ' Purchase deduction outside purchase mode.
                If UCase(Trim(.Rows(RowNo).Cells("RecIss").Value & "")) = "I" Then
                    TotAmt = Val(TotAmt) + Val(Trim(.Rows(RowNo).Cells("Amount").Value & ""))
                    TotTotal = Val(TotTotal) + Val(Trim(.Rows(RowNo).Cells("Total").Value & ""))
                    TotTax = Val(TotTax) + Val(Trim(.Rows(RowNo).Cells("Tax").Value & ""))
                End If
                If PURCHASE = True Then
                    If UCase(Trim(.Rows(RowNo).Cells("RecIss").Value & "")) = "R" Then
                        temp = Trim(.Rows(StartLine).Cells(0).Value & "")
                        StrTemp(0) = LSet(CStr(StartLine + 1), 3)
                        StrTemp(1) = LSet(Trim(.Rows(RowNo).Cells("ItemName").Value & ""), 27)
                        StrTemp(2) = RSet(Format(Val(Trim(.Rows(RowNo).Cells("Pieces").Value & "")), "0.0"), 7)
                        StrTemp(3) = RSet(IIf(Trim(.Rows(RowNo).Cells("Weight").Value & "") = "", "", Trim(.Rows(RowNo).Cells("Weight").Value & "")), 9)
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            ' For these companies, the wastage column falls back to LessWeight
                            ' when Wastage is zero. It is left blank when both are zero.
                            StrTemp(4) = RSet(IIf(Val(Trim(.Rows(RowNo).Cells("Wastage").Value & "")) = 0, IIf(Val(Trim(.Rows(RowNo).Cells("LessWeight").Value & "")) = 0, "", Trim(.Rows(RowNo).Cells("LessWeight").Value & "")), Trim(.Rows(RowNo).Cells("Wastage").Value & "")), 8)
                        ElseIf Val(.Rows(RowNo).Cells("WasPer").Value & "") <> 0 Then
                            StrTemp(4) = RSet(Val(.Rows(RowNo).Cells("WasPer").Value & "") & "%", 8)
                        Else
                            StrTemp(4) = RSet(IIf(Trim(.Rows(RowNo).Cells("Wastage").Value & "") = "", "", Trim(.Rows(RowNo).Cells("Wastage").Value & "")), 8)
                        End If
                        StrTemp(6) = RSet(IIf(Val(Trim(.Rows(RowNo).Cells("MakCharge").Value & "")) = 0, "", Format(Val(Trim(.Rows(RowNo).Cells("MakCharge").Value & "")), "0")), 7)
                        StrTemp(5) = RSet(IIf(Val(Trim(.Rows(RowNo).Cells("Rate").Value & "")) = 0, "", Val(Trim(.Rows(RowNo).Cells("Rate").Value & ""))), 6)
                        StrTemp(7) = RSet(IIf(Val(Trim(.Rows(RowNo).Cells("Amount").Value & "")) = 0, "", Format(Val(Trim(.Rows(RowNo).Cells("Amount").Value & "")), "0.00")), 11)
                        ' Purchase lines print all eight fields, with a single space before and
                        ' after the rate.
                        Billno = StrTemp(0) & StrTemp(1) & StrTemp(2) & StrTemp(3) & StrTemp(4) & " " & StrTemp(5) & " " & StrTemp(6) & StrTemp(7)
                        ' In purchase mode the totals collect Amount, Total and Tax rather than
                        ' pieces and weight.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Rows(RowNo).Cells("Amount").Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Rows(RowNo).Cells("Total").Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Rows(RowNo).Cells("Tax").Value & ""))
                        i = i + 1
                        PrintLine(1, Chr(27) & Chr(18) & Billno)
                        If i >= TotalLine Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            i = 0
                        End If
                        ' The extra line prints when the three charges add up to a nonzero sum.
                        ' Each label is dropped when its own value is zero, so HM 25 alone gives "
                        ' HallMark :25" followed by two spaces.
                        If Val(Trim(.Rows(RowNo).Cells("StoneAmt").Value & "")) + Val(Trim(.Rows(RowNo).Cells("DiamondAmt").Value & "")) + Val(Trim(.Rows(RowNo).Cells("HM").Value & "")) <> 0 Then
                            i = i + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Rows(RowNo).Cells("HM").Value & "")) = 0, "", "HallMark :" & Val(Trim(.Rows(RowNo).Cells("HM").Value & ""))) & " " & IIf(Val(Trim(.Rows(RowNo).Cells("StoneAmt").Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Rows(RowNo).Cells("StoneAmt").Value & ""))) & " " & IIf(Val(Trim(.Rows(RowNo).Cells("DiamondAmt").Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Rows(RowNo).Cells("DiamondAmt").Value & ""))))
                            If i >= TotalLine Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                        If Trim(temp1) <> "" Then
                            i = i + 1
                            PrintLine(1, Space(3) & Trim(temp1))
                            If i >= TotalLine Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                    End If
                End If
                ' Because StartLine always equals RowNo here, serial numbers follow grid position.
                ' A skipped row leaves a gap: if only rows 0 and 2 print, they show serials 1 and
                ' 3.
                StartLine = StartLine + 1
            Next
        End With
        ' The TOTAL line reuses the item column widths, with PrnAmount in the pieces slot and
        ' PrnTotal in the weight slot.
        i = i + 1
        PrintLine(1, "----------------------------------------")
        StrTemp(0) = LSet("", 3)
        StrTemp(1) = LSet("TOTAL", 21)
        StrTemp(2) = RSet(Format(Val(PrnAmount), "0.0"), 7)
        StrTemp(3) = RSet(Format(Val(PrnTotal), "0.000"), 9)
        PrintLine(1, StrTemp(0) & StrTemp(1) & StrTemp(2) & StrTemp(3))
        PrintLine(1, "----------------------------------------")
        StrTemp(6) = LSet("Amount", 7)
        StrTemp(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        Billno = StrTemp(0) & " " & StrTemp(1) & " " & StrTemp(2) & " " & StrTemp(3) & " " & StrTemp(4) & " " & StrTemp(5) & " " & StrTemp(6) & " " & StrTemp(7)
        i = i + 1
        ' The summary lines from here on start after 62 spaces and print a label of 7 characters,
        ' then an amount 11 wide. LSet cuts "Discount" to "Discoun".
        If Val(PrnDiscount) <> 0 Then
            StrTemp(0) = LSet("", 4)
            StrTemp(1) = LSet("", 24)
            StrTemp(2) = RSet("", 7)
            StrTemp(3) = RSet("", 14)
            StrTemp(4) = RSet("", 10)
            StrTemp(5) = RSet("", 10)
            StrTemp(6) = LSet("Discount", 7)
            StrTemp(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            Billno = StrTemp(0) & " " & StrTemp(1) & " " & StrTemp(2) & " " & StrTemp(3) & " " & StrTemp(4) & " " & StrTemp(5) & " " & StrTemp(6) & " " & StrTemp(7)
            i = i + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrTemp(6) & StrTemp(7))
            If i >= TotalLine Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
            ' PrnDiscount is cleared once printed, so every later use of it in this method reads
            ' zero.
            PrnDiscount = 0
        End If
        ' The GST line and the following Total line print only when PrnTax is nonzero. With no
        ' tax, both lines are skipped.
        If Val(PrnTax) <> 0 Then
            StrTemp(0) = LSet("", 4)
            StrTemp(1) = LSet("", 24)
            StrTemp(2) = RSet("", 7)
            StrTemp(3) = RSet("", 14)
            StrTemp(4) = RSet("", 10)
            StrTemp(5) = RSet("", 10)
            StrTemp(6) = LSet("GST", 7)
            StrTemp(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            Billno = StrTemp(0) & " " & StrTemp(1) & " " & StrTemp(2) & " " & StrTemp(3) & " " & StrTemp(4) & " " & StrTemp(5) & " " & StrTemp(6) & " " & StrTemp(7)
            i = i + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrTemp(6) & StrTemp(7))
            If i >= TotalLine Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
            StrTemp(0) = LSet("", 4)
            StrTemp(1) = LSet("", 24)
            StrTemp(2) = RSet("", 7)
            StrTemp(3) = RSet("", 14)
            StrTemp(4) = RSet("", 10)
            StrTemp(5) = RSet("", 10)
            StrTemp(6) = LSet("Total", 7)
            StrTemp(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            Billno = StrTemp(0) & " " & StrTemp(1) & " " & StrTemp(2) & " " & StrTemp(3) & " " & StrTemp(4) & " " & StrTemp(5) & " " & StrTemp(6) & " " & StrTemp(7)
            i = i + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrTemp(6) & StrTemp(7))
            If i >= TotalLine Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
        End If
        ' This separator and the net line below skip the page-limit check.
        StrTemp(6) = LSet("", 7)
        StrTemp(7) = RSet("-----------", 11)
        i = i + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrTemp(6) & StrTemp(7))
        Billno = StrTemp(0) & " " & StrTemp(1) & " " & StrTemp(2) & " " & StrTemp(3)
        StrTemp(0) = LSet("", 4)
        StrTemp(1) = LSet("", 24)
        StrTemp(2) = RSet("", 7)
        StrTemp(3) = RSet("", 14)
        StrTemp(4) = RSet("", 10)
        StrTemp(5) = RSet("", 10)
        StrTemp(6) = LSet("", 7)
        ' Computes the net figure, left blank when zero. For example, PrnTotal 1000 with PrnRndOff
        ' 0.40 prints 1000.40.
        StrTemp(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount), "0.00")), 11)
        Billno = StrTemp(0) & " " & StrTemp(1) & " " & StrTemp(2) & " " & StrTemp(3) & " " & StrTemp(4) & " " & StrTemp(5) & " " & StrTemp(6) & " " & StrTemp(7)
        i = i + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrTemp(6) & StrTemp(7))
        ' Purchase mode ends here. Otherwise a Purchase deduction and the DataColl payment rows
        ' follow.
        If PURCHASE = False Then
            If Val(TotTotal) <> 0 Then
                StrTemp(0) = LSet("", 4)
                StrTemp(1) = LSet("", 24)
                StrTemp(2) = RSet("", 7)
                StrTemp(3) = RSet("", 14)
                StrTemp(4) = RSet("", 10)
                StrTemp(5) = RSet("", 10)
                ' The Purchase line shows TotTotal from the issue rows. The next amount is
                ' PrnTotal plus PrnRndOff, less PrnDiscount and TotTotal, so 1000 + 0 - (0 + 300)
                ' gives 700.00.
                StrTemp(6) = LSet("Purchase", 7)
                StrTemp(7) = RSet(IIf(Val(TotTotal) = 0, "", Format(Val(TotTotal), "0.00")), 11)
                Billno = StrTemp(0) & " " & StrTemp(1) & " " & StrTemp(2) & " " & StrTemp(3) & " " & StrTemp(4) & " " & StrTemp(5) & " " & StrTemp(6) & " " & StrTemp(7)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrTemp(6) & StrTemp(7))
                If i >= TotalLine Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                StrTemp(6) = LSet("", 7)
                StrTemp(7) = RSet("-----------", 11)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrTemp(6) & StrTemp(7))
                If i >= TotalLine Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                Billno = StrTemp(0) & " " & StrTemp(1) & " " & StrTemp(2) & " " & StrTemp(3) & " " & StrTemp(4) & " " & StrTemp(5) & " " & StrTemp(6) & " " & StrTemp(7)
                StrTemp(0) = LSet("", 4)
                StrTemp(1) = LSet("", 24)
                StrTemp(2) = RSet("", 7)
                StrTemp(3) = RSet("", 14)
                StrTemp(4) = RSet("", 10)
                StrTemp(5) = RSet("", 10)
                StrTemp(6) = LSet("", 7)
                StrTemp(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff)) - Val(Val(PrnDiscount) + Val(TotTotal)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff)) - Val(Val(PrnDiscount) + Val(TotTotal)), "0.00")), 11)
                Billno = StrTemp(0) & " " & StrTemp(1) & " " & StrTemp(2) & " " & StrTemp(3) & " " & StrTemp(4) & " " & StrTemp(5) & " " & StrTemp(6) & " " & StrTemp(7)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrTemp(6) & StrTemp(7))
                If i >= TotalLine Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                StrTemp(6) = LSet("", 7)
                StrTemp(7) = RSet("-----------", 11)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrTemp(6) & StrTemp(7))
            Else
                ' When no issue rows added to TotTotal, only the closing separator prints.
                StrTemp(6) = LSet("", 7)
                StrTemp(7) = RSet("-----------", 11)
                i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrTemp(6) & StrTemp(7))
            End If
            Dim TotAmount As Double
            Dim TotAmounts As Double
            TotAmount = 0
            TotAmounts = 0
            ' Each DataColl row except the last is summed and may print as a 7-character label
            ' followed by an 11-wide amount.
            With DataColl
                For RowNo = 0 To .RowCount - 2
                    ' Receipt rows add to TotAmount, and all other rows add to TotAmounts. The
                    ' exception is ORDER issue rows, which print as ADVANCE but stay out of
                    ' TotAmounts.
                    If UCase(Trim(.Rows(RowNo).Cells("RecIss").Value & "")) = "R" Then
                        TotAmount = Val(TotAmount) + Val(Trim(.Rows(RowNo).Cells("Amounts").Value & ""))
                    Else
                        If UCase(Trim(.Rows(RowNo).Cells("Details").Value & "")) = "ORDER" And UCase(Trim(.Rows(RowNo).Cells("RecIss").Value & "")) = "I" Then
                        Else
                            TotAmounts = Val(TotAmounts) + Val(Trim(.Rows(RowNo).Cells("Amounts").Value & ""))
                        End If
                    End If
                    temp = Trim(.Rows(0).Cells(0).Value & "")
                    StrTemp(0) = LSet(Trim(.Rows(RowNo).Cells("Details").Value & ""), 7)
                    If UCase(Trim(.Rows(RowNo).Cells("RecIss").Value & "")) = "R" Then
                        ' Receipt amounts print negated, so 500 shows as -500.00.
                        StrTemp(1) = RSet(IIf(Val(Trim(.Rows(RowNo).Cells("Amounts").Value & "")) = 0, "", Format(Val(Trim(.Rows(RowNo).Cells("Amounts").Value & "")) * (-1), "0.00")), 11)
                    Else
                        StrTemp(1) = RSet(IIf(Val(Trim(.Rows(RowNo).Cells("Amounts").Value & "")) = 0, "", Format(Val(Trim(.Rows(RowNo).Cells("Amounts").Value & "")), "0.00")), 11)
                    End If
                    temp = StrTemp(0) & " " & StrTemp(1)
                    ' Rows whose label begins with PURCHAS are not printed, and neither are ORDER
                    ' receipt rows. A PURCHAS row that is not a receipt still counts in
                    ' TotAmounts.
                    If UCase(Trim(Mid(StrTemp(0), 1, 7))) <> "PURCHAS" Then
                        If UCase(Trim(StrTemp(0))) = "ORDER" And UCase(Trim(.Rows(RowNo).Cells("RecIss").Value & "")) = "R" Then

                        Else
                            If UCase(Trim(StrTemp(0))) = "ORDER" And UCase(Trim(.Rows(RowNo).Cells("RecIss").Value & "")) = "I" Then
                                StrTemp(0) = LSet(Trim("ADVANCE"), 7)
                            End If
                            ' Here the page limit is checked before the line is printed, unlike
                            ' the item lines above.
                            If i >= TotalLine Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                            i = i + 1
                            PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrTemp(0) & StrTemp(1))
                        End If
                    End If
                Next
                ' Balance is PrnTotal less TotAmounts and is left out when zero. Worked example:
                ' PrnTotal 10000, with a CASH issue of 6000, an ORDER issue of 2000 and a CARD
                ' receipt of 500. The method prints CASH 6000.00, ADVANCE 2000.00 and CARD
                ' -500.00, then Balance 4000.00.
                If Val(PrnTotal) - Val(TotAmounts) <> 0 Then
                    i = i + 1
                    StrTemp(0) = LSet("Balance", 7)
                    StrTemp(1) = RSet(Format(Val(PrnTotal) - Val(TotAmounts), "0.00"), 11)
                    PrintLine(1, Chr(27) & Chr(18) & Space(62) & StrTemp(0) & StrTemp(1))
                End If
            End With
        Else

        End If
        ' Nine lines holding only a space end the output before channel 1 is closed.
        PrintLine(1, Chr(32))
        PrintLine(1, Chr(32))
        PrintLine(1, Chr(32))
        PrintLine(1, Chr(32))
        PrintLine(1, Chr(32))
        PrintLine(1, Chr(32))
        PrintLine(1, Chr(32))
        PrintLine(1, Chr(32))
        PrintLine(1, Chr(32))
        FileClose(1)

        ' The batch file is written only when SKBill.Bat is missing, so an existing one is reused
        ' unchanged. It sends SKBill.txt to the PRN device with the DOS type command.
        If Dir(SKCurDir & "\SKBill.Bat", vbNormal) = "" Then
            ' Channel 1 is free again after the close above, so it is reused to write the batch
            ' file.
            FileOpen(1, SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' When LazerPrint is set, the batch is not run. Shell returns without waiting for the
        ' batch to finish.
        If Not LazerPrint Then
            Shell("""" & SKCurDir & "\SKBill.Bat""")
        End If

    End Sub

End Class
