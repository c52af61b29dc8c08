' Builds a text estimate slip from the rows of the DataSalView grid and the DataColl collection
' grid, writes it to EstPrint.txt under conset.SKCurDir, and sends it to the printer one or more
' times through a small batch file. Issue rows (RecIss "I") print first as sale lines grouped by
' StoneLine, with group and overall totals, split tax and a whole-unit round-off. Receipt rows
' (RecIss "R") follow as purchase or sales-return lines with their own totals and tax. The balance
' lines, the optional sales-return weight summary and the collection balance all reuse running
' totals from both passes, so the passes must stay in this order. File number 1 is closed in a
' Finally block before the same number is reused for the batch file.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads row 0 of DataSalView for the heading, date, rates and footer, so the grid needs at
    ''' least one data row. It also shows message boxes and an input box, so it has to run where the
    ''' UI can prompt the user.
    ''' </summary>
    Private Sub RecPrintSRR832()
        Dim BillHead As String = ""
        Dim SalTuWt As Double = 0
        Dim SalseHandPrev, CstCtr As String
        SalseHandPrev = "" : CstCtr = ""
        ' ChkStockType holds the StoneLine value of the previous row handled. Zero means no row
        ' has been seen yet, and in that case no group summary is printed. DataLen counts printed
        ' sale groups so that a continuation marker can be placed after every tenth group.
        Dim ChkStockType As Integer = 0 : Dim DataLen As Integer : DataLen = 1
        ' When the user answers No, tag IDs are blanked on both sale and receipt lines, but the
        ' rest of each line still prints.
        Dim TagIDIsTrue As Boolean = True
        ' Set once two issue rows carry different TaxPer values. The CGST/SGST labels then print
        ' without a percentage, because no single rate describes the whole bill.
        Dim FlagTax As Boolean = False
        ' Last TaxPer seen on an issue row. The starting value 999.999 is a marker for "no issue
        ' row yet", so the first row never sets FlagTax.
        Dim TUWt As Double
        ' Answering No here keeps every tag ID off the slip. The sales-return question below is
        ' asked only when the grid holds an SR row.
        If MsgBox("TAGID PRINT", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.Anand") = MsgBoxResult.No Then TagIDIsTrue = False
        Dim DealSale As Boolean = False
        Dim SRFormat As Boolean = False
        ' Scans for any row with BillType "SR". Like every grid loop in this method, it stops one
        ' row short of the last grid row. DealSale decides later whether the receipt heading reads
        ' SALES RETURN or PURCHASE.
        For R1 As Integer = 0 To DataSalView.RowCount - 2
            If UCase(Trim(DataSalView("BillType", R1).Value & "")) = "SR" Then
                DealSale = True
                Exit For
            End If
        Next
        If DealSale Then
            ' The default button is No. A Yes switches the whole slip to the sales-return layout:
            ' sale group amounts are hidden, SR rows are totalled apart from purchases, the split
            ' tax block is skipped, and a weight-based summary is printed near the end.
            If MsgBox("Sales Return Format", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.Yes Then SRFormat = True
        End If

        ' Scratch column buffer reused for every printed line. Each slot is padded with LSet or
        ' RSet to a fixed width, so concatenating slots gives aligned columns. The slot-to-column
        ' mapping changes from section to section.
        Dim EstAmt(10) As String
        Dim TagID, Remark2, Remarks, TagID1, Remark1, Karatage, DesignCode As String
        TagID = "" : Remark2 = "" : Remarks = "" : TagID1 = "" : Remark1 = "" : Karatage = "" : DesignCode = ""
        ' Running totals. The Sal/Est names are used for issue rows, while the Est/Pur/RO names
        ' are used for receipt rows outside the sales-return layout. The SR names are used only
        ' for SR rows in that layout.
        Dim SalePcs, EstPcs, SRPcs, TotSalPcs, TotEstPcs, PsWt, TotPsWt, TotSRPcs As Double
        Dim EstAmount, PurAmount, SRAmount, TaxAmt, ROCoin, ROTax, EstTotAmount, ChkMtotal, VeriTotalTotal As Double
        Dim TotSalGWt, TotSalNWt, TotEstGWt, TotSRGWt, TotEstNWt, TotSRNWt As Double
        Dim DeliDetails As Double
        Dim SalWastage, SRWastage, ROWastage, HM, ROHM, SRHM, Making, ROMaking, SRMaking, Others, ROOthers, SROthers As Double
        Dim StnAmt, SlsStnAmt, SRStnAmt, SrRate, DiaAmt, SlsDiaAmt, SRDiaAmt As Double
        ' DiaCts sums diamond carats from carat-priced sale rows for the Tot.DCt line. TotDiscAmt
        ' sums discounts for the footer, and CollAmt sums the signed collection amounts.
        Dim DiaCts, TotDiscAmt, CollAmt As Double
        SalePcs = 0 : EstPcs = 0 : SRPcs = 0 : TotSalPcs = 0 : TotEstPcs = 0 : PsWt = 0 : TotPsWt = 0 : TotSRPcs = 0
        EstAmount = 0 : PurAmount = 0 : SRAmount = 0 : TaxAmt = 0 : ROCoin = 0 : ROTax = 0 : EstTotAmount = 0 : ChkMtotal = 0 : VeriTotalTotal = 0
        TotSalGWt = 0 : TotSalNWt = 0 : TotEstGWt = 0 : TotSRGWt = 0 : DeliDetails = 0 : TotEstNWt = 0 : TotSRNWt = 0
        SalWastage = 0 : SRWastage = 0 : ROWastage = 0 : HM = 0 : ROHM = 0 : SRHM = 0 : Making = 0 : ROMaking = 0 : SRMaking = 0 : Others = 0 : ROOthers = 0 : SROthers = 0
        StnAmt = 0 : SlsStnAmt = 0 : SRStnAmt = 0 : SrRate = 0 : DiaAmt = 0 : SlsDiaAmt = 0 : SRDiaAmt = 0

        ' File number 1 is shared with the batch-file write further down. The Try/Finally that
        ' follows makes sure it is closed before that reuse, even if building the slip throws.
        FileOpen(1, conset.SKCurDir + "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        Try
        ' Only the first row's BillType chooses the heading. Worn-out, sales-return, PUR and EXR
        ' bills all get the purchase-style column caption, and every other type gets the sale
        ' caption with weight, wastage and charges columns.
        If UCase(Trim(DataSalView("BillType", 0).Value & "")) = "PU" Then
            BillHead = "WORN_OUT ESTIMATE"
            ' Centres the heading at about column 26 by subtracting half its length. For example,
            ' "SALES RETURN ESTIMATE" has 21 characters, which gives 26 - 10.5 = 15.5, and Format
            ' rounds that to a whole number of spaces. The title is wrapped in ESC ! printer
            ' escape sequences.
            PrintLine(1, Space(Format(26 - (Len(Trim(BillHead)) / 2), "0")) & Chr(27) & "!" & " " & Trim(BillHead) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalView("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & DataSalView("UpTime", 0).Value)
            ' The gold rate is left-justified in 31 characters so that the silver rate starts at
            ' the same column whatever the gold figure's length. SRATE goes through Val, so a
            ' blank silver rate prints as 0.00.
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DataSalView("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(DataSalView("SRATE", 0).Value), "0.00"))
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
            PrintLine(1, "------------------------------------------------------------------")
        ElseIf UCase(Trim(DataSalView("BillType", 0).Value & "")) = "SR" Then
            BillHead = "SALES RETURN ESTIMATE"
            PrintLine(1, Space(Format(26 - (Len(Trim(BillHead)) / 2), "0")) & Chr(27) & "!" & " " & Trim(BillHead) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalView("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & DataSalView("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DataSalView("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(DataSalView("SRATE", 0).Value), "0.00"))
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
            PrintLine(1, "------------------------------------------------------------------")
        ElseIf UCase(Trim(DataSalView("BillType", 0).Value & "")) = "PUR" Then
            BillHead = "PURCHASE ESTIMATE"
            PrintLine(1, Space(Format(26 - (Len(Trim(BillHead)) / 2), "0")) & Chr(27) & "!" & " " & Trim(BillHead) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalView("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & DataSalView("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DataSalView("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(DataSalView("SRATE", 0).Value), "0.00"))
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
            PrintLine(1, "------------------------------------------------------------------")
        ElseIf UCase(Trim(DataSalView("BillType", 0).Value & "")) = "EXR" Then
            BillHead = "PURCHASE ESTIMATE"
            PrintLine(1, Space(Format(26 - (Len(Trim(BillHead)) / 2), "0")) & Chr(27) & "!" & " " & Trim(BillHead) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalView("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & DataSalView("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DataSalView("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(DataSalView("SRATE", 0).Value), "0.00"))
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
            PrintLine(1, "------------------------------------------------------------------")
        Else
            ' Any BillType other than the four listed, including a sale, lands here. This is the
            ' only heading whose caption row lists the wastage and MC/HM/OTH columns used by the
            ' issue section.
            BillHead = "ESTIMATE SLIP"
            PrintLine(1, Space(Format(26 - (Len(Trim(BillHead)) / 2), "0")) & Chr(27) & "!" & " " & Trim(BillHead) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(DataSalView("EstDate", 0).Value, "dd/MMM/yyyy") & Space(29) & "TIME   : " & DataSalView("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(DataSalView("GRATE", 0).Value, "0.00"), 31) & "  SILVER : " & Format(Val(DataSalView("SRATE", 0).Value), "0.00"))
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, "DESC         WEIGHT   WAST  MC/HM/OTH                       AMOUNT")
            PrintLine(1, "------------------------------------------------------------------")
        End If
        ' Resets the tax-rate marker and the discount total before the issue pass. The marker must
        ' be in place before the first row so that the first TaxPer comparison is skipped.
        TUWt = 999.999 : TotDiscAmt = 0

        For R1 As Integer = 0 To DataSalView.RowCount - 2
            ' DesignCode keeps the first non-blank OrderNo and DeliDetails keeps the first
            ' non-zero Advance found on any row, issue or receipt. Both are printed as the
            ' order/advance block after the balances.
            If Trim(DesignCode) = "" Then DesignCode = DataSalView("OrderNo", R1).Value & ""
            If Val(DeliDetails) = 0 Then DeliDetails = Val(DataSalView("Advance", R1).Value & "")
            If UCase(Trim(DataSalView("RecIss", R1).Value & "")) = "I" Then
                ' Percentage discounts are worked out from the row Total and rounded to a whole
                ' unit. For example, Total 12500 with DiscVal 3 under flag "PER" adds 375. Any
                ' other flag adds DiscVal as a flat amount. The sum is printed bare near the
                ' signature line.
                If Not Val(DataSalView("DiscVal", R1).Value & "") = 0 Then
                    If UCase(Trim(DataSalView("DiscFlag", R1).Value & "")) = "PER" Then
                        TotDiscAmt = Val(TotDiscAmt) + Format(Val(Val(Val(DataSalView("Total", R1).Value & "") * Val(DataSalView("DiscVal", R1).Value & "")) / 100), "0")
                    Else
                        TotDiscAmt = Val(TotDiscAmt) + Val(DataSalView("DiscVal", R1).Value & "")
                    End If
                End If

                ' Compares each issue row's TaxPer with the previous one. One mismatch anywhere
                ' keeps FlagTax set for the rest of the pass, even if later rows match again.
                If Not TUWt = 999.999 And Not Val(TUWt) = Val(Trim(DataSalView("TaxPer", R1).Value & "")) Then FlagTax = True
                TUWt = Val(Trim(DataSalView("TaxPer", R1).Value & ""))

                ' A change of StoneLine between consecutive issue rows closes the previous group.
                ' The group's tag, piece count and summed amount are printed, followed by the
                ' HUID, the PS weight and the salesperson line. The group values are then cleared
                ' before the current row is handled. Grouping depends on rows of one group being
                ' adjacent in the grid.
                If Not Val(DataSalView("StoneLine", R1).Value & "") = ChkStockType And Not ChkStockType = 0 Then
                    EstAmt(0) = LSet(TagID, 37)
                    EstAmt(1) = RSet(SalePcs, 9)
                    EstAmt(2) = LSet(" Pcs", 9)
                    EstAmt(3) = RSet(Format(Val(EstAmount), "0.00"), 11)
                    ' In the sales-return layout the group amount column is dropped, so only the
                    ' tag and piece count print.
                    If SRFormat Then
                        PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2))
                    Else
                        PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(3))
                    End If
                    ' TagID1 comes from DealerTagID and is printed as an HUID line in the ESC !
                    ' print mode, but only when it is non-blank.
                    If Not Trim(TagID1) = "" Then PrintLine(1, Chr(27) & "!" & " HUID : " & Trim(TagID1) & Chr(27) & "!" & Chr(2))
                    If Val(PsWt) > 0 Then PrintLine(1, "[PS] " & Format(Val(PsWt), "0.000"))
                    TagID = "" : SalePcs = 0 : Remark1 = "" : EstAmount = 0
                    ' Salesperson short name of the group's last row, followed by the stock-days
                    ' suffix kept in CstCtr. For example, StockDays 45 gives "[E-name] (45)".
                    PrintLine(1, "[E-" & SalseHandPrev & "]" & CstCtr)
                    PrintLine(1, "")
                    ' Every tenth group adds a centred "Continue..." marker and blank lines, and
                    ' the counter restarts. DataLen is reset to 0 and then raised to 1, so the
                    ' next marker lands after ten more groups.
                    If DataLen >= 10 Then
                        PrintLine(1, "") : BillHead = "Continue..."
                        PrintLine(1, Space(Format(17 - (Len(Trim(BillHead)) / 2), "0")) & Chr(27) & "!" & " " & Trim(BillHead) & Chr(27) & "!" & Chr(2))
                        PrintLine(1, "") : PrintLine(1, "") : PrintLine(1, "")
                        DataLen = 0
                    End If
                    DataLen = DataLen + 1
                End If

                ' These are read before the StoneCalc branches so the group closed at the next
                ' StoneLine change carries this row's salesperson.
                Remarks = DataSalView("Remarks", R1).Value & "" : SalseHandPrev = Trim(DataSalView("SalesSHName", R1).Value & "")
                ' StoneCalc picks how the row is laid out. A blank value is a metal line with
                ' weights and charges. "P", "C" and "G" are stone lines priced by pieces, carats
                ' and grams. A row with any other value prints nothing but is still added to the
                ' totals below.
                If Trim(DataSalView("StoneCalc", R1).Value & "") = "" Then
                    ' For metals G, D and P the karat name is appended. The 43-character name plus
                    ' "(", four characters of karat and ")" takes 49 columns, the same width as
                    ' the plain 49-character name used for other metals, so the rate column lines
                    ' up.
                    If UCase(DataSalView("Metal", R1).Value & "") = "G" Or UCase(DataSalView("Metal", R1).Value & "") = "D" Or UCase(DataSalView("Metal", R1).Value & "") = "P" Then
                        EstAmt(0) = LSet(DataSalView("ItemName", R1).Value & "", 43) & "(" & LSet(DataSalView("KaratName", R1).Value & "", 4) & ")"
                    Else
                        EstAmt(0) = LSet(DataSalView("ItemName", R1).Value & "", 49)
                    End If
                    ' For procode 5053 and for codes 147 to 161 the "@rate" column is left blank.
                    ' The MC rate column is blanked for the same codes further down.
                    If Val(DataSalView("procode", R1).Value & "") = 5053 Then
                        EstAmt(1) = RSet("", 8)
                    ElseIf Val(DataSalView("procode", R1).Value & "") >= 147 And Val(DataSalView("procode", R1).Value & "") <= 161 Then
                        EstAmt(1) = RSet("", 8)
                    Else
                        EstAmt(1) = RSet("@" & DataSalView("Rate", R1).Value & "", 8)
                    End If
                    ' These per-row values become the current group's header fields and are
                    ' printed when the group closes. A later metal row in the same group
                    ' overwrites them.
                    TagID1 = Trim(DataSalView("DealerTagID", R1).Value & "")
                    TagID = Trim(DataSalView("TagId", R1).Value & "")
                    CstCtr = ""
                    ' CstCtr is cleared for every metal row and set only when StockDays is
                    ' non-zero, so a stale suffix never carries over to another item.
                    If Not Val(Trim(DataSalView("StockDays", R1).Value & "")) = 0 Then CstCtr = " (" & Val(Trim(DataSalView("StockDays", R1).Value & "")) & ")"
                    PsWt = Val(DataSalView("PSWt", R1).Value & "")
                    TotPsWt = Val(TotPsWt) + Val(DataSalView("PSWt", R1).Value & "")
                    ' An untagged item shows "[H]" and the vendor name instead. The next line
                    ' blanks the tag entirely when tag printing was declined.
                    If Trim(TagID) = "" Then TagID = "[H]" & Trim(DataSalView("VendorName", R1).Value & "")
                    If Not TagIDIsTrue Then TagID = ""
                    Remark1 = Trim(DataSalView("TagTypeName", R1).Value & "")
                    SalePcs = Val(DataSalView("Pieces", R1).Value & "")
                    TotSalPcs = TotSalPcs + SalePcs
                    TotSalGWt = TotSalGWt + Val(DataSalView("GrsWeight", R1).Value & "")
                    TotSalNWt = TotSalNWt + Val(DataSalView("NetWeight", R1).Value & "")

                    PrintLine(1, EstAmt(0) & EstAmt(1))

                    ' Gross weight prints to three decimals. A zero weight prints as blank rather
                    ' than 0.000, and the same rule applies to the other weight columns here.
                    EstAmt(0) = LSet("Grs.Wt", 9) : EstAmt(1) = RSet(IIf(Val(DataSalView("GrsWeight", R1).Value & "") = 0, "", Format(Val(DataSalView("GrsWeight", R1).Value & ""), "0.000")), 9)
                    PrintLine(1, EstAmt(0) & EstAmt(1))

                    ' The LessWt line appears only when LESSWEIGHT is positive.
                    If Val(DataSalView("LESSWEIGHT", R1).Value & "") > 0 Then
                        EstAmt(0) = LSet("LessWt", 9) : EstAmt(1) = RSet(IIf(Val(DataSalView("LESSWEIGHT", R1).Value & "") = 0, "", Format(Val(DataSalView("LESSWEIGHT", R1).Value & ""), "0.000")), 9)
                        PrintLine(1, EstAmt(0) & EstAmt(1))
                    End If

                    EstAmt(0) = LSet("Net.Wt", 9) : EstAmt(1) = RSet(IIf(Val(DataSalView("NetWeight", R1).Value & "") = 0, "", Format(Val(DataSalView("NetWeight", R1).Value & ""), "0.000")), 9)
                    EstAmt(2) = RSet(IIf(Val(DataSalView("Wastage", R1).Value & "") = 0, "", Format(Val(DataSalView("Wastage", R1).Value & ""), "0.000")), 8)
                    EstAmt(3) = RSet(IIf(Val(DataSalView("Making", R1).Value & "") + Val(DataSalView("HM", R1).Value & "") + Val(DataSalView("OTHERS", R1).Value & "") = 0, "", Format((Val(DataSalView("Making", R1).Value & "") + Val(DataSalView("HM", R1).Value & "") + Val(DataSalView("OTHERS", R1).Value & "")), "0")), 8)
                    EstAmt(3) = LSet("", 11)
                    ' The making-charge rate shows the first non-zero of MCPCS, MCGM, MCFIX and
                    ' MCPER, tried in that order, and only when Making itself is non-zero. A
                    ' percentage gets a suffix: MCPER 12 prints as "@12.00%". If all four are zero
                    ' the column stays blank.
                    If Not Val(DataSalView("Making", R1).Value & "") = 0 Then
                        If Not Val(DataSalView("MCPCS", R1).Value & "") = 0 Then
                            EstAmt(3) = RSet("@" & Format(Val(DataSalView("MCPCS", R1).Value & ""), "0.00"), 11)
                        ElseIf Not Val(DataSalView("MCGM", R1).Value & "") = 0 Then
                            EstAmt(3) = RSet("@" & Format(Val(DataSalView("MCGM", R1).Value & ""), "0.00"), 11)
                        ElseIf Not Val(DataSalView("MCFIX", R1).Value & "") = 0 Then
                            EstAmt(3) = RSet("@" & Format(Val(DataSalView("MCFIX", R1).Value & ""), "0.00"), 11)
                        ElseIf Not Val(DataSalView("MCPER", R1).Value & "") = 0 Then
                            EstAmt(3) = RSet("@" & Format(Val(DataSalView("MCPER", R1).Value & ""), "0.00") & "%", 11)
                        End If
                    End If
                    If Val(DataSalView("procode", R1).Value & "") = 5053 Then
                        EstAmt(3) = LSet("", 11)
                    ElseIf Val(DataSalView("procode", R1).Value & "") >= 147 And Val(DataSalView("procode", R1).Value & "") <= 161 Then
                        EstAmt(3) = LSet("", 11)
                    End If
                    ' Metal value is the row Amount less stone, diamond, making, hallmark and
                    ' other charges. For example, Amount 62000 with StoneAmt 1500, Making 4000 and
                    ' HM 45 gives 56455.00.
                    EstAmt(4) = RSet(IIf(Val(DataSalView("Amount", R1).Value & "") - Val(DataSalView("StoneAmt", R1).Value & "") - Val(DataSalView("DiamondAmt", R1).Value & "") - Val(DataSalView("Making", R1).Value & "") - Val(DataSalView("HM", R1).Value & "") - Val(DataSalView("OTHERS", R1).Value & "") = 0, "", Format(Val(DataSalView("Amount", R1).Value & "") - Val(DataSalView("StoneAmt", R1).Value & "") - Val(DataSalView("DiamondAmt", R1).Value & "") - Val(DataSalView("Making", R1).Value & "") - Val(DataSalView("HM", R1).Value & "") - Val(DataSalView("OTHERS", R1).Value & ""), "0.00")), 11)
                    PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(3))
                    ' Hallmark detail uses the first non-zero of HMPCS, HMGM, HMFIX and HMPER to
                    ' label the basis. Fixed hallmark shows no rate figure. The HM amount goes in
                    ' the amount column.
                    If Not Val(DataSalView("HM", R1).Value & "") = 0 Then
                        EstAmt(0) = LSet("Hallmark", 9)
                        If Not Val(DataSalView("HMPCS", R1).Value & "") = 0 Then
                            EstAmt(1) = RSet("PER PCS", 9)
                            EstAmt(2) = RSet(IIf(Val(DataSalView("HMPCS", R1).Value & "") = 0, "", Format(Val(DataSalView("HMPCS", R1).Value & ""), "0.00")), 8)
                        ElseIf Not Val(DataSalView("HMGM", R1).Value & "") = 0 Then
                            EstAmt(1) = RSet("PER GM", 9)
                            EstAmt(2) = RSet(IIf(Val(DataSalView("HMGM", R1).Value & "") = 0, "", Format(Val(DataSalView("HMGM", R1).Value & ""), "0.00")), 8)
                        ElseIf Not Val(DataSalView("HMFIX", R1).Value & "") = 0 Then
                            EstAmt(1) = RSet("FIX", 9)
                            EstAmt(2) = ""
                        ElseIf Not Val(DataSalView("HMPER", R1).Value & "") = 0 Then
                            EstAmt(1) = RSet("HM %", 9)
                            EstAmt(2) = RSet(IIf(Val(DataSalView("HMPER", R1).Value & "") = 0, "", Format(Val(DataSalView("HMPER", R1).Value & ""), "0.00")), 8)
                        Else
                            EstAmt(1) = RSet("", 9)
                            EstAmt(2) = RSet("", 9)
                        End If
                        EstAmt(4) = RSet(IIf(Val(DataSalView("HM", R1).Value & "") = 0, "", Format(Val(DataSalView("HM", R1).Value & ""), "0.00")), 11)
                        ' For gold items whose gross weight is above 0 and below 2, the hallmark
                        ' line is not printed. Items of other metals always print it when HM is
                        ' non-zero.
                        If UCase(Trim(DataSalView("Metal", R1).Value & "")) = "G" Then
                            If (Val(DataSalView("GrsWeight", R1).Value & "") > 0 And Val(DataSalView("GrsWeight", R1).Value & "") < 2) Then
                            Else
                                PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(4))
                            End If
                        Else
                            PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(4))
                        End If
                    End If
                    If Not Val(DataSalView("OTHERS", R1).Value & "") = 0 Then
                        EstAmt(0) = LSet("OTHERS", 9) : EstAmt(1) = RSet("", 9) : EstAmt(2) = RSet("", 9)
                        EstAmt(4) = RSet(IIf(Val(DataSalView("OTHERS", R1).Value & "") = 0, "", Format(Val(DataSalView("OTHERS", R1).Value & ""), "0.00")), 11) : PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(4))
                    End If
                    ' The value added to the group and sale totals for a metal line is Amount less
                    ' only StoneAmt and DiamondAmt, so making, hallmark and other charges stay in.
                    ' Stone rows add their own Amount when they are reached.
                    EstAmt(4) = RSet(IIf(Val(DataSalView("Amount", R1).Value & "") - Val(DataSalView("StoneAmt", R1).Value & "") - Val(DataSalView("DiamondAmt", R1).Value & "") = 0, "", Format(Val(DataSalView("Amount", R1).Value & "") - Val(DataSalView("StoneAmt", R1).Value & "") - Val(DataSalView("DiamondAmt", R1).Value & ""), "0.00")), 11)
                ElseIf Trim(DataSalView("StoneCalc", R1).Value & "") = "P" Then
                    EstAmt(0) = LSet(DataSalView("ItemName", R1).Value & "", 9)
                    ' An "IGI CHARGES" row prints with empty weight and rate columns.
                    If UCase(Trim(DataSalView("ItemName", R1).Value & "")) = "IGI CHARGES" Then
                        EstAmt(1) = RSet("", 9) : EstAmt(2) = RSet("", 8)
                    ElseIf Not Val(DataSalView("stnwt", R1).Value & "") = 0 Then
                        EstAmt(1) = RSet("G" & Format(Val(DataSalView("stnwt", R1).Value & ""), "0.000"), 9)
                        EstAmt(2) = RSet(IIf(Val(DataSalView("Pieces", R1).Value & "") = 0, IIf(Val(DataSalView("Rate", R1).Value & "") = 0, "", Format(Val(DataSalView("Rate", R1).Value & ""), "0.00")), Format(Val(DataSalView("Pieces", R1).Value & ""), "0.0")), 8)
                    Else
                        EstAmt(1) = RSet(IIf(Val(DataSalView("Pieces", R1).Value & "") = 0, IIf(Val(DataSalView("stnwt", R1).Value & "") = 0, "", "G" & Format(Val(DataSalView("stnwt", R1).Value & ""), "0.000")), Format(Val(DataSalView("Pieces", R1).Value & ""), "0.0")), 9)
                        EstAmt(2) = RSet(IIf(Val(DataSalView("Rate", R1).Value & "") = 0, "", Format(Val(DataSalView("Rate", R1).Value & ""), "0")), 8)
                    End If
                    EstAmt(4) = RSet(IIf(Val(DataSalView("Amount", R1).Value & "") = 0, "", Format(Val(DataSalView("Amount", R1).Value & ""), "0.00")), 11)
                    ' DiaStone "D" sends the amount, rounded to two decimals, into the diamond
                    ' total. Every other value goes to the stone total. The same split follows in
                    ' the C and G branches.
                    If UCase(Trim(DataSalView("DiaStone", R1).Value & "")) = "D" Then
                        DiaAmt = Val(DiaAmt) + Val(Format(Val(DataSalView("Amount", R1).Value & ""), "0.00"))
                    Else
                        StnAmt = Val(StnAmt) + Val(Format(Val(DataSalView("Amount", R1).Value & ""), "0.00"))
                    End If
                    PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(4))
                ElseIf Trim(DataSalView("StoneCalc", R1).Value & "") = "C" Then
                    EstAmt(0) = LSet(DataSalView("ItemName", R1).Value & "", 9)
                    EstAmt(1) = RSet("", 9) : EstAmt(2) = RSet("", 8)
                    EstAmt(4) = RSet(IIf(Val(DataSalView("Amount", R1).Value & "") = 0, "", Format(Val(DataSalView("Amount", R1).Value & ""), "0.00")), 11)
                    PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(4))
                    PrintLine(1, LSet(IIf(Val(DataSalView("Pieces", R1).Value & "") = 0, "", "Pcs " & Val(DataSalView("Pieces", R1).Value & "") & " ") & IIf(Val(DataSalView("DiaWtCt", R1).Value & "") = 0, "", "Ct " & Format(Val(DataSalView("DiaWtCt", R1).Value & ""), "0.000")), 18) & RSet(IIf(Val(DataSalView("Rate", R1).Value & "") = 0, "", Format(Val(DataSalView("Rate", R1).Value & ""), "0")), 8))
                    If UCase(Trim(DataSalView("DiaStone", R1).Value & "")) = "D" Then
                        DiaAmt = Val(DiaAmt) + Val(Format(Val(DataSalView("Amount", R1).Value & ""), "0.00"))
                        ' Only carat-priced diamond rows add to DiaCts, so Tot.DCt counts carats
                        ' from these rows alone.
                        DiaCts = DiaCts + Val(Format(Val(DataSalView("DiaWtCt", R1).Value & ""), "0.000"))
                    Else
                        StnAmt = Val(StnAmt) + Val(Format(Val(DataSalView("Amount", R1).Value & ""), "0.00"))
                    End If
                ElseIf Trim(DataSalView("StoneCalc", R1).Value & "") = "G" Then
                    EstAmt(0) = LSet(DataSalView("ItemName", R1).Value & "", 9)
                    EstAmt(1) = RSet(IIf(Val(DataSalView("stnwt", R1).Value & "") = 0, "", "G" & Format(Val(DataSalView("stnwt", R1).Value & ""), "0.000")), 9)
                    EstAmt(2) = RSet(IIf(Val(DataSalView("Rate", R1).Value & "") = 0, "", Format(Val(DataSalView("Rate", R1).Value & ""), "0")), 8)
                    EstAmt(4) = RSet(IIf(Val(DataSalView("Amount", R1).Value & "") = 0, "", Format(Val(DataSalView("Amount", R1).Value & ""), "0.00")), 11)
                    PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(4))
                    If UCase(Trim(DataSalView("DiaStone", R1).Value & "")) = "D" Then
                        DiaAmt = Val(DiaAmt) + Val(Format(Val(DataSalView("Amount", R1).Value & ""), "0.00"))
                    Else
                        StnAmt = Val(StnAmt) + Val(Format(Val(DataSalView("Amount", R1).Value & ""), "0.00"))
                    End If
                End If
                ' EstAmt(4) still holds this row's padded amount string. Val skips the padding,
                ' and a blank field counts as zero. The value goes both into the open group and
                ' into the overall sale total.
                EstAmount = Val(EstAmount) + Val(EstAmt(4))
                EstTotAmount = Val(EstTotAmount) + Val(EstAmt(4))
                ' Tax, wastage, HM, making and others are summed over all issue rows. The split
                ' tax block and the sales-return summary use these sums.
                TaxAmt = Val(TaxAmt) + Val(DataSalView("Tax", R1).Value & "")
                SalWastage = Val(SalWastage) + Val(DataSalView("Wastage", R1).Value & "")
                HM = Val(HM) + Val(DataSalView("HM", R1).Value & "") : Making = Val(Making) + Val(DataSalView("Making", R1).Value & "") : Others = Val(Others) + Val(DataSalView("Others", R1).Value & "")
                ' Recorded after the row is handled, so the next row's StoneLine is compared with
                ' this one to detect a group break.
                ChkStockType = Val(DataSalView("StoneLine", R1).Value & "")
            End If
        Next

        ' Closes the last open group, which no StoneLine change will trigger. It prints only if
        ' that group has an amount, pieces, a type name or a tag.
        EstAmt(0) = LSet(TagID, 37)
        EstAmt(1) = RSet(SalePcs, 9)
        EstAmt(2) = LSet(" Pcs", 9) : EstAmt(3) = RSet(Format(Val(EstAmount), "0.00"), 11)
        If Not Val(EstAmount) = 0 Or Not Val(SalePcs) = 0 Or Not Trim(Remark1) = "" Or Not Trim(TagID) = "" Then
            If SRFormat Then
                PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2))
            Else
                PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(3))
            End If
            If Not Trim(TagID1) = "" Then PrintLine(1, Chr(27) & "!" & " HUID : " & Trim(TagID1) & Chr(27) & "!" & Chr(2))
            If Val(PsWt) > 0 Then PrintLine(1, "[PS] " & Format(Val(PsWt), "0.000"))
            PrintLine(1, "[E-" & SalseHandPrev & "]" & CstCtr)

            PrintLine(1, "") : PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TotSalGWt), "0.000"), 9))
            ' The diamond-carat total appears only when carat-priced diamond rows were seen.
            ' Otherwise a blank line keeps the layout the same height.
            If Not Val(DiaCts) = 0 Then PrintLine(1, LSet("Tot.DCt :", 9) & RSet(Format(Val(DiaCts), "0.000"), 9)) Else PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        ElseIf Not Val(TotSalGWt) = 0 Or Not Val(TotSalPcs) = 0 Or Not Trim(EstTotAmount) = 0 Then
            PrintLine(1, "") : PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TotSalGWt), "0.000"), 9))
            If Not Val(DiaCts) = 0 Then PrintLine(1, LSet("Tot.DCt :", 9) & RSet(Format(Val(DiaCts), "0.000"), 9)) Else PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        End If

        TagID = "" : SalePcs = 0 : Remark1 = "" : EstAmount = 0

        ' A zero net weight prints the word "Total" in the weight column instead of a number.
        EstAmt(0) = LSet("Tot.Wt", 9) : EstAmt(1) = RSet(IIf(Val(TotSalNWt) = 0, "Total", Format(Val(TotSalNWt), "0.000")), 9)
        EstAmt(2) = RSet(TotSalPcs, 8) : EstAmt(3) = RSet(Format(Val(EstTotAmount), "0.00"), 40)
        If Not Val(TotSalGWt) = 0 Or Not Val(TotSalPcs) = 0 Or Not Trim(EstTotAmount) = 0 Then
            If SRFormat Then
                PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2))
            Else
                PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(3))
            End If
            PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        End If
        ' The split tax block is skipped in the sales-return layout, where tax appears in the
        ' weight summary instead. TaxAmt is shared equally between CGST and SGST.
        If Not Val(TaxAmt) = 0 And Not SRFormat Then
            ' The rate is shown only when every issue row had the same TaxPer. For example, TaxPer
            ' 3 gives the labels "CGST 1.5%" and "SGST 1.5%".
            If Not FlagTax And Not Val(TUWt) = 0 Then
                EstAmt(0) = LSet("CGST " & Val(TUWt) / 2 & "% ", 25)
            Else
                EstAmt(0) = LSet("CGST ", 25)
            End If
            EstAmt(1) = RSet("", 1) : EstAmt(3) = RSet(Format(Val(TaxAmt) / 2, "0.00"), 40) : PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(3))
            If Not FlagTax And Not Val(TUWt) = 0 Then
                EstAmt(0) = LSet("SGST " & Val(TUWt) / 2 & "% ", 25)
            Else
                EstAmt(0) = LSet("SGST ", 25)
            End If
            EstAmt(1) = RSet("", 1) : EstAmt(3) = RSet(Format(Val(TaxAmt) / 2, "0.00"), 40) : PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(3))
            EstAmt(0) = LSet("TOTAL", 17) : EstAmt(1) = RSet("", 9)
            Dim P_Tot As Double : P_Tot = 0
            ' Format with "0" rounds the grand total to a whole unit. For example, 10000 + 300.40
            ' = 10300.40 becomes 10300, and "Round Off -0.40" is printed. EstTotAmount then takes
            ' the rounded value, which is the figure every later balance uses.
            P_Tot = Format((Val(TaxAmt) + Val(EstTotAmount)), "0")
            If Not P_Tot = Val(TaxAmt) + Val(EstTotAmount) Then
                PrintLine(1, LSet("Round Off", 26) & RSet(Format((P_Tot - (Val(TaxAmt) + Val(EstTotAmount))), "0.00"), 40))
            End If

            EstTotAmount = P_Tot
            EstAmt(3) = RSet(Format(Val(EstTotAmount), "0.00"), 40)
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(3))
        End If
        ' Clears the previous StoneLine so the first receipt row does not close an issue group.
        Remarks = "" : ChkStockType = 0

        ' Second pass over the same rows, this time handling only receipt rows. SR rows in the
        ' sales-return layout are totalled as returns, and all other receipt rows as purchases.
        For R3 As Integer = 0 To DataSalView.RowCount - 2
            If UCase(Trim(DataSalView("RecIss", R3).Value & "")) = "R" Then
                ' The purchase or sales-return heading is printed for a receipt row only while
                ' ChkMtotal and VeriTotalTotal are still zero. It also needs a sale total. The heading reads "SALES
                ' RETURN" when any row in the grid is a sales return.
                If Not Val(EstTotAmount) = 0 And ChkMtotal = 0 And VeriTotalTotal = 0 Then
                    PrintLine(1, "")
                    If DealSale Then
                        PrintLine(1, "SALES RETURN")
                    Else
                        PrintLine(1, "PURCHASE")
                    End If
                    PrintLine(1, "------------------------------------------------------------------")
                    PrintLine(1, "DESC/WEIGHT                              PURITY             AMOUNT")
                    PrintLine(1, "------------------------------------------------------------------")
                End If

                ' A StoneLine change closes the previous receipt group. Its piece count and
                ' purchase amount are printed with the salesperson line, then the group values are
                ' cleared.
                If Not Val(DataSalView("StoneLine", R3).Value & "") = ChkStockType And Not ChkStockType = 0 Then
                    EstAmt(0) = LSet("", 17) : EstAmt(1) = RSet(EstPcs, 9)
                    EstAmt(2) = RSet("", 9) : EstAmt(3) = RSet(Format(Val(PurAmount), "0.00"), 31)
                    PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(3))
                    PrintLine(1, "[E-" & SalseHandPrev & "]")
                    Remark2 = "" : EstPcs = 0 : Karatage = "" : PurAmount = 0 : PrintLine(1, "")
                End If

                ' SR rows in the sales-return layout describe themselves by Remarks alone. Every
                ' other receipt row uses StockType, a hyphen and Remarks.
                If UCase(Trim(DataSalView("BillType", R3).Value & "")) = "SR" And SRFormat Then Remarks = DataSalView("Remarks", R3).Value & "" Else Remarks = Trim(DataSalView("StockType", R3).Value & "") & "-" & DataSalView("Remarks", R3).Value & ""
                SalseHandPrev = Trim(DataSalView("SalesSHName", R3).Value & "")

                If Trim(DataSalView("StoneCalc", R3).Value & "") = "" Then
                    If UCase(Trim(DataSalView("BillType", R3).Value & "")) = "SR" And SRFormat Then
                        EstAmt(0) = LSet(IIf(Trim(DataSalView("ItemName", R3).Value & "") = "", DataSalView("StockType", R3).Value & "", Trim(DataSalView("ItemName", R3).Value & "")), 39)
                    Else
                        ' Outside the sales-return layout the description uses the Remarks text
                        ' built just above.
                        EstAmt(0) = LSet(IIf(Trim(Remarks) = "", IIf(Trim(DataSalView("ItemName", R3).Value & "") = "", DataSalView("StockType", R3).Value & "", (Trim(DataSalView("ItemName", R3).Value & "") = "")), Remarks), 39)
                    End If
                    EstAmt(1) = LSet("@" & DataSalView("Rate", R3).Value & "", 10)
                    ' Remark2 keeps the tag ID so the group-closing test can tell that a group is
                    ' still open, unless tag printing was declined.
                    If Not TagIDIsTrue Then Remark2 = "" Else Remark2 = Trim(DataSalView("TagId", R3).Value & "")
                    If Trim(DataSalView("StockType", R3).Value & "") = "WORN OUT SILVER" Then
                        ' Purity prints as a percentage, for example 91.6 becomes "91.6%". For
                        ' "WORN OUT SILVER" a purity of exactly 100 prints nothing.
                        If Val(Trim(DataSalView("Purity", R3).Value & "")) = 100 Then Karatage = "" Else Karatage = Val(Trim(DataSalView("Purity", R3).Value & "")) & "%"
                    Else : Karatage = Val(Trim(DataSalView("Purity", R3).Value & "")) & "%"
                    End If
                    ' Returned pieces and weights go to the SR totals. SrRate keeps the last SR
                    ' row's rate for the summary's rate choice. All other receipt rows feed the
                    ' purchase totals.
                    If UCase(Trim(DataSalView("BillType", R3).Value & "")) = "SR" And SRFormat Then
                        SrRate = Val(DataSalView("Rate", R3).Value & "") : SRPcs = Val(DataSalView("Pieces", R3).Value & "") : TotSRPcs = TotSRPcs + SRPcs
                        TotSRGWt = TotSRGWt + Val(DataSalView("GrsWeight", R3).Value & "") : TotSRNWt = TotSRNWt + Val(Format(Val(DataSalView("NetWeight", R3).Value & ""), "0.000"))
                    Else
                        EstPcs = Val(DataSalView("Pieces", R3).Value & "") : TotEstPcs = TotEstPcs + EstPcs
                        TotEstGWt = TotEstGWt + Val(DataSalView("GrsWeight", R3).Value & "") : TotEstNWt = TotEstNWt + Val(Format(Val(DataSalView("NetWeight", R3).Value & ""), "0.000"))
                    End If

                    PrintLine(1, EstAmt(0) & RSet(Karatage, 8))
                    If UCase(Trim(DataSalView("BillType", R3).Value & "")) = "SR" And SRFormat Then
                        If Not Trim(Remarks) = "" Then
                            PrintLine(1, LSet(Remarks, 37))
                        End If
                    End If
                    EstAmt(0) = RSet("", 8)
                    EstAmt(1) = RSet(IIf(Val(DataSalView("GrsWeight", R3).Value & "") = 0, "", Format(Val(DataSalView("GrsWeight", R3).Value & ""), "0.000")), 9)
                    ' For the company codes listed here, the wastage column shows the wastage
                    ' weight and falls back to LESSWEIGHT when wastage is zero.
                    If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                        EstAmt(2) = RSet(IIf(Val(DataSalView("Wastage", R3).Value & "") = 0, "", Format(Val(DataSalView("Wastage", R3).Value & ""), "0.000")), 9)
                        If Trim(EstAmt(2)) = "" Then EstAmt(2) = RSet(IIf(Val(DataSalView("LESSWEIGHT", R3).Value & "") = 0, "", Format(Val(DataSalView("LESSWEIGHT", R3).Value & ""), "0.000")), 9)
                    ElseIf UCase(Trim(DataSalView("BillType", R3).Value & "")) = "SR" And SRFormat Then
                        EstAmt(2) = RSet(IIf(Val(DataSalView("Wastage", R3).Value & "") = 0, "", Format(Val(DataSalView("Wastage", R3).Value & ""), "0.000")), 9)
                    Else
                        ' Purchase rows with a wastage percentage show it as entered with "%". For
                        ' example, WasPer 2 gives "2%". Otherwise the wastage weight is shown.
                        If Not Val(DataSalView("WasPer", R3).Value & "") = 0 Then
                            EstAmt(2) = RSet(DataSalView("WasPer", R3).Value & "%", 9)
                        Else
                            EstAmt(2) = RSet(IIf(Val(DataSalView("Wastage", R3).Value & "") = 0, "", Format(Val(DataSalView("Wastage", R3).Value & ""), "0.000")), 9)
                        End If
                    End If
                    EstAmt(3) = RSet(IIf(Val(DataSalView("Making", R3).Value & "") + Val(DataSalView("HM", R3).Value & "") + Val(DataSalView("OTHERS", R3).Value & "") = 0, "", Format((Val(DataSalView("Making", R3).Value & "") + Val(DataSalView("HM", R3).Value & "") + Val(DataSalView("OTHERS", R3).Value & "")), "0")), 8)
                    EstAmt(3) = RSet(IIf(Val(DataSalView("NetWeight", R3).Value & "") = 0, "", Format(Val(DataSalView("NetWeight", R3).Value & ""), "0.000")), 8)
                    EstAmt(4) = RSet("@" & DataSalView("Rate", R3).Value & "", 21)
                    ' The second receipt line holds gross weight, wastage, net weight and the
                    ' rate, placed in columns 9, 9, 8 and 21 wide.
                    PrintLine(1, EstAmt(1) & EstAmt(2) & EstAmt(3) & EstAmt(4))
                    ' As on the sale side, the value totalled for a metal receipt row is Amount
                    ' less StoneAmt and DiamondAmt.
                    EstAmt(4) = RSet(IIf(Val(DataSalView("Amount", R3).Value & "") - Val(DataSalView("StoneAmt", R3).Value & "") - Val(DataSalView("DiamondAmt", R3).Value & "") = 0, "", Format(Val(DataSalView("Amount", R3).Value & "") - Val(DataSalView("StoneAmt", R3).Value & "") - Val(DataSalView("DiamondAmt", R3).Value & ""), "0.00")), 11)

                ElseIf Trim(DataSalView("StoneCalc", R3).Value & "") = "P" Then
                    ' Stone receipt rows right-align the amount in 31 columns. Their amounts also
                    ' go into separate diamond or stone totals for SR rows or for purchase rows,
                    ' depending on DiaStone.
                    EstAmt(0) = LSet(DataSalView("ItemName", R3).Value & "", 9)
                    EstAmt(1) = RSet(IIf(Val(DataSalView("Pieces", R3).Value & "") = 0, "", Format(Val(DataSalView("Pieces", R3).Value & ""), "0.0")), 9)
                    EstAmt(2) = RSet(IIf(Val(DataSalView("Rate", R3).Value & "") = 0, "", Format(Val(DataSalView("Rate", R3).Value & ""), "0")), 8)
                    EstAmt(4) = RSet(IIf(Val(DataSalView("Amount", R3).Value & "") = 0, "", Format(Val(DataSalView("Amount", R3).Value & ""), "0.00")), 31)
                    PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(4))
                    If UCase(Trim(DataSalView("DiaStone", R3).Value & "")) = "D" Then
                        If UCase(Trim(DataSalView("BillType", R3).Value & "")) = "SR" And SRFormat Then
                            SRDiaAmt = Val(SRDiaAmt) + Val(Format(Val(DataSalView("Amount", R3).Value & ""), "0.00"))
                        Else
                            SlsDiaAmt = Val(SlsDiaAmt) + Val(Format(Val(DataSalView("Amount", R3).Value & ""), "0.00"))
                        End If
                    Else
                        If UCase(Trim(DataSalView("BillType", R3).Value & "")) = "SR" And SRFormat Then
                            SRStnAmt = Val(SRStnAmt) + Val(Format(Val(DataSalView("Amount", R3).Value & ""), "0.00"))
                        Else
                            SlsStnAmt = Val(SlsStnAmt) + Val(Format(Val(DataSalView("Amount", R3).Value & ""), "0.00"))
                        End If
                    End If
                ElseIf Trim(DataSalView("StoneCalc", R3).Value & "") = "C" Then
                    EstAmt(0) = LSet(DataSalView("ItemName", R3).Value & "", 9)
                    EstAmt(1) = RSet("", 9) : EstAmt(2) = RSet("", 8)
                    EstAmt(4) = RSet(IIf(Val(DataSalView("Amount", R3).Value & "") = 0, "", Format(Val(DataSalView("Amount", R3).Value & ""), "0.00")), 31)
                    PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(4))
                    PrintLine(1, LSet(IIf(Val(DataSalView("Pieces", R3).Value & "") = 0, "", "Pcs " & Val(DataSalView("Pieces", R3).Value & "") & " ") & IIf(Val(DataSalView("DiaWtCt", R3).Value & "") = 0, "", "Ct " & Format(Val(DataSalView("DiaWtCt", R3).Value & ""), "0.000")), 18) & RSet(IIf(Val(DataSalView("Rate", R3).Value & "") = 0, "", Format(Val(DataSalView("Rate", R3).Value & ""), "0")), 8))
                    If UCase(Trim(DataSalView("DiaStone", R3).Value & "")) = "D" Then
                        If UCase(Trim(DataSalView("BillType", R3).Value & "")) = "SR" And SRFormat Then
                            SRDiaAmt = Val(SRDiaAmt) + Val(Format(Val(DataSalView("Amount", R3).Value & ""), "0.00"))
                        Else
                            SlsDiaAmt = Val(SlsDiaAmt) + Val(Format(Val(DataSalView("Amount", R3).Value & ""), "0.00"))
                        End If
                    Else
                        If UCase(Trim(DataSalView("BillType", R3).Value & "")) = "SR" And SRFormat Then
                            SRStnAmt = Val(SRStnAmt) + Val(Format(Val(DataSalView("Amount", R3).Value & ""), "0.00"))
                        Else
                            SlsStnAmt = Val(SlsStnAmt) + Val(Format(Val(DataSalView("Amount", R3).Value & ""), "0.00"))
                        End If
                    End If
                ElseIf Trim(DataSalView("StoneCalc", R3).Value & "") = "G" Then
                    EstAmt(0) = LSet(DataSalView("ItemName", R3).Value & "", 9)
                    EstAmt(1) = RSet(IIf(Val(DataSalView("StnWt", R3).Value & "") = 0, "", "G" & Format(Val(DataSalView("StnWt", R3).Value & ""), "0.000")), 9)
                    EstAmt(2) = RSet(IIf(Val(DataSalView("Rate", R3).Value & "") = 0, "", Format(Val(DataSalView("Rate", R3).Value & ""), "0")), 8)
                    EstAmt(4) = RSet(IIf(Val(DataSalView("Amount", R3).Value & "") = 0, "", Format(Val(DataSalView("Amount", R3).Value & ""), "0.00")), 31)
                    PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(4))
                    If UCase(Trim(DataSalView("DiaStone", R3).Value & "")) = "D" Then
                        If UCase(Trim(DataSalView("BillType", R3).Value & "")) = "SR" And SRFormat Then
                            SRDiaAmt = Val(SRDiaAmt) + Val(Format(Val(DataSalView("Amount", R3).Value & ""), "0.00"))
                        Else
                            SlsDiaAmt = Val(SlsDiaAmt) + Val(Format(Val(DataSalView("Amount", R3).Value & ""), "0.00"))
                        End If
                    Else
                        If UCase(Trim(DataSalView("BillType", R3).Value & "")) = "SR" And SRFormat Then
                            SRStnAmt = Val(SRStnAmt) + Val(Format(Val(DataSalView("Amount", R3).Value & ""), "0.00"))
                        Else
                            SlsStnAmt = Val(SlsStnAmt) + Val(Format(Val(DataSalView("Amount", R3).Value & ""), "0.00"))
                        End If
                    End If
                End If

                ' SR rows in the sales-return layout add to SRAmount, VeriTotalTotal and the SR
                ' tax and charge totals. Every other receipt row adds to PurAmount, ChkMtotal and
                ' ROCoin, and to the RO charges. SalTuWt takes the TaxPer of the last taxed
                ' purchase row.
                If UCase(Trim(DataSalView("BillType", R3).Value & "")) = "SR" And SRFormat Then
                    SRAmount = Val(SRAmount) + Val(EstAmt(4))
                    VeriTotalTotal = Val(VeriTotalTotal) + Val(EstAmt(4))
                    ROTax = Val(ROTax) + Val(DataSalView("Tax", R3).Value & "")
                    SRWastage = Val(SRWastage) + Val(DataSalView("Wastage", R3).Value & "") : SRHM = Val(SRHM) + Val(DataSalView("HM", R3).Value & "")
                    SRMaking = Val(SRMaking) + Val(DataSalView("Making", R3).Value & "") : SROthers = Val(SROthers) + Val(DataSalView("Others", R3).Value & "")
                Else
                    PurAmount = Val(PurAmount) + Val(EstAmt(4))
                    ChkMtotal = Val(ChkMtotal) + Val(EstAmt(4))
                    ROCoin = Val(ROCoin) + Val(DataSalView("Tax", R3).Value & "")
                    If Val(DataSalView("Tax", R3).Value & "") <> 0 Then SalTuWt = Val(Trim(DataSalView("TaxPer", R3).Value & ""))
                    ROWastage = Val(ROWastage) + Val(DataSalView("Wastage", R3).Value & "") : ROHM = Val(ROHM) + Val(DataSalView("HM", R3).Value & "")
                    ROMaking = Val(ROMaking) + Val(DataSalView("Making", R3).Value & "") : ROOthers = Val(ROOthers) + Val(DataSalView("Others", R3).Value & "")
                End If
                ' Recorded after the row so that the next receipt row can detect a StoneLine
                ' change.
                ChkStockType = Val(DataSalView("StoneLine", R3).Value & "")
            End If
        Next

        EstAmt(0) = LSet("", 17) : EstAmt(1) = RSet(EstPcs, 9)
        EstAmt(2) = RSet("", 9) : EstAmt(3) = RSet(Format(Val(PurAmount), "0.00"), 31)
        ' Closes the last receipt group, but only when something is still open.
        If Not Val(PurAmount) = 0 Or Not Val(EstPcs) = 0 Or Not Trim(Karatage) = "" Or Not Trim(Remark2) = "" Then
            PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(2) & EstAmt(3))
            PrintLine(1, "[E-" & SalseHandPrev & "]")
            PrintLine(1, "------------------------------------------------------------------")
        End If
        Remark2 = "" : EstPcs = 0 : Karatage = "" : PurAmount = 0

        ' Receipt totals print as gross weight, net weight, pieces and ChkMtotal. A zero weight
        ' prints "Total" instead of a number.
        EstAmt(0) = LSet("Total", 28)
        EstAmt(0) = RSet(IIf(Val(TotEstGWt) = 0, "Total", Format(Val(TotEstGWt), "0.000")), 9)
        EstAmt(2) = RSet(IIf(Val(TotEstNWt) = 0, "Total", Format(Val(TotEstNWt), "0.000")), 9)
        EstAmt(1) = RSet(TotEstPcs, 8)
        EstAmt(3) = RSet(Format(Val(ChkMtotal), "0.00"), 40)

        If Not Val(TotEstGWt) = 0 Or Not Val(TotEstPcs) = 0 Or Not Trim(ChkMtotal) = 0 Then
            PrintLine(1, EstAmt(0) & EstAmt(2) & EstAmt(1) & EstAmt(3))
        End If
        EstAmt(2) = ""
        ' Purchase tax is printed as one combined line. When the last taxed purchase row's TaxPer
        ' is 12 the label reads 6% each, and any other rate gets the 1.5% label. The tax is then
        ' added to ChkMtotal for the purchase subtotal.
        If Not Val(ROCoin) = 0 Then
            If SalTuWt = 12 Then
                EstAmt(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                EstAmt(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If
            EstAmt(1) = RSet("", 1) : EstAmt(3) = RSet(Format(ROCoin, "0.00"), 40) : PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(3)) : EstAmt(0) = LSet("", 17) : EstAmt(1) = RSet("", 9) : EstAmt(3) = RSet(Format(ROCoin + Val(ChkMtotal), "0.00"), 40)
            PrintLine(1, "------------------------------------------------------------------")
            PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(3))
        End If
        ' The balance appears only when both a sale total and a purchase total exist. For example,
        ' a sale of 10300 against a purchase of 4000 with tax 120 gives 10300 - 4120 = 6180.00.
        If Not Val(ChkMtotal) = 0 And Not Val(EstTotAmount) = 0 Then
            PrintLine(1, "------------------------------------------------------------------") : PrintLine(1, "") : PrintLine(1, "")
            EstAmt(0) = LSet("BALANCE", 17) : EstAmt(1) = RSet("", 9)
            EstAmt(3) = RSet(Format(Val(Val(EstTotAmount)) - Val(ROCoin + Val(ChkMtotal)), "0.00"), 40) : PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(3))
        End If

        ' The first order number found is printed with the first non-zero advance, or with a blank
        ' amount when there is none.
        If Not Trim(DesignCode) = "" Then
            PrintLine(1, "------------------------------------------------------------------")
            EstAmt(0) = LSet(Trim(DesignCode), 17) : EstAmt(1) = RSet("", 9)
            EstAmt(3) = RSet(IIf(Val(DeliDetails) = 0, "", Format(Val(DeliDetails), "0.00")), 40) : PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(3))
        End If
        ' Remaining is the sale total less purchase value, purchase tax and the advance.
        If Not Val(DeliDetails) = 0 Then
            PrintLine(1, "------------------------------------------------------------------")
            EstAmt(0) = LSet("Remaining", 17) : EstAmt(1) = RSet("", 9)
            EstAmt(3) = RSet(Format(Val(Val(EstTotAmount)) - Val(ROCoin + Val(ChkMtotal) + Val(DeliDetails)), "0.00"), 40) : PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(3))
        End If
        ' The sales-return summary nets sale weight against returned weight. Bal Weight uses gross
        ' weights only, while Calc Weight adds wastage to each side, and every figure is rounded
        ' to three decimals before subtracting.
        If SRFormat Then
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Sal Weight : " & RSet(Format(Val(TotSalGWt), "0.000"), 14))
            PrintLine(1, "SR  Weight : " & RSet(Format(Val(TotSRGWt), "0.000"), 14))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "Bal Weight : " & RSet(Format(Val(Format(Val(TotSalGWt), "0.000")) - Val(Format(Val(TotSRGWt), "0.000")), "0.000"), 14))
            PrintLine(1, "Sal Wastage: " & RSet(Format(Val(SalWastage), "0.000"), 14))
            PrintLine(1, "SR  Wastage: " & RSet(Format(Val(SRWastage), "0.000"), 14))
            PrintLine(1, "Calc Weight: " & RSet(Format(Val(Format((Val(TotSalGWt) + Val(SalWastage)), "0.000")) - Val(Format((Val(TotSRGWt) + Val(SRWastage)), "0.000")), "0.000"), 14))
            Dim EsstRate As Double
            EsstRate = 0
            ' When the sale side plus wastage outweighs the returned side, the gold rate from row
            ' 0 is used. Otherwise the last SR rate is used if it is positive, with the gold rate
            ' as the fallback.
            If Val(Val(TotSalGWt) + Val(SalWastage)) > Val(Val(TotSRGWt) + Val(SRWastage)) Then
                EsstRate = Format(DataSalView("GRATE", 0).Value, "0.00")
            ElseIf Val(SrRate) > 0 Then
                EsstRate = Format(SrRate, "0.00")
            Else
                EsstRate = Format(DataSalView("GRATE", 0).Value, "0.00")
            End If
            PrintLine(1, "Rate       : " & RSet(Format(EsstRate, "0.00"), 14))
            ' Amount is Calc Weight times the chosen rate. For example, sale 10.000 + 0.800 and
            ' return 8.000 + 0.500 give 2.300 g, and at a rate of 6000.00 that comes to 13800.00.
            PrintLine(1, "Amount     : " & RSet(Format(Val(Format(Val(Format((Val(TotSalGWt) + Val(SalWastage)), "0.000")) - Val(Format((Val(TotSRGWt) + Val(SRWastage)), "0.000")), "0.000")) * Val(Format(EsstRate, "0.00")), "0.00"), 14))
            ' Each charge line is the sale total less the purchase and SR totals combined, and a
            ' line prints only if the difference is non-zero.
            If Not Val(HM) - Val(Val(ROHM) + Val(SRHM)) = 0 Then
                PrintLine(1, "Hallmark   : " & RSet(Format(Val(HM) - Val(Val(ROHM) + Val(SRHM)), "0.00"), 14))
            End If
            If Not Val(Making) - Val(Val(ROMaking) + Val(SRMaking)) = 0 Then
                PrintLine(1, "Making     : " & RSet(Format(Val(Making) - Val(Val(ROMaking) + Val(SRMaking)), "0.00"), 14))
            End If
            If Not Val(Others) - Val(Val(ROOthers) + Val(SROthers)) = 0 Then
                PrintLine(1, "Others     : " & RSet(Format(Val(Others) - Val(Val(ROOthers) + Val(SROthers)), "0.00"), 14))
            End If

            ' The tax difference is split equally between CGST and SGST.
            PrintLine(1, "CGST       : " & RSet(Format(Val(Val(TaxAmt) - Val(ROTax)) / 2, "0.00"), 14))
            PrintLine(1, "SGST       : " & RSet(Format(Val(Val(TaxAmt) - Val(ROTax)) / 2, "0.00"), 14))
            ' TOTAL adds the tax difference, the HM, making and other differences, and the weight
            ' amount, each rounded to two decimals. The charge differences count here even when
            ' their lines were not printed.
            PrintLine(1, "TOTAL      : " & RSet(Format(Val(Format(Val(Val(TaxAmt) - Val(ROTax)), "0.00")) + Val(Format(Val(Val(HM) - Val(Val(ROHM) + Val(SRHM))), "0.00")) + Val(Format(Val(Val(Making) - Val(Val(ROMaking) + Val(SRMaking))), "0.00")) + Val(Format(Val(Val(Others) - Val(Val(ROOthers) + Val(SROthers))), "0.00")) + Val(Val(Format(Val(Format((Val(TotSalGWt) + Val(SalWastage)), "0.000")) - Val(Format((Val(TotSRGWt) + Val(SRWastage)), "0.000")), "0.000")) * Val(Format(EsstRate, "0.00"))), "0.00"), 14))
        End If
        CollAmt = 0
        ' Lists each collection entry. Receipt entries ("R") are shown and summed with their sign
        ' flipped, and CASH is relabelled "TO PAY". Other entries keep their sign, and CASH
        ' becomes "CASH RECEIVED". For example, an R entry of CASH 5000 prints "TO PAY -5000.00"
        ' and lowers CollAmt by 5000.
        For Cnts As Integer = 0 To DataColl.RowCount - 2
            EstAmt(0) = "" : EstAmt(1) = "" : EstAmt(2) = "" : EstAmt(3) = "" : EstAmt(4) = "" : EstAmt(5) = ""
            BillHead = Trim(DataColl(0, 0).Value & "")
            EstAmt(6) = Trim(DataColl("Details", Cnts).Value & "")
            If UCase(Trim(DataColl("RecIss", Cnts).Value & "")) = "R" Then
                If UCase(Trim(EstAmt(6))) = "CASH" Then EstAmt(6) = "TO PAY" : EstAmt(7) = Format(Val(Trim(DataColl("Amounts", Cnts).Value & "")) * -1, "0.00") Else EstAmt(7) = Format(Val(Trim(DataColl("Amounts", Cnts).Value & "")) * -1, "0.00")
                CollAmt = CollAmt + Val(Format((Val(Trim(DataColl("Amounts", Cnts).Value & "")) * -1), "0.00"))
            Else
                CollAmt = CollAmt + Val(Format(Val(Trim(DataColl("Amounts", Cnts).Value & "")), "0.00"))
                If UCase(Trim(EstAmt(6))) = "CASH" Then EstAmt(6) = "CASH RECEIVED"
                EstAmt(7) = Trim(DataColl("Amounts", Cnts).Value & "")
            End If
            ' The 55-character label plus the 11-character amount gives 66 columns.
            EstAmt(0) = LSet(EstAmt(6), 55) : EstAmt(3) = RSet(Format(Val(EstAmt(7)), "0.00"), 11)
            PrintLine(1, EstAmt(0) & EstAmt(3))
        Next
        ' The final balance is the sale total less the purchase subtotal, minus the signed
        ' collection sum. It prints only when collections are non-zero.
        If Not Val(CollAmt) = 0 Then
            PrintLine(1, "------------------------------------------------------------------")
            EstAmt(0) = LSet("BALANCE", 17) : EstAmt(1) = RSet("", 9)
            EstAmt(3) = RSet(Format(Val(Format(Val(Val(EstTotAmount)) - Val(ROCoin + Val(ChkMtotal)), "0.00")) - Val(CollAmt), "0.00"), 40) : PrintLine(1, EstAmt(0) & EstAmt(1) & EstAmt(3))
        End If
        PrintLine(1, "------------------------------------------------------------------")
        ' The footer tags the slip with the estimate number, the node ID and the operator short
        ' name, all taken from row 0.
        PrintLine(1, "[EstNo-" & Trim(DataSalView("EstNo", 0).Value & "") & "]" & "    " & "[" & Trim(DataSalView("Node_ID", 0).Value & "") & "]" & " [" & Trim(DataSalView("OperShName", 0).Value & "") & "]")
        PrintLine(1, "")
        ' CoinAmt belongs to the form. Any non-zero value adds the coin card-charge note.
        If Not Val(CoinAmt) = 0 Then
            PrintLine(1, "Card Service Charge 1.3% Collected for Coin Products Only.")
        End If
        ' Lines holding only escape sequences and spaces feed blank paper before the signature
        ' area.
        PrintLine(1, "") : PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2)) : PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2)) : PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2)) : PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2)) : PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2)) : PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2)) : PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))

        ' A non-zero discount total prints as a bare number, indented two spaces.
        If Not Val(TotDiscAmt) = 0 Then PrintLine(1, Space(2) & Val(TotDiscAmt))
        PrintLine(1, Space(21) & "Floor Incharge Signature")
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2)) : PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2)) : PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2)) : PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2)) : PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, "")
        ' The last escape command ends the slip. It is the final content written before file
        ' number 1 is closed.
        PrintLine(1, Chr(27) & "i")
        Finally
            FileClose(1)
        End Try
        Dim IntCnt, FunCnt As Integer
        Dim Dint_NoPrint As Integer
        ' The batch file is created only if it does not exist. It copies EstPrint.txt to the PRN
        ' device with "type ... >Prn" and then exits.
        If Dir(conset.SKCurDir + "\EstimatePrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir + "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type " + Chr(34) + conset.SKCurDir + "\EstPrint.txt" + Chr(34) + ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If

        ' The copy count comes from an input box with a default of 1. If the input is cancelled or
        ' not numeric, Val gives 0 and nothing prints.
        Dint_NoPrint = Val(InputBox("Enter The Copys", "R.Anand", 1))
        For R1 As Integer = 1 To Dint_NoPrint
            ' Shell returns without waiting, so from the second copy onward a busy loop of 10000 ×
            ' 150000 iterations spaces out the print jobs.
            If R1 > 1 Then
                For IntCnt = 1 To 10000
                    For FunCnt = 1 To 150000
                    Next FunCnt
                Next IntCnt
            End If

            Call Shell(Chr(34) + conset.SKCurDir + "\EstimatePrint.Bat" + Chr(34), AppWinStyle.MinimizedFocus)
        Next R1
    End Sub
End Class
