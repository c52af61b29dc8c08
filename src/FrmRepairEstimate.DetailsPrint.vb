' Writes a list of grid rows and its closing totals as fixed-width text to file number 1, then
' sends a text file to the printer through a batch file. DetailsPrint walks the DataSalView grid
' from the shared StartLine row. In sales mode it prints issue rows; in purchase mode it prints
' receipt rows. Both modes add into the form-level PrnAmount, PrnTotal, PrnTax and PrnDiscount,
' which the totals block then reads. Every counted line bumps a counter, and at 17 it emits a form
' feed and calls CompanyHead to start a new page. Outside purchase mode it also lists the DataColl
' rows and a balance, and it closes file 1 itself, so that file must be open for output before the
' call.
Partial Public Class FrmRepairEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads SALES, PURCHASE, compcode, StartLine, PrnRndOff, SKCurDir and LazerPrint from the
    ''' form. PrnAmount, PrnTotal and PrnTax are only added to here, so any value they hold on entry
    ''' carries into the printed totals.
    ''' </summary>
    Private Sub DetailsPrint()
        Dim I As Integer
        Dim SRP As Double
        Dim SRP1 As Double
        Dim GSTT As Double
        Dim Tmp As String
        Dim Det As String
        ' Indexes 0 to 7 hold the fixed-width columns of one line. The slots are reused by every
        ' block below, so each block overwrites the ones it prints.
        Dim ItemDetails(10) As String
        Dim W As Integer


        Det = ""
        Tmp = ""
        I = 0
        SRP = 0
        SRP1 = 0
        GSTT = 0
        W = 0
        With DataSalView
            ' Only PrnDiscount is cleared here; the other Prn totals keep their entry value.
            PrnDiscount = 0
            ' The loop runs from StartLine to RowCount - 2, so the grid's last row is never read.
            ' With 5 rows and StartLine 0, W takes 0 to 3.
            For W = StartLine To .RowCount - 2
                ' Remarks is read once per row. When non-blank, it prints as an extra line
                ' indented 3 spaces under the item, in both modes.
                Tmp = .Item("Remarks", W).Value & ""
                ' Sales mode prints only rows whose RecIss is not R, compared case-insensitively
                ' after trimming.
                If SALES = True And PURCHASE = False Then
                    If Not UCase(Trim(.Item("RecIss", W).Value & "")) = "R" Then
                        Det = Trim(.Item(0, StartLine).Value & "")
                        ' The item number comes from StartLine, which advances in step with W, so
                        ' row index 4 prints as "5  ".
                        ItemDetails(0) = LSet(CStr(StartLine + 1), 3) 'ITEMNO
                        ItemDetails(1) = LSet(Trim(.Item("ItemName", W).Value & ""), 25)
                        ' Pieces is reformatted to one decimal, so "2" becomes "    2.0" in 7
                        ' chars. Weight keeps its typed text, right-aligned in 9.
                        ItemDetails(2) = RSet(Format(Val(Trim(.Item("Pieces", W).Value & "")), "0.0"), 7)
                        ItemDetails(3) = RSet(IIf(Trim(.Item("Weight", W).Value & "") = "", "", Trim(.Item("Weight", W).Value & "")), 9)
                        ' For compcode values in this fixed list, Wastage is shown as typed and is
                        ' blank when zero. For any other compcode a non-zero WasPer wins and
                        ' prints as a percentage, so 8 gives "      8%". Otherwise the raw Wastage
                        ' text is used.
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            ItemDetails(4) = RSet(IIf(Val(Trim(.Item("Wastage", W).Value & "")) = 0, "", Trim(.Item("Wastage", W).Value & "")), 8)
                        ElseIf Val(.Item("WasPer", W).Value & "") <> 0 Then
                            ItemDetails(4) = RSet(CStr(Val(.Item("WasPer", W).Value & "")) + "%", 8)
                        Else
                            ItemDetails(4) = RSet(IIf(Trim(.Item("Wastage", W).Value & "") = "", "", Trim(.Item("Wastage", W).Value & "")), 8)
                        End If
                        ItemDetails(6) = RSet(IIf(Val(Trim(.Item("MakCharge", W).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", W).Value & "")), "0")), 7)
                        ItemDetails(5) = RSet(IIf(Val(Trim(.Item("Rate", W).Value & "")) = 0, "", Val(Trim(.Item("Rate", W).Value & ""))), 6)
                        ' The amount column adds Discount back, so Amount 950 with Discount 50
                        ' prints "    1000.00". A zero sum prints blank.
                        ItemDetails(7) = RSet(IIf(Val(Trim(.Item("Amount", W).Value & "")) + Val(Trim(.Item("Discount", W).Value & "")) = 0, "", Format((Val(Trim(.Item("Amount", W).Value & "")) + Val(Trim(.Item("Discount", W).Value & ""))), "0.00")), 11)
                        ' A sales line joins only number, name, pieces and weight: 3+25+7+9 = 44
                        ' chars, which fits inside the 45-char dash rules below.
                        Det = ItemDetails(0) & ItemDetails(1) & ItemDetails(2) & ItemDetails(3)
                        ' In sales mode PrnAmount sums pieces and PrnTotal sums weight. That is
                        ' why the TOTAL line formats them as 0.0 and 0.000.
                        PrnDiscount = PrnDiscount + Val(Trim(.Item("Discount", W).Value & ""))
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Pieces", W).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Weight", W).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", W).Value & ""))
                        I = I + 1
                        ' Each line is prefixed with the escape character followed by character 18
                        ' as a printer control sequence.
                        PrintLine(1, Chr(27) & Chr(18) & Det)
                        ' After 17 counted lines a form feed ends the page and CompanyHead prints
                        ' the next header. The count then restarts at 0, and the same check
                        ' follows each later counted line.
                        If (I >= 17) Then
                            PrintLine(1, vbFormFeed)
                            CompanyHead()
                            I = 0
                        End If
                        If Not Trim(Tmp) = "" Then
                            I = I + 1
                            PrintLine(1, Space(3) & Trim(Tmp))
                            If (I >= 17) Then
                                PrintLine(1, vbFormFeed)
                                CompanyHead()
                                I = 0
                            End If
                        End If
                    End If
                End If
                ' Receipt rows are summed in every mode: SRP from Amount, SRP1 from Total, GSTT
                ' from Tax. SRP1 later feeds the Purchase deduction outside purchase mode.
                If UCase(Trim(.Item("RecIss", W).Value & "")) = "R" Then
                    SRP = Val(SRP) + Val(Trim(.Item("Amount", W).Value & ""))
                    SRP1 = Val(SRP1) + Val(Trim(.Item("Total", W).Value & ""))
                    GSTT = Val(GSTT) + Val(Trim(.Item("Tax", W).Value & ""))
                End If
                ' Purchase mode prints only rows whose RecIss is R, with all eight columns.
                If PURCHASE = True Then
                    If UCase(Trim(.Item("RecIss", W).Value & "")) = "R" Then
                        Det = Trim(.Item(0, StartLine).Value & "") 'ITEM
                        ItemDetails(0) = LSet(CStr(StartLine + 1), 3)
                        ItemDetails(1) = LSet(Trim(.Item("ItemName", W).Value & ""), 25)
                        ItemDetails(2) = RSet(Format(Val(Trim(.Item("Pieces", W).Value & "")), "0.0"), 7)
                        ItemDetails(3) = RSet(IIf(Trim(.Item("Weight", W).Value & "") = "", "", Trim(.Item("Weight", W).Value & "")), 9)
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            ' Unlike the sales branch, a zero Wastage here falls back to
                            ' LessWeight. The column is blank when both are zero.
                            ItemDetails(4) = RSet(IIf(Val(Trim(.Item("Wastage", W).Value & "")) = 0, IIf(Val(Trim(.Item("LessWeight", W).Value & "")) = 0, "", Trim(.Item("LessWeight", W).Value & "")), Trim(.Item("Wastage", W).Value & "")), 8)
                        ElseIf Val(.Item("WasPer", W).Value & "") <> 0 Then
                            ItemDetails(4) = RSet(CStr(Val(.Item("WasPer", W).Value & "")) + "%", 8)
                        Else
                            ItemDetails(4) = RSet(IIf(Trim(.Item("Wastage", W).Value & "") = "", "", Trim(.Item("Wastage", W).Value & "")), 8)
                        End If
                        ItemDetails(6) = RSet(IIf(Val(Trim(.Item("MakCharge", W).Value & "")) = 0, "", Format(Val(Trim(.Item("MakCharge", W).Value & "")), "0")), 7)
                        ItemDetails(5) = RSet(IIf(Val(Trim(.Item("Rate", W).Value & "")) = 0, "", Val(Trim(.Item("Rate", W).Value & ""))), 6)
                        ItemDetails(7) = RSet(IIf(Val(Trim(.Item("Amount", W).Value & "")) = 0, "", Format(Val(Trim(.Item("Amount", W).Value & "")), "0.00")), 11)
                        ' A purchase line is 3+25+7+9+8+1+6+1+7+11 = 78 chars wide.
                        Det = ItemDetails(0) & ItemDetails(1) & ItemDetails(2) & ItemDetails(3) & ItemDetails(4) & " " & ItemDetails(5) & " " & ItemDetails(6) & ItemDetails(7)
                        ' Here PrnAmount sums Amount and PrnTotal sums Total. The TOTAL line
                        ' therefore shows these money sums in the pieces and weight formats.
                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", W).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", W).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", W).Value & ""))
                        I = I + 1
                        PrintLine(1, Chr(27) & Chr(18) & Det)
                        If (I >= 17) Then
                            PrintLine(1, vbFormFeed)
                            CompanyHead()
                            I = 0
                        End If
                        ' The extra line prints only when stone, diamond and hallmark values sum
                        ' to non-zero, and each part is left out when its own value is zero. For
                        ' example, HM 0 with StoneAmt 500 gives "    Stone Amt:500 ".
                        If Val(Trim(.Item("StoneAmt", W).Value & "")) + Val(Trim(.Item("DiamondAmt", W).Value & "")) + Val(Trim(.Item("HM", W).Value & "")) <> 0 Then
                            I = I + 1
                            PrintLine(1, Space(3) & IIf(Val(Trim(.Item("HM", W).Value & "")) = 0, "", "HallMark :" & CStr(Val(Trim(.Item("HM", W).Value & "")))) & " " & IIf(Val(Trim(.Item("StoneAmt", W).Value & "")) = 0, "", "Stone Amt:" & CStr(Val(Trim(.Item("StoneAmt", W).Value & "")))) & " " & IIf(Val(Trim(.Item("DiamondAmt", W).Value & "")) = 0, "", "Diamond Amt:" & CStr(Val(Trim(.Item("DiamondAmt", W).Value & "")))))
                            If (I >= 17) Then
                                PrintLine(1, vbFormFeed)
                                CompanyHead()
                                I = 0
                            End If
                        End If

                        If Not Trim(Tmp) = "" Then
                            I = I + 1
                            PrintLine(1, Space(3) & Trim(Tmp))
                            If (I >= 17) Then
                                PrintLine(1, vbFormFeed)
                                CompanyHead()
                                I = 0
                            End If
                        End If
                    End If
                End If
                ' StartLine advances with W, so after the loop it equals RowCount - 1.
                StartLine = StartLine + 1
            Next
        End With
        I = I + 1
        ' Block after the loop: TOTAL row between two 45-dash rules, then the right-hand summary
        ' lines, then the net figure.
        PrintLine(1, "---------------------------------------------")
        ItemDetails(0) = LSet("", 3)
        ItemDetails(1) = LSet("TOTAL", 25)
        ' The TOTAL row puts PrnAmount under the pieces column and PrnTotal under the weight
        ' column.
        ItemDetails(2) = RSet(Format(Val(PrnAmount), "0.0"), 7)
        ItemDetails(3) = RSet(Format(Val(PrnTotal), "0.000"), 9)
        PrintLine(1, ItemDetails(0) + ItemDetails(1) + ItemDetails(2) + ItemDetails(3))
        PrintLine(1, "---------------------------------------------")
        ItemDetails(6) = LSet("Amount", 7)
        ItemDetails(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 11)
        Det = ItemDetails(0) & " " & ItemDetails(1) & " " & ItemDetails(2) & " " & ItemDetails(3) & " " & ItemDetails(4) & " " & ItemDetails(5) & " " & ItemDetails(6) & " " & ItemDetails(7)
        I = I + 1
        ' Discount, GST and Total summary lines share one layout: 62 spaces, a 7-char label and an
        ' 11-char value, ending at column 80. LSet cuts a longer label such as "Discount" to its
        ' first 7 letters.
        If Not Val(PrnDiscount) = 0 Then
            ItemDetails(0) = LSet("", 4)
            ItemDetails(1) = LSet("", 24)
            ItemDetails(2) = RSet("", 7)
            ItemDetails(3) = RSet("", 14)
            ItemDetails(4) = RSet("", 10)
            ItemDetails(5) = RSet("", 10)
            ItemDetails(6) = LSet("Discount", 7)
            ItemDetails(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 11)
            Det = ItemDetails(0) & " " & ItemDetails(1) & " " & ItemDetails(2) & " " & ItemDetails(3) & " " & ItemDetails(4) & " " & ItemDetails(5) & " " & ItemDetails(6) & " " & ItemDetails(7)
            I = I + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & ItemDetails(6) & ItemDetails(7))
            If (I >= 17) Then
                PrintLine(1, vbFormFeed)
                CompanyHead()
                I = 0
            End If
        End If
        ' The GST line and the following Total line appear only when PrnTax is non-zero.
        If Not Val(PrnTax) = 0 Then
            ItemDetails(0) = LSet("", 4)
            ItemDetails(1) = LSet("", 24)
            ItemDetails(2) = RSet("", 7)
            ItemDetails(3) = RSet("", 14)
            ItemDetails(4) = RSet("", 10)
            ItemDetails(5) = RSet("", 10)
            ItemDetails(6) = LSet("GST", 7)
            ItemDetails(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 11)
            Det = ItemDetails(0) & " " & ItemDetails(1) & " " & ItemDetails(2) & " " & ItemDetails(3) & " " & ItemDetails(4) & " " & ItemDetails(5) & " " & ItemDetails(6) & " " & ItemDetails(7)
            I = I + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & ItemDetails(6) & ItemDetails(7))
            If (I >= 17) Then
                PrintLine(1, vbFormFeed)
                CompanyHead()
                I = 0
            End If

            ItemDetails(0) = LSet("", 4)
            ItemDetails(1) = LSet("", 24)
            ItemDetails(2) = RSet("", 7)
            ItemDetails(3) = RSet("", 14)
            ItemDetails(4) = RSet("", 10)
            ItemDetails(5) = RSet("", 10)
            ItemDetails(6) = LSet("Total", 7)
            ' This Total is PrnTotal as summed, with no tax or discount applied.
            ItemDetails(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 11)
            Det = ItemDetails(0) & " " & ItemDetails(1) & " " & ItemDetails(2) & " " & ItemDetails(3) & " " & ItemDetails(4) & " " & ItemDetails(5) & " " & ItemDetails(6) & " " & ItemDetails(7)
            I = I + 1
            PrintLine(1, Chr(27) & Chr(18) & Space(62) & ItemDetails(6) & ItemDetails(7))
            If (I >= 17) Then
                PrintLine(1, vbFormFeed)
                CompanyHead()
                I = 0
            End If

        End If
        ItemDetails(6) = LSet("", 7)
        ItemDetails(7) = RSet("-----------", 11)
        I = I + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & ItemDetails(6) & ItemDetails(7))
        Det = ItemDetails(0) & " " & ItemDetails(1) & " " & ItemDetails(2) & " " & ItemDetails(3)
        ItemDetails(0) = LSet("", 4)
        ItemDetails(1) = LSet("", 24)
        ItemDetails(2) = RSet("", 7)
        ItemDetails(3) = RSet("", 14)
        ItemDetails(4) = RSet("", 10)
        ItemDetails(5) = RSet("", 10)
        ItemDetails(6) = LSet("", 7)
        ' The net figure is PrnTotal + PrnRndOff - PrnDiscount, so 1000 + 0.40 - 50 gives "
        ' 950.40". A zero result prints blank.
        ItemDetails(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 11)
        Det = ItemDetails(0) & " " & ItemDetails(1) & " " & ItemDetails(2) & " " & ItemDetails(3) & " " & ItemDetails(4) & " " & ItemDetails(5) & " " & ItemDetails(6) & " " & ItemDetails(7)
        I = I + 1
        PrintLine(1, Chr(27) & Chr(18) & Space(62) & ItemDetails(6) & ItemDetails(7))

        ' Outside purchase mode, received items (SRP1) are deducted from the net and the DataColl
        ' rows are listed.
        If PURCHASE = False Then
            ' When SRP1 is zero only a dash rule is printed. Otherwise a Purchase line, the net
            ' less SRP1, and a closing rule follow.
            If Not Val(SRP1) = 0 Then
                ItemDetails(0) = LSet("", 4)
                ItemDetails(1) = LSet("", 24)
                ItemDetails(2) = RSet("", 7)
                ItemDetails(3) = RSet("", 14)
                ItemDetails(4) = RSet("", 10)
                ItemDetails(5) = RSet("", 10)
                ItemDetails(6) = LSet("Purchase", 7)
                ItemDetails(7) = RSet(IIf(Val(SRP1) = 0, "", Format(Val(SRP1), "0.00")), 11)
                Det = ItemDetails(0) & " " & ItemDetails(1) & " " & ItemDetails(2) & " " & ItemDetails(3) & " " & ItemDetails(4) & " " & ItemDetails(5) & " " & ItemDetails(6) & " " & ItemDetails(7)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & ItemDetails(6) & ItemDetails(7))
                If (I >= 17) Then
                    PrintLine(1, vbFormFeed)
                    CompanyHead()
                    I = 0
                End If

                ItemDetails(6) = LSet("", 7)
                ItemDetails(7) = RSet("-----------", 11)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & ItemDetails(6) & ItemDetails(7))
                If (I >= 17) Then
                    PrintLine(1, vbFormFeed)
                    CompanyHead()
                    I = 0
                End If

                Det = ItemDetails(0) & " " & ItemDetails(1) & " " & ItemDetails(2) & " " & ItemDetails(3) & " " & ItemDetails(4) & " " & ItemDetails(5) & " " & ItemDetails(6) & " " & ItemDetails(7)
                ItemDetails(0) = LSet("", 4)
                ItemDetails(1) = LSet("", 24)
                ItemDetails(2) = RSet("", 7)
                ItemDetails(3) = RSet("", 14)
                ItemDetails(4) = RSet("", 10)
                ItemDetails(5) = RSet("", 10)
                ItemDetails(6) = LSet("", 7)
                ' For example, PrnTotal 1000, PrnRndOff 0.40, PrnDiscount 50 and SRP1 300 gives
                ' 650.40. A zero result prints blank.
                ItemDetails(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(SRP1)) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(Val(PrnDiscount) + Val(SRP1)), "0.00")), 11)
                Det = ItemDetails(0) & " " & ItemDetails(1) & " " & ItemDetails(2) & " " & ItemDetails(3) & " " & ItemDetails(4) & " " & ItemDetails(5) & " " & ItemDetails(6) & " " & ItemDetails(7)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & ItemDetails(6) & ItemDetails(7))
                If (I >= 17) Then
                    PrintLine(1, vbFormFeed)
                    CompanyHead()
                    I = 0
                End If

                ItemDetails(6) = LSet("", 7)
                ItemDetails(7) = RSet("-----------", 11)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & ItemDetails(6) & ItemDetails(7))
            Else
                ItemDetails(6) = LSet("", 7)
                ItemDetails(7) = RSet("-----------", 11)
                I = I + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(62) & ItemDetails(6) & ItemDetails(7))
            End If
            ' TOTREC sums rows with RecIss R. TOTISS sums all other rows except ORDER issues.
            Dim TOTREC As Double
            Dim TOTISS As Double
            TOTREC = 0
            TOTISS = 0
            With DataColl
                ' Like the item grid, DataColl's last row is skipped. This loop has no page-break
                ' check.
                For W = 0 To .RowCount - 2
                    ' Details is cut or padded to 7 chars, so the later prefix test against
                    ' "PURCHAS" matches any Details value starting with "Purchase", in any case.
                    ItemDetails(0) = LSet(Trim(.Item("Details", W).Value & ""), 7)
                    If UCase(Trim(.Item("RecIss", W).Value & "")) = "R" Then
                        TOTREC = Val(TOTREC) + Val(Trim(.Item("Amounts", W).Value & ""))
                    Else
                        If UCase(Trim(ItemDetails(0))) = "ORDER" And UCase(Trim(.Item("RecIss", W).Value & "")) = "I" Then
                        Else
                            TOTISS = Val(TOTISS) + Val(Trim(.Item("Amounts", W).Value & ""))
                        End If
                    End If
                    Det = Trim(.Item(0, 0).Value & "")
                    If UCase(Trim(.Item("RecIss", W).Value & "")) = "R" Then
                        ' Receipt amounts print negated, so 200 shows "    -200.00". Zero prints
                        ' blank.
                        ItemDetails(1) = RSet(IIf(Val(Trim(.Item("Amounts", W).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", W).Value & "")) * -1, "0.00")), 11)
                    Else
                        ItemDetails(1) = RSet(IIf(Val(Trim(.Item("Amounts", W).Value & "")) = 0, "", Format(Val(Trim(.Item("Amounts", W).Value & "")), "0.00")), 11)
                    End If
                    Det = ItemDetails(0) & " " & ItemDetails(1)
                    ' A row prints unless Details starts with PURCHAS, or is ORDER or REPAIR with
                    ' RecIss R. ORDER and REPAIR issues are relabelled ADVANCE, which fills the
                    ' 7-char column exactly.
                    If Not UCase(Trim(Mid(ItemDetails(0), 1, 7))) = "PURCHAS" Then
                        If UCase(Trim(ItemDetails(0))) = "ORDER" And UCase(Trim(.Item("RecIss", W).Value & "")) = "R" Then
                        Else
                            If UCase(Trim(ItemDetails(0))) = "REPAIR" And UCase(Trim(.Item("RecIss", W).Value & "")) = "R" Then
                            Else
                                If UCase(Trim(ItemDetails(0))) = "ORDER" And UCase(Trim(.Item("RecIss", W).Value & "")) = "I" Then ItemDetails(0) = LSet(Trim("ADVANCE"), 7)
                                If UCase(Trim(ItemDetails(0))) = "REPAIR" And UCase(Trim(.Item("RecIss", W).Value & "")) = "I" Then ItemDetails(0) = LSet(Trim("ADVANCE"), 7)
                                I = I + 1
                                PrintLine(1, Chr(27) & Chr(18) & ItemDetails(0) & ItemDetails(1))
                            End If
                        End If
                    End If
                Next
                ' Balance uses only PrnTotal and TOTISS: 1000 - 600 prints "Balance     400.00".
                ' The line is omitted when the difference is zero.
                If Not Val(PrnTotal) - Val(TOTISS) = 0 Then
                    I = I + 1
                    ItemDetails(0) = LSet("Balance", 7)
                    ItemDetails(1) = RSet(Format(Val(PrnTotal) - Val(TOTISS), "0.00"), 11)
                    PrintLine(1, Chr(27) & Chr(18) & ItemDetails(0) & ItemDetails(1))
                End If
            End With
        End If
        ' Nine blank lines follow the last printed line before the file is closed.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        ' FileClose takes a parameter array, so this one-element array closes file number 1.
        Dim FILENO(0) As Integer
        FILENO(0) = 1
        FileClose(FILENO)
        ' The batch is written only when it is missing from SKCurDir, and an existing one is
        ' reused unchanged. It types SKBill.txt to the PRN device and then exits.
        If Dir(SKCurDir & "\SKBill.Bat") = "" Then
            FileOpen(1, SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SKBill.txt""" & ">Prn")
            PrintLine(1, "Exit")
            FileClose(FILENO)
        End If
        ' When LazerPrint is set the batch is not run. Otherwise Shell starts it minimized with
        ' focus and returns without waiting for it to finish.
        If Not LazerPrint Then Shell("""" & SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
    End Sub
End Class
