' Builds a plain-text estimate for the rows of DataSalView and sends it to the printer through a
' batch file. RecPrintSRRE0 first writes a heading chosen from the first row's BillType. It then
' makes one pass over issue rows ("I"), printing weight, making-charge, hallmark and stone lines
' while totalling pieces, weights and amount in ZSC. A second pass over receipt rows ("R") prints
' the purchase section and totals PurTotAmt and PurTax, and the two sections meet in the BALANCE
' line. Payment rows from DataColl follow, using the form's PrnTotal and CboViewType. Everything
' is written through file number 1, which must be closed before the same number is reused for the
' batch file; the batch file is then run once per requested copy.
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads row 0 of DataSalView for the heading, so the grid must hold at least one row before
    ''' this is called. The running figures GstSlab, ZSC, PrnDiscount and PurTotAmt carry from the
    ''' issue pass into the receipt pass and the closing lines, so the passes must run in this
    ''' order.
    ''' </summary>
    Private Sub RecPrintSRRE0(ByVal StrEstNosPrint As String)
        Dim GstSlab As Double = 0
        Dim PStr As String = ""
        Dim SalesSHNm As String = ""
        Dim PStnLine As Integer = 0
        Dim DataSalesBill1 As DataGridView
        ' DataSalesBill1 refers to the same grid as DataSalView. The heading reads through it,
        ' while the loops read DataSalView directly, so both see the same rows.
        DataSalesBill1 = DataSalView
        Dim SumStr() As String
        ' SumStr(0) to SumStr(5) are column buffers reused for every printed line. What a line
        ' shows depends on which slots were last assigned before its PrintLine, so reordering
        ' assignments changes the output.
        ReDim SumStr(5)
        'Print Same Bill Type.....
        Dim PItemName As String = ""
        Dim PurTagId As String = ""
        Dim PRemarks As String = ""
        Dim PLot As String = ""
        Dim PurPurity As String = ""
        Dim Str1 As String = ""
        Dim PPcs As Double = 0
        Dim PurPcs As Double = 0
        Dim TPcs As Double = 0
        Dim PurTPcs As Double = 0
        Dim PDiaPcs As Double = 0
        Dim PBankDiapis As Double = 0
        Dim PAmt As Double = 0
        Dim PurAmt As Double = 0
        Dim SGSTPerAmt As Double = 0
        Dim PurTax As Double = 0
        Dim ZSC As Double = 0
        Dim PurTotAmt As Double = 0
        Dim TNetWt As Double = 0
        Dim TRecdNetWt As Double = 0
        Dim PurTWt As Double = 0
        Dim VAdvance As Integer = 0
        Dim PTotAmt As Double = 0
        Dim PurNetWt As Double = 0
        Dim DbRow As Integer
        Dim GRT As Double
        Dim RRound As Double
        Dim TrecPay As Double
        Dim BalTW As Double
        Dim StartRunTime, Ch As Integer

        ' Output mode creates SKBill.txt, or empties it if it exists. File number 1 must be free
        ' here, otherwise FileOpen throws.
        FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, "")
        ' Only row 0's BillType, trimmed and uppercased, picks the heading. "PU", "SR", "PUR" and
        ' "EXR" share one column layout, with "PUR" and "EXR" printing the same title. Any other
        ' value, an empty one included, falls to the NEW ITEM heading with a Pcs/M.C column
        ' header.
        If UCase(Trim(DataSalView.Item("BillType", 0).Value & "")) = "PU" Then
            ' The title is wrapped in escape sequences sent straight to the printer, one before
            ' and one after, and each branch repeats this pattern.
            PrintLine(1, Chr(27) + "!" + Chr(32) + Space(2) + "WORN_OUT ESTIMATE" + Chr(27) + "!" + Chr(1))
            PrintLine(1, "")
            ' GRATE is formatted to two decimals and LSet pads or cuts it to 11 characters. SRATE
            ' on the next line passes through Val first, so an empty silver rate prints as 0.00.
            PrintLine(1, "DATE : " & Format(DataSalesBill1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(4) & "GOLD   : " & LSet(Format(DataSalesBill1.Item("GRATE", 0).Value, "0.00"), 11))
            ' LSet pads or cuts the UpTime text to exactly 11 characters, which keeps the SILVER
            ' label in the same column as the GOLD label above it.
            PrintLine(1, "TIME : " & LSet(DataSalesBill1.Item("UpTime", 0).Value, 11) & Space(4) & "SILVER : " & LSet(Format(Val(DataSalesBill1.Item("SRATE", 0).Value), "0.00"), 11))
            PrintLine(1, "----------------------------------------------")
            ' The column header and the dashed rules are 46 characters wide. The right-aligned
            ' totals below are built from widths that add up to 46 so their amounts end under
            ' "Amount".
            PrintLine(1, "Description Weight   LessWt   NetWt     Amount")
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
        ElseIf UCase(Trim(DataSalView.Item("BillType", 0).Value & "")) = "SR" Then
            PrintLine(1, Chr(27) + "!" + Chr(32) + Space(2) + "SALES RETURN ESTIMATE" + Chr(27) + "!" + Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalesBill1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(4) & "GOLD   : " & LSet(Format(DataSalesBill1.Item("GRATE", 0).Value, "0.00"), 11))
            PrintLine(1, "TIME : " & LSet(DataSalesBill1.Item("UpTime", 0).Value, 11) & Space(4) & "SILVER : " & LSet(Format(Val(DataSalesBill1.Item("SRATE", 0).Value), "0.00"), 11))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Description Weight   LessWt   NetWt     Amount")
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
        ElseIf UCase(Trim(DataSalView.Item("BillType", 0).Value & "")) = "PUR" Then
            PrintLine(1, Chr(27) + "!" + Chr(32) + Space(2) + "PURCHASE ESTIMATE" + Chr(27) + "!" + Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalesBill1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(4) & "GOLD   : " & LSet(Format(DataSalesBill1.Item("GRATE", 0).Value, "0.00"), 11))
            PrintLine(1, "TIME : " & LSet(DataSalesBill1.Item("UpTime", 0).Value, 11) & Space(4) & "SILVER : " & LSet(Format(Val(DataSalesBill1.Item("SRATE", 0).Value), "0.00"), 11))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Description Weight   LessWt   NetWt     Amount")
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
        ElseIf UCase(Trim(DataSalView.Item("BillType", 0).Value & "")) = "EXR" Then
            PrintLine(1, Chr(27) + "!" + Chr(32) + Space(2) + "PURCHASE ESTIMATE" + Chr(27) + "!" + Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalesBill1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(4) & "GOLD   : " & LSet(Format(DataSalesBill1.Item("GRATE", 0).Value, "0.00"), 11))
            PrintLine(1, "TIME : " & LSet(DataSalesBill1.Item("UpTime", 0).Value, 11) & Space(4) & "SILVER : " & LSet(Format(Val(DataSalesBill1.Item("SRATE", 0).Value), "0.00"), 11))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Description Weight   LessWt   NetWt     Amount")
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
        Else
            PStr = "NEW ITEM"
            ' Division binds before subtraction, so for "NEW ITEM" Len is 8, 8 / 2 = 4 and 17 - 4
            ' = 13. Thirteen spaces are printed before the escape sequence and the title.
            PrintLine(1, Space(CInt(Format((17 - Len(Trim(PStr)) / 2), "0"))) & "" & Chr(27) + "!" + Chr(32) & Trim(PStr) & Chr(27) + "!" + Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalesBill1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(4) & "GOLD   : " & LSet(Format(DataSalesBill1.Item("GRATE", 0).Value, "0.00"), 11))
            PrintLine(1, "TIME : " & LSet(DataSalesBill1.Item("UpTime", 0).Value, 11) & Space(4) & "SILVER : " & LSet(Format(Val(DataSalesBill1.Item("SRATE", 0).Value), "0.00"), 11))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Description   Pcs   Weight     M.C      Amount")
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
        End If
        ' The loop stops at RowCount - 2 and skips the grid's last row, which in a grid that
        ' allows adding rows is the empty new-row placeholder.
        For DbRow = 0 To DataSalView.RowCount - 2
            ' This pass handles only issue rows. Receipt rows are printed later in the purchase
            ' section.
            If UCase(Trim(DataSalView.Item("RecIss", DbRow).Value & "")) = "I" Then

                ' Once any issue row is PHOTO FRAME, GstSlab stays 12 for the rest of the print.
                ' Both the issue GST labels and the purchase GST label then read 6% instead of
                ' 1.5%.
                If UCase(Trim(DataSalView.Item("ItemName", DbRow).Value & "")) = "PHOTO FRAME" Then
                    GstSlab = 12
                End If
                ' A new group starts when StoneLine differs from the previous row's value.
                ' PStnLine starts at 0, so the first row never triggers this. A break prints the
                ' previous plain row's [PS] weight when positive and a blank line, then clears the
                ' per-group name, pieces, lot and amount.
                If Val(DataSalView.Item("StoneLine", DbRow).Value & "") <> PStnLine And PStnLine <> 0 Then
                    SumStr(0) = LSet(PItemName, 17)
                    SumStr(1) = RSet(PPcs, 9)
                    SumStr(2) = LSet(" Pcs", 9)
                    SumStr(3) = RSet(Format((Val(PAmt) + Val(SGSTPerAmt)), "0.00"), 11)
                    If Val(PDiaPcs) > 0 Then
                        PrintLine(1, "[PS] " & Format(Val(PDiaPcs), "0.000"))
                    End If
                    PItemName = "" : PPcs = 0
                    PLot = "" : PAmt = 0
                    PrintLine(1, "")
                End If

                PRemarks = DataSalView.Item("Remarks", DbRow).Value & ""
                SalesSHNm = Trim(DataSalView.Item("SalesSHName", DbRow).Value & "")
                ' StoneCalc picks the layout. Blank means a metal item with a full weight
                ' breakdown, while "P", "C" and "G" print a single stone or charge row. Any other
                ' value prints nothing for the row, but the totals after End If still add whatever
                ' SumStr(4) last held.
                If Trim(DataSalView.Item("StoneCalc", DbRow).Value & "") = "" Then
                    ' The item name and "@" plus the raw Rate text are padded or cut to 37
                    ' characters, so a long name loses its rate.
                    SumStr(0) = LSet(DataSalView.Item("ItemName", DbRow).Value & " @" & DataSalView.Item("Rate", DbRow).Value & "", 37)
                    SumStr(1) = ""
                    PItemName = ""
                    ' PDiaPcs keeps only this row's PSWt for the [PS] line. PBankDiapis adds it up
                    ' across all plain issue rows for the Tot.PSWt line.
                    PDiaPcs = Val(DataSalView.Item("PSWt", DbRow).Value & "")
                    PBankDiapis = Val(PBankDiapis) + Val(DataSalView.Item("PSWt", DbRow).Value & "")

                    PLot = Trim(DataSalView.Item("TagTypeName", DbRow).Value & "")
                    ' TNetWt adds the Weight column and is printed as Tot.GWt. TRecdNetWt adds
                    ' NetWeight and is printed on the Tot.Wt line, and TPcs feeds the piece count
                    ' on that line.
                    PPcs = Val(DataSalView.Item("Pieces", DbRow).Value & "")
                    TPcs += PPcs
                    TNetWt = TNetWt + Val(DataSalView.Item("Weight", DbRow).Value & "")
                    TRecdNetWt = TRecdNetWt + Val(DataSalView.Item("NetWeight", DbRow).Value & "")
                    PrintLine(1, SumStr(0) + SumStr(1))
                    ' PItemName was just cleared, so this prints three spaces and the piece count,
                    ' for example "   2 Pcs".
                    PrintLine(1, PItemName & "   " & PPcs & " Pcs")
                    SumStr(0) = LSet("Grs.Wt", 9)
                    ' A zero weight prints as nine blanks. Otherwise it is three decimals
                    ' right-aligned in 9, for example 12.5 gives "   12.500".
                    SumStr(1) = RSet(IIf(Val(DataSalView.Item("Weight", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Weight", DbRow).Value & ""), "0.000")), 9)
                    PrintLine(1, Space(8) & SumStr(0) + SumStr(1))
                    ' The LessWt line and its underline appear only when LESSWEIGHT is positive,
                    ' so Net.Wt directly follows Grs.Wt for items with nothing deducted.
                    If Val(DataSalView.Item("LESSWEIGHT", DbRow).Value & "") > 0 Then
                        SumStr(0) = LSet("LessWt", 9)
                        SumStr(1) = RSet(IIf(Val(DataSalView.Item("LESSWEIGHT", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("LESSWEIGHT", DbRow).Value & ""), "0.000")), 9)
                        PrintLine(1, Space(8) & SumStr(0) + SumStr(1))
                        PrintLine(1, Space(8) & "------------------")
                    End If
                    SumStr(0) = LSet("Net.Wt", 9)
                    SumStr(1) = RSet(IIf(Val(DataSalView.Item("NetWeight", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("NetWeight", DbRow).Value & ""), "0.000")), 9)
                    ' Unlike the weights, wastage is always printed, so a zero shows as 0.000.
                    SumStr(2) = RSet(Format(Val(DataSalView.Item("Wastage", DbRow).Value & ""), "0.000"), 8)
                    SumStr(3) = RSet(IIf(Val(DataSalView.Item("MakCharge", DbRow).Value & "") + Val(DataSalView.Item("HM", DbRow).Value & "") + Val(DataSalView.Item("OTHERS", DbRow).Value & "") = 0, "", Format((Val(DataSalView.Item("MakCharge", DbRow).Value & "") + Val(DataSalView.Item("HM", DbRow).Value & "") + Val(DataSalView.Item("OTHERS", DbRow).Value & "")), "0")), 8)
                    SumStr(3) = LSet("", 11)
                    ' A making-charge rate is shown after the net weight only when MakCharge is
                    ' non-zero. The first non-zero of MCPCS, MCGM, MCFIX and MCPER wins, with "%"
                    ' added for MCPER. For example MCGM 350 gives "@350.00" right-aligned in 11;
                    ' with none set, the 11 blanks stay.
                    If Val(DataSalView.Item("MakCharge", DbRow).Value & "") <> 0 Then
                        If Val(DataSalView.Item("MCPCS", DbRow).Value & "") <> 0 Then
                            SumStr(3) = RSet("@" & Format(Val(DataSalView.Item("MCPCS", DbRow).Value & ""), "0.00"), 11)
                        ElseIf Val(DataSalView.Item("MCGM", DbRow).Value & "") <> 0 Then
                            SumStr(3) = RSet("@" & Format(Val(DataSalView.Item("MCGM", DbRow).Value & ""), "0.00"), 11)
                        ElseIf Val(DataSalView.Item("MCFIX", DbRow).Value & "") <> 0 Then
                            SumStr(3) = RSet("@" & Format(Val(DataSalView.Item("MCFIX", DbRow).Value & ""), "0.00"), 11)
                        ElseIf Val(DataSalView.Item("MCPER", DbRow).Value & "") <> 0 Then
                            SumStr(3) = RSet("@" & Format(Val(DataSalView.Item("MCPER", DbRow).Value & ""), "0.00") & "%", 11)
                        End If
                    End If
                    SumStr(4) = RSet(IIf(Val(DataSalView.Item("Amount", DbRow).Value) - Val(DataSalView.Item("StoneAmt", DbRow).Value) - Val(DataSalView.Item("DiamondAmt", DbRow).Value) - Val(DataSalView.Item("MakCharge", DbRow).Value & "") - Val(DataSalView.Item("HM", DbRow).Value & "") - Val(DataSalView.Item("OTHERS", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", DbRow).Value) - Val(DataSalView.Item("StoneAmt", DbRow).Value) - Val(DataSalView.Item("DiamondAmt", DbRow).Value) - Val(DataSalView.Item("MakCharge", DbRow).Value & "") - Val(DataSalView.Item("HM", DbRow).Value & "") - Val(DataSalView.Item("OTHERS", DbRow).Value & ""), "0.00")), 11)
                    PrintLine(1, Space(8) & SumStr(0) + SumStr(1) + SumStr(3))
                    PrintLine(1, Space(8) & LSet("Wastage", 10) + SumStr(2))
                    PrintLine(1, Space(8) & "------------------")
                    SumStr(4) = RSet(IIf(Val(DataSalView.Item("AmtBeforeDisc", DbRow).Value) - Val(DataSalView.Item("StoneAmt", DbRow).Value) - Val(DataSalView.Item("DiamondAmt", DbRow).Value) + Val((Val(DataSalView.Item("TaxBeforeDisc", DbRow).Value & "") - Val((DataSalView.Item("Tax", DbRow).Value & "")))) = 0, "", Format(Val(DataSalView.Item("AmtBeforeDisc", DbRow).Value) - Val(DataSalView.Item("StoneAmt", DbRow).Value) - Val(DataSalView.Item("DiamondAmt", DbRow).Value) + Val((Val(DataSalView.Item("TaxBeforeDisc", DbRow).Value & "") - Val((DataSalView.Item("Tax", DbRow).Value & "")))), "0.00")), 11)
                    SumStr(4) = RSet(IIf(Val(DataSalView.Item("AmtBeforeDisc", DbRow).Value) - Val(DataSalView.Item("StoneAmt", DbRow).Value) - Val(DataSalView.Item("DiamondAmt", DbRow).Value) = 0, "", Format(Val(DataSalView.Item("AmtBeforeDisc", DbRow).Value) - Val(DataSalView.Item("StoneAmt", DbRow).Value) - Val(DataSalView.Item("DiamondAmt", DbRow).Value), "0.00")), 11)

                    ' Of the successive amount assignments, this last one before the Total Wt line
                    ' is AmtBeforeDisc, formatted to two decimals.
                    SumStr(4) = RSet(Format(Val(DataSalView.Item("AmtBeforeDisc", DbRow).Value & ""), "0.00"), 11)

                    ' Total Wt is Wastage plus NetWeight, for example 10.000 + 0.800 = 10.800.
                    ' Nine spaces then put AmtBeforeDisc in the amount column, giving 8 + 9 + 9 +
                    ' 9 + 11 = 46 characters.
                    PrintLine(1, Space(8) & LSet("Total Wt", 9) & RSet(Format(Val(DataSalView.Item("Wastage", DbRow).Value & "") + Val(DataSalView.Item("NetWeight", DbRow).Value & ""), "0.000"), 9) & Space(9) & RSet(Format(Val(DataSalView.Item("AmtBeforeDisc", DbRow).Value & ""), "0.00"), 11))
                    ' The Hallmark line appears only when HM is non-zero. Its basis is the first
                    ' non-zero of HMPCS, HMGM, HMFIX and HMPER; FIX shows no rate, and the amount
                    ' column always shows HM itself.
                    If Val(DataSalView.Item("HM", DbRow).Value & "") <> 0 Then
                        SumStr(0) = LSet("Hallmark", 9)
                        If Val(DataSalView.Item("HMPCS", DbRow).Value & "") <> 0 Then
                            SumStr(1) = RSet("PER PCS", 9)
                            SumStr(2) = RSet(IIf(Val(DataSalView.Item("HMPCS", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("HMPCS", DbRow).Value & ""), "0.00")), 8)
                        ElseIf Val(DataSalView.Item("HMGM", DbRow).Value & "") <> 0 Then
                            SumStr(1) = RSet("PER GM", 9)
                            SumStr(2) = RSet(IIf(Val(DataSalView.Item("HMGM", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("HMGM", DbRow).Value & ""), "0.00")), 8)
                        ElseIf Val(DataSalView.Item("HMFIX", DbRow).Value & "") <> 0 Then
                            SumStr(1) = RSet("FIX", 9)
                            SumStr(2) = ""
                        ElseIf Val(DataSalView.Item("HMPER", DbRow).Value & "") <> 0 Then
                            SumStr(1) = RSet("HM %", 9)
                            SumStr(2) = RSet(IIf(Val(DataSalView.Item("HMPER", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("HMPER", DbRow).Value & ""), "0.00")), 8)
                        Else
                            SumStr(1) = RSet("", 9)
                            SumStr(2) = RSet("", 9)
                        End If
                        SumStr(4) = RSet(IIf(Val(DataSalView.Item("HM", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("HM", DbRow).Value & ""), "0.00")), 11)
                        PrintLine(1, SumStr(0) + SumStr(1) + SumStr(2) + SumStr(4))
                    End If
                    ' OTHERS gets its own line with empty middle columns when non-zero. The HM and
                    ' OTHERS amounts are printed here but are not added to the item total
                    ' separately.
                    If Val(DataSalView.Item("OTHERS", DbRow).Value & "") <> 0 Then
                        SumStr(0) = LSet("OTHERS", 9)
                        SumStr(1) = RSet("", 9)
                        SumStr(2) = RSet("", 9)
                        SumStr(4) = RSet(IIf(Val(DataSalView.Item("OTHERS", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("OTHERS", DbRow).Value & ""), "0.00")), 11)
                        PrintLine(1, SumStr(0) + SumStr(1) + SumStr(2) + SumStr(4))
                    End If
                    SumStr(4) = RSet(IIf(Val(Val(DataSalView.Item("Amount", DbRow).Value)) - Val(DataSalView.Item("StoneAmt", DbRow).Value) - Val(DataSalView.Item("DiamondAmt", DbRow).Value) = 0, "", Format(Val(Val(DataSalView.Item("Amount", DbRow).Value)) - Val(DataSalView.Item("StoneAmt", DbRow).Value) - Val(DataSalView.Item("DiamondAmt", DbRow).Value), "0.00")), 11)
                    ' SumStr(4) ends as AmtBeforeDisc. That is the value the running totals after
                    ' the layout branches add for a plain item row.
                    SumStr(4) = RSet(Format(Val(DataSalView.Item("AmtBeforeDisc", DbRow).Value & ""), "0.00"), 11)

                ElseIf Trim(DataSalView.Item("StoneCalc", DbRow).Value & "") = "P" Then
                    ' For "P" rows the pieces are shown with one decimal. When pieces are zero,
                    ' "G" plus the stone weight is shown instead, and when both are zero the
                    ' column is blank. For example 0 pieces and stnwt 0.25 give "  G0.250".
                    SumStr(0) = LSet(DataSalView.Item("ItemName", DbRow).Value & "", 9)
                    ' An IGI CHARGES row prints only its name and amount, with the pieces and rate
                    ' columns left blank.
                    If UCase(Trim(DataSalView.Item("ItemName", DbRow).Value & "")) = "IGI CHARGES" Then
                        SumStr(1) = RSet("", 9)
                        SumStr(2) = RSet("", 8)
                    Else
                        SumStr(1) = RSet(IIf(Val(DataSalView.Item("Pieces", DbRow).Value & "") = 0, IIf(Val(DataSalView.Item("stnwt", DbRow).Value & "") = 0, "", "G" + Format(Val(DataSalView.Item("stnwt", DbRow).Value & ""), "0.000")), Format(Val(DataSalView.Item("Pieces", DbRow).Value & ""), "0.0")), 9)
                        SumStr(2) = RSet(IIf(Val(DataSalView.Item("Rate", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Rate", DbRow).Value & ""), "0")), 8)
                    End If
                    SumStr(4) = RSet(IIf(Val(DataSalView.Item("Amount", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", DbRow).Value & ""), "0.00")), 11)
                    PrintLine(1, SumStr(0) + SumStr(1) + SumStr(2) + SumStr(4))
                ElseIf Trim(DataSalView.Item("StoneCalc", DbRow).Value & "") = "C" Then
                    ' A "C" row prints its amount on the first line. A second line carries "Pcs n"
                    ' and "Ct" with three decimals, padded to 18, then the rate as a whole number
                    ' in 8.
                    SumStr(0) = LSet(DataSalView.Item("ItemName", DbRow).Value, 9)
                    SumStr(1) = RSet("", 9)
                    SumStr(2) = RSet("", 8)
                    SumStr(4) = RSet(IIf(Val(DataSalView.Item("Amount", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", DbRow).Value & ""), "0.00")), 11)
                    PrintLine(1, SumStr(0) + SumStr(1) + SumStr(2) + SumStr(4))
                    PrintLine(1, LSet(IIf(Val(DataSalView.Item("Pieces", DbRow).Value & "") = 0, "", "Pcs " & Val(DataSalView.Item("Pieces", DbRow).Value & "") & " ") & IIf(Val(DataSalView.Item("DiaWtCt", DbRow).Value & "") = 0, "", "Ct " & Format(Val(DataSalView.Item("DiaWtCt", DbRow).Value & ""), "0.000")), 18) & RSet(IIf(Val(DataSalView.Item("Rate", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Rate", DbRow).Value & ""), "0")), 8))
                ElseIf Trim(DataSalView.Item("StoneCalc", DbRow).Value & "") = "G" Then
                    SumStr(0) = LSet(DataSalView.Item("ItemName", DbRow).Value, 9)
                    ' A "G" row shows stone weight only, prefixed with G, and never falls back to
                    ' pieces.
                    SumStr(1) = RSet(IIf(Val(DataSalView.Item("stnwt", DbRow).Value & "") = 0, "", "G" + Format(Val(DataSalView.Item("stnwt", DbRow).Value & ""), "0.000")), 9)
                    SumStr(2) = RSet(IIf(Val(DataSalView.Item("Rate", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Rate", DbRow).Value & ""), "0")), 8)
                    SumStr(4) = RSet(IIf(Val(DataSalView.Item("Amount", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", DbRow).Value & ""), "0.00")), 11)
                    PrintLine(1, SumStr(0) + SumStr(1) + SumStr(2) + SumStr(4))
                End If
                ' Val skips the leading padding in the right-aligned text, so "    1234.50" adds
                ' 1234.5 and a blank slot adds 0. PAmt is the group amount and ZSC is the whole
                ' issue section.
                PAmt = Val(PAmt) + Val(SumStr(4))
                ZSC = Val(ZSC) + Val(SumStr(4))
                SGSTPerAmt = 0
                ' The row's discount is its printed amount minus the Total column. For example
                ' AmtBeforeDisc 10500 with Total 10000 adds 500. PrnDiscount is declared outside
                ' this method and is not cleared here, so any earlier value carries into the
                ' printed Discount.
                PrnDiscount = PrnDiscount + Val(Val(SumStr(4)) - Val(DataSalView.Item("Total", DbRow).Value & ""))
                ' Storing StoneLine here is what lets the next row's group-break check see a
                ' change.
                PStnLine = Val(DataSalView.Item("StoneLine", DbRow).Value & "")
            End If
        Next DbRow
        ' Trim(ZSC) turns the number into text and the comparison with 0 converts it back. The
        ' block runs when any of gross weight, pieces or amount is non-zero, and prints the last
        ' group's [PS] weight and the totals.
        If Val(TNetWt) <> 0 Or Val(TPcs) <> 0 Or Trim(ZSC) <> 0 Then
            SumStr(3) = RSet(Format((Val(PAmt) + Val(SGSTPerAmt)), "0.00"), 11)

            If Val(PDiaPcs) > 0 Then
                PrintLine(1, "[PS] " & Format(Val(PDiaPcs), "0.000"))
            End If
            PrintLine(1, "")
            PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TNetWt), "0.000"), 9))
            If Val(PBankDiapis) > 0 Then
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.PSWt:", 9) & RSet(Format(Val(PBankDiapis), "0.000"), 9))
            End If

            PrintLine(1, "")
        End If
        ' The tax lines use 6% labels when GstSlab is 12 and 1.5% otherwise, and print the same
        ' figure for CGST and SGST. Rounding to whole units then sets ZSC. For example 15.30 +
        ' 1020.00 = 1035.30 rounds to 1035, printing Round Off -0.30.
        If Val(SGSTPerAmt) <> 0 Then
            If GstSlab = 12 Then
                SumStr(0) = LSet("CGST   6%", 9)
            Else
                SumStr(0) = LSet("CGST 1.5%", 9)
            End If
            SumStr(1) = RSet("", 1)
            SumStr(3) = RSet(Format(SGSTPerAmt, "0.00"), 9)
            PrintLine(1, SumStr(0) + SumStr(3))
            If GstSlab = 12 Then
                SumStr(0) = LSet("SGST   6%", 9)
            Else
                SumStr(0) = LSet("SGST 1.5%", 9)
            End If
            SumStr(1) = RSet("", 1)
            SumStr(3) = RSet(Format(SGSTPerAmt, "0.00"), 9)
            PrintLine(1, SumStr(0) + SumStr(3))
            SumStr(0) = LSet("TOTAL", 17)
            SumStr(1) = RSet("", 9)
            GRT = 0
            GRT = Format((Val(SGSTPerAmt) + Val(ZSC)), "0")
            If GRT <> Val(SGSTPerAmt) + Val(ZSC) Then
                PrintLine(1, LSet("Round Off", 9) & RSet(Format((GRT - (Val(SGSTPerAmt) + Val(ZSC))), "0.00"), 9))
            End If
            ZSC = GRT
            SumStr(3) = RSet(Format(Val(ZSC), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
        Else
            PrintLine(1, "----------------------------------------------")

        End If
        PItemName = ""
        PPcs = 0
        PLot = ""
        PAmt = 0
        SumStr(0) = LSet("Tot.Wt", 9)
        ' Tot.Wt shows the sum of NetWeight, or the word "Total" when that sum is zero, then the
        ' piece count and ZSC. The widths 9 + 9 + 8 + 20 make the 46-character line.
        SumStr(1) = RSet(IIf(Val(TRecdNetWt) = 0, "Total", Format(Val(TRecdNetWt), "0.000")), 9)
        SumStr(2) = RSet(TPcs, 8)
        SumStr(3) = RSet(Format(Val(ZSC), "0.00"), 20)

        If Val(TNetWt) <> 0 Or Val(TPcs) <> 0 Or Trim(ZSC) <> 0 Then
            PrintLine(1, SumStr(0) + SumStr(1) + SumStr(2) + SumStr(3))
            PrintLine(1, "----------------------------------------------")
        End If
        PRemarks = ""
        ' Clearing PStnLine means the first receipt row cannot trigger a purchase group break left
        ' over from the issue pass.
        PStnLine = 0
        For DbRow = 0 To DataSalView.RowCount - 2
            If UCase(Trim(DataSalView.Item("RecIss", DbRow).Value & "")) = "R" Then
                ' The PURCHASE heading appears before receipt rows only when the issue section had
                ' an amount. It keys on PurTotAmt still being zero, so it also repeats on later
                ' receipt rows while every earlier receipt row added nothing.
                If Val(ZSC) <> 0 And PurTotAmt = 0 Then
                    PrintLine(1, "")
                    PrintLine(1, "PURCHASE")
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "Description Weight   LessWt   NetWt     Amount")
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "")
                End If
                ' A purchase group break prints only a blank line and clears the per-group tag,
                ' pieces, purity and amount.
                If Val(DataSalView.Item("StoneLine", DbRow).Value & "") <> PStnLine And PStnLine <> 0 Then
                    SumStr(0) = LSet("", 17)
                    SumStr(1) = RSet(PurPcs, 9)
                    SumStr(2) = RSet("", 9)
                    SumStr(3) = RSet(Format(Val(PurAmt), "0.00"), 11)
                    PurTagId = "" : PurPcs = 0
                    PurPurity = "" : PurAmt = 0
                    PrintLine(1, "")
                End If

                PRemarks = DataSalView.Item("Remarks", DbRow).Value & ""
                If Trim(DataSalView.Item("StoneCalc", DbRow).Value & "") = "" Then
                    ' The description is Remarks when not blank, otherwise ItemName, otherwise
                    ' StockType, padded or cut to 20. Then "@" and the rate text take 10
                    ' characters.
                    SumStr(0) = LSet(IIf(Trim(PRemarks) = "", IIf(Trim(DataSalView.Item("ItemName", DbRow).Value & "") = "", DataSalView.Item("StockType", DbRow).Value & "", Trim(DataSalView.Item("ItemName", DbRow).Value & "")), PRemarks), 20)
                    SumStr(1) = LSet("@" & DataSalView.Item("Rate", DbRow).Value & "", 10)
                    PurTagId = Trim(DataSalView.Item("TagId", DbRow).Value & "")
                    ' Purity prints as the number with "%", for example 91.6 gives "91.6%". For
                    ' WORN OUT SILVER only, a purity of exactly 100 prints blank.
                    If Trim(DataSalView.Item("StockType", DbRow).Value & "") = "WORN OUT SILVER" Then
                        If Val(Trim(DataSalView.Item("Purity", DbRow).Value & "")) = 100 Then
                            PurPurity = ""
                        Else
                            PurPurity = Val(Trim(DataSalView.Item("Purity", DbRow).Value & "")) & "%"
                        End If
                    Else
                        PurPurity = Val(Trim(DataSalView.Item("Purity", DbRow).Value & "")) & "%"
                    End If
                    PurPcs = Val(DataSalView.Item("Pieces", DbRow).Value & "")
                    PurTPcs += PurPcs
                    PurTWt = PurTWt + Val(DataSalView.Item("Weight", DbRow).Value & "")
                    ' Each NetWeight is rounded to three decimals before it is added, so 4.1234
                    ' contributes 4.123 to the printed net total.
                    PurNetWt = PurNetWt + Val(Format(Val(DataSalView.Item("NetWeight", DbRow).Value & ""), "0.000"))
                    PrintLine(1, SumStr(0) + SumStr(1) + "Purity :" + RSet(PurPurity, 8))
                    SumStr(0) = LSet(CStr(Val(DataSalView.Item("Pieces", DbRow).Value & "")), 9)
                    SumStr(1) = RSet(IIf(Val(DataSalView.Item("Weight", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Weight", DbRow).Value & ""), "0.000")), 9)
                    ' For the listed company codes, the third column shows Wastage weight and
                    ' falls back to LESSWEIGHT when Wastage is zero. Every other code shows WasPer
                    ' with "%" when non-zero, or else the Wastage weight.
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or
                        UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or
                        UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or
                        UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                        SumStr(2) = RSet(IIf(Val(DataSalView.Item("Wastage", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Wastage", DbRow).Value & ""), "0.000")), 9)
                        If Trim(SumStr(2)) = "" Then
                            SumStr(2) = RSet(IIf(Val(DataSalView.Item("LESSWEIGHT", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("LESSWEIGHT", DbRow).Value & ""), "0.000")), 9)
                        End If
                    Else
                        If Val(DataSalView.Item("WasPer", DbRow).Value & "") <> 0 Then
                            SumStr(2) = RSet(DataSalView.Item("WasPer", DbRow).Value & "%", 9)
                        Else
                            SumStr(2) = RSet(IIf(Val(DataSalView.Item("Wastage", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Wastage", DbRow).Value & ""), "0.000")), 9)
                        End If
                    End If
                    SumStr(3) = RSet(IIf(Val(DataSalView.Item("MakCharge", DbRow).Value & "") + Val(DataSalView.Item("HM", DbRow).Value & "") + Val(DataSalView.Item("OTHERS", DbRow).Value & "") = 0, "", Format((Val(DataSalView.Item("MakCharge", DbRow).Value & "") + Val(DataSalView.Item("HM", DbRow).Value & "") + Val(DataSalView.Item("OTHERS", DbRow).Value & "")), "0")), 8)
                    ' This assignment wins over the charge total just above it, so the fourth
                    ' column shows net weight in 8 characters.
                    SumStr(3) = RSet(IIf(Val(DataSalView.Item("NetWeight", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("NetWeight", DbRow).Value & ""), "0.000")), 8)
                    SumStr(4) = RSet("@" & DataSalView.Item("Rate", DbRow).Value & "", 11)
                    ' This assignment likewise replaces the rate, so the amount column shows
                    ' Amount less StoneAmt and DiamondAmt. For example 52000 - 1500 - 0 gives
                    ' 50500.00, and a zero result prints blank and later totals as 0.
                    SumStr(4) = RSet(IIf(Val(DataSalView.Item("Amount", DbRow).Value & "") - Val(DataSalView.Item("StoneAmt", DbRow).Value & "") - Val(DataSalView.Item("DiamondAmt", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", DbRow).Value & "") - Val(DataSalView.Item("StoneAmt", DbRow).Value & "") - Val(DataSalView.Item("DiamondAmt", DbRow).Value & ""), "0.00")), 11)
                    PrintLine(1, SumStr(0) + SumStr(1) + SumStr(2) + SumStr(3) + SumStr(4))
                ElseIf Trim(DataSalView.Item("StoneCalc", DbRow).Value & "") = "P" Then
                    ' Purchase "P" rows print pieces or a blank, with no stone-weight fallback and
                    ' no IGI CHARGES case.
                    SumStr(0) = LSet(DataSalView.Item("ItemName", DbRow).Value, 9)
                    SumStr(1) = RSet(IIf(Val(DataSalView.Item("Pieces", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Pieces", DbRow).Value & ""), "0.0")), 9)
                    SumStr(2) = RSet(IIf(Val(DataSalView.Item("Rate", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Rate", DbRow).Value & ""), "0")), 8)
                    SumStr(4) = RSet(IIf(Val(DataSalView.Item("Amount", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", DbRow).Value & ""), "0.00")), 11)
                    PrintLine(1, SumStr(0) + SumStr(1) + SumStr(2) + SumStr(4))
                ElseIf Trim(DataSalView.Item("StoneCalc", DbRow).Value & "") = "C" Then
                    SumStr(0) = LSet(DataSalView.Item("ItemName", DbRow).Value, 9)
                    SumStr(1) = RSet("", 9)
                    SumStr(2) = RSet("", 8)
                    SumStr(4) = RSet(IIf(Val(DataSalView.Item("Amount", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", DbRow).Value & ""), "0.00")), 11)
                    PrintLine(1, SumStr(0) + SumStr(1) + SumStr(2) + SumStr(4))
                    PrintLine(1, LSet(IIf(Val(DataSalView.Item("Pieces", DbRow).Value & "") = 0, "", "Pcs " & Val(DataSalView.Item("Pieces", DbRow).Value & "") & " ") & IIf(Val(DataSalView.Item("DiaWtCt", DbRow).Value & "") = 0, "", "Ct " & Format(Val(DataSalView.Item("DiaWtCt", DbRow).Value & ""), "0.000")), 18) & RSet(IIf(Val(DataSalView.Item("Rate", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Rate", DbRow).Value & ""), "0")), 8))
                ElseIf Trim(DataSalView.Item("StoneCalc", DbRow).Value & "") = "G" Then
                    SumStr(0) = LSet(DataSalView.Item("ItemName", DbRow).Value, 9)
                    SumStr(1) = RSet(IIf(Val(DataSalView.Item("StnWt", DbRow).Value & "") = 0, "", "G" + Format(Val(DataSalView.Item("StnWt", DbRow).Value & ""), "0.000")), 9)
                    SumStr(2) = RSet(IIf(Val(DataSalView.Item("Rate", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Rate", DbRow).Value & ""), "0")), 8)
                    SumStr(4) = RSet(IIf(Val(DataSalView.Item("Amount", DbRow).Value & "") = 0, "", Format(Val(DataSalView.Item("Amount", DbRow).Value & ""), "0.00")), 11)
                    PrintLine(1, SumStr(0) + SumStr(1) + SumStr(2) + SumStr(4))
                End If
                ' PurAmt is the current group and PurTotAmt the whole purchase amount. PurTax adds
                ' the Tax column of every receipt row, stone rows included.
                PurAmt = Val(PurAmt) + Val(SumStr(4))
                PurTotAmt = Val(PurTotAmt) + Val(SumStr(4))
                PurTax = Val(PurTax) + Val(DataSalView.Item("Tax", DbRow).Value & "")
                PStnLine = Val(DataSalView.Item("StoneLine", DbRow).Value & "")
            End If
        Next DbRow
        SumStr(0) = LSet("", 17)
        SumStr(1) = RSet(PurPcs, 9)
        SumStr(2) = RSet("", 9)
        SumStr(3) = RSet(Format(Val(PurAmt), "0.00"), 11)
        ' The closing rule for the purchase items prints only when the last group left an amount,
        ' pieces, purity or tag behind.
        If Val(PurAmt) <> 0 Or Val(PurPcs) <> 0 Or Trim(PurPurity) <> "" Or Trim(PurTagId) <> "" Then
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        PurTagId = "" : PurPcs = 0
        PurPurity = "" : PurAmt = 0
        ' The Total row uses widths 9 + 9 (gross weight) + 9 blank + 8 (net weight) + 11 (amount)
        ' = 46. Only the later assignments to SumStr(1) and SumStr(2) reach the printed line.
        SumStr(0) = LSet("Total", 9)
        SumStr(2) = RSet(IIf(Val(PurNetWt) = 0, "Total", Format(Val(PurNetWt), "0.000")), 9)
        SumStr(1) = RSet(PurTPcs, 8)
        SumStr(1) = RSet(Format(Val(PurTWt), "0.000"), 9)
        SumStr(2) = RSet("", 9)
        SumStr(3) = RSet(Format(Val(PurNetWt), "0.000"), 8)
        SumStr(4) = RSet(Format(Val(PurTotAmt), "0.00"), 11)
        If Val(PurTWt) <> 0 Or Val(PurTPcs) <> 0 Or Trim(PurTotAmt) <> 0 Then
            PrintLine(1, SumStr(0) + SumStr(1) + SumStr(2) + SumStr(3) + SumStr(4))
            PrintLine(1, "----------------------------------------------")
        End If
        SumStr(2) = ""
        ' One combined CGST/SGST label is chosen by the GstSlab set in the issue pass. The tax is
        ' printed, then the purchase amount including tax.
        If Val(PurTax) <> 0 Then
            If GstSlab = 12 Then
                SumStr(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                SumStr(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If
            SumStr(1) = RSet("", 1)
            SumStr(3) = RSet(Format(PurTax, "0.00"), 20)
            PrintLine(1, SumStr(0) + SumStr(1) + SumStr(3))
            SumStr(0) = LSet("", 17)
            SumStr(1) = RSet("", 9)
            SumStr(3) = RSet(Format(PurTax + Val(PurTotAmt), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, SumStr(0) + SumStr(1) + SumStr(3))
        End If
        ' BALANCE appears only when both sections have amounts. For example ZSC 60000 less (1500
        ' tax + 50500) gives 8000.00, and a negative result prints with a minus sign.
        If Val(PurTotAmt) <> 0 And Val(ZSC) <> 0 Then
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
            PrintLine(1, "")
            SumStr(0) = LSet("BALANCE", 17)
            SumStr(1) = RSet("", 9)
            SumStr(3) = RSet(Format(Val(Val(ZSC)) - Val(PurTax + Val(PurTotAmt)), "0.00"), 20)
            PrintLine(1, SumStr(0) + SumStr(1) + SumStr(3))
        End If
        If Val(PrnDiscount) <> 0 Then
            SumStr(0) = LSet("Discount", 17)
            SumStr(1) = RSet("", 9)
            SumStr(3) = RSet(Format(Val(PrnDiscount), "0.00"), 20)
            PrintLine(1, SumStr(0) + SumStr(1) + SumStr(3))
        End If
        RRound = 0
        ' Rounding ZSC minus PrnDiscount to a whole number drives a second Round Off line. For
        ' example 10499.60 rounds to 10500 and prints 0.40, laid out 17 + 9 + 20 wide.
        RRound = Format((Val(ZSC) - Val(PrnDiscount)), "0")
        If RRound <> Val(ZSC) - Val(PrnDiscount) Then
            PrintLine(1, LSet("Round Off", 17) & Space(9) & RSet(Format(RRound - (Val(ZSC) - Val(PrnDiscount)), "0.00"), 20))
        End If
        TrecPay = 0 : BalTW = 0
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")
        Dim DbRowM As DataGridView
        DbRowM = DataColl
        For DbRow = 0 To DbRowM.RowCount - 2
            ' Details is padded or cut to 7 characters. The ORDER, CASH and PURCHAS checks below
            ' all compare this cut text, so a longer label is matched only by its first seven
            ' characters.
            SumStr(0) = LSet(Trim(DbRowM.Item("Details", DbRow).Value & ""), 7)
            ' Receipt rows add to TrecPay. Issue rows labelled ORDER add to nothing, and every
            ' other row adds to BalTW, which the order-booking balance subtracts.
            If UCase(Trim(DbRowM.Item("RecIss", DbRow).Value & "")) = "R" Then
                TrecPay = Val(TrecPay) + Val(Trim(DbRowM.Item("Amounts", DbRow).Value & ""))
            ElseIf UCase(Trim(SumStr(0))) = "ORDER" And UCase(Trim(DbRowM.Item("RecIss", DbRow).Value & "")) = "I" Then
            Else
                BalTW = Val(BalTW) + Val(Trim(DbRowM.Item("Amounts", DbRow).Value & ""))
            End If
            PStr = Trim(DbRowM.Item(0, 0).Value & "")
            ' Receipt amounts are printed negated, for example 2000 shows as -2000.00. A CASH
            ' receipt is relabelled TO PAY, and a zero amount prints blank.
            If UCase(Trim(DbRowM.Item("RecIss", DbRow).Value & "")) = "R" Then
                If UCase(Trim(SumStr(0))) = "CASH" Then SumStr(0) = LSet("TO PAY", 7)
                SumStr(1) = RSet(IIf(Val(Trim(DbRowM.Item("Amounts", DbRow).Value & "")) = 0, "", Format(Val(Trim(DbRowM.Item("Amounts", DbRow).Value & "")) * -1, "0.00")), 11)
            Else
                SumStr(1) = RSet(IIf(Val(Trim(DbRowM.Item("Amounts", DbRow).Value & "")) = 0, "", Format(Val(Trim(DbRowM.Item("Amounts", DbRow).Value & "")), "0.00")), 11)
            End If
            PStr = SumStr(0) & " " & SumStr(1)
            ' Rows starting with PURCHAS and ORDER receipts are not printed, and ORDER issues
            ' print as ADVANCE. Printed rows start with escape and Chr(18) plus 28 spaces, so 28 +
            ' 7 + 11 = 46 puts them at the right edge.
            If UCase(Trim(Mid(SumStr(0), 1, 7))) <> "PURCHAS" Then
                If UCase(Trim(SumStr(0))) = "ORDER" And UCase(Trim(DbRowM.Item("RecIss", DbRow).Value & "")) = "R" Then
                Else
                    If UCase(Trim(SumStr(0))) = "ORDER" And UCase(Trim(DbRowM.Item("RecIss", DbRow).Value & "")) = "I" Then
                        SumStr(0) = LSet(Trim("ADVANCE"), 7)
                    End If
                    PrintLine(1, Chr(27) & Chr(18) & Space(28) & SumStr(0) + SumStr(1))
                End If
            End If
        Next
        ' In ORDER BOOKING view a Balance line shows PrnTotal minus BalTW when non-zero. For
        ' example 25000 - 10000 prints 15000.00.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Then
            If Val(PrnTotal) - Val(BalTW) <> 0 Then
                SumStr(0) = LSet("Balance", 7)
                SumStr(1) = RSet(Format(Val(PrnTotal) - Val(BalTW), "0.00"), 11)
                PrintLine(1, Chr(27) & Chr(18) & Space(28) & SumStr(0) + SumStr(1))
            End If
        End If
        DbRowM = Nothing

        If Trim(Str1) <> "" Then
            PrintLine(1, "----------------------------------------------")
            SumStr(0) = LSet(Trim(Str1), 17)
            SumStr(1) = RSet("", 9)
            SumStr(3) = RSet(IIf(Val(VAdvance) = 0, "", Format(Val(VAdvance), "0.00")), 20)
            PrintLine(1, SumStr(0) + SumStr(1) + SumStr(3))
        End If

        If Val(VAdvance) <> 0 Then
            PrintLine(1, "----------------------------------------------")
            SumStr(0) = LSet("Remaining", 17)
            SumStr(1) = RSet("", 9)
            SumStr(3) = RSet(Format(Val(Val(ZSC)) - Val(PurTax + Val(PurTotAmt) + Val(VAdvance)), "0.00"), 20)
            PrintLine(1, SumStr(0) + SumStr(1) + SumStr(3))
        End If
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")
        PrintLine(1, "")
        ' Twelve identical escape-sequence lines follow the final rule, then one closing sequence
        ' is sent before the file is closed.
        PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "i")
        ' Closing file number 1 flushes SKBill.txt and frees the number, which the batch-file
        ' block below reuses.
        FileClose(1)
        ' Dir returns an empty string only when SKBill.Bat is missing, so an existing batch file
        ' is kept as is. Edits to the text written here take effect only after that file is
        ' deleted.
        If Dir(SKCurDir & "\SKBill.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' The batch file types SKBill.txt to the PRN device and exits. The doubled quotes keep
            ' a path containing spaces as one argument.
            PrintLine(1, "type """ & SKCurDir & "\SKBill.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        Dim Copycount As Integer

        ' Val of a cancelled or empty InputBox gives 0, so nothing is printed. A fractional entry
        ' is rounded when stored in the Integer, so 2.7 prints three copies.
        Copycount = Val(InputBox("Enter The Copys", "J.Mathew", 1))
        For DbRow = 1 To Copycount
            ' Shell returns without waiting for the batch file, so before each copy after the
            ' first a nested empty loop of 10000 by 150000 passes delays the next run. The length
            ' of the delay depends on processor speed.
            If DbRow > 1 Then
                For StartRunTime = 1 To 10000
                    For Ch = 1 To 150000
                    Next Ch
                Next StartRunTime
            End If
            ' Each pass runs the same batch file, which prints whatever SKBill.txt holds at that
            ' moment.
            Shell("""" & SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus)
        Next
        DataSalesBill1 = Nothing

    End Sub
End Class
