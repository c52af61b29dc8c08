' Writes a plain-text bill for the rows of DataSalView to SKBill.txt and then sends that file to
' the printer through a batch file. The letterhead, title, column layout, tax labels and number of
' copies are chosen by comparing compcode against fixed code lists, and the title by the BillType
' of the first grid row. Issued rows (RecIss "I") are printed first, grouped by StoneLine with a
' footer after each group, and their printed amounts build RoundVal, PrnDiscount and PrnSubTot.
' Received rows (RecIss "R") follow as a purchase section that builds TagG and PrnTaxs, and the
' DataColl grid then supplies the payment lines before the file is closed and printed.
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' StrEstNosPrint is used only for the "Est Nos" line near the end, and only for three codes.
    ''' Everything else comes from the two grids, compcode, CboViewType, PrnTotal and SKCurDir.
    ''' </summary>
    Private Sub RecPrintSRR83(ByVal StrEstNosPrint As String)
        Dim StnLine As Integer
        Dim PercNo As Double = 0
        Dim PrnSalesSHName As String
        ' PrnDiscount is not declared here, so it lives outside this routine. It is zeroed on
        ' every call and summed over all issued rows, and afterwards it holds this bill's discount
        ' total.
        Dim ss1 As String = "" : PrnSalesSHName = "" : StnLine = 0 : PrnDiscount = 0
        Dim PP As String, PiecesNo As Double, PuriNo As Double, PuriNo1 As Double, PrnPacket As String, PrnRemarks As String
        Dim TagNoStr As String, ItemNameStr As String, PuriNoG As Double, AmountG As Double, PuriNoS As Double, GrosNoS As Double, AmountS As Double, TagG As Double
        Dim PrnSubTot As Double, PrnTaxs As Double, RoundVal As Double, GRoundVal As Double, PrnTots As Double, PrnTotsVal As Double, PrnNetTotVal As Double, Taxes As Double
        Dim StoneString As String, PuriNoGrp As Integer, sLineNo As Double, TagUp As Double
        Dim i As Integer
        Dim ms2 As DataGridView
        ' ms1 is the sales grid that both row loops read by column name; every column named below
        ' must exist in it or the Item lookup fails.
        Dim ms1 As DataGridView = DataSalView
        ' pavalue has six slots (0 to 5) and acts as a shared column buffer for every printed
        ' line. Slots are overwritten piecemeal, so a slot not set for a line keeps the text from
        ' the line before it.
        Dim pavalue(5) As String
        '.....Init....
        PP = "" : TagNoStr = "" : PrnRemarks = "" : PrnPacket = "" : ItemNameStr = "" : StoneString = ""
        PiecesNo = 0.0 : PuriNoG = 0.0 : PrnTots = 0.0 : PuriNoS = 0.0 : PuriNo1 = 0.0 : PuriNo = 0.0 : AmountG = 0.0 : PrnSubTot = 0.0 : PrnTaxs = 0.0 : RoundVal = 0.0 : TagG = 0.0 : PrnTotsVal = 0.0 : PrnNetTotVal = 0.0 : GrosNoS = 0.0 : PuriNoGrp = 0 : Taxes = 0.0 : AmountS = 0.0
        '.....Init....
        FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        ' Only the codes tested here get a letterhead; for any other compcode the bill starts
        ' directly with the title.
        If UCase(Trim(compcode)) = "SRRA7" Then
            PrintLine(1, Space(10) & "SAMPLE GOLD HOUSE")
            PrintLine(1, Space(11) & "12, MAIN STREET,")
            PrintLine(1, Space(12) & "WEST TOWN,")
            PrintLine(1, Space(12) & "SAMPLE CITY - 000 001.")
            PrintLine(1, Space(5) & "PH : 00000 00000, 00000 00001")
            PrintLine(1, "----------------------------------------------")

        ElseIf UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Then
            PrintLine(1, Space(10) & "EXAMPLE ORNAMENTS")
            PrintLine(1, Space(11) & "1/100-A, Sample Plaza,")
            PrintLine(1, Space(12) & "MARKET ROAD,")
            PrintLine(1, Space(12) & "EXAMPLE TOWN - 000 002.")
            PrintLine(1, Space(5) & "PH : 0000 - 0000000")
            PrintLine(1, "----------------------------------------------")
        End If
        ' The title and column heading depend only on row 0's BillType. PU, SR, PUR and EXR share
        ' one layout, and EXR prints the same PURCHASE title as PUR.
        If UCase(Trim(ms1.Item("BillType", 0).Value & "")) = "PU" Then

            ' The title is wrapped in ESC-prefixed printer control sequences, so the text file
            ' holds raw bytes meant for the printer and not only readable text.
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "WORN_OUT " & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(ms1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(ms1.Item("UpTime", 0).Value, "hh:mm tt"))
            ' LSet pads the gold rate to 11 characters so the SILVER label starts in the same
            ' column whatever the rate's length; Val makes a blank silver rate print as 0.00.
            PrintLine(1, "RATE : GOLD : " & LSet(Format(ms1.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(ms1.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(ms1.Item("BillType", 0).Value & "")) = "SR" Then
            '-------------------------------------------------------------
            '                        PRINTING REPORT
            '-------------------------------------------------------------
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "SALES RETURN " & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(ms1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(ms1.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(ms1.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(ms1.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(ms1.Item("BillType", 0).Value & "")) = "PUR" Then
            '-------------------------------------------------------------
            '                            PRINTING REPORT
            '-------------------------------------------------------------
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "PURCHASE " & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(ms1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(ms1.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(ms1.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(ms1.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")

        ElseIf UCase(Trim(ms1.Item("BillType", 0).Value & "")) = "EXR" Then
            '-------------------------------------------------------------
            '                            PRINTING REPORT
            '-------------------------------------------------------------
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "PURCHASE " & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(ms1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(ms1.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(ms1.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(ms1.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        Else
            ss1 = "ESTIMATE "
            ' The centring pad is 17 minus half the title length: "ESTIMATE" has 8 characters, 8 /
            ' 2 = 4, and 17 - 4 gives 13 spaces, which Format rounds to a whole number before
            ' Space uses it.
            PrintLine(1, Space(Format(17 - Len(Trim(ss1)) / 2, "0")) & Chr(27) & Chr(33) & " " & Trim(ss1) & Chr(27) & Chr(33) & Chr(2))

            PrintLine(1, "")
            ' Only the estimate layout prints the RecIssNo number line, and its column heading
            ' differs from the other four layouts.
            PrintLine(1, "NO   : " & Trim(ms1.Item("RecIssNo", 0).Value & ""))
            PrintLine(1, "DATE : " & Format(ms1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(ms1.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(ms1.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(ms1.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT               WAST  MC/HM/OTH   AMOUNT")
            PrintLine(1, "----------------------------------------------")
            '----------------------Print Stock Details---------------------------------------
        End If
        i = 0
        ' RowCount - 2 stops before the grid's last row, so that row is never printed; if the grid
        ' holds only that one row the loop body does not run.
        For i = 0 To ms1.RowCount - 2
            If UCase(Trim(ms1.Item("RecIss", i).Value & "")) = "I" Then
                ' PercNo is set to 12 here and never reset within the call, so one PHOTO FRAME row
                ' among the issued rows switches both tax labels to the 6% wording.
                If UCase(Trim(ms1.Item("ItemName", i).Value & "")) = "PHOTO FRAME" Then
                    PercNo = 12
                End If
                ' Group break: when StoneLine changes from a non-zero previous value, the footer
                ' for the finished group is printed first. It shows tag, pieces and the summed
                ' amount PuriNo, then the group's accumulators are cleared. A StoneLine of 0 never
                ' triggers a break.
                If Val(ms1.Item("StoneLine", i).Value & "") <> StnLine And StnLine <> 0 Then
                    pavalue(0) = LSet(PP, 17)
                    pavalue(1) = RSet(PiecesNo, 9)
                    pavalue(2) = LSet(" Pcs", 9)
                    pavalue(3) = RSet(Format(Val(PuriNo), "0.00"), 11)
                    PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(3))
                    ' PuriNo1 holds the PSWt of the last metal row read, so the [PS] line reflects
                    ' that row and not a sum over the group.
                    If Val(PuriNo1) > 0 Then PrintLine(1, "[PS] " & Format(Val(PuriNo1), "0.000"))
                    PP = "" : PiecesNo = 0.0 : PrnPacket = "" : PuriNo = 0.0
                    PrintLine(1, "[E-" & PrnSalesSHName & "]")
                    PrintLine(1, "")
                End If
                PrnRemarks = ms1.Item("Remarks", i).Value & ""
                PrnSalesSHName = Trim(ms1.Item("SalesSHName", i).Value & "")
                ' A blank StoneCalc marks a metal line with the full weight and charge breakdown;
                ' "P", "C" and "G" mark stone or charge lines that print in one or two lines.
                If Trim(ms1.Item("StoneCalc", i).Value & "") = "" Then
                    ' For metals G, D and P the karat is appended unless compcode is in the inner
                    ' list. Both branches give 29 characters: 23 for the name, then "(", four
                    ' karat characters and ")".
                    If UCase(ms1.Item("Metal", i).Value & "") = "G" Or UCase(ms1.Item("Metal", i).Value & "") = "D" Or UCase(ms1.Item("Metal", i).Value & "") = "P" Then
                        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                            pavalue(0) = LSet(ms1.Item("ItemName", i).Value & "", 29)
                        Else
                            pavalue(0) = LSet(ms1.Item("ItemName", i).Value & "", 23) & "(" & LSet(ms1.Item("KaratName", i).Value & "", 4) & ")"
                        End If

                    Else
                        pavalue(0) = LSet(ms1.Item("ItemName", i).Value & "", 29)
                    End If
                    pavalue(1) = RSet("@" & ms1.Item("Rate", i).Value & "", 8)
                    ' The tag id becomes the group's footer label; an untagged row shows as "[H]".
                    PP = Trim(ms1.Item("TagId", i).Value & "")
                    PuriNo1 = Val(ms1.Item("PSWt", i).Value & "")
                    If Trim(PP) = "" Then
                        PP = "[H]"
                    End If
                    PrnPacket = Trim(ms1.Item("TagTypeName", i).Value & "")
                    '----------New add ---------------
                    PiecesNo = Val(ms1.Item("Pieces", i).Value & "")
                    ' PrnTots, PrnTotsVal and PrnNetTotVal sum pieces, gross weight and net weight
                    ' over all metal rows of the bill, not per group, and feed the Tot.GWt and
                    ' Tot.Wt lines.
                    PrnTots = PrnTots + PiecesNo
                    PrnTotsVal = PrnTotsVal + Val(ms1.Item("Weight", i).Value & "")
                    PrnNetTotVal = PrnNetTotVal + Val(ms1.Item("NetWeight", i).Value & "")
                    PrintLine(1, pavalue(0) & pavalue(1))
                    pavalue(0) = LSet("Grs.Wt", 9)
                    ' IIf blanks zero values so that empty cells print as spaces and not 0.000;
                    ' the same pattern recurs in most columns below.
                    pavalue(1) = RSet(IIf(Val(ms1.Item("Weight", i).Value & "") = 0, "", Format(Val(ms1.Item("Weight", i).Value & ""), "0.000")), 9)
                    PrintLine(1, pavalue(0) & pavalue(1))
                    ' The LessWt line is printed only for a positive LESSWEIGHT, so a zero or
                    ' negative value leaves no line.
                    If Val(ms1.Item("LESSWEIGHT", i).Value & "") > 0 Then
                        pavalue(0) = LSet("LessWt", 9)
                        pavalue(1) = RSet(IIf(Val(ms1.Item("LESSWEIGHT", i).Value & "") = 0, "", Format(Val(ms1.Item("LESSWEIGHT", i).Value & ""), "0.000")), 9)
                        PrintLine(1, pavalue(0) & pavalue(1))
                    End If
                    pavalue(0) = LSet("Net.Wt", 9)
                    pavalue(1) = RSet(IIf(Val(ms1.Item("NetWeight", i).Value & "") = 0, "", Format(Val(ms1.Item("NetWeight", i).Value & ""), "0.000")), 9)

                    ' For these three codes the wastage column shows ValueAdd whenever it is
                    ' non-zero, with a % sign for gold only. Otherwise it falls back to the
                    ' Wastage weight.
                    If UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        If Val(ms1.Item("ValueAdd", i).Value & "") = 0 Then
                            pavalue(2) = RSet(IIf(Val(ms1.Item("Wastage", i).Value & "") = 0, "", Format(Val(ms1.Item("Wastage", i).Value & ""), "0.000")), 8)
                        Else
                            If UCase(ms1.Item("Metal", i).Value & "") = "G" Then
                                pavalue(2) = RSet(IIf(Val(ms1.Item("ValueAdd", i).Value & "") = 0, "", Format(Val(ms1.Item("ValueAdd", i).Value & ""), "0.00") & "%"), 8)
                            Else
                                pavalue(2) = RSet(IIf(Val(ms1.Item("ValueAdd", i).Value & "") = 0, "", Format(Val(ms1.Item("ValueAdd", i).Value & ""), "0.00")), 8)
                            End If
                        End If
                    Else
                        pavalue(2) = RSet(IIf(Val(ms1.Item("Wastage", i).Value & "") = 0, "", Format(Val(ms1.Item("Wastage", i).Value & ""), "0.000")), 8)
                    End If


                    pavalue(3) = RSet(IIf(Val(ms1.Item("MakCharge", i).Value & "") + Val(ms1.Item("HM", i).Value & "") + Val(ms1.Item("OTHERS", i).Value & "") = 0, "", Format(Val(ms1.Item("MakCharge", i).Value & "") + Val(ms1.Item("HM", i).Value & "") + Val(ms1.Item("OTHERS", i).Value & ""), "0")), 8)
                    pavalue(3) = LSet("", 11)
                    ' The making-charge rate is taken from the first non-zero of MCPCS, MCGM,
                    ' MCFIX and MCPER in that order, and only MCPER gets a % sign. If MakCharge is
                    ' zero, or all four are zero, the column stays 11 blanks from the line above.
                    If Val(ms1.Item("MakCharge", i).Value & "") <> 0 Then
                        If Val(ms1.Item("MCPCS", i).Value & "") <> 0 Then
                            pavalue(3) = RSet("@" & Format(Val(ms1.Item("MCPCS", i).Value & ""), "0.00"), 11)
                        ElseIf Val(ms1.Item("MCGM", i).Value & "") <> 0 Then
                            pavalue(3) = RSet("@" & Format(Val(ms1.Item("MCGM", i).Value & ""), "0.00"), 11)
                        ElseIf Val(ms1.Item("MCFIX", i).Value & "") <> 0 Then
                            pavalue(3) = RSet("@" & Format(Val(ms1.Item("MCFIX", i).Value & ""), "0.00"), 11)
                        ElseIf Val(ms1.Item("MCPER", i).Value & "") <> 0 Then
                            pavalue(3) = RSet("@" & Format(Val(ms1.Item("MCPER", i).Value & ""), "0.00") & "%", 11)
                        End If

                    End If
                    If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        ' For the listed codes the amount is based on Amtbeforedisc; other codes
                        ' use Amount. Stone, diamond, making, hallmark and other charges are
                        ' subtracted in both cases.
                        pavalue(4) = RSet(IIf(Val(ms1.Item("Amtbeforedisc", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) - Val(ms1.Item("MakCharge", i).Value & "") - Val(ms1.Item("HM", i).Value & "") - Val(ms1.Item("OTHERS", i).Value & "") = 0, "", Format(Val(ms1.Item("Amtbeforedisc", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) - Val(ms1.Item("MakCharge", i).Value & "") - Val(ms1.Item("HM", i).Value & "") - Val(ms1.Item("OTHERS", i).Value & ""), "0.00")), 11)

                    Else
                        pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) - Val(ms1.Item("MakCharge", i).Value & "") - Val(ms1.Item("HM", i).Value & "") - Val(ms1.Item("OTHERS", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) - Val(ms1.Item("MakCharge", i).Value & "") - Val(ms1.Item("HM", i).Value & "") - Val(ms1.Item("OTHERS", i).Value & ""), "0.00")), 11)

                    End If

                    ' Prints the Net.Wt line: label 9, net weight 9, wastage 8 and making-charge
                    ' rate 11, which is 37 characters.
                    PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(3))
                    ' The hallmark basis is the first non-zero of HMPCS, HMGM, HMFIX and HMPER.
                    ' FIX shows no rate, and when all four are zero the basis and rate columns are
                    ' left blank.
                    If Val(ms1.Item("HM", i).Value & "") <> 0 Then
                        pavalue(0) = LSet("Hallmark", 9)
                        If Val(ms1.Item("HMPCS", i).Value & "") <> 0 Then
                            pavalue(1) = RSet("PER PCS", 9)
                            pavalue(2) = RSet(IIf(Val(ms1.Item("HMPCS", i).Value & "") = 0, "", Format(Val(ms1.Item("HMPCS", i).Value & ""), "0.00")), 8)
                        ElseIf Val(ms1.Item("HMGM", i).Value & "") <> 0 Then
                            pavalue(1) = RSet("PER GM", 9)
                            pavalue(2) = RSet(IIf(Val(ms1.Item("HMGM", i).Value & "") = 0, "", Format(Val(ms1.Item("HMGM", i).Value & ""), "0.00")), 8)
                        ElseIf Val(ms1.Item("HMFIX", i).Value & "") <> 0 Then
                            pavalue(1) = RSet("FIX", 9)
                            pavalue(2) = ""
                        ElseIf Val(ms1.Item("HMPER", i).Value & "") <> 0 Then
                            pavalue(1) = RSet("HM %", 9)
                            pavalue(2) = RSet(IIf(Val(ms1.Item("HMPER", i).Value & "") = 0, "", Format(Val(ms1.Item("HMPER", i).Value & ""), "0.00")), 8)
                        Else
                            pavalue(1) = RSet("", 9)
                            pavalue(2) = RSet("", 9)
                        End If
                        pavalue(4) = RSet(IIf(Val(ms1.Item("HM", i).Value & "") = 0, "", Format(Val(ms1.Item("HM", i).Value & ""), "0.00")), 11)
                        PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                    End If
                    ' OTHERS gets its own line only when non-zero, with blank basis and rate
                    ' columns and the amount in the 11-wide slot.
                    If Val(ms1.Item("OTHERS", i).Value & "") <> 0 Then
                        pavalue(0) = LSet("OTHERS", 9)
                        pavalue(1) = RSet("", 9)
                        pavalue(2) = RSet("", 9)
                        pavalue(4) = RSet(IIf(Val(ms1.Item("OTHERS", i).Value & "") = 0, "", Format(Val(ms1.Item("OTHERS", i).Value & ""), "0.00")), 11)
                        PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                    End If
                    If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        ' For the listed codes the tax dropped by the discount is added back. For
                        ' example AmtBeforeDisc 50000, StoneAmt 2000, DiamondAmt 0, TaxBeforeDisc
                        ' 1500 and Tax 1400 give 50000 - 2000 + 100 = 48100.00.
                        If Val(ms1.Item("TaxBeforeDisc", i).Value & "") <> 0 Then
                            pavalue(4) = RSet(IIf(Val(ms1.Item("AmtBeforeDisc", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) + (Val((Val(ms1.Item("TaxBeforeDisc", i).Value & "") - Val(ms1.Item("Tax", i).Value & "")))) = 0, "", Format(Val(ms1.Item("AmtBeforeDisc", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) + (Val((Val(ms1.Item("TaxBeforeDisc", i).Value & "") - Val(ms1.Item("Tax", i).Value & "")))), "0.00")), 11)

                        Else
                            pavalue(4) = RSet(IIf(Val(ms1.Item("AmtBeforeDisc", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) = 0, "", Format(Val(ms1.Item("AmtBeforeDisc", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value), "0.00")), 11)
                        End If
                    Else

                        pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) = 0, "", Format(Val(ms1.Item("Amount", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value), "0.00")), 11)
                    End If


                ElseIf Trim(ms1.Item("StoneCalc", i).Value & "") = "P" Then
                    pavalue(0) = LSet(ms1.Item("ItemName", i).Value & "", 9)
                    ' An IGI CHARGES row prints name and amount only, with blank count and rate
                    ' columns.
                    If UCase(Trim(ms1.Item("ItemName", i).Value & "")) = "IGI CHARGES" Then
                        pavalue(1) = RSet("", 9)
                        pavalue(2) = RSet("", 8)
                    Else
                        ' The count column shows pieces to one decimal; if pieces is zero it shows
                        ' stone weight with a "G" prefix. For example Pieces 0 and stnwt 1.25 give
                        ' "   G1.250".
                        pavalue(1) = RSet(IIf(Val(ms1.Item("Pieces", i).Value & "") = 0, IIf(Val(ms1.Item("stnwt", i).Value & "") = 0, "", "G" & Format(Val(ms1.Item("stnwt", i).Value & ""), "0.000")), Format(Val(ms1.Item("Pieces", i).Value & ""), "0.0")), 9)
                        pavalue(2) = RSet(IIf(Val(ms1.Item("Rate", i).Value & "") = 0, "", Format(Val(ms1.Item("Rate", i).Value & ""), "0")), 8)
                    End If

                    pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & ""), "0.00")), 11)
                    PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                ElseIf Trim(ms1.Item("StoneCalc", i).Value & "") = "C" Then
                    pavalue(0) = LSet(ms1.Item("ItemName", i).Value, 9)
                    pavalue(1) = RSet("", 9)
                    pavalue(2) = RSet("", 8)
                    pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & ""), "0.00")), 11)
                    PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                    ' Second line for "C" rows: pieces and carat weight padded together to 18
                    ' characters, then the rate in 8. For example 3 pieces and 0.45 ct give "Pcs 3
                    ' Ct 0.450" followed by the rate.
                    PrintLine(1, LSet(IIf(Val(ms1.Item("Pieces", i).Value & "") = 0, "", "Pcs " & Val(ms1.Item("Pieces", i).Value & "") & " ") & IIf(Val(ms1.Item("DiaWtCt", i).Value & "") = 0, "", "Ct " & Format(Val(ms1.Item("DiaWtCt", i).Value & ""), "0.000")), 18) & RSet(IIf(Val(ms1.Item("Rate", i).Value & "") = 0, "", Format(Val(ms1.Item("Rate", i).Value & ""), "0")), 8))
                ElseIf Trim(ms1.Item("StoneCalc", i).Value & "") = "G" Then
                    pavalue(0) = LSet(ms1.Item("ItemName", i).Value, 9)
                    pavalue(1) = RSet(IIf(Val(ms1.Item("stnwt", i).Value & "") = 0, "", "G" & Format(Val(ms1.Item("stnwt", i).Value & ""), "0.000")), 9)
                    pavalue(2) = RSet(IIf(Val(ms1.Item("Rate", i).Value & "") = 0, "", Format(Val(ms1.Item("Rate", i).Value & ""), "0")), 8)
                    pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & ""), "0.00")), 11)
                    PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                End If
                ' The totals are built by reading back the printed amount text; Val skips the
                ' leading pad spaces and reads a blank column as 0. If StoneCalc matched none of
                ' the branches, pavalue(4) still holds the previous row's text.
                PuriNo = Val(PuriNo) + Val(pavalue(4))
                RoundVal = Val(RoundVal) + Val(pavalue(4))
                ' Only rows with Sno 0 contribute to PrnSubTot. For the listed codes it gathers
                ' Discount minus TaxBeforeDisc, and for the others it gathers Tax.
                If Val(ms1.Item("Sno", i).Value & "") = 0 Then

                    If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        PrnSubTot = Val(PrnSubTot) + Val(Val(ms1.Item("Discount", i).Value & "") - Val(ms1.Item("TaxBeforeDisc", i).Value & ""))
                    Else
                        PrnSubTot = Val(PrnSubTot) + Val(ms1.Item("Tax", i).Value & "")
                    End If
                End If
                PrnDiscount = PrnDiscount + Val(ms1.Item("Discount", i).Value & "")
                StnLine = Val(ms1.Item("StoneLine", i).Value & "")
            End If

        Next i

        pavalue(0) = LSet(PP, 17)
        pavalue(1) = RSet(PiecesNo, 9)
        pavalue(2) = LSet(" Pcs", 9)
        pavalue(3) = RSet(Format(Val(PuriNo), "0.00"), 11)

        ' The footer and Tot.GWt are printed only if the last group left something behind;
        ' otherwise Tot.GWt is printed alone if the bill has any weight, pieces or amount.
        If (Val(PuriNo) <> 0) Or (Val(PiecesNo) <> 0) Or (Trim(PrnPacket) <> "") Or (Trim(PP) <> "") Then
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(3))
            If Val(PuriNo1) > 0 Then PrintLine(1, "[PS] " & Format(Val(PuriNo1), "0.000"))
            PrintLine(1, "[E-" & PrnSalesSHName & "]")
            PrintLine(1, "")
            PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(PrnTotsVal), "0.000"), 9))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        Else
            ' Trim(RoundVal) <> 0 turns the number into text and back, so it works as a plain
            ' non-zero test on RoundVal.
            If (Val(PrnTotsVal) <> 0) Or (Val(PrnTots) <> 0) Or Trim(RoundVal) <> 0 Then
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(PrnTotsVal), "0.000"), 9))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
        End If
        PP = "" : PiecesNo = 0.0 : PrnPacket = "" : PuriNo = 0.0

        pavalue(0) = LSet("Tot.Wt", 9)
        ' Net weight total, or the word "Total" when it sums to zero; pieces follow in 8 and the
        ' bill amount in 20.
        pavalue(1) = RSet(IIf(Val(PrnNetTotVal) = 0, "Total", Format(Val(PrnNetTotVal), "0.000")), 9)
        pavalue(2) = RSet(PrnTots, 8)
        pavalue(3) = RSet(Format(Val(RoundVal), "0.00"), 20)
        If (Val(PrnTotsVal) <> 0) Or (Val(PrnTots) <> 0) Or (Trim(RoundVal) <> 0) Then
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(3))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        ' For this code list the discount line shows the sum of Discount over all issued rows; it
        ' is skipped when that sum is zero.
        If UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Then
            If PrnDiscount <> 0 Then
                pavalue(0) = LSet("DISCOUNT", 25)
                pavalue(1) = RSet("", 1)
                pavalue(3) = RSet(Format(PrnDiscount, "0.00"), 20)
                PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))
            End If
        End If
        ' PrnSubTot is printed with a label chosen by code and PercNo. The listed codes call it
        ' DISCOUNT, because for them it holds Discount minus TaxBeforeDisc.
        If (Val(PrnSubTot)) <> 0 Then
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then

                pavalue(0) = LSet("DISCOUNT", 25)
            ElseIf PercNo = 12 Then
                pavalue(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                pavalue(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If
            pavalue(1) = RSet("", 1)
            pavalue(3) = RSet(Format(PrnSubTot, "0.00"), 20)
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))
        End If
        If Val(PrnSubTot) <> 0 Or Val(PrnDiscount) <> 0 Then
            pavalue(0) = LSet("TOTAL", 17)
            pavalue(1) = RSet("", 9)
            GRoundVal = 0
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                ' For the listed codes the subtotal's sign is flipped before it is added, so a
                ' Discount of 500 with TaxBeforeDisc 1500 gives -1000, which is then added as
                ' +1000.
                PrnSubTot = Val(PrnSubTot) * -1
                GRoundVal = Format(Val(PrnSubTot) + Val(RoundVal), "0")
            Else
                GRoundVal = Format(Val(PrnSubTot) + Val(RoundVal), "0")
            End If
            ' A Round Off line appears only when rounding changed the total, so a whole-number
            ' total prints no Round Off line.
            If GRoundVal <> Val(PrnSubTot) + Val(RoundVal) Then
                PrintLine(1, LSet("Round Off", 26) & RSet(Format(GRoundVal - (Val(PrnSubTot) + Val(RoundVal)), "0.00"), 20))
            End If
            ' RoundVal now holds the rounded grand total, which the purchase header test and the
            ' Remaining line read later.
            RoundVal = GRoundVal
            pavalue(3) = RSet(Format(Val(RoundVal), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))
        End If
        ' The receipt loop repeats the same StoneLine grouping, so StnLine is cleared to avoid a
        ' break on its first row.
        PrnRemarks = "" : StnLine = 0
        For i = 0 To ms1.RowCount - 2
            If UCase(Trim(ms1.Item("RecIss", i).Value & "")) = "R" Then
                ' The PURCHASE header appears only when the issue section left a non-zero total,
                ' and only while TagG is still zero, meaning no receipt row has yet added an
                ' amount.
                If Val(RoundVal) <> 0 And TagG = 0 Then
                    PrintLine(1, "")
                    PrintLine(1, "PURCHASE")
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                    PrintLine(1, "----------------------------------------------")
                End If
                ' Receipt group footer: pieces in PuriNoG and the summed AmountG, printed when
                ' StoneLine changes, after which both are cleared.
                If Val(ms1.Item("StoneLine", i).Value & "") <> StnLine And StnLine <> 0 Then
                    pavalue(0) = LSet("", 17)
                    pavalue(1) = RSet(PuriNoG, 9)
                    pavalue(2) = RSet("", 9)
                    pavalue(3) = RSet(Format(Val(AmountG), "0.00"), 11)
                    PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(3))
                    TagNoStr = "" : PuriNoG = 0.0 : ItemNameStr = "" : AmountG = 0
                    PrintLine(1, "")
                End If
                PrnRemarks = ms1.Item("Remarks", i).Value & ""
                If Trim(ms1.Item("StoneCalc", i).Value & "") = "" Then
                    ' The description uses Remarks when present, else ItemName, else StockType,
                    ' padded to 29 characters.
                    pavalue(0) = LSet(IIf(Trim(PrnRemarks) = "", IIf(Trim(ms1.Item("ItemName", i).Value & "") = "", ms1.Item("StockType", i).Value & "", ms1.Item("ItemName", i).Value & ""), PrnRemarks), 29)
                    pavalue(1) = LSet("@" & ms1.Item("Rate", i).Value & "", 10)
                    TagNoStr = Trim(ms1.Item("TagId", i).Value & "")
                    ' Worn-out silver at purity 100 prints no purity; every other receipt prints
                    ' its purity with a % sign.
                    If Trim(ms1.Item("StockType", i).Value & "") = "WORN OUT SILVER" Then
                        If Val(Trim(ms1.Item("Purity", i).Value & "")) = 100 Then
                            ItemNameStr = ""
                        Else
                            ItemNameStr = Val(Trim(ms1.Item("Purity", i).Value & "")) & "%"
                        End If
                    Else
                        ItemNameStr = Val(Trim(ms1.Item("Purity", i).Value & "")) & "%"
                    End If


                    '----------New add ---------------
                    PuriNoG = Val(ms1.Item("Pieces", i).Value & "")
                    PuriNoS = PuriNoS + PuriNoG
                    GrosNoS = GrosNoS + Val(ms1.Item("Weight", i).Value & "")
                    AmountS = AmountS + Val(Format((Val(ms1.Item("NetWeight", i).Value & "")), "0.000"))
                    PrintLine(1, pavalue(0) & RSet(ItemNameStr, 8))
                    pavalue(0) = RSet("", 8)
                    pavalue(1) = RSet(IIf(Val(ms1.Item("Weight", i).Value & "") = 0, "", Format(Val(ms1.Item("Weight", i).Value & ""), "0.000")), 9)
                    ' For these codes the wastage column shows the Wastage weight and falls back
                    ' to LESSWEIGHT when that is zero; other codes prefer WasPer with a % sign.
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        pavalue(2) = RSet(IIf(Val(ms1.Item("Wastage", i).Value & "") = 0, "", Format(Val(ms1.Item("Wastage", i).Value & ""), "0.000")), 9)
                        If Trim(pavalue(2)) = "" Then
                            pavalue(2) = RSet(IIf(Val(ms1.Item("LESSWEIGHT", i).Value & "") = 0, "", Format(Val(ms1.Item("LESSWEIGHT", i).Value & ""), "0.000")), 9)
                        End If
                    Else
                        If Val(ms1.Item("WasPer", i).Value & "") <> 0 Then
                            pavalue(2) = RSet(ms1.Item("WasPer", i).Value & "%", 9)
                        Else
                            pavalue(2) = RSet(IIf(Val(ms1.Item("Wastage", i).Value & "") = 0, "", Format(Val(ms1.Item("Wastage", i).Value & ""), "0.000")), 9)
                        End If
                    End If

                    pavalue(3) = RSet(IIf(Val(ms1.Item("MakCharge", i).Value & "") + Val(ms1.Item("HM", i).Value & "") + Val(ms1.Item("OTHERS", i).Value & "") = 0, "", Format(Val(ms1.Item("MakCharge", i).Value & "") + Val(ms1.Item("HM", i).Value & "") + Val(ms1.Item("OTHERS", i).Value & ""), "0")), 8)
                    pavalue(3) = RSet(IIf(Val(ms1.Item("NetWeight", i).Value & "") = 0, "", Format(Val(ms1.Item("NetWeight", i).Value & ""), "0.000")), 8)
                    pavalue(4) = RSet("@" & ms1.Item("Rate", i).Value & "", 11)
                    ' Weight line for a receipt: gross 9, wastage or less weight 9, net weight 8
                    ' and rate 11.
                    PrintLine(1, pavalue(1) & pavalue(2) & pavalue(3) & pavalue(4))
                    pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") - Val(ms1.Item("StoneAmt", i).Value & "") - Val(ms1.Item("DiamondAmt", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & "") - Val(ms1.Item("StoneAmt", i).Value & "") - Val(ms1.Item("DiamondAmt", i).Value & ""), "0.00")), 11)
                Else
                    If Trim(ms1.Item("StoneCalc", i).Value & "") = "P" Then
                        pavalue(0) = LSet(ms1.Item("ItemName", i).Value, 9)
                        pavalue(1) = RSet(IIf(Val(ms1.Item("Pieces", i).Value & "") = 0, "", Format(Val(ms1.Item("Pieces", i).Value & ""), "0.0")), 9)
                        pavalue(2) = RSet(IIf(Val(ms1.Item("Rate", i).Value & "") = 0, "", Format(Val(ms1.Item("Rate", i).Value & ""), "0")), 8)
                        pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & ""), "0.00")), 11)
                        PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                    ElseIf Trim(ms1.Item("StoneCalc", i).Value & "") = "C" Then
                        pavalue(0) = LSet(ms1.Item("ItemName", i).Value, 9)
                        pavalue(1) = RSet("", 9)
                        pavalue(2) = RSet("", 8)
                        pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & ""), "0.00")), 11)
                        PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                        PrintLine(1, LSet(IIf(Val(ms1.Item("Pieces", i).Value & "") = 0, "", "Pcs " & Val(ms1.Item("Pieces", i).Value & "") & " ") & IIf(Val(ms1.Item("DiaWtCt", i).Value & "") = 0, "", "Ct " & Format(Val(ms1.Item("DiaWtCt", i).Value & ""), "0.000")), 18) & RSet(IIf(Val(ms1.Item("Rate", i).Value & "") = 0, "", Format(Val(ms1.Item("Rate", i).Value & ""), "0")), 8))
                    ElseIf Trim(ms1.Item("StoneCalc", i).Value & "") = "G" Then
                        pavalue(0) = LSet(ms1.Item("ItemName", i).Value, 9)
                        pavalue(1) = RSet(IIf(Val(ms1.Item("StnWt", i).Value & "") = 0, "", "G" & Format(Val(ms1.Item("StnWt", i).Value & ""), "0.000")), 9)
                        pavalue(2) = RSet(IIf(Val(ms1.Item("Rate", i).Value & "") = 0, "", Format(Val(ms1.Item("Rate", i).Value & ""), "0")), 8)
                        pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & ""), "0.00")), 11)
                        PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                    End If
                End If
                ' AmountG is the running group amount, reset at each break; TagG runs over all
                ' receipt rows and becomes the purchase total.
                AmountG = Val(AmountG) + Val(pavalue(4))
                TagG = Val(TagG) + Val(pavalue(4))
                PrnTaxs = Val(PrnTaxs) + Val(ms1.Item("Tax", i).Value & "")
                StnLine = Val(ms1.Item("StoneLine", i).Value & "")
            End If
        Next i

        pavalue(0) = LSet("", 17)
        pavalue(1) = RSet(PuriNoG, 9)
        pavalue(2) = RSet("", 9)
        pavalue(3) = RSet(Format(Val(AmountG), "0.00"), 11)

        If (Val(AmountG) <> 0) Or (Val(PuriNoG) <> 0) Or Trim(ItemNameStr) <> "" Or (Trim(TagNoStr) <> "") Then
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(3))
            PrintLine(1, "----------------------------------------------")
        End If
        TagNoStr = "" : PuriNoG = 0.0 : ItemNameStr = "" : AmountG = 0

        pavalue(0) = LSet("Total", 8)
        ' The total line prints gross weight, net weight, pieces and the purchase amount, in slot
        ' order 0, 2, 1, 3.
        pavalue(0) = RSet(IIf(Val(GrosNoS) = 0, "Total", Format(Val(GrosNoS), "0.000")), 9)
        pavalue(2) = RSet(IIf(Val(AmountS) = 0, "Total", Format(Val(AmountS), "0.000")), 9)
        pavalue(1) = RSet(PuriNoS, 8)
        pavalue(3) = RSet(Format(Val(TagG), "0.00"), 20)
        If (Val(GrosNoS) <> 0) Or (Val(PuriNoS) <> 0) Or (Trim(TagG) <> 0) Then
            PrintLine(1, pavalue(0) & pavalue(2) & pavalue(1) & pavalue(3))
        End If
        pavalue(2) = ""
        ' The purchase tax label follows PercNo, set during the issue loop; the line under it
        ' prints tax plus TagG.
        If Val(PrnTaxs) <> 0 Then
            If PercNo = 12 Then
                pavalue(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                pavalue(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If
            pavalue(1) = RSet("", 1)
            pavalue(3) = RSet(Format(PrnTaxs, "0.00"), 20)
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))
            pavalue(0) = LSet("", 17)
            pavalue(1) = RSet("", 9)
            pavalue(3) = RSet(Format(PrnTaxs + Val(TagG), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))
        End If
        sLineNo = 0 : TagUp = 0
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")

        ' DataColl supplies the payment lines. Receipt amounts go to sLineNo; issue amounts go to
        ' TagUp, except ORDER issue rows.
        ms2 = DataColl
        For i = 0 To ms2.RowCount - 2
            pavalue(0) = LSet(Trim(ms2.Item("Details", i).Value & ""), 7)


            If UCase(Trim(ms2.Item("RecIss", i).Value & "")) = "R" Then
                sLineNo = Val(sLineNo) + Val(Trim(ms2.Item("Amounts", i).Value & ""))
            Else
                If UCase(Trim(pavalue(0))) = "ORDER" And UCase(Trim(ms2.Item("RecIss", i).Value & "")) = "I" Then

                Else
                    TagUp = Val(TagUp) + Val(Trim(ms2.Item("Amounts", i).Value & ""))

                End If

            End If

            ss1 = Trim(ms2.Item(0, 0).Value & "")

            If UCase(Trim(ms2.Item("RecIss", i).Value & "")) = "R" Then
                ' On receipt rows CASH is relabelled TO PAY and the amount is printed negated, so
                ' 2500 prints as -2500.00.
                If UCase(Trim(pavalue(0))) = "CASH" Then
                    pavalue(0) = LSet("TO PAY", 7)
                End If
                pavalue(1) = RSet(IIf(Val(Trim(ms2.Item("Amounts", i).Value & "")) = 0, "", Format(Val(Trim(ms2.Item("Amounts", i).Value & "")) * (-1), "0.00")), 11)
            Else


                pavalue(1) = RSet(IIf(Val(Trim(ms2.Item("Amounts", i).Value & "")) = 0, "", Format(Val(Trim(ms2.Item("Amounts", i).Value & "")), "0.00")), 11)
            End If

            ss1 = pavalue(0) & " " & pavalue(1)
            If UCase(Trim(Mid(pavalue(0), 1, 7))) <> "PURCHAS" Then
                ' ORDER receipt rows are not printed, and ORDER issue rows print as ADVANCE.
                If UCase(Trim(pavalue(0))) = "ORDER" And UCase(Trim(ms2.Item("RecIss", i).Value & "")) = "R" Then

                Else
                    If UCase(Trim(pavalue(0))) = "ORDER" And UCase(Trim(ms2.Item("RecIss", i).Value & "")) = "I" Then
                        pavalue(0) = LSet(Trim("ADVANCE"), 7)
                    End If
                    ' Each payment line is indented 28 spaces, so label 7 and amount 11 end at
                    ' column 46, the width of the dashed rules; it is prefixed with an escape
                    ' sequence.
                    PrintLine(1, Chr(27) & Chr(18) & Space(28) & pavalue(0) & pavalue(1))
                End If

            End If
        Next
        ' For order bookings a Balance line shows PrnTotal minus TagUp when that difference is
        ' non-zero.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Then
            If Val(PrnTotal) - Val(TagUp) <> 0 Then
                pavalue(0) = LSet("Balance", 7)
                pavalue(1) = RSet(Format(Val(PrnTotal) - Val(TagUp), "0.00"), 11)
                PrintLine(1, Chr(27) & Chr(18) & Space(28) & pavalue(0) & pavalue(1))
            End If
        End If
        ms2 = Nothing
        If Trim(StoneString) <> "" Then
            PrintLine(1, "----------------------------------------------")
            pavalue(0) = LSet(Trim(StoneString), 17)
            pavalue(1) = RSet("", 9)

            pavalue(3) = RSet(IIf(Val(PuriNoGrp) = 0, "", Format(Val(PuriNoGrp), "0.00")), 20)
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))

        End If
        If Val(PuriNoGrp) <> 0 Then
            PrintLine(1, "----------------------------------------------")
            pavalue(0) = LSet("Remaining", 17)
            pavalue(1) = RSet("", 9)

            ' Remaining is the rounded bill total minus purchase tax, purchase amount and
            ' PuriNoGrp.
            pavalue(3) = RSet(Format((Val(Val(RoundVal)) - Val((PrnTaxs + Val(TagG) + Val(PuriNoGrp)))), "0.00"), 20)
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))

        End If
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")
        PrintLine(1, "")
        ' The estimate numbers passed in are printed only for these three codes and only when not
        ' blank.
        If UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
            If Not Trim(StrEstNosPrint) = "" Then
                PrintLine(1, "Est Nos : " & StrEstNosPrint)
                PrintLine(1, "")
                PrintLine(1, "")
            End If
        End If
        ' Padding lines of escape sequences feed paper after the text; the listed three codes get
        ' three lines and all other codes get twelve.
        PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRE0" Then

        Else
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
        End If
        ' A final escape sequence is written as the last line before the file is closed.
        PrintLine(1, Chr(27) & Chr(105))
        FileClose(1)
        ' The batch file is written only when it does not already exist, so an existing SKBill.Bat
        ' is reused unchanged. It copies SKBill.txt to the PRN device with the type command.
        If Dir(SKCurDir & "\SKBill.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SKBill.txt""" & ">" & "Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Then
            ' Shell starts the batch minimized and does not wait, so the routine returns while
            ' printing may still be running. These codes always get exactly one copy.
            Shell("""" & SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus, False)
        Else
            ' The copy count comes from an InputBox with default 1. Cancel or non-numeric text
            ' makes Val return 0, and then nothing is printed.
            Dim Copys As Integer = Val(InputBox("Enter The Copys", "Bill Print", 1))
            For i = 1 To Copys
                If i > 1 Then
                    Dim j As Integer
                    ' Before every copy after the first, the nested empty loops burn CPU time as a
                    ' pause, which also blocks the form while they run.
                    For j = 1 To 10000
                        Dim h As Integer
                        For h = 1 To 150000

                        Next h
                    Next j
                End If
                Shell("""" & SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus, False)
            Next i
        End If

        ' Clears the local grid reference; the grid itself is still held by DataSalView.
        ms1 = Nothing
    End Sub


End Class
