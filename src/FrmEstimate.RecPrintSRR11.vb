' Builds a text estimate slip from the rows of DataSalView, writes it to EstPrint.txt in
' conset.SKCurDir, and sends it to the printer by running a batch file. The slip is made in two
' passes over the grid: issue rows (RecIss "I") become the sales section, then receipt rows ("R")
' become the purchase section. In both passes rows are grouped by their StoneLine value, and a
' group footer is printed each time that value changes. Totals gathered in the first pass (sales
' amount, tax, special-discount amount, order number, advance) stay in local variables and feed
' the tax, discount, balance and remaining lines printed after the second pass. The title and many
' layout choices depend on BillType in row 0 and on the value of conset.compcode.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs at least one grid row, because the header and the footer read row 0 directly. File
    ''' number 1 must be free, because both the slip and the batch file are opened on it. The last
    ''' grid row is never read by either loop. For three conset.compcode values a MsgBox can pause
    ''' the method partway through printing.
    ''' </summary>
    Private Sub RecPrintSRR11()
        Dim StLine As Integer
        ' RndValue is only compared against 12 when the tax label is chosen; a value of 12 selects
        ' the 12% wording and any other value selects the 3% wording.
        Dim RndValue As Double = 0
        Dim SalesNm, head1 As String
        ' PfAmnt adds up the rounded wastage value and the rounded making charge of each plain
        ' issue row. It is offered as a special discount only for the SRRAQ, SRRAR and SRRA0
        ' codes.
        Dim PfAmnt As Double = 0
        head1 = ""
        SalesNm = ""
        ' For the SRRA* codes, PrnWasPer decides whether the wastage column shows the Wasper
        ' percentage or the wastage weight.
        Dim PrnWasPer As Boolean = False
        ' StLine holds the StoneLine value of the previous processed row. A value of 0 means no
        ' group is open yet, so no footer is printed for the first row.
        StLine = 0
        Dim TotalAmount As Double
        Dim HUIDNo As String
        Dim ItemLoop As Integer, AdvAmt As Double
        Dim CumAmt, TotalPcs, PurNetWt, CumWt, ClTotalMC As Double
        Dim TPurity As String
        Dim PurAmt, PurGrsWt, PurPcs As Double
        Dim TStCal As String
        Dim PurTax As Double
        Dim Remarks As String
        Dim RndAmt As Double
        Dim OrdNo As String
        Dim PfNm As String
        ' CumPcs1 is the running sales amount; later it is replaced by the tax-inclusive total and
        ' then the discounted total. ClTotalAmount sums gross weight and ClTotalWt sums net weight
        ' of plain issue rows, and ClTotalPcs sums their pieces.
        Dim CumPcs1, ClTotalWt, ClTotalAmount, ClTotalPcs, PAmount As Double
        Dim PitmNm As String
        ' CumPcs2 sums the Tax column of issue rows. The CumPcsCal variables hold totals rounded
        ' to two decimals through Format before they are written back into CumPcs1.
        Dim CumPcs2, CumPcsCal, CumPcsCal1CT, CumPcsCal1CT1 As Double
        Dim GridVw As DataGridView = Me.DataSalView
        ' Each slot holds one fixed-width column of the line being built. Slots carry over from
        ' earlier lines, so every print must first set each slot it joins together.
        Dim SubDesc(10) As String
        PfNm = "" : TPurity = "" : Remarks = "" : HUIDNo = "" : PitmNm = "" : TStCal = "" : OrdNo = ""
        TotalPcs = 0 : CumWt = 0 : ClTotalPcs = 0 : PurPcs = 0 : ClTotalMC = 0 : PAmount = 0
        TotalAmount = 0 : CumAmt = 0 : CumPcs2 = 0 : PurTax = 0 : CumPcs1 = 0 : PurAmt = 0
        ClTotalAmount = 0 : ClTotalWt = 0 : PurGrsWt = 0
        AdvAmt = 0
        RndAmt = 0
        PurNetWt = 0
        ' OpenMode.Output replaces any earlier EstPrint.txt, so each call starts a fresh slip.
        FileOpen(1, conset.SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        ' The Finally block closes file 1 even when a grid read or a print throws. The exception
        ' still propagates, so the batch and Shell steps below are skipped.
        Try
        PrintLine(1, "")
        PrintLine(1, "")
        ' BillType in row 0 alone picks the title for the whole slip. The four titled variants
        ' share one column layout, and EXR prints the same title as PUR.
        If UCase(Trim(GridVw("BillType", 0).Value & "")) = "PU" Then
            ' The title sits between printer control sequences that start with the escape
            ' character Chr(27); they switch the print mode for the title and then switch it back.
            PrintLine(1, Chr(27) & "! " & Space(2) & "WORN_OUT ESTIMATE" & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            ' GRate is padded to 11 characters so the SILVER label lines up. For example, 6250
            ' formats as "6250.00" and is followed by four spaces.
            PrintLine(1, "DATE : " & Format(GridVw("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & GridVw("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(GridVw("GRate", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(GridVw("SRate", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(GridVw("BillType", 0).Value & "")) = "SR" Then
            PrintLine(1, Chr(27) & "! " & Space(2) & "SALES RETURN ESTIMATE" & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(GridVw("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & GridVw("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(GridVw("GRate", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(GridVw("SRate", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(GridVw("BillType", 0).Value & "")) = "PUR" Then
            PrintLine(1, Chr(27) & "! " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(GridVw("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & GridVw("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(GridVw("GRate", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(GridVw("SRate", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(GridVw("BillType", 0).Value & "")) = "EXR" Then
            PrintLine(1, Chr(27) & "! " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(GridVw("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & GridVw("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(GridVw("GRate", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(GridVw("SRate", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        Else
            head1 = "ESTIMATE SLIP"
            ' The title is indented by 17 minus half its length. With "ESTIMATE SLIP" (13
            ' characters) that is 17 - 6.5 = 10.5, rounded to a whole number by Format before
            ' Space is called.
            PrintLine(1, Space(Format(17 - Len(Trim(head1)) / 2, "0")) & Chr(27) & "! " & Trim(head1) & Chr(27) & "!" & Chr(2))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(GridVw("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & GridVw("UpTime", 0).Value)
            PrintLine(1, "RATE : GOLD : " & LSet(Format(GridVw("GRate", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(GridVw("SRate", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            ' Only plain estimates get the WAST and MC/HM/OTH column headings, which match the
            ' issue item lines printed below.
            PrintLine(1, "DESC/WT               WAST  MC/HM/OTH   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        End If
        ' RowCount - 2 stops before the grid's final row. With only one row, the loop body never
        ' runs.
        For ItemLoop = 0 To GridVw.RowCount - 2
            ' Once OrdNo is non-blank it is kept, so later rows cannot replace it.
            If Trim(OrdNo) = "" Then
                OrdNo = GridVw.Item("OrderNo", ItemLoop).Value & ""
            End If
            ' Order number and advance come from the first row that has one, whether it is an
            ' issue or a receipt row.
            If Val(AdvAmt) = 0 Then AdvAmt = Val(GridVw.Item("Advance", ItemLoop).Value & "")
            ' Only issue rows are handled in this pass. Receipt rows are handled in the second
            ' loop, and rows with any other RecIss value are printed by neither loop.
            If UCase(Trim(GridVw.Item("RecIss", ItemLoop).Value & "")) = "I" Then
                ' Closes the previous group when StoneLine changes. For rows with StoneLine 1, 1,
                ' 2, the footer is printed before the third row's lines. SalesNm still holds the
                ' previous group's salesperson here, because it is refreshed only after this
                ' block.
                If Val(GridVw("StoneLine", ItemLoop).Value & "") <> StLine And StLine <> 0 Then
                    SubDesc(0) = LSet(PfNm, 17)
                    SubDesc(1) = RSet(TotalPcs, 9)
                    SubDesc(2) = LSet(" Pcs", 9)
                    SubDesc(3) = RSet(Format(Val(TotalAmount), "0.00"), 11)
                    ' For the SRRA* codes, the pieces columns are blanked and a blank line is
                    ' printed before the footer.
                    If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                        SubDesc(1) = RSet("", 9)
                        SubDesc(2) = LSet("", 9)
                        PrintLine(1, "")
                    End If
                    PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(3))
                    If Trim(HUIDNo) <> "" Then
                        PrintLine(1, "HUID : " & Trim(HUIDNo))
                    End If
                    ' ClTotalMC holds the PSWt of the most recent plain item row, and it is
                    ' printed only when positive.
                    If Val(ClTotalMC) > 0 Then
                        PrintLine(1, "[PS] " & Format(Val(ClTotalMC), "0.000"))
                    End If
                    ' Clears per-group state for the next group. ClTotalMC and SalesNm are not
                    ' cleared; later rows overwrite them.
                    PfNm = ""
                    TotalPcs = 0
                    PitmNm = ""
                    HUIDNo = ""
                    TotalAmount = 0
                    PrintLine(1, "[E-" & SalesNm & "]")
                    PrintLine(1, "")
                End If

                Remarks = GridVw.Item("Remarks", ItemLoop).Value & ""
                SalesNm = Trim(GridVw.Item("SalesSHName", ItemLoop).Value & "")
                ' A blank StoneCalc marks a metal item row with weight, wastage and charges. P, C
                ' and G rows are stone lines, and each prints its own pieces, carat or gram
                ' layout.
                If Trim(GridVw.Item("StoneCalc", ItemLoop).Value & "") = "" Then
                    If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                        ' For the SRRA* codes, the item name and rate are joined without padding;
                        ' for other codes, the name fills 29 characters and the rate is
                        ' right-aligned in 8.
                        SubDesc(0) = (Trim(GridVw.Item("ItemName", ItemLoop).Value & "") & " @" & GridVw.Item("Rate", ItemLoop).Value & "")
                        SubDesc(1) = ""
                    Else
                        SubDesc(0) = LSet(GridVw.Item("ItemName", ItemLoop).Value & "", 29)
                        SubDesc(1) = RSet("@" & GridVw.Item("Rate", ItemLoop).Value & "", 8)
                    End If
                    ' The group footer's label is the tag id. When TagId is blank, it falls back
                    ' to "[H]" followed by the vendor name.
                    PfNm = Trim(GridVw.Item("TagId", ItemLoop).Value & "")
                    HUIDNo = Trim(GridVw.Item("DealerTagID", ItemLoop).Value & "")
                    ClTotalMC = Val(GridVw("PSWt", ItemLoop).Value & "")
                    PAmount = Val(PAmount) + Val(GridVw("PSWt", ItemLoop).Value & "")
                    If Trim(PfNm) = "" Then
                        PfNm = "[H]" & Trim(GridVw.Item("VendorName", ItemLoop).Value & "")
                    End If
                    PitmNm = Trim(GridVw.Item("TagTypeName", ItemLoop).Value & "")
                    ' TotalPcs is replaced, not added to, so a group footer shows the pieces of
                    ' its last plain row. ClTotalPcs adds up across all rows.
                    TotalPcs = Val(GridVw.Item("Pieces", ItemLoop).Value & "")
                    ClTotalPcs = ClTotalPcs + TotalPcs
                    ' ClTotalAmount adds up gross weight, not money; it feeds the Tot.GWt and
                    ' Tot.Wt lines.
                    ClTotalAmount = ClTotalAmount + Val(GridVw.Item("GrsWeight", ItemLoop).Value & "")
                    ClTotalWt = ClTotalWt + Val(GridVw.Item("NetWeight", ItemLoop).Value & "")
                    PrintLine(1, SubDesc(0) & SubDesc(1))
                    ' When there is less weight, the gross and less lines are printed here. The
                    ' Net.Wt label and value are only placed in slots 0 and 1, and they are
                    ' printed by the combined weight/wastage/MC line further down.
                    If Val(GridVw("LessWeight", ItemLoop).Value & "") > 0 Then
                        SubDesc(0) = LSet("Grs.Wt", 9)
                        ' A zero weight prints as blank instead of 0.000.
                        SubDesc(1) = RSet(IIf(Val(GridVw.Item("GrsWeight", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("GrsWeight", ItemLoop).Value & ""), "0.000")), 9)
                        PrintLine(1, SubDesc(0) & SubDesc(1))
                        SubDesc(0) = LSet("LessWt", 9)
                        SubDesc(1) = RSet(IIf(Val(GridVw.Item("LessWeight", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("LessWeight", ItemLoop).Value & ""), "0.000")), 9)
                        PrintLine(1, SubDesc(0) & SubDesc(1))
                        SubDesc(0) = LSet("Net.Wt", 9)
                        SubDesc(1) = RSet(IIf(Val(GridVw.Item("NetWeight", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("NetWeight", ItemLoop).Value & ""), "0.000")), 9)
                    Else
                        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                            ' For the SRRA* codes, the piece count takes the place of the Grs.Wt
                            ' label.
                            SubDesc(0) = LSet(Val(TotalPcs), 9)
                        Else
                            SubDesc(0) = LSet("Grs.Wt", 9)
                        End If
                        SubDesc(1) = RSet(IIf(Val(GridVw.Item("GrsWeight", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("GrsWeight", ItemLoop).Value & ""), "0.000")), 9)
                    End If
                    ' Chooses the wastage column. The Wasper percentage is shown only when
                    ' PrnWasPer is set (SRRA* codes) or when the code is SRRV0, and only if Wasper
                    ' is non-zero; otherwise the wastage weight is shown, blank when zero.
                    If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                        If PrnWasPer = True Then
                            If Val(GridVw.Item("Wasper", ItemLoop).Value & "") <> 0 Then
                                SubDesc(2) = RSet(Val(GridVw.Item("Wasper", ItemLoop).Value & "") & "%", 8)
                            Else
                                SubDesc(2) = RSet(IIf(Val(GridVw.Item("Wastage", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Wastage", ItemLoop).Value & ""), "0.000")), 8)
                            End If
                        Else
                            SubDesc(2) = RSet(IIf(Val(GridVw.Item("Wastage", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Wastage", ItemLoop).Value & ""), "0.000")), 8)
                        End If
                    Else
                        If UCase(Trim(conset.compcode)) = "SRRV0" Then
                            If Val(GridVw.Item("Wasper", ItemLoop).Value & "") <> 0 Then
                                SubDesc(2) = RSet(Val(GridVw.Item("Wasper", ItemLoop).Value & "") & "%", 8)
                            Else
                                SubDesc(2) = RSet(IIf(Val(GridVw.Item("Wastage", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Wastage", ItemLoop).Value & ""), "0.000")), 8)
                            End If
                        Else
                            SubDesc(2) = RSet(IIf(Val(GridVw.Item("Wastage", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Wastage", ItemLoop).Value & ""), "0.000")), 8)
                        End If
                    End If
                    ' Wastage times rate is rounded to a whole number before it is added. For
                    ' example, wastage 0.5 at rate 6000 adds 3000, and a making charge of 450.4
                    ' then adds 450, giving 3450.
                    PfAmnt = PfAmnt + Val(Format((Val(GridVw.Item("Wastage", ItemLoop).Value & "") * Val(GridVw.Item("Rate", ItemLoop).Value & "")), "0"))

                    SubDesc(3) = RSet(IIf(Val(GridVw.Item("Making", ItemLoop).Value & "") + Val(GridVw.Item("HM", ItemLoop).Value & "") + Val(GridVw.Item("Others", ItemLoop).Value & "") = 0, "", Format((Val(GridVw.Item("Making", ItemLoop).Value & "") + Val(GridVw.Item("HM", ItemLoop).Value & "") + Val(GridVw.Item("Others", ItemLoop).Value & "")), "0")), 8)

                    PfAmnt = PfAmnt + Val(Format(Val(GridVw.Item("Making", ItemLoop).Value & ""), "0"))
                    ' Resetting to 11 blanks leaves the MC column empty when Making is zero or no
                    ' rate basis is set. The combined charges value built just above is replaced
                    ' here.
                    SubDesc(3) = LSet("", 11)
                    ' Shows the making rate by the first non-zero basis, in the order per piece,
                    ' per gram, fixed, percent. For example, MCgm 350 with MCpcs 0 prints
                    ' "@350.00".
                    If Val(GridVw.Item("Making", ItemLoop).Value & "") <> 0 Then
                        If Val(GridVw.Item("MCpcs", ItemLoop).Value & "") <> 0 Then
                            SubDesc(3) = RSet("@" & Format(Val(GridVw.Item("MCpcs", ItemLoop).Value & ""), "0.00"), 11)
                        ElseIf Val(GridVw.Item("MCgm", ItemLoop).Value & "") <> 0 Then
                            SubDesc(3) = RSet("@" & Format(Val(GridVw.Item("MCgm", ItemLoop).Value & ""), "0.00"), 11)
                        ElseIf Val(GridVw.Item("MCfix", ItemLoop).Value & "") <> 0 Then
                            SubDesc(3) = RSet("@" & Format(Val(GridVw.Item("MCfix", ItemLoop).Value & ""), "0.00"), 11)
                        ElseIf Val(GridVw.Item("MCper", ItemLoop).Value & "") <> 0 Then
                            SubDesc(3) = RSet("@" & Format(Val(GridVw.Item("MCper", ItemLoop).Value & ""), "0.00") & "%", 11)
                        End If
                    End If
                    SubDesc(4) = RSet(IIf(Val(GridVw.Item("Amount", ItemLoop).Value & "") - Val(GridVw.Item("StoneAmt", ItemLoop).Value & "") - Val(GridVw.Item("DiamondAmt", ItemLoop).Value & "") - Val(GridVw.Item("Making", ItemLoop).Value & "") - Val(GridVw.Item("HM", ItemLoop).Value & "") - Val(GridVw.Item("Others", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Amount", ItemLoop).Value & "") - Val(GridVw.Item("StoneAmt", ItemLoop).Value & "") - Val(GridVw.Item("DiamondAmt", ItemLoop).Value & "") - Val(GridVw.Item("Making", ItemLoop).Value & "") - Val(GridVw.Item("HM", ItemLoop).Value & "") - Val(GridVw.Item("Others", ItemLoop).Value & ""), "0.00")), 11)
                    ' Prints the weight line (gross or net), the wastage column and the MC rate
                    ' column; the amount is not printed here.
                    PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(3))
                    If Val(GridVw("HM", ItemLoop).Value & "") <> 0 Then
                        ' These codes get a bare "HM" line with the amount. Other codes also show
                        ' the hallmark basis and rate.
                        If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                            SubDesc(0) = LSet("HM", 9)
                            SubDesc(1) = RSet("", 9)
                            SubDesc(2) = RSet("", 9)

                            SubDesc(4) = RSet(IIf(Val(GridVw("HM", ItemLoop).Value & "") = 0, "", Format(Val(GridVw("HM", ItemLoop).Value & ""), "0.00")), 11)
                            PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(4))
                        Else
                            SubDesc(0) = LSet("Hallmark", 9)
                            ' Uses the same first-non-zero order as making charges. FIX shows no
                            ' rate, and if no basis is set only the amount is shown.
                            If Val(GridVw("HMpcs", ItemLoop).Value & "") <> 0 Then
                                SubDesc(1) = RSet("PER PCS", 9)
                                SubDesc(2) = RSet(IIf(Val(GridVw("HMpcs", ItemLoop).Value & "") = 0, "", Format(Val(GridVw("HMpcs", ItemLoop).Value & ""), "0.00")), 8)
                            ElseIf Val(GridVw("HMgm", ItemLoop).Value & "") <> 0 Then
                                SubDesc(1) = RSet("PER GM", 9)
                                SubDesc(2) = RSet(IIf(Val(GridVw("HMgm", ItemLoop).Value & "") = 0, "", Format(Val(GridVw("HMgm", ItemLoop).Value & ""), "0.00")), 8)
                            ElseIf Val(GridVw("HMfix", ItemLoop).Value & "") <> 0 Then
                                SubDesc(1) = RSet("FIX", 9)
                                SubDesc(2) = ""
                            ElseIf Val(GridVw("HMper", ItemLoop).Value & "") <> 0 Then
                                SubDesc(1) = RSet("HM %", 9)
                                SubDesc(2) = RSet(IIf(Val(GridVw("HMper", ItemLoop).Value & "") = 0, "", Format(Val(GridVw("HMper", ItemLoop).Value & ""), "0.00")), 8)
                            Else
                                SubDesc(1) = RSet("", 9)
                                SubDesc(2) = RSet("", 9)
                            End If

                            SubDesc(4) = RSet(IIf(Val(GridVw("HM", ItemLoop).Value & "") = 0, "", Format(Val(GridVw("HM", ItemLoop).Value & ""), "0.00")), 11)
                            PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(4))
                        End If
                    End If
                    ' Other charges get their own line with only the amount filled in.
                    If Val(GridVw.Item("Others", ItemLoop).Value & "") <> 0 Then
                        SubDesc(0) = LSet("OTHERS", 9)
                        SubDesc(1) = RSet("", 9)
                        SubDesc(2) = RSet("", 9)

                        SubDesc(4) = RSet(IIf(Val(GridVw("Others", ItemLoop).Value & "") = 0, "", Format(Val(GridVw("Others", ItemLoop).Value & ""), "0.00")), 11)
                        PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(4))
                    End If
                    ' The row amount without stone and diamond value is stored for the totals, not
                    ' printed. For example, Amount 65000 with StoneAmt 2000 and DiamondAmt 0 gives
                    ' 63000.00.
                    SubDesc(4) = RSet(IIf(Val(GridVw("Amount", ItemLoop).Value & "") - Val(GridVw("StoneAmt", ItemLoop).Value & "") - Val(GridVw("DiamondAmt", ItemLoop).Value & "") = 0, "", Format(Val(GridVw("Amount", ItemLoop).Value & "") - Val(GridVw("StoneAmt", ItemLoop).Value & "") - Val(GridVw("DiamondAmt", ItemLoop).Value & ""), "0.00")), 11)

                ElseIf Trim(GridVw.Item("StoneCalc", ItemLoop).Value & "") = "P" Then
                    SubDesc(0) = LSet(GridVw.Item("ItemName", ItemLoop).Value & "", 9)
                    ' IGI CHARGES lines show only the name and amount, with no pieces or rate.
                    If UCase(Trim(GridVw.Item("ItemName", ItemLoop).Value & "")) = "IGI CHARGES" Then
                        SubDesc(1) = RSet("", 9)
                        SubDesc(2) = RSet("", 8)
                    Else
                        ' Shows pieces to one decimal place. If pieces are zero, it shows the
                        ' stone weight with a "G" prefix, and blank if that is zero too.
                        SubDesc(1) = RSet(IIf(Val(GridVw.Item("Pieces", ItemLoop).Value & "") = 0, IIf(Val(GridVw.Item("StnWt", ItemLoop).Value & "") = 0, "", "G" & Format(Val(GridVw.Item("StnWt", ItemLoop).Value & ""), "0.000")), Format(Val(GridVw.Item("Pieces", ItemLoop).Value & ""), "0.0")), 9)
                        SubDesc(2) = RSet(IIf(Val(GridVw.Item("Rate", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Rate", ItemLoop).Value & ""), "0")), 8)
                    End If

                    SubDesc(4) = RSet(IIf(Val(GridVw.Item("Amount", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Amount", ItemLoop).Value & ""), "0.00")), 11)
                    PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(4))
                ElseIf Trim(GridVw.Item("StoneCalc", ItemLoop).Value & "") = "C" Then
                    SubDesc(0) = LSet(GridVw.Item("ItemName", ItemLoop).Value & "", 9)
                    SubDesc(1) = RSet("", 9)
                    SubDesc(2) = RSet("", 8)

                    SubDesc(4) = RSet(IIf(Val(GridVw.Item("Amount", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Amount", ItemLoop).Value & ""), "0.00")), 11)
                    PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(4))
                    ' A second line gives "Pcs n" and "Ct x.xxx" within 18 characters, then the
                    ' rate in 8.
                    PrintLine(1, LSet(IIf(Val(GridVw.Item("Pieces", ItemLoop).Value & "") = 0, "", "Pcs " & Val(GridVw.Item("Pieces", ItemLoop).Value & "") & " ") & IIf(Val(GridVw.Item("DiaWtCt", ItemLoop).Value & "") = 0, "", "Ct " & Format(Val(GridVw.Item("DiaWtCt", ItemLoop).Value & ""), "0.000")), 18) & RSet(IIf(Val(GridVw.Item("Rate", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Rate", ItemLoop).Value & ""), "0")), 8))
                ElseIf Trim(GridVw.Item("StoneCalc", ItemLoop).Value & "") = "G" Then
                    SubDesc(0) = LSet(GridVw.Item("ItemName", ItemLoop).Value & "", 9)
                    SubDesc(1) = RSet(IIf(Val(GridVw.Item("StnWt", ItemLoop).Value & "") = 0, "", "G" & Format(Val(GridVw.Item("StnWt", ItemLoop).Value & ""), "0.000")), 9)
                    SubDesc(2) = RSet(IIf(Val(GridVw.Item("Rate", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Rate", ItemLoop).Value & ""), "0")), 8)
                    SubDesc(4) = RSet(IIf(Val(GridVw.Item("Amount", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Amount", ItemLoop).Value & ""), "0.00")), 11)
                    PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(4))
                End If
                ' Val reads the padded amount text back as a number, and a blank column adds 0.
                ' TotalAmount is the group total, CumPcs1 the sales total over all issue rows, and
                ' CumPcs2 the tax total.
                TotalAmount = Val(TotalAmount) + Val(SubDesc(4))
                CumPcs1 = Val(CumPcs1) + Val(SubDesc(4))
                CumPcs2 = Val(CumPcs2) + Val(GridVw.Item("Tax", ItemLoop).Value & "")
                ' StLine must be updated after the footer check above, or a change of group would
                ' never be seen.
                StLine = Val(GridVw("StoneLine", ItemLoop).Value & "")
            End If
        Next

        ' Flushes the last open issue group, which the loop never closes, if it has any amount,
        ' pieces, item type or tag.
        SubDesc(0) = LSet(PfNm, 17)
        SubDesc(1) = RSet(TotalPcs, 9)
        SubDesc(2) = LSet(" Pcs", 9)
        SubDesc(3) = RSet(Format(Val(TotalAmount), "0.00"), 11)
        If Val(TotalAmount) <> 0 Or Val(TotalPcs) <> 0 Or Trim(PitmNm) <> "" Or Trim(PfNm) <> "" Then
            If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                SubDesc(1) = RSet("", 9)
                SubDesc(2) = LSet("", 9)
                PrintLine(1, "")
            End If
            PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(3))
            If Trim(HUIDNo) <> "" Then
                PrintLine(1, "HUID : " & Trim(HUIDNo))
            End If
            If Val(ClTotalMC) > 0 Then
                PrintLine(1, "[PS] " & Format(Val(ClTotalMC), "0.000"))
            End If

            PrintLine(1, "[E-" & SalesNm & "]")
            PrintLine(1, "")
            ' These codes skip the Tot.GWt line after the last group.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
            Else
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(ClTotalAmount), "0.000"), 9))
                PrintLine(1, "")
            End If
            PrintLine(1, "----------------------------------------------")
        Else
            ' When no group is pending, a Tot.GWt line is still printed if there is gross weight
            ' or pieces, or if the sales total is zero.
            If Val(ClTotalAmount) <> 0 Or Val(ClTotalPcs) <> 0 Or Trim(CumPcs1) = 0 Then
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(ClTotalAmount), "0.000"), 9))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
        End If
        PfNm = ""
        TotalPcs = 0
        PitmNm = ""
        HUIDNo = ""
        TotalAmount = 0
        SubDesc(0) = LSet("Tot.Wt", 9)

        ' These codes total gross weight; all others total net weight. "Total" is printed in place
        ' of a zero weight.
        If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
            SubDesc(1) = RSet(IIf(Val(ClTotalAmount) = 0, "Total", Format(Val(ClTotalAmount), "0.000")), 9)
        Else
            SubDesc(1) = RSet(IIf(Val(ClTotalWt) = 0, "Total", Format(Val(ClTotalWt), "0.000")), 9)
        End If

        SubDesc(2) = RSet(ClTotalPcs, 8)
        SubDesc(3) = RSet(Format(Val(CumPcs1), "0.00"), 20)

        If Val(ClTotalAmount) <> 0 Or Val(ClTotalPcs) <> 0 Or Trim(CumPcs1) = 0 Then
            PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(3))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If

        ' The tax block is printed only when the issue rows carry tax. For the SRRA* codes it is
        ' one GST line; for the others the label names CGST and SGST halves over the same combined
        ' amount.
        If Val(CumPcs2) <> 0 Then
            If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                If RndValue = 12 Then
                    SubDesc(0) = LSet("GST 12%", 25)
                Else
                    SubDesc(0) = LSet("GST 3%", 25)
                End If
                SubDesc(1) = RSet("", 1)
                SubDesc(3) = RSet(Format(CumPcs2, "0.00"), 20)
                PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(3))
                SubDesc(0) = LSet("TOTAL", 17)
                SubDesc(1) = RSet("", 9)
                CumPcsCal = 0
                ' CumPcs1 becomes the tax-inclusive total, so BALANCE and Remaining below include
                ' tax. For example, 10000 plus tax 300 gives 10300.00.
                CumPcsCal = Format(Val(CumPcs2) + Val(CumPcs1), "0.00")
                CumPcs1 = CumPcsCal
                SubDesc(3) = RSet(Format(Val(CumPcs1), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(3))
            Else
                If RndValue = 12 Then
                    SubDesc(0) = LSet("CGST 6%  SGST 6%", 25)
                Else
                    SubDesc(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If
                SubDesc(1) = RSet("", 1)
                SubDesc(3) = RSet(Format(CumPcs2, "0.00"), 20)
                PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(3))
                SubDesc(0) = LSet("TOTAL", 17)
                SubDesc(1) = RSet("", 9)
                CumPcsCal1CT = 0
                CumPcsCal1CT = Format(Val(CumPcs2) + Val(CumPcs1), "0.00")
                CumPcs1 = CumPcsCal1CT
                SubDesc(3) = RSet(Format(Val(CumPcs1), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(3))
            End If
        End If
        ' The special discount is offered only for these codes, and only when PfAmnt is non-zero.
        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
            If Val(PfAmnt) <> 0 Then
                ' The MsgBox blocks printing until the user answers. No leaves CumPcs1 unchanged
                ' and prints no discount lines.
                If MsgBox("Special Discount Print", vbQuestion + vbYesNo) = vbYes Then
                    SubDesc(0) = LSet("SPECIAL DISCOUNT", 17)
                    SubDesc(1) = RSet("", 9)
                    SubDesc(3) = RSet(Format(PfAmnt, "0.00"), 20)
                    PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(3))
                    PrintLine(1, "----------------------------------------------")
                    SubDesc(0) = LSet("TOTAL", 17)
                    SubDesc(1) = RSet("", 9)
                    CumPcsCal1CT1 = 0
                    ' Lowers the running total by the discount. For example, 10300 minus PfAmnt
                    ' 3450 gives 6850.00, and later lines use that figure.
                    CumPcsCal1CT1 = Format(Val(Val(CumPcs1)) - Val(PfAmnt), "0.00")
                    CumPcs1 = CumPcsCal1CT1
                    SubDesc(3) = RSet(Format(Val(CumPcs1), "0.00"), 20)
                    PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(3))
                End If
            End If
        End If

        ' StLine is reset so the first receipt row does not close a group left over from the issue
        ' pass.
        Remarks = ""
        StLine = 0
        For ItemLoop = 0 To GridVw.RowCount - 2
            If UCase(Trim(GridVw.Item("RecIss", ItemLoop).Value & "")) = "R" Then
                ' The PURCHASE heading is printed for each receipt row while PurAmt is still zero,
                ' and only when there is a sales total.
                If Val(CumPcs1) <> 0 And PurAmt = 0 Then
                    PrintLine(1, "")
                    PrintLine(1, "PURCHASE")
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                    PrintLine(1, "----------------------------------------------")
                End If
                ' Closes the previous receipt group with its pieces (CumWt) and amount (CumAmt)
                ' when StoneLine changes.
                If Val(GridVw("StoneLine", ItemLoop).Value & "") <> StLine And StLine <> 0 Then
                    SubDesc(0) = LSet("", 17)
                    SubDesc(1) = RSet(CumWt, 9)
                    SubDesc(2) = RSet("", 9)
                    SubDesc(3) = RSet(Format(Val(CumAmt), "0.00"), 11)
                    PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(3))
                    TPurity = ""
                    CumWt = 0
                    TStCal = ""
                    CumAmt = 0
                    PrintLine(1, "")
                End If
                Remarks = GridVw.Item("Remarks", ItemLoop).Value & ""
                If Trim(GridVw.Item("StoneCalc", ItemLoop).Value & "") = "" Then
                    ' Compares net weight with gross minus less, both rounded to three decimals.
                    ' For example, gross 10.000, less 0.500 and net 9.200 differ, so 9.500 is
                    ' printed after a 21-character description.
                    If Val(Format(Val(GridVw("NetWeight", ItemLoop).Value & ""), "0.000")) <> Val(Format(Val(GridVw("GrsWeight", ItemLoop).Value & "") - Val(GridVw("LessWeight", ItemLoop).Value & ""), "0.000")) Then
                        ' The description is Remarks if it is not blank, otherwise the item name,
                        ' otherwise the stock type.
                        SubDesc(0) = LSet(IIf(Trim(Remarks) = "", IIf(Trim(GridVw.Item("ItemName", ItemLoop).Value & "") = "", GridVw.Item("StockType", ItemLoop).Value & "", GridVw.Item("ItemName", ItemLoop).Value & ""), Remarks), 21) & RSet(Format(Val(GridVw.Item("GrsWeight", ItemLoop).Value & "") - Val(GridVw.Item("LessWeight", ItemLoop).Value & ""), "0.000"), 8)
                    Else
                        SubDesc(0) = LSet(IIf(Trim(Remarks) = "", IIf(Trim(GridVw.Item("ItemName", ItemLoop).Value & "") = "", GridVw.Item("StockType", ItemLoop).Value & "", GridVw.Item("ItemName", ItemLoop).Value & ""), Remarks), 29)
                    End If
                    SubDesc(1) = LSet("@" & GridVw.Item("Rate", ItemLoop).Value & "", 10)
                    TPurity = Trim(GridVw.Item("TagId", ItemLoop).Value & "")
                    ' Worn-out silver at purity 100 prints no percentage; every other plain
                    ' receipt row prints its purity with "%".
                    If Trim(GridVw.Item("StockType", ItemLoop).Value & "") = "WORN OUT SILVER" Then
                        If Val(Trim(GridVw.Item("Purity", ItemLoop).Value & "")) = 100 Then
                            TStCal = ""
                        Else
                            TStCal = Val(Trim(GridVw.Item("Purity", ItemLoop).Value & "")) & "%"
                        End If
                    Else
                        TStCal = Val(Trim(GridVw.Item("Purity", ItemLoop).Value & "")) & "%"
                    End If
                    ' Despite its name, CumWt holds the piece count of the current plain row,
                    ' which is shown in the receipt group footer.
                    CumWt = Val(GridVw.Item("Pieces", ItemLoop).Value & "")
                    PurPcs = PurPcs + CumWt
                    PurGrsWt = PurGrsWt + Val(GridVw.Item("GrsWeight", ItemLoop).Value & "")
                    ' Net weight is rounded to three decimals before it is added.
                    PurNetWt = PurNetWt + Val(Format(Val(GridVw.Item("NetWeight", ItemLoop).Value & ""), "0.000"))
                    PrintLine(1, SubDesc(0) & RSet(TStCal, 8))
                    SubDesc(0) = RSet("", 8)
                    SubDesc(1) = RSet(IIf(Val(GridVw.Item("GrsWeight", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("GrsWeight", ItemLoop).Value & ""), "0.000")), 9)
                    ' These codes show wastage weight, or less weight when wastage is zero. Other
                    ' codes show the Wasper percentage if it is non-zero, otherwise wastage
                    ' weight.
                    If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "BBBBB" Or UCase(Trim(conset.compcode)) = "DDDDD" Then
                        SubDesc(2) = RSet(IIf(Val(GridVw.Item("Wastage", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Wastage", ItemLoop).Value & ""), "0.000")), 9)
                        If Trim(SubDesc(2)) = "" Then SubDesc(2) = RSet(IIf(Val(GridVw.Item("LessWeight", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("LessWeight", ItemLoop).Value & ""), "0.000")), 9)
                    ElseIf Val(GridVw.Item("Wasper", ItemLoop).Value & "") <> 0 Then
                        SubDesc(2) = RSet(GridVw.Item("Wasper", ItemLoop).Value & "%", 9)
                    Else
                        SubDesc(2) = RSet(IIf(Val(GridVw.Item("Wastage", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Wastage", ItemLoop).Value & ""), "0.000")), 9)
                    End If
                    SubDesc(3) = RSet(IIf(Val(GridVw.Item("Making", ItemLoop).Value & "") + Val(GridVw.Item("HM", ItemLoop).Value & "") + Val(GridVw.Item("Others", ItemLoop).Value & "") = 0, "", Format((Val(GridVw.Item("Making", ItemLoop).Value & "") + Val(GridVw.Item("HM", ItemLoop).Value & "") + Val(GridVw.Item("Others", ItemLoop).Value & "")), "0")), 8)
                    ' The net weight replaces the charges total built on the line above.
                    SubDesc(3) = RSet(IIf(Val(GridVw.Item("NetWeight", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("NetWeight", ItemLoop).Value & ""), "0.000")), 8)
                    SubDesc(4) = RSet("@" & GridVw.Item("Rate", ItemLoop).Value & "", 11)
                    ' Prints gross, wastage or less, net and rate. The row amount set next is only
                    ' used in the totals.
                    PrintLine(1, SubDesc(1) & SubDesc(2) & SubDesc(3) & SubDesc(4))
                    SubDesc(4) = RSet(IIf(Val(GridVw.Item("Amount", ItemLoop).Value & "") - Val(GridVw.Item("StoneAmt", ItemLoop).Value & "") - Val(GridVw.Item("DiamondAmt", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Amount", ItemLoop).Value & "") - Val(GridVw.Item("StoneAmt", ItemLoop).Value & "") - Val(GridVw.Item("DiamondAmt", ItemLoop).Value & ""), "0.00")), 11)
                ElseIf Trim(GridVw.Item("StoneCalc", ItemLoop).Value & "") = "P" Then
                    SubDesc(0) = LSet(GridVw.Item("ItemName", ItemLoop).Value & "", 9)
                    SubDesc(1) = RSet(IIf(Val(GridVw.Item("Pieces", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Pieces", ItemLoop).Value & ""), "0.0")), 9)
                    SubDesc(2) = RSet(IIf(Val(GridVw.Item("Rate", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Rate", ItemLoop).Value & ""), "0")), 8)
                    SubDesc(4) = RSet(IIf(Val(GridVw.Item("Amount", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Amount", ItemLoop).Value & ""), "0.00")), 11)
                    PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(4))
                ElseIf Trim(GridVw.Item("StoneCalc", ItemLoop).Value & "") = "C" Then
                    SubDesc(0) = LSet(GridVw.Item("ItemName", ItemLoop).Value & "", 9)
                    SubDesc(1) = RSet("", 9)
                    SubDesc(2) = RSet("", 8)

                    SubDesc(4) = RSet(IIf(Val(GridVw.Item("Amount", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Amount", ItemLoop).Value & ""), "0.00")), 11)
                    PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(4))
                    PrintLine(1, LSet(IIf(Val(GridVw.Item("Pieces", ItemLoop).Value & "") = 0, "", "Pcs " & Val(GridVw.Item("Pieces", ItemLoop).Value & "") & " ") & IIf(Val(GridVw.Item("DiaWtCt", ItemLoop).Value & "") = 0, "", "Ct " & Format(Val(GridVw.Item("DiaWtCt", ItemLoop).Value & ""), "0.000")), 18) & RSet(IIf(Val(GridVw.Item("Rate", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Rate", ItemLoop).Value & ""), "0")), 8))
                ElseIf Trim(GridVw.Item("StoneCalc", ItemLoop).Value & "") = "G" Then
                    SubDesc(0) = LSet(GridVw.Item("ItemName", ItemLoop).Value & "", 9)
                    SubDesc(1) = RSet(IIf(Val(GridVw.Item("StnWt", ItemLoop).Value & "") = 0, "", "G" & Format(Val(GridVw.Item("StnWt", ItemLoop).Value & ""), "0.000")), 9)
                    SubDesc(2) = RSet(IIf(Val(GridVw.Item("Rate", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Rate", ItemLoop).Value & ""), "0")), 8)
                    SubDesc(4) = RSet(IIf(Val(GridVw.Item("Amount", ItemLoop).Value & "") = 0, "", Format(Val(GridVw.Item("Amount", ItemLoop).Value & ""), "0.00")), 11)
                    PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(4))
                End If
                ' CumAmt is the group total and PurAmt the total over all receipt rows, and both
                ' parse the padded amount text. PurTax adds up the Tax column.
                CumAmt = Val(CumAmt) + Val(SubDesc(4))
                PurAmt = Val(PurAmt) + Val(SubDesc(4))
                PurTax = Val(PurTax) + Val(GridVw.Item("Tax", ItemLoop).Value & "")
                StLine = Val(GridVw("StoneLine", ItemLoop).Value & "")
            End If
        Next
        ' Flushes the last open receipt group if it has any amount, pieces, purity or tag.
        SubDesc(0) = LSet("", 17)
        SubDesc(1) = RSet(CumWt, 9)
        SubDesc(2) = RSet("", 9)
        SubDesc(3) = RSet(Format(Val(CumAmt), "0.00"), 11)
        If Val(CumAmt) <> 0 Or Val(CumWt) <> 0 Or Trim(TStCal) <> "" Or Trim(TPurity) <> "" Then
            PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(2) & SubDesc(3))
            PrintLine(1, "----------------------------------------------")
        End If
        TPurity = ""
        CumWt = 0
        TStCal = ""
        CumAmt = 0

        SubDesc(0) = LSet("Total", 8)
        ' Slot 0 takes gross weight, slot 2 net weight and slot 1 pieces, so the line prints
        ' gross, net, pieces and amount in that order. "Total" is printed in place of a zero
        ' weight.
        SubDesc(0) = RSet(IIf(Val(PurGrsWt) = 0, "Total", Format(Val(PurGrsWt), "0.000")), 9)
        SubDesc(2) = RSet(IIf(Val(PurNetWt) = 0, "Total", Format(Val(PurNetWt), "0.000")), 9)
        SubDesc(1) = RSet(PurPcs, 8)
        SubDesc(3) = RSet(Format(Val(PurAmt), "0.00"), 20)
        If Val(PurGrsWt) <> 0 Or Val(PurPcs) <> 0 Or Val(PurAmt) <> 0 Then
            PrintLine(1, SubDesc(0) & SubDesc(2) & SubDesc(1) & SubDesc(3))
        End If
        SubDesc(2) = ""
        ' Purchase tax uses the CGST and SGST labels for every code, followed by the tax-inclusive
        ' purchase total.
        If Val(PurTax) <> 0 Then
            If RndValue = 12 Then
                SubDesc(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                SubDesc(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If
            SubDesc(1) = RSet("", 1)
            SubDesc(3) = RSet(Format(PurTax, "0.00"), 20)
            PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(3))
            SubDesc(0) = LSet("", 17)
            SubDesc(1) = RSet("", 9)
            SubDesc(3) = RSet(Format(PurTax + Val(PurAmt), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(3))
        End If

        ' BALANCE is the sales total, after any tax and discount, minus purchase tax and amount.
        ' For example, 6850 - (5000 + 150) = 1700.00.
        If Val(PurAmt) <> 0 And Val(CumPcs1) <> 0 Then
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "")
            PrintLine(1, "")
            SubDesc(0) = LSet("BALANCE", 17)
            SubDesc(1) = RSet("", 9)
            SubDesc(3) = RSet(Format(Val(Val(CumPcs1)) - Val(PurTax + Val(PurAmt)), "0.00"), 20)
            PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(3))
        End If
        ' Prints the order number with the advance beside it, and leaves the advance blank when it
        ' is zero.
        If Trim(OrdNo) <> "" Then
            PrintLine(1, "----------------------------------------------")
            SubDesc(0) = LSet(Trim(OrdNo), 17)
            SubDesc(1) = RSet("", 9)
            SubDesc(3) = RSet(IIf(Val(AdvAmt) = 0, "", Format(Val(AdvAmt), "0.00")), 20)
            PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(3))
        End If
        ' Remaining also takes off the advance, even when there was no purchase. For example, 6850
        ' - (0 + 0 + 1000) = 5850.00.
        If Val(AdvAmt) <> 0 Then
            PrintLine(1, "----------------------------------------------")
            SubDesc(0) = LSet("Remaining", 17)
            SubDesc(1) = RSet("", 9)
            SubDesc(3) = RSet(Format(Val(Val(CumPcs1)) - Val(PurTax + Val(PurAmt) + Val(AdvAmt)), "0.00"), 20)
            PrintLine(1, SubDesc(0) & SubDesc(1) & SubDesc(3))
        End If

        PrintLine(1, "----------------------------------------------")
        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
            PrintLine(1, "")
            ' Prints a highlighted notice line using the same kind of escape-sequence mode
            ' switching as the title.
            PrintLine(1, Chr(27) & "!" & Chr(1) & "***" & Chr(27) & "! " & Space(2) & "NO WASTAGE NO MC  " & Chr(27) & "!" & Chr(1) & "***")
            PrintLine(1, "")
        End If

        ' The estimate number and Node_ID are read from row 0 only.
        PrintLine(1, "[EstNo-" & Trim(GridVw.Item("EstNo", 0).Value & "") & "]" & "    [" & Trim(GridVw.Item("Node_ID", 0).Value & "") & "]")
        PrintLine(1, "")
        PrintLine(1, "")
        ' These codes end without the padding lines. All other codes get seven lines, each made of
        ' escape sequences with a blank between them.
        If UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Then
        Else
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        End If
        ' The SRRA* codes get fourteen more padding lines on top of the seven above.
        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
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
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
        End If
        ' The slip ends with a last escape sequence sent to the printer.
        PrintLine(1, Chr(27) & "i")

        Finally
            ' Closing here flushes the slip text before the batch file reads it.
            FileClose(1)
        End Try
        ' The batch file is written only when it does not exist, so a batch file that is already
        ' there is run unchanged.
        If Dir(conset.SKCurDir & "\EstimatePrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' The batch file copies the slip text straight to the Prn device with the type
            ' command.
            PrintLine(1, "type " & Chr(34) & conset.SKCurDir & "\EstPrint.txt" & Chr(34) & ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch file without waiting for it, so the method returns while printing
        ' may still be in progress.
        Shell(Chr(34) & conset.SKCurDir & "\EstimatePrint.Bat" & Chr(34))
        ' Only the local reference is cleared; DataSalView itself is not changed.
        GridVw = Nothing
    End Sub

End Class
