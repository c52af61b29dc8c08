' Loads the selected row of grid MsfSA into the item entry fields and writes the wastage panel's
' values back into that row. It then looks up the sub product's stock type, metal, purity,
' category and tax, and works out the rate. Wastage, making charge (Mc) and HM follow, then the
' sale amount, tax and total. Wastage, Mc, HM, Tax, CategoryCode and the other targets without a
' control prefix are form-level fields that this handler shares with Calc and FillSA. The order
' matters: the panel values are copied into the row before the row's columns 18–29 are read back
' into the text boxes, and the amounts are worked out last, after Calc.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports ADODB
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Works on the current row of MsfSA and reads column 2 of MsfWastage rows 1 to 16, so both
    ''' grids must be filled before the button is pressed.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim i As Integer
        Dim StrSql As String
        i = 0
        With MsfSA
            ' Columns 1 to 17 give the first pass of tag, weights, pieces and codes; some of these
            ' are replaced below from later columns.
            TxtTagNo.Text = Trim(.Item(.Row, 1) & "")
            TxtGrsWt.Text = Trim(.Item(.Row, 3) & "")
            TxtLessWt.Text = Trim(.Item(.Row, 4) & "")
            TxtNetWt.Text = Trim(.Item(.Row, 5) & "")
            TxtPcs.Text = Trim(.Item(.Row, 6) & "")
            ' These values only seed the fields. Wastage, Mc and HM are worked out again further
            ' down from the per-mode text boxes.
            Wastage = Val(.Item(.Row, 7) & "")
            Mc = Val(.Item(.Row, 8) & "")
            HM = Val(.Item(.Row, 9) & "")
            CboProName.Text = Trim(.Item(.Row, 10) & "")
            CboSubProName.Text = Trim(.Item(.Row, 11) & "")
            CounterCode = Val(.Item(.Row, 12) & "")
            StoneLine = Val(.Item(.Row, 13) & "")
            TxtRateId.Text = Val(.Item(.Row, 14))
            ' The total stone amount is column 32 plus the stone tax in column 43, for example
            ' 1000 + 30 = 1030. The diamond total is built the same way from columns 33 and 44.
            TxtTotStAmt.Text = Val(.Item(.Row, 32) & "") + Val(.Item(.Row, 43) & "")
            TxtTotDiaAmt.Text = Val(.Item(.Row, 33) & "") + Val(.Item(.Row, 44) & "")
            TxtStnTax.Text = Val(.Item(.Row, 43) & "")
            TxtDiaTax.Text = Val(.Item(.Row, 44) & "")
            TxtSalManCodeS.Text = Trim(.Item(.Row, 16) & "")
            ' The size combo is rebuilt from a query for the one size code in column 17 (Val turns
            ' a blank into 0), and its first item, if any, is shown.
            CboSize = FillComboBox1(CboSize, "Select SizeName Name,SizeCode Code from SizeMaster where SizeCode=" & Val(.Item(.Row, 17) & ""), MainCon, "", 1)
            If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items(0)
            ' Copies column 2 of wastage panel rows 1–12 into the row in the order percent, gram,
            ' fixed, pieces. Rows 1–4 are wastage (columns 29, 27, 26, 28), rows 5–8 are MC (21,
            ' 19, 18, 20) and rows 9–12 are HM (25, 23, 22, 24). This must come before the reads
            ' below so the text boxes show the panel's edits.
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
            ' Columns 18–29 now hold the panel values written just above.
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
            ' Starting rate = panel row 16 + panel row 15, for example 5000 + 50 = 5050.
            TxtRate.Text = Val(MsfWastage.Item(16, 2) & "") + Val(MsfWastage.Item(15, 2) & "")
            ' CategoryCode and Tax are cleared or replaced after the sub product query; Tax keeps
            ' this column 37 value when the query returns NULL for it.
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

            ' The P-prefixed purchase-side fields come from columns 105–120 and are only stored
            ' here. They are not read again in this handler.
            PC = Val(.Item(.Row, 75) & "")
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


            IntLineSet = Val(.Item(.Row, 76) & "")

            ' Columns 81–84 replace the pieces and weights loaded from columns 3–6. These later
            ' values are the ones the wastage, MC, HM and amount formulas use.
            TxtPcs.Text = Val(.Item(.Row, 81) & "")
            TxtGrsWt.Text = Val(.Item(.Row, 82) & "")
            TxtLessWt.Text = Val(.Item(.Row, 83) & "")
            TxtNetWt.Text = Val(.Item(.Row, 84) & "")

            ' Column 86 gets the stone amount without its tax, so 1030 − 30 = 1000 in the example
            ' above.
            .Item(.Row, 86) = Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)
            ' The amount, tax and total from columns 92–94 are provisional. All three are
            ' recomputed before the handler ends.
            TxtSalAmt.Text = Val(.Item(.Row, 90) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 92) & "")
            TxtTax.Text = Val(.Item(.Row, 93) & "")
            TxtTotal.Text = Val(.Item(.Row, 94) & "")

            StrSql = ""
            ' Each column climbs SubProduct → Product → ProductGroup → StockGroup → StockType (→
            ' Metal) through "top 1" subqueries. The query returns stock type, metal codes,
            ' purity, category and the category's tax for one sub product.
            StrSql = "Select (Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode,(select top 1 MetalCode from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
            StrSql = StrSql & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
            StrSql = StrSql & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
            StrSql = StrSql & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode,"
            StrSql = StrSql & "(select top 1 Metal_Code from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
            StrSql = StrSql & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
            StrSql = StrSql & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
            StrSql = StrSql & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code,"
            StrSql = StrSql & "(select top 1 Purity from StockType where StockTypeCode="
            StrSql = StrSql & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
            StrSql = StrSql & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
            StrSql = StrSql & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,"
            StrSql = StrSql & "(Select top 1 Category from Product where ProCode=D.ProCode) Category,"
            StrSql = StrSql & "(Select top 1 Tax from Category where CategoryCode=(Select top 1 Category from Product where ProCode=D.ProCode)) Tax,"
            StrSql = StrSql & "ProCode "
            ' The sub product code is the number after the backtick in the combo text, so
            ' "Ring`42" gives 42. With no backtick, InStr returns 0, Mid starts at position 1, and
            ' Val reads only the leading digits of the whole text.
            StrSql = StrSql & " from SubProduct D where subcode =" & Val(Mid$(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))
            RsCategory = SKDATA(StrSql, MainCon)
            ' Reset first so that a missing row or NULL columns leave zero or empty values, not
            ' the previous item's.
            Metal_code = 0
            MetalCode = ""
            StockTypeCode = 0
            ProCode = 0
            Purity = 0
            CategoryCode = ""
            ' Only the first row is read. When no row comes back, the rate is blanked.
            If RsCategory.Read Then
                If RsCategory("metalcode") IsNot DBNull.Value Then MetalCode = RsCategory("metalcode")
                If RsCategory("metal_code") IsNot DBNull.Value Then Metal_code = Val(RsCategory("metal_code") & "")
                If RsCategory("StockTypeCode") IsNot DBNull.Value Then StockTypeCode = Val(RsCategory("StockTypeCode") & "")
                If RsCategory("ProCode") IsNot DBNull.Value Then ProCode = Val(RsCategory("ProCode") & "")
                If RsCategory("purity") IsNot DBNull.Value Then Purity = RsCategory("Purity")
                If RsCategory("Tax") IsNot DBNull.Value Then Tax = RsCategory("Tax")
                If RsCategory("Category") IsNot DBNull.Value Then CategoryCode = RsCategory("Category")

                ' PlusRate is the rate addition from wastage panel row 15.
                PlusRate = Val(MsfWastage.Item(15, 2) & "")
                ' For this list of company codes, a nonzero OrderRate is used only when OrderType
                ' is "C". Otherwise the selling rate for the stock type on the bill date is
                ' fetched.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    If Val(OrderRate) = 0 Or UCase(Trim(OrderType)) <> "C" Then
                        TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                    Else
                        TxtRate.Text = Format(Val(OrderRate), "0.00")
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                    ' For this second list of company codes, product codes 1 and 25 are priced
                    ' with the rate of stock type 26 and not their own.
                    If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                        TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                    Else
                        TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                    End If
                Else
                    TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                End If

                ' A zero rate stops the handler unless the metal code is "O". By that point the
                ' row's columns 18–29 and 86 have already been written, FillSA is not called and
                ' the panel stays visible.
                If Val(TxtRate.Text) = 0 And MetalCode <> "O" Then
                    MsgBox("Invalid Rate Master")
                    Exit Sub
                End If

                ' A flat addition takes priority over a percentage. For example, rate 5000 with
                ' PlusRatePer 2 and no PlusRate gives 5000 + 100 = 5100.
                If Val(PlusRate & "") <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + Val(PlusRate & ""), "0.00")
                ElseIf Val(PlusRatePer & "") <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * Val(Val(PlusRatePer & "") / 100)), "0.00")
                End If

                TxtPurity.Text = Purity

            Else
                TxtRate.Text = ""
            End If

            ' The rate used by every formula below is this sum of panel rows 16 and 15, whatever
            ' was set above.
            TxtRate.Text = Val(MsfWastage.Item(16, 2) & "") + Val(MsfWastage.Item(15, 2) & "")

            ' Wastage weight is chosen in this order: percent, fixed, per gram, per piece. The
            ' percent and per-gram modes use gross weight when ChkSalWasGrsWt is ticked and net
            ' weight otherwise. Example: net 10 at 2% gives 0.200, rounded to 3 decimals.
            If Val(TxtWasPer.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked = True Then
                    Wastage = Format(Val(Format(Val(Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100, "0.000")), "0.000")
                Else
                    Wastage = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100, "0.000")), "0.000")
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
                ' With all other modes zero, this gives pieces × per-piece wastage. It is 0 when
                ' both are blank.
                Wastage = Format(Val(Format(Val(Val(TxtPcs.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
            End If
            TxtWasVal.Text = Wastage
            ' The check box keeps a copy of the computed wastage beside the visible value.
            TxtWasValCheck.Text = Wastage

            ' Wastage amount = wastage weight × rate, so 0.2 × 5050 = 1010.
            TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)

            ' The combo and the one visible box are picked in the order FIX, PCS, %, GM, looking
            ' only at positive values; when none is positive, "%" is shown.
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

            ' MC is chosen in the order percent, fixed, per gram, per piece, always on net weight,
            ' and rounded to whole units. In percent mode it is priced at the rate: net 10 at 12%
            ' is 1.2 × 5050 = 6060.
            If Val(TxtMCper.Text) <> 0 Then
                Mc = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100) * Val(TxtRate.Text)), "0")
            ElseIf Val(TxtMCfix.Text) <> 0 Then
                Mc = Format(Val(TxtMCfix.Text), "0")
            ElseIf Val(TxtMCgm.Text) <> 0 Then
                Mc = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0")
            Else
                Mc = Format(Val(Val(TxtPcs.Text) * Val(TxtMCpcs.Text)), "0")
            End If
            TxtMCValCheck.Text = Mc

            ' MC display mode uses the same FIX, PCS, %, GM selection as wastage.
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

            ' HM uses the same modes, order and rounding as MC, with the HM text boxes.
            If Val(TxtHMper.Text) <> 0 Then
                HM = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100) * Val(TxtRate.Text)), "0")
            ElseIf Val(TxtHMfix.Text) <> 0 Then
                HM = Format(Val(TxtHMfix.Text), "0")
            ElseIf Val(TxtHMgm.Text) <> 0 Then
                HM = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0")
            Else
                HM = Format(Val(Val(TxtPcs.Text) * Val(TxtHMpcs.Text)), "0")
            End If
            TxtHMValCheck.Text = HM

            ' HM display mode uses the same FIX, PCS, %, GM selection as wastage.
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

            ' Calc runs before the amount formulas, so the amount, tax and total set below are the
            ' values this handler leaves.
            Calc()

            If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                ' Purchase and exchange take wastage off the net weight. A first amount without
                ' stones and diamonds gives the tax base. The amount is then rebuilt with stone
                ' and diamond amounts plus their taxes, and the total is that amount minus tax.
                TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                ' Tax = amount × Tax% rounded to one decimal, plus the diamond and stone tax. For
                ' example, 60000 at 3% with no stones gives 1800.0.
                TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) - Val(TxtTax.Text)), "0.00")
            Else
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    ' When StrRateMode is set, the metal value is left out. The amount is HM + MC
                    ' + other + pieces × TxtRateId, and stones and diamonds are added net of their
                    ' taxes after tax has been computed.
                    If StrRateMode = True Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        ' For sales, wastage is added to net weight. For example, (10 + 0.2) ×
                        ' 5050 = 51510, then HM, MC, other and the per-piece charge are added
                        ' before tax.
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        ' The amount is rebuilt with diamond and stone amounts net of their taxes,
                        ' because those taxes are already inside TxtTax.
                        TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                Else
                    If StrRateMode = True Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                End If

                ' For sales, the total is the amount plus tax, for example 60000 + 1800 = 61800.
                TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) + Val(TxtTax.Text)), "0.00")
            End If


            ' A zero tax is shown blank.
            If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""
            ' FillSA runs only after every field above is final; then the wastage panel is hidden.
            FillSA()
            FrameWastage.Visible = False
        End With

    End Sub
End Class
