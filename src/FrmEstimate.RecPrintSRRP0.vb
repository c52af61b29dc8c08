Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    '########### -------------------------------InVoce Print---------------- #######################
    Private Sub RecPrintSRRP0()
        Dim StoneLineno As Integer
        ' Set only in the receipt pass, from the TaxPer of the last receipt row with nonzero Tax;
        ' it picks the purchase tax label.
        Dim GstPer As Double = 0
        Dim LastPartyName As String
        Dim OStr() As String
        Dim SNo As Integer
        Dim TTitle As String = ""
        LastPartyName = ""
        StoneLineno = 0
        SNo = 1
        Dim QMNEW As Boolean = True
        ' TAmount is the issue total: the sum of the printed row amounts, replaced by its rounded
        ' value once tax is added. TPieces, TGrsWeight and TNetWt sum only the plain item rows of
        ' the issue pass.
        Dim DelChg, TAmount, TPieces, TGrsWeight, TNetWt As Double
        ' RoundMetal holds the receipt pass's amount total. RoundMGrsWt holds the current issue
        ' group's summed amount rather than a weight. RoundMPieces and RoundMNetWt hold the pieces
        ' and PSWt of the group's latest item row.
        Dim RoundMetal, RoundMGrsWt, RoundMNetWt, RoundMPieces As Double
        ' CurentMetal1 labels the issue group footer. FPONO holds the purity text of a receipt
        ' row. TAdvance holds the first non-blank OrderNo found in any row.
        Dim FPONO, RoundMTag, RoundMItemCode, RoundMRemarks, CurentMetal1, TAdvance As String
        Dim TTDays As Double
        ' TDiaWeight, TPurPieces and TPurNetWt are the receipt pass's gross-weight, pieces and
        ' net-weight totals. DelChg and DelChgTotal are the current receipt group's amount and
        ' pieces. TTAX and TGTAX sum Tax over issue and receipt rows.
        Dim TDiaWeight, TPurPieces, TPurNetWt, TPSWt, DelChgTotal, Diff, TTAX, TGTAX As Double
        Dim Tdaysa As Double
        ' Every .Item(column, row) below reads this grid; header and footer fields come from row
        ' 0. Appending "" to a cell value turns Nothing or DBNull into an empty string before
        ' Trim, UCase or Val see it.
        With DataSalView
            ' Slots 0 to 4 act as column buffers reused for every printed line. A slot keeps its
            ' last value until overwritten, so each print sets every slot it concatenates.
            ReDim OStr(10)
            CurentMetal1 = "" : RoundMItemCode = "" : RoundMRemarks = "" : RoundMTag = "" : FPONO = "" : TAdvance = ""
            RoundMPieces = 0 : DelChgTotal = 0 : TPieces = 0 : TPurPieces = 0 : RoundMNetWt = 0
            TPSWt = 0 : RoundMGrsWt = 0 : DelChg = 0 : TTAX = 0 : TGTAX = 0 : TAmount = 0 : RoundMetal = 0
            TGrsWeight = 0 : TNetWt = 0 : TDiaWeight = 0 : Tdaysa = 0 : TTDays = 0 : TPurNetWt = 0
            Dim I As Integer
            ' Output mode truncates the previous slip. File number 1 is hard-coded, and the same
            ' number is reopened later for the batch file, which only works because the Finally
            ' block closes it first.
            FileOpen(1, SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            Try
            ' Only row 0's BillType decides the title. PU, SR, PUR and EXR share the
            ' DESC/WEIGHT/PURITY column header, and PUR and EXR also share the same title. Any
            ' other value, including blank, gets ESTIMATE SLIP with the wastage and making column
            ' header.
            If UCase(Trim(.Item("BillType", 0).Value & "")) = "PU" Then
                TTitle = "WORN_OUT ESTIMATE"
                ' Division binds before subtraction, so the indent is 26 minus half the title
                ' length. For WORN_OUT ESTIMATE (17 characters) that is 26 - 8.5 = 17.5, which
                ' Format turns into a whole number of spaces. The escape sequences on both sides
                ' of the title are sent to the printer as raw bytes.
                PrintLine(1, Space(Format(26 - Len(Trim(TTitle)) / 2, "0")) & Chr(27) & "!" & " " & Trim(TTitle) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & .Item("UpTime", 0).Value)
                ' LSet pads the gold rate to 31 characters so the silver rate starts at a fixed
                ' column. The silver rate passes through Val, so a blank cell prints 0.00.
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
                PrintLine(1, "------------------------------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "SR" Then
                TTitle = "SALES RETURN ESTIMATE"
                PrintLine(1, Space(Format(26 - Len(Trim(TTitle)) / 2, "0")) & Chr(27) & "!" & " " & Trim(TTitle) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
                PrintLine(1, "------------------------------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "PUR" Then
                TTitle = "PURCHASE ESTIMATE"
                PrintLine(1, Space(Format(26 - Len(Trim(TTitle)) / 2, "0")) & Chr(27) & "!" & " " & Trim(TTitle) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
                PrintLine(1, "------------------------------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "EXR" Then
                TTitle = "PURCHASE ESTIMATE"
                PrintLine(1, Space(Format(26 - Len(Trim(TTitle)) / 2, "0")) & Chr(27) & "!" & " " & Trim(TTitle) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
                PrintLine(1, "------------------------------------------------------------------")
            Else
                ' Default title for sales estimates; the header differs from the other branches
                ' only in the column captions.
                TTitle = "ESTIMATE SLIP"
                PrintLine(1, Space(Format(26 - Len(Trim(TTitle)) / 2, "0")) & Chr(27) & "!" & " " & Trim(TTitle) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "DESC         WEIGHT   WAST  MC/HM/OTH                       AMOUNT")
                PrintLine(1, "------------------------------------------------------------------")
            End If
            Dim CGST As Double

            I = 0 : CGST = 0
            ' The loop stops at RowCount - 2, so the grid's last row is never read; with one row
            ' or none the loop body does not run.
            For I = 0 To .RowCount - 2
                ' Runs for every row before the RecIss check, so an OrderNo from a receipt row can
                ' also become TAdvance.
                If Trim(TAdvance) = "" Then TAdvance = .Item("OrderNo", I).Value & ""
                ' Only the first row with a nonzero Advance counts.
                If Val(Tdaysa) = 0 Then Tdaysa = Val(.Item("Advance", I).Value & "")

                ' Only issue rows are printed in this pass; receipt rows wait for the second loop.
                If UCase(Trim(.Item("RecIss", I).Value & "")) = "I" Then
                    ' Overwritten on every issue row, so the tax label later uses the TaxPer of
                    ' the last issue row.
                    CGST = Val(Trim(.Item("TaxPer", I).Value & ""))
                    ' A group ends when StoneLine differs from the previous issue row's value.
                    ' StoneLineno starts at 0, so the first row never closes a group. The footer
                    ' shows the label, the item row's pieces and the group's summed amount.
                    If Val(.Item("StoneLine", I).Value & "") <> StoneLineno And StoneLineno <> 0 Then
                        OStr(0) = LSet(CurentMetal1, 37) : OStr(1) = RSet(RoundMPieces, 9) : OStr(2) = LSet(" Pcs", 9) : OStr(3) = RSet(Format(Val(RoundMGrsWt), "0.00"), 11)
                        PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(3))
                        If Val(RoundMNetWt) > 0 Then
                            PrintLine(1, "[PS] " & Format(Val(RoundMNetWt), "0.000"))
                        End If
                        CurentMetal1 = "" : RoundMPieces = 0 : RoundMTag = "" : RoundMGrsWt = 0
                        ' LastPartyName is refreshed only after this check, so the footer names
                        ' the SalesSHName of the previous group's last row.
                        PrintLine(1, "[E-" & LastPartyName & "]")
                        PrintLine(1, "")
                        SNo = SNo + 1
                    End If
                    RoundMRemarks = .Item("Remarks", I).Value & ""
                    LastPartyName = Trim(.Item("SalesSHName", I).Value & "")
                    ' A blank StoneCalc marks the main item row of a group. The P, C and G values
                    ' mark stone rows, each printed in its own layout.
                    If Trim(.Item("StoneCalc", I).Value & "") = "" Then
                        ' For metals G, D and P the karat goes in brackets after a 43-character
                        ' name, giving 49 characters in all, the same width as the plain name in
                        ' the other branch.
                        If (UCase(.Item("Metal", I).Value & "") = "G" Or UCase(.Item("Metal", I).Value & "") = "D" Or UCase(.Item("Metal", I).Value & "") = "P") Then
                            OStr(0) = LSet(.Item("ItemName", I).Value & "", 43) & "(" & LSet(.Item("KaratName", I).Value & "", 4) & ")"
                        Else
                            OStr(0) = LSet(.Item("ItemName", I).Value & "", 49)
                        End If
                        ' The rate is hidden when it is 0 or 0.01, or when SalCal is R. Otherwise
                        ' it prints as @rate, right-aligned in 8 characters.
                        If Val(.Item("Rate", I).Value & "") = 0 Or Val(.Item("Rate", I).Value & "") = 0.01 Or UCase(Trim(.Item("SalCal", I).Value & "")) = "R" Then
                            OStr(1) = RSet("", 8)
                        Else : OStr(1) = RSet("@" & .Item("Rate", I).Value & "", 8)
                        End If
                        ' CurentMetal1 ends as the TagId, or the vendor fallback when it has none,
                        ' and it heads this group's footer line.
                        CurentMetal1 = Trim(.Item("TagId", I).Value & "")
                        RoundMNetWt = Val(.Item("PSWt", I).Value & "")
                        TPSWt = Val(TPSWt) + Val(.Item("PSWt", I).Value & "")
                        If Trim(CurentMetal1) = "" Then CurentMetal1 = "[H]" & Trim(.Item("VendorName", I).Value & "")
                        If Not QMNEW Then
                            CurentMetal1 = ""
                        End If
                        ' Keeping the tag type lets the final footer check notice a pending group
                        ' even when its amount and pieces are zero.
                        RoundMTag = Trim(.Item("TagTypeName", I).Value & "")
                        RoundMPieces = Val(.Item("Pieces", I).Value & "")
                        ' Weight and piece totals grow only on item rows; stone rows add to the
                        ' amount alone.
                        TPieces = TPieces + RoundMPieces
                        TGrsWeight = TGrsWeight + Val(.Item("GrsWeight", I).Value & "")
                        TNetWt = TNetWt + Val(.Item("NetWeight", I).Value & "")
                        PrintLine(1, OStr(0) & OStr(1))
                        ' The gross weight line is skipped for a zero weight. The IIf inside then
                        ' always takes its formatted branch.
                        If Val(.Item("GrsWeight", I).Value & "") <> 0 Then
                            OStr(0) = LSet("Grs.Wt", 9) : OStr(1) = RSet(IIf(Val(.Item("GrsWeight", I).Value & "") = 0, "", Format(Val(.Item("GrsWeight", I).Value & ""), "0.000")), 9)
                            PrintLine(1, OStr(0) & OStr(1))
                        End If
                        OStr(0) = "" : OStr(1) = ""
                        ' LessWt and Net.Wt print only when some less weight exists; otherwise net
                        ' weight appears only in the final Tot.Wt line.
                        If Val(.Item("LESSWEIGHT", I).Value & "") > 0 Then
                            OStr(0) = LSet("LessWt", 9) : OStr(1) = RSet(IIf(Val(.Item("LESSWEIGHT", I).Value & "") = 0, "", Format(Val(.Item("LESSWEIGHT", I).Value & ""), "0.000")), 9)
                            PrintLine(1, OStr(0) & OStr(1))
                            OStr(0) = LSet("Net.Wt", 9) : OStr(1) = RSet(IIf(Val(.Item("NetWeight", I).Value & "") = 0, "", Format(Val(.Item("NetWeight", I).Value & ""), "0.000")), 9)
                            PrintLine(1, OStr(0) & OStr(1))
                        End If
                        ' A nonzero WasPer is shown as a percent, for example 12 becomes "12%"
                        ' right-aligned in 9. Otherwise the wastage weight shows with three
                        ' decimals, or blanks when zero.
                        If Val(.Item("WasPer", I).Value & "") <> 0 Then
                            OStr(2) = RSet(Val(.Item("WasPer", I).Value & "") & "%", 9)
                        Else
                            OStr(2) = RSet(IIf(Val(.Item("Wastage", I).Value & "") = 0, "", Format(Val(.Item("Wastage", I).Value & ""), "0.000")), 8)
                        End If
                        OStr(3) = RSet(IIf(Val(.Item("Making", I).Value & "") + Val(.Item("HM", I).Value & "") + Val(.Item("OTHERS", I).Value & "") = 0, "", Format((Val(.Item("Making", I).Value & "") + Val(.Item("HM", I).Value & "") + Val(.Item("OTHERS", I).Value & "")), "0")), 8)
                        OStr(3) = LSet("", 11)
                        ' The making label uses the first nonzero basis in the order per piece,
                        ' per gram, fixed, percent. For example, MCGM 350 gives "350.00/GM" padded
                        ' to 12. If Making is zero, or no basis is set, the column stays as 11
                        ' blanks.
                        If Val(.Item("Making", I).Value & "") <> 0 Then
                            If Val(.Item("MCPCS", I).Value & "") <> 0 Then
                                OStr(3) = RSet(Format(Val(.Item("MCPCS", I).Value & ""), "0.00") & "/PCS", 12)
                            ElseIf Val(.Item("MCGM", I).Value & "") <> 0 Then
                                OStr(3) = RSet(Format(Val(.Item("MCGM", I).Value & ""), "0.00") & "/GM", 12)
                            ElseIf Val(.Item("MCFIX", I).Value & "") <> 0 Then
                                OStr(3) = RSet(Format(Val(.Item("MCFIX", I).Value & ""), "0.00") & " FIX", 12)
                            ElseIf Val(.Item("MCPER", I).Value & "") <> 0 Then
                                OStr(3) = RSet(Format(Val(.Item("MCPER", I).Value & ""), "0.00") & " %", 12)
                            End If
                        End If
                        OStr(4) = RSet(IIf(Val(.Item("Amount", I).Value & "") - Val(.Item("StoneAmt", I).Value & "") - Val(.Item("DiamondAmt", I).Value & "") - Val(.Item("Making", I).Value & "") - Val(.Item("HM", I).Value & "") - Val(.Item("OTHERS", I).Value & "") = 0, "", Format(Val(.Item("Amount", I).Value & "") - Val(.Item("StoneAmt", I).Value & "") - Val(.Item("DiamondAmt", I).Value & "") - Val(.Item("Making", I).Value & "") - Val(.Item("HM", I).Value & "") - Val(.Item("OTHERS", I).Value & ""), "0.00")), 11)
                        ' The 17-space indent places wastage and making under their captions in
                        ' the header.
                        PrintLine(1, Space(17) & OStr(2) & OStr(3))

                        ' The hallmark line shows its basis and rate, then the HM amount. For a
                        ' fixed basis the rate column is empty, and with no basis set both columns
                        ' are blank.
                        If Val(.Item("HM", I).Value & "") <> 0 Then
                            OStr(0) = LSet("Hallmark", 9)
                            If Val(.Item("HMPCS", I).Value & "") <> 0 Then
                                OStr(1) = RSet("PER PCS", 9)
                                OStr(2) = RSet(IIf(Val(.Item("HMPCS", I).Value & "") = 0, "", Format(Val(.Item("HMPCS", I).Value & ""), "0.00")), 8)
                            ElseIf Val(.Item("HMGM", I).Value & "") <> 0 Then
                                OStr(1) = RSet("PER GM", 9)
                                OStr(2) = RSet(IIf(Val(.Item("HMGM", I).Value & "") = 0, "", Format(Val(.Item("HMGM", I).Value & ""), "0.00")), 8)
                            ElseIf Val(.Item("HMFIX", I).Value & "") <> 0 Then
                                OStr(1) = RSet("FIX", 9)
                                OStr(2) = ""
                            ElseIf Val(.Item("HMPER", I).Value & "") <> 0 Then
                                OStr(1) = RSet("HM %", 9)
                                OStr(2) = RSet(IIf(Val(.Item("HMPER", I).Value & "") = 0, "", Format(Val(.Item("HMPER", I).Value & ""), "0.00")), 8)
                            Else
                                OStr(1) = RSet("", 9)
                                OStr(2) = RSet("", 9)
                            End If
                            OStr(4) = RSet(IIf(Val(.Item("HM", I).Value & "") = 0, "", Format(Val(.Item("HM", I).Value & ""), "0.00")), 11)
                            PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(4))
                        End If
                        ' Other charges print as their own line with blank basis and rate columns.
                        If Val(.Item("OTHERS", I).Value & "") <> 0 Then
                            OStr(0) = LSet("OTHERS", 9)
                            OStr(1) = RSet("", 9)
                            OStr(2) = RSet("", 9)
                            OStr(4) = RSet(IIf(Val(.Item("OTHERS", I).Value & "") = 0, "", Format(Val(.Item("OTHERS", I).Value & ""), "0.00")), 11)
                            PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(4))
                        End If
                        ' This value is what the item row adds to the group and issue totals:
                        ' Amount less StoneAmt and DiamondAmt. It is not printed on its own line.
                        ' For example, Amount 50000 with StoneAmt 2000 contributes 48000.00, and
                        ' the stone row's own 2000 brings the group footer back to 50000.00.
                        OStr(4) = RSet(IIf(Val(.Item("Amount", I).Value & "") - Val(.Item("StoneAmt", I).Value & "") - Val(.Item("DiamondAmt", I).Value & "") = 0, "", Format(Val(.Item("Amount", I).Value & "") - Val(.Item("StoneAmt", I).Value & "") - Val(.Item("DiamondAmt", I).Value & ""), "0.00")), 11)
                    ElseIf Trim(.Item("StoneCalc", I).Value & "") = "P" Then
                        ' Stone rows with StoneCalc P. An IGI CHARGES row shows only its amount.
                        ' Otherwise a nonzero stone weight shows as G-prefixed grams followed by
                        ' pieces (or the rate when there are no pieces). With no weight, the
                        ' pieces show followed by the rate.
                        OStr(0) = LSet(.Item("ItemName", I).Value & "", 9)
                        If UCase(Trim(.Item("ITEMNAME", I).Value & "")) = "IGI CHARGES" Then
                            OStr(1) = RSet("", 9) : OStr(2) = RSet("", 8)
                        Else
                            If Val(.Item("stnwt", I).Value & "") <> 0 Then
                                OStr(1) = RSet("G" & Format(Val(.Item("stnwt", I).Value & ""), "0.000"), 9) : OStr(2) = RSet(IIf(Val(.Item("Pieces", I).Value & "") = 0, IIf(Val(.Item("Rate", I).Value & "") = 0, "", Format(Val(.Item("Rate", I).Value & ""), "0.00")), Format(Val(.Item("Pieces", I).Value & ""), "0.0")), 8)
                            Else : OStr(1) = RSet(IIf(Val(.Item("Pieces", I).Value & "") = 0, IIf(Val(.Item("stnwt", I).Value & "") = 0, "", "G" & Format(Val(.Item("stnwt", I).Value & ""), "0.000")), Format(Val(.Item("Pieces", I).Value & ""), "0.0")), 9) : OStr(2) = RSet(IIf(Val(.Item("Rate", I).Value & "") = 0, "", Format(Val(.Item("Rate", I).Value & ""), "0")), 8)
                            End If
                        End If
                        OStr(4) = RSet(IIf(Val(.Item("Amount", I).Value & "") = 0, "", Format(Val(.Item("Amount", I).Value & ""), "0.00")), 11)
                        PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(4))
                    ElseIf Trim(.Item("StoneCalc", I).Value & "") = "C" Then
                        ' StoneCalc C rows print the amount first. A second line then gives pieces
                        ' and carats (DiaWtCt) padded to 18 characters, followed by the rate.
                        OStr(0) = LSet(.Item("ItemName", I).Value & "", 9) : OStr(1) = RSet("", 9) : OStr(2) = RSet("", 8)
                        OStr(4) = RSet(IIf(Val(.Item("Amount", I).Value & "") = 0, "", Format(Val(.Item("Amount", I).Value & ""), "0.00")), 11)
                        PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(4))
                        PrintLine(1, LSet(IIf(Val(.Item("Pieces", I).Value & "") = 0, "", "Pcs " & Val(.Item("Pieces", I).Value & "") & " ") & IIf(Val(.Item("DiaWtCt", I).Value & "") = 0, "", "Ct " & Format(Val(.Item("DiaWtCt", I).Value & ""), "0.000")), 18) & RSet(IIf(Val(.Item("Rate", I).Value & "") = 0, "", Format(Val(.Item("Rate", I).Value & ""), "0")), 8))
                    ElseIf Trim(.Item("StoneCalc", I).Value & "") = "G" Then
                        ' StoneCalc G rows show the stone weight in grams with a G prefix, the
                        ' whole-number rate and the amount on one line.
                        OStr(0) = LSet(.Item("ItemName", I).Value & "", 9) : OStr(1) = RSet(IIf(Val(.Item("stnwt", I).Value & "") = 0, "", "G" & Format(Val(.Item("stnwt", I).Value & ""), "0.000")), 9)
                        OStr(2) = RSet(IIf(Val(.Item("Rate", I).Value & "") = 0, "", Format(Val(.Item("Rate", I).Value & ""), "0")), 8)
                        OStr(4) = RSet(IIf(Val(.Item("Amount", I).Value & "") = 0, "", Format(Val(.Item("Amount", I).Value & ""), "0.00")), 11)
                        PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(4))
                    End If
                    ' Val reads the right-aligned amount text back as a number, so a blank amount
                    ' adds 0 to both the group sum and the issue total.
                    RoundMGrsWt = Val(RoundMGrsWt) + Val(OStr(4))
                    TAmount = Val(TAmount) + Val(OStr(4))
                    ' Tax is summed from the grid cells, not computed from the rates.
                    TTAX = Val(TTAX) + Val(.Item("Tax", I).Value & "")
                    ' Remembered so the next issue row can detect a group change.
                    StoneLineno = Val(.Item("StoneLine", I).Value & "")
                End If
            Next

            ' Closes the last issue group, which no following row ended. It prints only if that
            ' group left a label, pieces, tag type or amount behind.
            OStr(0) = LSet(CurentMetal1, 37) : OStr(1) = RSet(RoundMPieces, 9) : OStr(2) = LSet(" Pcs", 9) : OStr(3) = RSet(Format(Val(RoundMGrsWt), "0.00"), 11)
            If Val(RoundMGrsWt) <> 0 Or Val(RoundMPieces) <> 0 Or Trim(RoundMTag) <> "" Or Trim(CurentMetal1) <> "" Then
                PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(3))
                If Val(RoundMNetWt) > 0 Then
                    PrintLine(1, "[PS] " & Format(Val(RoundMNetWt), "0.000"))
                End If
                PrintLine(1, "[E-" & LastPartyName & "]")
                PrintLine(1, "") : PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TGrsWeight), "0.000"), 9))
                PrintLine(1, "")
                PrintLine(1, "------------------------------------------------------------------")
            Else
                ' With no pending group, the gross weight total still prints whenever the issue
                ' pass produced weight, pieces or an amount.
                If Val(TGrsWeight) <> 0 Or Val(TPieces) <> 0 Or Trim(TAmount) <> 0 Then
                    PrintLine(1, "")
                    PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TGrsWeight), "0.000"), 9))
                    PrintLine(1, "")
                    PrintLine(1, "------------------------------------------------------------------")
                End If
            End If
            CurentMetal1 = "" : RoundMPieces = 0 : RoundMTag = "" : RoundMGrsWt = 0
            ' When the net weight total is zero, the word Total takes its place. The amount is
            ' right-aligned in 40 so it lands in the AMOUNT column.
            OStr(0) = LSet("Tot.Wt", 9) : OStr(1) = RSet(IIf(Val(TNetWt) = 0, "Total", Format(Val(TNetWt), "0.000")), 9) : OStr(2) = RSet(TPieces, 8) : OStr(3) = RSet(Format(Val(TAmount), "0.00"), 40)
            If Val(TGrsWeight) <> 0 Or Val(TPieces) <> 0 Or Trim(TAmount) <> 0 Then
                PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(3))
                PrintLine(1, "")
                PrintLine(1, "------------------------------------------------------------------")
            End If
            ' The tax block, with its round-off and TOTAL lines, runs only when some issue row
            ' carries tax. Without tax, TAmount keeps its decimals.
            If Val(TTAX) <> 0 Then
                If GstPer = 12 Then
                    OStr(0) = LSet("CGST 6%  SGST 6%", 25)
                Else
                    If Val(CGST) <> 0 Then
                        ' Each of the two taxes is shown as half of the last issue row's TaxPer;
                        ' for example, a TaxPer of 3 prints CGST 1.5% SGST 1.5%.
                        OStr(0) = LSet("CGST " & Val(CGST) / 2 & "% SGST " & Val(CGST) / 2 & "%", 25)
                    Else
                        OStr(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                    End If
                End If
                OStr(1) = RSet("", 1) : OStr(3) = RSet(Format(TTAX, "0.00"), 40)
                PrintLine(1, OStr(0) & OStr(1) & OStr(3))
                OStr(0) = LSet("TOTAL", 17) : OStr(1) = RSet("", 9)
                ' Format with "0" rounds the taxed total to a whole amount. For example, 48000
                ' plus tax 1440.45 gives 49440.45; Diff becomes 49440 and the round-off line shows
                ' -0.45.
                Diff = 0 : Diff = Format(Val(TTAX) + Val(TAmount), "0")
                If Diff <> Val(TTAX) + Val(TAmount) Then
                    PrintLine(1, LSet("Round Off", 26) & RSet(Format(Diff - (Val(TTAX) + Val(TAmount)), "0.00"), 40))
                End If
                ' From here on TAmount carries the rounded, tax-inclusive issue total used in the
                ' BALANCE and Remaining lines.
                TAmount = Diff
                OStr(3) = RSet(Format(Val(TAmount), "0.00"), 40)
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, OStr(0) & OStr(1) & OStr(3))
            End If
            ' Clearing StoneLineno makes the receipt pass start its grouping afresh, without
            ' closing a group at its first row.
            RoundMRemarks = "" : StoneLineno = 0
            For I = 0 To .RowCount - 2
                '###################PURCHASE---------------
                If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                    ' The PURCHASE heading prints only when there is an issue total and the
                    ' receipt total is still 0. It therefore appears before the first receipt row,
                    ' and again for each further receipt row as long as the earlier ones added no
                    ' amount.
                    If Val(TAmount) <> 0 And RoundMetal = 0 Then
                        PrintLine(1, "")
                        PrintLine(1, "PURCHASE")
                        PrintLine(1, "------------------------------------------------------------------")
                        PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
                        PrintLine(1, "------------------------------------------------------------------")
                    End If
                    ' A receipt group footer shows the item row's pieces and the group's summed
                    ' amount, then resets those fields for the next group.
                    If Val(.Item("StoneLine", I).Value & "") <> StoneLineno And StoneLineno <> 0 Then
                        OStr(0) = LSet("", 17) : OStr(1) = RSet(DelChgTotal, 9) : OStr(2) = RSet("", 9) : OStr(3) = RSet(Format(Val(DelChg), "0.00"), 31)
                        PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(3))
                        RoundMItemCode = "" : DelChgTotal = 0 : FPONO = "" : DelChg = 0
                        PrintLine(1, "")
                    End If
                    ' Combines stock type and remarks with a dash; this text becomes the
                    ' description of the receipt item row.
                    RoundMRemarks = Trim(.Item("StockType", I).Value & "") & "-" & .Item("Remarks", I).Value & ""
                    If Trim(.Item("StoneCalc", I).Value & "") = "" Then
                        OStr(0) = LSet(IIf(Trim(RoundMRemarks) = "", IIf(Trim(.Item("ItemName", I).Value & "") = "", .Item("StockType", I).Value & "", Trim(.Item("ItemName", I).Value & "") = ""), RoundMRemarks), 39)

                        OStr(1) = LSet("@" & .Item("Rate", I).Value & "", 10)
                        If Not QMNEW Then
                            RoundMItemCode = ""
                        Else
                            RoundMItemCode = Trim(.Item("TagId", I).Value & "")
                        End If
                        ' Purity prints as a percent, for example 91.6 becomes "91.6%". WORN OUT
                        ' SILVER at exactly 100 prints no purity.
                        If Trim(.Item("StockType", I).Value & "") = "WORN OUT SILVER" Then
                            If Val(Trim(.Item("Purity", I).Value & "")) = 100 Then
                                FPONO = ""
                            Else
                                FPONO = Val(Trim(.Item("Purity", I).Value & "")) & "%"
                            End If
                        Else
                            FPONO = Val(Trim(.Item("Purity", I).Value & "")) & "%"
                        End If
                        DelChgTotal = Val(.Item("Pieces", I).Value & "")
                        TPurPieces = TPurPieces + DelChgTotal
                        TDiaWeight = TDiaWeight + Val(.Item("GrsWeight", I).Value & "")
                        ' Each net weight is rounded to three decimals before it is added, so the
                        ' total matches the figures printed per row.
                        TPurNetWt = TPurNetWt + Val(Format(Val(.Item("NetWeight", I).Value & ""), "0.000"))
                        PrintLine(1, OStr(0) & RSet(FPONO, 8))
                        OStr(0) = RSet("", 8) : OStr(1) = RSet(IIf(Val(.Item("GrsWeight", I).Value & "") = 0, "", Format(Val(.Item("GrsWeight", I).Value & ""), "0.000")), 9)
                        ' For the listed compcode values the wastage column shows the wastage
                        ' weight, or the less weight when there is no wastage. Other companies see
                        ' the WasPer percent or the wastage weight, as in the issue pass.
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            OStr(2) = RSet(IIf(Val(.Item("Wastage", I).Value & "") = 0, "", Format(Val(.Item("Wastage", I).Value & ""), "0.000")), 9)
                            If Trim(OStr(2)) = "" Then OStr(2) = RSet(IIf(Val(.Item("LESSWEIGHT", I).Value & "") = 0, "", Format(Val(.Item("LESSWEIGHT", I).Value & ""), "0.000")), 9)
                        Else
                            If Val(.Item("WasPer", I).Value & "") <> 0 Then
                                OStr(2) = RSet(.Item("WasPer", I).Value & "%", 9)
                            Else
                                OStr(2) = RSet(IIf(Val(.Item("Wastage", I).Value & "") = 0, "", Format(Val(.Item("Wastage", I).Value & ""), "0.000")), 9)
                            End If
                        End If
                        OStr(3) = RSet(IIf(Val(.Item("Making", I).Value & "") + Val(.Item("HM", I).Value & "") + Val(.Item("OTHERS", I).Value & "") = 0, "", Format((Val(.Item("Making", I).Value & "") + Val(.Item("HM", I).Value & "") + Val(.Item("OTHERS", I).Value & "")), "0")), 8)
                        ' The third column of the weight line is the net weight; the value set
                        ' just before it is replaced here.
                        OStr(3) = RSet(IIf(Val(.Item("NetWeight", I).Value & "") = 0, "", Format(Val(.Item("NetWeight", I).Value & ""), "0.000")), 8)
                        OStr(4) = RSet("@" & .Item("Rate", I).Value & "", 21)
                        ' The weight line has gross weight, wastage, net weight, and the rate
                        ' right-aligned in 21.
                        PrintLine(1, OStr(1) & OStr(2) & OStr(3) & OStr(4))
                        ' As in the issue pass, the item row adds Amount less stone and diamond
                        ' amounts, without printing that figure by itself.
                        OStr(4) = RSet(IIf(Val(.Item("Amount", I).Value & "") - Val(.Item("StoneAmt", I).Value & "") - Val(.Item("DiamondAmt", I).Value & "") = 0, "", Format(Val(.Item("Amount", I).Value & "") - Val(.Item("StoneAmt", I).Value & "") - Val(.Item("DiamondAmt", I).Value & ""), "0.00")), 11)
                    ElseIf Trim(.Item("StoneCalc", I).Value & "") = "P" Then
                        ' Receipt stone rows print their full Amount right-aligned in 31 so it
                        ' reaches the AMOUNT column, and that amount is added to the totals.
                        OStr(0) = LSet(.Item("ItemName", I).Value & "", 9) : OStr(1) = RSet(IIf(Val(.Item("Pieces", I).Value & "") = 0, "", Format(Val(.Item("Pieces", I).Value & ""), "0.0")), 9)
                        OStr(2) = RSet(IIf(Val(.Item("Rate", I).Value & "") = 0, "", Format(Val(.Item("Rate", I).Value & ""), "0")), 8)
                        OStr(4) = RSet(IIf(Val(.Item("Amount", I).Value & "") = 0, "", Format(Val(.Item("Amount", I).Value & ""), "0.00")), 31)
                        PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(4))
                    ElseIf Trim(.Item("StoneCalc", I).Value & "") = "C" Then
                        OStr(0) = LSet(.Item("ItemName", I).Value & "", 9) : OStr(1) = RSet("", 9) : OStr(2) = RSet("", 8)
                        OStr(4) = RSet(IIf(Val(.Item("Amount", I).Value & "") = 0, "", Format(Val(.Item("Amount", I).Value & ""), "0.00")), 31)
                        PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(4))
                        PrintLine(1, LSet(IIf(Val(.Item("Pieces", I).Value & "") = 0, "", "Pcs " & Val(.Item("Pieces", I).Value & "") & " ") & IIf(Val(.Item("DiaWtCt", I).Value & "") = 0, "", "Ct " & Format(Val(.Item("DiaWtCt", I).Value & ""), "0.000")), 18) & RSet(IIf(Val(.Item("Rate", I).Value & "") = 0, "", Format(Val(.Item("Rate", I).Value & ""), "0")), 8))
                    ElseIf Trim(.Item("StoneCalc", I).Value & "") = "G" Then
                        OStr(0) = LSet(.Item("ItemName", I).Value & "", 9) : OStr(1) = RSet(IIf(Val(.Item("StnWt", I).Value & "") = 0, "", "G" & Format(Val(.Item("StnWt", I).Value & ""), "0.000")), 9)
                        OStr(2) = RSet(IIf(Val(.Item("Rate", I).Value & "") = 0, "", Format(Val(.Item("Rate", I).Value & ""), "0")), 8)
                        OStr(4) = RSet(IIf(Val(.Item("Amount", I).Value & "") = 0, "", Format(Val(.Item("Amount", I).Value & ""), "0.00")), 31)
                        PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(4))
                    End If
                    ' Each receipt row adds its amount to the group sum and to RoundMetal.
                    DelChg = Val(DelChg) + Val(OStr(4))
                    RoundMetal = Val(RoundMetal) + Val(OStr(4))
                    TGTAX = Val(TGTAX) + Val(.Item("Tax", I).Value & "")
                    ' Only rows with nonzero Tax set GstPer, so the last taxed receipt row decides
                    ' the purchase tax label.
                    If Val(.Item("Tax", I).Value & "") <> 0 Then GstPer = Val(Trim(.Item("TaxPer", I).Value & ""))
                    StoneLineno = Val(.Item("StoneLine", I).Value & "")
                End If
            Next
            ' Closes the last receipt group if it left an amount, pieces, purity text or tag
            ' behind.
            OStr(0) = LSet("", 17) : OStr(1) = RSet(DelChgTotal, 9) : OStr(2) = RSet("", 9) : OStr(3) = RSet(Format(Val(DelChg), "0.00"), 31)
            If Val(DelChg) <> 0 Or Val(DelChgTotal) <> 0 Or Trim(FPONO) <> "" Or Trim(RoundMItemCode) <> "" Then
                PrintLine(1, OStr(0) & OStr(1) & OStr(2) & OStr(3))
                PrintLine(1, "------------------------------------------------------------------")
            End If
            RoundMItemCode = "" : DelChgTotal = 0 : FPONO = "" : DelChg = 0
            OStr(0) = LSet("Total", 28)
            ' The purchase totals line prints gross weight, net weight, pieces and amount, in the
            ' order the slots are concatenated below. A zero weight prints the word Total.
            OStr(0) = RSet(IIf(Val(TDiaWeight) = 0, "Total", Format(Val(TDiaWeight), "0.000")), 9)
            OStr(2) = RSet(IIf(Val(TPurNetWt) = 0, "Total", Format(Val(TPurNetWt), "0.000")), 9)
            OStr(1) = RSet(TPurPieces, 8)
            OStr(3) = RSet(Format(Val(RoundMetal), "0.00"), 40)
            If Val(TDiaWeight) <> 0 Or Val(TPurPieces) <> 0 Or Trim(RoundMetal) <> 0 Then
                PrintLine(1, OStr(0) & OStr(2) & OStr(1) & OStr(3))
            End If
            OStr(2) = ""
            If Val(TGTAX) <> 0 Then
                ' A GstPer of exactly 12 prints the 6% pair; any other value prints the 1.5% pair.
                If GstPer = 12 Then
                    OStr(0) = LSet("CGST 6%  SGST 6%", 25)
                Else
                    OStr(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If
                OStr(1) = RSet("", 1) : OStr(3) = RSet(Format(TGTAX, "0.00"), 40)
                PrintLine(1, OStr(0) & OStr(1) & OStr(3))
                ' The purchase grand total is the receipt tax plus RoundMetal; it is not rounded.
                OStr(0) = LSet("", 17) : OStr(1) = RSet("", 9) : OStr(3) = RSet(Format(TGTAX + Val(RoundMetal), "0.00"), 40)
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, OStr(0) & OStr(1) & OStr(3))
            End If
            ' BALANCE is the issue total less the purchase total with tax. For example, 49440 - (0
            ' + 30000) = 19440.00. It prints only when both passes produced an amount.
            If Val(RoundMetal) <> 0 And Val(TAmount) <> 0 Then
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "")
                PrintLine(1, "")
                OStr(0) = LSet("BALANCE", 17) : OStr(1) = RSet("", 9) : OStr(3) = RSet(Format(Val(Val(TAmount)) - Val(TGTAX + Val(RoundMetal)), "0.00"), 40)
                PrintLine(1, OStr(0) & OStr(1) & OStr(3))
            End If
            If Trim(TAdvance) <> "" Then
                PrintLine(1, "------------------------------------------------------------------")
                ' The OrderNo acts as the label, with the advance amount beside it, or a blank
                ' amount when the advance is zero.
                OStr(0) = LSet(Trim(TAdvance), 17) : OStr(1) = RSet("", 9) : OStr(3) = RSet(IIf(Val(Tdaysa) = 0, "", Format(Val(Tdaysa), "0.00")), 40)
                PrintLine(1, OStr(0) & OStr(1) & OStr(3))
            End If
            If Val(Tdaysa) <> 0 Then
                PrintLine(1, "------------------------------------------------------------------")
                ' Remaining subtracts the advance as well. For example, 49440 - (30000 + 5000) =
                ' 14440.00. It prints whenever an advance exists, even with no purchase rows.
                OStr(0) = LSet("Remaining", 17) : OStr(1) = RSet("", 9) : OStr(3) = RSet(Format(Val(Val(TAmount)) - Val(TGTAX + Val(RoundMetal) + Val(Tdaysa)), "0.00"), 40)
                PrintLine(1, OStr(0) & OStr(1) & OStr(3))
            End If
            PrintLine(1, "------------------------------------------------------------------")
            ' The estimate number and node id come from row 0.
            PrintLine(1, "[EstNo-" & Trim(.Item("EstNo", 0).Value & "") & "]" & "    [" & Trim(.Item("Node_ID", 0).Value & "") & "]")
            PrintLine(1, "") : PrintLine(1, "")
            ' These repeated escape lines add feed space between the slip body and the signature
            ' line, and more below it.
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Space(21) & "Floor Incharge Signature")
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            ' This escape sequence is the last thing written to the slip.
            PrintLine(1, Chr(27) & "i")
            Finally
                ' Closes file number 1 even if a grid read throws, so the batch file below can
                ' reuse the same number.
                FileClose(1)
            End Try
            ' The batch file is written only if it does not yet exist; it copies EstPrint.txt to
            ' the Prn device with type and then exits. An existing batch file is used as it is.
            If Dir(SKCurDir & "\EstimatePrint.Bat", vbNormal) = "" Then
                FileOpen(1, SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type " & Chr(34) & SKCurDir & "\EstPrint.txt" & Chr(34) & ">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            Dim Hcopy, y, b As Integer
            ' Val turns a cancelled or non-numeric answer into 0, so nothing prints; the default
            ' answer is one copy.
            Hcopy = Val(InputBox("Enter The Copys", "J.Smith", 1))
            For I = 1 To Hcopy
                If I > 1 Then
                    ' Shell returns without waiting for the batch to finish. This empty nested
                    ' loop (10000 by 150000 passes) only burns time before each copy after the
                    ' first.
                    For y = 1 To 10000
                        For b = 1 To 150000
                        Next
                    Next
                End If
                ' The path is quoted so a SKCurDir containing spaces still runs; each call prints
                ' the same EstPrint.txt.
                Shell(Chr(34) & SKCurDir & "\EstimatePrint.Bat" & Chr(34))
            Next
        End With

    End Sub

End Class
