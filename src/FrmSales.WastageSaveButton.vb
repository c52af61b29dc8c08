' Handles Button6 by loading the selected MsfSA grid row into the sales entry fields and writing
' the edited wastage, making-charge (Mc) and HM values from column 2 of MsfWastage back into that
' row. It then looks up the sub-product's stock type, metal, purity, category and tax, and sets
' the rate. Next it computes wastage weight, Mc and HM from whichever basis is non-zero, and shows
' only the matching entry box. Finally it calls Calc, sets the sale amount, tax and total by
' transaction type, refreshes the grid through MsfSA_RowColChange and FillSA, and hides the
' wastage frame. Every value is read through Val or Trim with & "", so empty or null cells become
' 0 or an empty string instead of raising errors.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim i As Integer = 0
        Dim SqlStr As String
        With MsfSA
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
            ' The rate id is loaded here from column 14, then reloaded below after column 14 has
            ' been replaced by row 17 of MsfWastage.
            TxtRateId.Text = Val(.Item(.Row, 14))

            ' Stone and diamond totals include their tax, for example 1000 in column 32 plus 30 in
            ' column 43 gives 1030; the tax columns are also kept separately so later steps can
            ' remove or add them again.
            TxtTotStAmt.Text = Val(.Item(.Row, 32) & "") + Val(.Item(.Row, 43) & "")
            TxtTotDiaAmt.Text = Val(.Item(.Row, 33) & "") + Val(.Item(.Row, 44) & "")
            TxtStnTax.Text = Val(.Item(.Row, 43) & "") : TxtDiaTax.Text = Val(.Item(.Row, 44) & "")
            TxtSalManCodeS.Text = Trim(.Item(.Row, 16) & "")

            ' The size combo is refilled with just the size whose code is in column 17, and the
            ' first returned entry is selected; if nothing matches, the combo text is left
            ' unchanged.
            CboSize = conset.FillComboBox1(CboSize, "Select SizeName Name,SizeCode Code from SizeMaster with (nolock) where SizeCode=" & Val(.Item(.Row, 17) & ""), conset.MainCon, "", 1)
            If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items.Item(0)

            ' Rows 1 to 12 of MsfWastage hold the percentage, per-gram, fixed and per-piece
            ' values, in that order, for wastage (rows 1 to 4), Mc (rows 5 to 8) and HM (rows 9 to
            ' 12). They go into grid columns 29/27/26/28, 21/19/18/20 and 25/23/22/24, which must
            ' happen before those columns are read back into the text boxes below.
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
            .Item(.Row, 14) = MsfWastage.Item(17, 2) & ""
            TxtRateId.Text = Val(.Item(.Row, 14))

            ' These text boxes now show the values just copied from the wastage grid, and they
            ' drive the wastage, Mc and HM calculations further down.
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
            ' Row 16 of the wastage grid is the base rate and row 15 an amount added to it, for
            ' example 5000 + 100 gives 5100.
            TxtRate.Text = Val(MsfWastage.Item(16, 2) & "") + Val(MsfWastage.Item(15, 2) & "")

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
            WholeSale3 = Val(.Item(.Row, 124) & "")
            PurCostPRG = UCase(Trim(.Item(.Row, 105) & ""))
            ' PC is assigned from column 75 above and again here from column 106, so it ends up
            ' holding the column 106 value.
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

            ' Pieces and weights are reloaded from columns 81 to 84, and these values are the ones
            ' used in the calculations below rather than those from columns 3 to 6.
            TxtPcs.Text = Val(.Item(.Row, 81) & "")
            TxtGrsWt.Text = Val(.Item(.Row, 82) & "")
            TxtLessWt.Text = Val(.Item(.Row, 83) & "")
            TxtNetWt.Text = Val(.Item(.Row, 84) & "")

            ' Column 86 gets the stone amount without its tax; for example, 1030 minus 30 gives
            ' back 1000.
            .Item(.Row, 86) = Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)
            TxtSalAmt.Text = Val(.Item(.Row, 90) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 92) & "")
            TxtTax.Text = Val(.Item(.Row, 93) & "")
            TxtTotal.Text = Val(.Item(.Row, 94) & "")


            SqlStr = ""
            ' For the sub-product, the query walks Product to ProductGroup to StockGroup to
            ' StockType to Metal using nested top 1 subqueries. It returns StockTypeCode,
            ' MetalCode, Metal_Code, Purity, the product Category, that category's Tax, and
            ' ProCode.
            SqlStr = "Select " & _
                "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode)))StockTypeCode," & _
                "(select top 1 MetalCode from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
            SqlStr = SqlStr & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            SqlStr = SqlStr & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            SqlStr = SqlStr & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) MetalCode,"
            SqlStr = SqlStr & "(select top 1 Metal_Code from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
            SqlStr = SqlStr & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            SqlStr = SqlStr & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            SqlStr = SqlStr & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) Metal_Code,"
            SqlStr = SqlStr & "(select top 1 Purity from StockType with (nolock) where StockTypeCode="
            SqlStr = SqlStr & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
            SqlStr = SqlStr & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
            SqlStr = SqlStr & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))Purity,(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) Category,(Select top 1 Tax from Category with (nolock) where CategoryCode=(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode)) Tax,ProCode "
            ' The sub-product code is the number after the backtick in the combo text, so
            ' "Ring`12" gives 12. Without a backtick, Val reads the whole text and returns only
            ' its leading digits, or 0.
            SqlStr = SqlStr & " from SubProduct D with (nolock) where subcode =" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))
            RsCategory = conset.SKDATA(SqlStr, conset.MainCon)
            ' The looked-up values are reset first so that a missing row or a null column leaves
            ' zero or empty instead of values from the previous row. Tax is not reset here, so it
            ' keeps the column 37 value when the lookup returns null.
            Metal_code = 0 : MetalCode = "" : StockTypeCode = 0 : ProCode = 0 : Purity = 0 : CategoryCode = ""
            If RsCategory.Read Then
                If Not (RsCategory.Item("metalcode") Is DBNull.Value) Then MetalCode = RsCategory.Item("metalcode")
                If Not (RsCategory.Item("metal_code") Is DBNull.Value) Then Metal_code = Val(RsCategory.Item("metal_code") & "")
                If Not (RsCategory.Item("StockTypeCode") Is DBNull.Value) Then StockTypeCode = Val(RsCategory.Item("StockTypeCode") & "")
                If Not (RsCategory.Item("ProCode") Is DBNull.Value) Then ProCode = Val(RsCategory.Item("ProCode") & "")
                If Not (RsCategory.Item("purity") Is DBNull.Value) Then Purity = RsCategory.Item("Purity")
                If Not (RsCategory.Item("Tax") Is DBNull.Value) Then Tax = RsCategory.Item("Tax")
                If Not (RsCategory.Item("Category") Is DBNull.Value) Then CategoryCode = RsCategory.Item("Category")

                PlusRate = Val(MsfWastage.Item(15, 2) & "")
                ' The rate source depends on the company code. For the second group of codes,
                ' ProCode 1 or 25 reads the rate for stock type 26 instead of the product's own
                ' stock type. In every case the date goes in as dd/MMM/yyyy and the result is
                ' formatted to two decimals.
                If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                    TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                ElseIf UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                    If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                    Else
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                    End If
                Else
                    TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                End If
                ' A zero rate stops the handler unless the metal code is "O". The grid cells
                ' already written above stay changed and the wastage frame stays open.
                If Val(TxtRate.Text) = 0 And MetalCode <> "O" Then
                    MsgBox("Invalid Rate Master") : Exit Sub
                End If
                ' The flat PlusRate is applied first. The class-level percentage PlusRatePer is
                ' used only when PlusRate is zero; for example, a rate of 5000 with 2 percent
                ' becomes 5100.00.
                If Val(PlusRate & "") <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + Val(PlusRate & ""), "0.00")
                ElseIf Val(PlusRatePer & "") <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * (Val(PlusRatePer & "") / 100)), "0.00")
                End If
                TxtPurity.Text = Purity
            Else
                ' If no sub-product row is found, the rate is blanked here.
                TxtRate.Text = ""
            End If
            ' The rate used by every calculation below is set here from wastage grid rows 16 and
            ' 15, whichever branch ran above.
            TxtRate.Text = Val(MsfWastage.Item(16, 2) & "") + Val(MsfWastage.Item(15, 2) & "")

            ' Wastage weight uses the first non-zero basis in this order: percentage, fixed, per
            ' gram, then per piece. For example, net 10 with 8 percent gives 10 * 8 / 100 = 0.800.
            ' The checkbox switches the percentage and per-gram bases from net weight to gross
            ' weight, and the result is rounded to three decimals.
            If Val(TxtWasPer.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked Then
                    Wastage = Format(Val(Format(Val(Val(Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                Else
                    Wastage = Format(Val(Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                End If
            ElseIf Val(TxtWasFix.Text) <> 0 Then
                Wastage = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
            ElseIf Val(TxtWasgm.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked Then
                    Wastage = Format(Val(Format(Val(Val(TxtGrsWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
                Else
                    Wastage = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
                End If
            Else
                Wastage = Format(Val(Format(Val(Val(TxtPcs.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
            End If
            TxtWasVal.Text = Wastage
            TxtWasValCheck.Text = Wastage
            ' Wastage amount is the wastage weight times the rate, for example 0.8 * 5100 = 4080.
            TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)

            ' The basis shown in the combo is chosen in a different order (fixed, pieces, percent,
            ' grams) and needs a value above zero. Zero or negative values fall through to "%",
            ' with only the percentage box visible.
            If Val(TxtWasFix.Text) > 0 Then
                CboWas.Text = "FIX" : TxtWasFix.Visible = True
                TxtWasPcs.Visible = False : TxtWasgm.Visible = False : TxtWasPer.Visible = False
            ElseIf Val(TxtWasPcs.Text) > 0 Then
                CboWas.Text = "PCS" : TxtWasFix.Visible = False
                TxtWasPcs.Visible = True : TxtWasgm.Visible = False : TxtWasPer.Visible = False
            ElseIf Val(TxtWasPer.Text) > 0 Then
                CboWas.Text = "%" : TxtWasFix.Visible = False
                TxtWasPcs.Visible = False : TxtWasgm.Visible = False : TxtWasPer.Visible = True
            ElseIf Val(TxtWasgm.Text) > 0 Then
                CboWas.Text = "GM" : TxtWasFix.Visible = False
                TxtWasPcs.Visible = False : TxtWasgm.Visible = True : TxtWasPer.Visible = False
            Else : CboWas.Text = "%" : TxtWasFix.Visible = False
                TxtWasPcs.Visible = False : TxtWasgm.Visible = False : TxtWasPer.Visible = True
            End If

            ' Mc uses the same priority as wastage but always on net weight. The percentage basis
            ' is a weight share converted to money by the rate, for example net 10 at 12 percent
            ' and rate 5000 gives 1.2 * 5000 = 6000. The result is rounded to a whole number.
            If Val(TxtMCper.Text) <> 0 Then
                Mc = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100)) * Val(TxtRate.Text), "0")
            ElseIf Val(TxtMCfix.Text) <> 0 Then
                Mc = Format(Val(TxtMCfix.Text), "0")
            ElseIf Val(TxtMCgm.Text) <> 0 Then
                Mc = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0")
            Else
                Mc = Format(Val(Val(TxtPcs.Text) * Val(TxtMCpcs.Text)), "0")
            End If
            TxtMCValCheck.Text = Mc
            If Val(TxtMCfix.Text) > 0 Then
                CboMC.Text = "FIX" : TxtMCfix.Visible = True
                TxtMCpcs.Visible = False : TxtMCgm.Visible = False : TxtMCper.Visible = False
            ElseIf Val(TxtMCpcs.Text) > 0 Then
                CboMC.Text = "PCS" : TxtMCfix.Visible = False
                TxtMCpcs.Visible = True : TxtMCgm.Visible = False : TxtMCper.Visible = False
            ElseIf Val(TxtMCper.Text) > 0 Then
                CboMC.Text = "%" : TxtMCfix.Visible = False
                TxtMCpcs.Visible = False : TxtMCgm.Visible = False : TxtMCper.Visible = True
            ElseIf Val(TxtMCgm.Text) > 0 Then
                CboMC.Text = "GM" : TxtMCfix.Visible = False
                TxtMCpcs.Visible = False : TxtMCgm.Visible = True : TxtMCper.Visible = False
            Else : CboMC.Text = "%" : TxtMCfix.Visible = False
                TxtMCpcs.Visible = False : TxtMCgm.Visible = False : TxtMCper.Visible = True
            End If

            ' HM follows exactly the same rules as Mc, including net weight only, conversion by
            ' the rate for percentages, and rounding to a whole number.
            If Val(TxtHMper.Text) <> 0 Then
                HM = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100)) * Val(TxtRate.Text), "0")
            ElseIf Val(TxtHMfix.Text) <> 0 Then
                HM = Format(Val(TxtHMfix.Text), "0")
            ElseIf Val(TxtHMgm.Text) <> 0 Then
                HM = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0")
            Else
                HM = Format(Val(Val(TxtPcs.Text) * Val(TxtHMpcs.Text)), "0")
            End If
            TxtHMValCheck.Text = HM
            If Val(TxtHMfix.Text) > 0 Then
                CboHm.Text = "FIX" : TxtHMfix.Visible = True
                TxtHMpcs.Visible = False : TxtHMgm.Visible = False : TxtHMper.Visible = False
            ElseIf Val(TxtHMpcs.Text) > 0 Then
                CboHm.Text = "PCS" : TxtHMfix.Visible = False
                TxtHMpcs.Visible = True : TxtHMgm.Visible = False : TxtHMper.Visible = False
            ElseIf Val(TxtHMper.Text) > 0 Then
                CboHm.Text = "%" : TxtHMfix.Visible = False
                TxtHMpcs.Visible = False : TxtHMgm.Visible = False : TxtHMper.Visible = True
            ElseIf Val(TxtHMgm.Text) > 0 Then
                CboHm.Text = "GM" : TxtHMfix.Visible = False
                TxtHMpcs.Visible = False : TxtHMgm.Visible = True : TxtHMper.Visible = False
            Else : CboHm.Text = "%" : TxtHMfix.Visible = False
                TxtHMpcs.Visible = False : TxtHMgm.Visible = False : TxtHMper.Visible = True
            End If

            ' Calc runs before the amount fields are set by the transaction-type block that
            ' follows.
            Calc()

            ' For purchase or exchange, wastage is taken off the net weight, so net 10, wastage
            ' 0.8 and rate 5000 give 46000 before HM, Mc, other amount and pieces times rate id.
            ' Tax is computed on that first amount plus the diamond and stone tax. The amount is
            ' then recomputed with diamond and stone amounts and their taxes added, and the total
            ' is amount minus tax.
            If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                TxtSalAmt.Text = Format(Val((Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text))) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTax.Text = Format((Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                TxtSalAmt.Text = Format(Val(Val((Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text))) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) - Val(TxtTax.Text)), "0.00")
            Else
                ' For these company codes and for all others, the sale path adds wastage to the
                ' net weight, and the total is amount plus tax.
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    ' When StrRateMode is set, no metal value is charged, and the amount is only
                    ' HM, Mc, other amount and pieces times rate id.
                    If StrRateMode Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        ' Tax is the category percentage of the first amount, rounded to one
                        ' decimal, plus diamond and stone tax; for example, 54000 at 3 percent
                        ' gives 1620.0.
                        TxtTax.Text = Format((Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        ' In the final amount, diamond and stone enter net of their tax, since the
                        ' total adds the tax back separately.
                        TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        ' Without StrRateMode, metal value is (net weight + wastage) * rate, for
                        ' example (10 + 0.8) * 5000 = 54000, before HM, Mc and the other
                        ' additions.
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format((Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                Else
                    If StrRateMode Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format((Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format((Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0"))) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                End If
                TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) + Val(TxtTax.Text)), "0.00")
            End If

            ' A zero tax is shown as an empty box instead of 0.
            If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""

            ' The row-change handler is called directly with the current grid and event arguments,
            ' then FillSA runs, after which the grid is refocused at column 97 once the frame is
            ' hidden.
            MsfSA_RowColChange(MsfSA, e)
            FillSA()

            FrameWastage.Visible = False
            .Col = 97 : .Focus()
        End With
    End Sub

End Class
