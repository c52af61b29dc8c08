Partial Public Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' File number 1 must already be open for output with the header written. It is closed here
    ''' before the batch file prints SKBill.txt.
    ''' </summary>
    Private Sub DetailsPrint()
        Dim i As Integer
        Dim PrnRecIssu, PrnSalAmount, PrnTaxAmount, PrnWeight As Double, Remarks As String
        Dim Cnprn As String = "", strdata(10) As String
        Remarks = ""
        i = 0 : PrnRecIssu = 0 : PrnSalAmount = 0 : PrnTaxAmount = 0
        With DataSalView
            PrnDiscount = 0
            ' StartLine is both the first row read and the printed serial number. It advances once
            ' per grid row, printed or not, so on return it points past the last row. The last
            ' grid row is never read.
            For Cnt As Integer = StartLine To .RowCount - 2
                Remarks = .Item("Remarks", Cnt).Value & ""
                ' The sale branch prints only rows not marked "I". "I" rows are handled after this
                ' block.
                If SALES = True And PURCHASE = False Then
                    If UCase(Trim(.Item("RecIss", Cnt).Value & "")) <> "I" Then
                        Cnprn = Trim(.Item(0, StartLine).Value & "")
                        strdata(0) = LSet((StartLine + 1), 3)
                        strdata(1) = LSet(Trim(.Item("ItemName", Cnt).Value & ""), 21)
                        strdata(2) = RSet(Format(Val(Trim(.Item("Pieces", Cnt).Value & "")), "0.0"), 7)
                        strdata(3) = RSet(IIf(Trim(.Item("Weight", Cnt).Value & "") = "", "", Trim(.Item("Weight", Cnt).Value & "")), 9)
                        ' For these company codes the Wastage value prints as entered and WasPer
                        ' is ignored. Other companies see WasPer with a percent sign when it is
                        ' non-zero, e.g. 8 prints as "      8%", and fall back to Wastage
                        ' otherwise.
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            strdata(4) = RSet(IIf(Val(Trim(.Item("Wastage", Cnt).Value & "")) = 0, "", Trim(.Item("Wastage", Cnt).Value & "")), 8)
                        Else
                            If Val(.Item("WasPer", Cnt).Value & "") <> 0 Then
                                strdata(4) = RSet(Val(.Item("WasPer", Cnt).Value & "") & "%", 8)
                            Else
                                strdata(4) = RSet(IIf(Trim(.Item("Wastage", Cnt).Value & "") = "", "", Trim(.Item("Wastage", Cnt).Value & "")), 8)
                            End If
                        End If
                        strdata(6) = RSet(IIf(Val(Trim(.Item("MakCharge", Cnt).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", Cnt).Value & "")), "0")), 7)
                        strdata(5) = RSet(IIf(Val(Trim(.Item("Rate", Cnt).Value & "")) = 0, "", Val(Trim(.Item("Rate", Cnt).Value & ""))), 6)
                        ' This column shows the amount before discount, e.g. Amount 950 plus
                        ' Discount 50 prints "1000.00". The discounts are summed and shown once in
                        ' the Discount line below.
                        strdata(7) = RSet(IIf((Val(Trim(.Item("Amount", Cnt).Value & "")) + Val(Trim(.Item("Discount", Cnt).Value & ""))) = 0, "", Format((Val(Trim(.Item("Amount", Cnt).Value & "")) + Val(Trim(.Item("Discount", Cnt).Value & ""))), "0.00")), 11)
                        Cnprn = strdata(0) + strdata(1) + strdata(2) + strdata(3)
                        PrnDiscount += Val(Trim(.Item("Discount", Cnt).Value & ""))
                        ' In the sale branch PrnAmount collects pieces and PrnWeight collects
                        ' weight, both for the TOTAL line. PrnTotal collects Total, the money the
                        ' net and balance figures below work from.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Pieces", Cnt).Value & ""))
                        PrnWeight = Val(PrnWeight) + Val(Trim(.Item("Weight", Cnt).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", Cnt).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", Cnt).Value & ""))
                        i = i + 1
                        PrintLine(1, Chr(27) & Chr(18) & Cnprn)
                        If i >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            i = 0
                        End If
                        If Trim(Remarks) <> "" Then
                            i = i + 1
                            PrintLine(1, Space(3) & Trim(Remarks))
                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                    End If
                End If
                ' Issue rows are never printed as items. Their Amount, Total and Tax are only
                ' summed, and PrnSalAmount is later shown as the "Purchase" deduction.
                If UCase(Trim(.Item("RecIss", Cnt).Value & "")) = "I" Then
                    PrnRecIssu = Val(PrnRecIssu) + Val(Trim(.Item("Amount", Cnt).Value & ""))
                    PrnSalAmount = Val(PrnSalAmount) + Val(Trim(.Item("Total", Cnt).Value & ""))
                    PrnTaxAmount = Val(PrnTaxAmount) + Val(Trim(.Item("Tax", Cnt).Value & ""))
                End If
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", Cnt).Value & "")) = "R" Then
                        Cnprn = Trim(.Item(0, StartLine).Value & "")
                        strdata(0) = LSet(StartLine + 1, 3)
                        strdata(1) = LSet(Trim(.Item("ItemName", Cnt).Value & ""), 27)
                        strdata(2) = RSet(Format(Val(Trim(.Item("Pieces", Cnt).Value & "")), "0.0"), 7)
                        strdata(3) = RSet(IIf(Trim(.Item("Weight", Cnt).Value & "") = "", "", Trim(.Item("Weight", Cnt).Value & "")), 9)
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            ' A zero wastage shows LessWeight in the same column instead. The
                            ' column is blank only when both are zero.
                            strdata(4) = RSet(IIf(Val(Trim(.Item("Wastage", Cnt).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", Cnt).Value & "")) = 0, "", Trim(.Item("LessWeight", Cnt).Value & "")), Trim(.Item("Wastage", Cnt).Value & "")), 8)
                        Else
                            If Val(.Item("WasPer", Cnt).Value & "") <> 0 Then
                                strdata(4) = RSet(Val(.Item("WasPer", Cnt).Value & "") & "%", 8)
                            Else
                                strdata(4) = RSet(IIf(Trim(.Item("Wastage", Cnt).Value & "") = "", "", Trim(.Item("Wastage", Cnt).Value & "")), 8)
                            End If
                        End If
                        strdata(6) = RSet(IIf(Val(Trim(.Item("MakCharge", Cnt).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", Cnt).Value & "")), "0")), 7)
                        strdata(5) = RSet(IIf(Val(Trim(.Item("Rate", Cnt).Value & "")) = 0, "", Val(Trim(.Item("Rate", Cnt).Value & ""))), 6)
                        strdata(7) = RSet(IIf(Val(Trim(.Item("Amount", Cnt).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", Cnt).Value & "")), "0.00")), 11)
                        Cnprn = strdata(0) & strdata(1) & strdata(2) & strdata(3) & strdata(4) & " " & strdata(5) & " " & strdata(6) & strdata(7)
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", Cnt).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", Cnt).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", Cnt).Value & ""))
                        i = i + 1
                        PrintLine(1, Chr(27) & Chr(18) & Cnprn)
                        ' The page holds 17 counted lines. Once i reaches 17, a form feed
                        ' (Chr(12)) ends the page, CompanyHead reprints the header and the count
                        ' restarts at zero. Every extra line below repeats this check, so any new
                        ' printed line must add to i and test it the same way.
                        If i >= 17 Then
                            PrintLine(1, Chr(12))
                            CompanyHead()
                            i = 0
                        End If
                        ' This extra line appears when hallmark, stone and diamond amounts sum to
                        ' non-zero. Each part is left out when its own value is zero.
                        If Val(Trim(.Item("StoneAmt", Cnt).Value & "")) + Val(Trim(.Item("DiamondAmt", Cnt).Value & "")) + Val(Trim(.Item("HM", Cnt).Value & "")) <> 0 Then
                            i = i + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", Cnt).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", Cnt).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", Cnt).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", Cnt).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", Cnt).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", Cnt).Value & ""))))
                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                        If Trim(Remarks) <> "" Then
                            i = i + 1
                            PrintLine(1, Space(3) & Trim(Remarks))
                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                        End If
                    End If
                End If
                StartLine = StartLine + 1
            Next
        End With
        i = i + 1 : PrintLine(1, "----------------------------------------")
        strdata(0) = LSet("", 3)
        strdata(1) = LSet("TOTAL", 21)
        ' Pieces print with one decimal and weight with three, e.g. 3 pieces and 12.5 print as "
        ' 3.0" and "   12.500".
        strdata(2) = RSet(Format(Val(PrnAmount), "0.0"), 7)
        strdata(3) = RSet(Format(Val(IIf(PURCHASE, PrnTotal, PrnWeight)), "0.000"), 9)
        PrintLine(1, strdata(0) + strdata(1) + strdata(2) + strdata(3))
        PrintLine(1, "----------------------------------------")
        strdata(6) = LSet("Amount", 7) : strdata(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        Cnprn = strdata(0) & " " & strdata(1) & " " & strdata(2) & " " & strdata(3) & " " & strdata(4) & " " & strdata(5) & " " & strdata(6) & " " & strdata(7) : i = i + 1
        If Val(PrnDiscount) <> 0 Then
            strdata(0) = LSet("", 4) : strdata(1) = LSet("", 24) : strdata(2) = RSet("", 7) : strdata(3) = RSet("", 14) : strdata(4) = RSet("", 10) : strdata(5) = RSet("", 10)
            strdata(6) = LSet("Discount", 7) : strdata(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            Cnprn = strdata(0) & " " & strdata(1) & " " & strdata(2) & " " & strdata(3) & " " & strdata(4) & " " & strdata(5) & " " & strdata(6) & " " & strdata(7) : i = i + 1
            ' Summary lines start at column 62 with a 7-wide label and an 11-wide value. Longer
            ' labels are cut to 7 characters, so "Discount" prints as "Discoun".
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & strdata(6) & strdata(7))
            If i >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
        End If
        If Val(PrnTax) <> 0 Then
            strdata(0) = LSet("", 4) : strdata(1) = LSet("", 24) : strdata(2) = RSet("", 7) : strdata(3) = RSet("", 14) : strdata(4) = RSet("", 10) : strdata(5) = RSet("", 10)
            strdata(6) = LSet("GST", 7) : strdata(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            Cnprn = strdata(0) & " " & strdata(1) & " " & strdata(2) & " " & strdata(3) & " " & strdata(4) & " " & strdata(5) & " " & strdata(6) & " " & strdata(7) : i = i + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & strdata(6) & strdata(7))
            If i >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
            strdata(0) = LSet("", 4) : strdata(1) = LSet("", 24) : strdata(2) = RSet("", 7) : strdata(3) = RSet("", 14) : strdata(4) = RSet("", 10) : strdata(5) = RSet("", 10)
            strdata(6) = LSet("Total", 7) : strdata(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            Cnprn = strdata(0) & " " & strdata(1) & " " & strdata(2) & " " & strdata(3) & " " & strdata(4) & " " & strdata(5) & " " & strdata(6) & " " & strdata(7)
            i = i + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & strdata(6) & strdata(7))
            If i >= 17 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                i = 0
            End If
        End If
        strdata(6) = LSet("", 7) : strdata(7) = RSet("-----------", 11) : i = i + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & strdata(6) & strdata(7))
        Cnprn = strdata(0) & " " & strdata(1) & " " & strdata(2) & " " & strdata(3)
        strdata(0) = LSet("", 4) : strdata(1) = LSet("", 24) : strdata(2) = RSet("", 7) : strdata(3) = RSet("", 14) : strdata(4) = RSet("", 10) : strdata(5) = RSet("", 10)
        strdata(6) = LSet("", 7) : strdata(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff)) - Val(PrnDiscount), "0.00")), 11)
        Cnprn = strdata(0) & " " & strdata(1) & " " & strdata(2) & " " & strdata(3) & " " & strdata(4) & " " & strdata(5) & " " & strdata(6) & " " & strdata(7) : i = i + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & strdata(6) & strdata(7))
        '-------- Sale
        If PURCHASE = False Then
            If Val(PrnSalAmount) <> 0 Then
                strdata(0) = LSet("", 4) : strdata(1) = LSet("", 24) : strdata(2) = RSet("", 7) : strdata(3) = RSet("", 14) : strdata(4) = RSet("", 10) : strdata(5) = RSet("", 10)
                strdata(6) = LSet("Purchase", 7) : strdata(7) = RSet(IIf(Val(PrnSalAmount) = 0, "", Format(Val(PrnSalAmount), "0.00")), 11)
                Cnprn = strdata(0) & " " & strdata(1) & " " & strdata(2) & " " & strdata(3) & " " & strdata(4) & " " & strdata(5) & " " & strdata(6) & " " & strdata(7) : i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & strdata(6) & strdata(7))
                If i >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                strdata(6) = LSet("", 7) : strdata(7) = RSet("-----------", 11) : i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & strdata(6) & strdata(7))
                If i >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                Cnprn = strdata(0) & " " & strdata(1) & " " & strdata(2) & " " & strdata(3) & " " & strdata(4) & " " & strdata(5) & " " & strdata(6) & " " & strdata(7)
                strdata(0) = LSet("", 4) : strdata(1) = LSet("", 24) : strdata(2) = RSet("", 7) : strdata(3) = RSet("", 14) : strdata(4) = RSet("", 10) : strdata(5) = RSet("", 10)
                ' Net after the old-gold purchase is PrnTotal + PrnRndOff - (PrnDiscount +
                ' PrnSalAmount). For example, 10000 + 0.40 - (0 + 2500) prints "7500.40". The
                ' field is blank when the result is exactly zero.
                strdata(6) = LSet("", 7) : strdata(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff)) - Val(Val(PrnDiscount) + Val(PrnSalAmount)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff)) - Val(Val(PrnDiscount) + Val(PrnSalAmount)), "0.00")), 11)
                Cnprn = strdata(0) & " " & strdata(1) & " " & strdata(2) & " " & strdata(3) & " " & strdata(4) & " " & strdata(5) & " " & strdata(6) & " " & strdata(7) : i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & strdata(6) & strdata(7))
                If i >= 17 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    i = 0
                End If
                strdata(6) = LSet("", 7) : strdata(7) = RSet("-----------", 11) : i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & strdata(6) & strdata(7))
            Else
                strdata(6) = LSet("", 7) : strdata(7) = RSet("-----------", 11) : i = i + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & strdata(6) & strdata(7))
            End If
            Dim PrnCollectedAmt As Double = 0, PrnRecAmt As Double = 0
            With DataColl
                For Cnt As Integer = 0 To .RowCount - 2
                    ' "R" rows count as collected. All other rows except Order issues are added to
                    ' PrnRecAmt, which the balance below uses.
                    If UCase(Trim(.Item("RecIss", Cnt).Value & "")) = "R" Then
                        PrnCollectedAmt = Val(PrnCollectedAmt) + Val(Trim(.Item("Amounts", Cnt).Value & ""))
                    ElseIf UCase(Trim(.Item("Details", Cnt).Value & "")) = "ORDER" And UCase(Trim(.Item("RecIss", Cnt).Value & "")) = "I" Then
                    Else
                        PrnRecAmt = Val(PrnRecAmt) + Val(Trim(.Item("Amounts", Cnt).Value & ""))
                    End If
                    Cnprn = Trim(.Item(0, 0).Value & "")
                    strdata(0) = LSet(Trim(.Item("Details", Cnt).Value & ""), 7)
                    If UCase(Trim(.Item("RecIss", Cnt).Value & "")) = "R" Then
                        ' Received amounts print negated, e.g. 500 prints "-500.00". Zero prints
                        ' as blank.
                        strdata(1) = RSet(IIf(Val(Trim(.Item("Amounts", Cnt).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", Cnt).Value & "")) * -1, "0.00")), 11)
                    Else
                        strdata(1) = RSet(IIf(Val(Trim(.Item("Amounts", Cnt).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", Cnt).Value & "")), "0.00")), 11)
                    End If
                    Cnprn = strdata(0) & " " & strdata(1)
                    ' Details is cut to 7 characters by LSet, so a "Purchase" row reads "PURCHAS"
                    ' here. Those rows are skipped because the old-gold amount was already printed
                    ' above.
                    If UCase(Trim(Mid$(strdata(0), 1, 7))) <> "PURCHAS" Then
                        ' Order receipts are not printed. Order issues print under the label
                        ' ADVANCE.
                        If UCase(Trim(strdata(0))) = "ORDER" And UCase(Trim(.Item("RecIss", Cnt).Value & "")) = "R" Then
                        Else
                            If UCase(Trim(strdata(0))) = "ORDER" And UCase(Trim(.Item("RecIss", Cnt).Value & "")) = "I" Then strdata(0) = LSet(Trim("ADVANCE"), 7)
                            ' The page check runs before this line is written, so a collection
                            ' line always starts on a page that has room for it.
                            If i >= 17 Then
                                PrintLine(1, Chr(12))
                                CompanyHead()
                                i = 0
                            End If
                            i = i + 1
                            PrintLine(1, Chr(27) & Chr(18) & Space(62) & strdata(0) & strdata(1))
                        End If
                    End If
                Next
                ' A balance figure is formed only when PrnTotal minus PrnRecAmt is non-zero.
                If Val(PrnTotal) - Val(PrnRecAmt) <> 0 Then
                    i = i + 1
                    strdata(0) = LSet("Balance", 7) : strdata(1) = RSet(Format(Val(PrnTotal) - Val(PrnRecAmt), "0.00"), 11)
                    PrintLine(1, Chr(27) & Chr(18) & Space(62) & strdata(0) & strdata(1))
                End If
            End With
        End If
        ' Blank lines feed the paper past the last printed line before the file is closed and
        ' sent.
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
        ' The batch file is written only when it does not exist. An existing SKBill.Bat is reused
        ' unchanged, so editing it changes how every slip is sent. The file types SKBill.txt to
        ' the PRN device.
        If Dir(SKCurDir & "\" & "SKBill.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\" & "SKBill.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\" & "SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' With laser printing the text file is left where it is and nothing is sent here. Shell
        ' returns without waiting for the batch file to finish.
        If LazerPrint = False Then
            Shell("""" & SKCurDir & "\" & "SKBill.Bat""")
        End If
    End Sub
End Class
