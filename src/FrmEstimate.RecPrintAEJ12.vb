' Builds a plain-text estimate slip from the rows of DataSalView and sends it to the printer
' through a batch file. It makes two passes over the grid. The first prints issue rows (RecIss
' "I") with their metal, hallmark, other-charge and stone lines, group subtotals, totals and GST.
' The second prints receipt rows (RecIss "R") as a purchase section with its own totals and tax.
' It then prints the balance, advance and remaining amounts and a footer, writes everything to
' EstPrint.txt, and runs EstimatePrint.Bat once for each copy the user asks for.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All running totals are locals, so each call starts from zero. Row grouping depends on
    ''' NoofLines carrying the previous row's StoneLine value from one iteration to the next.
    ''' </summary>
    Private Sub RecPrintAEJ12()
        Dim NoofLines As Integer
        Dim TagNo As String
        TagNo = ""
        NoofLines = 0
        Dim W_AEJ As Boolean = False
        Dim W_Remark As String
        Dim nn As Double = 0
        Dim TotGwt As Double
        Dim copy As Integer
        Dim W_OldTotGst As Double
        Dim W_PsWt As Double
        Dim W_PsWtTot As Double
        Dim W_BillType As String = ""
        Dim W_GPcs As Double
        Dim W_TotGpcs As Double

        Dim Wast As Boolean
        ' The user is asked on every call, before any output is written; answering Yes makes the
        ' metal lines show wastage folded into a per-gram making rate instead of a separate
        ' wastage column.
        Wast = MsgBox("Wastage Convert to MC", vbYesNo + vbQuestion, "R.Anbarasan") = MsgBoxResult.Yes
        If Wast Then W_AEJ = True


        With DataSalView
            Dim W_StkRef() As String
            ' Scratch columns that are reassigned for each printed line; only indexes 0 to 4 are
            ' used, and a column may still hold a value from an earlier line unless it is set
            ' again.
            ReDim W_StkRef(10)
            Dim W_TagId As String
            W_TagId = ""
            Dim W_ItemDesc As String
            W_ItemDesc = ""
            W_Remark = ""
            Dim W_Tagtype As String
            W_Tagtype = ""
            Dim W_sluperc As String
            W_sluperc = ""
            Dim W_ItemDet As String
            W_ItemDet = ""
            Dim W_SalesPcs As Double
            W_SalesPcs = 0
            W_GPcs = 0
            Dim W_TotalPcs As Double
            W_TotalPcs = 0
            W_TotGpcs = 0
            W_PsWtTot = 0
            W_PsWt = 0
            Dim W_AmtPsTot As Double
            W_AmtPsTot = 0
            Dim W_TotalAmt As Double
            W_TotalAmt = 0
            Dim W_TotalPurchGst As Double
            W_TotalPurchGst = 0
            Dim W_BalTotGwt As Double
            W_BalTotGwt = 0
            Dim W_ToTAmts As Double
            W_ToTAmts = 0
            Dim W_BalGrs As Double
            W_BalGrs = 0
            Dim W_TotalGwt As Double
            W_TotalGwt = 0
            Dim W_TotalNwt As Double
            W_TotalNwt = 0
            TotGwt = 0
            Dim W_sn As Double
            W_sn = 0
            Dim W_AmtOnlytot As Double
            W_AmtOnlytot = 0
            Dim W_TotNwt As Double
            W_TotNwt = 0

            Dim w_grsnoalo As Integer
            ' File number 1 stays open for every PrintLine below and is released in the Finally
            ' block; the file is overwritten on each call.
            FileOpen(1, SKCurDir + "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' The Try/Finally makes sure file number 1 is closed even if reading or formatting a
            ' grid cell throws, so the batch step and later calls can open it again.
            Try


            ' The slip title comes from BillType in the first row only; every branch prints the
            ' same date and rate lines and differs in title and column captions. EXR uses the same
            ' title as PUR.
            If UCase(Trim(.Item("BillType", 0).Value & "")) = "PU" Then

                PrintLine(1, (Chr(27) & "! ") + Space(2) + "WORN_OUT ESTIMATE" + (Chr(27) & "!") + (Chr(1)))
                PrintLine(1, "")
                PrintLine(1, "DATE : " + Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") + Space(9) + "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " + LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) + "  SILVER : " + Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "SR" Then
                PrintLine(1, (Chr(27) & "! ") + Space(2) + "SALES RETURN ESTIMATE" + (Chr(27) & "!") + (Chr(1)))
                PrintLine(1, "")
                PrintLine(1, "DATE : " + Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") + Space(9) + "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " + LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) + "  SILVER : " + Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")

            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "PUR" Then

                PrintLine(1, (Chr(27) & "! ") + Space(2) + "PURCHASE ESTIMATE" + (Chr(27) & "!") + (Chr(1)))
                PrintLine(1, "")
                PrintLine(1, "DATE : " + Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") + Space(9) + "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " + LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) + "  SILVER : " + Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(.Item("BillType", 0).Value & "")) = "EXR" Then


                PrintLine(1, (Chr(27) & "! ") + Space(2) + "PURCHASE ESTIMATE" + (Chr(27) & "!") + (Chr(1)))
                PrintLine(1, "")
                PrintLine(1, "DATE : " + Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") + Space(9) + "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " + LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) + "  SILVER : " + Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                PrintLine(1, "----------------------------------------------")

            Else
                ' The title is centred on 17 minus half its length, so the 13-character title
                ' gives 10.5, which Format rounds to a whole count of spaces. The printer escape
                ' sequences around it switch the print mode for the title and back.
                W_BillType = "ESTIMATE SLIP"
                PrintLine(1, Space(Format((17 - (Len(Trim(W_BillType)) / 2)), "0")) + (Chr(27) & "! ") + Trim(W_BillType) + (Chr(27) & "!") + (Chr(2)))
                PrintLine(1, "")
                PrintLine(1, "DATE : " + Format(.Item("EstDate", 0).Value, "dd/MMM/yyyy") + Space(9) + "TIME   : " & .Item("UpTime", 0).Value)
                PrintLine(1, "RATE : GOLD : " + LSet(Format(.Item("GRATE", 0).Value, "0.00"), 11) + "  SILVER : " + Format(Val(.Item("SRATE", 0).Value), "0.00"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DESC/WT               WAST  MC/HM/OTH   AMOUNT")
                PrintLine(1, "----------------------------------------------")
            End If
            ' The upper bound stops at RowCount - 2, so the last grid row is never read.
            For w_grsnoalo = 0 To .RowCount - 2
                ' The order number and the advance come from the first row that has a non-empty or
                ' non-zero value, whether that row is an issue or a receipt. They are printed near
                ' the end of the slip.
                If Trim(W_ItemDet) = "" Then W_ItemDet = .Item("OrderNo", w_grsnoalo).Value & ""
                If Val(W_sn) = 0 Then W_sn = Val(.Item("Advance", w_grsnoalo).Value & "")
                If UCase(Trim(.Item("RecIss", w_grsnoalo).Value & "")) = "I" Then
                    ' A change in StoneLine closes the previous group. For StoneLine values 1, 1,
                    ' 2, the third row prints the subtotal for group 1. NoofLines is zero on the
                    ' first row, so nothing is printed then.
                    If Not (Val(.Item("StoneLine", w_grsnoalo).Value & "") = NoofLines) And NoofLines <> 0 Then
                        W_StkRef(0) = LSet(W_TagId, 17)
                        W_StkRef(1) = RSet(W_SalesPcs, 9)
                        W_StkRef(2) = LSet(" Pcs", 9)
                        W_StkRef(3) = RSet(Format(Val(W_AmtPsTot), "0.00"), 11)
                        PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(3))
                        If Val(W_PsWtTot) > 0 Then
                            PrintLine(1, "[PS] " + Format(Val(W_PsWtTot), "0.000"))
                        End If
                        ' The subtotal fields are cleared, but TagNo still holds the previous
                        ' group's value, so the [E-...] marker belongs to the group just closed.
                        ' TagNo is only updated after this block.
                        W_TagId = ""
                        W_SalesPcs = 0
                        W_Tagtype = ""
                        W_AmtPsTot = 0
                        PrintLine(1, "[E-" + TagNo + "]")

                        PrintLine(1, "")
                    End If
                    W_Remark = .Item("Remarks", w_grsnoalo).Value & ""
                    ' TagNo is set for each issue row, so the marker printed when a group closes
                    ' uses the last row of that group.
                    TagNo = Trim(.Item("SalesSHName", w_grsnoalo).Value & "")

                    ' An empty StoneCalc marks a metal line. P, C and G mark stone lines charged
                    ' by pieces, by carat and by gram. A row with any other StoneCalc prints
                    ' nothing, but it still adds the leftover W_StkRef(4) to the totals below.
                    If Trim(.Item("StoneCalc", w_grsnoalo).Value & "") = "" Then

                        ' For metals G, D and P the name is cut to 23 characters and followed by
                        ' the karat in brackets. This keeps the column the same 29 characters as
                        ' the plain name.
                        If UCase(.Item("Metal", w_grsnoalo).Value & "") = "G" Or UCase(.Item("Metal", w_grsnoalo).Value & "") = "D" Or UCase(.Item("Metal", w_grsnoalo).Value & "") = "P" Then
                            W_StkRef(0) = LSet(.Item("ItemName", w_grsnoalo).Value & "", 23) & "(" & LSet(.Item("KaratName", w_grsnoalo).Value & "", 4) & ")"
                        Else
                            W_StkRef(0) = LSet(.Item("ItemName", w_grsnoalo).Value & "", 29)
                        End If
                        W_StkRef(1) = RSet("@" & .Item("Rate", w_grsnoalo).Value & "", 8)
                        W_TagId = Trim(.Item("TagId", w_grsnoalo).Value & "")
                        ' W_PsWtTot is replaced by each metal row, so the group's [PS] line shows
                        ' the last metal row's PSWt. W_PsWt keeps a running sum over all rows.
                        W_PsWtTot = Val(.Item("PSWt", w_grsnoalo).Value & "")
                        W_PsWt = Val(W_PsWt) + Val(.Item("PSWt", w_grsnoalo).Value & "")
                        ' An untagged item is labelled with [H] and its vendor name, so a group
                        ' subtotal always has some identifier.
                        If Trim(W_TagId) = "" Then W_TagId = "[H]" & Trim(.Item("VendorName", w_grsnoalo).Value & "")
                        W_Tagtype = Trim(.Item("TagTypeName", w_grsnoalo).Value & "")
                        ' W_SalesPcs holds only the latest metal row's pieces, and that is what
                        ' the group subtotal prints. W_TotalPcs adds up pieces for the final total
                        ' line.
                        W_SalesPcs = Val(.Item("Pieces", w_grsnoalo).Value & "")
                        W_TotalPcs = W_TotalPcs + W_SalesPcs
                        W_TotalGwt = W_TotalGwt + (Val(.Item("GrsWeight", w_grsnoalo).Value & ""))
                        W_TotalNwt = W_TotalNwt + (Val(.Item("NetWeight", w_grsnoalo).Value & ""))

                        PrintLine(1, W_StkRef(0) + W_StkRef(1))
                        W_StkRef(0) = LSet("Grs.Wt", 9)
                        W_StkRef(1) = RSet(IIf(Val(.Item("GrsWeight", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("GrsWeight", w_grsnoalo).Value & ""), "0.000")), 9)
                        PrintLine(1, W_StkRef(0) + W_StkRef(1))
                        ' The less-weight line is printed only when it is positive; a zero or
                        ' negative value leaves it out.
                        If Val(.Item("LESSWEIGHT", w_grsnoalo).Value & "") > 0 Then
                            W_StkRef(0) = LSet("LessWt", 9)
                            W_StkRef(1) = RSet(IIf(Val(.Item("LESSWEIGHT", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("LESSWEIGHT", w_grsnoalo).Value & ""), "0.000")), 9)
                            PrintLine(1, W_StkRef(0) + W_StkRef(1))
                        End If
                        W_StkRef(0) = LSet("Net.Wt", 9)
                        W_StkRef(1) = RSet(IIf(Val(.Item("NetWeight", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("NetWeight", w_grsnoalo).Value & ""), "0.000")), 9)
                        ' Conversion applies only when the user chose it and the row has wastage.
                        ' Rows without wastage keep the normal wastage and making columns even in
                        ' conversion mode.
                        If Not (Val(.Item("Wastage", w_grsnoalo).Value & "") = 0) And W_AEJ = True Then
                            W_OldTotGst = 0
                            ' Each step is rounded to two decimals by Format before the next one.
                            ' For example, wastage 0.5 g at rate 6000 gives 3000.00; adding making
                            ' 1200 gives 4200.00; dividing by net weight 10 gives @420.00 per
                            ' gram.
                            W_OldTotGst = Format((Val(.Item("Wastage", w_grsnoalo).Value & "") * Val(.Item("Rate", w_grsnoalo).Value & "")), "0.00")
                            W_OldTotGst = Format(Val(W_OldTotGst) + Val(.Item("Making", w_grsnoalo).Value & ""), "0.00")
                            W_OldTotGst = Format(Val(W_OldTotGst) / Val(.Item("NetWeight", w_grsnoalo).Value & ""), "0.00")
                            W_StkRef(2) = RSet("", 8)
                            W_StkRef(3) = LSet("", 11)
                            ' A zero result leaves the column blank rather than showing @0.00.
                            If Val(W_OldTotGst) <> 0 Then
                                W_StkRef(3) = RSet("@" + Format(Val(W_OldTotGst), "0.00"), 11)
                            End If
                        Else
                            W_StkRef(2) = RSet(IIf(Val(.Item("Wastage", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Wastage", w_grsnoalo).Value & ""), "0.000")), 8)
                            W_StkRef(3) = RSet(IIf((Val(.Item("Making", w_grsnoalo).Value & "") + Val(.Item("HM", w_grsnoalo).Value & "") + Val(.Item("OTHERS", w_grsnoalo).Value & "")) = 0, "", Format((Val(.Item("Making", w_grsnoalo).Value & "") + Val(.Item("HM", w_grsnoalo).Value & "") + Val(.Item("OTHERS", w_grsnoalo).Value & "")), "0")), 8)
                            W_StkRef(3) = LSet("", 11)
                            ' The making rate shown is the first non-zero of per-piece, per-gram,
                            ' fixed and percentage. It is shown only when Making itself is
                            ' non-zero.
                            If Val(.Item("Making", w_grsnoalo).Value & "") <> 0 Then
                                If Val(.Item("MCPCS", w_grsnoalo).Value & "") <> 0 Then
                                    W_StkRef(3) = RSet("@" + Format(Val(.Item("MCPCS", w_grsnoalo).Value & ""), "0.00"), 11)
                                Else
                                    If Val(.Item("MCGM", w_grsnoalo).Value & "") <> 0 Then
                                        W_StkRef(3) = RSet("@" + Format(Val(.Item("MCGM", w_grsnoalo).Value & ""), "0.00"), 11)

                                    Else
                                        If Val(.Item("MCFIX", w_grsnoalo).Value & "") <> 0 Then
                                            W_StkRef(3) = RSet("@" + Format(Val(.Item("MCFIX", w_grsnoalo).Value & ""), "0.00"), 11)
                                        Else
                                            If Val(.Item("MCPER", w_grsnoalo).Value & "") <> 0 Then
                                                W_StkRef(3) = RSet("@" + Format(Val(.Item("MCPER", w_grsnoalo).Value & ""), "0.00") + "%", 11)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        ' The net-weight line shows only the metal value, which is Amount less
                        ' stone, diamond, making, hallmark and other charges. For example, 10000 −
                        ' 500 − 0 − 800 − 45 − 0 prints 8655.00. Hallmark and other charges get
                        ' their own lines below.
                        W_StkRef(4) = RSet(IIf((Val(.Item("Amount", w_grsnoalo).Value & "") - Val(.Item("StoneAmt", w_grsnoalo).Value & "") - Val(.Item("DiamondAmt", w_grsnoalo).Value & "") - Val(.Item("Making", w_grsnoalo).Value & "") - Val(.Item("HM", w_grsnoalo).Value & "") - Val(.Item("OTHERS", w_grsnoalo).Value & "")) = 0, "", Format((Val(.Item("Amount", w_grsnoalo).Value & "") - Val(.Item("StoneAmt", w_grsnoalo).Value & "") - Val(.Item("DiamondAmt", w_grsnoalo).Value & "") - Val(.Item("Making", w_grsnoalo).Value & "") - Val(.Item("HM", w_grsnoalo).Value & "") - Val(.Item("OTHERS", w_grsnoalo).Value & "")), "0.00")), 11)
                        PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(3) + W_StkRef(4))

                        If Not (Val(.Item("HM", w_grsnoalo).Value & "") = 0) Then

                            W_StkRef(0) = LSet("Hallmark", 9)

                            ' The hallmark basis follows the same priority as making: per piece,
                            ' then per gram, then fixed, then percent. A fixed charge shows no
                            ' rate, only the amount.
                            If Not Val(.Item("HMPCS", w_grsnoalo).Value & "") = 0 Then

                                W_StkRef(1) = RSet("PER PCS", 9)
                                W_StkRef(2) = RSet(IIf(Val(.Item("HMPCS", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("HMPCS", w_grsnoalo).Value & ""), "0.00")), 8)
                            Else

                                If Not Val(.Item("HMGM", w_grsnoalo).Value & "") = 0 Then

                                    W_StkRef(1) = RSet("PER GM", 9)
                                    W_StkRef(2) = RSet(IIf(Val(.Item("HMGM", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("HMGM", w_grsnoalo).Value & ""), "0.00")), 8)

                                Else
                                    If Not Val(.Item("HMFIX", w_grsnoalo).Value & "") = 0 Then

                                        W_StkRef(1) = RSet("FIX", 9)
                                        W_StkRef(2) = ""

                                    Else

                                        If Not Val(.Item("HMPER", w_grsnoalo).Value & "") = 0 Then
                                            W_StkRef(1) = RSet("HM %", 9)
                                            W_StkRef(2) = RSet(IIf(Val(.Item("HMPER", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("HMPER", w_grsnoalo).Value & ""), "0.00")), 8)
                                        Else
                                            ' When no basis is set, the line still prints the
                                            ' Hallmark label and the HM amount.
                                            W_StkRef(1) = RSet("", 9)
                                            W_StkRef(2) = RSet("", 9)
                                        End If

                                    End If

                                End If

                            End If

                            W_StkRef(4) = RSet(IIf(Val(.Item("HM", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("HM", w_grsnoalo).Value & ""), "0.00")), 11)

                            PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(4))

                        End If
                        ' Other charges get a separate line with only a label and an amount.
                        If Not (Val(.Item("OTHERS", w_grsnoalo).Value & "") = 0) Then
                            W_StkRef(0) = LSet("OTHERS", 9)
                            W_StkRef(1) = RSet("", 9)
                            W_StkRef(2) = RSet("", 9)

                            W_StkRef(4) = RSet(IIf(Val(.Item("OTHERS", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("OTHERS", w_grsnoalo).Value & ""), "0.00")), 11)
                            PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(4))
                        End If

                        ' This value is not printed. It is the figure added to the totals, Amount
                        ' less stone and diamond amounts, so making, hallmark and other charges
                        ' are included. In the example above, 9500.00 is accumulated rather than
                        ' 8655.00.
                        W_StkRef(4) = RSet(IIf((Val(.Item("Amount", w_grsnoalo).Value & "") - Val(.Item("StoneAmt", w_grsnoalo).Value & "") - Val(.Item("DiamondAmt", w_grsnoalo).Value & "")) = 0, "", Format((Val(.Item("Amount", w_grsnoalo).Value & "") - Val(.Item("StoneAmt", w_grsnoalo).Value & "") - Val(.Item("DiamondAmt", w_grsnoalo).Value & "")), "0.00")), 11)


                    ElseIf Trim(.Item("StoneCalc", w_grsnoalo).Value & "") = "P" Then

                        ' Stone names are cut to 9 characters so the pieces, rate and amount
                        ' columns line up.
                        W_StkRef(0) = LSet(.Item("ItemName", w_grsnoalo).Value & "", 9)
                        ' IGI CHARGES rows show only the amount, with the pieces and rate columns
                        ' blank.
                        If UCase(Trim(.Item("ItemName", w_grsnoalo).Value & "")) = "IGI CHARGES" Then
                            W_StkRef(1) = RSet("", 9)
                            W_StkRef(2) = RSet("", 8)
                        Else

                            ' When pieces are zero, the stone weight is shown instead, prefixed
                            ' with G. When both are zero, the column is blank.
                            W_StkRef(1) = RSet(IIf(Val(.Item("Pieces", w_grsnoalo).Value & "") = 0, IIf((Val(.Item("stnwt", w_grsnoalo).Value & "") = 0), "", "G" + Format(Val(.Item("stnwt", w_grsnoalo).Value & ""), "0.000")), Format(Val(.Item("Pieces", w_grsnoalo).Value & ""), "0.0")), 9)
                            W_StkRef(2) = RSet(IIf(Val(.Item("Rate", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Rate", w_grsnoalo).Value & ""), "0")), 8)
                        End If
                        W_StkRef(4) = RSet(IIf(Val(.Item("Amount", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Amount", w_grsnoalo).Value & ""), "0.00")), 11)
                        PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(4))
                    ElseIf Trim(.Item("StoneCalc", w_grsnoalo).Value & "") = "C" Then
                        ' Carat-priced stones print the amount first. A second line then shows the
                        ' pieces, the carat weight and the rate.
                        W_StkRef(0) = LSet(.Item("ItemName", w_grsnoalo).Value & "", 9)
                        W_StkRef(1) = RSet("", 9)
                        W_StkRef(2) = RSet("", 8)
                        W_StkRef(4) = RSet(IIf(Val(.Item("Amount", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Amount", w_grsnoalo).Value & ""), "0.00")), 11)
                        PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(4))
                        PrintLine(1, LSet(IIf(Val(.Item("Pieces", w_grsnoalo).Value & "") = 0, "", "Pcs " & (Val(.Item("Pieces", w_grsnoalo).Value & "")) & " ") & IIf(Val(.Item("DiaWtCt", w_grsnoalo).Value & "") = 0, "", "Ct " + Format(Val(.Item("DiaWtCt", w_grsnoalo).Value & ""), "0.000")), 18) + RSet(IIf(Val(.Item("Rate", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Rate", w_grsnoalo).Value & ""), "0")), 8))

                    ElseIf Trim(.Item("StoneCalc", w_grsnoalo).Value & "") = "G" Then
                        ' Gram-priced stones show the stone weight prefixed with G, the rate as a
                        ' whole number, and the amount.
                        W_StkRef(0) = LSet(.Item("ItemName", w_grsnoalo).Value & "", 9)
                        W_StkRef(1) = RSet(IIf(Val(.Item("stnwt", w_grsnoalo).Value & "") = 0, "", "G" + Format(Val(.Item("stnwt", w_grsnoalo).Value & ""), "0.000")), 9)

                        W_StkRef(2) = RSet(IIf(Val(.Item("Rate", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Rate", w_grsnoalo).Value & ""), "0")), 8)
                        W_StkRef(4) = RSet(IIf(Val(.Item("Amount", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Amount", w_grsnoalo).Value & ""), "0.00")), 11)
                        PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(4))
                    End If
                    ' The totals are built by Val of the padded, formatted column text. A blank
                    ' column counts as zero, and the "0.00" format has no separators, so Val reads
                    ' the full number.
                    W_AmtPsTot = Val(W_AmtPsTot) + Val(W_StkRef(4))
                    W_ToTAmts = Val(W_ToTAmts) + Val(W_StkRef(4))
                    ' Tax is summed from every issue row, including stone rows, and is printed as
                    ' the GST line.
                    W_TotalPurchGst = Val(W_TotalPurchGst) + Val(.Item("Tax", w_grsnoalo).Value & "")
                    ' Remembering this row's StoneLine is what lets the next row detect a group
                    ' change.
                    NoofLines = Val(.Item("StoneLine", w_grsnoalo).Value & "")
                End If
            Next
            ' The last group has no following row to trigger its subtotal, so it is flushed here.
            ' That happens only if any of its fields is still set.
            W_StkRef(0) = LSet(W_TagId, 17)
            W_StkRef(1) = RSet(W_SalesPcs, 9)
            W_StkRef(2) = LSet(" Pcs", 9)
            W_StkRef(3) = RSet(Format(Val(W_AmtPsTot), "0.00"), 11)
            ' If no group is pending, the gross-weight total is still printed, but only when some
            ' weight, piece or amount total is non-zero.
            If Val(W_AmtPsTot) <> 0 Or Val(W_SalesPcs) <> 0 Or Trim(W_Tagtype) <> "" Or Trim(W_TagId) <> "" Then
                PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(3))
                If Val(W_PsWtTot) > 0 Then
                    PrintLine(1, "[PS] " + Format(Val(W_PsWtTot), "0.000"))
                End If
                PrintLine(1, "[E-" & TagNo & "]")
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) + RSet(Format(Val(W_TotalGwt), "0.000"), 9))

                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            Else
                If Val(W_TotalGwt) <> 0 Or Val(W_TotalPcs) <> 0 Or Trim(W_ToTAmts) <> 0 Then
                    PrintLine(1, "")

                    PrintLine(1, LSet("Tot.GWt :", 9) + RSet(Format(Val(W_TotalGwt), "0.000"), 9))

                    PrintLine(1, "")
                    PrintLine(1, "----------------------------------------------")
                End If
            End If
            W_TagId = ""
            W_SalesPcs = 0
            W_Tagtype = ""
            W_AmtPsTot = 0
            W_StkRef(0) = LSet("Tot.Wt", 9)
            ' The net-weight column shows the word Total when the net weight sums to zero.
            W_StkRef(1) = RSet(IIf(Val(W_TotalNwt) = 0, "Total", Format(Val(W_TotalNwt), "0.000")), 9)
            W_StkRef(2) = RSet(W_TotalPcs, 8)
            W_StkRef(3) = RSet(Format(Val(W_ToTAmts), "0.00"), 20)
            If Val(W_TotalGwt) <> 0 Or Val(W_TotalPcs) <> 0 Or Trim(W_ToTAmts) <> 0 Then
                PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(3))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
            ' The GST section appears only when the issue rows carry tax. The tax label depends on
            ' nn, which this method sets only in the receipt loop that comes later.
            If Val(W_TotalPurchGst) <> 0 Then
                If nn = 12 Then
                    W_StkRef(0) = LSet("CGST 6%  SGST 6%", 25)
                Else
                    W_StkRef(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If

                W_StkRef(1) = RSet("", 1)
                W_StkRef(3) = RSet(Format(W_TotalPurchGst, "0.00"), 20)
                PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(3))
                ' This label and padding are used for the grand-total line printed after the
                ' round-off.
                W_StkRef(0) = LSet("TOTAL", 17)
                W_StkRef(1) = RSet("", 9)
                Dim dblround As Double = 0
                ' The grand total is rounded to a whole number by Format "0". For example, tax
                ' 285.30 plus 9510.00 is 9795.30, which becomes 9795, and a Round Off line of
                ' −0.30 is printed.
                dblround = Format(Val(W_TotalPurchGst) + Val(W_ToTAmts), "0")
                If Not dblround = Val(W_TotalPurchGst) + Val(W_ToTAmts) Then
                    PrintLine(1, LSet("Round Off", 26) + RSet(Format(dblround - (Val(W_TotalPurchGst) + Val(W_ToTAmts)), "0.00"), 20))
                End If
                ' From here on, W_ToTAmts holds the rounded total including tax, so the balance
                ' and remaining figures use that amount.
                W_ToTAmts = dblround
                W_StkRef(3) = RSet(Format(Val(W_ToTAmts), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(3))
            End If

            ' Resetting NoofLines makes the first receipt row start a new group without printing a
            ' subtotal.
            W_Remark = ""
            NoofLines = 0
            For w_grsnoalo = 0 To .RowCount - 2
                If UCase(Trim(.Item("RecIss", w_grsnoalo).Value & "")) = "R" Then
                    ' The PURCHASE header is printed while no receipt amount has yet been added to
                    ' W_BalGrs, and only when there is an issue total. With no issue total,
                    ' receipt rows print without the header.
                    If Not (Val(W_ToTAmts) = 0) And W_BalGrs = 0 Then
                        PrintLine(1, "")
                        PrintLine(1, "PURCHASE")
                        PrintLine(1, "----------------------------------------------")
                        PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                        PrintLine(1, "----------------------------------------------")
                    End If
                    ' Receipt groups close on a StoneLine change, the same way issue groups do.
                    ' The subtotal shows the latest metal row's pieces and the group's amount.
                    If Not (Val(.Item("StoneLine", w_grsnoalo).Value & "") = NoofLines) And NoofLines <> 0 Then

                        W_StkRef(0) = LSet("", 17)
                        W_StkRef(1) = RSet(W_GPcs, 9)
                        W_StkRef(2) = RSet("", 9)
                        W_StkRef(3) = RSet(Format(Val(W_TotalAmt), "0.00"), 11)
                        PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(3))

                        W_ItemDesc = ""
                        W_GPcs = 0
                        W_sluperc = ""
                        W_TotalAmt = 0
                        PrintLine(1, "")
                    End If
                    ' The remark always contains the hyphen, so it is never empty. The metal line
                    ' below therefore shows the StockType-Remarks text rather than the item name.
                    W_Remark = Trim(.Item("StockType", w_grsnoalo).Value & "") & "-" & .Item("Remarks", w_grsnoalo).Value & ""

                    If Trim(.Item("StoneCalc", w_grsnoalo).Value & "") = "" Then


                        W_StkRef(0) = LSet(IIf(Trim(W_Remark) = "", IIf(Trim(.Item("ItemName", w_grsnoalo).Value & "") = "", .Item("StockType", w_grsnoalo).Value & "", Trim(.Item("ItemName", w_grsnoalo).Value & "") = ""), W_Remark), 29)
                        W_StkRef(1) = LSet("@" & .Item("Rate", w_grsnoalo).Value & "", 10)
                        ' The tag id is kept only so the final flush can tell that a receipt group
                        ' is still pending.
                        W_ItemDesc = Trim(.Item("TagId", w_grsnoalo).Value & "")

                        ' For worn-out silver, a purity of 100 is left blank. Every other purity
                        ' is shown with a percent sign.
                        If Trim(.Item("StockType", w_grsnoalo).Value & "") = "WORN OUT SILVER" Then


                            If Val(Trim(.Item("Purity", w_grsnoalo).Value & "")) = 100 Then
                                W_sluperc = ""
                            Else
                                W_sluperc = Val(Trim(.Item("Purity", w_grsnoalo).Value & "")) & "%"
                            End If
                        Else
                            W_sluperc = Val(Trim(.Item("Purity", w_grsnoalo).Value & "")) & "%"
                        End If

                        ' As in the issue loop, W_GPcs holds only the latest row's pieces, and
                        ' W_TotGpcs adds them all up.
                        W_GPcs = Val(.Item("Pieces", w_grsnoalo).Value & "")
                        W_TotGpcs = W_TotGpcs + W_GPcs
                        TotGwt = TotGwt + (Val(.Item("GrsWeight", w_grsnoalo).Value & ""))
                        ' Each net weight is rounded to three decimals before it is added. This
                        ' keeps the printed total equal to the sum of the printed lines.
                        W_TotNwt = W_TotNwt + (Val(Format(Val(.Item("NetWeight", w_grsnoalo).Value & ""), "0.000")))
                        PrintLine(1, W_StkRef(0) + RSet(W_sluperc, 8))
                        W_StkRef(0) = RSet("", 8)
                        W_StkRef(1) = RSet(IIf(Val(.Item("GrsWeight", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("GrsWeight", w_grsnoalo).Value & ""), "0.000")), 9)
                        ' For the listed company codes, the wastage column shows the wastage
                        ' weight, or the less weight when wastage is zero. Other companies see the
                        ' wastage percentage when it is set.
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Then
                            W_StkRef(2) = RSet(IIf(Val(.Item("Wastage", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Wastage", w_grsnoalo).Value & ""), "0.000")), 9)
                            If Trim(W_StkRef(2)) = "" Then W_StkRef(2) = RSet(IIf(Val(.Item("LESSWEIGHT", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("LESSWEIGHT", w_grsnoalo).Value & ""), "0.000")), 9)
                        Else
                            If Not (Val(.Item("WasPer", w_grsnoalo).Value & "") = 0) Then

                                W_StkRef(2) = RSet((.Item("WasPer", w_grsnoalo).Value & "%"), 9)
                            Else

                                W_StkRef(2) = RSet(IIf(Val(.Item("Wastage", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Wastage", w_grsnoalo).Value & ""), "0.000")), 9)


                            End If
                        End If

                        W_StkRef(3) = RSet(IIf((Val(.Item("Making", w_grsnoalo).Value & "") + Val(.Item("HM", w_grsnoalo).Value & "") + Val(.Item("OTHERS", w_grsnoalo).Value & "")) = 0, "", Format((Val(.Item("Making", w_grsnoalo).Value & "") + Val(.Item("HM", w_grsnoalo).Value & "") + Val(.Item("OTHERS", w_grsnoalo).Value & "")), "0")), 8)

                        W_StkRef(3) = RSet(IIf((Val(.Item("NetWeight", w_grsnoalo).Value & "")) = 0, "", Format((Val(.Item("NetWeight", w_grsnoalo).Value & "")), "0.000")), 8)

                        ' The second line of a receipt metal row shows gross weight, wastage, net
                        ' weight and rate. Its amount is not printed here; it only goes into the
                        ' totals.
                        W_StkRef(4) = RSet(("@" & .Item("Rate", w_grsnoalo).Value & ""), 11)

                        PrintLine(1, W_StkRef(1) + W_StkRef(2) + W_StkRef(3) + W_StkRef(4))

                        ' As with issue rows, the accumulated amount is Amount less stone and
                        ' diamond amounts.
                        W_StkRef(4) = RSet(IIf((Val(.Item("Amount", w_grsnoalo).Value & "") - Val(.Item("StoneAmt", w_grsnoalo).Value & "") - Val(.Item("DiamondAmt", w_grsnoalo).Value & "")) = 0, "", Format((Val(.Item("Amount", w_grsnoalo).Value & "") - Val(.Item("StoneAmt", w_grsnoalo).Value & "") - Val(.Item("DiamondAmt", w_grsnoalo).Value & "")), "0.00")), 11)

                    ElseIf Trim(.Item("StoneCalc", w_grsnoalo).Value & "") = "P" Then

                        ' Receipt stone rows follow the issue layouts, except that a zero piece
                        ' count is shown as blank here rather than as the stone weight.
                        W_StkRef(0) = LSet(.Item("ItemName", w_grsnoalo).Value & "", 9)

                        W_StkRef(1) = RSet(IIf(Val(.Item("Pieces", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Pieces", w_grsnoalo).Value & ""), "0.0")), 9)

                        W_StkRef(2) = RSet(IIf(Val(.Item("Rate", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Rate", w_grsnoalo).Value & ""), "0")), 8)


                        W_StkRef(4) = RSet(IIf(Val(.Item("Amount", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Amount", w_grsnoalo).Value & ""), "0.00")), 11)


                        PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(4))

                    ElseIf Trim(.Item("StoneCalc", w_grsnoalo).Value & "") = "C" Then
                        W_StkRef(0) = LSet(.Item("ItemName", w_grsnoalo).Value & "", 9)
                        W_StkRef(1) = RSet("", 9)
                        W_StkRef(2) = RSet("", 8)
                        W_StkRef(4) = RSet(IIf(Val(.Item("Amount", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Amount", w_grsnoalo).Value & ""), "0.00")), 11)
                        PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(4))
                        PrintLine(1, LSet(IIf(Val(.Item("Pieces", w_grsnoalo).Value & "") = 0, "", "Pcs " & (Val(.Item("Pieces", w_grsnoalo).Value & "")) & " ") & IIf(Val(.Item("DiaWtCt", w_grsnoalo).Value & "") = 0, "", "Ct " + Format(Val(.Item("DiaWtCt", w_grsnoalo).Value & ""), "0.000")), 18) + RSet(IIf(Val(.Item("Rate", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Rate", w_grsnoalo).Value & ""), "0")), 8))

                    ElseIf Trim(.Item("StoneCalc", w_grsnoalo).Value & "") = "G" Then
                        W_StkRef(0) = LSet(.Item("ItemName", w_grsnoalo).Value & "", 9)
                        W_StkRef(1) = RSet(IIf(Val(.Item("StnWt", w_grsnoalo).Value & "") = 0, "", "G" + Format(Val(.Item("StnWt", w_grsnoalo).Value & ""), "0.000")), 9)
                        W_StkRef(2) = RSet(IIf(Val(.Item("Rate", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Rate", w_grsnoalo).Value & ""), "0")), 8)
                        W_StkRef(4) = RSet(IIf(Val(.Item("Amount", w_grsnoalo).Value & "") = 0, "", Format(Val(.Item("Amount", w_grsnoalo).Value & ""), "0.00")), 11)
                        PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(4))

                    End If
                    ' W_TotalAmt is the running group subtotal, and W_BalGrs is the running total
                    ' for all receipts.
                    W_TotalAmt = Val(W_TotalAmt) + Val(W_StkRef(4))
                    W_BalGrs = Val(W_BalGrs) + Val(W_StkRef(4))
                    ' W_BalTotGwt adds up the receipt rows' Tax values, and it is printed as their
                    ' GST.
                    W_BalTotGwt = Val(W_BalTotGwt) + Val(.Item("Tax", w_grsnoalo).Value & "")
                    ' nn keeps the TaxPer of the last receipt row with non-zero tax. A value of 12
                    ' selects the 6% + 6% label, and any other value selects 1.5% + 1.5%.
                    If Val(.Item("Tax", w_grsnoalo).Value & "") <> 0 Then nn = Val(Trim(.Item("TaxPer", w_grsnoalo).Value & ""))
                    NoofLines = Val(.Item("StoneLine", w_grsnoalo).Value & "")
                End If
            Next
            ' This flushes the last receipt group, which has no following row to trigger it.
            W_StkRef(0) = LSet("", 17)
            W_StkRef(1) = RSet(W_GPcs, 9)
            W_StkRef(2) = RSet("", 9)
            W_StkRef(3) = RSet(Format(Val(W_TotalAmt), "0.00"), 11)
            If Val(W_TotalAmt) <> 0 Or Val(W_GPcs) <> 0 Or Trim(W_sluperc) <> "" Or Trim(W_ItemDesc) <> "" Then
                PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(2) + W_StkRef(3))
                PrintLine(1, "----------------------------------------------")
            End If
            W_ItemDesc = ""
            W_GPcs = 0
            W_sluperc = ""
            W_TotalAmt = 0
            W_StkRef(0) = LSet("Total", 8)
            ' The gross, net, pieces and amount columns are printed in that order. A zero weight
            ' sum shows as the word Total.
            W_StkRef(0) = RSet(IIf(Val(TotGwt) = 0, "Total", Format(Val(TotGwt), "0.000")), 9)
            W_StkRef(2) = RSet(IIf(Val(W_TotNwt) = 0, "Total", Format(Val(W_TotNwt), "0.000")), 9)
            W_StkRef(1) = RSet(W_TotGpcs, 8)
            W_StkRef(3) = RSet(Format(Val(W_BalGrs), "0.00"), 20)

            If Val(TotGwt) <> 0 Or Val(W_TotGpcs) <> 0 Or Trim(W_BalGrs) <> 0 Then
                PrintLine(1, W_StkRef(0) + W_StkRef(2) + W_StkRef(1) + W_StkRef(3))

            End If
            W_StkRef(2) = ""
            If Val(W_BalTotGwt) <> 0 Then
                If nn = 12 Then
                    W_StkRef(0) = LSet("CGST 6%  SGST 6%", 25)
                Else
                    W_StkRef(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
                End If

                W_StkRef(1) = RSet("", 1)
                W_StkRef(3) = RSet(Format(W_BalTotGwt, "0.00"), 20)
                PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(3))
                W_StkRef(0) = LSet("", 17)
                W_StkRef(1) = RSet("", 9)
                ' The receipt total including tax is not rounded, unlike the issue grand total.
                W_StkRef(3) = RSet(Format(W_BalTotGwt + Val(W_BalGrs), "0.00"), 20)
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(3))
            End If

            ' The balance is printed only when both sides have amounts. It is the rounded issue
            ' total minus receipt tax and receipt amount. For example, 9795 − (0 + 4000) prints
            ' 5795.00.
            If Not (Val(W_BalGrs) = 0) And Not (Val(W_ToTAmts) = 0) Then
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "")
                PrintLine(1, "")
                W_StkRef(0) = LSet("BALANCE", 17)
                W_StkRef(1) = RSet("", 9)
                W_StkRef(3) = RSet(Format(Val(Val(W_ToTAmts)) - Val(W_BalTotGwt + Val(W_BalGrs)), "0.00"), 20)
                PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(3))
            End If
            ' When an order number was found, it is printed with the advance. The advance column
            ' is blank if no advance was found.
            If Not (Trim(W_ItemDet) = "") Then
                PrintLine(1, "----------------------------------------------")
                W_StkRef(0) = LSet(Trim(W_ItemDet), 17)
                W_StkRef(1) = RSet("", 9)
                W_StkRef(3) = RSet(IIf(Val(W_sn) = 0, "", Format(Val(W_sn), "0.00")), 20)
                PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(3))
            End If
            If Not (Val(W_sn) = 0) Then
                PrintLine(1, "----------------------------------------------")
                W_StkRef(0) = LSet("Remaining", 17)
                W_StkRef(1) = RSet("", 9)
                ' Remaining also subtracts the advance. For example, 9795 − (0 + 4000 + 1000)
                ' prints 4795.00. It is printed even when there are no receipt rows.
                W_StkRef(3) = RSet(Format(Val(Val(W_ToTAmts)) - Val(W_BalTotGwt + Val(W_BalGrs) + Val(W_sn)), "0.00"), 20)
                PrintLine(1, W_StkRef(0) + W_StkRef(1) + W_StkRef(3))
            End If
            PrintLine(1, "----------------------------------------------")
            ' The estimate number and node id are read from the first grid row.
            PrintLine(1, "[EstNo-" & Trim(.Item("EstNo", 0).Value & "") & "]" & "    [" & Trim(.Item("Node_ID", 0).Value & "") & "]")
            PrintLine(1, "")
            PrintLine(1, "")
            ' These repeated printer escape lines pad the end of the slip before the final escape
            ' command.
            PrintLine(1, (Chr(27) & "!") & "  " & (Chr(27) & "!") & (Chr(2)))
            PrintLine(1, (Chr(27) & "!") & "  " & (Chr(27) & "!") & (Chr(2)))
            PrintLine(1, (Chr(27) & "!") & "  " & (Chr(27) & "!") & (Chr(2)))
            PrintLine(1, (Chr(27) & "!") & "  " & (Chr(27) & "!") & (Chr(2)))
            PrintLine(1, (Chr(27) & "!") & "  " & (Chr(27) & "!") & (Chr(2)))
            PrintLine(1, (Chr(27) & "!") & "  " & (Chr(27) & "!") & (Chr(2)))
            PrintLine(1, (Chr(27) & "!") & "  " & (Chr(27) & "!") & (Chr(2)))
            PrintLine(1, (Chr(27) & "!") & "  " & (Chr(27) & "!") & (Chr(2)))
            PrintLine(1, (Chr(27) & "!") & "  " & (Chr(27) & "!") & (Chr(2)))
            PrintLine(1, (Chr(27) & "!") & "  " & (Chr(27) & "!") & (Chr(2)))
            PrintLine(1, (Chr(27) & "!") & "  " & (Chr(27) & "!") & (Chr(2)))
            PrintLine(1, (Chr(27) & "!") & "  " & (Chr(27) & "!") & (Chr(2)))
            PrintLine(1, (Chr(27) & "i"))
            Finally
                FileClose(1)
            End Try
            ' The batch file is created only when it does not already exist, so an existing file
            ' is kept as it is.
            If Dir(SKCurDir + "\EstimatePrint.Bat", FileAttribute.Normal) = "" Then
                FileOpen(1, SKCurDir + "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' The batch file copies EstPrint.txt to the Prn device, which sends the raw text
                ' and escape codes straight to the printer.
                PrintLine(1, "type """ + SKCurDir + "\EstPrint.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If

            ' Cancelling the prompt or typing something that is not a number gives 0 copies, so
            ' nothing is sent to the printer.
            copy = Val(InputBox("Enter The Copys", "R.Anbarasan", 1))
            For w_grsnoalo = 1 To copy
                If w_grsnoalo > 1 Then
                    Dim a, b As Integer
                    ' Shell returns without waiting for the batch file, so this busy loop puts a
                    ' delay between copies.
                    For a = 1 To 10000
                        For b = 1 To 150000

                        Next
                    Next
                End If

                ' The path is wrapped in quotes so that a directory containing spaces still runs
                ' the batch file.
                Shell("""" + SKCurDir + "\EstimatePrint.Bat""")
            Next

        End With

    End Sub
End Class
