' Builds a fixed-width text estimate slip from the rows of DataSalView and DataColl, writes it to
' EstPrint.txt in SKCurDir, and prints it by running a small batch file once per requested copy.
' RecPrint83 makes several passes over the same grid. A first scan looks for sales-return rows, a
' second pass prints issue ("I") rows and their totals and tax, and a third pass prints receipt
' ("R") rows as a purchase section. A last pass over DataColl prints payments before the footer.
' Running totals carry from one pass to the next, so the passes must run in this order: the
' balance lines use both the sale total and the purchase total. Every line is written to file
' number 1, which is open from the FileOpen call until the Finally block.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form
#Region "Estimate"
    ''' <summary>
    ''' Output is a 46-column text layout. LSet and RSet pad or cut every field to a fixed width, so
    ''' a value longer than its width is truncated rather than shifting the columns. Rows are
    ''' grouped by StoneLine. The main item row and its stone or diamond rows share one StoneLine
    ''' value, and a group summary is printed only when the next row's StoneLine differs. The last
    ''' group of each section is printed after its loop ends.
    ''' </summary>
    Private Sub RecPrint83()
        ' Set only from taxed purchase rows in the third pass. Until then it stays 0, so the
        ' sale-section tax label is picked from MetalAmt or the default.
        Dim TaxPers As Double = 0
        Dim Remark As String = "", SalesName As String = ""
        Dim LnStone As Integer = 0, I As Integer = 1
        ' Answering No to the prompt blanks the tag shown on each sale group summary and the
        ' purchase tag, without changing any amounts.
        Dim TagIDPrint As Boolean = True
        Dim Amounts, TotRecIssAmt As Double, HUIDNumber As String, DisAmtceu As Double
        Dim vbRow, CopySok As Integer, AdvAmount As Double
        Dim GStamt, Qty, NetTot, PurQty, PStoneamt As Double, PurTagId As String
        Dim TotGSAmt, GrsTot, QtyTot As Double, Purity As String, TotalIGSTAMt As Double, ItemRemark As String, DiaWt As Double, DateFlag As Boolean, MetalAmt As Double
        Dim RedeemName, ItemName As String
        Dim TotMetAmt, TotNetWt, TotGrsWt, TotQty, TotalStoneAmt As Double, ItemType As String, TotTax, RoundValue As Double
        Dim CopyChange, yz As Integer

        '---------------------------------------------------------------------------------
        If MsgBox("TAGID PRINT", vbQuestion + vbYesNo, "R.Anand") = vbNo Then TagIDPrint = False
        '---------------------------------------------------------------------------------
        '----------------- CHeck Retrun Estimate Filter the Rowcount ---------------------
        '---------------------------------------------------------------------------------
        With DataSalView
            vbRow = 0 : DateFlag = False
            ' Every loop over DataSalView stops at RowCount - 2, so the grid's final row is never
            ' read. The scan stops at the first row whose BillType is "SR".
            For vbRow = 0 To .RowCount - 2
                If UCase(Trim(.Item("BillType", vbRow).Value & "")) = "SR" Then DateFlag = True : Exit For
            Next
            ' Scratch array of 11 slots that is reused for every printed line. Slots keep their
            ' old values until they are overwritten, so each PrintLine joins only the slots set
            ' for that line.
            Dim columns(10) As String
            ' All group and section accumulators start empty or zero, because the passes below
            ' only ever add to them.
            ItemName = "" : PurTagId = "" : ItemRemark = "" : HUIDNumber = "" : ItemType = "" : Purity = "" : RedeemName = ""
            Qty = 0 : PurQty = 0 : TotQty = 0 : QtyTot = 0 : PStoneamt = 0 : TotalStoneAmt = 0 : Amounts = 0 : GStamt = 0 : TotTax = 0 : TotalIGSTAMt = 0 : TotMetAmt = 0 : TotGSAmt = 0 : TotGrsWt = 0 : TotNetWt = 0 : GrsTot = 0 : AdvAmount = 0 : DiaWt = 0 : NetTot = 0
            ' OpenMode.Output creates EstPrint.txt or empties an existing one, so each run
            ' replaces the previous slip completely.
            FileOpen(1, SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' The Try/Finally makes sure file 1 is closed even if reading a cell or formatting a
            ' value throws. The exception still propagates, so in that case the batch and print
            ' steps below never run.
            Try
            '--------------------------------------------------------------------------------------
            If UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "KKKKK" Then PrintLine(1, "") : PrintLine(1, "")
            '--------------------------------------------------------------------------------------
            If UCase(Trim(.Item("BillType", 0).Value & "")) = "PU" Then
                ' The title text is wrapped in the same Chr(27)-prefixed control bytes used for
                ' the other emphasized lines on the slip.
                PrintLine(1, Chr(27) & "! " & Space(2) & "WORN_OUT ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Item("UpTime", 0).Value)
                ' The gold rate is padded or cut to 11 characters so that "SILVER :" always starts
                ' in the same column. SRATE goes through Val first, so a blank cell prints as
                ' 0.00.
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "SR" Then
                PrintLine(1, Chr(27) & "! " & Space(2) & "SALES RETURN ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "PUR" Then
                PrintLine(1, Chr(27) & "! " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "EXR" Then
                PrintLine(1, Chr(27) & "! " & Space(2) & "PURCHASE ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            Else
                ' Centering uses 17 - Len/2 leading spaces. For "ESTIMATE SLIP" (13 characters)
                ' that is 17 - 6.5 = 10.5, which the "0" format turns into a whole count before
                ' Space uses it.
                Remark = "ESTIMATE SLIP"
                PrintLine(1, Space(Format((17 - (Len(Trim(Remark)) / 2)), "0")) & Chr(27) & "! " & Trim(Remark) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "DATE : " & Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " & LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT               WAST  MC/HM/OTH   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            End If
            ' MetalAmt is reused here to hold a tax percentage, not an amount. DisAmtceu sums the
            ' whole-rupee percentage discounts of the issue rows.
            MetalAmt = 0 : DisAmtceu = 0
            For vbRow = 0 To .RowCount - 2
                ' The first non-empty OrderNo of any row, receipt or issue, becomes the label
                ' printed beside the advance near the end.
                If Trim(RedeemName) = "" Then RedeemName = .Item("OrderNo", vbRow).Value & ""
                ' Only the first non-zero Advance is kept in AdvAmount.
                If Val(AdvAmount) = 0 Then AdvAmount = Val(.Item("Advance", vbRow).Value & "")
                ' Only issue rows are printed in this pass. Receipt rows are left for the purchase
                ' pass further down.
                If UCase(Trim(.Item("RecIss", vbRow).Value & "")) = "I" Then
                    If Val(.Item("DiscVal", vbRow).Value & "") <> 0 Then
                        ' A row's discount is added only when DiscFlag is "PER". It is Total ×
                        ' DiscVal / 100 rounded to a whole number, so Total 10000 with DiscVal 2
                        ' adds 200.
                        If UCase(Trim(.Item("DiscFlag", vbRow).Value & "")) = "PER" Then DisAmtceu = Val(DisAmtceu) + Format(Val((Val(Val(.Item("Total", vbRow).Value & "") * Val(.Item("DiscVal", vbRow).Value & "")) / 100)), "0")
                    End If
                    ' Overwritten on every issue row, so after the loop it holds the TaxPer of the
                    ' last issue row. The CGST/SGST label below splits that rate in half.
                    MetalAmt = Val(Trim(.Item("TaxPer", vbRow).Value & ""))
                    ' A change of StoneLine means the previous group is complete. The group
                    ' summary is printed before the current row touches any group fields, so it
                    ' shows the previous group's tag, quantity, amount, HUID, PS weight and
                    ' salesperson.
                    If Val(.Item("StoneLine", vbRow).Value & "") <> LnStone And LnStone <> 0 Then
                        ' Summary line: tag (or vendor label) in 17 characters, pieces in 9, "
                        ' Pcs" in 9, and the group amount in 11, which adds up to 46 columns.
                        columns(0) = LSet(ItemName, 17) : columns(1) = RSet(Qty, 9) : columns(2) = LSet(" Pcs", 9) : columns(3) = RSet(Format(Val(Amounts), "0.00"), 11)
                        PrintLine(1, columns(0) & columns(1) & columns(2) & columns(3))
                        If Not Trim(HUIDNumber) = "" Then PrintLine(1, Chr(27) & "! HUID : " & Trim(HUIDNumber) & Chr(27) & "!" & Chr(2))
                        If Val(PStoneamt) > 0 Then PrintLine(1, "[PS] " & Format(Val(PStoneamt), "0.000"))
                        ' Only the per-group fields are cleared here. PStoneamt is replaced when
                        ' the next main item row is read, and the section totals keep growing.
                        ItemName = "" : Qty = 0 : ItemType = "" : HUIDNumber = "" : Amounts = 0
                        PrintLine(1, "[E-" & SalesName & "]")
                        PrintLine(1, "")
                        If I >= 10 Then PrintLine(1, "") : Remark = "Continue..." : PrintLine(1, Space(Format((17 - (Len(Trim(Remark)) / 2)), "0")) & Chr(27) & "! " & Trim(Remark) & Chr(27) & "!" & Chr(2)) : PrintLine(1, "") : PrintLine(1, "") : PrintLine(1, "") : I = 0
                        I = I + 1
                    End If
                    ' SalesName is taken only after the flush above, so the "[E-...]" line for a
                    ' group always shows the salesperson of that group's rows.
                    ItemRemark = .Item("Remarks", vbRow).Value & "" : SalesName = Trim(.Item("SalesSHName", vbRow).Value & "")
                    ' A blank StoneCalc marks the group's main item row, which prints the full
                    ' weight breakdown. The P, C and G values mark stone or diamond lines that
                    ' print one or two short lines each.
                    If Trim(.Item("StoneCalc", vbRow).Value & "") = "" Then
                        ' For metal codes G, D and P the karat name is added in parentheses. The
                        ' name is 23 characters, then "(", 4 for the karat and ")", which makes
                        ' the same 29-character width as the plain name branch.
                        If UCase(.Item("Metal", vbRow).Value & "") = "G" Or UCase(.Item("Metal", vbRow).Value & "") = "D" Or UCase(.Item("Metal", vbRow).Value & "") = "P" Then
                            columns(0) = LSet(.Item("ItemName", vbRow).Value & "", 23) & "(" & LSet(.Item("KaratName", vbRow).Value & "", 4) & ")"
                        Else
                            columns(0) = LSet(.Item("ItemName", vbRow).Value & "", 29)
                        End If
                        ' The tag becomes the group label, and DealerTagId supplies the HUID
                        ' printed under the group summary.
                        columns(1) = RSet("@" & .Item("Rate", vbRow).Value & "", 8) : ItemName = Trim(.Item("TagId", vbRow).Value & "") : HUIDNumber = Trim(.Item("DealerTagId", vbRow).Value & "")
                        PStoneamt = Val(.Item("PSWt", vbRow).Value & "")
                        ' TotalStoneAmt adds up PSWt weights across all main item rows, while
                        ' PStoneamt keeps only the current group's value for its "[PS]" line.
                        TotalStoneAmt = Val(TotalStoneAmt) + Val(.Item("PSWt", vbRow).Value & "")
                        ' A row without a tag is labelled "[H]" plus the vendor name. If the user
                        ' chose not to print tags, the next line blanks even this label.
                        If Trim(ItemName) = "" Then ItemName = "[H]" & Trim(.Item("VendorName", vbRow).Value & "")
                        If Not TagIDPrint Then ItemName = ""
                        ' Section totals for pieces, gross weight and net weight grow only from
                        ' main item rows. Stone rows do not add to them.
                        ItemType = Trim(.Item("TagTypeName", vbRow).Value & "") : Qty = Val(.Item("Pieces", vbRow).Value & "") : TotQty = TotQty + Qty : TotGrsWt = TotGrsWt + Val(.Item("GrsWeight", vbRow).Value & "") : TotNetWt = TotNetWt + Val(.Item("NetWeight", vbRow).Value & "")
                        PrintLine(1, columns(0) & columns(1))
                        ' A zero weight prints as blanks rather than 0.000, which keeps unused
                        ' fields empty on the slip. The IIf pattern is repeated for the other
                        ' numeric fields.
                        columns(0) = LSet("Grs.Wt", 9) : columns(1) = RSet(IIf(Val(.Item("GrsWeight", vbRow).Value & "") = 0, "", Format(Val(.Item("GrsWeight", vbRow).Value & ""), "0.000")), 9)
                        PrintLine(1, columns(0) & columns(1))
                        ' The less-weight line appears only when the value is positive, so most
                        ' items show just gross and net weight.
                        If Val(.Item("LESSWEIGHT", vbRow).Value & "") > 0 Then
                            columns(0) = LSet("LessWt", 9) : columns(1) = RSet(IIf(Val(.Item("LESSWEIGHT", vbRow).Value & "") = 0, "", Format(Val(.Item("LESSWEIGHT", vbRow).Value & ""), "0.000")), 9)
                            PrintLine(1, columns(0) & columns(1))
                        End If
                        columns(0) = LSet("Net.Wt", 9) : columns(1) = RSet(IIf(Val(.Item("NetWeight", vbRow).Value & "") = 0, "", Format(Val(.Item("NetWeight", vbRow).Value & ""), "0.000")), 9) : columns(2) = RSet(IIf(Val(.Item("Wastage", vbRow).Value & "") = 0, "", Format(Val(.Item("Wastage", vbRow).Value & ""), "0.000")), 8) : columns(3) = RSet(IIf((Val(.Item("Making", vbRow).Value & "") + Val(.Item("HM", vbRow).Value & "") + Val(.Item("OTHERS", vbRow).Value & "")) = 0, "", Format((Val(.Item("Making", vbRow).Value & "") + Val(.Item("HM", vbRow).Value & "") + Val(.Item("OTHERS", vbRow).Value & "")), "0")), 8)
                        ' The making column starts as 11 blanks and shows a rate only when Making
                        ' is non-zero. The per-piece, per-gram, fixed and percentage rates are
                        ' checked in that order, and the first non-zero one is shown with a
                        ' leading "@".
                        columns(3) = LSet("", 11)
                        If Val(.Item("Making", vbRow).Value & "") <> 0 Then
                            If Val(.Item("MCPCS", vbRow).Value & "") <> 0 Then
                                columns(3) = RSet("@" & Format(Val(.Item("MCPCS", vbRow).Value & ""), "0.00"), 11)
                            ElseIf Val(.Item("MCGM", vbRow).Value & "") <> 0 Then
                                columns(3) = RSet("@" & Format(Val(.Item("MCGM", vbRow).Value & ""), "0.00"), 11)
                            ElseIf Val(.Item("MCFIX", vbRow).Value & "") <> 0 Then
                                columns(3) = RSet("@" & Format(Val(.Item("MCFIX", vbRow).Value & ""), "0.00"), 11)
                            ElseIf Val(.Item("MCPER", vbRow).Value & "") <> 0 Then
                                ' Only the percentage form gets a "%" suffix, for example MCPER 12
                                ' prints as "@12.00%".
                                columns(3) = RSet("@" & Format(Val(.Item("MCPER", vbRow).Value & ""), "0.00") & "%", 11)
                            End If
                        End If
                        columns(4) = RSet(IIf((Val(.Item("Amount", vbRow).Value & "") - Val(.Item("StoneAmt", vbRow).Value & "") - Val(.Item("DiamondAmt", vbRow).Value & "") - Val(.Item("Making", vbRow).Value & "") - Val(.Item("HM", vbRow).Value & "") - Val(.Item("OTHERS", vbRow).Value & "")) = 0, "", Format(Val(.Item("Amount", vbRow).Value & "") - Val(.Item("StoneAmt", vbRow).Value & "") - Val(.Item("DiamondAmt", vbRow).Value & "") - Val(.Item("Making", vbRow).Value & "") - Val(.Item("HM", vbRow).Value & "") - Val(.Item("OTHERS", vbRow).Value & ""), "0.00")), 11)
                        PrintLine(1, columns(0) & columns(1) & columns(2) & columns(3))
                        ' The hallmark line names its basis from the first non-zero of HMPCS,
                        ' HMGM, HMFIX and HMPER, and always shows the HM amount in the
                        ' 11-character amount field.
                        If Val(.Item("HM", vbRow).Value & "") <> 0 Then
                            columns(0) = LSet("Hallmark", 9)
                            If Val(.Item("HMPCS", vbRow).Value & "") <> 0 Then
                                columns(1) = RSet("PER PCS", 9) : columns(2) = RSet(IIf(Val(.Item("HMPCS", vbRow).Value & "") = 0, "", Format(Val(.Item("HMPCS", vbRow).Value & ""), "0.00")), 8)
                            ElseIf Val(.Item("HMGM", vbRow).Value & "") <> 0 Then
                                columns(1) = RSet("PER GM", 9) : columns(2) = RSet(IIf(Val(.Item("HMGM", vbRow).Value & "") = 0, "", Format(Val(.Item("HMGM", vbRow).Value & ""), "0.00")), 8)
                            ElseIf Val(.Item("HMFIX", vbRow).Value & "") <> 0 Then
                                ' A fixed hallmark charge shows only the word FIX with no rate,
                                ' because the amount field already gives the value.
                                columns(1) = RSet("FIX", 9) : columns(2) = ""
                            ElseIf Val(.Item("HMPER", vbRow).Value & "") <> 0 Then
                                columns(1) = RSet("HM %", 9) : columns(2) = RSet(IIf(Val(.Item("HMPER", vbRow).Value & "") = 0, "", Format(Val(.Item("HMPER", vbRow).Value & ""), "0.00")), 8)
                            Else
                                columns(1) = RSet("", 9) : columns(2) = RSet("", 9)
                            End If
                            columns(4) = RSet(IIf(Val(.Item("HM", vbRow).Value & "") = 0, "", Format(Val(.Item("HM", vbRow).Value & ""), "0.00")), 11)
                            PrintLine(1, columns(0) & columns(1) & columns(2) & columns(4))
                        End If
                        ' Other charges get their own line when non-zero, with the middle columns
                        ' blank.
                        If Val(.Item("OTHERS", vbRow).Value & "") <> 0 Then
                            columns(0) = LSet("OTHERS", 9) : columns(1) = RSet("", 9) : columns(2) = RSet("", 9) : columns(4) = RSet(IIf(Val(.Item("OTHERS", vbRow).Value & "") = 0, "", Format(Val(.Item("OTHERS", vbRow).Value & ""), "0.00")), 11)
                            PrintLine(1, columns(0) & columns(1) & columns(2) & columns(4))
                        End If
                        ' The amount that counts toward the group for a main item row is Amount
                        ' less StoneAmt and DiamondAmt. For example 50000 - 1200 - 0 = 48800.00,
                        ' and the stone rows that follow add their own amounts separately.
                        columns(4) = RSet(IIf((Val(.Item("Amount", vbRow).Value & "") - Val(.Item("StoneAmt", vbRow).Value & "") - Val(.Item("DiamondAmt", vbRow).Value & "")) = 0, "", Format(Val(.Item("Amount", vbRow).Value & "") - Val(.Item("StoneAmt", vbRow).Value & "") - Val(.Item("DiamondAmt", vbRow).Value & ""), "0.00")), 11)
                    ElseIf Trim(.Item("StoneCalc", vbRow).Value & "") = "P" Then
                        columns(0) = LSet(.Item("ItemName", vbRow).Value & "", 9)
                        ' An "IGI CHARGES" row prints only its name and amount, with no weight,
                        ' pieces or rate.
                        If UCase(Trim(.Item("ItemName", vbRow).Value & "")) = "IGI CHARGES" Then
                            columns(1) = RSet("", 9) : columns(2) = RSet("", 8)
                        Else
                            If Val(.Item("stnwt", vbRow).Value & "") <> 0 Then
                                ' When a stone weight exists, column 1 shows it with a "G" prefix
                                ' and column 2 shows pieces, or the rate if pieces are zero.
                                ' Without a weight, pieces move to column 1 and the rate to column
                                ' 2.
                                columns(1) = RSet("G" & Format(Val(.Item("stnwt", vbRow).Value & ""), "0.000"), 9) : columns(2) = RSet(IIf(Val(.Item("Pieces", vbRow).Value & "") = 0, IIf(Val(.Item("Rate", vbRow).Value & "") = 0, "", Format(Val(.Item("Rate", vbRow).Value & ""), "0.00")), Format(Val(.Item("Pieces", vbRow).Value & ""), "0.0")), 8)
                            Else
                                columns(1) = RSet(IIf(Val(.Item("Pieces", vbRow).Value & "") = 0, IIf(Val(.Item("stnwt", vbRow).Value & "") = 0, "", "G" & Format(Val(.Item("stnwt", vbRow).Value & ""), "0.000")), Format(Val(.Item("Pieces", vbRow).Value & ""), "0.0")), 9) : columns(2) = RSet(IIf(Val(.Item("Rate", vbRow).Value & "") = 0, "", Format(Val(.Item("Rate", vbRow).Value & ""), "0")), 8)
                            End If
                        End If
                        columns(4) = RSet(IIf(Val(.Item("Amount", vbRow).Value & "") = 0, "", Format(Val(.Item("Amount", vbRow).Value & ""), "0.00")), 11)
                        PrintLine(1, columns(0) & columns(1) & columns(2) & columns(4))
                        '----------------------------------------------------------------------------
                    ElseIf Trim(.Item("StoneCalc", vbRow).Value & "") = "C" Then
                        columns(0) = LSet(.Item("ItemName", vbRow).Value & "", 9)
                        columns(1) = RSet("", 9) : columns(2) = RSet("", 8)
                        columns(4) = RSet(IIf(Val(.Item("Amount", vbRow).Value & "") = 0, "", Format(Val(.Item("Amount", vbRow).Value & ""), "0.00")), 11)
                        PrintLine(1, columns(0) & columns(1) & columns(2) & columns(4))
                        ' The second diamond line puts pieces and carats into 18 characters, then
                        ' the rate. Pieces 2 and DiaWtCt 0.15 give "Pcs 2 Ct 0.150", followed by
                        ' the rate right-aligned in 8.
                        PrintLine(1, LSet((IIf(Val(.Item("Pieces", vbRow).Value & "") = 0, "", "Pcs " & Val(.Item("Pieces", vbRow).Value & "") & " ") & IIf(Val(.Item("DiaWtCt", vbRow).Value & "") = 0, "", "Ct " & Format(Val(.Item("DiaWtCt", vbRow).Value & ""), "0.000"))), 18) & RSet(IIf(Val(.Item("Rate", vbRow).Value & "") = 0, "", Format(Val(.Item("Rate", vbRow).Value & ""), "0")), 8))
                    ElseIf Trim(.Item("StoneCalc", vbRow).Value & "") = "G" Then
                        columns(0) = LSet(.Item("ItemName", vbRow).Value & "", 9)
                        columns(1) = RSet(IIf(Val(.Item("stnwt", vbRow).Value & "") = 0, "", "G" & Format(Val(.Item("stnwt", vbRow).Value & ""), "0.000")), 9)
                        columns(2) = RSet(IIf(Val(.Item("Rate", vbRow).Value & "") = 0, "", Format(Val(.Item("Rate", vbRow).Value & ""), "0")), 8)
                        columns(4) = RSet(IIf(Val(.Item("Amount", vbRow).Value & "") = 0, "", Format(Val(.Item("Amount", vbRow).Value & ""), "0.00")), 11)
                        PrintLine(1, columns(0) & columns(1) & columns(2) & columns(4))
                    End If
                    ' The row amount is read back from the padded columns(4) text. The "0.00"
                    ' format has no thousands separators, so Val recovers the full value, and a
                    ' blank field counts as 0.
                    Amounts = Val(Amounts) + Val(columns(4))
                    TotMetAmt = Val(TotMetAmt) + Val(columns(4))
                    ' Tax is added up from issue rows only and is printed as the sale-section
                    ' CGST/SGST line.
                    TotTax = Val(TotTax) + Val(.Item("Tax", vbRow).Value & "")
                    ' Remembered so that the next issue row can tell whether it starts a new
                    ' group.
                    LnStone = Val(.Item("StoneLine", vbRow).Value & "")
                End If
            Next

            ' Flushes the last sale group, which the loop never closes because no later row
            ' changes StoneLine.
            columns(0) = LSet(ItemName, 17) : columns(1) = RSet(Qty, 9) : columns(2) = LSet(" Pcs", 9) : columns(3) = RSet(Format(Val(Amounts), "0.00"), 11)
            ' The group summary, HUID, PS and salesperson lines are printed only if the last group
            ' has an amount, pieces, type or label. Otherwise only the gross-weight total is
            ' printed, and only when some sale total is non-zero.
            If Not Val(Amounts) = 0 Or Not Val(Qty) = 0 Or Not Trim(ItemType) = "" Or Not Trim(ItemName) = "" Then
                PrintLine(1, columns(0) & columns(1) & columns(2) & columns(3))
                If Not Trim(HUIDNumber) = "" Then PrintLine(1, Chr(27) & "! HUID : " & Trim(HUIDNumber) & Chr(27) & "!" & Chr(2))
                If Val(PStoneamt) > 0 Then PrintLine(1, "[PS] " & Format(Val(PStoneamt), "0.000"))
                PrintLine(1, "[E-" & SalesName & "]")
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TotGrsWt), "0.000"), 9))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            ElseIf Not Val(TotGrsWt) = 0 Or Not Val(TotQty) = 0 Or Not Trim(TotMetAmt) = 0 Then
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(TotGrsWt), "0.000"), 9))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
            ItemName = "" : Qty = 0 : ItemType = "" : HUIDNumber = "" : Amounts = 0
            ' In the section total, net weight shows as the word "Total" when it is zero. Pieces
            ' take 8 columns and the amount is right-aligned in 20.
            columns(0) = LSet("Tot.Wt", 9) : columns(1) = RSet(IIf(Val(TotNetWt) = 0, "Total", Format(Val(TotNetWt), "0.000")), 9) : columns(2) = RSet(TotQty, 8) : columns(3) = RSet(Format(Val(TotMetAmt), "0.00"), 20)
            If Not Val(TotGrsWt) = 0 Or Not Val(TotQty) = 0 Or Not Trim(TotMetAmt) = 0 Then
                PrintLine(1, columns(0) & columns(1) & columns(2) & columns(3))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
            ' The tax block appears only when issue rows carried tax. The label is 6%/6% if
            ' TaxPers is 12. Otherwise it is half of MetalAmt on each side (TaxPer 3 gives "CGST
            ' 1.5% SGST 1.5%"), or 1.5%/1.5% when MetalAmt is 0.
            If Val(TotTax) <> 0 Then
                If TaxPers = 12 Then
                    columns(0) = LSet("CGST 6%  SGST 6%", 25)
                ElseIf Val(MetalAmt) <> 0 Then
                    columns(0) = LSet("CGST " & Val(MetalAmt) / 2 & "% SGST " & Val(MetalAmt) / 2 & "%", 25)
                Else
                    columns(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If
                columns(1) = RSet("", 1) : columns(3) = RSet(Format(TotTax, "0.00"), 20)
                PrintLine(1, columns(0) & columns(1) & columns(3))
                columns(0) = LSet("TOTAL", 17) : columns(1) = RSet("", 9) : RoundValue = 0
                ' The grand total is rounded to a whole number. With TotTax 123.45 and TotMetAmt
                ' 4115.00, the sum 4238.45 becomes 4238, and a "Round Off" line of -0.45 is
                ' printed.
                RoundValue = Format(Val(TotTax) + Val(TotMetAmt), "0")
                If RoundValue <> Val(TotTax) + Val(TotMetAmt) Then
                    PrintLine(1, LSet("Round Off", 26) & RSet(Format(RoundValue - (Val(TotTax) + Val(TotMetAmt)), "0.00"), 20))
                End If
                ' From here on TotMetAmt holds the rounded total including tax, and every later
                ' balance line uses that figure. Without tax it keeps the unrounded sum of sale
                ' amounts.
                TotMetAmt = RoundValue : columns(3) = RSet(Format(Val(TotMetAmt), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, columns(0) & columns(1) & columns(3))
            End If
            ItemRemark = ""
            LnStone = 0
            ' The purchase pass restarts StoneLine grouping from 0 and keeps its own group fields
            ' (PurQty, GStamt, Purity, PurTagId), so nothing from the sale section carries over
            ' into it.
            For vbRow = 0 To .RowCount - 2
                If UCase(Trim(.Item("RecIss", vbRow).Value & "")) = "R" Then
                    ' The "PURCHASE" heading is printed only when there is a sale total and no
                    ' purchase amount has been added yet. It is skipped when the slip has no sale
                    ' section, where the top header already gave the column heading.
                    If Val(TotMetAmt) <> 0 And TotGSAmt = 0 Then PrintLine(1, "") : PrintLine(1, "PURCHASE") : PrintLine(1, "----------------------------------------------") : PrintLine(1, "DESC/WT                        PURITY   AMOUNT") : PrintLine(1, "----------------------------------------------")
                    ' On a StoneLine change, the previous purchase group's pieces and amount are
                    ' printed before this row is read.
                    If Val(.Item("StoneLine", vbRow).Value & "") <> LnStone And LnStone <> 0 Then
                        columns(0) = LSet("", 17) : columns(1) = RSet(PurQty, 9) : columns(2) = RSet("", 9) : columns(3) = RSet(Format(Val(GStamt), "0.00"), 11)
                        PrintLine(1, columns(0) & columns(1) & columns(2) & columns(3))
                        PurTagId = "" : PurQty = 0 : Purity = "" : GStamt = 0
                        PrintLine(1, "")
                    End If
                    ' The description of a purchase row is StockType and Remarks joined with "-",
                    ' for example "WORN OUT SILVER-ANKLET".
                    ItemRemark = Trim(.Item("StockType", vbRow).Value & "") & "-" & .Item("Remarks", vbRow).Value & ""
                    If Trim(.Item("StoneCalc", vbRow).Value & "") = "" Then
                        columns(0) = LSet(IIf(Trim(ItemRemark) = "", IIf(Trim(.Item("ItemName", vbRow).Value & "") = "", .Item("StockType", vbRow).Value & "", (Trim(.Item("ItemName", vbRow).Value & "") = "")), ItemRemark), 29) : columns(1) = LSet("@" & .Item("Rate", vbRow).Value & "", 10) : HUIDNumber = Trim(.Item("DealerTagId", vbRow).Value & "")
                        If Not TagIDPrint Then PurTagId = "" Else PurTagId = Trim(.Item("TagId", vbRow).Value & "")
                        ' For worn-out silver, a purity of exactly 100 is left blank. Every other
                        ' case prints the Val of Purity with "%", so 91.6 prints as "91.6%".
                        If Trim(.Item("StockType", vbRow).Value & "") = "WORN OUT SILVER" Then
                            If Val(Trim(.Item("Purity", vbRow).Value & "")) = 100 Then
                                Purity = ""
                            Else
                                Purity = Val(Trim(.Item("Purity", vbRow).Value & "")) & "%"
                            End If
                        Else
                            Purity = Val(Trim(.Item("Purity", vbRow).Value & "")) & "%"
                        End If
                        ' Net weight is rounded to three decimals before it is added to NetTot, so
                        ' the printed total equals the sum of the printed row weights.
                        PurQty = Val(.Item("Pieces", vbRow).Value & "") : QtyTot = QtyTot + PurQty : GrsTot = GrsTot + Val(.Item("GrsWeight", vbRow).Value & "") : NetTot = NetTot + Val(Format(Val(.Item("NetWeight", vbRow).Value & ""), "0.000"))
                        ' The description is printed with the purity right-aligned in 8
                        ' characters. The weight line that follows starts without the description
                        ' column.
                        PrintLine(1, columns(0) & RSet(Purity, 8)) : columns(0) = RSet("", 8)
                        columns(1) = RSet(IIf(Val(.Item("GrsWeight", vbRow).Value & "") = 0, "", Format(Val(.Item("GrsWeight", vbRow).Value & ""), "0.000")), 9)
                        ' For the listed company codes, the wastage column shows the wastage
                        ' weight, or the less weight when wastage is zero. Other codes show WasPer
                        ' as a percentage when it is set, and otherwise the wastage weight.
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            columns(2) = RSet(IIf(Val(.Item("Wastage", vbRow).Value & "") = 0, "", Format(Val(.Item("Wastage", vbRow).Value & ""), "0.000")), 9)
                            If Trim(columns(2)) = "" Then columns(2) = RSet(IIf(Val(.Item("LESSWEIGHT", vbRow).Value & "") = 0, "", Format(Val(.Item("LESSWEIGHT", vbRow).Value & ""), "0.000")), 9)
                        ElseIf Not Val(.Item("WasPer", vbRow).Value & "") = 0 Then
                            columns(2) = RSet(.Item("WasPer", vbRow).Value & "%", 9)
                        Else
                            columns(2) = RSet(IIf(Val(.Item("Wastage", vbRow).Value & "") = 0, "", Format(Val(.Item("Wastage", vbRow).Value & ""), "0.000")), 9)
                        End If
                        columns(3) = RSet(IIf((Val(.Item("Making", vbRow).Value & "") + Val(.Item("HM", vbRow).Value & "") + Val(.Item("OTHERS", vbRow).Value & "")) = 0, "", Format((Val(.Item("Making", vbRow).Value & "") + Val(.Item("HM", vbRow).Value & "") + Val(.Item("OTHERS", vbRow).Value & "")), "0")), 8)
                        columns(3) = RSet(IIf(Val(.Item("NetWeight", vbRow).Value & "") = 0, "", Format(Val(.Item("NetWeight", vbRow).Value & ""), "0.000")), 8)
                        columns(4) = RSet("@" & .Item("Rate", vbRow).Value & "", 11)
                        ' Second purchase line: gross weight (9), wastage or less weight (9), net
                        ' weight (8) and "@rate" (11).
                        PrintLine(1, columns(1) & columns(2) & columns(3) & columns(4))
                        ' A purchase row's amount is Amount less StoneAmt and DiamondAmt, the same
                        ' rule the sale pass uses for main item rows.
                        columns(4) = RSet(IIf(Val(.Item("Amount", vbRow).Value & "") - Val(.Item("StoneAmt", vbRow).Value & "") - Val(.Item("DiamondAmt", vbRow).Value & "") = 0, "", Format(Val(.Item("Amount", vbRow).Value & "") - Val(.Item("StoneAmt", vbRow).Value & "") - Val(.Item("DiamondAmt", vbRow).Value & ""), "0.00")), 11)
                    ElseIf Trim(.Item("StoneCalc", vbRow).Value & "") = "P" Then
                        columns(0) = LSet(.Item("ItemName", vbRow).Value & "", 9)
                        columns(1) = RSet(IIf(Val(.Item("Pieces", vbRow).Value & "") = 0, "", Format(Val(.Item("Pieces", vbRow).Value & ""), "0.0")), 9)
                        columns(2) = RSet(IIf(Val(.Item("Rate", vbRow).Value & "") = 0, "", Format(Val(.Item("Rate", vbRow).Value & ""), "0")), 8)
                        columns(4) = RSet(IIf(Val(.Item("Amount", vbRow).Value & "") = 0, "", Format(Val(.Item("Amount", vbRow).Value & ""), "0.00")), 11)
                        PrintLine(1, columns(0) & columns(1) & columns(2) & columns(4))
                    ElseIf Trim(.Item("StoneCalc", vbRow).Value & "") = "C" Then
                        columns(0) = LSet(.Item("ItemName", vbRow).Value & "", 9)
                        columns(1) = RSet("", 9) : columns(2) = RSet("", 8)
                        columns(4) = RSet(IIf(Val(.Item("Amount", vbRow).Value & "") = 0, "", Format(Val(.Item("Amount", vbRow).Value & ""), "0.00")), 11)
                        PrintLine(1, columns(0) & columns(1) & columns(2) & columns(4))
                        PrintLine(1, LSet((IIf(Val(.Item("Pieces", vbRow).Value & "") = 0, "", "Pcs " & Val(.Item("Pieces", vbRow).Value & "") & " ") & IIf(Val(.Item("DiaWtCt", vbRow).Value & "") = 0, "", "Ct " & Format(Val(.Item("DiaWtCt", vbRow).Value & ""), "0.000"))), 18) & RSet(IIf(Val(.Item("Rate", vbRow).Value & "") = 0, "", Format(Val(.Item("Rate", vbRow).Value & ""), "0")), 8))
                    ElseIf Trim(.Item("StoneCalc", vbRow).Value & "") = "G" Then
                        columns(0) = LSet(.Item("ItemName", vbRow).Value & "", 9)
                        columns(1) = RSet(IIf(Val(.Item("StnWt", vbRow).Value & "") = 0, "", "G" & Format(Val(.Item("StnWt", vbRow).Value & ""), "0.000")), 9)
                        columns(2) = RSet(IIf(Val(.Item("Rate", vbRow).Value & "") = 0, "", Format(Val(.Item("Rate", vbRow).Value & ""), "0")), 8)
                        columns(4) = RSet(IIf(Val(.Item("Amount", vbRow).Value & "") = 0, "", Format(Val(.Item("Amount", vbRow).Value & ""), "0.00")), 11)
                        PrintLine(1, columns(0) & columns(1) & columns(2) & columns(4))
                    End If
                    GStamt = Val(GStamt) + Val(columns(4))
                    ' TotGSAmt adds up the purchase amounts of all groups and is subtracted from
                    ' the sale total in the balance lines.
                    TotGSAmt = Val(TotGSAmt) + Val(columns(4))
                    ' Purchase tax is summed separately from sale tax and printed under the CGST/SGST
                    ' label of its rate.
                    TotalIGSTAMt = Val(TotalIGSTAMt) + Val(.Item("Tax", vbRow).Value & "")
                    ' TaxPers takes the TaxPer of the last purchase row that has a non-zero tax.
                    If Val(.Item("Tax", vbRow).Value & "") <> 0 Then TaxPers = Val(Trim(.Item("TaxPer", vbRow).Value & ""))
                    ' Remembered so that the next receipt row can tell whether it starts a new
                    ' purchase group.
                    LnStone = Val(.Item("StoneLine", vbRow).Value & "")
                End If
            Next
            ' Flushes the last purchase group, as the loop only prints a group when the next one
            ' begins.
            columns(0) = LSet("", 17) : columns(1) = RSet(PurQty, 9) : columns(2) = RSet("", 9) : columns(3) = RSet(Format(Val(GStamt), "0.00"), 11)
            If Not Val(GStamt) = 0 Or Not Val(PurQty) = 0 Or Not Trim(Purity) = "" Or Not Trim(PurTagId) = "" Then
                PrintLine(1, columns(0) & columns(1) & columns(2) & columns(3))
                PrintLine(1, "----------------------------------------------")
            End If
            PurTagId = "" : PurQty = 0 : Purity = "" : GStamt = 0
            columns(0) = LSet("Total", 8)
            ' The gross total takes slot 0 and the net total slot 2, each printed as "Total" when
            ' zero. The print call below joins the slots in the order 0, 2, 1, 3.
            columns(0) = RSet(IIf(Val(GrsTot) = 0, "Total", Format(Val(GrsTot), "0.000")), 9)
            columns(2) = RSet(IIf(Val(NetTot) = 0, "Total", Format(Val(NetTot), "0.000")), 9)
            columns(1) = RSet(QtyTot, 8)
            columns(3) = RSet(Format(Val(TotGSAmt), "0.00"), 20)
            If Not Val(GrsTot) = 0 Or Not Val(QtyTot) = 0 Or Not Trim(TotGSAmt) = 0 Then
                PrintLine(1, columns(0) & columns(2) & columns(1) & columns(3))
            End If
            columns(2) = ""
            ' The purchase tax label is 6%/6% only when TaxPers is 12 and 1.5%/1.5% otherwise. The
            ' line after it adds the tax to the purchase amount.
            If Val(TotalIGSTAMt) <> 0 Then
                If TaxPers = 12 Then
                    columns(0) = LSet("CGST 6%  SGST 6%", 25)
                Else
                    columns(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If
                columns(1) = RSet("", 1) : columns(3) = RSet(Format(TotalIGSTAMt, "0.00"), 20)
                PrintLine(1, columns(0) & columns(1) & columns(3))
                columns(0) = LSet("", 17) : columns(1) = RSet("", 9) : columns(3) = RSet(Format(TotalIGSTAMt + Val(TotGSAmt), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, columns(0) & columns(1) & columns(3))
            End If
            ' BALANCE is printed only when both sections have amounts. It is the sale total less
            ' the purchase amount and purchase tax: 4238 - (2000 + 60) = 2178.00.
            If Not Val(TotGSAmt) = 0 And Not Val(TotMetAmt) = 0 Then
                PrintLine(1, "----------------------------------------------") : PrintLine(1, "") : PrintLine(1, "")
                columns(0) = LSet("BALANCE", 17) : columns(1) = RSet("", 9) : columns(3) = RSet(Format(Val(Val(TotMetAmt)) - Val(TotalIGSTAMt + Val(TotGSAmt)), "0.00"), 20)
                PrintLine(1, columns(0) & columns(1) & columns(3))
            End If
            ' Shows the first order number found, with the advance beside it (blank when there is
            ' no advance).
            If Trim(RedeemName) <> "" Then
                PrintLine(1, "----------------------------------------------")
                columns(0) = LSet(Trim(RedeemName), 17) : columns(1) = RSet("", 9)
                columns(3) = RSet(IIf(Val(AdvAmount) = 0, "", Format(Val(AdvAmount), "0.00")), 20)
                PrintLine(1, columns(0) & columns(1) & columns(3))
            End If
            If Not Val(AdvAmount) = 0 Then
                PrintLine(1, "----------------------------------------------")
                columns(0) = LSet("Remaining", 17) : columns(1) = RSet("", 9)
                ' Remaining also takes off the advance. Using the figures above with an advance of
                ' 500 gives 2178 - 500 = 1678.00.
                columns(3) = RSet(Format(Val(Val(TotMetAmt)) - Val(TotalIGSTAMt + Val(TotGSAmt) + Val(AdvAmount)), "0.00"), 20)
                PrintLine(1, columns(0) & columns(1) & columns(3))
            End If
            '   ------------------------------------------ Process Cash Payment Details Printing -----------------------------------------
            TotRecIssAmt = 0
            ' Payment rows come from the separate DataColl grid. Receipt rows are shown and added
            ' as negative amounts and other rows as positive, and the CASH label is renamed on
            ' both sides.
            With DataColl
                For vbRow = 0 To .RowCount - 2
                    ' All payment columns are cleared for each row, so a blank Details or Amounts
                    ' cell cannot print values left from the previous row.
                    columns(0) = "" : columns(1) = "" : columns(2) = "" : columns(3) = "" : columns(4) = "" : columns(5) = "" : Remark = Trim(.Item(0, 0).Value & "")
                    columns(6) = Trim(.Item("Details", vbRow).Value & "")
                    If UCase(Trim(.Item("RecIss", vbRow).Value & "")) = "R" Then
                        If UCase(Trim(columns(6))) = "CASH" Then
                            ' A receipt row of CASH 500 prints as "TO PAY" with -500.00 and lowers
                            ' TotRecIssAmt by 500.
                            columns(6) = "TO PAY" : columns(7) = Format(Val(Trim(.Item("Amounts", vbRow).Value & "")) * -1, "0.00")
                        Else
                            columns(7) = Format(Val(Trim(.Item("Amounts", vbRow).Value & "")) * -1, "0.00")
                        End If
                        TotRecIssAmt = TotRecIssAmt + Val(Format(Val(Trim(.Item("Amounts", vbRow).Value & "")) * -1, "0.00"))
                    Else
                        ' Each amount is rounded to two decimals before it is added, matching what
                        ' is printed for the row.
                        TotRecIssAmt = TotRecIssAmt + Val(Format(Val(Trim(.Item("Amounts", vbRow).Value & "")), "0.00"))
                        If UCase(Trim(columns(6))) = "CASH" Then columns(6) = "CASH RECEIVED"
                        columns(7) = Trim(.Item("Amounts", vbRow).Value & "")
                    End If
                    ' The label takes 35 columns and the amount 11, which fits the 46-column
                    ' width.
                    columns(0) = LSet(columns(6), 35) : columns(3) = RSet(Format(Val(columns(7)), "0.00"), 11) : PrintLine(1, columns(0) & columns(3))
                Next
            End With
            ' ----------------------------------------------------------------------------------------------------------------------------------
            If Not Val(TotRecIssAmt) = 0 Then
                PrintLine(1, "------------------------------------------------------------------")
                columns(0) = LSet("BALANCE", 17) : columns(1) = RSet("", 9)
                ' The final balance is the sale total less the purchase amount and purchase tax,
                ' less the net payment sum. It ignores the advance: 2178 - (-500) = 2678.00.
                columns(3) = RSet(Format(Val(Format(Val(Val(TotMetAmt)) - Val(TotalIGSTAMt + Val(TotGSAmt)), "0.00")) - Val(TotRecIssAmt), "0.00"), 20)
                PrintLine(1, columns(0) & columns(1) & columns(3))
            End If
            ' The footer names the estimate number and Node_ID from the first grid row.
            PrintLine(1, "----------------------------------------------") : PrintLine(1, "[EstNo-" & Trim(.Item("EstNo", 0).Value & "") & "]    [" & Trim(.Item("Node_ID", 0).Value & "") & "]") : PrintLine(1, "") : PrintLine(1, "")
            '-----------------------------------------------------------------------------------------------------------------------
            If UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRA7" Then
                PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            Else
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
            ' The signature caption is indented 11 spaces and followed by three more padding
            ' lines.
            PrintLine(1, Space(11) & "Floor Incharge Signature") : PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2)) : PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2)) : PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            ' Only these two company codes get the blank customer form with fields for name,
            ' street, landmark, mobile, birth date and anniversary.
            If UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRA7" Then
                PrintLine(1, "Cus.Name  :") : PrintLine(1, "") : PrintLine(1, "Street    :")
                PrintLine(1, "") : PrintLine(1, "") : PrintLine(1, "Landmark  :")
                PrintLine(1, "") : PrintLine(1, "Mobile No:") : PrintLine(1, "")
                PrintLine(1, "D.of.Birth:") : PrintLine(1, "") : PrintLine(1, "D.of.Anniversary :") : PrintLine(1, "")
                PrintLine(1, "") : PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            End If
            ' This escape sequence is the last thing written to the slip, after all padding.
            PrintLine(1, Chr(27) & "i")
            Finally
                ' Closing file 1 here flushes EstPrint.txt before the batch file reads it and
                ' frees file number 1 for reuse when the batch file is created.
                FileClose(1)
            End Try
            '-----------------------------------------------------------------------------------
            If Dir(SKCurDir & "\EstimatePrint.Bat") = "" Then
                FileOpen(1, SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                ' The batch file uses "type" to copy EstPrint.txt to the PRN device, and the
                ' quotes keep a folder path that contains spaces intact.
                PrintLine(1, "type """ & SKCurDir & "\EstPrint.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            '-----------------------------------------------------------------------------------
            CopySok = Val(InputBox("Enter The Copys", "R.Anand", 1))
            For vbRow = 1 To CopySok
                If vbRow > 1 Then
                    ' Before every copy after the first, empty nested loops spin 10000 × 150000
                    ' times, which holds the form's thread before the next batch run starts.
                    For CopyChange = 1 To 10000 : For yz = 1 To 150000 : Next : Next
                End If
                ' Shell starts the batch without waiting for it to finish, so copies are separated
                ' only by the delay loop above.
                Shell("""" & SKCurDir & "\EstimatePrint.Bat""")
            Next
        End With
    End Sub
#End Region
End Class
