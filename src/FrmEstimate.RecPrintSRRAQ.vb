' Builds a fixed-width text estimate from the rows of the DataSalView grid, writes it to
' EstPrint.txt under conset.SKCurDir, and sends that file to the printer through a small batch
' file. A header chosen from row 0's BillType comes first. One pass then prints the issue rows
' (RecIss "I") and a second pass prints the receipt rows (RecIss "R"); each pass groups
' consecutive rows that share a StoneLine value and prints a subtotal when that value changes.
' Running totals carry between the passes: TTG, the issue total after tax and any special
' discount, decides whether the purchase heading and the balance line appear. conset.compcode
' picks among layout variants throughout, and two yes/no prompts, one at the start and one before
' the discount, shape the output.
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataVisualization.Charting
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class FrmEstimate
    Inherits Form

#Region "Print Routine"
    ''' <summary>
    ''' Reads the grid by column name, so the grid must carry every named column (BillType,
    ''' StoneLine, RecIss, Amount, Tax and the rest), and row 0 must exist because the header and
    ''' footer read it; a failed read inside the Try still closes the file.
    ''' </summary>
    Private Sub RecPrintSRRAQ()

        Dim cnt1, RoundVal As Integer
        Dim T1, spdis As Double
        Dim SS1, SS2, Stname As String
        Dim Gm As String
        T1 = 0
        ' spdis gathers a discount figure from every metal issue row, whatever the company code,
        ' but it is printed and applied only in the three-code branch near the end.
        spdis = 0
        Stname = ""
        SS1 = ""
        Dim Bsdis As Boolean = False
        Gm = ""
        ' Bsdis is set once from this prompt and only affects the wastage column for the SRRAQ,
        ' SRRAR and SRRA0 codes; Yes shows a nonzero WasPer as a percentage instead of the wastage
        ' weight.
        If MsgBox("Wastage Print in Percentage", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Rajan") = MsgBoxResult.Yes Then Bsdis = True
        ' RoundVal remembers the StoneLine of the last row handled; starting at 0 means the first
        ' row never triggers a group subtotal.
        RoundVal = 0

        Dim dg As DataGridView = DataSalView
        ' dispary holds the padded column cells of the line being built; cells keep their contents
        ' until reassigned, so each PrintLine joins only the cells its branch has just set.
        Dim dispary(10) As String
        Dim ItmName, SRat1, RDA, Gm1, IGI As String
        ' Issue side: TTG1 is the current group's pieces, TTGN1 the group amount, TTGN total
        ' pieces, TTSCA1 total gross weight, TTN total net weight, TTG the grand total and CRT1
        ' the tax. Receipt side: SRT pieces, SRT1 group amount, SLS1 pieces, PC1 gross, PS net,
        ' BTYP1 total and MT1 tax.
        Dim TTG1, SRT, TTGN, SLS1, TTP1, PS1, TTGN1, SRT1, CRT1, MT1, TTG, TTSCA1, TTN, PC1, LBAL, PS, BTYP1 As Double
        Dim ADV As Double
        ' These Doubles receive Format strings, so assigning through them rounds a total to two
        ' decimals before it is stored back into TTG.
        Dim TS99, TS98, TS97 As Double

        ItmName = ""
        SRat1 = ""
        RDA = ""
        Gm1 = ""
        SS2 = ""
        IGI = ""
        TTG1 = 0
        SRT = 0
        TTGN = 0
        SLS1 = 0
        TTP1 = 0
        PS1 = 0
        TTGN1 = 0
        SRT1 = 0
        CRT1 = 0
        MT1 = 0
        TTG = 0
        TTSCA1 = 0
        TTN = 0
        PC1 = 0
        ADV = 0
        LBAL = 0
        PS = 0

        ' File number 1 is fixed here and reused for the batch file, so no other open file may
        ' hold number 1 while this runs; OpenMode.Output replaces any earlier EstPrint.txt.
        FileOpen(1, conset.SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Try

        PrintLine(1, "")
        PrintLine(1, "")
        ' The title depends only on row 0's BillType, trimmed and upper-cased; PU, SR, PUR and EXR
        ' share one layout with date, time, rates and the DESC/WT column header, and EXR prints
        ' the same PURCHASE title as PUR.
        If UCase(Trim(dg.Item("BillType", 0).Value & "")) = "PU" Then
            ' The Chr(27) sequences are printer control codes embedded in the text; they bracket
            ' the title so the printer handles it differently from the body lines.
            PrintLine(1, Chr(27) & "! " & Space(2) & "WORN_OUT ESTIMATE" & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(dg.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & dg.Item("UpTime", 0).Value)
            ' Val on the silver rate turns an empty cell into 0.00, while the gold rate is passed
            ' to Format as it stands.
            PrintLine(1, "RATE : GOLD : " & LSet(Format(dg.Item("GRATE", 0).Value, "0.00"), 11) + "  SILVER : " & Format(Val(dg.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")

        Else
            If UCase(Trim(dg.Item("BillType", 0).Value & "")) = "SR" Then
                PrintLine(1, Chr(27) & "! " & Space(2) & "SALES RETURN ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(dg.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & dg.Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(dg.Item("GRATE", 0).Value, "0.00"), 11) + "  SILVER : " & Format(Val(dg.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            Else
                If UCase(Trim(dg.Item("BillType", 0).Value & "")) = "PUR" Then
                    PrintLine(1, Chr(27) & "! " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & "!" & Chr(1))
                    PrintLine(1, "")
                    PrintLine(1, "DATE : " & Format(dg.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & dg.Item("UpTime", 0).Value)
                    PrintLine(1, "RATE : GOLD : " & LSet(Format(dg.Item("GRATE", 0).Value, "0.00"), 11) + "  SILVER : " & Format(Val(dg.Item("SRATE", 0).Value), "0.00"))
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                    PrintLine(1, "----------------------------------------------")
                Else
                    If UCase(Trim(dg.Item("BillType", 0).Value & "")) = "EXR" Then
                        PrintLine(1, Chr(27) & "! " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & "!" & Chr(1))
                        PrintLine(1, "")
                        PrintLine(1, "DATE : " & Format(dg.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & dg.Item("UpTime", 0).Value)
                        PrintLine(1, "RATE : GOLD : " & LSet(Format(dg.Item("GRATE", 0).Value, "0.00"), 11) + "  SILVER : " & Format(Val(dg.Item("SRATE", 0).Value), "0.00"))
                        PrintLine(1, "----------------------------------------------")
                        PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                        PrintLine(1, "----------------------------------------------")
                    Else
                        ' Any other BillType prints as a quotation, with rates per gram, the
                        ' estimate number instead of the time, and a piece, weight and charge
                        ' column header.
                        Stname = "QUOTATION"
                        ' Centres the title: the indent is 17 minus half the title length, so
                        ' QUOTATION (9 characters) gives 12.5, which Format turns into a whole
                        ' count of spaces.
                        PrintLine(1, Space(Format(17 - Len(Trim(Stname)) / 2, "0")) & Chr(27) & "! " & Trim(Stname) & Chr(27) & "!" & Chr(2))
                        PrintLine(1, "")
                        PrintLine(1, "Date        : " & RSet(Format(dg.Item("EstDate", 0).Value, "dd/MMM/yyyy"), 15) & "")
                        PrintLine(1, "Gold   Rate : " & RSet(Format(dg.Item("GRATE", 0).Value, "0.00"), 11) & "/Gms")
                        PrintLine(1, "Silver Rate : " & RSet(Format(dg.Item("SRATE", 0).Value, "0.00"), 11) & "/Gms")

                        PrintLine(1, "Est No      : " & RSet(Trim(dg.Item("EstNo", 0).Value & ""), 15))
                        PrintLine(1, "----------------------------------------------")
                        PrintLine(1, "Pcs    Weight      V.A      M.C         Amount")
                        PrintLine(1, "----------------------------------------------")


                    End If

                End If

            End If
        End If

        cnt1 = 0
        ' The loop stops at RowCount - 2, so the grid's last row is never printed; with fewer than
        ' two rows the loop body does not run.
        For cnt1 = 0 To dg.RowCount - 2
            ' IGI keeps the first nonblank OrderNo and ADV the first nonzero Advance, taken from
            ' rows of either RecIss kind; both feed the order and Remaining lines at the end.
            If Trim(IGI) = "" Then
                IGI = dg.Item("OrderNo", cnt1).Value & ""
            End If
            If Val(ADV) = 0 Then
                ADV = Val(dg.Item("Advance", cnt1).Value & "")
            End If
            ' Only issue rows are handled in this pass; receipt rows wait for the second loop.
            If UCase(Trim(dg.Item("RecIss", cnt1).Value & "")) = "I" Then
                ' A change of StoneLine, once a nonzero value has been seen, closes the previous
                ' group before this row prints, so ItmName, TTG1, TTGN1, TTP1 and SS1 still
                ' describe the previous rows. A row with StoneLine 0 sets RoundVal to 0, so the
                ' next row starts a group without a subtotal.
                If Not (Val(dg.Item("StoneLine", cnt1).Value & "") = RoundVal) And RoundVal <> 0 Then
                    dispary(0) = LSet(ItmName, 17)
                    dispary(1) = RSet(TTG1, 9)
                    dispary(2) = LSet(" Pcs", 9)
                    dispary(3) = RSet(Format(Val(TTGN1), "0.00"), 11)
                    ' For these three codes the group line keeps only the tag label, after a blank
                    ' line; pieces and amount are blanked.
                    If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                        dispary(1) = RSet("", 9)
                        dispary(2) = LSet("", 9)
                        dispary(3) = LSet("", 11)
                        PrintLine(1, "")
                    End If
                    PrintLine(1, dispary(0) + dispary(1) + dispary(2) + dispary(3))
                    If Val(TTP1) > 0 Then
                        PrintLine(1, "[PS] " & Format(Val(TTP1), "0.000"))
                    End If
                    ItmName = ""
                    TTG1 = 0
                    Gm1 = ""
                    TTGN1 = 0
                    ' SS1 is reassigned only after this block, so the value printed here is the
                    ' previous group's SalesSHName.
                    PrintLine(1, "[E-" & SS1 & "]")
                    PrintLine(1, "")
                End If
                RDA = dg.Item("Remarks", cnt1).Value & ""
                SS1 = Trim(dg.Item("SalesSHName", cnt1).Value & "")
                ' A blank StoneCalc marks a metal row; P, C and G rows print stone details in
                ' their own layouts, and any other value prints nothing for the row.
                If Trim(dg.Item("StoneCalc", cnt1).Value & "") = "" Then
                    ' Gm is the upper-cased Metal of the first metal row that has one; a value of
                    ' G later suppresses the special discount and the closing banner.
                    If Trim(Gm) = "" Then
                        Gm = UCase(dg.Item("Metal", cnt1).Value & "")
                    End If
                    If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                        ' These codes print name and rate on one unpadded line; the others pad the
                        ' name to 29 columns and right-align the rate in 8.
                        dispary(0) = Trim(dg.Item("ItemName", cnt1).Value & "") & " @" & dg.Item("Rate", cnt1).Value & ""
                        dispary(1) = ""

                    Else
                        dispary(0) = LSet(dg.Item("ItemName", cnt1).Value & "", 29)
                        dispary(1) = RSet("@" & dg.Item("Rate", cnt1).Value & "", 8)
                    End If

                    ' The group label is the TagId, or [H] followed by the vendor name when the
                    ' row has no tag.
                    ItmName = Trim(dg.Item("TagId", cnt1).Value & "")

                    ' TTP1 keeps only the latest metal row's PSWt, and the group line prints it as
                    ' [PS] when positive.
                    TTP1 = Val(dg.Item("PSWt", cnt1).Value & "")

                    PS1 = Val(PS1) + Val(dg.Item("PSWt", cnt1).Value & "")
                    If Trim(ItmName) = "" Then
                        ItmName = "[H]" & Trim(dg.Item("VendorName", cnt1).Value & "")
                    End If
                    Gm1 = Trim(dg.Item("TagTypeName", cnt1).Value & "")
                    ' TTG1 takes the latest metal row's pieces and is what the group line shows;
                    ' TTGN, TTSCA1 and TTN accumulate pieces, gross and net weight over all metal
                    ' rows.
                    TTG1 = Val(dg.Item("Pieces", cnt1).Value & "")
                    TTGN = TTGN + TTG1
                    TTSCA1 = TTSCA1 + Val(dg.Item("GrsWeight", cnt1).Value & "")
                    TTN = TTN + Val(dg.Item("NetWeight", cnt1).Value & "")
                    PrintLine(1, dispary(0) + dispary(1))
                    ' With a less weight, gross and less weight print as separate lines and the
                    ' Net.Wt label and value start the detail line; otherwise the detail line
                    ' starts with gross weight, led by the piece count for the three codes or a
                    ' Grs.Wt label for the rest.
                    If Val(dg.Item("LESSWEIGHT", cnt1).Value & "") > 0 Then
                        dispary(0) = LSet("Grs.Wt", 9)
                        ' Weights print to three decimals and as blanks when zero, the pattern
                        ' used for most numeric cells here.
                        dispary(1) = RSet(IIf(Val(dg.Item("GrsWeight", cnt1).Value & "") = 0, "", Format(Val(dg.Item("GrsWeight", cnt1).Value & ""), "0.000")), 9)
                        PrintLine(1, dispary(0) + dispary(1))
                        dispary(0) = LSet("LessWt", 9)
                        dispary(1) = RSet(IIf(Val(dg.Item("LESSWEIGHT", cnt1).Value & "") = 0, "", Format(Val(dg.Item("LESSWEIGHT", cnt1).Value & ""), "0.000")), 9)
                        PrintLine(1, dispary(0) + dispary(1))
                        dispary(0) = LSet("Net.Wt", 9)
                        dispary(1) = RSet(IIf(Val(dg.Item("NetWeight", cnt1).Value & "") = 0, "", Format(Val(dg.Item("NetWeight", cnt1).Value & ""), "0.000")), 9)
                    Else
                        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                            dispary(0) = LSet(Val(TTG1), 5)
                        Else
                            dispary(0) = LSet("Grs.Wt", 9)
                        End If
                        dispary(1) = RSet(IIf(Val(dg.Item("GrsWeight", cnt1).Value & "") = 0, "", Format(Val(dg.Item("GrsWeight", cnt1).Value & ""), "0.000")), 9)
                    End If
                    If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                        ' Only for these codes and only after a Yes at the first prompt does a
                        ' nonzero WasPer print as a percentage such as 12%; otherwise the wastage
                        ' weight prints to three decimals, blank when zero.
                        If Bsdis Then
                            If Not Val(dg.Item("WasPer", cnt1).Value & "") = 0 Then
                                dispary(2) = RSet(Val(dg.Item("WasPer", cnt1).Value & "") & "%", 8)
                            Else
                                dispary(2) = RSet(IIf(Val(dg.Item("Wastage", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Wastage", cnt1).Value & ""), "0.000")), 8)
                            End If
                        Else
                            dispary(2) = RSet(IIf(Val(dg.Item("Wastage", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Wastage", cnt1).Value & ""), "0.000")), 8)
                        End If
                    Else
                        dispary(2) = RSet(IIf(Val(dg.Item("Wastage", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Wastage", cnt1).Value & ""), "0.000")), 8)
                    End If

                    ' Adds the wastage value (Wastage times Rate, rounded to a whole number) and
                    ' the rounded Making. Example: Wastage 0.5 at Rate 6000 adds 3000 and Making
                    ' 1200 adds 1200, so spdis grows by 4200.
                    spdis = spdis + Val(Format(Val(dg.Item("Wastage", cnt1).Value & "") * Val(dg.Item("Rate", cnt1).Value & ""), "0"))
                    dispary(3) = RSet(IIf(Val(dg.Item("Making", cnt1).Value & "") + Val(dg.Item("HM", cnt1).Value & "") + Val(dg.Item("OTHERS", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Making", cnt1).Value & "") + Val(dg.Item("HM", cnt1).Value & "") + Val(dg.Item("OTHERS", cnt1).Value & ""), "0")), 8)
                    spdis = spdis + Val(Format(Val(dg.Item("Making", cnt1).Value & ""), "0"))
                    dispary(3) = LSet("", 11)
                    ' The rate cell is filled only when Making is nonzero, taking the first
                    ' nonzero of MCPCS, MCGM, MCFIX and MCPER in that order, with a % sign for
                    ' MCPER; otherwise it stays 11 blanks.
                    If Not Val(dg.Item("Making", cnt1).Value & "") = 0 Then
                        If Not Val(dg.Item("MCPCS", cnt1).Value & "") = 0 Then
                            dispary(3) = RSet("@" & Format(Val(dg.Item("MCPCS", cnt1).Value & ""), "0.00"), 11)
                        Else
                            If Not Val(dg.Item("MCGM", cnt1).Value & "") = 0 Then
                                dispary(3) = RSet("@" & Format(Val(dg.Item("MCGM", cnt1).Value & ""), "0.00"), 11)
                            Else
                                If Not Val(dg.Item("MCFIX", cnt1).Value & "") = 0 Then
                                    dispary(3) = RSet("@" & Format(Val(dg.Item("MCFIX", cnt1).Value & ""), "0.00"), 11)

                                Else
                                    If Not Val(dg.Item("MCPER", cnt1).Value & "") = 0 Then
                                        dispary(3) = RSet("@" & Format(Val(dg.Item("MCPER", cnt1).Value & ""), "0.00") & "%", 11)
                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' The detail line shows the full Amount; the figure counted toward totals is
                    ' set after the hallmark and other-charge lines.
                    dispary(4) = RSet(Format(Val(dg.Item("Amount", cnt1).Value), "0.00"), 13)
                    PrintLine(1, dispary(0) & dispary(1) & dispary(2) & dispary(3) & dispary(4))
                    dispary(4) = RSet(IIf((Val(dg.Item("Amount", cnt1).Value & "") - Val(dg.Item("StoneAmt", cnt1).Value & "") - Val(dg.Item("DiamondAmt", cnt1).Value & "") - Val(dg.Item("Making", cnt1).Value & "") - Val(dg.Item("HM", cnt1).Value & "") - Val(dg.Item("OTHERS", cnt1).Value & "")) = 0, "", Format(Val(dg.Item("Amount", cnt1).Value & "") - Val(dg.Item("StoneAmt", cnt1).Value & "") - Val(dg.Item("DiamondAmt", cnt1).Value & "") - Val(dg.Item("Making", cnt1).Value & "") - Val(dg.Item("HM", cnt1).Value & "") - Val(dg.Item("OTHERS", cnt1).Value & ""), "0.00")), 15)
                    ' A hallmark line appears only for a nonzero HM. The six listed codes print
                    ' just the amount; the rest also show its basis, taking the first nonzero of
                    ' HMPCS, HMGM, HMFIX and HMPER.
                    If Not Val(dg.Item("HM", cnt1).Value & "") = 0 Then
                        If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            dispary(0) = LSet("HM", 9)
                            dispary(1) = RSet("", 9)
                            dispary(2) = RSet("", 9)
                            dispary(4) = RSet(IIf(Val(dg.Item("HM", cnt1).Value & "") = 0, "", Format(Val(dg.Item("HM", cnt1).Value & ""), "0.00")), 11)
                            PrintLine(1, dispary(0) + dispary(1) + dispary(2) + dispary(4))
                        Else
                            dispary(0) = LSet("Hallmark", 9)
                            If Not Val(dg.Item("HMPCS", cnt1).Value & "") = 0 Then
                                dispary(1) = RSet("PER PCS", 9)
                                dispary(2) = RSet(IIf(Val(dg.Item("HMPCS", cnt1).Value & "") = 0, "", Format(Val(dg.Item("HMPCS", cnt1).Value & ""), "0.00")), 8)
                            Else
                                If Not Val(dg.Item("HMGM", cnt1).Value & "") = 0 Then
                                    dispary(1) = RSet("PER GM", 9)
                                    dispary(2) = RSet(IIf(Val(dg.Item("HMGM", cnt1).Value & "") = 0, "", Format(Val(dg.Item("HMGM", cnt1).Value & ""), "0.00")), 8)
                                Else
                                    If Not Val(dg.Item("HMFIX", cnt1).Value & "") = 0 Then
                                        dispary(1) = RSet("FIX", 9)
                                        dispary(2) = ""
                                    Else
                                        If Not Val(dg.Item("HMPER", cnt1).Value & "") = 0 Then
                                            dispary(1) = RSet("HM %", 9)
                                            dispary(2) = RSet(IIf(Val(dg.Item("HMPER", cnt1).Value & "") = 0, "", Format(Val(dg.Item("HMPER", cnt1).Value & ""), "0.00")), 8)
                                        Else
                                            dispary(1) = RSet("", 9)
                                            dispary(2) = RSet("", 9)
                                        End If

                                    End If

                                End If

                            End If

                            dispary(4) = RSet(IIf(Val(dg.Item("HM", cnt1).Value & "") = 0, "", Format(Val(dg.Item("HM", cnt1).Value & ""), "0.00")), 11)
                            PrintLine(1, dispary(0) + dispary(1) + dispary(2) + dispary(4))
                        End If

                    End If

                    ' Other charges get their own line, amount only, when nonzero.
                    If Not Val(dg.Item("OTHERS", cnt1).Value & "") = 0 Then
                        dispary(0) = LSet("OTHERS", 9)
                        dispary(1) = RSet("", 9)
                        dispary(2) = RSet("", 9)
                        dispary(4) = RSet(IIf(Val(dg.Item("OTHERS", cnt1).Value & "") = 0, "", Format(Val(dg.Item("OTHERS", cnt1).Value & ""), "0.00")), 11)
                        PrintLine(1, dispary(0) + dispary(1) + dispary(2) + dispary(4))
                    End If
                    ' The figure added to the group and grand totals is Amount less StoneAmt and
                    ' DiamondAmt, so making, hallmark and other charges stay inside it. Example:
                    ' Amount 50000 with StoneAmt 1500 and DiamondAmt 0 adds 48500.00.
                    dispary(4) = RSet(IIf(Val(dg.Item("Amount", cnt1).Value & "") - Val(dg.Item("StoneAmt", cnt1).Value & "") - Val(dg.Item("DiamondAmt", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Amount", cnt1).Value & "") - Val(dg.Item("StoneAmt", cnt1).Value & "") - Val(dg.Item("DiamondAmt", cnt1).Value & ""), "0.00")), 11)
                Else
                    If Trim(dg.Item("StoneCalc", cnt1).Value & "") = "P" Then
                        dispary(0) = LSet(dg.Item("ItemName", cnt1).Value & "", 9)
                        ' An IGI CHARGES row prints only its name and amount.
                        If UCase(Trim(dg.Item("ItemName", cnt1).Value & "")) = "IGI CHARGES" Then
                            dispary(1) = RSet("", 9)
                            dispary(2) = RSet("", 8)
                        Else
                            ' Pieces show to one decimal when nonzero; otherwise the stone weight
                            ' shows with a G prefix, or the cell is blank.
                            dispary(1) = RSet(IIf(Val(dg.Item("Pieces", cnt1).Value & "") = 0, IIf(Val(dg.Item("stnwt", cnt1).Value & "") = 0, "", "G" & Format(Val(dg.Item("stnwt", cnt1).Value & ""), "0.000")), Format(Val(dg.Item("Pieces", cnt1).Value & ""), "0.0")), 9)
                            dispary(2) = RSet(IIf(Val(dg.Item("Rate", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Rate", cnt1).Value & ""), "0")), 8)
                        End If
                        dispary(4) = RSet(IIf(Val(dg.Item("Amount", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Amount", cnt1).Value & ""), "0.00")), 11)
                        PrintLine(1, dispary(0) & dispary(1) & dispary(2) & dispary(4))
                    Else
                        ' C rows print the amount line, then a second line with the Pcs and Ct
                        ' figures and the rate, each part dropped when zero.
                        If Trim(dg.Item("StoneCalc", cnt1).Value & "") = "C" Then
                            dispary(0) = LSet(dg.Item("ItemName", cnt1).Value & "", 9)
                            dispary(1) = RSet("", 9)
                            dispary(2) = RSet("", 8)
                            dispary(4) = RSet(IIf(Val(dg.Item("Amount", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Amount", cnt1).Value & ""), "0.00")), 11)
                            PrintLine(1, dispary(0) & dispary(1) & dispary(2) & dispary(4))
                            PrintLine(1, LSet(IIf(Val(dg.Item("Pieces", cnt1).Value & "") = 0, "", "Pcs " & Val(dg.Item("Pieces", cnt1).Value & "") & " ") & IIf(Val(dg.Item("DiaWtCt", cnt1).Value & "") = 0, "", "Ct " & Format(Val(dg.Item("DiaWtCt", cnt1).Value & ""), "0.000")), 18) + RSet(IIf(Val(dg.Item("Rate", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Rate", cnt1).Value & ""), "0")), 8))
                        Else
                            If Trim(dg.Item("StoneCalc", cnt1).Value & "") = "G" Then
                                dispary(0) = LSet(dg.Item("ItemName", cnt1).Value & "", 9)
                                dispary(1) = RSet(IIf(Val(dg.Item("stnwt", cnt1).Value & "") = 0, "", "G" & Format(Val(dg.Item("stnwt", cnt1).Value & ""), "0.000")), 9)
                                dispary(2) = RSet(IIf(Val(dg.Item("Rate", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Rate", cnt1).Value & ""), "0")), 8)
                                dispary(4) = RSet(IIf(Val(dg.Item("Amount", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Amount", cnt1).Value & ""), "0.00")), 11)
                                PrintLine(1, dispary(0) & dispary(1) & dispary(2) & dispary(4))
                            End If
                        End If
                    End If
                End If
                ' Val skips the padding, so the right-aligned cell adds back as a number and a
                ' blank cell adds 0; for stone rows dispary(4) is the row's Amount, for metal rows
                ' the net figure set above.
                TTGN1 = Val(TTGN1) + Val(dispary(4))

                TTG = Val(TTG) + Val(dispary(4))

                ' CRT1 sums Tax over all issue rows, metal and stone alike.
                CRT1 = Val(CRT1) + Val(dg.Item("Tax", cnt1).Value & "")

                ' Recorded after printing so the next row can tell whether a new group starts.
                RoundVal = Val(dg.Item("StoneLine", cnt1).Value & "")
            End If
        Next

        ' Closes the last issue group, which no StoneLine change flushed inside the loop; it
        ' prints only if some group value is still set.
        dispary(0) = LSet(ItmName, 17)
        dispary(1) = RSet(TTG1, 9)
        dispary(2) = LSet(" Pcs", 9)
        dispary(3) = RSet(Format(Val(TTGN1), "0.00"), 11)
        If Not Val(TTGN1) = 0 Or Not Val(TTG1) = 0 Or Not Trim(Gm1) = "" Or Not Trim(ItmName) = "" Then
            If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                dispary(1) = RSet("", 9)
                dispary(2) = LSet("", 9)
                dispary(3) = LSet("", 11)
                PrintLine(1, "")
            End If
            PrintLine(1, dispary(0) + dispary(1) + dispary(2) + dispary(3))
            If Val(TTP1) > 0 Then
                PrintLine(1, "[PS] " & Format(Val(TTP1), "0.000"))
            End If
            PrintLine(1, "[E-" & SS1 & "]")
            PrintLine(1, "")
            ' The six listed codes skip the gross-weight total here; the others print it after the
            ' last group.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
            Else
                PrintLine(1, LSet("Tot.GWt :", 9) + RSet(Format(Val(TTSCA1), "0.000"), 9))
                PrintLine(1, "")

            End If
            PrintLine(1, "----------------------------------------------")

        Else
            ' With no pending group, the gross-weight total prints only when some issue total is
            ' nonzero.
            If Not Val(TTSCA1) = 0 Or Not Val(TTGN) = 0 Or Not Trim(TTG) = 0 Then
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) + RSet(Format(Val(TTSCA1), "0.000"), 9))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
        End If
        ItmName = ""
        TTG1 = 0
        Gm1 = ""
        TTGN1 = 0
        ' Builds the totals line: piece count, then gross weight for the six listed codes or net
        ' weight for the rest (the word Total when that weight is 0), then TTG. Example: 3 pieces,
        ' 25.400 and 47422.34 fill those columns.
        dispary(0) = LSet("Total " & Val(TTGN), 18)
        If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
            dispary(1) = RSet(IIf(Val(TTSCA1) = 0, "Total", Format(Val(TTSCA1), "0.000")), 9)
        Else
            dispary(1) = RSet(IIf(Val(TTN) = 0, "Total", Format(Val(TTN), "0.000")), 9)
        End If
        dispary(2) = RSet("", 3)
        dispary(3) = RSet(Format(Val(TTG), "0.00"), 16)
        ' The totals line prints only when a gross weight, piece count or amount is present.
        If Not Val(TTSCA1) = 0 Or Not Val(TTGN) = 0 Or Not Trim(TTG) = 0 Then
            PrintLine(1, dispary(0) & dispary(1) & dispary(2) & dispary(3))
            PrintLine(1, "")
        End If

        ' Tax lines appear only when issue rows carry tax. T1 is set to 0 at the start and not
        ' changed in this method, so the 3% wording is printed; the amount is the summed Tax
        ' column, not a share of TTG.
        If Val(CRT1) <> 0 Then
            If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                If T1 = 12 Then
                    dispary(0) = RSet("GST 12%", 32)
                Else
                    dispary(0) = RSet("GST 3%", 32)
                End If
                dispary(1) = ""
                dispary(3) = RSet(Format(CRT1, "0.00"), 14)
                PrintLine(1, dispary(0) + dispary(1) + dispary(3))
                dispary(0) = LSet("Total", 17)
                dispary(1) = RSet("", 9)
                TS99 = 0
                ' Adds the tax into TTG, rounded to two decimals. Example: 47422.34 plus 1422.67
                ' tax gives 48845.01, the figure every later total starts from.
                TS99 = Format(Val(CRT1) + Val(TTG), "0.00")
                TTG = TS99
                dispary(3) = RSet(Format(Val(TTG), "0.00"), 20)

                ' Ten blank lines separate the tax line from the total for these codes.
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, dispary(0) + dispary(1) + dispary(3))
            Else
                ' The other codes split the label into CGST and SGST halves but still print the
                ' single CRT1 amount.
                If T1 = 12 Then
                    dispary(0) = LSet("CGST 6%  SGST 6%", 25)
                Else
                    dispary(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If
                dispary(1) = RSet("", 1)
                dispary(3) = RSet(Format(CRT1, "0.00"), 20)
                PrintLine(1, dispary(0) + dispary(1) + dispary(3))
                dispary(0) = LSet("TOTAL", 17)
                dispary(1) = RSet("", 9)
                TS98 = 0
                TS98 = Format(Val(CRT1) + Val(TTG), "0.00")
                TTG = TS98
                dispary(3) = RSet(Format(Val(TTG), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, dispary(0) + dispary(1) + dispary(3))
            End If
        End If

        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
            ' The special discount is offered only for these codes, when spdis is nonzero and the
            ' first metal was not G; a No answer leaves TTG unchanged.
            If Not Val(spdis) = 0 And Not UCase(Trim(Gm)) = "G" Then
                If MsgBox("Special Discount Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    dispary(0) = RSet("SPECIAL DISCOUNT", 32)
                    dispary(1) = ""
                    dispary(3) = RSet(Format(spdis, "0.00"), 14)
                    PrintLine(1, dispary(0) + dispary(1) + dispary(3))
                    PrintLine(1, "----------------------------------------------")
                    dispary(0) = LSet("Total", 32)
                    dispary(1) = ""
                    TS97 = 0
                    ' Example: TTG 48845.01 less a spdis of 4200 gives 44645.01, and this reduced
                    ' TTG is what the balance and Remaining lines use.
                    TS97 = Format(Val(Val(TTG)) - Val(spdis), "0.00")
                    TTG = TS97
                    dispary(3) = RSet(Format(Val(TTG), "0.00"), 14)
                    PrintLine(1, dispary(0) + dispary(1) + dispary(3))
                End If
            End If
        End If

        ' Second pass over the same rows for receipts; RoundVal is reset so the first receipt row
        ' starts a group without a subtotal.
        RDA = ""
        RoundVal = 0

        For cnt1 = 0 To dg.RowCount - 2
            If UCase(Trim(dg.Item("RecIss", cnt1).Value & "")) = "R" Then
                ' BTYP1 stays 0 until a receipt amount is added, so the PURCHASE heading prints
                ' before the first receipt row, and only when the issue side left a nonzero TTG.
                If Not Val(TTG) = 0 And BTYP1 = 0 Then
                    PrintLine(1, "")
                    PrintLine(1, "PURCHASE")

                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                    PrintLine(1, "----------------------------------------------")
                End If
                ' Same group-change rule as the issue pass; the subtotal shows the previous
                ' group's pieces and amount without a label.
                If Not Val(dg.Item("StoneLine", cnt1).Value & "") = RoundVal And Not RoundVal = 0 Then
                    dispary(0) = LSet("", 17)
                    dispary(1) = RSet(SRT, 9)
                    dispary(2) = RSet("", 9)
                    dispary(3) = RSet(Format(Val(SRT1), "0.00"), 11)
                    PrintLine(1, dispary(0) + dispary(1) + dispary(2) + dispary(3))
                    SRat1 = ""
                    SRT = 0
                    SS2 = ""
                    SRT1 = 0
                    PrintLine(1, "")
                End If
                RDA = dg.Item("Remarks", cnt1).Value & ""
                If Trim(dg.Item("StoneCalc", cnt1).Value & "") = "" Then
                    ' The description uses Remarks first, then ItemName, then StockType, padded to
                    ' 29 columns.
                    dispary(0) = LSet(IIf(Trim(RDA) = "", IIf(Trim(dg.Item("ItemName", cnt1).Value & "") = "", dg.Item("StockType", cnt1).Value & "", dg.Item("ItemName", cnt1).Value & ""), RDA), 29)
                    dispary(1) = LSet("@" & dg.Item("Rate", cnt1).Value & "", 10)
                    SRat1 = Trim(dg.Item("TagId", cnt1).Value & "")
                    ' Purity prints as a percentage; only WORN OUT SILVER at exactly 100 leaves it
                    ' blank.
                    If Trim(dg.Item("StockType", cnt1).Value & "") = "WORN OUT SILVER" Then
                        If Val(Trim(dg.Item("Purity", cnt1).Value & "")) = 100 Then
                            SS2 = ""
                        Else
                            SS2 = Val(Trim(dg.Item("Purity", cnt1).Value & "")) & "%"
                        End If
                    Else
                        SS2 = Val(Trim(dg.Item("Purity", cnt1).Value & "")) & "%"
                    End If

                    SRT = Val(dg.Item("Pieces", cnt1).Value & "")
                    SLS1 = SLS1 + SRT
                    PC1 = PC1 + Val(dg.Item("GrsWeight", cnt1).Value & "")
                    ' PS rounds each net weight to three decimals before adding, matching the
                    ' rounding of the printed row weights.
                    PS = PS + Val(Format(Val(dg.Item("NetWeight", cnt1).Value & ""), "0.000"))
                    PrintLine(1, dispary(0) + RSet(SS2, 8))
                    dispary(0) = RSet("", 8)
                    dispary(1) = RSet(IIf(Val(dg.Item("GrsWeight", cnt1).Value & "") = 0, "", Format(Val(dg.Item("GrsWeight", cnt1).Value & ""), "0.000")), 9)
                    ' For the listed codes the wastage cell shows the wastage weight, or the less
                    ' weight when wastage is 0; other codes prefer WasPer as a percentage.
                    If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                        dispary(2) = RSet(IIf(Val(dg.Item("Wastage", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Wastage", cnt1).Value & ""), "0.000")), 9)
                        If Trim(dispary(2)) = "" Then
                            dispary(2) = RSet(IIf(Val(dg.Item("LESSWEIGHT", cnt1).Value & "") = 0, "", Format(Val(dg.Item("LESSWEIGHT", cnt1).Value & ""), "0.000")), 9)
                        End If
                    Else
                        If Not Val(dg.Item("WasPer", cnt1).Value & "") = 0 Then
                            dispary(2) = RSet(dg.Item("WasPer", cnt1).Value & "%", 9)
                        Else
                            dispary(2) = RSet(IIf(Val(dg.Item("Wastage", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Wastage", cnt1).Value & ""), "0.000")), 9)
                        End If
                    End If

                    dispary(3) = RSet(IIf(Val(dg.Item("Making", cnt1).Value & "") + Val(dg.Item("HM", cnt1).Value & "") + Val(dg.Item("OTHERS", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Making", cnt1).Value & "") + Val(dg.Item("HM", cnt1).Value & "") + Val(dg.Item("OTHERS", cnt1).Value & ""), "0")), 8)

                    ' The second receipt line shows gross weight, the wastage or less figure, net
                    ' weight and the rate; the description line above prints only name and purity.
                    dispary(3) = RSet(IIf(Val(dg.Item("NetWeight", cnt1).Value & "") = 0, "", Format(Val(dg.Item("NetWeight", cnt1).Value & ""), "0.000")), 8)
                    dispary(4) = RSet("@" & dg.Item("Rate", cnt1).Value & "", 11)
                    PrintLine(1, dispary(1) + dispary(2) + dispary(3) + dispary(4))
                    ' As in the issue pass, the counted figure is Amount less StoneAmt and
                    ' DiamondAmt.
                    dispary(4) = RSet(IIf(Val(dg.Item("Amount", cnt1).Value & "") - Val(dg.Item("StoneAmt", cnt1).Value & "") - Val(dg.Item("DiamondAmt", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Amount", cnt1).Value & "") - Val(dg.Item("StoneAmt", cnt1).Value & "") - Val(dg.Item("DiamondAmt", cnt1).Value & ""), "0.00")), 11)

                Else
                    If Trim(dg.Item("StoneCalc", cnt1).Value & "") = "P" Then
                        dispary(0) = LSet(dg.Item("ItemName", cnt1).Value & "", 9)
                        ' P stone rows on the receipt side show pieces only, with no stone-weight
                        ' fallback.
                        dispary(1) = RSet(IIf(Val(dg.Item("Pieces", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Pieces", cnt1).Value & ""), "0.0")), 9)
                        dispary(2) = RSet(IIf(Val(dg.Item("Rate", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Rate", cnt1).Value & ""), "0")), 8)
                        dispary(4) = RSet(IIf(Val(dg.Item("Amount", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Amount", cnt1).Value & ""), "0.00")), 11)
                        PrintLine(1, dispary(0) & dispary(1) & dispary(2) & dispary(4))
                    Else
                        If Trim(dg.Item("StoneCalc", cnt1).Value & "") = "C" Then
                            dispary(0) = LSet(dg.Item("ItemName", cnt1).Value & "", 9)
                            dispary(1) = RSet("", 9)
                            dispary(2) = RSet("", 8)
                            dispary(4) = RSet(IIf(Val(dg.Item("Amount", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Amount", cnt1).Value & ""), "0.00")), 11)
                            PrintLine(1, dispary(0) & dispary(1) & dispary(2) & dispary(4))
                            PrintLine(1, LSet(IIf(Val(dg.Item("Pieces", cnt1).Value & "") = 0, "", "Pcs " & Val(dg.Item("Pieces", cnt1).Value & "") & " ") & IIf(Val(dg.Item("DiaWtCt", cnt1).Value & "") = 0, "", "Ct " & Format(Val(dg.Item("DiaWtCt", cnt1).Value & ""), "0.000")), 18) + RSet(IIf(Val(dg.Item("Rate", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Rate", cnt1).Value & ""), "0")), 8))
                        Else
                            If Trim(dg.Item("StoneCalc", cnt1).Value & "") = "G" Then
                                dispary(0) = LSet(dg.Item("ItemName", cnt1).Value & "", 9)
                                dispary(1) = RSet(IIf(Val(dg.Item("StnWt", cnt1).Value & "") = 0, "", "G" & Format(Val(dg.Item("StnWt", cnt1).Value & ""), "0.000")), 9)
                                dispary(2) = RSet(IIf(Val(dg.Item("Rate", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Rate", cnt1).Value & ""), "0")), 8)
                                dispary(4) = RSet(IIf(Val(dg.Item("Amount", cnt1).Value & "") = 0, "", Format(Val(dg.Item("Amount", cnt1).Value & ""), "0.00")), 11)
                                PrintLine(1, dispary(0) & dispary(1) & dispary(2) & dispary(4))
                            End If
                        End If
                    End If
                End If


                ' SRT1 is the group amount, reset at each group change, while BTYP1 accumulates
                ' all receipt amounts and MT1 their tax.
                SRT1 = Val(SRT1) + Val(dispary(4))
                BTYP1 = Val(BTYP1) + Val(dispary(4))
                MT1 = Val(MT1) + Val(dg.Item("Tax", cnt1).Value & "")
                RoundVal = Val(dg.Item("StoneLine", cnt1).Value & "")
            End If
        Next

        ' Closes the last receipt group if any of its values is still set.
        dispary(0) = LSet("", 17)
        dispary(1) = RSet(SRT, 9)
        dispary(2) = RSet("", 9)
        dispary(3) = RSet(Format(Val(SRT1), "0.00"), 11)
        If Not Val(SRT1) = 0 Or Not Val(SRT) = 0 Or Not Trim(SS2) = "" Or Not Trim(SRat1) = "" Then
            PrintLine(1, dispary(0) + dispary(1) + dispary(2) + dispary(3))
            PrintLine(1, "----------------------------------------------")
        End If
        SRat1 = ""
        SRT = 0
        SS2 = ""
        SRT1 = 0

        ' The receipt total line prints gross weight, net weight, pieces and amount in that order;
        ' each weight cell shows the word Total when the weight is 0.
        dispary(0) = LSet("Total", 8)
        dispary(0) = RSet(IIf(Val(PC1) = 0, "Total", Format(Val(PC1), "0.000")), 9)
        dispary(2) = RSet(IIf(Val(PS) = 0, "Total", Format(Val(PS), "0.000")), 9)
        dispary(1) = RSet(SLS1, 8)
        dispary(3) = RSet(Format(Val(BTYP1), "0.00"), 20)

        If Not Val(PC1) = 0 Or Not Val(SLS1) = 0 Or Not Trim(BTYP1) = 0 Then
            PrintLine(1, dispary(0) + dispary(2) + dispary(1) + dispary(3))

        End If
        dispary(2) = ""
        ' Receipt tax uses the CGST and SGST wording for every code, then a line with tax plus
        ' BTYP1. Example: BTYP1 20000 and MT1 600 print 20600.00.
        If Val(MT1) <> 0 Then
            If T1 = 12 Then
                dispary(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                dispary(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If

            dispary(1) = RSet("", 1)
            dispary(3) = RSet(Format(MT1, "0.00"), 20)
            PrintLine(1, dispary(0) + dispary(1) + dispary(3))
            dispary(0) = LSet("", 17)
            dispary(1) = RSet("", 9)
            dispary(3) = RSet(Format(MT1 + Val(BTYP1), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, dispary(0) + dispary(1) + dispary(3))

        End If

        ' The balance needs totals on both sides: TTG less the receipt total with tax. Example:
        ' 48845.01 less 20600 prints 28245.01; a negative result prints with its minus sign.
        If Not Val(BTYP1) = 0 And Not Val(TTG) = 0 Then
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
            PrintLine(1, "")
            dispary(0) = LSet("BALANCE", 17)
            dispary(1) = RSet("", 9)
            dispary(3) = RSet(Format(Val(Val(TTG)) - Val(MT1 + Val(BTYP1)), "0.00"), 20)
            PrintLine(1, dispary(0) + dispary(1) + dispary(3))

        End If
        ' The order number line shows the advance beside it, blank when ADV is 0.
        If Not Trim(IGI) = "" Then
            PrintLine(1, "----------------------------------------------")
            dispary(0) = LSet(Trim(IGI), 17)
            dispary(1) = RSet("", 9)
            dispary(3) = RSet(IIf(Val(ADV) = 0, "", Format(Val(ADV), "0.00")), 20)
            PrintLine(1, dispary(0) + dispary(1) + dispary(3))
        End If

        ' Remaining takes MT1, BTYP1 and the advance ADV off TTG.
        ' Example: 48845.01 - (20600 + 5000) gives 23245.01.
        If Not Val(ADV) = 0 Then
            PrintLine(1, "----------------------------------------------")
            dispary(0) = LSet("Remaining", 17)
            dispary(1) = RSet("", 9)
            dispary(3) = RSet(Format(Val(Val(TTG)) - Val(MT1 + Val(BTYP1) + Val(ADV)), "0.00"), 20)
            PrintLine(1, dispary(0) + dispary(1) + dispary(3))
        End If
        PrintLine(1, "----------------------------------------------")
        ' These codes end with a banner unless the first metal was G; it is bracketed with printer
        ' control codes like the title.
        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
            If Not UCase(Trim(Gm)) = "G" Then
                PrintLine(1, "")
                PrintLine(1, Chr(27) & "!" & Chr(1) & "***" & Chr(27) & "! " & Space(2) & "NO WASTAGE NO MC  " & Chr(27) & "!" & Chr(1) & "***")
            End If
            PrintLine(1, "")
        End If
        ' The footer takes Node_ID and UpTime from row 0.
        PrintLine(1, "[" & Trim(dg.Item("Node_ID", 0).Value & "") & "]")
        PrintLine(1, dg.Item("UpTime", 0).Value & "")
        PrintLine(1, "")
        PrintLine(1, "")
        ' These control lines and the final Chr(27) line are written verbatim after the text and
        ' reach the printer with the rest of the file.
        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "i")
        Finally
            ' Closing in Finally releases file number 1 even when a grid read throws; the
            ' exception then propagates and the print step below is skipped.
            FileClose(1)
        End Try
        ' The batch file is written only when it does not exist, so an existing EstimatePrint.Bat
        ' is used unchanged; the one written here copies EstPrint.txt to the PRN device with type
        ' and then exits.
        If Dir(conset.SKCurDir & "\EstimatePrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\EstPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch minimized and returns without waiting, so the method ends before
        ' the printer has received the file.
        Shell("""" & conset.SKCurDir & "\EstimatePrint.Bat""", AppWinStyle.MinimizedFocus)
        dg = Nothing


    End Sub
#End Region

End Class
