' Writes the item lines and totals of a text bill to file number 1, which the caller must already
' have open, and then hands the file to the printer. Rows of DataSalView from StartLine onward are
' printed in either sales or purchase layout. Form-level totals (PrnAmount, PrnTotal, PrnTax,
' PrnDiscount) are built up along the way and then used in the totals block. In sales mode it next
' prints DataColl entries and a balance. Finally it closes file 1, creates SKBill.Bat if it is
' missing and runs it unless LazerPrint is set.
Option Strict Off
Option Explicit On
Partial Public Class FrmRepairEstimate
    Inherits System.Windows.Forms.Form

    Private Sub DetailsPrintSRRD0()
        Dim br As String = ""
        Dim Colfound As String = ""
        Dim Prn(10) As String

        Dim Cnt As Integer = 0
        Dim PurAmount As Double = 0
        Dim PurTotal As Double = 0
        Dim PurTax As Double = 0
        Dim i As Integer = 0

        With DataSalView
            ' Only PrnDiscount is reset here. PrnAmount, PrnTotal and PrnTax are only ever added
            ' to, so the caller must zero them before this call.
            PrnDiscount = 0
            ' i starts at StartLine and both go up by one on each pass, so they always name the
            ' same grid row. The loop ends at RowCount - 2, so the last grid row is never printed
            ' or summed.
            For i = StartLine To .RowCount - 2
                'Details
                Colfound = .Item("Remarks", i).Value & ""

                ' Sales mode prints every row not marked "R", and purchase mode prints only "R"
                ' rows. When both flags are true, only the purchase branch prints.
                If SALES And Not PURCHASE Then
                    If UCase(Trim(.Item("RecIss", i).Value & "")) <> "R" Then
                        br = Trim(.Item(0, StartLine).Value & "")
                        Prn(0) = LSet(CStr(StartLine + 1), 3)
                        'Item Pieces
                        Prn(1) = LSet(Trim(.Item("ItemName", i).Value & ""), 25)
                        ' Pieces print as whole numbers here, but the TOTAL line below formats
                        ' their sum with one decimal.
                        Prn(2) = RSet(Format(Val(Trim(.Item("Pieces", i).Value & "")), "0"), 7)
                        ' The printed sales line joins only Prn(0) to Prn(3), which is 3+25+7+9 =
                        ' 44 characters, so the fields set after this one do not appear on it.
                        Prn(3) = RSet(Format(Val(.Item("NetWeight", i).Value & ""), "0.000"), 9)
                        ' For these company codes the absolute Wastage column is used. For all
                        ' others it is WasPer as a percentage, or Wastage1 when the percentage is
                        ' zero. Case and surrounding spaces are ignored.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" _
                        Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" _
                        Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" _
                             Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" _
                               Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            Prn(4) = RSet(IIf(Val(Trim(.Item("Wastage", i).Value & "")) = 0, "", Trim(.Item("Wastage", i).Value & "")), 8)
                        ElseIf Val(.Item("WasPer", i).Value & "") <> 0 Then
                            Prn(4) = RSet(Val(.Item("WasPer", i).Value & "") & "%", 8)
                        Else
                            Prn(4) = RSet(IIf(Trim(.Item("Wastage1", i).Value & "") = "", "", Trim(.Item("Wastage1", i).Value & "")), 8)
                        End If
                        Prn(6) = RSet(IIf(Val(Trim(.Item("MakCharge1", i).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge1", i).Value & "")), "0")), 7)
                        Prn(5) = RSet(IIf(Val(Trim(.Item("Rate1", i).Value & "")) = 0, "", Val(Trim(.Item("Rate1", i).Value & ""))), 6)
                        ' The amount is shown before discount. For example, Amt 950 with Discount1
                        ' 50 gives 1000.00.
                        Prn(7) = RSet(IIf(Val(Trim(.Item("Amt", i).Value & "")) + Val(Trim(.Item("Discount1", i).Value & "")) = 0, "", Format(Val(Trim(.Item("Amt", i).Value & "")) + Val(Trim(.Item("Discount1", i).Value & "")), "0.00")), 11)

                        br = Prn(0) + Prn(1) + Prn(2) + Prn(3)
                        PrnDiscount = PrnDiscount + Val(Trim(.Item("Discount1", i).Value & ""))
                        ' In sales mode PrnAmount collects piece counts, which TOTAL prints in the
                        ' pieces column. The purchase branch adds money amounts to it instead.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Pieces", i).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Amt", i).Value & "")) + Val(Trim(.Item("Discount1", i).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", i).Value & ""))
                        Cnt = Cnt + 1
                        PrintLine(1, Chr(27) & Chr(18) & br)
                        If Val(.Item("LessWeight", i).Value & "") <> 0 Then

                        End If
                        ' Each label is padded to 10 characters, so the values line up in a
                        ' 9-character right-aligned column under the item line.
                        PrintLine(1, Chr(27) & Chr(18) & "AddWt   : " & RSet(Format(Val(.Item("TagGrsWeight1", i).Value & ""), "0.000"), 9))
                        PrintLine(1, Chr(27) & Chr(18) & "Wastage : " & RSet(Format(Val(.Item("Wastage1", i).Value & ""), "0.000"), 9))
                        PrintLine(1, Chr(27) & Chr(18) & "          " & RSet("---------", 9))
                        ' TotalWt is the added weight plus wastage. For example, 10.000 + 0.500
                        ' prints 10.500.
                        PrintLine(1, Chr(27) & Chr(18) & "TotalWt : " & RSet(Format(Val(.Item("TagGrsWeight1", i).Value & "") + Val(.Item("Wastage1", i).Value & ""), "0.000"), 9))

                        PrintLine(1, Chr(27) & Chr(18) & "Rate    : " & RSet(Format(Val(.Item("Rate1", i).Value & ""), "0.00"), 9))
                        PrintLine(1, Chr(27) & Chr(18) & "MC      : " & RSet(Format(Val(.Item("MakCharge1", i).Value & ""), "0.00"), 9))
                        PrintLine(1, Chr(27) & Chr(18) & "          " & RSet("---------", 9))
                        ' RSet keeps only the leftmost 9 characters, so a large value is cut
                        ' short. For example, 1234567.89 prints as 1234567.8.
                        PrintLine(1, Chr(27) & Chr(18) & "Total   : " & RSet(IIf(Val(Val(.Item("Amt", i).Value & "") + Val(.Item("Discount1", i).Value & "")) = 0, "", Format(Val(.Item("Amt", i).Value & "") + Val(.Item("Discount1", i).Value & ""), "0.00")), 9))
                        PrintLine(1, Chr(27) & Chr(18) & "          " & RSet("---------", 9))

                        If Trim(Colfound) <> "" Then
                            Cnt = Cnt + 1
                            PrintLine(1, Space(3) & Trim(Colfound))
                        End If
                    End If
                End If
                ' Received rows are summed in every mode. PurTotal later appears as the "Purchase"
                ' deduction in sales mode.
                If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                    PurAmount = Val(PurAmount) + Val(Trim(.Item("Amount", i).Value & ""))
                    PurTotal = Val(PurTotal) + Val(Trim(.Item("Total", i).Value & ""))
                    PurTax = Val(PurTax) + Val(Trim(.Item("Tax", i).Value & ""))
                End If


                If PURCHASE Then
                    If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then

                        br = Trim(.Item(0, StartLine).Value & "")
                        Prn(0) = LSet(CStr(StartLine + 1), 3)
                        'Item Pieces
                        Prn(1) = LSet(Trim(.Item("ItemName", i).Value & ""), 25)
                        Prn(2) = RSet(Format(Val(Trim(.Item("Pieces", i).Value & "")), "0.0"), 7)
                        Prn(3) = RSet(IIf(Trim(.Item("Weight", i).Value & "") = "", "", Trim(.Item("Weight", i).Value & "")), 9)
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" _
                        Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" _
                        Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" _
                             Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" _
                               Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            Prn(4) = RSet(IIf(Val(Trim(.Item("Wastage", i).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", i).Value & "")) = 0, "", Trim(.Item("LessWeight", i).Value & "")), Trim(.Item("Wastage", i).Value & "")), 8)
                        ElseIf Val(.Item("WasPer", i).Value & "") <> 0 Then
                            Prn(4) = RSet(Val(.Item("WasPer", i).Value & "") & "%", 8)
                        Else
                            Prn(4) = RSet(IIf(Trim(.Item("Wastage", i).Value & "") = "", "", Trim(.Item("Wastage", i).Value & "")), 8)
                        End If
                        Prn(6) = RSet(IIf(Val(Trim(.Item("MakCharge", i).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", i).Value & "")), "0")), 7)
                        Prn(5) = RSet(IIf(Val(Trim(.Item("Rate", i).Value & "")) = 0, "", Val(Trim(.Item("Rate", i).Value & ""))), 6)
                        Prn(7) = RSet(IIf(Val(Trim(.Item("Amount", i).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", i).Value & "")), "0.00")), 11)

                        ' The purchase row widths are 3+25+7+9+8+1+6+1+7+11 = 78 characters. LSet
                        ' and RSet cut longer names or amounts to fit.
                        br = Prn(0) & Prn(1) & Prn(2) & Prn(3) & Prn(4) & " " & Prn(5) & " " & Prn(6) & Prn(7)
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", i).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", i).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", i).Value & ""))
                        Cnt = Cnt + 1
                        PrintLine(1, Chr(27) & Chr(18) & br)
                        ' The extra line appears only when hallmark, stone and diamond amounts do
                        ' not sum to zero. Each zero part is left blank.
                        If Val(Trim(.Item("StoneAmt", i).Value & "")) + Val(Trim(.Item("DiamondAmt", i).Value & "")) + Val(Trim(.Item("HM", i).Value & "")) = 0 Then

                        Else
                            Cnt = Cnt + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", i).Value & "")) = 0, "", "HallMark :" & Val(Trim(.Item("HM", i).Value & ""))) & " " & IIf(Val(Trim(.Item("StoneAmt", i).Value & "")) = 0, "", "Stone Amt:" & Val(Trim(.Item("StoneAmt", i).Value & ""))) & " " & IIf(Val(Trim(.Item("DiamondAmt", i).Value & "")) = 0, "", "Diamond Amt:" & Val(Trim(.Item("DiamondAmt", i).Value & ""))))
                        End If
                        If Trim(Colfound) <> "" Then
                            Cnt = Cnt + 1
                            PrintLine(1, Space(3) & Trim(Colfound))
                        End If

                    End If
                End If
                ' StartLine moves on for every grid row, printed or not. The serial printed as
                ' StartLine + 1 is therefore the grid row number, not a count of printed items.
                StartLine = StartLine + 1
            Next i
        End With
        Cnt = Cnt + 1
        PrintLine(1, "---------------------------------------------")
        Prn(0) = LSet("", 3)
        Prn(1) = LSet("TOTAL", 25)
        Prn(2) = RSet(Format(Val(PrnAmount), "0.0"), 7)
        Prn(3) = RSet(Format(Val(PrnTotal), "0.00"), 9)
        PrintLine(1, Prn(0) & Prn(1) & Prn(2) & Prn(3))
        PrintLine(1, "---------------------------------------------")

        Prn(6) = LSet("Amount", 7)
        Prn(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        br = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)

        Cnt = Cnt + 1
        ' The discount line is 18 spaces, a 15-character label and an 11-character amount. Unlike
        ' most lines, it has no escape prefix.
        If Val(PrnDiscount) <> 0 Then
            Prn(0) = LSet("", 18)
            Prn(1) = LSet("DISCOUNT", 15)
            Prn(3) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            Cnt = Cnt + 1
            PrintLine(1, Prn(0) & Prn(1) & Prn(3))
        End If
        ' The GST and TOTAL lines are printed only when the summed tax is nonzero.
        If Val(PrnTax) <> 0 Then
            Prn(0) = LSet("", 18)
            Prn(1) = LSet("GST", 15)
            Prn(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            Cnt = Cnt + 1
            PrintLine(1, Prn(0) & Prn(1) & Prn(7))
            Prn(0) = LSet("", 18)
            Prn(1) = LSet("TOTAL", 15)
            Prn(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            Cnt = Cnt + 1
            PrintLine(1, Prn(0) & Prn(1) & Prn(7))
        End If
        ' Padding to 33 matches the 18 + 15 prefix of the lines above, so the dashes sit under
        ' their amounts.
        Prn(6) = LSet("", 33)
        Prn(7) = RSet("--------------", 11)
        Cnt = Cnt + 1
        PrintLine(1, Prn(6) & Prn(7))
        br = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3)

        Prn(0) = LSet("", 4)
        Prn(1) = LSet("", 24)
        Prn(2) = RSet("", 7)
        Prn(3) = RSet("", 14)
        Prn(4) = RSet("", 10)
        Prn(5) = RSet("", 10)
        Prn(6) = LSet("", 7)
        ' The net figure is PrnTotal + PrnRndOff - PrnDiscount. After Space(62) and the
        ' 7-character blank label, it ends at column 80. An exact zero prints blank.
        Prn(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 11)
        br = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)
        Cnt = Cnt + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & Prn(6) & Prn(7))
        ' The purchase deduction, the collection list and the balance are printed only for sales
        ' prints.
        If Not PURCHASE Then
            If Not Val(PurTotal) = 0 Then
                Prn(0) = LSet("", 4)
                Prn(1) = LSet("", 24)
                Prn(2) = RSet("", 7)
                Prn(3) = RSet("", 14)
                Prn(4) = RSet("", 10)
                Prn(5) = RSet("", 10)
                Prn(6) = LSet("Purchase", 7)
                Prn(7) = RSet(IIf(Val(PurTotal) = 0, "", Format(Val(PurTotal), "0.00")), 11)
                br = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)
                Cnt = Cnt + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & Prn(6) & Prn(7))
                Prn(6) = LSet("", 7)
                Prn(7) = RSet("-----------", 11)
                Cnt = Cnt + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & Prn(6) & Prn(7))
                br = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)
                Prn(0) = LSet("", 4)
                Prn(1) = LSet("", 24)
                Prn(2) = RSet("", 7)
                Prn(3) = RSet("", 14)
                Prn(4) = RSet("", 10)
                Prn(5) = RSet("", 10)
                Prn(6) = LSet("", 7)
                ' Net payable is PrnTotal + PrnRndOff - (PrnDiscount + PurTotal). For example,
                ' 12500 + 0.25 - (200 + 4000) prints 8300.25.
                Prn(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(PurTotal)) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(PurTotal)), "0.00")), 11)
                br = Prn(0) & " " & Prn(1) & " " & Prn(2) & " " & Prn(3) & " " & Prn(4) & " " & Prn(5) & " " & Prn(6) & " " & Prn(7)
                Cnt = Cnt + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & Prn(6) & Prn(7))
                Prn(6) = LSet("", 7)
                Prn(7) = RSet("-----------", 11)
                Cnt = Cnt + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & Prn(6) & Prn(7))
            Else
                Prn(6) = LSet("", 7)
                Prn(7) = RSet("-----------", 11)
                Cnt = Cnt + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & Prn(6) & Prn(7))
            End If
            ' TotEsti sums receipts. TotAdvance sums every other row except ORDER issues, and only
            ' TotAdvance feeds the Balance line.
            Dim TotEsti As Double = 0
            Dim TotAdvance As Double = 0
            With DataColl
                For i = 0 To .RowCount - 2
                    If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                        TotEsti = Val(TotEsti) + Val(Trim(.Item("Amounts", i).Value & ""))
                    Else
                        ' This test compares the whole trimmed Details text, so only an exact
                        ' "ORDER" (any case) is left out of TotAdvance.
                        If UCase(Trim(.Item("Details", i).Value & "")) = "ORDER" And UCase(Trim(.Item("RecIss", i).Value & "")) = "I" Then

                        Else
                            TotAdvance = Val(TotAdvance) + Val(Trim(.Item("Amounts", i).Value & ""))
                        End If
                    End If

                    br = Trim(.Item(0, 0).Value & "")
                    ' Details is padded or cut to 15 characters, while the checks below look only
                    ' at its first 7. Any Details starting with "PURCHAS" therefore matches.
                    Prn(0) = LSet(Trim(.Item("Details", i).Value & ""), 15)
                    If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                        ' Received amounts print negated, so 500 shows as -500.00.
                        Prn(1) = RSet(IIf(Val(Trim(.Item("Amounts", i).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", i).Value & "")) * -1, "0.00")), 11)
                    Else
                        Prn(1) = RSet(IIf(Val(Trim(.Item("Amounts", i).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", i).Value & "")), "0.00")), 11)
                    End If
                    br = Prn(0) & " " & Prn(1)
                    ' Purchase rows and ORDER or REPAIR receipts are counted in the sums above but
                    ' not printed.
                    If UCase(Trim(Mid(Prn(0), 1, 7))) = "PURCHAS" Then

                    Else
                        If UCase(Trim(Mid(Prn(0), 1, 7))) = "ORDER" And UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then

                        ElseIf UCase(Trim(Mid(Prn(0), 1, 7))) = "REPAIR" And UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then

                        Else
                            ' Order and repair issues print under the label ADVANCE.
                            If UCase(Trim(Mid(Prn(0), 1, 7))) = "ORDER" And UCase(Trim(.Item("RecIss", i).Value & "")) = "I" Then
                                Prn(0) = LSet(Trim("ADVANCE"), 15)
                            End If
                            If UCase(Trim(Mid(Prn(0), 1, 7))) = "REPAIR" And UCase(Trim(.Item("RecIss", i).Value & "")) = "I" Then
                                Prn(0) = LSet(Trim("ADVANCE"), 15)
                            End If
                            Cnt = Cnt + 1
                            PrintLine(1, Chr(27) & Chr(18) & Space(18) & Prn(0) & Prn(1))
                        End If
                    End If
                Next i
                ' Balance is PrnTotal - TotAdvance. For example, 9000 - 2500 prints 6500.00, and a
                ' zero difference prints nothing.
                If Val(PrnTotal) - Val(TotAdvance) <> 0 Then
                    Cnt = Cnt + 1
                    Prn(0) = LSet("Balance", 7)
                    Prn(1) = RSet(Format(Val(PrnTotal) - Val(TotAdvance), "0.00"), 11)
                    PrintLine(1, Chr(27) & Chr(18) & Space(18) & Prn(0) & Prn(1))
                End If
            End With
        Else

        End If
        ' Blank lines feed the paper past the last printed line before the file is closed.
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)
        PrintLine(1, " "c)

        ' Closing file 1 flushes the bill text and frees the number for the batch file below.
        FileClose(1)
        ' The batch is written only when it does not exist yet. An existing SKBill.Bat is kept
        ' unchanged, so a change to SKCurDir never rewrites its "type ... >Prn" line.
        If Dir(conset.SKCurDir & "\SKBill.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        If Not LazerPrint Then
            ' With Wait set to False, Shell returns without waiting for the batch to finish. When
            ' LazerPrint is true nothing is sent to the printer, and only the text file remains.
            Shell("""" & conset.SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus, False, -1)
        End If
    End Sub

End Class
