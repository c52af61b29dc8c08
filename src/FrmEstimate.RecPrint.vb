' Builds a plain-text estimate slip from the rows of DataSalView and sends it to the printer,
' unless compcode selects one of the separate print routines. RecPrint first dispatches on the
' trimmed, upper-cased compcode, and only codes that match no branch reach the inline layout. That
' layout writes to file number 1 (EstPrint.txt under SKCurDir) in a fixed order. First come the
' title and header from row 0, then the issued (I) rows with group summaries and totals, then the
' received (R) rows the same way, then balance, advance and remaining lines and a footer. For four
' codes an optional customer address slip follows, read through SKDATA and MainCon; the file is
' then closed, and a batch file that copies it to Prn is created if missing and run through Shell.
Imports System.Data.SqlClient
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form
#Region "SRRAQ_Printing"
    ''' <summary>
    ''' Chooses a print routine by company code. Every test uses UCase(Trim(compcode)), so case and
    ''' surrounding spaces do not matter. Branches are tested top to bottom, so a code listed in
    ''' more than one branch goes to the first branch that names it.
    ''' </summary>
    Private Sub RecPrint()
        If (UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8") Then
            ' Val(PrintFormat) of 2 picks the second layout for these codes. Any other value picks
            ' the first, including a blank, for which Val gives 0.
            If Val(PrintFormat) = 2 Then RecPrintSRR832() Else RecPrintSRR83()
        ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
            RecPrintSRRC72()
        ElseIf UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRA7" Then
            If Val(PrintFormat) = 2 Then RecPrint832() Else RecPrint83()
        ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
            RecPrintSRRD0()
        ElseIf UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "AEJ12" Then
            RecPrintAEJ12()
        ElseIf UCase(Trim(compcode)) = "SRRP0" Then
            RecPrintSRRP0()
        ElseIf UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Then
            RecPrintSRRB1()
        ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRB6" Then
            RecPrintSRR11()
        ElseIf UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
            RecPrintSRRAQ()
        ElseIf UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Then
            RecPrintSRRD8()
        Else
            ' Everything from here to the matching End If is the inline layout, used only when no
            ' branch above matched.
            Dim LnTitle As String = "", Cnt As Integer = 0
            Dim DgdEst As DataGridView = DataSalView
            Dim TextLine(10) As String
            ' Stone_Det, TagTypeStr, PieceNo and ItemPc describe the open sales group and are
            ' printed and cleared when that group ends; the Pur variables do the same for purchase
            ' rows. Advance and NoLines collect the order text and amount printed near the end.
            Dim Stone_Det As String = "", PurStoneDet As String = "", DGTagDetStr As String = "", TagTypeStr As String = "", PurTagTypeStr As String = "", Advance As String = ""
            Dim PieceNo As Double = 0, PurPieceNo As Double = 0, TagTotQty As Double = 0, PurTotQty As Double = 0, ItemPc As Double = 0, PurPc As Double = 0
            ' ItemTot and ItemTax are the running sales amount and tax, TagTotAmt and PrTotTax the
            ' purchase ones; they feed the total, BALANCE and Remaining lines.
            Dim ItemTax As Double = 0, PrTotTax As Double = 0, ItemTot As Double = 0, TagTotAmt As Double = 0, ItemGrs As Double = 0, PrTotGrs As Double = 0
            Dim NoLines As Double = 0
            Dim DRAGENT As SqlDataReader
            ' File number 1 is used by every PrintLine below. OpenMode.Output starts EstPrint.txt
            ' empty, so the previous slip is replaced.
            FileOpen(1, SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' Row 0 supplies the title, header and footer, so an empty grid throws here; the Catch
            ' closes file 1 before rethrowing.
            Try
            ' The title depends only on row 0's BillType: PU and SR each get their own title, and
            ' any other value gets the rough estimate title.
            If UCase(Trim(DgdEst.Item("BillType", 0).Value & "")) = "PU" Then
                PrintLine(1, Chr(27) & "! " & Space(2) & "WORN_OUT ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
            ElseIf UCase(Trim(DgdEst.Item("BillType", 0).Value & "")) = "SR" Then
                PrintLine(1, Chr(27) & "! " & Space(2) & "SALES RETURN ESTIMATE" & Chr(27) & "!" & Chr(1))
                PrintLine(1, "")
            Else
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR88" Then
                    LnTitle = "ROUGH ESTIMATE"
                    ' Centres the title: 18 minus half the title length, rounded by Format. For
                    ' ROUGH ESTIMATE, which has 14 characters, that is 18 - 7 = 11 leading spaces.
                    PrintLine(1, Space(Format((18 - (Len(Trim(LnTitle)) / 2)), "0")) & Chr(27) & "! " & Trim(LnTitle) & Chr(27) & "!" & Chr(2))
                ElseIf UCase(Trim(compcode)) = "SRR87" Then
                    LnTitle = "ROUGH ESTIMATE"
                    PrintLine(1, Space(Format((18 - (Len(Trim(LnTitle)) / 2)), "0")) & Chr(27) & "! " & Trim(LnTitle) & Chr(27) & "!" & Chr(2))
                    ' SRR87 gets one extra control line after the title, which the other centred
                    ' codes do not.
                    PrintLine(1, Chr(27) & "!" & Chr(1) & " ")
                Else
                    PrintLine(1, Chr(27) & "! " & Space(4) & "ROUGH ESTIMATE" & Chr(27) & "!" & Chr(1))
                End If
                PrintLine(1, "")
            End If
            ' Header fields come from row 0 only. The date is formatted dd/MMM/yyyy, while UpTime
            ' is printed as stored.
            PrintLine(1, "DATE : " & Format(DgdEst.Item("EstDate", 0).Value, "dd/MMM/yyyy") & Space(5) & "TIME  : " & DgdEst.Item("UpTime", 0).Value)
            ' GRATE is left-justified in 11 characters so that SRATE lines up after it. SRATE goes
            ' through Val, so a blank cell prints 0.00.
            PrintLine(1, "RATE : " & LSet(Format(DgdEst.Item("GRATE", 0).Value, "0.00"), 11) & Space(5) & "SRATE : " & Format(Val(DgdEst.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT       WAST    MC/HM/OTH         AMOUNT")
            PrintLine(1, "----------------------------------------------")
            Dim K As Integer = 0
            ' The loop stops at RowCount - 2, so the grid's last row is never printed. This first
            ' pass handles only rows whose RecIss is I.
            For K = 0 To DgdEst.RowCount - 2
                ' Advance keeps the first non-blank OrderNo and NoLines the first non-zero Advance
                ' amount. Both are read from any row, before the RecIss test.
                If Trim(Advance) = "" Then Advance = DgdEst.Item("OrderNo", K).Value & ""
                If Val(NoLines) = 0 Then NoLines = Val(DgdEst.Item("Advance", K).Value & "")
                If UCase(Trim(DgdEst.Item("RecIss", K).Value & "")) = "I" Then
                    ' Rows that share a StoneLine form one group. When StoneLine changes while a
                    ' group is open (Cnt non-zero), the open group's summary line is printed: tag
                    ' id, pieces, tag type and the summed amount in ItemPc. Cnt starts at 0, so
                    ' the first row never triggers this.
                    If Val(DgdEst.Item("StoneLine", K).Value & "") <> Cnt And Cnt <> 0 Then
                        TextLine(0) = LSet(Stone_Det, 17)
                        TextLine(1) = RSet(PieceNo, 9)
                        TextLine(2) = RSet(TagTypeStr, 9)
                        TextLine(3) = RSet(Format(Val(ItemPc), "0.00"), 11)
                        PrintLine(1, TextLine(0) & TextLine(1) & TextLine(2) & TextLine(3))
                        ' DGTagDetStr still holds the previous row's Remarks at this point, so the
                        ' remarks printed belong to the last row of the closing group.
                        If Trim(DGTagDetStr) <> "" Then PrintLine(1, Trim(DGTagDetStr))
                        Stone_Det = "" : PieceNo = 0 : TagTypeStr = "" : ItemPc = 0
                    End If
                    DGTagDetStr = DgdEst.Item("Remarks", K).Value & ""
                    ' A blank StoneCalc marks the metal line. It sets the group's tag id, tag type
                    ' and pieces, and prints two lines: the name with @rate, then weight, wastage,
                    ' charges and amount.
                    If Trim(DgdEst.Item("StoneCalc", K).Value & "") = "" Then
                        TextLine(0) = LSet(DgdEst.Item("ItemName", K).Value & "", 29)
                        TextLine(1) = LSet(("@" & DgdEst.Item("Rate", K).Value) & "", 10)
                        Stone_Det = Trim(DgdEst.Item("TagId", K).Value & "") : TagTypeStr = Trim(DgdEst.Item("TagTypeName", K).Value & "") : PieceNo = Val(DgdEst.Item("Pieces", K).Value & "")
                        ' Pieces and gross weight are added to the sales totals only on metal
                        ' lines; stone lines add their amounts but no weight or pieces.
                        TagTotQty = TagTotQty + PieceNo : ItemGrs = ItemGrs + Val(DgdEst.Item("GrsWeight", K).Value & "")
                        PrintLine(1, TextLine(0) & TextLine(1))
                        TextLine(0) = RSet("", 8)
                        TextLine(1) = RSet(IIf(Val(DgdEst.Item("GrsWeight", K).Value & "") = 0, "", Format(Val(DgdEst.Item("GrsWeight", K).Value & ""), "0.000")), 9)
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            ' For these codes the wastage column always shows the Wastage weight.
                            ' For other codes a non-zero WasPer is shown instead, as a percentage.
                            TextLine(2) = RSet(IIf(Val(DgdEst.Item("Wastage", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Wastage", K).Value & ""), "0.000")), 9)
                        Else
                            If Val(DgdEst.Item("WasPer", K).Value & "") <> 0 Then TextLine(2) = RSet((DgdEst.Item("WasPer", K).Value) & "%", 9) Else TextLine(2) = RSet(IIf(Val(DgdEst.Item("Wastage", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Wastage", K).Value & ""), "0.000")), 9)
                        End If
                        ' The MC/HM/OTH column is Making + HM + OTHERS rounded to whole units, and
                        ' is blank when the sum is zero. For example, Making 500, HM 45 and OTHERS
                        ' 0 print 545.
                        TextLine(3) = RSet(IIf(Val(DgdEst.Item("Making", K).Value & "") + Val(DgdEst.Item("HM", K).Value & "") + Val(DgdEst.Item("OTHERS", K).Value & "") = 0, "", Format((Val(DgdEst.Item("Making", K).Value & "") + Val(DgdEst.Item("HM", K).Value & "") + Val(DgdEst.Item("OTHERS", K).Value & "")), "0")), 8)
                        ' The metal amount leaves out StoneAmt and DiamondAmt, because those
                        ' appear on their own stone lines and are added separately. For example,
                        ' Amount 12000, StoneAmt 1500 and DiamondAmt 0 print 10500.00.
                        TextLine(4) = RSet(IIf(Val(DgdEst.Item("Amount", K).Value & "") - Val(DgdEst.Item("StoneAmt", K).Value & "") - Val(DgdEst.Item("DiamondAmt", K).Value & "") = 0, "", Format((Val(DgdEst.Item("Amount", K).Value & "") - Val(DgdEst.Item("StoneAmt", K).Value & "") - Val(DgdEst.Item("DiamondAmt", K).Value & "")), "0.00")), 11)
                        PrintLine(1, TextLine(1) & TextLine(2) & TextLine(3) & TextLine(4))
                        ' The less and net weight line appears only when LESSWEIGHT is positive.
                        If Val(DgdEst.Item("LESSWEIGHT", K).Value & "") > 0 Then
                            PrintLine(1, "Less Wt : " & Format(Val(DgdEst.Item("LESSWEIGHT", K).Value & ""), "0.000") & "  Net Wt : " & Format(Val(DgdEst.Item("NETWEIGHT", K).Value & ""), "0.000"))
                        End If
                    ElseIf Trim(DgdEst.Item("StoneCalc", K).Value & "") = "P" Then
                        TextLine(0) = LSet(DgdEst.Item("ItemName", K).Value & "", 9)
                        TextLine(1) = RSet(IIf(Val(DgdEst.Item("Pieces", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Pieces", K).Value & ""), "0.0")), 9)
                        TextLine(2) = RSet(IIf(Val(DgdEst.Item("Rate", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Rate", K).Value & ""), "0")), 8)
                        TextLine(4) = RSet(IIf(Val(DgdEst.Item("Amount", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Amount", K).Value & ""), "0.00")), 11)
                        PrintLine(1, TextLine(0) & TextLine(1) & TextLine(2) & TextLine(4))
                    ElseIf Trim(DgdEst.Item("StoneCalc", K).Value & "") = "C" Then
                        TextLine(0) = LSet(DgdEst.Item("ItemName", K).Value & "", 9)
                        TextLine(1) = RSet(IIf(Val(DgdEst.Item("DiaWtCt", K).Value & "") = 0, "", "C" & Format(Val(DgdEst.Item("DiaWtCt", K).Value & ""), "0.000")), 9)
                        TextLine(2) = RSet(IIf(Val(DgdEst.Item("Rate", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Rate", K).Value & ""), "0")), 8)
                        TextLine(4) = RSet(IIf(Val(DgdEst.Item("Amount", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Amount", K).Value & ""), "0.00")), 11)
                        PrintLine(1, TextLine(0) & TextLine(1) & TextLine(2) & TextLine(4))
                    ElseIf Trim(DgdEst.Item("StoneCalc", K).Value & "") = "G" Then
                        TextLine(0) = LSet(DgdEst.Item("ItemName", K).Value & "", 9)
                        TextLine(1) = RSet(IIf(Val(DgdEst.Item("stnwt", K).Value & "") = 0, "", "G" & Format(Val(DgdEst.Item("stnwt", K).Value & ""), "0.000")), 9)
                        TextLine(2) = RSet(IIf(Val(DgdEst.Item("Rate", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Rate", K).Value & ""), "0")), 8)
                        TextLine(4) = RSet(IIf(Val(DgdEst.Item("Amount", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Amount", K).Value & ""), "0.00")), 11)
                        PrintLine(1, TextLine(0) & TextLine(1) & TextLine(2) & TextLine(4))
                    End If
                    ' Amounts are summed from the formatted text in TextLine(4), not from the
                    ' cell; a zero amount was printed blank and adds 0. ItemPc is the group
                    ' subtotal and ItemTot the sales total. For example, a metal line of 10500.00
                    ' followed by a stone line of 1500.00 in the same group gives ItemPc 12000.
                    ItemPc = Val(ItemPc) + Val(TextLine(4)) : ItemTot = Val(ItemTot) + Val(TextLine(4))
                    ' Cnt records this row's StoneLine so that the next row can detect a change of
                    ' group.
                    ItemTax = Val(ItemTax) + Val(DgdEst.Item("Tax", K).Value & "") : Cnt = Val(DgdEst.Item("StoneLine", K).Value & "")
                End If
            Next
            ' The last open group has no following row to trigger a break, so it is flushed here
            ' after the loop. The If skips it when nothing was collected.
            TextLine(0) = LSet(Stone_Det, 17) : TextLine(1) = RSet(PieceNo, 9) : TextLine(2) = RSet(TagTypeStr, 9) : TextLine(3) = RSet(Format(Val(ItemPc), "0.00"), 11)
            If Val(ItemPc) <> 0 Or Val(PieceNo) <> 0 Or Trim(TagTypeStr) <> "" Or Trim(Stone_Det) <> "" Then
                PrintLine(1, TextLine(0) & TextLine(1) & TextLine(2) & TextLine(3)) : If Trim(DGTagDetStr) <> "" Then PrintLine(1, Trim(DGTagDetStr))
                PrintLine(1, "----------------------------------------------")
            End If
            Stone_Det = "" : PieceNo = 0 : TagTypeStr = "" : ItemPc = 0
            ' The sales total line shows the gross weight, or the word Total when there is none,
            ' then total pieces and ItemTot. It is printed only when one of these is non-zero.
            TextLine(0) = RSet(IIf(Val(ItemGrs) = 0, "Total", Format(Val(ItemGrs), "0.000")), 9)
            TextLine(1) = RSet(TagTotQty, 17) : TextLine(3) = RSet(Format(Val(ItemTot), "0.00"), 20)
            If Val(ItemGrs) <> 0 Or Val(TagTotQty) <> 0 Or Trim(ItemTot) <> 0 Then PrintLine(1, TextLine(0) & TextLine(1) & TextLine(3))
            ' The CGST/SGST label is fixed text, and the amount is the summed Tax column rather
            ' than a value worked out from the rates. The line after the rule adds tax to ItemTot,
            ' so 12000 plus 360 prints 12360.00.
            If Val(ItemTax) <> 0 Then
                TextLine(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                TextLine(1) = RSet("", 1)
                TextLine(3) = RSet(Format(ItemTax, "0.00"), 20)
                PrintLine(1, TextLine(0) & TextLine(1) & TextLine(3))
                TextLine(0) = LSet("", 17)
                TextLine(1) = RSet("", 9)
                TextLine(3) = RSet(Format((ItemTax + Val(ItemTot)), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, TextLine(0) & TextLine(1) & TextLine(3))
            End If
            ' Cnt and DGTagDetStr are reset so the purchase pass starts with no open group.
            ' Without this, the first R row could flush an empty summary carrying the sales
            ' remarks.
            DGTagDetStr = "" : Cnt = 0
            ' The second pass over the same rows prints the RecIss R rows with the same grouping.
            ' It uses the Pur variables and TagTotAmt and PrTotTax.
            For K = 0 To DgdEst.RowCount - 2
                If UCase(Trim(DgdEst.Item("RecIss", K).Value & "")) = "R" Then
                    ' The PURCHASE heading is printed when sales amounts exist and no purchase
                    ' amount has been summed yet, so it sits above the purchase lines. With no
                    ' sales, purchase lines appear under the top heading.
                    If Val(ItemTot) <> 0 And TagTotAmt = 0 Then
                        PrintLine(1, "") : PrintLine(1, "PURCHASE")
                        PrintLine(1, "----------------------------------------------")
                        PrintLine(1, "DESC/WT       WAST    MC/HM/OTH         AMOUNT")
                        PrintLine(1, "----------------------------------------------")
                    End If
                    If Val(DgdEst.Item("StoneLine", K).Value & "") <> Cnt And Cnt <> 0 Then
                        TextLine(0) = LSet(PurStoneDet, 17) : TextLine(1) = RSet(PurPieceNo, 9) : TextLine(2) = RSet(PurTagTypeStr, 9) : TextLine(3) = RSet(Format(Val(PurPc), "0.00"), 11)
                        PrintLine(1, TextLine(0) & TextLine(1) & TextLine(2) & TextLine(3)) : If Trim(DGTagDetStr) <> "" Then PrintLine(1, Trim(DGTagDetStr))
                        PurStoneDet = "" : PurPieceNo = 0 : PurTagTypeStr = "" : PurPc = 0
                    End If
                    DGTagDetStr = DgdEst.Item("Remarks", K).Value & ""
                    If Trim(DgdEst.Item("StoneCalc", K).Value & "") = "" Then
                        TextLine(0) = LSet(DgdEst.Item("ItemName", K).Value & "", 29)
                        TextLine(1) = LSet(("@" & DgdEst.Item("Rate", K).Value) & "", 10)
                        ' Purchase groups show Purity with a % sign in the place where sales
                        ' groups show the tag type name.
                        PurStoneDet = Trim(DgdEst.Item("TagId", K).Value & "") : PurTagTypeStr = Trim(DgdEst.Item("Purity", K).Value & "%") : PurPieceNo = Val(DgdEst.Item("Pieces", K).Value & "")
                        PurTotQty = PurTotQty + PurPieceNo : PrTotGrs = PrTotGrs + Val(DgdEst.Item("GrsWeight", K).Value & "")
                        PrintLine(1, TextLine(0) & TextLine(1))
                        TextLine(0) = RSet("", 8)
                        TextLine(1) = RSet(IIf(Val(DgdEst.Item("GrsWeight", K).Value & "") = 0, "", Format(Val(DgdEst.Item("GrsWeight", K).Value & ""), "0.000")), 9)
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            TextLine(2) = RSet(IIf(Val(DgdEst.Item("Wastage", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Wastage", K).Value & ""), "0.000")), 9)
                            ' For these codes, a purchase line with no wastage shows LESSWEIGHT in
                            ' the wastage column instead.
                            If Trim(TextLine(2)) = "" Then TextLine(2) = RSet(IIf(Val(DgdEst.Item("LESSWEIGHT", K).Value & "") = 0, "", Format(Val(DgdEst.Item("LESSWEIGHT", K).Value & ""), "0.000")), 9)
                        Else
                            If Val(DgdEst.Item("WasPer", K).Value & "") <> 0 Then TextLine(2) = RSet(DgdEst.Item("WasPer", K).Value & "%", 9) Else TextLine(2) = RSet(IIf(Val(DgdEst.Item("Wastage", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Wastage", K).Value & ""), "0.000")), 9)
                        End If
                        TextLine(3) = RSet(IIf(Val(DgdEst.Item("Making", K).Value & "") + Val(DgdEst.Item("HM", K).Value & "") + Val(DgdEst.Item("OTHERS", K).Value & "") = 0, "", Format((Val(DgdEst.Item("Making", K).Value & "") + Val(DgdEst.Item("HM", K).Value & "") + Val(DgdEst.Item("OTHERS", K).Value & "")), "0")), 8)
                        TextLine(4) = RSet(IIf(Val(DgdEst.Item("Amount", K).Value & "") - Val(DgdEst.Item("StoneAmt", K).Value & "") - Val(DgdEst.Item("DiamondAmt", K).Value & "") = 0, "", Format((Val(DgdEst.Item("Amount", K).Value & "") - Val(DgdEst.Item("StoneAmt", K).Value & "") - Val(DgdEst.Item("DiamondAmt", K).Value & "")), "0.00")), 11)
                        PrintLine(1, TextLine(1) & TextLine(2) & TextLine(3) & TextLine(4))
                    ElseIf Trim(DgdEst.Item("StoneCalc", K).Value & "") = "P" Then
                        TextLine(0) = LSet(DgdEst.Item("ItemName", K).Value & "", 9)
                        TextLine(1) = RSet(IIf(Val(DgdEst.Item("Pieces", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Pieces", K).Value & ""), "0.0")), 9)
                        TextLine(2) = RSet(IIf(Val(DgdEst.Item("Rate", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Rate", K).Value & ""), "0")), 8)
                        TextLine(4) = RSet(IIf(Val(DgdEst.Item("Amount", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Amount", K).Value & ""), "0.00")), 11)
                        PrintLine(1, TextLine(0) & TextLine(1) & TextLine(2) & TextLine(4))
                    ElseIf Trim(DgdEst.Item("StoneCalc", K).Value & "") = "C" Then
                        TextLine(0) = LSet(DgdEst.Item("ItemName", K).Value & "", 9)
                        TextLine(1) = RSet(IIf(Val(DgdEst.Item("DiaWtCt", K).Value & "") = 0, "", "C" & Format(Val(DgdEst.Item("DiaWtCt", K).Value & ""), "0.000")), 9)
                        TextLine(2) = RSet(IIf(Val(DgdEst.Item("Rate", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Rate", K).Value & ""), "0")), 8)
                        TextLine(4) = RSet(IIf(Val(DgdEst.Item("Amount", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Amount", K).Value & ""), "0.00")), 11)
                        PrintLine(1, TextLine(0) & TextLine(1) & TextLine(2) & TextLine(4))
                    ElseIf Trim(DgdEst.Item("StoneCalc", K).Value & "") = "G" Then
                        TextLine(0) = LSet(DgdEst.Item("ItemName", K).Value & "", 9)
                        TextLine(1) = RSet(IIf(Val(DgdEst.Item("StnWt", K).Value & "") = 0, "", "G" & Format(Val(DgdEst.Item("StnWt", K).Value & ""), "0.000")), 9)
                        TextLine(2) = RSet(IIf(Val(DgdEst.Item("Rate", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Rate", K).Value & ""), "0")), 8)
                        TextLine(4) = RSet(IIf(Val(DgdEst.Item("Amount", K).Value & "") = 0, "", Format(Val(DgdEst.Item("Amount", K).Value & ""), "0.00")), 11)
                        PrintLine(1, TextLine(0) & TextLine(1) & TextLine(2) & TextLine(4))
                    End If
                    ' Summing works as in the sales pass and reads the printed text. PurPc is the
                    ' group subtotal and TagTotAmt the purchase total.
                    PurPc = Val(PurPc) + Val(TextLine(4)) : TagTotAmt = Val(TagTotAmt) + Val(TextLine(4))
                    PrTotTax = Val(PrTotTax) + Val(DgdEst.Item("Tax", K).Value & "") : Cnt = Val(DgdEst.Item("StoneLine", K).Value & "")
                End If
            Next
            ' Flushes the last purchase group, as is done after the sales loop.
            TextLine(0) = LSet(PurStoneDet, 17) : TextLine(1) = RSet(PurPieceNo, 9) : TextLine(2) = RSet(PurTagTypeStr, 9) : TextLine(3) = RSet(Format(Val(PurPc), "0.00"), 11)
            If Val(PurPc) <> 0 Or Val(PurPieceNo) <> 0 Or Trim(PurTagTypeStr) <> "" Or Trim(PurStoneDet) <> "" Then
                PrintLine(1, TextLine(0) & TextLine(1) & TextLine(2) & TextLine(3)) : If Trim(DGTagDetStr) <> "" Then PrintLine(1, Trim(DGTagDetStr))
                PrintLine(1, "----------------------------------------------")
            End If
            PurStoneDet = "" : PurPieceNo = 0 : PurTagTypeStr = "" : PurPc = 0
            TextLine(0) = LSet("Total", 8)
            ' The purchase total line mirrors the sales one, using PrTotGrs, PurTotQty and
            ' TagTotAmt.
            TextLine(0) = RSet(IIf(Val(PrTotGrs) = 0, "Total", Format(Val(PrTotGrs), "0.000")), 9)
            TextLine(1) = RSet(PurTotQty, 17) : TextLine(3) = RSet(Format(Val(TagTotAmt), "0.00"), 20)
            If Val(PrTotGrs) <> 0 Or Val(PurTotQty) <> 0 Or Trim(TagTotAmt) <> 0 Then PrintLine(1, TextLine(0) & TextLine(1) & TextLine(3))
            ' The purchase tax uses the same fixed label. Its amount is PrTotTax, and the line
            ' after the rule shows PrTotTax plus TagTotAmt.
            If Val(PrTotTax) <> 0 Then
                TextLine(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                TextLine(1) = RSet("", 1)
                TextLine(3) = RSet(Format(PrTotTax, "0.00"), 20)
                PrintLine(1, TextLine(0) & TextLine(1) & TextLine(3))
                TextLine(0) = LSet("", 17)
                TextLine(1) = RSet("", 9)
                TextLine(3) = RSet(Format((PrTotTax + Val(TagTotAmt)), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, TextLine(0) & TextLine(1) & TextLine(3))
            End If
            ' BALANCE appears only when both sales and purchase amounts exist. It is sales with
            ' tax minus purchase with tax, so 12360 - 6000 prints 6360.00.
            If Val(TagTotAmt) <> 0 And Val(ItemTot) <> 0 Then
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "")
                PrintLine(1, "")
                TextLine(0) = LSet("BALANCE", 17)
                TextLine(1) = RSet("", 9)
                TextLine(3) = RSet(Format((Val(Val(ItemTax) + Val(ItemTot)) - Val(PrTotTax + Val(TagTotAmt))), "0.00"), 20)
                PrintLine(1, TextLine(0) & TextLine(1) & TextLine(3))
            End If
            ' The text taken from OrderNo is the label and NoLines is the amount; the amount is
            ' left blank when NoLines is zero.
            If Trim(Advance) <> "" Then
                PrintLine(1, "----------------------------------------------")
                TextLine(0) = LSet(Trim(Advance), 17)
                TextLine(1) = RSet("", 9)
                TextLine(3) = RSet(IIf(Val(NoLines) = 0, "", Format(Val(NoLines), "0.00")), 20)
                PrintLine(1, TextLine(0) & TextLine(1) & TextLine(3))
            End If
            ' Remaining also subtracts NoLines, so 12360 - 6000 - 2000 prints 4360.00. It is
            ' printed whenever NoLines is non-zero, even when there are no purchase rows.
            If Val(NoLines) <> 0 Then
                PrintLine(1, "----------------------------------------------")
                TextLine(0) = LSet("Remaining", 17)
                TextLine(1) = RSet("", 9)
                TextLine(3) = RSet(Format((Val(Val(ItemTax) + Val(ItemTot)) - Val(PrTotTax + Val(TagTotAmt) + Val(NoLines))), "0.00"), 20)
                PrintLine(1, TextLine(0) & TextLine(1) & TextLine(3))
            End If
            PrintLine(1, "----------------------------------------------")
            ' The footer comes from row 0: the estimate number, then UpStaff and Node_ID.
            PrintLine(1, "[EstNo-" & Trim(DgdEst.Item("EstNo", 0).Value & "") & "]" & "    " & "[Det-" & Trim(DgdEst.Item("UpStaff", 0).Value & "") & "-" & Trim(DgdEst.Item("Node_ID", 0).Value & "") & "]")
            PrintLine(1, "")
            PrintLine(1, "")
            ' Fixed control lines end the printed estimate; the same block also ends the address
            ' slip below.
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
            PrintLine(1, Chr(27) & "i")
            ' The address slip is offered only for these four codes. Answering No skips it
            ' completely.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                If MsgBox("Are You Customer Address Slip Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Rajan") = MsgBoxResult.Yes Then
                    ' A zero or blank CusCode skips to label 10 and prints the blank form. A code
                    ' with no customer row does the same through the GoTo 10 below.
                    If Val(DgdEst.Item("CusCode", 0).Value & "") <> 0 Then
                        ' CusCode goes through Val, so the query always receives a number.
                        DRAGENT = SKDATA("Select * from customer with (nolock) where CusCode=" & Val(DgdEst.Item("CusCode", 0).Value & ""), MainCon)
                        If DRAGENT.Read Then
                            PrintLine(1, "")
                            PrintLine(1, "")
                            PrintLine(1, "Cus.ID    :" & Trim(DRAGENT!Oper_SHName & ""))
                            PrintLine(1, "")
                            PrintLine(1, "Cus.Name  :" & Trim(DRAGENT!CusName & ""))
                            PrintLine(1, "")
                            PrintLine(1, "D/o  W/o  :" & Trim(DRAGENT!Sof & ""))
                            PrintLine(1, "")
                            PrintLine(1, "C/o       :" & Trim(DRAGENT!Cof & ""))
                            PrintLine(1, "")
                            PrintLine(1, "Address   :" & Trim(DRAGENT!Add1 & ""))
                            PrintLine(1, "")
                            PrintLine(1, "Street    :" & Trim(DRAGENT!Add3 & ""))
                            PrintLine(1, "")
                            PrintLine(1, "Landmark  :" & Trim(DRAGENT!Add2 & ""))
                            PrintLine(1, "")
                            PrintLine(1, "City Name :" & Trim(DRAGENT!City & "") & " " & Trim(DRAGENT!PinCode & ""))
                            PrintLine(1, "")
                            PrintLine(1, "Mobile No1:" & Trim(DRAGENT!Cell & ""))
                            PrintLine(1, "")
                            PrintLine(1, "Mobile No2:" & Trim(DRAGENT!Phone & ""))
                            PrintLine(1, "")
                            Dim M As Integer = 0, WedDat As String = ""
                            ' Occupation and wedding date come from the first CustomerDetails row
                            ' marked PERSON whose de value is not Y. With no such row, Occupation
                            ' prints empty and the anniversary line stays blank.
                            DRAGENT = SKDATA("Select * from CustomerDetails Where CusCode=" & Val(DgdEst.Item("CusCode", 0).Value & "") & " " & "and isnull(de,'')<>'Y' and isnull(Person,'')='PERSON' ", MainCon)
                            If DRAGENT.Read Then
                                PrintLine(1, "Occupation:" & Trim(DRAGENT!Occupation & ""))
                                PrintLine(1, "")
                                If Trim(DRAGENT!WeddingDate & "") <> "" Then WedDat = Format(DRAGENT!WeddingDate, "dd/MMM/yyyy")
                            Else
                                PrintLine(1, "Occupation:")
                                PrintLine(1, "")
                            End If
                            M = 0
                            ' Lists every CustomerDetails row for this customer that has a date of
                            ' birth, numbered from 1. The heading prints only once, on the first
                            ' row.
                            DRAGENT = SKDATA("Select * from CustomerDetails Where CusCode=" & Val(DgdEst.Item("CusCode", 0).Value & "") & " " & "and isnull(de,'')<>'Y' and isnull(DateOfBirth,'')<>'' ", MainCon)
                            While DRAGENT.Read
                                M = M + 1
                                If M = 1 Then PrintLine(1, "D.of.Birth: ") : PrintLine(1, "-----------")
                                ' Padding the number to 2 characters and the name to 30 keeps the
                                ' dates in one column.
                                PrintLine(1, LSet(M, 2) & ". " & LSet(Trim(DRAGENT!PersonName & ""), 30) & " " & Format(DRAGENT!DateOfBirth, "dd/MMM/yyyy"))
                                PrintLine(1, "")
                            End While
                            ' Pads the list to four numbered slots. None found prints four empty
                            ' slots, and two found adds empty slots 3 and 4. Five or more are all
                            ' printed with no padding.
                            If M = 0 Then
                                PrintLine(1, "D.of.Birth: 1.") : PrintLine(1, "") : PrintLine(1, "            2.") : PrintLine(1, "") : PrintLine(1, "            3.") : PrintLine(1, "") : PrintLine(1, "            4.") : PrintLine(1, "")
                            ElseIf M < 4 Then
                                For K = M + 1 To 4
                                    PrintLine(1, LSet(K, 2) & ". ")
                                    PrintLine(1, "")
                                Next
                            End If
                            If Trim(WedDat) <> "" Then
                                PrintLine(1, "D.of.Anniversary : " & WedDat)
                                PrintLine(1, "")
                            Else
                                PrintLine(1, "D.of.Anniversary :")
                                PrintLine(1, "")
                            End If
                            PrintLine(1, "")
                            PrintLine(1, "")
                            PrintLine(1, "----------------------------------------------")
                            PrintLine(1, "      G             S             C")
                            PrintLine(1, "----------------------------------------------")
                            PrintLine(1, "")
                            PrintLine(1, "")
                            PrintLine(1, "Gift Card")
                            PrintLine(1, "")
                            PrintLine(1, "S - Link")
                            PrintLine(1, "")
                            PrintLine(1, "Staff")
                        Else
                            GoTo 10
                        End If
                        ' After a filled slip, control jumps past the blank form to the shared
                        ' ending at label 9.
                        GoTo 9
                    End If
10:                 PrintLine(1, "")
                    PrintLine(1, "")
                    PrintLine(1, "Cus.ID    :")
                    PrintLine(1, "")
                    PrintLine(1, "Cus.Name  :")
                    PrintLine(1, "")
                    PrintLine(1, "D/o  W/o  :")
                    PrintLine(1, "")
                    PrintLine(1, "C/o       :")
                    PrintLine(1, "")
                    PrintLine(1, "Address   :")
                    PrintLine(1, "")
                    PrintLine(1, "Street    :")
                    PrintLine(1, "")
                    PrintLine(1, "Landmark  :")
                    PrintLine(1, "")
                    PrintLine(1, "City Name :")
                    PrintLine(1, "")
                    PrintLine(1, "Mobile No1:")
                    PrintLine(1, "")
                    PrintLine(1, "Mobile No2:")
                    PrintLine(1, "")
                    PrintLine(1, "Occupation:")
                    PrintLine(1, "")
                    PrintLine(1, "D.of.Birth: 1.")
                    PrintLine(1, "")
                    PrintLine(1, "            2.")
                    PrintLine(1, "")
                    PrintLine(1, "            3.")
                    PrintLine(1, "")
                    PrintLine(1, "            4.")
                    PrintLine(1, "")
                    PrintLine(1, "D.of.Anniversary :")
                    PrintLine(1, "")
                    PrintLine(1, "")
                    PrintLine(1, "")
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "      G             S             C")
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "")
                    PrintLine(1, "")
                    PrintLine(1, "Gift Card")
                    PrintLine(1, "")
                    PrintLine(1, "S - Link")
                    PrintLine(1, "")
                    PrintLine(1, "Staff")
9:                  PrintLine(1, "")
                    PrintLine(1, "")
                    PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
                    PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
                    PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
                    PrintLine(1, Chr(27) & "! " & " " & Chr(27) & "!" & Chr(2))
                    PrintLine(1, Chr(27) & "i")
                End If
            End If
            Catch
                FileClose(1)
                Throw
            End Try
            ' EstPrint.txt is closed before the batch file that reads it is run.
            FileClose(1)
            ' The batch file is written only when it is missing, so an existing EstimatePrint.Bat
            ' is run unchanged. It types EstPrint.txt to the Prn device.
            If Dir(SKCurDir & "\EstimatePrint.Bat") = "" Then
                FileOpen(1, SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type """ & SKCurDir & "\EstPrint.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell starts the batch minimized and returns without waiting for it to finish.
            Shell("""" & SKCurDir & "\EstimatePrint.Bat""", AppWinStyle.MinimizedFocus)
            DgdEst = Nothing
        End If
    End Sub
#End Region
End Class
