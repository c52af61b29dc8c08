' Applies the values edited in the wastage panel to the selected sales row, then reloads the item
' entry fields from that row. The Button6 handler first copies the stone lines that share the
' row's stone-line key from LstStone into LstSt. It then writes column 2 of MsfWastage back into
' fixed MsfSA columns and loads the MsfSA row into text boxes and form-level fields. Next it looks
' up metal, stock type, purity, tax and category for the sub-product, derives wastage,
' making-charge and HM values, and recomputes sale amount, tax and total by transaction type and
' company code. It ends by calling FillSA and hiding FrameWastage, so MsfSA.Row must point at the
' intended row before the click.
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When the metal rate check exits early, LstSt has already been refilled and the MsfSA columns
    ''' already overwritten, but FillSA is not called and FrameWastage stays visible.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim i As Int32 = 0
        Dim cmd As String


        ' LstSt is rebuilt from scratch on each click. It keeps only the LstStone lines whose
        ' subitem 13 equals column 13 of the selected MsfSA row. Val turns blank keys into 0, so a
        ' row with no key matches every stone line whose key is also blank or zero.
        With LstSt
            .Items.Clear()
            For i = 0 To LstStone.Items.Count - 1
                If Val(Trim(LstStone.Items(i).SubItems(13).Text) & "") = Val(MsfSA.Item(MsfSA.Row, 13) & "") Then
                    ' The item text is a running serial number starting at 1, not LstStone's own
                    ' numbering.
                    .Items.Add(.Items.Count + 1)
                    ' Each Add appends the next subitem with its number as placeholder text, and
                    ' .Text replaces that text at once. Target subitem 1 therefore takes source
                    ' subitem 1, and the mapping stays one-to-one up to subitem 18.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(LstStone.Items(i).SubItems(1).Text)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(LstStone.Items(i).SubItems(2).Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(LstStone.Items(i).SubItems(3).Text)
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(LstStone.Items(i).SubItems(4).Text)
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(LstStone.Items(i).SubItems(5).Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(LstStone.Items(i).SubItems(6).Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(LstStone.Items(i).SubItems(7).Text)
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(LstStone.Items(i).SubItems(8).Text)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(LstStone.Items(i).SubItems(9).Text)
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(LstStone.Items(i).SubItems(10).Text)
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(LstStone.Items(i).SubItems(11).Text)
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(LstStone.Items(i).SubItems(12).Text)
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Trim(LstStone.Items(i).SubItems(13).Text)
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(LstStone.Items(i).SubItems(14).Text)
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(LstStone.Items(i).SubItems(15).Text)
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Trim(LstStone.Items(i).SubItems(16).Text)
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(LstStone.Items(i).SubItems(17).Text)
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Trim(LstStone.Items(i).SubItems(18).Text)
                    ' From here the mapping shifts by two: target subitems 19 to 36 take source
                    ' subitems 21 to 38. LstStone subitems 19 and 20 are not carried into LstSt.
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Trim(LstStone.Items(i).SubItems(21).Text)
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Trim(LstStone.Items(i).SubItems(22).Text)
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Trim(LstStone.Items(i).SubItems(23).Text)
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(LstStone.Items(i).SubItems(24).Text)
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(LstStone.Items(i).SubItems(25).Text)
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(LstStone.Items(i).SubItems(26).Text)
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Trim(LstStone.Items(i).SubItems(27).Text)
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Trim(LstStone.Items(i).SubItems(28).Text)
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Trim(LstStone.Items(i).SubItems(29).Text)
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Trim(LstStone.Items(i).SubItems(30).Text)
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Trim(LstStone.Items(i).SubItems(31).Text)
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(LstStone.Items(i).SubItems(32).Text)
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Trim(LstStone.Items(i).SubItems(33).Text)
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Trim(LstStone.Items(i).SubItems(34).Text)
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Trim(LstStone.Items(i).SubItems(35).Text)
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Trim(LstStone.Items(i).SubItems(36).Text)
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(LstStone.Items(i).SubItems(37).Text)
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = Trim(LstStone.Items(i).SubItems(38).Text)

                End If
            Next
        End With


        ' The loads below read the currently selected MsfSA row. Several targets (TxtPcs, the
        ' weights, PC, TxtSalAmt, TxtTax, TxtTotal, TxtStnTax, TxtDiaTax) are assigned again
        ' further down, and the later assignment is the one that stays.
        With MsfSA
            ' Appending an empty string before Trim or Val makes a Nothing cell read as empty
            ' text, so missing cells become blank text or 0.
            TxtTagNo.Text = Trim(.Item(.Row, 1) & "")
            TxtGrsWt.Text = Trim(.Item(.Row, 3) & "")
            TxtLessWt.Text = Trim(.Item(.Row, 4) & "")
            TxtNetWt.Text = Trim(.Item(.Row, 5) & "")
            TxtPcs.Text = Trim(.Item(.Row, 6) & "")
            ' Wastage, Mc and HM read here are recalculated further down from the wastage, MC and
            ' HM boxes. CounterCode and StoneLine keep these grid values.
            Wastage = Val(.Item(.Row, 7) & "")
            Mc = Val(.Item(.Row, 8) & "")
            HM = Val(.Item(.Row, 9) & "")
            CboProName.Text = Trim(.Item(.Row, 10) & "")
            CboSubProName.Text = Trim(.Item(.Row, 11) & "")
            CounterCode = Val(.Item(.Row, 12) & "")
            StoneLine = Val(.Item(.Row, 13) & "")
            TxtRateId.Text = Val(.Item(.Row, 14))
            ' The stone total adds the stored stone tax in column 43 to the stone amount in column
            ' 32, and the diamond total adds column 44 to column 33. For example, 1500 in column
            ' 32 and 45 in column 43 shows 1545.
            TxtTotStAmt.Text = Val(.Item(.Row, 32) & "") + Val(.Item(.Row, 43) & "")
            TxtTotDiaAmt.Text = Val(.Item(.Row, 33) & "") + Val(.Item(.Row, 44) & "")
            TxtStnTax.Text = Val(.Item(.Row, 43) & "")
            TxtDiaTax.Text = Val(.Item(.Row, 44) & "")
            TxtSalManCodeS.Text = Trim(.Item(.Row, 16) & "")
            ' The size combo is refilled with the SizeMaster row whose code is in column 17, and a
            ' blank code becomes 0 through Val. When nothing comes back, the combo text is left
            ' unchanged.
            CboSize = conset.FillComboBox1(CboSize, "Select SizeName Name,SizeCode Code from SizeMaster with (nolock) where SizeCode=" & Val(.Item(.Row, 17) & ""), conset.MainCon, "", 1)
            If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items(0)
            ' Rows 1 to 12 of MsfWastage column 2 are written into MsfSA columns 18 to 29, in the
            ' order %, gm, fix, pcs for each group. Wastage rows 1-4 go to columns 29, 27, 26 and
            ' 28; MC rows 5-8 go to 21, 19, 18 and 20; HM rows 9-12 go to 25, 23, 22 and 24. These
            ' writes must come before the text box loads below, which read the same columns back.
            .Item(.Row, 29) = MsfWastage.Item(1, 2) & ""
            .Item(.Row, 27) = MsfWastage.Item(2, 2) & ""
            .Item(.Row, 26) = MsfWastage.Item(3, 2) & ""
            .Item(.Row, 28) = MsfWastage.Item(4, 2) & ""
            .Item(.Row, 21) = MsfWastage.Item(5, 2) & ""
            .Item(.Row, 19) = MsfWastage.Item(6, 2) & ""
            .Item(.Row, 18) = MsfWastage.Item(7, 2) & ""

            .Item(.Row, 20) = MsfWastage.Item(8, 2) & ""
            .Item(.Row, 25) = MsfWastage.Item(9, 2) & ""
            .Item(.Row, 23) = MsfWastage.Item(10, 2) & ""
            .Item(.Row, 22) = MsfWastage.Item(11, 2) & ""
            .Item(.Row, 24) = MsfWastage.Item(12, 2) & ""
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
            ' The rate starts as the sum of MsfWastage rows 15 and 16 in column 2. The same sum is
            ' assigned again after the metal lookup.
            TxtRate.Text = Val(MsfWastage.Item(16, 2) & "") + Val(MsfWastage.Item(15, 2) & "")
            ' CategoryCode and Tax from columns 35 and 37 are replaced by the product lookup
            ' below. CategoryCode is reset even when no row is found, while Tax keeps the grid
            ' value unless the lookup returns a non-null tax.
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
            '***********Adding Purchase Cost Price*********
            PurCostPRG = UCase(Trim(.Item(.Row, 105) & ""))
            ' PC was read from column 75 just above and is overwritten here by column 106, so
            ' column 106 is the value kept.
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
            IntLineSet = Val(.Item(.Row, 76) & "")
            ' Pieces and weights are reloaded from columns 81 to 84, replacing the values taken
            ' from columns 3 to 6 earlier. Every wastage, MC, HM and amount calculation below uses
            ' these.
            TxtPcs.Text = Val(.Item(.Row, 81) & "")
            TxtGrsWt.Text = Val(.Item(.Row, 82) & "")
            TxtLessWt.Text = Val(.Item(.Row, 83) & "")
            TxtNetWt.Text = Val(.Item(.Row, 84) & "")
            ' Column 86 receives the stone amount without its tax. TxtTotStAmt was column 32 plus
            ' column 43 and TxtStnTax is column 43, so the result is column 32 again: 1545 - 45 =
            ' 1500.
            .Item(.Row, 86) = Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)
            ' TxtSalAmt takes column 90 and is immediately replaced by column 92. It, TxtTax and
            ' TxtTotal are all recomputed again at the end.
            TxtSalAmt.Text = Val(.Item(.Row, 90) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 92) & "")
            TxtTax.Text = Val(.Item(.Row, 93) & "")
            TxtTotal.Text = Val(.Item(.Row, 94) & "")
            cmd = ""
            ' The query walks SubProduct, Product, ProductGroup, StockGroup, StockType and Metal
            ' through nested top-1 subqueries. For one sub-product it returns the stock type, both
            ' metal codes, purity, category, the category's tax and the product code. A missing
            ' link yields NULL for the columns past it rather than dropping the row.
            cmd = "Select (Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode)))StockTypeCode,(select top 1 MetalCode from Metal where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
            cmd += "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            cmd += "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            cmd += "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) MetalCode,"
            cmd += "(select top 1 Metal_Code from Metal where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
            cmd += "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            cmd += "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            cmd += "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) Metal_Code,"
            cmd += "(select top 1 Purity from StockType with (nolock) where StockTypeCode="
            cmd += "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            cmd += "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            cmd += "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))Purity,(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) Category,(Select top 1 Tax from Category with (nolock) where CategoryCode=(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode)) Tax,ProCode "
            ' The sub-product code is the number after the first backtick in the combo text, so
            ' "RING`12" gives 12. With no backtick, InStr returns 0 and Mid starts at 1, so Val
            ' reads the leading number of the whole text.
            cmd = cmd & " from SubProduct D with (nolock) where subcode =" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))
            RsCategory = conset.SKDATA(cmd, conset.MainCon)
            ' These fields are reset before reading. A sub-product with no row, or with NULL
            ' columns, therefore leaves metal, stock type, product, purity and category at 0 or
            ' empty rather than at values from an earlier row.
            Metal_code = 0
            MetalCode = ""
            StockTypeCode = 0
            ProCode = 0
            Purity = 0
            CategoryCode = ""
            ' Only the first returned row is read.
            If RsCategory.Read Then
                If Not IsDBNull(RsCategory.Item("metalcode")) Then
                    MetalCode = RsCategory.Item("metalcode")
                End If
                If Not IsDBNull(RsCategory.Item("metal_code")) Then
                    Metal_code = Val(RsCategory.Item("metal_code") & "")
                End If
                If Not IsDBNull(RsCategory.Item("StockTypeCode")) Then
                    StockTypeCode = Val(RsCategory.Item("StockTypeCode") & "")
                End If
                If Not IsDBNull(RsCategory.Item("ProCode")) Then
                    ProCode = Val(RsCategory.Item("ProCode") & "")
                End If
                If Not IsDBNull(RsCategory.Item("purity")) Then
                    Purity = RsCategory.Item("Purity")
                End If
                If Not IsDBNull(RsCategory.Item("Tax")) Then
                    Tax = RsCategory.Item("Tax")
                End If
                If Not IsDBNull(RsCategory.Item("Category")) Then
                    CategoryCode = RsCategory.Item("Category")
                End If
                ' PlusRate is MsfWastage row 15, column 2, a flat amount added to the looked-up
                ' rate.
                PlusRate = Val(MsfWastage.Item(15, 2) & "")
                ' For this first group of company codes, the bullion rate for the bill date and
                ' stock type is used. The order rate is kept only when OrderRate is nonzero and
                ' OrderType is C.
                If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                    If Val(OrderRate) = 0 Or UCase(Trim(OrderType)) <> "C" Then
                        ' Formatting the bill date to dd/MMM/yyyy and converting it back with
                        ' CDate drops the time part. The rate is then formatted to two decimals.
                        TxtRate.Text = Format(Val(conset.bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), StockTypeCode, "SRate")), "0.00")
                    Else
                        TxtRate.Text = Format(Val(OrderRate), "0.00")
                    End If
                ElseIf UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                    ' For this second group, products 1 and 25 are priced with stock type 26
                    ' instead of the stock type found by the lookup.
                    If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                        TxtRate.Text = Format(Val(conset.bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), 26, "SRate")), "0.00")
                    Else
                        TxtRate.Text = Format(Val(conset.bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), StockTypeCode, "SRate")), "0.00")
                    End If
                Else
                    TxtRate.Text = Format(Val(conset.bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), StockTypeCode, "SRate")), "0.00")
                End If
                ' A zero rate stops the apply unless MetalCode is O. Stopping here leaves
                ' FrameWastage open and FillSA uncalled.
                If Val(TxtRate.Text) = 0 And MetalCode <> "O" Then
                    MsgBox("Invalid Rate Master")
                    Exit Sub
                End If
                ' The flat PlusRate takes precedence, and PlusRatePer applies only when PlusRate
                ' is zero. For example, rate 5000 with PlusRatePer 2 gives 5000 + 100 = 5100.00.
                If Val(PlusRate & "") <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + (Val(PlusRate & "")), "0.00")
                ElseIf Val(PlusRatePer & "") <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + (Val(TxtRate.Text) * (Val(PlusRatePer & "") / 100)), "0.00")
                End If
                TxtPurity.Text = Purity
            Else
                ' With no sub-product row, the rate is cleared and the zero-rate check is skipped.
                TxtRate.Text = ""
            End If
            ' This replaces whatever rate the lookup produced with MsfWastage rows 16 plus 15,
            ' unformatted, so 5000 and 100 give "5100". From the lookup, only the zero-rate exit,
            ' TxtPurity and the metal, stock type, product, tax and category fields remain in
            ' effect.
            TxtRate.Text = Val(MsfWastage.Item(16, 2) & "") + Val(MsfWastage.Item(15, 2) & "")
            ' Wastage uses the first nonzero basis in the order %, fix, gm, and pcs otherwise. The
            ' % and gm bases use gross weight when ChkSalWasGrsWt is checked and net weight when
            ' it is not, and results round to three decimals. For example, net 10.250 at 8% gives
            ' 0.820.
            If Val(TxtWasPer.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked = True Then
                    Wastage = Format(Val(Format(Val((Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                Else
                    Wastage = Format(Val(Format(Val((Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                End If
            ElseIf Val(TxtWasFix.Text) <> 0 Then
                Wastage = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
            ElseIf Val(TxtWasgm.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked = True Then
                    Wastage = Format(Val(Format(Val(Val(TxtGrsWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
                Else
                    Wastage = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
                End If
            Else
                ' When %, fix and gm are all zero the pcs basis is used, which also gives 0 when
                ' TxtWasPcs is zero.
                Wastage = Format(Val(Format(Val(Val(TxtPcs.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
            End If

            TxtWasVal.Text = Wastage
            TxtWasValCheck.Text = Wastage
            ' The wastage amount is wastage weight times rate, for example 0.820 x 5100 = 4182.
            TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)
            ' The combo chooses its basis in the order fix, pcs, %, gm and tests for values above
            ' 0, which differs from the order used for the calculation above. When several boxes
            ' hold values, the basis shown can differ from the one used. With none positive it
            ' shows %.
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
            ' MC follows the same first-nonzero order of %, fix, gm, then pcs, but always uses net
            ' weight. The % basis values that share of the net weight at the rate, and results
            ' round to whole units. For example, net 10 at 12% with rate 5100 gives 1.2 x 5100 =
            ' 6120.
            If Val(TxtMCper.Text) <> 0 Then
                Mc = Format(((Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100) * Val(TxtRate.Text))), "0")
            ElseIf Val(TxtMCfix.Text) <> 0 Then
                Mc = Format(Val(TxtMCfix.Text), "0")
            ElseIf Val(TxtMCgm.Text) <> 0 Then
                Mc = Format(Val(TxtNetWt.Text) * Val(TxtMCgm.Text), "0")
            Else
                Mc = Format(Val(TxtPcs.Text) * Val(TxtMCpcs.Text), "0")
            End If
            TxtMCValCheck.Text = Mc
            ' The MC combo uses the same fix, pcs, %, gm display order and % default as the
            ' wastage combo.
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
            ' HM is computed like MC from its own four boxes and also rounds to whole units.
            If Val(TxtHMper.Text) <> 0 Then
                HM = Format(((Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100) * Val(TxtRate.Text))), "0")
            ElseIf Val(TxtHMfix.Text) <> 0 Then
                HM = Format(Val(TxtHMfix.Text), "0")
            ElseIf Val(TxtHMgm.Text) <> 0 Then
                HM = Format(Val(TxtNetWt.Text) * Val(TxtHMgm.Text), "0")
            Else
                HM = Format(Val(TxtPcs.Text) * Val(TxtHMpcs.Text), "0")
            End If
            TxtHMValCheck.Text = HM
            ' The HM combo uses the same display order and % default as the wastage and MC combos.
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
            ' Calc runs before the amounts below are set, so any TxtSalAmt, TxtTax or TxtTotal
            ' values it sets are overwritten here.
            Calc()
            ' Purchase and exchange subtract wastage from net weight and compute tax only on the
            ' metal value plus charges, to which diamond and stone taxes are added. The sale
            ' amount then adds diamond and stone amounts together with their taxes, and the total
            ' is the sale amount minus tax. For example, net 10, wastage 0.5, rate 5000 and Tax 3
            ' with no other charges give a sale of 47500.00, tax of 1425.0 and total of 46075.00.
            If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                TxtSalAmt.Text = Format((Val((Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text))) + (Val(HM)) + (Val(Mc)) + (Val(TxtOtherAmt.Text)) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTax.Text = Format((Val(Format(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + (Val(TxtDiaTax.Text)) + (Val(TxtStnTax.Text)), "0.0")
                TxtSalAmt.Text = Format((Val((Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text))) + (Val(HM)) + (Val(Mc)) + (Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTotal.Text = Format(Val(TxtSalAmt.Text) - Val(TxtTax.Text), "0.00")
            Else

                ' The branches for these company codes use the same formulas as the other company
                ' codes, and in both the result depends only on StrRateMode.
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    ' In rate mode the metal value is left out, so only HM, MC, other and
                    ' per-piece charges are taxed. Diamond and stone amounts are then added net of
                    ' their taxes, which are counted in TxtTax instead.
                    If StrRateMode = True Then
                        TxtSalAmt.Text = Format((Val(HM)) + (Val(Mc)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format((Val(Format(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + (Val(TxtDiaTax.Text)) + (Val(TxtStnTax.Text)), "0.0")
                        TxtSalAmt.Text = Format((Val(HM)) + (Val(Mc)) + (Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        ' Sales add wastage to net weight: net 10 plus wastage 0.82 at 5100 gives
                        ' 55182.00 before charges. Tax is Tax percent of that plus charges,
                        ' rounded to one decimal, plus the diamond and stone taxes.
                        TxtSalAmt.Text = Format((Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text))) + (Val(HM)) + (Val(Mc)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format((Val(Format(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + (Val(TxtDiaTax.Text)) + (Val(TxtStnTax.Text)), "0.0")
                        TxtSalAmt.Text = Format((Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text))) + (Val(HM)) + (Val(Mc)) + (Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")

                    End If

                Else
                    If StrRateMode = True Then
                        TxtSalAmt.Text = Format((Val(HM)) + (Val(Mc)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format((Val(Format(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + (Val(TxtDiaTax.Text)) + (Val(TxtStnTax.Text)), "0.0")
                        TxtSalAmt.Text = Format((Val(HM)) + (Val(Mc)) + (Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        TxtSalAmt.Text = Format((Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text))) + (Val(HM)) + (Val(Mc)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format((Val(Format(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + (Val(TxtDiaTax.Text)) + (Val(TxtStnTax.Text)), "0.0")
                        TxtSalAmt.Text = Format((Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text))) + (Val(HM)) + (Val(Mc)) + (Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If

                End If
                ' The sales total adds tax to the sale amount, whereas the purchase and exchange
                ' total subtracts it.
                TxtTotal.Text = Format(Val(TxtSalAmt.Text) + Val(TxtTax.Text), "0.00")
            End If
            ' A zero tax is shown as a blank box.
            If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""
            ' FillSA runs only after every field has been recomputed, and the wastage frame is
            ' hidden last; neither happens when the zero-rate check exits.
            Call FillSA()
            FrameWastage.Visible = False
        End With


    End Sub

End Class
