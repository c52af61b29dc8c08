' Button6 loads the current MsfSA grid row into the form's edit fields and prices it again. It
' first copies the matching stone rows from LstStone into LstSt. It then copies grid columns into
' text boxes and form-level variables, and writes MsfWastage column 2 back into grid columns 18–29
' before reading those columns into the wastage, Mc and HM boxes. It looks up the sub-product's
' stock type, metal, purity, category and tax, recomputes Wastage, Mc and HM from whichever basis
' field is non-zero, and calls Calc. Finally it recomputes amount, tax and total by CboOnlineType
' and StrRateMode, calls FillSA and hides FrameWastage.
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects MsfSA.Row to point at the row being edited and MsfWastage rows 1–16 to hold values
    ''' in column 2. Each LstStone row must carry at least 39 subitems, or the copy loop throws on a
    ''' missing index.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim I As Integer = 0
        Dim str As String

        ' LstSt is rebuilt from scratch on every click, so pressing the button twice does not
        ' duplicate stone rows.
        LstSt.Items.Clear()

        With LstStone

            For I = 0 To LstStone.Items.Count - 1
                ' Stones belong to the grid row when LstStone subitem 13 equals grid column 13
                ' numerically. Val turns empty text into 0, so a grid row with an empty column 13
                ' picks up stones whose subitem 13 is empty or zero.
                If Val(Trim(.Items.Item(I).SubItems(13).Text) & "") = Val(MsfSA(MsfSA.Row, 13) & "") Then
                    With LstSt
                        ' The new item's own text is a running serial (1, 2, 3…). Each
                        ' SubItems.Add argument below only creates the slot, and .Text overwrites
                        ' it at once, so target subitem n receives source subitem n for n = 1 to
                        ' 18.
                        .Items.Add(.Items.Count + 1)
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(LstStone.Items.Item(I).SubItems(1).Text)
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(LstStone.Items.Item(I).SubItems(2).Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(LstStone.Items.Item(I).SubItems(3).Text)
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(LstStone.Items.Item(I).SubItems(4).Text)
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(LstStone.Items.Item(I).SubItems(5).Text)
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(LstStone.Items.Item(I).SubItems(6).Text)
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(LstStone.Items.Item(I).SubItems(7).Text)
                        .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(LstStone.Items.Item(I).SubItems(8).Text)
                        .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(LstStone.Items.Item(I).SubItems(9).Text)
                        .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(LstStone.Items.Item(I).SubItems(10).Text)
                        .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(LstStone.Items.Item(I).SubItems(11).Text)
                        .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(LstStone.Items.Item(I).SubItems(12).Text)
                        .Items(.Items.Count - 1).SubItems.Add(12).Text = Trim(LstStone.Items.Item(I).SubItems(13).Text)
                        .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(LstStone.Items.Item(I).SubItems(14).Text)
                        .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(LstStone.Items.Item(I).SubItems(15).Text)
                        .Items(.Items.Count - 1).SubItems.Add(15).Text = Trim(LstStone.Items.Item(I).SubItems(16).Text)
                        .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(LstStone.Items.Item(I).SubItems(17).Text)
                        .Items(.Items.Count - 1).SubItems.Add(17).Text = Trim(LstStone.Items.Item(I).SubItems(18).Text)

                        ' Source subitems 19 and 20 are not carried over. From here the target
                        ' index is the source index minus two, e.g. target 19 takes source 21 and
                        ' target 36 takes source 38.
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Trim(LstStone.Items.Item(I).SubItems(21).Text)
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = Trim(LstStone.Items.Item(I).SubItems(22).Text)
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = Trim(LstStone.Items.Item(I).SubItems(23).Text)
                        .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(LstStone.Items.Item(I).SubItems(24).Text)
                        .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(LstStone.Items.Item(I).SubItems(25).Text)
                        .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(LstStone.Items.Item(I).SubItems(26).Text)
                        .Items(.Items.Count - 1).SubItems.Add(24).Text = Trim(LstStone.Items.Item(I).SubItems(27).Text)
                        .Items(.Items.Count - 1).SubItems.Add(25).Text = Trim(LstStone.Items.Item(I).SubItems(28).Text)
                        .Items(.Items.Count - 1).SubItems.Add(26).Text = Trim(LstStone.Items.Item(I).SubItems(29).Text)
                        .Items(.Items.Count - 1).SubItems.Add(27).Text = Trim(LstStone.Items.Item(I).SubItems(30).Text)
                        .Items(.Items.Count - 1).SubItems.Add(28).Text = Trim(LstStone.Items.Item(I).SubItems(31).Text)
                        .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(LstStone.Items.Item(I).SubItems(32).Text)
                        .Items(.Items.Count - 1).SubItems.Add(30).Text = Trim(LstStone.Items.Item(I).SubItems(33).Text)
                        .Items(.Items.Count - 1).SubItems.Add(31).Text = Trim(LstStone.Items.Item(I).SubItems(34).Text)
                        .Items(.Items.Count - 1).SubItems.Add(32).Text = Trim(LstStone.Items.Item(I).SubItems(35).Text)
                        .Items(.Items.Count - 1).SubItems.Add(33).Text = Trim(LstStone.Items.Item(I).SubItems(36).Text)
                        .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(LstStone.Items.Item(I).SubItems(37).Text)
                        .Items(.Items.Count - 1).SubItems.Add(35).Text = Trim(LstStone.Items.Item(I).SubItems(38).Text)
                    End With
                End If
            Next I
        End With

        With MsfSA
            ' The pieces and weight boxes filled from columns 3–6 are overwritten from columns
            ' 81–84 further down, so the later columns are the ones the calculations use.
            TxtTagNo.Text = Trim(.Item(.Row, 1) & "")
            TxtGrsWt.Text = Trim(.Item(.Row, 3) & "")
            TxtLessWt.Text = Trim(.Item(.Row, 4) & "")
            TxtNetWt.Text = Trim(.Item(.Row, 5) & "")
            TxtPcs.Text = Trim(.Item(.Row, 6) & "")
            Wastage = Val(.Item(.Row, 7) & "")
            Mc = Val(.Item(.Row, 8) & "")
            HM = Val(.Item(.Row, 9) & "")
            CboProName.Text = Trim(.Item(.Row, 10) & "")
            CboSubProName.Text = Trim(.Item(.Row, 11) & "")
            CounterCode = Val(.Item(.Row, 12) & "")
            StoneLine = Val(.Item(.Row, 13) & "")
            TxtRateId.Text = Val(.Item(.Row, 14))
            ' The displayed stone and diamond totals include their tax columns. For example,
            ' column 32 = 1000 and column 43 = 30 give TxtTotStAmt = 1030. The tax alone is kept
            ' in TxtStnTax and TxtDiaTax so it can be separated again.
            TxtTotStAmt.Text = Val(.Item(.Row, 32) & "") + Val(.Item(.Row, 43) & "")
            TxtTotDiaAmt.Text = Val(.Item(.Row, 33) & "") + Val(.Item(.Row, 44) & "")

            TxtStnTax.Text = Val(.Item(.Row, 43) & "")
            TxtDiaTax.Text = Val(.Item(.Row, 44) & "")

            TxtSalManCodeS.Text = Trim(.Item(.Row, 16) & "")
            ' CboSize is refilled with the single size whose code is in column 17, and Val makes
            ' an empty column query code 0. The first entry is selected only when the query
            ' returned a row.
            CboSize = conset.FillComboBox1(CboSize, "Select SizeName Name,SizeCode Code from SizeMaster with (nolock) where SizeCode=" & Val(.Item(.Row, 17) & ""), MainCon, "", 1)
            If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items(0)
            ' The wastage panel's column 2 overwrites grid columns 18–29 before they are read back
            ' into the boxes, so the panel wins over the grid. Rows 1–4 map to columns 29, 27, 26,
            ' 28 (TxtWasPer, TxtWasgm, TxtWasFix, TxtWasPcs). Rows 5–8 map to 21, 19, 18, 20
            ' (TxtMCper, TxtMCgm, TxtMCfix, TxtMCpcs), and rows 9–12 map to 25, 23, 22, 24
            ' (TxtHMper, TxtHMgm, TxtHMfix, TxtHMpcs).
            .Item(.Row, 29) = MsfWastage(1, 2) & ""
            .Item(.Row, 27) = MsfWastage(2, 2) & ""
            .Item(.Row, 26) = MsfWastage(3, 2) & ""
            .Item(.Row, 28) = MsfWastage(4, 2) & ""
            .Item(.Row, 21) = MsfWastage(5, 2) & ""
            .Item(.Row, 19) = MsfWastage(6, 2) & ""
            .Item(.Row, 18) = MsfWastage(7, 2) & ""
            .Item(.Row, 20) = MsfWastage(8, 2) & ""
            .Item(.Row, 25) = MsfWastage(9, 2) & ""
            .Item(.Row, 23) = MsfWastage(10, 2) & ""
            .Item(.Row, 22) = MsfWastage(11, 2) & ""
            .Item(.Row, 24) = MsfWastage(12, 2) & ""

            ' These reads must stay after the MsfWastage write-back above; moving them earlier
            ' would show the grid's old values instead of the panel's.
            TxtMCfix.Text = Val(.Item(.Row, 18) & "")
            TxtMCgm.Text = Val(.Item(.Row, 19) & "")
            TxtMCpcs.Text = Val(.Item(.Row, 20) & "")
            TxtMCper.Text = Val(.Item(.Row, 21) & "")

            TxtHMfix.Text = Val(.Item(.Row, 22) & "")
            TxtHMgm.Text = Val(.Item(.Row, 23) & "")
            TxtHMpcs.Text = Val(.Item(.Row, 24) & "")
            TxtHMper.Text = Val(.Item(.Row, 25) & "")

            TxtWasFix.Text = Val(.Item(.Row, 26) & "")
            TxtWasgm.Text = Val(.Item(.Row, 27) & "")
            TxtWasPcs.Text = Val(.Item(.Row, 28) & "")
            TxtWasPer.Text = Val(.Item(.Row, 29) & "")

            TxtTotStWt.Text = Val(.Item(.Row, 30) & "")
            TxtTotDiaWt.Text = Val(.Item(.Row, 31) & "")

            ' The rate shown is the sum of MsfWastage rows 16 and 15, e.g. 5000 + 100 = 5100.
            TxtRate.Text = Val(MsfWastage(16, 2) & "") + Val(MsfWastage(15, 2) & "")
            CategoryCode = Trim(.Item(.Row, 35) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 36) & "")
            Tax = Val(.Item(.Row, 37) & "")
            TxtTax.Text = Val(.Item(.Row, 38) & "")
            TxtTotal.Text = Val(.Item(.Row, 39) & "")
            TxtGoldRate.Text = Val(.Item(.Row, 40))
            TxtSilverRate.Text = Val(.Item(.Row, 41) & "")

            TxtStnTax.Text = Val(.Item(.Row, 43) & "")
            TxtDiaTax.Text = Val(.Item(.Row, 44) & "")
            TxtPurity.Text = Val(.Item(.Row, 47) & "")

            TxtTotDiaWtTot.Text = Val(.Item(.Row, 49) & "")
            TxtTotDiaWtCt.Text = Val(.Item(.Row, 50) & "")
            TxtTotDiaWtGm.Text = Val(.Item(.Row, 51) & "")
            TxtTotStWtTot.Text = Val(.Item(.Row, 52) & "")
            TxtTotStWtCt.Text = Val(.Item(.Row, 53) & "")
            TxtTotStWtGm.Text = Val(.Item(.Row, 54) & "")
            SalesCode = Val(.Item(.Row, 56) & "")
            STaxCode = Val(.Item(.Row, 57) & "")

            TxtDealerTagID.Text = Trim(.Item(.Row, 58) & "")
            TxtTagPcs.Text = Val(.Item(.Row, 60) & "")
            TxtTagGrsWt.Text = Val(.Item(.Row, 61) & "")
            TxtTagNetWt.Text = Val(.Item(.Row, 62) & "")
            TxtTagRateId.Text = Val(.Item(.Row, 63) & "")

            TxtTagDiaWt.Text = Val(.Item(.Row, 64) & "")
            TxtTagDiaAmt.Text = Val(.Item(.Row, 65) & "")
            TxtTagStWt.Text = Val(.Item(.Row, 66) & "")
            TxtTagStAmt.Text = Val(.Item(.Row, 67) & "")

            TxtTagDiaPcs.Text = Val(.Item(.Row, 68) & "")
            TxtTagStPcs.Text = Val(.Item(.Row, 69) & "")

            TxtDiamondPcs.Text = Val(.Item(.Row, 70) & "")
            TxtStonePcs.Text = Val(.Item(.Row, 71) & "")

            TxtMaker.Text = Val(.Item(.Row, 72) & "")
            Tag_No = Val(.Item(.Row, 73) & "")
            Certificate = Trim(.Item(.Row, 74) & "")

            PC = Val(.Item(.Row, 75) & "")

            ' PurCostPRG is stored trimmed and upper-cased so later text comparisons do not depend
            ' on case or padding.
            PurCostPRG = UCase(Trim(.Item(.Row, 105) & ""))
            PC = Val(.Item(.Row, 106) & "")
            PPurity = Val(.Item(.Row, 107) & "")
            PRate = Val(.Item(.Row, 108) & "")
            PWasPer = Val(.Item(.Row, 109) & "")
            PWasGm = Val(.Item(.Row, 110) & "")
            PWasFix = Val(.Item(.Row, 111) & "")
            PWasPcs = Val(.Item(.Row, 112) & "")

            PMCPer = Val(.Item(.Row, 113) & "")
            PMCGm = Val(.Item(.Row, 114) & "")
            PMCFix = Val(.Item(.Row, 115) & "")
            PMCPcs = Val(.Item(.Row, 116) & "")

            PHMPer = Val(.Item(.Row, 117) & "")
            PHMGm = Val(.Item(.Row, 118) & "")
            PHMFix = Val(.Item(.Row, 119) & "")
            PHMPcs = Val(.Item(.Row, 120) & "")

            ' The pieces and weights are reloaded from columns 81–84. These are the values the
            ' wastage, Mc, HM and amount formulas below read.
            IntLineSet = Val(.Item(.Row, 76) & "")
            TxtPcs.Text = Val(.Item(.Row, 81) & "")
            TxtGrsWt.Text = Val(.Item(.Row, 82) & "")
            TxtLessWt.Text = Val(.Item(.Row, 83) & "")
            TxtNetWt.Text = Val(.Item(.Row, 84) & "")
            ' Column 86 gets the stone amount without its tax. With the example above, 1030 − 30
            ' stores 1000.
            .Item(.Row, 86) = Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)

            TxtSalAmt.Text = Val(.Item(.Row, 90) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 92) & "")
            ' The amount, tax and total loaded from columns 92–94 are only starting values; the
            ' pricing block near the end replaces them.
            TxtTax.Text = Val(.Item(.Row, 93) & "")
            TxtTotal.Text = Val(.Item(.Row, 94) & "")

            str = ""
            ' The query walks SubProduct → Product → ProductGroup → StockGroup → StockType → Metal
            ' for the chosen sub-product. It returns StockTypeCode, MetalCode, Metal_Code, Purity,
            ' Category, the category's Tax and ProCode. Every nested lookup is TOP 1, so each
            ' column yields at most one value and comes back NULL when a link in the chain is
            ' missing.
            str = "Select (Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode)))StockTypeCode,(select top 1 MetalCode from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
            str = str & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            str = str & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            str = str & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) MetalCode,"
            str = str & "(select top 1 Metal_Code from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
            str = str & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            str = str & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            str = str & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) Metal_Code,"
            str = str & "(select top 1 Purity from StockType with (nolock) where StockTypeCode="
            str = str & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            str = str & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            str = str & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))Purity,(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) Category,(Select top 1 Tax from Category with (nolock) where CategoryCode=(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode)) Tax,ProCode "
            ' The sub-product code is the number after the first backtick in CboSubProName, e.g.
            ' "Ring`42" queries subcode 42. With no backtick InStr gives 0, Mid starts at position
            ' 1, and Val reads the leading digits of the whole text.
            str = str & " from SubProduct D with (nolock) where subcode =" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`", CompareMethod.Binary) + 1))
            RsCategory = SKDATA(str, MainCon)

            ' These are reset before reading so that a missing row or a NULL column leaves zero or
            ' empty values rather than the previous item's values.
            Metal_code = 0
            MetalCode = ""
            StockTypeCode = 0
            ProCode = 0
            Purity = 0


            CategoryCode = ""
            ' Only the first returned row is used.
            If RsCategory.Read Then
                If RsCategory.Item("metalcode") IsNot DBNull.Value Then MetalCode = RsCategory.Item("metalcode")
                If RsCategory.Item("metal_code") IsNot DBNull.Value Then Metal_code = Val(RsCategory.Item("metal_code") & "")
                If RsCategory.Item("StockTypeCode") IsNot DBNull.Value Then StockTypeCode = Val(RsCategory.Item("StockTypeCode") & "")
                If RsCategory.Item("ProCode") IsNot DBNull.Value Then ProCode = Val(RsCategory.Item("ProCode") & "")
                If RsCategory.Item("purity") IsNot DBNull.Value Then Purity = RsCategory.Item("Purity")
                If RsCategory.Item("Tax") IsNot DBNull.Value Then Tax = RsCategory.Item("Tax")

                If RsCategory.Item("Category") IsNot DBNull.Value Then CategoryCode = RsCategory.Item("Category")

                ' PlusRate comes from MsfWastage row 15, the same row that is added into TxtRate
                ' above.
                PlusRate = Val(MsfWastage(15, 2) & "")
                ' The bullion selling rate for the bill date is fetched per company code. Codes in
                ' the first list and in the final Else use the item's StockTypeCode. Codes in the
                ' second list use stock type 26 instead when ProCode is 1 or 25.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                    If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                    Else
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                    End If
                Else
                    TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                End If

                ' A zero rate stops the load unless MetalCode is "O". The exit happens after LstSt
                ' and most fields are already filled but before FillSA runs and FrameWastage is
                ' hidden, so the panel stays open.
                If Val(TxtRate.Text) = 0 And MetalCode <> "O" Then
                    MsgBox("Invalid Rate Master")
                    Exit Sub
                End If

                ' A flat PlusRate takes precedence over the percentage PlusRatePer. For example,
                ' rate 5000 with PlusRatePer 2 becomes 5000 + 100 = 5100.00.
                If Val(PlusRate & "") <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + Val(PlusRate & ""), "0.00")
                ElseIf Val(PlusRatePer & "") <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + Val((Val(TxtRate.Text)) * (Val(PlusRatePer & "") / 100)), "0.00")
                End If
                TxtPurity.Text = Purity
            Else
                ' With no matching sub-product row the rate is blanked and the lookups keep their
                ' reset values.
                TxtRate.Text = ""
            End If

            ' TxtRate is set again from MsfWastage rows 16 and 15 in every case. That sum is
            ' therefore the rate that every amount below is multiplied by.
            TxtRate.Text = Val(MsfWastage(16, 2) & "") + Val(MsfWastage(15, 2) & "")

            ' The wastage basis is chosen in the order percent, fixed, per gram, then per piece. A
            ' value is rounded to two decimals and then shown with three, e.g. net 10.5 at 8% →
            ' 0.84 → "0.840".
            If Val(TxtWasPer.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked = True Then
                    ' ChkSalWasGrsWt chooses whether the percent and per-gram bases use gross or
                    ' net weight.
                    Wastage = Format(Val(Format((Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100, "0.00")), "0.000")
                Else
                    Wastage = Format(Val(Format((Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100, "0.00")), "0.000")
                End If
            ElseIf Val(TxtWasFix.Text) <> 0 Then
                Wastage = Format(Val(Format(Val(TxtWasFix.Text), "0.00")), "0.000")
            ElseIf Val(TxtWasgm.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked = True Then
                    Wastage = Format(Val(Format(Val(TxtGrsWt.Text) * Val(TxtWasgm.Text), "0.00")), "0.000")
                Else
                    Wastage = Format(Val(Format(Val(TxtNetWt.Text) * Val(TxtWasgm.Text), "0.00")), "0.000")
                End If
            Else
                ' The final fallback is pieces × per-piece wastage. When every basis is zero it
                ' yields "0.000".
                Wastage = Format(Val(Format(Val(TxtPcs.Text) * Val(TxtWasPcs.Text), "0.00")), "0.000")
            End If
            TxtWasVal.Text = Wastage
            TxtWasValCheck.Text = Wastage
            ' Wastage amount = wastage weight × the current rate, e.g. 0.84 × 5100 = 4284.
            TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)
            ' The combo and visible box are chosen in the order FIX, PCS, %, GM, with % as the
            ' default. Because these checks use > 0, negative or zero values fall through to the %
            ' display.
            If Val(TxtWasFix.Text) > 0 Then
                CboWas.Text = "FIX"
                TxtWasFix.Visible = True
                TxtWasPcs.Visible = False
                TxtWasgm.Visible = False
                TxtWasPer.Visible = False
            ElseIf Val(TxtWasPcs.Text) > 0 Then
                CboWas.Text = "PCS"
                TxtWasFix.Visible = False
                TxtWasPcs.Visible = True
                TxtWasgm.Visible = False
                TxtWasPer.Visible = False
            ElseIf Val(TxtWasPer.Text) > 0 Then
                CboWas.Text = "%"
                TxtWasFix.Visible = False
                TxtWasPcs.Visible = False
                TxtWasgm.Visible = False
                TxtWasPer.Visible = True
            ElseIf Val(TxtWasgm.Text) > 0 Then
                CboWas.Text = "GM"
                TxtWasFix.Visible = False
                TxtWasPcs.Visible = False
                TxtWasgm.Visible = True
                TxtWasPer.Visible = False

            Else
                CboWas.Text = "%"
                TxtWasFix.Visible = False
                TxtWasPcs.Visible = False
                TxtWasgm.Visible = False
                TxtWasPer.Visible = True
            End If

            ' Mc follows the same basis order as wastage but always uses net weight, e.g. net 10
            ' at 12% gives 1.20. Pieces × per-piece is the fallback.
            If Val(TxtMCper.Text) <> 0 Then
                Mc = Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100), "0.00")
            ElseIf Val(TxtMCfix.Text) <> 0 Then
                Mc = Format(Val(TxtMCfix.Text), "0.00")
            ElseIf Val(TxtMCgm.Text) <> 0 Then
                Mc = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0.00")
            Else
                Mc = Format(Val(Val(TxtPcs.Text) * Val(TxtMCpcs.Text)), "0.00")
            End If
            TxtMCValCheck.Text = Mc
            ' The display order here is FIX, PCS, %, GM, defaulting to %, matching the wastage
            ' panel.
            If Val(TxtMCfix.Text) > 0 Then
                CboMC.Text = "FIX"
                TxtMCfix.Visible = True
                TxtMCpcs.Visible = False
                TxtMCgm.Visible = False
                TxtMCper.Visible = False
            ElseIf Val(TxtMCpcs.Text) > 0 Then
                CboMC.Text = "PCS"
                TxtMCfix.Visible = False
                TxtMCpcs.Visible = True
                TxtMCgm.Visible = False
                TxtMCper.Visible = False

            ElseIf Val(TxtMCper.Text) > 0 Then
                CboMC.Text = "%"
                TxtMCfix.Visible = False
                TxtMCpcs.Visible = False
                TxtMCgm.Visible = False
                TxtMCper.Visible = True

            ElseIf Val(TxtMCgm.Text) > 0 Then
                CboMC.Text = "GM"
                TxtMCfix.Visible = False
                TxtMCpcs.Visible = False
                TxtMCgm.Visible = True
                TxtMCper.Visible = False

            Else
                CboMC.Text = "%"
                TxtMCfix.Visible = False
                TxtMCpcs.Visible = False
                TxtMCgm.Visible = False
                TxtMCper.Visible = True
            End If


            ' HM is derived exactly like Mc: percent of net, fixed, net × per gram, otherwise
            ' pieces × per piece.
            If Val(TxtHMper.Text) <> 0 Then
                HM = Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100), "0.00")
            ElseIf Val(TxtHMfix.Text) <> 0 Then
                HM = Format(Val(TxtHMfix.Text), "0.00")
            ElseIf Val(TxtHMgm.Text) <> 0 Then
                HM = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0.00")
            Else
                HM = Format(Val(Val(TxtPcs.Text) * Val(TxtHMpcs.Text)), "0.00")
            End If
            TxtHMValCheck.Text = HM
            ' The HM combo and box visibility use the same FIX, PCS, %, GM order with % as the
            ' default.
            If Val(TxtHMfix.Text) > 0 Then
                CboHm.Text = "FIX"
                TxtHMfix.Visible = True
                TxtHMpcs.Visible = False
                TxtHMgm.Visible = False
                TxtHMper.Visible = False
            ElseIf Val(TxtHMpcs.Text) > 0 Then
                CboHm.Text = "PCS"
                TxtHMfix.Visible = False
                TxtHMpcs.Visible = True
                TxtHMgm.Visible = False
                TxtHMper.Visible = False
            ElseIf Val(TxtHMper.Text) > 0 Then
                CboHm.Text = "%"
                TxtHMfix.Visible = False
                TxtHMpcs.Visible = False
                TxtHMgm.Visible = False
                TxtHMper.Visible = True

            ElseIf Val(TxtHMgm.Text) > 0 Then
                CboHm.Text = "GM"
                TxtHMfix.Visible = False
                TxtHMpcs.Visible = False
                TxtHMgm.Visible = True
                TxtHMper.Visible = False

            Else
                CboHm.Text = "%"
                TxtHMfix.Visible = False
                TxtHMpcs.Visible = False
                TxtHMgm.Visible = False
                TxtHMper.Visible = True
            End If
            ' Calc runs after Wastage, Mc and HM are set and before the amounts below are
            ' recomputed.
            Call Calc()

            ' For PURCHASE or EXCHANGE, the metal value is (net − wastage) × rate. Tax is taken on
            ' the amount before stones and diamonds, plus their own tax. The stone and diamond
            ' amounts plus their tax are added afterwards, and the total subtracts the tax.
            If Trim(CboOnlineType.Text) = "PURCHASE" Or Trim(CboOnlineType.Text) = "EXCHANGE" Then
                ' Example: net 10, wastage 0.5, rate 5000 gives 47500, before HM, Mc, TxtOtherAmt
                ' and pieces × TxtRateId are added.
                TxtSalAmt.Text = Format(Val((Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                ' Tax is percent Tax of the first amount plus the stone and diamond tax, formatted
                ' to one decimal.
                TxtTax.Text = Format(Val(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                TxtSalAmt.Text = Format(Val((Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTotal.Text = Format(Val(TxtSalAmt.Text) - Val(TxtTax.Text), "0.00")
            Else
                ' For the listed company codes and for every other code, the same two formulas
                ' apply, chosen by StrRateMode.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    If StrRateMode Then
                        ' When StrRateMode is set, no metal value is included. The amount is HM +
                        ' Mc + TxtOtherAmt + pieces × TxtRateId, and tax is taken on that sum.
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        ' The stone and diamond totals are added back with their tax removed.
                        ' Because TxtTotStAmt already includes the tax from column 43, this adds
                        ' the untaxed column 32 value.
                        TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        ' Otherwise the metal value is (net + wastage) × rate, the opposite sign
                        ' from the purchase/exchange branch, e.g. (10 + 0.5) × 5000 = 52500.
                        TxtSalAmt.Text = Format(Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                Else
                    If StrRateMode Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        TxtSalAmt.Text = Format(Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                End If
                ' For sales the total is amount plus tax, whereas the purchase/exchange branch
                ' subtracts the tax.
                TxtTotal.Text = Format(Val(TxtSalAmt.Text) + Val(TxtTax.Text), "0.00")
            End If

            ' A zero tax is shown as an empty box rather than "0.0".
            If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""
            ' FillSA runs only after every field and variable above is set. The wastage frame is
            ' then hidden, which happens only when the method was not left early at the rate
            ' check.
            Call FillSA()
            FrameWastage.Visible = False
        End With
    End Sub
End Class
