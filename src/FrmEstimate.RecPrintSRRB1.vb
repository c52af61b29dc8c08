' Builds a printable estimate slip for gold and silver items from the rows of DataSalView and
' DataColl, writes it to EstPrint.txt with printer escape sequences, and passes it to a batch file
' that copies it to the printer. The work runs as one pass in a fixed order. First comes a header
' chosen by the first row's BillType. Then come issue rows (RecIss "I") grouped by StoneLine, then
' receipt rows (RecIss "R"), then payment rows from DataColl. Running totals are locals carried
' from one section to the next, so the balance lines depend on the order of the sections. Many
' labels, widths and columns switch on compcode. File number 1 is used for the slip, closed in
' Finally, and then reused for the batch file.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Takes no arguments and returns nothing. Its inputs are form-level state (compcode, SKCurDir,
    ''' DataSalView, DataColl), and its outputs are the two files on disk and the launched batch
    ''' process. Every total is a local set to zero below, so each call starts fresh.
    ''' </summary>
    Private Sub RecPrintSRRB1()
        ' GstPer is local and is not assigned again in this method, so each "GstPer = 12" test
        ' below takes its Else branch.
        Dim GstPer As Double = 0
        ' Sums each issue row's rounded wastage-times-rate and rounded Making. It is printed and
        ' subtracted only in the special-discount block.
        Dim TAGAMT As Double = 0
        Dim cmpd As String = "", sah As String = ""
        Dim FullWt As Boolean = False
        ' When True, the issue lines show an "@rate" making-charge column. Only the prompt below
        ' can turn it off.
        Dim Tmc As Boolean = True
        Dim CowrYN As Boolean
        Dim StoneNames, VendorNames, Remarks, StockType, PostPrice, OrderNo As String
        Dim Pieces, StockWt, Sales, PurQty, PSWt, PStones, stnrate, Net_Amount, Wastage, InVat As Double
        Dim Amount, TotAmount, SpAMT, GrsNetTot, Purity, Disc, PureWt, BalanceAMT As Double
        Dim Advance As Double
        ' StoneLine value of the previous row handled in the current pass. Zero means no group is
        ' open yet, which suppresses the group flush on the first row.
        Dim line2 As Integer
        Dim i As Integer

        ' The MC prompt is shown only for these four codes. Answering No clears Tmc, which blanks
        ' the making-charge rate column. Yes, or any other company, keeps it.
        If UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Then
            CowrYN = MsgBox("MC Print", vbYesNo + vbQuestion, "M.Arun") = vbNo
            If CowrYN = True Then Tmc = False
        End If
        line2 = 0
        With DataSalView
            ' Fixed column buffer reused for every printed line. Slots 0 to 4 hold the padded
            ' columns, and slots 6 and 7 hold the payment description and amount in the DataColl
            ' section. A slot keeps its last value until it is reassigned.
            Dim ST(10) As String
            StoneNames = ""
            VendorNames = ""
            Remarks = ""
            StockType = ""
            PostPrice = ""
            OrderNo = ""
            Pieces = 0
            StockWt = 0
            Sales = 0
            PurQty = 0
            PSWt = 0
            PStones = 0
            stnrate = 0
            Net_Amount = 0
            Wastage = 0
            InVat = 0
            Amount = 0
            TotAmount = 0
            SpAMT = 0
            GrsNetTot = 0
            Purity = 0
            Advance = 0
            Disc = 0
            PureWt = 0
            ' Output mode replaces any earlier EstPrint.txt, so each call produces a slip holding
            ' only this estimate.
            FileOpen(1, SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' Everything written between here and Finally goes to handle 1. If any line throws,
            ' the file is still closed, but the batch and Shell steps after End Try are skipped.
            Try
            PrintLine(1, "")
            PrintLine(1, "")

            ' The first row's BillType alone selects the title and column header. "PU", "SR",
            ' "PUR" and "EXR" get item/purity/amount headings, and anything else, including blank,
            ' gets ESTIMATE SLIP with wastage and MC columns. The company block is printed only
            ' for SRRB1 and SRRB7.
            If UCase(Trim(.Rows(0).Cells("BillType").Value & "")) = "PU" Then
                If UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRB7" Then
                    cmpd = "GOLDEN ORNAMENTS"
                    ' Centres the bold title on a narrower scale: 17 minus half the trimmed
                    ' length, rounded by Format "0". A 16-character name gives 17 - 8 = 9 leading
                    ' spaces. The text sits between two ESC "!" sequences, and the byte after the
                    ' second one sets the mode left for the following lines.
                    PrintLine(1, Space(Format(17 - (Len(Trim(cmpd)) / 2), "0")) & Chr(27) & "!" & " " & Trim(cmpd) & Chr(27) & "!" & Chr(2))
                    cmpd = "1/23, Sample Building,"
                    ' Centres within the 46-column width used by the dash rules: (46 - length) /
                    ' 2. A 22-character line gives 12 spaces, and a 10-character line gives 18.
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "Main Road,"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "Sample Town - 600 000."
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "CELL : 00000 00000"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    PrintLine(1, "----------------------------------------------")
                End If
                ' The title is wrapped in ESC "!" sequences. The closing sequence ends with
                ' Chr(1), unlike the company name, which ends with Chr(2).
                PrintLine(1, Chr(27) & "!" & " " & Space(2) & "WORN_OUT ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                ' The date is shown as day/short month/year. UpTime is printed exactly as stored,
                ' with no formatting.
                PrintLine(1, "DATE : " & Format(.Rows(0).Cells("EstDate").Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Rows(0).Cells("UpTime").Value)
                ' The gold rate is left-aligned in 11 columns so the silver label starts at a
                ' fixed place. The silver rate goes through Val, so a blank cell prints 0.00.
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Rows(0).Cells("GRATE").Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Rows(0).Cells("SRATE").Value), "0.00"))
                PrintLine(1, "----------------------------------------------")

                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(.Rows(0).Cells("BillType").Value & "")) = "SR" Then
                If UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRB7" Then
                    cmpd = "GOLDEN ORNAMENTS"
                    PrintLine(1, Space(Format(17 - (Len(Trim(cmpd)) / 2), "0")) & Chr(27) & "!" & " " & Trim(cmpd) & Chr(27) & "!" & Chr(2))
                    cmpd = "1/23, Sample Building,"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "Main Road,"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "Sample Town - 600 000."
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "CELL : 00000 00000"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))

                    PrintLine(1, "----------------------------------------------")
                End If
                PrintLine(1, Chr(27) & "!" & " " & Space(2) & "SALES RETURN ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Rows(0).Cells("EstDate").Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Rows(0).Cells("UpTime").Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Rows(0).Cells("GRATE").Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Rows(0).Cells("SRATE").Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(.Rows(0).Cells("BillType").Value & "")) = "PUR" Then
                If UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRB7" Then
                    cmpd = "GOLDEN ORNAMENTS"
                    PrintLine(1, Space(Format(17 - (Len(Trim(cmpd)) / 2), "0")) & Chr(27) & "!" & " " & Trim(cmpd) & Chr(27) & "!" & Chr(2))
                    cmpd = "1/23, Sample Building,"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "Main Road,"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "Sample Town - 600 000."
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "CELL : 00000 00000"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))

                    PrintLine(1, "----------------------------------------------")
                End If
                PrintLine(1, Chr(27) & "!" & " " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Rows(0).Cells("EstDate").Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Rows(0).Cells("UpTime").Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Rows(0).Cells("GRATE").Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Rows(0).Cells("SRATE").Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")

            ElseIf UCase(Trim(.Rows(0).Cells("BillType").Value & "")) = "EXR" Then
                If UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRB7" Then
                    cmpd = "GOLDEN ORNAMENTS"
                    PrintLine(1, Space(Format(17 - (Len(Trim(cmpd)) / 2), "0")) & Chr(27) & "!" & " " & Trim(cmpd) & Chr(27) & "!" & Chr(2))
                    cmpd = "1/23, Sample Building,"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "Main Road,"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "Sample Town - 600 000."
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "CELL : 00000 00000"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    PrintLine(1, "----------------------------------------------")
                End If
                PrintLine(1, Chr(27) & "!" & " " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Rows(0).Cells("EstDate").Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Rows(0).Cells("UpTime").Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Rows(0).Cells("GRATE").Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Rows(0).Cells("SRATE").Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")

            Else
                If UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRB7" Then
                    cmpd = "GOLDEN ORNAMENTS"
                    PrintLine(1, Space(Format(17 - (Len(Trim(cmpd)) / 2), "0")) & Chr(27) & "!" & " " & Trim(cmpd) & Chr(27) & "!" & Chr(2))
                    cmpd = "1/23, Sample Building,"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "Main Road,"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "Sample Town - 600 000."
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    cmpd = "CELL : 00000 00000"
                    PrintLine(1, Space(Format((46 - Len(Trim(cmpd))) / 2, "0")) & Trim(cmpd))
                    PrintLine(1, "----------------------------------------------")
                End If
                ' Centred with the same 17-based formula as the company name. This branch alone
                ' uses the WAST / MC/HM/OTH column heading.
                cmpd = "ESTIMATE SLIP"
                PrintLine(1, Space(Format(17 - (Len(Trim(cmpd)) / 2), "0")) & Chr(27) & "!" & " " & Trim(cmpd) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Rows(0).Cells("EstDate").Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Rows(0).Cells("UpTime").Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Rows(0).Cells("GRATE").Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Rows(0).Cells("SRATE").Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT               WAST  MC/HM/OTH   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            End If
            ' Stops at RowCount - 2, so the final grid row is never read in this pass, or in the
            ' receipt and payment passes that use the same bound.
            For i = 0 To .RowCount - 2
                If Trim(OrderNo) = "" Then OrderNo = .Rows(i).Cells("OrderNo").Value & ""
                ' Only the first non-zero advance and the first non-empty order number are kept.
                If Val(Advance) = 0 Then Advance = Val(.Rows(i).Cells("Advance").Value & "")
                ' The first pass handles only issue rows. Receipt rows are skipped here and
                ' printed in the second loop after the issue totals.
                If UCase(Trim(.Rows(i).Cells("RecIss").Value & "")) = "I" Then
                    ' A change of StoneLine from a non-zero previous value closes the previous
                    ' group. For StoneLine 1, 1, 2, rows one and two build up group 1, and row
                    ' three prints its summary before starting group 2. This must run before sah
                    ' and the group fields below are overwritten by the current row.
                    If Not Val(.Rows(i).Cells("StoneLine").Value & "") = line2 And Not line2 = 0 Then
                        ' Group summary: the tag label in 17 columns, piece count in 9, the word
                        ' Pcs in 9, and the group's summed line values in 11.
                        ST(0) = LSet(StoneNames, 17)
                        ST(1) = RSet(Pieces, 9)
                        ST(2) = LSet(" Pcs", 9)
                        ST(3) = RSet(Format(Val(stnrate), "0.00"), 11)
                        ' For these three codes the piece count and Pcs text are blanked and an
                        ' extra empty line is printed before the summary.
                        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then ST(1) = RSet("", 9) : ST(2) = LSet("", 9) : PrintLine(1, "")
                        PrintLine(1, ST(0) & ST(1) & ST(2) & ST(3))
                        ' PSWt holds only the value from the group's last metal row, not a group
                        ' sum.
                        If Val(PSWt) > 0 Then PrintLine(1, "[PS] " & Format(Val(PSWt), "0.000"))
                        StoneNames = ""
                        Pieces = 0
                        StockType = ""
                        stnrate = 0
                        ' sah still holds SalesSHName from the group's last row, because it is
                        ' reassigned only after this flush.
                        PrintLine(1, "[E-" & sah & "]")
                        PrintLine(1, "")
                    End If
                    Remarks = .Rows(i).Cells("Remarks").Value & ""
                    sah = Trim(.Rows(i).Cells("SalesSHName").Value & "")
                    ' A blank StoneCalc marks a metal item line with weights and charges. The "P",
                    ' "C" and "G" branches print stone lines. Any other value prints nothing for
                    ' that row.
                    If Trim(.Rows(i).Cells("StoneCalc").Value & "") = "" Then
                        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                            ST(0) = Trim(.Rows(i).Cells("ItemName").Value & "") & " @" & .Rows(i).Cells("Rate").Value & ""
                            ST(1) = ""
                        Else


                            ' The item name is padded to 29 and "@rate" right-aligned in 8, giving
                            ' a 37-column first line. The three special codes instead run name and
                            ' rate together without padding.
                            ST(0) = LSet(.Rows(i).Cells("ItemName").Value & "", 29)
                            ST(1) = RSet("@" & .Rows(i).Cells("Rate").Value & "", 8)
                        End If
                        ' The group label is the TagId. When TagId is blank it falls back to "[H]"
                        ' followed by the vendor name.
                        StoneNames = Trim(.Rows(i).Cells("TagId").Value & "")
                        PSWt = Val(.Rows(i).Cells("PSWt").Value & "")
                        PStones = Val(PStones) + Val(.Rows(i).Cells("PSWt").Value & "")
                        If Trim(StoneNames) = "" Then StoneNames = "[H]" & Trim(.Rows(i).Cells("VendorName").Value & "")
                        StockType = Trim(.Rows(i).Cells("TagTypeName").Value & "")
                        Pieces = Val(.Rows(i).Cells("Pieces").Value & "")
                        ' These totals grow only from metal rows: Sales counts pieces, SpAMT sums
                        ' gross weight, and GrsNetTot sums net weight. Stone rows add nothing to
                        ' them.
                        Sales = Sales + Pieces
                        SpAMT = SpAMT + Val(.Rows(i).Cells("GrsWeight").Value & "")
                        GrsNetTot = GrsNetTot + Val(.Rows(i).Cells("NetWeight").Value & "")
                        PrintLine(1, ST(0) & ST(1))
                        ' With a non-zero LESSWEIGHT, gross and less weights get their own lines.
                        ' The Net.Wt label and value are left in ST(0) and ST(1) and printed with
                        ' the wastage and MC columns further down. Without it, only the gross
                        ' weight goes on that combined line.
                        If Val(.Rows(i).Cells("LESSWEIGHT").Value & "") > 0 Then
                            ST(0) = LSet("Grs.Wt", 9)
                            ST(1) = RSet(IIf(Val(.Rows(i).Cells("GrsWeight").Value & "") = 0, "", Format(Val(.Rows(i).Cells("GrsWeight").Value & ""), "0.000")), 9)
                            PrintLine(1, ST(0) & ST(1))
                            ST(0) = LSet("LessWt", 9)
                            ST(1) = RSet(IIf(Val(.Rows(i).Cells("LESSWEIGHT").Value & "") = 0, "", Format(Val(.Rows(i).Cells("LESSWEIGHT").Value & ""), "0.000")), 9)
                            PrintLine(1, ST(0) & ST(1))
                            ST(0) = LSet("Net.Wt", 9)
                            ST(1) = RSet(IIf(Val(.Rows(i).Cells("NetWeight").Value & "") = 0, "", Format(Val(.Rows(i).Cells("NetWeight").Value & ""), "0.000")), 9)
                        Else
                            ' These three codes show the row's piece count in the first column
                            ' instead of the Grs.Wt label.
                            If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                                ST(0) = LSet(Val(Pieces), 9)
                            Else
                                ST(0) = LSet("Grs.Wt", 9)
                            End If
                            ST(1) = RSet(IIf(Val(.Rows(i).Cells("GrsWeight").Value & "") = 0, "", Format(Val(.Rows(i).Cells("GrsWeight").Value & ""), "0.000")), 9)
                        End If

                        ' Wastage column, 8 wide. A non-zero WasPer is shown as a percentage for
                        ' SRRV0, and for the three special codes only when FullWt is True.
                        ' Otherwise the wastage weight is shown to 3 decimals, or left blank when
                        ' it is zero.
                        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                            If FullWt = True Then
                                If Not Val(.Rows(i).Cells("WasPer").Value & "") = 0 Then
                                    ST(2) = RSet(Val(.Rows(i).Cells("WasPer").Value & "") & "%", 8)
                                Else
                                    ST(2) = RSet(IIf(Val(.Rows(i).Cells("Wastage").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Wastage").Value & ""), "0.000")), 8)
                                End If
                            Else
                                ST(2) = RSet(IIf(Val(.Rows(i).Cells("Wastage").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Wastage").Value & ""), "0.000")), 8)
                            End If
                        Else
                            If UCase(Trim(compcode)) = "SRRV0" Then
                                If Not Val(.Rows(i).Cells("WasPer").Value & "") = 0 Then
                                    ST(2) = RSet(Val(.Rows(i).Cells("WasPer").Value & "") & "%", 8)
                                Else
                                    ST(2) = RSet(IIf(Val(.Rows(i).Cells("Wastage").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Wastage").Value & ""), "0.000")), 8)
                                End If
                            Else

                                ST(2) = RSet(IIf(Val(.Rows(i).Cells("Wastage").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Wastage").Value & ""), "0.000")), 8)
                            End If
                        End If
                        TAGAMT = TAGAMT + Val(Format((Val(.Rows(i).Cells("Wastage").Value & "") * Val(.Rows(i).Cells("Rate").Value & "")), "0"))
                        ST(3) = RSet(IIf(Val(.Rows(i).Cells("Making").Value & "") + Val(.Rows(i).Cells("HM").Value & "") + Val(.Rows(i).Cells("OTHERS").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Making").Value & "") + Val(.Rows(i).Cells("HM").Value & "") + Val(.Rows(i).Cells("OTHERS").Value & ""), "0")), 8)
                        TAGAMT = TAGAMT + Val(Format((Val(.Rows(i).Cells("Making").Value & "")), "0"))
                        ' The MC column starts as 11 blanks. The first non-zero basis among MCPCS,
                        ' MCGM, MCFIX and MCPER is shown after "@", and MCPER also gets a "%".
                        ' This happens only when Tmc is on and Making is non-zero.
                        ST(3) = LSet("", 11)
                        If Tmc = True Then
                            If Not Val(.Rows(i).Cells("Making").Value & "") = 0 Then
                                If Not Val(.Rows(i).Cells("MCPCS").Value & "") = 0 Then
                                    ST(3) = RSet("@" & Format(Val(.Rows(i).Cells("MCPCS").Value & ""), "0.00"), 11)
                                ElseIf Not Val(.Rows(i).Cells("MCGM").Value & "") = 0 Then
                                    ST(3) = RSet("@" & Format(Val(.Rows(i).Cells("MCGM").Value & ""), "0.00"), 11)
                                ElseIf Not Val(.Rows(i).Cells("MCFIX").Value & "") = 0 Then
                                    ST(3) = RSet("@" & Format(Val(.Rows(i).Cells("MCFIX").Value & ""), "0.00"), 11)
                                ElseIf Not Val(.Rows(i).Cells("MCPER").Value & "") = 0 Then
                                    ST(3) = RSet("@" & Format(Val(.Rows(i).Cells("MCPER").Value & ""), "0.00") & "%", 11)
                                End If
                            End If
                        End If
                        ST(4) = RSet(IIf((Val(.Rows(i).Cells("Amount").Value & "") - Val(.Rows(i).Cells("StoneAmt").Value & "") - Val(.Rows(i).Cells("DiamondAmt").Value & "") - Val(.Rows(i).Cells("Making").Value & "") - Val(.Rows(i).Cells("HM").Value & "") - Val(.Rows(i).Cells("OTHERS").Value & "")) = 0, "", Format((Val(.Rows(i).Cells("Amount").Value & "") - Val(.Rows(i).Cells("StoneAmt").Value & "") - Val(.Rows(i).Cells("DiamondAmt").Value & "") - Val(.Rows(i).Cells("Making").Value & "") - Val(.Rows(i).Cells("HM").Value & "") - Val(.Rows(i).Cells("OTHERS").Value & "")), "0.00")), 11)
                        ' Prints the weight, wastage and MC-rate line using columns 0 to 3.
                        PrintLine(1, ST(0) & ST(1) & ST(2) & ST(3))
                        ' A non-zero HM gets its own line. The listed codes print a plain "HM"
                        ' line. Other codes print "Hallmark" with the first non-zero basis among
                        ' HMPCS, HMGM, HMFIX and HMPER, and with FIX no figure is shown in the
                        ' basis column.
                        If Not Val(.Rows(i).Cells("HM").Value & "") = 0 Then
                            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Then
                                ST(0) = LSet("HM", 9)
                                ST(1) = RSet("", 9)
                                ST(2) = RSet("", 9)
                                ST(4) = RSet(IIf(Val(.Rows(i).Cells("HM").Value & "") = 0, "", Format(Val(.Rows(i).Cells("HM").Value & ""), "0.00")), 11)
                                PrintLine(1, ST(0) & ST(1) & ST(2) & ST(4))
                            Else
                                ST(0) = LSet("Hallmark", 9)
                                If Not Val(.Rows(i).Cells("HMPCS").Value & "") = 0 Then
                                    ST(1) = RSet("PER PCS", 9)
                                    ST(2) = RSet(IIf(Val(.Rows(i).Cells("HMPCS").Value & "") = 0, "", Format(Val(.Rows(i).Cells("HMPCS").Value & ""), "0.00")), 8)
                                ElseIf Not Val(.Rows(i).Cells("HMGM").Value & "") = 0 Then
                                    ST(1) = RSet("PER GM", 9)
                                    ST(2) = RSet(IIf(Val(.Rows(i).Cells("HMGM").Value & "") = 0, "", Format(Val(.Rows(i).Cells("HMGM").Value & ""), "0.00")), 8)
                                ElseIf Not Val(.Rows(i).Cells("HMFIX").Value & "") = 0 Then
                                    ST(1) = RSet("FIX", 9)
                                    ST(2) = ""
                                ElseIf Not Val(.Rows(i).Cells("HMPER").Value & "") = 0 Then
                                    ST(1) = RSet("HM %", 9)
                                    ST(2) = RSet(IIf(Val(.Rows(i).Cells("HMPER").Value & "") = 0, "", Format(Val(.Rows(i).Cells("HMPER").Value & ""), "0.00")), 8)
                                Else
                                    ST(1) = RSet("", 9)
                                    ST(2) = RSet("", 9)
                                End If
                                ST(4) = RSet(IIf(Val(.Rows(i).Cells("HM").Value & "") = 0, "", Format(Val(.Rows(i).Cells("HM").Value & ""), "0.00")), 11)
                                PrintLine(1, ST(0) & ST(1) & ST(2) & ST(4))
                            End If
                        End If
                        ' A non-zero OTHERS charge is printed on its own line with the amount in
                        ' the 11-column amount slot.
                        If Not Val(.Rows(i).Cells("OTHERS").Value & "") = 0 Then
                            ST(0) = LSet("OTHERS", 9)
                            ST(1) = RSet("", 9)
                            ST(2) = RSet("", 9)
                            ST(4) = RSet(IIf(Val(.Rows(i).Cells("OTHERS").Value & "") = 0, "", Format(Val(.Rows(i).Cells("OTHERS").Value & ""), "0.00")), 11)
                            PrintLine(1, ST(0) & ST(1) & ST(2) & ST(4))
                        End If
                        ' The value carried into the totals for a metal row is Amount minus
                        ' StoneAmt minus DiamondAmt, to 2 decimals, or blank when that is zero. So
                        ' Amount 52000 with StoneAmt 1500 contributes 50500.
                        ST(4) = RSet(IIf(Val(.Rows(i).Cells("Amount").Value & "") - Val(.Rows(i).Cells("StoneAmt").Value & "") - Val(.Rows(i).Cells("DiamondAmt").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Amount").Value & "") - Val(.Rows(i).Cells("StoneAmt").Value & "") - Val(.Rows(i).Cells("DiamondAmt").Value & ""), "0.00")), 11)
                    ElseIf Trim(.Rows(i).Cells("StoneCalc").Value & "") = "P" Then
                        ' Piece-based stone line. IGI CHARGES shows no quantity or rate. Otherwise
                        ' the quantity column shows pieces to one decimal, or, when pieces are
                        ' zero, the stone weight with a "G" prefix (0.25 prints as G0.250).
                        ST(0) = LSet(.Rows(i).Cells("ItemName").Value & "", 9)
                        If UCase(Trim(.Rows(i).Cells("ItemName").Value & "")) = "IGI CHARGES" Then
                            ST(1) = RSet("", 9)
                            ST(2) = RSet("", 8)
                        Else
                            ST(1) = RSet(IIf(Val(.Rows(i).Cells("Pieces").Value & "") = 0, IIf(Val(.Rows(i).Cells("stnwt").Value & "") = 0, "", "G" & Format(Val(.Rows(i).Cells("stnwt").Value & ""), "0.000")), Format(Val(.Rows(i).Cells("Pieces").Value & ""), "0.0")), 9)
                            ST(2) = RSet(IIf(Val(.Rows(i).Cells("Rate").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Rate").Value & ""), "0")), 8)
                        End If
                        ST(4) = RSet(IIf(Val(.Rows(i).Cells("Amount").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Amount").Value & ""), "0.00")), 11)
                        PrintLine(1, ST(0) & ST(1) & ST(2) & ST(4))
                    ElseIf Trim(.Rows(i).Cells("StoneCalc").Value & "") = "C" Then
                        ST(0) = LSet(.Rows(i).Cells("ItemName").Value & "", 9)
                        ST(1) = RSet("", 9)
                        ST(2) = RSet("", 8)
                        ST(4) = RSet(IIf(Val(.Rows(i).Cells("Amount").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Amount").Value & ""), "0.00")), 11)
                        PrintLine(1, ST(0) & ST(1) & ST(2) & ST(4))
                        PrintLine(1, LSet(IIf(Val(.Rows(i).Cells("Pieces").Value & "") = 0, "", "Pcs " & Val(.Rows(i).Cells("Pieces").Value & "") & " ") & IIf(Val(.Rows(i).Cells("DiaWtCt").Value & "") = 0, "", "Ct " & Format(Val(.Rows(i).Cells("DiaWtCt").Value & ""), "0.000")), 18) & RSet(IIf(Val(.Rows(i).Cells("Rate").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Rate").Value & ""), "0")), 8))
                    ElseIf Trim(.Rows(i).Cells("StoneCalc").Value & "") = "G" Then
                        ST(0) = LSet(.Rows(i).Cells("ItemName").Value & "", 9)
                        ST(1) = RSet(IIf(Val(.Rows(i).Cells("stnwt").Value & "") = 0, "", "G" & Format(Val(.Rows(i).Cells("stnwt").Value & ""), "0.000")), 9)
                        ST(2) = RSet(IIf(Val(.Rows(i).Cells("Rate").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Rate").Value & ""), "0")), 8)
                        ST(4) = RSet(IIf(Val(.Rows(i).Cells("Amount").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Amount").Value & ""), "0.00")), 11)
                        PrintLine(1, ST(0) & ST(1) & ST(2) & ST(4))
                    End If
                    ' Totals are taken from the padded text in ST(4). Val skips the leading
                    ' spaces, so "   50500.00" adds 50500, and a blank column adds 0. stnrate is
                    ' the per-group sum, and Amount is the sum for the whole issue section.
                    stnrate = Val(stnrate) + Val(ST(4))
                    Amount = Val(Amount) + Val(ST(4))
                    ' Wastage here sums the rows' Tax column. It later becomes the GST line and is
                    ' added into Amount.
                    Wastage = Val(Wastage) + Val(.Rows(i).Cells("Tax").Value & "")
                    ' Set last so the next row's group check compares against this row's
                    ' StoneLine.
                    line2 = Val(.Rows(i).Cells("StoneLine").Value & "")
                End If
            Next
            ' After the loop, the last open group still needs its summary. It prints only if the
            ' group holds a value, a piece count, a type or a label.
            ST(0) = LSet(StoneNames, 17)
            ST(1) = RSet(Pieces, 9)
            ST(2) = LSet(" Pcs", 9)
            ST(3) = RSet(Format(Val(stnrate), "0.00"), 11)
            If Not Val(stnrate) = 0 Or Not Val(Pieces) = 0 Or Not Trim(StockType) = "" Or Not Trim(StoneNames) = "" Then
                If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then ST(1) = RSet("", 9) : ST(2) = LSet("", 9) : PrintLine(1, "")
                PrintLine(1, ST(0) & ST(1) & ST(2) & ST(3))
                If Val(PSWt) > 0 Then PrintLine(1, "[PS] " & Format(Val(PSWt), "0.000"))
                PrintLine(1, "[E-" & sah & "]")
                PrintLine(1, "")
                ' The listed codes skip the Tot.GWt line. The rest print the summed gross weight
                ' before the rule.
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Then
                Else
                    PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(SpAMT), "0.000"), 9))
                    PrintLine(1, "")
                End If
                PrintLine(1, "----------------------------------------------")
            Else
                ' With no group left to flush, the gross-weight total still prints if any weight,
                ' piece or amount total is non-zero.
                If Not Val(SpAMT) = 0 Or Not Val(Sales) = 0 Or Not Trim(Amount) = 0 Then
                    PrintLine(1, "")
                    PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(SpAMT), "0.000"), 9))
                    PrintLine(1, "")
                    PrintLine(1, "----------------------------------------------")
                End If
            End If
            ' Clears the group fields so the receipt section can reuse the same locals without
            ' carrying issue values.
            StoneNames = ""
            Pieces = 0
            StockType = ""
            stnrate = 0
            ST(0) = LSet("Tot.Wt", 9)
            ' The Tot.Wt line shows summed gross weight for the listed codes and summed net weight
            ' for the rest. The word "Total" appears in place of a zero weight.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Then
                ST(1) = RSet(IIf(Val(SpAMT) = 0, "Total", Format(Val(SpAMT), "0.000")), 9)
            Else
                ST(1) = RSet(IIf(Val(GrsNetTot) = 0, "Total", Format(Val(GrsNetTot), "0.000")), 9)
            End If
            ST(2) = RSet(Sales, 8)
            ST(3) = RSet(Format(Val(Amount), "0.00"), 20)
            ' The line prints only when the issue section produced some weight, pieces or amount.
            ' An estimate with only receipts skips it.
            If Not Val(SpAMT) = 0 Or Not Val(Sales) = 0 Or Not Trim(Amount) = 0 Then
                PrintLine(1, ST(0) & ST(1) & ST(2) & ST(3))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
            ' When issue tax is non-zero, a tax line is printed and Amount becomes tax-inclusive,
            ' rounded to 2 decimals through Format and converted back to Double. With Amount 50500
            ' and tax 1515, Amount becomes 52015. The three special codes use a single GST label,
            ' and the rest use split CGST/SGST text.
            If Not Val(Wastage) = 0 Then
                If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                    If GstPer = 12 Then
                        ST(0) = LSet("GST 12%", 25)
                    Else
                        ST(0) = LSet("GST 3%", 25)
                    End If
                    ST(1) = RSet("", 1) : ST(3) = RSet(Format(Wastage, "0.00"), 20)
                    PrintLine(1, ST(0) & ST(1) & ST(3))
                    ST(0) = LSet("TOTAL", 17)
                    ST(1) = RSet("", 9)
                    Dim DDD As Double = 0
                    DDD = Format(Val(Wastage) + Val(Amount), "0.00")
                    Amount = DDD
                    ST(3) = RSet(Format(Val(Amount), "0.00"), 20)
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, ST(0) & ST(1) & ST(3))
                Else
                    If GstPer = 12 Then
                        ST(0) = LSet("CGST 6%  SGST 6%", 25)
                    Else
                        ST(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                    End If
                    ST(1) = RSet("", 1) : ST(3) = RSet(Format(Wastage, "0.00"), 20)
                    PrintLine(1, ST(0) & ST(1) & ST(3))
                    ST(0) = LSet("TOTAL", 17)
                    ST(1) = RSet("", 9)
                    Dim DDD As Double = 0
                    DDD = Format(Val(Wastage) + Val(Amount), "0.00")
                    Amount = DDD
                    ST(3) = RSet(Format(Val(Amount), "0.00"), 20)
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, ST(0) & ST(1) & ST(3))
                End If
            End If
            ' Only for these three codes with a non-zero TAGAMT, and only if the user answers Yes,
            ' TAGAMT is printed as a discount and subtracted from Amount. With Amount 52015 and
            ' TAGAMT 5150, the new total is 46865. The reduced Amount feeds every balance below.
            If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                If Not Val(TAGAMT) = 0 Then
                    If MsgBox("Special Discount Print", vbYesNo + vbQuestion) = vbYes Then
                        ST(0) = LSet("SPECIAL DISCOUNT", 17)
                        ST(1) = RSet("", 9) : ST(3) = RSet(Format(TAGAMT, "0.00"), 20)
                        PrintLine(1, ST(0) & ST(1) & ST(3))

                        PrintLine(1, "----------------------------------------------")
                        ST(0) = LSet("TOTAL", 17)
                        ST(1) = RSet("", 9)
                        Dim DDD As Double = 0
                        DDD = Format(Val(Val(Amount)) - Val(TAGAMT), "0.00")
                        Amount = DDD
                        ST(3) = RSet(Format(Val(Amount), "0.00"), 20)
                        PrintLine(1, ST(0) & ST(1) & ST(3))
                    End If
                End If
            End If
            ' Resets the grouping state so the receipt pass starts with no open group.
            Remarks = ""
            line2 = 0
            For i = 0 To .RowCount - 2

                ' Second pass: receipt rows only. Their values go into TotAmount, Net_Amount and
                ' InVat, never into Amount.
                If UCase(Trim(.Rows(i).Cells("RecIss").Value & "")) = "R" Then
                    ' The PURCHASE heading prints while an issue total exists and no receipt value
                    ' has yet been added to TotAmount. If a receipt row adds zero, TotAmount stays
                    ' 0 and the heading prints again for the next receipt row.
                    If Not Val(Amount) = 0 And TotAmount = 0 Then
                        PrintLine(1, "")
                        PrintLine(1, "PURCHASE")
                        PrintLine(1, "----------------------------------------------")

                        PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                        PrintLine(1, "----------------------------------------------")
                    End If
                    ' Closes the previous receipt group when StoneLine changes. It prints StockWt,
                    ' which holds the last row's pieces, and the group's summed Net_Amount, then
                    ' clears them.
                    If Not Val(.Rows(i).Cells("StoneLine").Value & "") = line2 And Not line2 = 0 Then
                        ST(0) = LSet("", 17)
                        ST(1) = RSet(StockWt, 9)
                        ST(2) = RSet("", 9)
                        ST(3) = RSet(Format(Val(Net_Amount), "0.00"), 11)
                        PrintLine(1, ST(0) & ST(1) & ST(2) & ST(3))
                        VendorNames = ""
                        StockWt = 0
                        PostPrice = ""
                        Net_Amount = 0
                        PrintLine(1, "")
                    End If
                    Remarks = .Rows(i).Cells("Remarks").Value & ""
                    If Trim(.Rows(i).Cells("StoneCalc").Value & "") = "" Then
                        ' The description comes from Remarks, then ItemName, then StockType. If
                        ' the stored net weight differs from gross minus less at 3 decimals, that
                        ' difference-based weight is appended in 8 columns. For example, gross
                        ' 10.000, less 0.500 and net 9.200 show 9.500 beside the name.
                        If Not Val(Format(Val(.Rows(i).Cells("NetWeight").Value & ""), "0.000")) = Val(Format(Val(.Rows(i).Cells("GrsWeight").Value & "") - Val(.Rows(i).Cells("LessWeight").Value & ""), "0.000")) Then
                            ST(0) = LSet(IIf(Trim(Remarks) = "", (IIf(Trim(.Rows(i).Cells("ItemName").Value & "") = "", .Rows(i).Cells("StockType").Value & "", .Rows(i).Cells("ItemName").Value & "")), Remarks), 21) & RSet(Format(Val(.Rows(i).Cells("GrsWeight").Value & "") - Val(.Rows(i).Cells("LessWeight").Value & ""), "0.000"), 8)
                        Else
                            ST(0) = LSet(IIf(Trim(Remarks) = "", (IIf(Trim(.Rows(i).Cells("ItemName").Value & "") = "", .Rows(i).Cells("StockType").Value & "", .Rows(i).Cells("ItemName").Value & "")), Remarks), 29)
                        End If
                        ST(1) = LSet("@" & .Rows(i).Cells("Rate").Value & "", 10)
                        VendorNames = Trim(.Rows(i).Cells("TagId").Value & "")
                        ' Purity is shown with "%". For WORN OUT SILVER a purity of exactly 100 is
                        ' left blank.
                        If Trim(.Rows(i).Cells("StockType").Value & "") = "WORN OUT SILVER" Then
                            If Val(Trim(.Rows(i).Cells("Purity").Value & "")) = 100 Then
                                PostPrice = ""
                            Else
                                PostPrice = Val(Trim(.Rows(i).Cells("Purity").Value & "")) & "%"
                            End If
                        Else
                            PostPrice = Val(Trim(.Rows(i).Cells("Purity").Value & "")) & "%"
                        End If
                        ' StockWt holds only this row's pieces, while PurQty sums pieces across
                        ' all receipt rows. Purity sums gross weight and PureWt sums net weight
                        ' rounded to 3 decimals.
                        StockWt = Val(.Rows(i).Cells("Pieces").Value & "")
                        PurQty = PurQty + StockWt
                        Purity = Purity + Val(.Rows(i).Cells("GrsWeight").Value & "")
                        PureWt = PureWt + Val(Format(Val(.Rows(i).Cells("NetWeight").Value & ""), "0.000"))
                        PrintLine(1, ST(0) & RSet(PostPrice, 8))
                        ST(0) = RSet("", 8)
                        ST(1) = RSet(IIf(Val(.Rows(i).Cells("GrsWeight").Value & "") = 0, "", Format(Val(.Rows(i).Cells("GrsWeight").Value & ""), "0.000")), 9)
                        ' For these codes the third column is the wastage weight, or the less
                        ' weight when wastage is zero. Other codes show WasPer as stored with "%",
                        ' or else the wastage weight.
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            ST(2) = RSet(IIf(Val(.Rows(i).Cells("Wastage").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Wastage").Value & ""), "0.000")), 9)
                            If Trim(ST(2)) = "" Then ST(2) = RSet(IIf(Val(.Rows(i).Cells("LESSWEIGHT").Value & "") = 0, "", Format(Val(.Rows(i).Cells("LESSWEIGHT").Value & ""), "0.000")), 9)
                        Else
                            If Not Val(.Rows(i).Cells("WasPer").Value & "") = 0 Then
                                ST(2) = RSet(.Rows(i).Cells("WasPer").Value & "%", 9)
                            Else
                                ST(2) = RSet(IIf(Val(.Rows(i).Cells("Wastage").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Wastage").Value & ""), "0.000")), 9)
                            End If
                        End If
                        ST(3) = RSet(IIf(Val(.Rows(i).Cells("Making").Value & "") + Val(.Rows(i).Cells("HM").Value & "") + Val(.Rows(i).Cells("OTHERS").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Making").Value & "") + Val(.Rows(i).Cells("HM").Value & "") + Val(.Rows(i).Cells("OTHERS").Value & ""), "0")), 8)
                        ' ST(3) ends up holding the net weight. The printed line reads gross
                        ' weight, wastage or less, net weight, and "@rate".
                        ST(3) = RSet(IIf(Val(.Rows(i).Cells("NetWeight").Value & "") = 0, "", Format(Val(.Rows(i).Cells("NetWeight").Value & ""), "0.000")), 8)
                        ST(4) = RSet("@" & .Rows(i).Cells("Rate").Value & "", 11)
                        PrintLine(1, ST(1) & ST(2) & ST(3) & ST(4))
                        ' As in the issue section, the value carried forward is Amount minus
                        ' StoneAmt minus DiamondAmt, blank when zero.
                        ST(4) = RSet(IIf(Val(.Rows(i).Cells("Amount").Value & "") - Val(.Rows(i).Cells("StoneAmt").Value & "") - Val(.Rows(i).Cells("DiamondAmt").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Amount").Value & "") - Val(.Rows(i).Cells("StoneAmt").Value & "") - Val(.Rows(i).Cells("DiamondAmt").Value & ""), "0.00")), 11)
                    ElseIf Trim(.Rows(i).Cells("StoneCalc").Value & "") = "P" Then
                        ST(0) = LSet(.Rows(i).Cells("ItemName").Value & "", 9)
                        ST(1) = RSet(IIf(Val(.Rows(i).Cells("Pieces").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Pieces").Value & ""), "0.0")), 9)
                        ST(2) = RSet(IIf(Val(.Rows(i).Cells("Rate").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Rate").Value & ""), "0")), 8)
                        ST(4) = RSet(IIf(Val(.Rows(i).Cells("Amount").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Amount").Value & ""), "0.00")), 11)
                        PrintLine(1, ST(0) & ST(1) & ST(2) & ST(4))
                    ElseIf Trim(.Rows(i).Cells("StoneCalc").Value & "") = "C" Then
                        ST(0) = LSet(.Rows(i).Cells("ItemName").Value & "", 9)
                        ST(1) = RSet("", 9)
                        ST(2) = RSet("", 8)
                        ST(4) = RSet(IIf(Val(.Rows(i).Cells("Amount").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Amount").Value & ""), "0.00")), 11)
                        PrintLine(1, ST(0) & ST(1) & ST(2) & ST(4))
                        PrintLine(1, LSet(IIf(Val(.Rows(i).Cells("Pieces").Value & "") = 0, "", "Pcs " & Val(.Rows(i).Cells("Pieces").Value & "") & " ") & IIf(Val(.Rows(i).Cells("DiaWtCt").Value & "") = 0, "", "Ct " & Format(Val(.Rows(i).Cells("DiaWtCt").Value & ""), "0.000")), 18) & RSet(IIf(Val(.Rows(i).Cells("Rate").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Rate").Value & ""), "0")), 8))
                    ElseIf Trim(.Rows(i).Cells("StoneCalc").Value & "") = "G" Then
                        ST(0) = LSet(.Rows(i).Cells("ItemName").Value & "", 9)
                        ST(1) = RSet(IIf(Val(.Rows(i).Cells("StnWt").Value & "") = 0, "", "G" & Format(Val(.Rows(i).Cells("StnWt").Value & ""), "0.000")), 9)
                        ST(2) = RSet(IIf(Val(.Rows(i).Cells("Rate").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Rate").Value & ""), "0")), 8)
                        ST(4) = RSet(IIf(Val(.Rows(i).Cells("Amount").Value & "") = 0, "", Format(Val(.Rows(i).Cells("Amount").Value & ""), "0.00")), 11)
                        PrintLine(1, ST(0) & ST(1) & ST(2) & ST(4))
                    End If

                    ' Receipt values are summed from the padded ST(4) text, per group in
                    ' Net_Amount and overall in TotAmount. InVat sums the receipt rows' Tax
                    ' column.
                    Net_Amount = Val(Net_Amount) + Val(ST(4))
                    TotAmount = Val(TotAmount) + Val(ST(4))
                    InVat = Val(InVat) + Val(.Rows(i).Cells("Tax").Value & "")
                    line2 = Val(.Rows(i).Cells("StoneLine").Value & "")
                End If
            Next
            ' Final flush for the last receipt group, printed only if it holds a value, pieces, a
            ' purity or a tag.
            ST(0) = LSet("", 17)
            ST(1) = RSet(StockWt, 9)
            ST(2) = RSet("", 9)
            ST(3) = RSet(Format(Val(Net_Amount), "0.00"), 11)
            If Not Val(Net_Amount) = 0 Or Not Val(StockWt) = 0 Or Not Trim(PostPrice) = "" Or Not Trim(VendorNames) = "" Then
                PrintLine(1, ST(0) & ST(1) & ST(2) & ST(3))
                PrintLine(1, "----------------------------------------------")
            End If
            VendorNames = ""
            StockWt = 0
            PostPrice = ""
            Net_Amount = 0
            ' The total line prints summed gross weight, then summed net weight, then the piece
            ' count, then TotAmount in 20 columns. The slots are printed out of numeric order (0,
            ' 2, 1, 3).
            ST(0) = LSet("Total", 8)
            ST(0) = RSet(IIf(Val(Purity) = 0, "Total", Format(Val(Purity), "0.000")), 9)
            ST(2) = RSet(IIf(Val(PureWt) = 0, "Total", Format(Val(PureWt), "0.000")), 9)
            ST(1) = RSet(PurQty, 8)
            ST(3) = RSet(Format(Val(TotAmount), "0.00"), 20)
            If Not Val(Purity) = 0 Or Not Val(PurQty) = 0 Or Not Trim(TotAmount) = 0 Then
                PrintLine(1, ST(0) & ST(2) & ST(1) & ST(3))
            End If
            ST(2) = ""
            ' Receipt tax is printed on its own line, followed by TotAmount plus that tax. The
            ' label text follows the same GstPer test as the issue side.
            If Not Val(InVat) = 0 Then
                If GstPer = 12 Then
                    ST(0) = LSet("CGST 6%  SGST 6%", 25)
                Else
                    ST(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If
                ST(1) = RSet("", 1) : ST(3) = RSet(Format(InVat, "0.00"), 20)
                PrintLine(1, ST(0) & ST(1) & ST(3))
                ST(0) = LSet("", 17)
                ST(1) = RSet("", 9)
                ST(3) = RSet(Format(InVat + Val(TotAmount), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, ST(0) & ST(1) & ST(3))
            End If
            ' Shown only when both sections have values: issue Amount minus receipt TotAmount and
            ' receipt tax. For example, 55000 - (20000 + 600) = 34400.
            If Not Val(TotAmount) = 0 And Not Val(Amount) = 0 Then
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "")
                PrintLine(1, "")
                ST(0) = LSet("BALANCE", 17)
                ST(1) = RSet("", 9)
                ST(3) = RSet(Format(Val(Val(Amount)) - Val(InVat + Val(TotAmount)), "0.00"), 20)
                PrintLine(1, ST(0) & ST(1) & ST(3))

            End If

            ' The order number kept from the first loop is printed with the advance amount, or
            ' with a blank amount when the advance is zero.
            If Not Trim(OrderNo) = "" Then
                PrintLine(1, "----------------------------------------------")
                ST(0) = LSet(Trim(OrderNo), 17)
                ST(1) = RSet("", 9)
                ST(3) = RSet(IIf(Val(Advance) = 0, "", Format(Val(Advance), "0.00")), 20)
                PrintLine(1, ST(0) & ST(1) & ST(3))
            End If

            ' Remaining also subtracts the advance. Continuing the example, an advance of 10000
            ' gives 24400.
            If Not Val(Advance) = 0 Then
                PrintLine(1, "----------------------------------------------")
                ST(0) = LSet("Remaining", 17)
                ST(1) = RSet("", 9)
                ST(3) = RSet(Format(Val(Val(Amount)) - Val(InVat + Val(TotAmount) + Val(Advance)), "0.00"), 20)
                PrintLine(1, ST(0) & ST(1) & ST(3))
            End If
            PrintLine(1, "----------------------------------------------")
            BalanceAMT = 0
            ' This nested With makes .Rows refer to the payment grid until End With, after which
            ' .Rows means DataSalView again.
            With DataColl

                For i = 0 To .RowCount - 2
                    ST(0) = ""
                    ST(1) = ""
                    ST(2) = ""
                    ST(3) = ""
                    ST(4) = ""
                    ST(5) = ""
                    cmpd = Trim(.Rows(0).Cells(0).Value & "")
                    ST(6) = Trim(.Rows(i).Cells("Details").Value & "")
                    ' Receipt-side payments are shown and summed with their sign flipped, and a
                    ' CASH entry is relabelled TO PAY. Other payments keep their sign, and CASH
                    ' becomes CASH RECEIVED.
                    If UCase(Trim(.Rows(i).Cells("RecIss").Value & "")) = "R" Then
                        If UCase(Trim(ST(6))) = "CASH" Then
                            ST(6) = "TO PAY"
                            ST(7) = Format((Val(Trim(.Rows(i).Cells("Amounts").Value & "")) * -1), "0.00")
                        Else
                            ST(7) = Format((Val(Trim(.Rows(i).Cells("Amounts").Value & "")) * -1), "0.00")
                        End If
                        ' BalanceAMT is the signed sum of all payment rows, each rounded to 2
                        ' decimals before adding.
                        BalanceAMT = BalanceAMT + Val(Format((Val(Trim(.Rows(i).Cells("Amounts").Value & "")) * -1), "0.00"))
                    Else
                        BalanceAMT = BalanceAMT + Val(Format(Val(Trim(.Rows(i).Cells("Amounts").Value & "")), "0.00"))
                        If UCase(Trim(ST(6))) = "CASH" Then
                            ST(6) = "CASH RECEIVED"
                        End If
                        ST(7) = Trim(.Rows(i).Cells("Amounts").Value & "")
                    End If
                    ' Each payment line is the description in 35 columns plus the amount in 11,
                    ' filling the 46-column width.
                    ST(0) = LSet(ST(6), 35)
                    ST(3) = RSet(Format(Val(ST(7)), "0.00"), 11)
                    PrintLine(1, ST(0) & ST(3))
                Next
            End With
            ' The final balance is the issue total minus the receipt total and tax, rounded, minus
            ' the payment sum. So 34400 with 5000 received gives 29400, and a flipped receipt
            ' entry of -2000 raises it to 36400.
            If Not Val(BalanceAMT) = 0 Then
                PrintLine(1, "----------------------------------------------")
                ST(0) = LSet("BALANCE", 17)
                ST(1) = RSet("", 9)
                ST(3) = RSet(Format(Val(Format(Val(Val(Amount)) - Val(InVat + Val(TotAmount)), "0.00")) - Val(BalanceAMT), "0.00"), 20)
                PrintLine(1, ST(0) & ST(1) & ST(3))
                PrintLine(1, "----------------------------------------------")
            End If

            ' These three codes end the slip with a banner framed by ESC "!" sequences.
            If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                PrintLine(1, "")
                PrintLine(1, Chr(27) & "!" & Chr(1) & "***" & Chr(27) & "!" & " " & Space(2) & "NO WASTAGE NO MC  " & Chr(27) & "!" & Chr(1) & "***")
                PrintLine(1, "")
            End If


            ' The footer reads EstNo and Node_ID from the first sales row, because the DataColl
            ' With block has ended.
            PrintLine(1, "[EstNo-" & Trim(.Rows(0).Cells("EstNo").Value & "") & "]    [" & Trim(.Rows(0).Cells("Node_ID").Value & "") & "]")
            PrintLine(1, "")
            PrintLine(1, "")
            ' Five lines that hold only escape sequences and spaces, written before the cut
            ' command so the printed text advances before the cut.
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & Chr(105)) 'PAPER CUTTER
            Finally
                ' Closing here releases handle 1, so the batch-file block below can open it again.
                FileClose(1)
            End Try
            ' The batch file is written only when it does not already exist. An existing
            ' EstimatePrint.Bat is run as it stands, with whatever commands it holds. A new one
            ' copies EstPrint.txt to the Prn device and exits.
            If Dir(SKCurDir & "\EstimatePrint.Bat", vbNormal) = "" Then
                FileOpen(1, (SKCurDir & "\EstimatePrint.Bat"), OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "type " & Chr(34) & SKCurDir & "\EstPrint.txt" & Chr(34) & ">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell starts the batch file minimized and returns without waiting, so the printout
            ' may still be in progress when this method ends.
            Shell(Chr(34) & SKCurDir & "\EstimatePrint.Bat" & Chr(34), AppWinStyle.MinimizedFocus)
        End With

    End Sub
End Class
