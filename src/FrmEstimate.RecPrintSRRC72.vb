' Builds a plain-text estimate slip from the rows of DataSalView and hands it to a batch file that
' types it to Prn. RecPrintSRRC72 asks whether tag ids should be printed and, when any row has
' BillType SR, whether to use the sales return layout. It then writes a header chosen by the first
' row's BillType and walks the grid twice: issue rows (RecIss "I") become sale lines with GST and
' a rounded total, and receipt rows ("R") become purchase or return lines. Within each pass, rows
' are grouped by StoneLine, and a group's footer is written when that value changes from a
' non-zero one, or after the loop ends. Balance, order advance and, in the sales return layout, a
' weight-based settlement follow, all computed from totals kept in local variables.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes the whole slip in one pass of file number 1, in a fixed order: header, issue lines,
    ''' GST and total, receipt lines and their tax, balance, advance, optional sales return
    ''' settlement, footer. Many totals depend on earlier sections. StoneTot is replaced by the
    ''' rounded grand total in the GST block, and the balance lines read that replaced value, so the
    ''' sections must not be reordered.
    ''' </summary>
    Private Sub RecPrintSRRC72()
        Dim dcatval As Double, RemText As String, i As Integer
        Dim VatPer As Double = 0, StName As String
        Dim sr As Integer, spr As Integer, LNo As Boolean = True
        Dim vline As Boolean, SndTmpName As String = ""
        StName = "" : RemText = ""
        i = 0
        spr = 1 : LNo = True : vline = False

        ' A Yes answer keeps LNo True, so tag ids print. A No answer sets it False, and both the
        ' sale and the receipt passes then blank the tag id text.
        LNo = Not (MsgBox("TAGID PRINT", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Arjun") = vbNo)
        Dim AmtTot As Double, HUID As String, TotTaxPer As Double
        Dim Advance As Double
        Dim PurAmt, PCs, PurNetTot, PurPcs, PSTot As Double
        Dim PurTagId As String
        Dim PurAmtTot, PurGWTTot, PurPcsTot As Double
        Dim PurityText As String
        Dim PurTaxTot As Double
        Dim RemKarat As String
        Dim TagTax, TagTotal, RoundOff As Double
        Dim SRAmt, SRNetTot, SRPcs As Double
        Dim SRRateTot, SRLessTot, SRAmtTot, SRGWTTot, SRTaxTot, Layw As Double
        Dim OrdNo As String
        Dim AllTagId As String
        Dim StoneTot, NetTot, GWTTot, DcaTtot, HMTot, MakingTot, OtherTot, PcsTot, PurDcaTot, PurHMTot, PurMakingTot, PurOtherTot, PurStnTot As Double
        Dim PSWtTot, PurNLWtTot, SRDcaTot, SRHMTot, SRMakingTot, SROtherTot, SRPcsTot, SRStnTot, PurLessTot, SRNLWtTot, SaldcaTtot, NLWtTot As Double
        Dim ItmName As String
        Dim CstTot, RoundAmt, binval As Double
        ' Every .Item read below comes from this grid. Row 0 alone supplies the title choice,
        ' date, time, gold and silver rates, and the footer's EstNo, Node_ID and OperShName.
        With DataSalView
            sr = 0 : Dim isSalesReturn As Boolean = False : Dim IsSRC63 As Boolean = False
            ' Stops at RowCount - 2, so the last grid row is never read, here or in the two
            ' printing loops. The GoTo leaves the scan at the first SR row found, since one is
            ' enough to set isSalesReturn.
            For sr = 0 To .RowCount - 2
                If (UCase(Trim(.Item("BillType", sr).Value & "")) = "SR") Then isSalesReturn = True : GoTo StartPrint
            Next
StartPrint:
            ' The question is asked only when an SR row exists, and its default button is No.
            ' IsSRC63 then switches several sections: it hides per-group amounts and GST lines,
            ' routes SR receipt rows into separate SR totals, and adds the weight settlement at
            ' the end.
            If isSalesReturn = True Then If MsgBox("Sales Return Format", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Arjun") = vbYes Then IsSRC63 = True
            Dim StoneDesc(10) As String
            AllTagId = "" : PurTagId = "" : RemKarat = "" : HUID = "" : ItmName = "" : PurityText = "" : OrdNo = ""
            PCs = 0 : PurPcs = 0 : SRPcs = 0 : PcsTot = 0 : PurPcsTot = 0 : PSTot = 0 : PSWtTot = 0 : SRPcsTot = 0 : SRLessTot = 0 : PurLessTot = 0
            AmtTot = 0 : PurAmt = 0 : SRAmt = 0 : TagTax = 0 : TagTotal = 0 : CstTot = 0 : PurTaxTot = 0 : SRTaxTot = 0 : StoneTot = 0 : PurAmtTot = 0 : SRAmtTot = 0
            GWTTot = 0 : NetTot = 0 : PurGWTTot = 0 : SRGWTTot = 0 : Advance = 0 : RoundOff = 0 : PurNetTot = 0 : SRNetTot = 0 : NLWtTot = 0 : SRNLWtTot = 0 : PurNLWtTot = 0
            HMTot = 0 : PurHMTot = 0 : SRHMTot = 0 : MakingTot = 0 : PurMakingTot = 0 : SRMakingTot = 0 : OtherTot = 0 : PurOtherTot = 0 : SROtherTot = 0
            SaldcaTtot = 0 : PurStnTot = 0 : SRStnTot = 0 : SRRateTot = 0 : DcaTtot = 0 : PurDcaTot = 0 : SRDcaTot = 0
            ' File number 1 is used by every PrintLine below. It is closed in the Finally block,
            ' and it must be free again before the batch file is written under the same number.
            FileOpen(1, conset.SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            Try
            ' Only row 0's BillType picks the title. PU, SR, PUR and EXR all share the
            ' DESC/WEIGHT, PURITY, AMOUNT column heading (PUR and EXR even share the title), while
            ' any other value prints "ESTIMATE SLIP" with the weight, wastage and charge column
            ' heading.
            If UCase(Trim(.Item("BillType", 0).Value & "")) = "PU" Then
                SndTmpName = "WORN_OUT ESTIMATE"
                ' Centres the title on a 52-column span: for "SALES RETURN ESTIMATE" (21
                ' characters), 26 - 10.5 = 15.5, which Format "0" turns into a whole count of
                ' leading spaces. The title itself is wrapped between Chr(27) control sequences.
                PrintLine(1, Space(Format(26 - (Len(Trim(SndTmpName)) / 2), "0")) & Chr(27) & "! " & Trim(SndTmpName) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & .Item("UpTime", 0).Value)
                ' The gold rate is formatted and left-padded to 31 characters so the silver rate
                ' always starts at the same column. SRATE goes through Val, so a blank cell prints
                ' 0.00.
                PrintLine(1, "RATE : GOLD : " & LSet((Format(.Item("GRATE", 0).Value, "0.00")), 31) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "DESC/WEIGHT" & Space(30) & "PURITY" & Space(13) & "AMOUNT")
                PrintLine(1, "------------------------------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "SR" Then
                SndTmpName = "SALES RETURN ESTIMATE"
                PrintLine(1, Space(Format(26 - (Len(Trim(SndTmpName)) / 2), "0")) & Chr(27) & "! " & Trim(SndTmpName) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet((Format(.Item("GRATE", 0).Value, "0.00")), 31) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "DESC/WEIGHT" & Space(30) & "PURITY" & Space(13) & "AMOUNT")
                PrintLine(1, "------------------------------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "PUR" Then
                SndTmpName = "PURCHASE ESTIMATE"
                PrintLine(1, Space(Format(26 - (Len(Trim(SndTmpName)) / 2), "0")) & Chr(27) & "! " & Trim(SndTmpName) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet((Format(.Item("GRATE", 0).Value, "0.00")), 31) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "DESC/WEIGHT" & Space(30) & "PURITY" & Space(13) & "AMOUNT")
                PrintLine(1, "------------------------------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "EXR" Then
                SndTmpName = "PURCHASE ESTIMATE"
                PrintLine(1, Space(Format(26 - (Len(Trim(SndTmpName)) / 2), "0")) & Chr(27) & "! " & Trim(SndTmpName) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet((Format(.Item("GRATE", 0).Value, "0.00")), 31) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "DESC/WEIGHT" & Space(30) & "PURITY" & Space(13) & "AMOUNT")
                PrintLine(1, "------------------------------------------------------------------")
            Else
                SndTmpName = "ESTIMATE SLIP"
                PrintLine(1, Space(Format(26 - (Len(Trim(SndTmpName)) / 2), "0")) & Chr(27) & "! " & Trim(SndTmpName) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet((Format(.Item("GRATE", 0).Value, "0.00")), 31) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "DESC         WEIGHT   WAST  MC/HM/OTH" & Space(23) & "AMOUNT")
                PrintLine(1, "------------------------------------------------------------------")
            End If
            ' Layw starts at 999.999 as a marker meaning no TaxPer has been seen yet. After the
            ' loop it holds the last issue row's TaxPer, which the CGST and SGST labels halve.
            sr = 0 : Layw = 999.999
            TotTaxPer = 0
            ' First pass: only issue rows print here. OrdNo and Advance are still picked up from
            ' any row, receipt rows included.
            For sr = 0 To .RowCount - 2
                If Trim(OrdNo) = "" Then OrdNo = .Item("OrderNo", sr).Value & ""
                ' The order number and advance come from the first row that has them, whatever its
                ' RecIss.
                If Val(Advance) = 0 Then Advance = Val(.Item("Advance", sr).Value & "")
                If UCase(Trim(.Item("RecIss", sr).Value & "")) = "I" Then
                    If Val(.Item("DiscVal", sr).Value & "") <> 0 Then
                        ' Adds the rounded percentage discount of a row to TotTaxPer. For example,
                        ' Total 1000 with DiscVal 5 adds 50; a non-PER flag adds nothing.
                        If UCase(Trim(.Item("DiscFlag", sr).Value & "")) = "PER" Then TotTaxPer = Val(TotTaxPer) + CDbl(Format(Val(Val(Val(.Item("Total", sr).Value & "") * Val(.Item("DiscVal", sr).Value & "")) / 100), "0"))
                    End If
                    ' vline turns True once two issue rows carry different TaxPer values. For
                    ' example, rows at 3 and 3 leave it False and the labels read "CGST 1.5%",
                    ' while rows at 3 then 5 set it and the labels drop the rate.
                    If Not Layw = 999.999 And Not Val(Layw) = Val(Trim(.Item("TaxPer", sr).Value & "")) Then vline = True
                    Layw = Val(Trim(.Item("TaxPer", sr).Value & ""))
                    ' A change of StoneLine closes the previous group. i is 0 before the first
                    ' issue row, so nothing is flushed for it. A row whose StoneLine is 0 also
                    ' sets i to 0, so the row after it closes no group.
                    If (Val(.Item("StoneLine", sr).Value & "") <> i) And i <> 0 Then
                        StoneDesc(0) = LSet(AllTagId, 37)
                        StoneDesc(1) = RSet(PCs, 9)
                        StoneDesc(2) = LSet(" Pcs", 9)
                        StoneDesc(3) = RSet(Format(Val(AmtTot), "0.00"), 11)
                        ' The sales return layout prints the tag id and pieces without the group
                        ' amount; otherwise the 11-character amount is appended.
                        If IsSRC63 = True Then PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2)) Else PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(3))
                        If Not Trim(HUID) = "" Then PrintLine(1, Chr(27) & "! HUID : " & Trim(HUID) & Chr(27) & "!" & Chr(2))
                        If Val(PSTot) > 0 Then PrintLine(1, "[PS] " & Format(Val(PSTot), "0.000"))
                        ' The footer shows the group's summed Tax and TagTotal, which is the group
                        ' amount plus that tax. For example, 58000.00 plus 1740.00 tax prints
                        ' Total 59740.00.
                        StoneDesc(0) = LSet("Tax : ", 6)
                        StoneDesc(1) = RSet(Format(Val(TagTax), "0.00"), 11)
                        StoneDesc(2) = LSet(" Total : ", 9)
                        StoneDesc(3) = RSet(Format(Val(TagTotal), "0.00"), 11)
                        PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(3))
                        ' Resets the per-group values so the current row starts a fresh group.
                        ' PSTot and HUID are not cleared here and keep their values until the next
                        ' metal row replaces them.
                        AllTagId = "" : PCs = 0 : ItmName = "" : AmtTot = 0 : TagTax = 0 : TagTotal = 0
                        ' StName and RemText still hold the finished group's salesperson and
                        ' stock-days text, because they are reassigned only after this flush.
                        ' Moving those assignments above the flush would label the old group with
                        ' the new row's data.
                        PrintLine(1, "[E-" & StName & "]" & RemText)
                        PrintLine(1, "")
                        ' Counts flushed groups in spr, starting from 1. On the 10th, 20th, 30th
                        ' flush inside the loop, a centred "Continue..." and blank lines are
                        ' inserted, and the counter restarts. The final group printed after the
                        ' loop is not counted.
                        If spr >= 10 Then
                            PrintLine(1, "")
                            SndTmpName = "Continue..."
                            PrintLine(1, Space(Format(17 - (Len(Trim(SndTmpName)) / 2), "0")) & Chr(27) & "! " & Trim(SndTmpName) & Chr(27) & "!" & Chr(2))
                            PrintLine(1, "")
                            PrintLine(1, "")
                            PrintLine(1, "")
                            spr = 0
                        End If
                        spr = spr + 1
                    End If
                    RemKarat = .Item("Remarks", sr).Value & ""
                    ' StName is updated for every issue row, stone rows included, so the footer
                    ' names the salesperson of the group's last row.
                    StName = Trim(.Item("SalesSHName", sr).Value & "")
                    ' A blank StoneCalc marks a metal line. P, C and G mark stone lines, which
                    ' print a single compact row and add to the diamond or stone totals. Only
                    ' metal lines set the group's tag id, HUID, pieces and weight totals.
                    If Trim(.Item("StoneCalc", sr).Value & "") = "" Then
                        ' For metals G, D and P, the name is padded to 43 characters and the karat
                        ' to 4 inside brackets, which makes 49 characters. That matches the
                        ' 49-character width of the other branch, so the rate always starts in the
                        ' same column.
                        If UCase(.Item("Metal", sr).Value & "") = "G" Or UCase(.Item("Metal", sr).Value & "") = "D" Or UCase(.Item("Metal", sr).Value & "") = "P" Then
                            StoneDesc(0) = LSet(.Item("ItemName", sr).Value & "", 43) & "(" & LSet(.Item("KaratName", sr).Value & "", 4) & ")"
                        Else
                            StoneDesc(0) = LSet(.Item("ItemName", sr).Value & "", 49)
                        End If
                        StoneDesc(1) = RSet("@" & .Item("Rate", sr).Value & "", 8)
                        HUID = Trim(.Item("DealerTagID", sr).Value & "")
                        AllTagId = Trim(.Item("TagId", sr).Value & "")
                        RemText = ""
                        ' A non-zero StockDays becomes " (n)" after the salesperson on the group
                        ' footer, for example " (45)". RemText is cleared first so an earlier
                        ' item's days never carry over.
                        If Not Val(Trim(.Item("StockDays", sr).Value & "")) = 0 Then RemText = " (" & Val(Trim(.Item("StockDays", sr).Value & "")) & ")"
                        ' PSTot keeps only this row's PSWt, for the group's [PS] line, while
                        ' PSWtTot keeps the running sum over all metal rows.
                        PSTot = Val(.Item("PSWt", sr).Value & "")
                        PSWtTot = Val(PSWtTot) + Val(.Item("PSWt", sr).Value & "")
                        If Trim(AllTagId) = "" Then AllTagId = "[H]" & Trim(.Item("VendorName", sr).Value & "")
                        ' A No blanks AllTagId; otherwise it keeps the tag id or the vendor fallback.
                        If Not LNo Then AllTagId = ""
                        ItmName = Trim(.Item("TagTypeName", sr).Value & "")
                        PCs = Val(.Item("Pieces", sr).Value & "")
                        PcsTot = PcsTot + PCs
                        GWTTot = GWTTot + Val(.Item("GrsWeight", sr).Value & "")
                        NetTot = NetTot + Val(.Item("NetWeight", sr).Value & "")
                        PrintLine(1, StoneDesc(0) & StoneDesc(1))
                        StoneDesc(0) = LSet("Grs.Wt", 9)
                        ' A zero weight prints as blanks instead of 0.000. The same IIf pattern is
                        ' used for the other weight and charge columns.
                        StoneDesc(1) = RSet(IIf(Val(.Item("GrsWeight", sr).Value & "") = 0, "", Format(Val(.Item("GrsWeight", sr).Value & ""), "0.000")), 9)
                        PrintLine(1, StoneDesc(0) & StoneDesc(1))
                        If Val(.Item("LESSWEIGHT", sr).Value & "") > 0 Then
                            StoneDesc(0) = LSet("LessWt", 9)
                            StoneDesc(1) = RSet(IIf(Val(.Item("LESSWEIGHT", sr).Value & "") = 0, "", Format(Val(.Item("LESSWEIGHT", sr).Value & ""), "0.000")), 9)
                            PrintLine(1, StoneDesc(0) & StoneDesc(1))
                        End If
                        StoneDesc(0) = LSet("Net.Wt", 9)
                        StoneDesc(1) = RSet(IIf(Val(.Item("NetWeight", sr).Value & "") = 0, "", Format(Val(.Item("NetWeight", sr).Value & ""), "0.000")), 9)
                        StoneDesc(2) = RSet(IIf(Val(.Item("Wastage", sr).Value & "") = 0, "", Format(Val(.Item("Wastage", sr).Value & ""), "0.000")), 8)
                        StoneDesc(3) = RSet(IIf(Val(.Item("Making", sr).Value & "") + Val(.Item("HM", sr).Value & "") + Val(.Item("OTHERS", sr).Value & "") = 0, "", Format(Val(.Item("Making", sr).Value & "") + Val(.Item("HM", sr).Value & "") + Val(.Item("OTHERS", sr).Value & ""), "0")), 8)
                        StoneDesc(3) = LSet("", 11)
                        ' The making charge label uses the first non-zero of MCPCS, MCGM, MCFIX
                        ' and MCPER, in that order, and appends "%" only for MCPER. For example,
                        ' MCPCS 0 and MCGM 450 prints "@450.00". With Making at 0, the column
                        ' stays blank.
                        If Not Val(.Item("Making", sr).Value & "") = 0 Then
                            If Not Val(.Item("MCPCS", sr).Value & "") = 0 Then
                                StoneDesc(3) = RSet("@" & Format((Val(.Item("MCPCS", sr).Value & "")), "0.00"), 11)
                            ElseIf Not Val(.Item("MCGM", sr).Value & "") = 0 Then
                                StoneDesc(3) = RSet("@" & Format((Val(.Item("MCGM", sr).Value & "")), "0.00"), 11)
                            ElseIf Not Val(.Item("MCFIX", sr).Value & "") = 0 Then
                                StoneDesc(3) = RSet("@" & Format((Val(.Item("MCFIX", sr).Value & "")), "0.00"), 11)
                            ElseIf Not Val(.Item("MCPER", sr).Value & "") = 0 Then
                                StoneDesc(3) = RSet("@" & Format((Val(.Item("MCPER", sr).Value & "")), "0.00") & "%", 11)
                            End If
                        End If
                        StoneDesc(4) = RSet(IIf(Val(.Item("Amount", sr).Value & "") - Val(.Item("StoneAmt", sr).Value & "") - Val(.Item("DiamondAmt", sr).Value & "") - Val(.Item("Making", sr).Value & "") - Val(.Item("HM", sr).Value & "") - Val(.Item("OTHERS", sr).Value & "") = 0, "", Format(Val(.Item("Amount", sr).Value & "") - Val(.Item("StoneAmt", sr).Value & "") - Val(.Item("DiamondAmt", sr).Value & "") - Val(.Item("Making", sr).Value & "") - Val(.Item("HM", sr).Value & "") - Val(.Item("OTHERS", sr).Value & ""), "0.00")), 11)
                        PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(3))
                        ' The hallmark basis label follows the same first-non-zero order (per
                        ' piece, per gram, fixed, percent), and the HM amount goes in the last
                        ' column. A fixed charge prints no rate.
                        If Not Val(.Item("HM", sr).Value & "") = 0 Then
                            StoneDesc(0) = LSet("Hallmark", 9)
                            If Not Val(.Item("HMPCS", sr).Value & "") = 0 Then
                                StoneDesc(1) = RSet("PER PCS", 9)
                                StoneDesc(2) = RSet(IIf(Val(.Item("HMPCS", sr).Value & "") = 0, "", Format(Val(.Item("HMPCS", sr).Value & ""), "0.00")), 8)
                            ElseIf Not Val(.Item("HMGM", sr).Value & "") = 0 Then
                                StoneDesc(1) = RSet("PER GM", 9)
                                StoneDesc(2) = RSet(IIf(Val(.Item("HMGM", sr).Value & "") = 0, "", Format(Val(.Item("HMGM", sr).Value & ""), "0.00")), 8)
                            ElseIf Not Val(.Item("HMFIX", sr).Value & "") = 0 Then
                                StoneDesc(1) = RSet("FIX", 9)
                                StoneDesc(2) = ""
                            ElseIf Not Val(.Item("HMPER", sr).Value & "") = 0 Then
                                StoneDesc(1) = RSet("HM %", 9)
                                StoneDesc(2) = RSet(IIf(Val(.Item("HMPER", sr).Value & "") = 0, "", Format(Val(.Item("HMPER", sr).Value & ""), "0.00")), 8)
                            Else
                                StoneDesc(1) = RSet("", 9)
                                StoneDesc(2) = RSet("", 9)
                            End If
                            StoneDesc(4) = RSet(IIf(Val(.Item("HM", sr).Value & "") = 0, "", Format(Val(.Item("HM", sr).Value & ""), "0.00")), 11)
                            If UCase(Trim(.Item("Metal", sr).Value & "")) = "G" Then
                                ' Gold items with gross weight above 0 and below 2 g skip the
                                ' hallmark line, for example 1.5 g. At 2.000 g or more the line is
                                ' printed. HM is still added to HMTot for every issue row.
                                If Val(.Item("GrsWeight", sr).Value & "") > 0 And Val(.Item("GrsWeight", sr).Value & "") < 2 Then
                                Else
                                    PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(4))
                                End If
                            Else
                                PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(4))
                            End If
                        End If
                        If Not Val(.Item("OTHERS", sr).Value & "") = 0 Then
                            StoneDesc(0) = LSet("OTHERS", 9)
                            StoneDesc(1) = RSet("", 9)
                            StoneDesc(2) = RSet("", 9)
                            StoneDesc(4) = RSet(IIf(Val(.Item("OTHERS", sr).Value & "") = 0, "", Format(Val(.Item("OTHERS", sr).Value & ""), "0.00")), 11)
                            PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(4))
                        End If
                        ' The row amount added to AmtTot and StoneTot is Amount minus StoneAmt and
                        ' DiamondAmt, with making and hallmark left in. For example, 60000 - 2000
                        ' - 0 gives 58000.00. Stone value is counted from the separate stone rows
                        ' instead.
                        StoneDesc(4) = RSet(IIf(Val(.Item("Amount", sr).Value & "") - Val(.Item("StoneAmt", sr).Value & "") - Val(.Item("DiamondAmt", sr).Value & "") = 0, "", Format(Val(.Item("Amount", sr).Value & "") - Val(.Item("StoneAmt", sr).Value & "") - Val(.Item("DiamondAmt", sr).Value & ""), "0.00")), 11)
                    ElseIf Trim(.Item("StoneCalc", sr).Value & "") = "P" Then
                        StoneDesc(0) = LSet(.Item("ItemName", sr).Value & "", 9)
                        ' IGI CHARGES rows leave the weight and rate columns empty and show only
                        ' the amount.
                        If UCase(Trim(.Item("ItemName", sr).Value & "")) = "IGI CHARGES" Then
                            StoneDesc(1) = RSet("", 9)
                            StoneDesc(2) = RSet("", 8)
                        ElseIf Not Val(.Item("stnwt", sr).Value & "") = 0 Then
                            StoneDesc(1) = RSet("G" & Format(Val(.Item("stnwt", sr).Value & ""), "0.000"), 9)
                            ' With a stone weight present, the second column shows pieces to one
                            ' decimal, or the rate when pieces are zero.
                            StoneDesc(2) = RSet(IIf(Val(.Item("Pieces", sr).Value & "") = 0, IIf(Val(.Item("Rate", sr).Value & "") = 0, "", Format(Val(.Item("Rate", sr).Value & ""), "0.00")), Format(Val(.Item("Pieces", sr).Value & ""), "0.0")), 8)
                        Else
                            StoneDesc(1) = RSet(IIf(Val(.Item("Pieces", sr).Value & "") = 0, IIf(Val(.Item("stnwt", sr).Value & "") = 0, "", "G" & Format(Val(.Item("stnwt", sr).Value & ""), "0.000")), Format(Val(.Item("Pieces", sr).Value & ""), "0.0")), 9)
                            StoneDesc(2) = RSet(IIf(Val(.Item("Rate", sr).Value & "") = 0, "", Format(Val(.Item("Rate", sr).Value & ""), "0")), 8)
                        End If
                        StoneDesc(4) = RSet(IIf(Val(.Item("Amount", sr).Value & "") = 0, "", Format(Val(.Item("Amount", sr).Value & ""), "0.00")), 11)
                        ' Rows with DiaStone "D" add to DcaTtot and all others to SaldcaTtot. Each
                        ' amount is formatted to two decimals and parsed back, so the sums use the
                        ' printed values.
                        If UCase(Trim(.Item("DiaStone", sr).Value & "")) = "D" Then
                            DcaTtot = Val(DcaTtot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00"))
                        Else
                            SaldcaTtot = Val(SaldcaTtot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00"))
                        End If
                        PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(4))
                    ElseIf Trim(.Item("StoneCalc", sr).Value & "") = "C" Then
                        StoneDesc(0) = LSet(.Item("ItemName", sr).Value & "", 9)
                        StoneDesc(1) = RSet("", 9)
                        StoneDesc(2) = RSet("", 8)
                        StoneDesc(4) = RSet(IIf(Val(.Item("Amount", sr).Value & "") = 0, "", Format(Val(.Item("Amount", sr).Value & ""), "0.00")), 11)
                        PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(4))
                        ' A second line shows pieces and carat weight (for example "Pcs 12 Ct
                        ' 0.450") padded to 18 characters, then the rate. Diamond carats from C
                        ' rows are summed in dcatval for the Tot.DCt line.
                        PrintLine(1, LSet(IIf(Val(.Item("Pieces", sr).Value & "") = 0, "", "Pcs " & Val(.Item("Pieces", sr).Value & "") & " ") & IIf(Val(.Item("DiaWtCt", sr).Value & "") = 0, "", "Ct " & Format(Val(.Item("DiaWtCt", sr).Value & ""), "0.000")), 18) & RSet(IIf(Val(.Item("Rate", sr).Value & "") = 0, "", Format(Val(.Item("Rate", sr).Value & ""), "0")), 8))
                        If UCase(Trim(.Item("DiaStone", sr).Value & "")) = "D" Then
                            DcaTtot = Val(DcaTtot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00"))
                            dcatval = dcatval + Val(Format(Val(.Item("DiaWtCt", sr).Value & ""), "0.000"))
                        Else
                            SaldcaTtot = Val(SaldcaTtot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00"))
                        End If
                    ElseIf Trim(.Item("StoneCalc", sr).Value & "") = "G" Then
                        StoneDesc(0) = LSet(.Item("ItemName", sr).Value & "", 9)
                        StoneDesc(1) = RSet(IIf(Val(.Item("stnwt", sr).Value & "") = 0, "", "G" & Format(Val(.Item("stnwt", sr).Value & ""), "0.000")), 9)
                        StoneDesc(2) = RSet(IIf(Val(.Item("Rate", sr).Value & "") = 0, "", Format(Val(.Item("Rate", sr).Value & ""), "0")), 8)
                        StoneDesc(4) = RSet(IIf(Val(.Item("Amount", sr).Value & "") = 0, "", Format(Val(.Item("Amount", sr).Value & ""), "0.00")), 11)
                        PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(4))
                        If UCase(Trim(.Item("DiaStone", sr).Value & "")) = "D" Then
                            DcaTtot = Val(DcaTtot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00"))
                        Else
                            SaldcaTtot = Val(SaldcaTtot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00"))
                        End If
                    End If
                    ' Val parses StoneDesc(4), the padded text printed for this row, so totals
                    ' match the slip exactly. A zero amount was printed as blanks and parses as 0.
                    ' TagTotal is recomputed on every row, so it always equals the group amount
                    ' plus its tax so far.
                    AmtTot = Val(AmtTot) + Val(StoneDesc(4))
                    TagTax = Val(TagTax) + Val(.Item("Tax", sr).Value & "")
                    TagTotal = AmtTot + TagTax
                    StoneTot = Val(StoneTot) + Val(StoneDesc(4))
                    ' CstTot sums the tax of all issue rows and is later split into CGST and SGST.
                    ' NLWtTot, HMTot, MakingTot and OtherTot feed the sales return settlement.
                    CstTot = Val(CstTot) + Val(.Item("Tax", sr).Value & "")
                    NLWtTot = Val(NLWtTot) + Val(.Item("Wastage", sr).Value & "")
                    HMTot = Val(HMTot) + Val(.Item("HM", sr).Value & "")
                    MakingTot = Val(MakingTot) + Val(.Item("Making", sr).Value & "")
                    OtherTot = Val(OtherTot) + Val(.Item("Others", sr).Value & "")
                    i = Val(.Item("StoneLine", sr).Value & "")
                End If
            Next
            ' Flushes the last open group with the same layout used inside the loop, then adds
            ' Tot.GWt and, when diamond carats were counted, Tot.DCt.
            StoneDesc(0) = LSet(AllTagId, 37)
            StoneDesc(1) = RSet(PCs, 9)
            StoneDesc(2) = LSet(" Pcs", 9)
            StoneDesc(3) = RSet(Format(Val(AmtTot), "0.00"), 11)
            ' The group is printed only if something is pending: an amount, pieces, an item type
            ' name or a tag id.
            If Not Val(AmtTot) = 0 Or Not Val(PCs) = 0 Or Not Trim(ItmName) = "" Or Not Trim(AllTagId) = "" Then
                If IsSRC63 = True Then
                    PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2))
                Else
                    PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(3))
                End If
                If Not Trim(HUID) = "" Then PrintLine(1, Chr(27) & "! HUID : " & Trim(HUID) & Chr(27) & "!" & Chr(2))
                If Val(PSTot) > 0 Then PrintLine(1, "[PS] " & Format(Val(PSTot), "0.000"))
                StoneDesc(0) = LSet("Tax : ", 6)
                StoneDesc(1) = RSet(Format(Val(TagTax), "0.00"), 11)
                StoneDesc(2) = LSet(" Total : ", 9)
                StoneDesc(3) = RSet(Format(Val(TagTotal), "0.00"), 11)
                PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(3))
                TagTax = 0 : TagTotal = 0
                PrintLine(1, "[E-" & StName & "]" & RemText)
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(GWTTot), "0.000"), 9))
                If Not Val(dcatval) = 0 Then
                    PrintLine(1, LSet("Tot.DCt :", 9) & RSet(Format(Val(dcatval), "0.000"), 9))
                Else
                    PrintLine(1, "")
                End If
                PrintLine(1, "------------------------------------------------------------------")
            ElseIf Not Val(GWTTot) = 0 Or Not Val(PcsTot) = 0 Or Not Trim(StoneTot) = 0 Then
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(GWTTot), "0.000"), 9))
                If Not Val(dcatval) = 0 Then
                    PrintLine(1, LSet("Tot.DCt :", 9) & RSet(Format(Val(dcatval), "0.000"), 9))
                Else
                    PrintLine(1, "")
                End If
                PrintLine(1, "------------------------------------------------------------------")
            End If
            AllTagId = "" : PCs = 0 : ItmName = "" : AmtTot = 0
            ''Print the Total Value
            StoneDesc(0) = LSet("Tot.Wt", 9)
            ' A zero net weight prints the word "Total" in the weight column. PcsTot and StoneTot
            ' fill the piece and amount columns; the amount column is dropped in the sales return
            ' layout.
            StoneDesc(1) = RSet(IIf(Val(NetTot) = 0, "Total", Format(Val(NetTot), "0.000")), 9)
            StoneDesc(2) = RSet(PcsTot, 8)
            StoneDesc(3) = RSet(Format(Val(StoneTot), "0.00"), 40)

            If Not Val(GWTTot) = 0 Or Not Val(PcsTot) = 0 Or Not Trim(StoneTot) = 0 Then
                If IsSRC63 = True Then
                    PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2))
                Else
                    PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(3))
                End If
                PrintLine(1, "")
                PrintLine(1, "------------------------------------------------------------------")
            End If

            ' GST is shown only when issue rows carry tax and the sales return layout is off. The
            ' summed tax is halved into equal CGST and SGST lines: CstTot 1500.50 prints 750.25 on
            ' each.
            If Not Val(CstTot) = 0 And Not IsSRC63 Then
                ' The rate appears only when every issue row had the same TaxPer (vline False) and
                ' it is non-zero. A TaxPer of 3 prints "CGST 1.5%".
                If Not vline And Not Val(Layw) = 0 Then
                    StoneDesc(0) = LSet("CGST " & Val(Layw) / 2 & "% ", 25)
                Else
                    StoneDesc(0) = LSet("CGST ", 25)
                End If
                StoneDesc(1) = RSet("", 1)
                StoneDesc(3) = RSet(Format(Val(CstTot) / 2, "0.00"), 40)
                PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(3))
                If Not vline And Not Val(Layw) = 0 Then
                    StoneDesc(0) = LSet("SGST " & Val(Layw) / 2 & "% ", 25)
                Else
                    StoneDesc(0) = LSet("SGST ", 25)
                End If
                StoneDesc(1) = RSet("", 1)
                StoneDesc(3) = RSet(Format(Val(CstTot) / 2, "0.00"), 40)
                PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(3))
                StoneDesc(0) = LSet("TOTAL", 17)
                StoneDesc(1) = RSet("", 9)
                RoundAmt = 0
                ' Rounds amount plus tax to a whole number with Format "0". For example, 50000 +
                ' 1500.40 = 51500.40 rounds to 51500, and "Round Off -0.40" is printed. No Round
                ' Off line appears when the sum is already whole.
                RoundAmt = CDbl(Format(Val(CstTot) + Val(StoneTot), "0"))
                If Not RoundAmt = Val(CstTot) + Val(StoneTot) Then
                    PrintLine(1, LSet("Round Off", 26) & RSet(Format(RoundAmt - (Val(CstTot) + Val(StoneTot)), "0.00"), 40))
                End If
                ' From here on StoneTot holds the rounded total including GST. Without the GST
                ' block it keeps the pre-tax sum. BALANCE and Remaining both use whichever value
                ' it holds.
                StoneTot = RoundAmt
                StoneDesc(3) = RSet(Format(Val(StoneTot), "0.00"), 40)
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(3))
            End If

            RemKarat = "" : i = 0
            ' Second pass: receipt rows only. RemKarat and i are reset beforehand so grouping
            ' starts fresh.
            For sr = 0 To .RowCount - 2
                If UCase(Trim(.Item("RecIss", sr).Value & "")) = "R" Then
                    ' The heading is printed before the first receipt row, while PurAmtTot and
                    ' SRAmtTot are still 0 and there are sale lines.
                    ' Its text follows isSalesReturn (any SR row in the grid), not this row's
                    ' BillType.
                    If Not Val(StoneTot) = 0 And PurAmtTot = 0 And SRAmtTot = 0 Then
                        PrintLine(1, "")
                        If isSalesReturn Then
                            PrintLine(1, "SALES RETURN")
                        Else
                            PrintLine(1, "PURCHASE")
                        End If
                        PrintLine(1, "------------------------------------------------------------------")
                        PrintLine(1, "DESC/WEIGHT" & Space(30) & "PURITY" & Space(13) & "AMOUNT")
                        PrintLine(1, "------------------------------------------------------------------")
                    End If
                    ' Closes a receipt group when StoneLine changes. Its footer shows only pieces,
                    ' the group amount and the salesperson.
                    If (Val(.Item("StoneLine", sr).Value & "") <> i) And i <> 0 Then
                        StoneDesc(0) = LSet("", 17)
                        StoneDesc(1) = RSet(PurPcs, 9)
                        StoneDesc(2) = RSet("", 9)
                        StoneDesc(3) = RSet(Format(Val(PurAmt), "0.00"), 31)
                        PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(3))
                        PrintLine(1, "[E-" & StName & "]")
                        PurTagId = "" : PurPcs = 0 : PurityText = "" : PurAmt = 0
                        PrintLine(1, "")
                    End If
                    ' In the sales return layout, SR rows describe themselves by Remarks alone.
                    ' Every other receipt row prefixes StockType and a dash.
                    If UCase(Trim(.Item("BillType", sr).Value & "")) = "SR" And IsSRC63 Then
                        RemKarat = .Item("Remarks", sr).Value & ""
                    Else
                        RemKarat = Trim(.Item("StockType", sr).Value & "") & "-" & .Item("Remarks", sr).Value & ""
                    End If
                    StName = Trim(.Item("SalesSHName", sr).Value & "")
                    If Trim(.Item("StoneCalc", sr).Value & "") = "" Then
                        If UCase(Trim(.Item("BillType", sr).Value & "")) = "SR" And IsSRC63 Then
                            StoneDesc(0) = LSet(IIf(Trim(.Item("ItemName", sr).Value & "") = "", .Item("StockType", sr).Value & "", Trim(.Item("ItemName", sr).Value & "")), 39)
                        Else
                            StoneDesc(0) = LSet(IIf(Trim(RemKarat) = "", IIf(Trim(.Item("ItemName", sr).Value & "") = "", .Item("StockType", sr).Value & "", Trim(.Item("ItemName", sr).Value & "") = ""), RemKarat), 39)
                        End If
                        StoneDesc(1) = LSet("@" & .Item("Rate", sr).Value & "", 10)
                        ' The receipt tag id follows the same Yes/No answer as the sale lines. It
                        ' is kept only so the final flush can tell whether a group is pending.
                        If Not LNo Then PurTagId = "" Else PurTagId = Trim(.Item("TagId", sr).Value & "")
                        ' Worn out silver at purity 100 prints no purity. Otherwise the purity is
                        ' printed with a percent sign, for example 91.6 becomes "91.6%".
                        If Trim(.Item("StockType", sr).Value & "") = "WORN OUT SILVER" Then
                            If Val(Trim(.Item("Purity", sr).Value & "")) = 100 Then PurityText = "" Else PurityText = Val(Trim(.Item("Purity", sr).Value & "")) & "%"
                        Else
                            PurityText = Val(Trim(.Item("Purity", sr).Value & "")) & "%"
                        End If
                        ' SR rows in the sales return layout go to the SR counters. SRRateTot
                        ' keeps the last such row's rate rather than a sum, and it is used as the
                        ' settlement rate below. All other receipt rows go to the purchase
                        ' counters.
                        If UCase(Trim(.Item("BillType", sr).Value & "")) = "SR" And IsSRC63 Then
                            SRRateTot = Val(.Item("Rate", sr).Value & "")
                            SRPcs = Val(.Item("Pieces", sr).Value & "")
                            SRPcsTot = SRPcsTot + SRPcs
                            SRGWTTot = SRGWTTot + Val(.Item("GrsWeight", sr).Value & "")
                            SRNetTot = SRNetTot + Val(Format(Val(.Item("NetWeight", sr).Value & ""), "0.000"))
                        Else
                            PurPcs = Val(.Item("Pieces", sr).Value & "")
                            PurPcsTot = PurPcsTot + PurPcs
                            PurGWTTot = PurGWTTot + Val(.Item("GrsWeight", sr).Value & "")
                            PurNetTot = PurNetTot + Val(Format(Val(.Item("NetWeight", sr).Value & ""), "0.000"))
                        End If
                        PrintLine(1, StoneDesc(0) & RSet(PurityText, 8))
                        If UCase(Trim(.Item("BillType", sr).Value & "")) = "SR" And IsSRC63 Then
                            If Not Trim(RemKarat) = "" Then PrintLine(1, LSet(RemKarat, 37))
                        End If
                        StoneDesc(0) = RSet("", 8)
                        StoneDesc(1) = RSet(IIf(Val(.Item("GrsWeight", sr).Value & "") = 0, "", Format(Val(.Item("GrsWeight", sr).Value & ""), "0.000")), 9)
                        ' For these company codes, the third column shows the wastage weight, or
                        ' the less weight when wastage is zero.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or
                            UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or
                            UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or
                            UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            StoneDesc(2) = RSet(IIf(Val(.Item("Wastage", sr).Value & "") = 0, "", Format(Val(.Item("Wastage", sr).Value & ""), "0.000")), 9)
                            If Trim(StoneDesc(2)) = "" Then StoneDesc(2) = RSet(IIf(Val(.Item("LESSWEIGHT", sr).Value & "") = 0, "", Format(Val(.Item("LESSWEIGHT", sr).Value & ""), "0.000")), 9)
                        ElseIf UCase(Trim(.Item("BillType", sr).Value & "")) = "SR" And IsSRC63 Then
                            StoneDesc(2) = RSet(IIf(Val(.Item("Wastage", sr).Value & "") = 0, "", Format(Val(.Item("Wastage", sr).Value & ""), "0.000")), 9)
                        ElseIf Not Val(.Item("WasPer", sr).Value & "") = 0 Then
                            StoneDesc(2) = RSet(.Item("WasPer", sr).Value & "%", 9)
                        Else
                            StoneDesc(2) = RSet(IIf(Val(.Item("Wastage", sr).Value & "") = 0, "", Format(Val(.Item("Wastage", sr).Value & ""), "0.000")), 9)
                        End If
                        StoneDesc(3) = RSet(IIf(Val(.Item("Making", sr).Value & "") + Val(.Item("HM", sr).Value & "") + Val(.Item("OTHERS", sr).Value & "") = 0, "", Format(Val(.Item("Making", sr).Value & "") + Val(.Item("HM", sr).Value & "") + Val(.Item("OTHERS", sr).Value & ""), "0")), 8)
                        ' The column after wastage ends up holding the net weight, and the rate is
                        ' right-aligned in 21 characters after it.
                        StoneDesc(3) = RSet(IIf(Val(.Item("NetWeight", sr).Value & "") = 0, "", Format(Val(.Item("NetWeight", sr).Value & ""), "0.000")), 8)
                        StoneDesc(4) = RSet("@" & .Item("Rate", sr).Value & "", 21)
                        PrintLine(1, StoneDesc(1) & StoneDesc(2) & StoneDesc(3) & StoneDesc(4))
                        ' As on the sale side, the receipt amount excludes StoneAmt and
                        ' DiamondAmt, so stones are counted only from their own rows.
                        StoneDesc(4) = RSet(IIf(Val(.Item("Amount", sr).Value & "") - Val(.Item("StoneAmt", sr).Value & "") - Val(.Item("DiamondAmt", sr).Value & "") = 0, "", Format(Val(.Item("Amount", sr).Value & "") - Val(.Item("StoneAmt", sr).Value & "") - Val(.Item("DiamondAmt", sr).Value & ""), "0.00")), 11)
                    ElseIf Trim(.Item("StoneCalc", sr).Value & "") = "P" Then
                        StoneDesc(0) = LSet(.Item("ItemName", sr).Value & "", 9)
                        StoneDesc(1) = RSet(IIf(Val(.Item("Pieces", sr).Value & "") = 0, "", Format(Val(.Item("Pieces", sr).Value & ""), "0.0")), 9)
                        StoneDesc(2) = RSet(IIf(Val(.Item("Rate", sr).Value & "") = 0, "", Format(Val(.Item("Rate", sr).Value & ""), "0")), 8)
                        StoneDesc(4) = RSet(IIf(Val(.Item("Amount", sr).Value & "") = 0, "", Format(Val(.Item("Amount", sr).Value & ""), "0.00")), 31)
                        PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(4))
                        If UCase(Trim(.Item("DiaStone", sr).Value & "")) = "D" Then
                            ' Diamond and other stone amounts are split, and further split between
                            ' the SR counters and the purchase counters by the same BillType and
                            ' layout test.
                            If UCase(Trim(.Item("BillType", sr).Value & "")) = "SR" And IsSRC63 Then SRDcaTot = Val(SRDcaTot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00")) Else PurDcaTot = Val(PurDcaTot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00"))
                        Else
                            If UCase(Trim(.Item("BillType", sr).Value & "")) = "SR" And IsSRC63 Then SRStnTot = Val(SRStnTot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00")) Else PurStnTot = Val(PurStnTot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00"))
                        End If
                    ElseIf Trim(.Item("StoneCalc", sr).Value & "") = "C" Then
                        StoneDesc(0) = LSet(.Item("ItemName", sr).Value & "", 9)
                        StoneDesc(1) = RSet("", 9)
                        StoneDesc(2) = RSet("", 8)
                        StoneDesc(4) = RSet(IIf(Val(.Item("Amount", sr).Value & "") = 0, "", Format(Val(.Item("Amount", sr).Value & ""), "0.00")), 31)
                        PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(4))
                        PrintLine(1, LSet(IIf(Val(.Item("Pieces", sr).Value & "") = 0, "", "Pcs " & Val(.Item("Pieces", sr).Value & "") & " ") & IIf(Val(.Item("DiaWtCt", sr).Value & "") = 0, "", "Ct " & Format(Val(.Item("DiaWtCt", sr).Value & ""), "0.000")), 18) & RSet(IIf(Val(.Item("Rate", sr).Value & "") = 0, "", Format(Val(.Item("Rate", sr).Value & ""), "0")), 8))
                        If UCase(Trim(.Item("DiaStone", sr).Value & "")) = "D" Then
                            If UCase(Trim(.Item("BillType", sr).Value & "")) = "SR" And IsSRC63 Then SRDcaTot = Val(SRDcaTot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00")) Else PurDcaTot = Val(PurDcaTot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00"))
                        Else
                            If UCase(Trim(.Item("BillType", sr).Value & "")) = "SR" And IsSRC63 Then SRStnTot = Val(SRStnTot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00")) Else PurStnTot = Val(PurStnTot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00"))
                        End If
                    ElseIf Trim(.Item("StoneCalc", sr).Value & "") = "G" Then
                        StoneDesc(0) = LSet(.Item("ItemName", sr).Value & "", 9)
                        StoneDesc(1) = RSet(IIf(Val(.Item("StnWt", sr).Value & "") = 0, "", "G" & Format(Val(.Item("StnWt", sr).Value & ""), "0.000")), 9)
                        StoneDesc(2) = RSet(IIf(Val(.Item("Rate", sr).Value & "") = 0, "", Format(Val(.Item("Rate", sr).Value & ""), "0")), 8)
                        StoneDesc(4) = RSet(IIf(Val(.Item("Amount", sr).Value & "") = 0, "", Format(Val(.Item("Amount", sr).Value & ""), "0.00")), 31)
                        PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(4))
                        If UCase(Trim(.Item("DiaStone", sr).Value & "")) = "D" Then
                            If UCase(Trim(.Item("BillType", sr).Value & "")) = "SR" And IsSRC63 Then SRDcaTot = Val(SRDcaTot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00")) Else PurDcaTot = Val(PurDcaTot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00"))
                        Else
                            If UCase(Trim(.Item("BillType", sr).Value & "")) = "SR" And IsSRC63 Then SRStnTot = Val(SRStnTot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00")) Else PurStnTot = Val(PurStnTot) + Val(Format(Val(.Item("Amount", sr).Value & ""), "0.00"))
                        End If
                    End If
                    ' The summed amount, tax, wastage and charges go to either the SR or the
                    ' purchase set. Only the purchase set reduces BALANCE and Remaining, while the
                    ' SR set is used by the weight settlement.
                    If UCase(Trim(.Item("BillType", sr).Value & "")) = "SR" And IsSRC63 Then
                        SRAmt = Val(SRAmt) + Val(StoneDesc(4))
                        SRAmtTot = Val(SRAmtTot) + Val(StoneDesc(4))
                        SRTaxTot = Val(SRTaxTot) + Val(.Item("Tax", sr).Value & "")
                        SRNLWtTot = Val(SRNLWtTot) + Val(.Item("Wastage", sr).Value & "")
                        SRHMTot = Val(SRHMTot) + Val(.Item("HM", sr).Value & "")
                        SRMakingTot = Val(SRMakingTot) + Val(.Item("Making", sr).Value & "")
                        SROtherTot = Val(SROtherTot) + Val(.Item("Others", sr).Value & "")
                    Else
                        PurAmt = Val(PurAmt) + Val(StoneDesc(4))
                        PurAmtTot = Val(PurAmtTot) + Val(StoneDesc(4))
                        PurTaxTot = Val(PurTaxTot) + Val(.Item("Tax", sr).Value & "")
                        PurNLWtTot = Val(PurNLWtTot) + Val(.Item("Wastage", sr).Value & "")
                        PurHMTot = Val(PurHMTot) + Val(.Item("HM", sr).Value & "")
                        PurMakingTot = Val(PurMakingTot) + Val(.Item("Making", sr).Value & "")
                        PurOtherTot = Val(PurOtherTot) + Val(.Item("Others", sr).Value & "")
                    End If
                    i = Val(.Item("StoneLine", sr).Value & "")
                End If
            Next
            ' Flushes the last receipt group if anything is pending. It is checked with pieces,
            ' amount, purity text or tag id.
            StoneDesc(0) = LSet("", 17)
            StoneDesc(1) = RSet(PurPcs, 9)
            StoneDesc(2) = RSet("", 9)
            StoneDesc(3) = RSet(Format(Val(PurAmt), "0.00"), 31)
            If Not Val(PurAmt) = 0 Or Not Val(PurPcs) = 0 Or Not Trim(PurityText) = "" Or Not Trim(PurTagId) = "" Then
                PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(2) & StoneDesc(3))
                PrintLine(1, "[E-" & StName & "]")
                PrintLine(1, "------------------------------------------------------------------")
            End If
            PurTagId = "" : PurPcs = 0 : PurityText = "" : PurAmt = 0
            StoneDesc(0) = LSet("Total", 28)
            ' The receipt total line prints gross weight, net weight, pieces and amount, in that
            ' order. A zero weight shows the word "Total".
            StoneDesc(0) = RSet(IIf(Val(PurGWTTot) = 0, "Total", Format(Val(PurGWTTot), "0.000")), 9)
            StoneDesc(2) = RSet(IIf(Val(PurNetTot) = 0, "Total", Format(Val(PurNetTot), "0.000")), 9)
            StoneDesc(1) = RSet(PurPcsTot, 8)
            StoneDesc(3) = RSet(Format(Val(PurAmtTot), "0.00"), 40)
            If Not Val(PurGWTTot) = 0 Or Not Val(PurPcsTot) = 0 Or Not Trim(PurAmtTot) = 0 Then
                PrintLine(1, StoneDesc(0) & StoneDesc(2) & StoneDesc(1) & StoneDesc(3))
            End If
            StoneDesc(2) = ""
            ' VatPer is 0 from its declaration and is not changed in this method, so the label
            ' reads "CGST 1.5% SGST 1.5%" unless it equals 12. The combined purchase tax is
            ' printed, then purchase amount plus tax.
            If Not Val(PurTaxTot) = 0 Then
                If VatPer = 12 Then
                    StoneDesc(0) = LSet("CGST 6%  SGST 6%", 25)
                Else
                    StoneDesc(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If
                StoneDesc(1) = RSet("", 1)
                StoneDesc(3) = RSet(Format(PurTaxTot, "0.00"), 40)
                PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(3))
                StoneDesc(0) = LSet("", 17)
                StoneDesc(1) = RSet("", 9)
                StoneDesc(3) = RSet(Format(PurTaxTot + Val(PurAmtTot), "0.00"), 40)
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(3))
            End If
            ' BALANCE appears only when both sale and purchase amounts are non-zero. It is
            ' StoneTot - (PurTaxTot + PurAmtTot): for example, 51500 - (20000 + 0) = 31500.00.
            If Not Val(PurAmtTot) = 0 And Not Val(StoneTot) = 0 Then
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "") : PrintLine(1, "")
                StoneDesc(0) = LSet("BALANCE", 17)
                StoneDesc(1) = RSet("", 9)
                StoneDesc(3) = RSet(Format(Val(Val(StoneTot)) - Val(PurTaxTot + Val(PurAmtTot)), "0.00"), 40)
                PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(3))
            End If

            ' The order number is taken from the first row with one, and it is printed with the
            ' advance; a zero advance prints as blanks.
            If Not Trim(OrdNo) = "" Then
                PrintLine(1, "------------------------------------------------------------------")
                StoneDesc(0) = LSet(Trim(OrdNo), 17)
                StoneDesc(1) = RSet("", 9)
                StoneDesc(3) = RSet(IIf(Val(Advance) = 0, "", Format(Val(Advance), "0.00")), 40)
                PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(3))
            End If
            ' Remaining subtracts the purchase total and the advance from StoneTot, for example
            ' 51500 - 20000 - 5000 = 26500.00. It prints whenever an advance exists, even with no
            ' purchase.
            If Not Val(Advance) = 0 Then
                PrintLine(1, "------------------------------------------------------------------")
                StoneDesc(0) = LSet("Remaining", 17)
                StoneDesc(1) = RSet("", 9)
                StoneDesc(3) = RSet(Format(Val(Val(StoneTot)) - Val(PurTaxTot + Val(PurAmtTot) + Val(Advance)), "0.00"), 40)
                PrintLine(1, StoneDesc(0) & StoneDesc(1) & StoneDesc(3))
            End If

            ' The sales return settlement nets sale weight plus wastage against returned weight
            ' plus wastage. For example, (10.000 + 1.200) - (8.000 + 0) = 3.200. Each side is
            ' rounded to three decimals before subtracting.
            If IsSRC63 = True Then
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "Sal Weight : " & RSet(Format(Val(GWTTot), "0.000"), 14))
                PrintLine(1, "SR  Weight : " & RSet(Format(Val(SRGWTTot), "0.000"), 14))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "Bal Weight : " & RSet(Format(Val(Format(Val(GWTTot), "0.000")) - Val(Format(Val(SRGWTTot), "0.000")), "0.000"), 14))
                PrintLine(1, "Sal Wastage: " & RSet(Format(Val(NLWtTot), "0.000"), 14))
                PrintLine(1, "SR  Wastage: " & RSet(Format(Val(SRNLWtTot), "0.000"), 14))
                PrintLine(1, "Calc Weight: " & RSet(Format(Val(Format(Val(GWTTot) + Val(NLWtTot), "0.000")) - Val(Format(Val(SRGWTTot) + Val(SRNLWtTot), "0.000")), "0.000"), 14))
                binval = 0
                ' If the sale side is heavier, the rate is row 0's gold rate. Otherwise it is the
                ' last SR row's rate, falling back to the gold rate when that rate is 0. For
                ' example, 3.200 × 6000.00 prints Amount 19200.00.
                If Val(Val(GWTTot) + Val(NLWtTot)) > Val(Val(SRGWTTot) + Val(SRNLWtTot)) Then
                    binval = CDbl(Format(.Item("GRATE", 0).Value, "0.00"))
                Else
                    If Val(SRRateTot) > 0 Then
                        binval = CDbl(Format(SRRateTot, "0.00"))
                    Else
                        binval = CDbl(Format(.Item("GRATE", 0).Value, "0.00"))
                    End If
                End If
                PrintLine(1, "Rate       : " & RSet(Format(binval, "0.00"), 14))
                PrintLine(1, "Amount     : " & RSet(Format(Val(Format(Val(Format(Val(GWTTot) + Val(NLWtTot), "0.000")) - Val(Format(Val(SRGWTTot) + Val(SRNLWtTot), "0.000")), "0.000")) * Val(Format(binval, "0.00")), "0.00"), 14))
                ' Each charge line nets sale charges against purchase plus SR charges, and is
                ' skipped when the difference is zero.
                If Not Val(HMTot) - Val(Val(PurHMTot) + Val(SRHMTot)) = 0 Then PrintLine(1, "Hallmark   : " & RSet(Format(Val(HMTot) - Val(Val(PurHMTot) + Val(SRHMTot)), "0.00"), 14))
                If Not Val(MakingTot) - Val(Val(PurMakingTot) + Val(SRMakingTot)) = 0 Then PrintLine(1, "Making     : " & RSet(Format(Val(MakingTot) - Val(Val(PurMakingTot) + Val(SRMakingTot)), "0.00"), 14))
                If Not Val(OtherTot) - Val(Val(PurOtherTot) + Val(SROtherTot)) = 0 Then PrintLine(1, "Others     : " & RSet(Format(Val(OtherTot) - Val(Val(PurOtherTot) + Val(SROtherTot)), "0.00"), 14))
                ' Tax is the sale tax minus the SR tax, halved into CGST and SGST. TOTAL adds that
                ' tax, the three netted charges and the weight amount, each rounded to two
                ' decimals first.
                PrintLine(1, "CGST       : " & RSet(Format(Val(Val(CstTot) - Val(SRTaxTot)) / 2, "0.00"), 14))
                PrintLine(1, "SGST       : " & RSet(Format(Val(Val(CstTot) - Val(SRTaxTot)) / 2, "0.00"), 14))
                PrintLine(1, "TOTAL      : " & RSet(Format(Val(Format(Val(Val(CstTot) - Val(SRTaxTot)), "0.00")) + Val(Format(Val(Val(HMTot) - Val(Val(PurHMTot) + Val(SRHMTot))), "0.00")) + Val(Format(Val(Val(MakingTot) - Val(Val(PurMakingTot) + Val(SRMakingTot))), "0.00")) + Val(Format(Val(Val(OtherTot) - Val(Val(PurOtherTot) + Val(SROtherTot))), "0.00")) + Val(Val(Format(Val(Format(Val(GWTTot) + Val(NLWtTot), "0.000")) - Val(Format(Val(SRGWTTot) + Val(SRNLWtTot), "0.000")), "0.000")) * Val(Format(binval, "0.00"))), "0.00"), 14))
            End If

            PrintLine(1, "------------------------------------------------------------------")
            ' The footer shows the estimate number, node and operator, all read from row 0.
            PrintLine(1, "[EstNo-" & Trim(.Item("EstNo", 0).Value & "") & "]    [" & Trim(.Item("Node_ID", 0).Value & "") & "] [" & Trim(.Item("OperShName", 0).Value & "") & "]")
            PrintLine(1, "")
            PrintLine(1, "")
            ' Twelve identical lines with only spaces between Chr(27) sequences, then a lone
            ' Chr(27) & "i" line, end the slip.
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "i")
            Finally
                FileClose(1)
            End Try
            ' The batch file is written only when it is missing. It types EstPrint.txt to Prn, so
            ' an existing batch is reused unchanged even if SKCurDir has moved.
            If Dir(conset.SKCurDir & "\EstimatePrint.Bat") = "" Then
                FileOpen(1, conset.SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type " & Chr(34) & conset.SKCurDir & "\EstPrint.txt" & Chr(34) & ">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell runs the batch minimised and does not wait. The method returns while printing
            ' may still be under way.
            Shell(Chr(34) & conset.SKCurDir & "\EstimatePrint.Bat" & Chr(34), AppWinStyle.MinimizedFocus, False)
        End With
    End Sub
End Class
