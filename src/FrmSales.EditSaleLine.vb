' Loads the sales line selected in the MsfSA grid back into the entry controls so it can be
' edited, and moves that line's stone rows from LstStone into LstSt. It then looks up the
' sub-product's stock type, metal, purity, category and tax through SKDATA and fetches the day's
' rate from bullionJewel. Next it recomputes wastage, making charge (Mc) and HM, and sets each
' charge combo to its mode. It runs Calc, then recalculates sale amount, tax and total itself, and
' finishes with FillSA. Form-level fields such as Wastage, Mc, HM, Tax, ProCode and CategoryCode
' carry values between these steps and into Calc and FillSA.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSales
    Inherits Form

    ''' <summary>
    ''' Runs against MsfSA.Row, so the caller must select the row before calling. If the rate lookup
    ''' yields zero for a non-"O" metal, the method leaves early: the controls are already filled
    ''' and the stones already moved, but Calc and FillSA are never reached.
    ''' </summary>
    Private Sub FillValidate()
        ' Declared outside the loop so that jumping back to label 5 re-enters the For and restarts
        ' the scan at index 0.
        Dim Lstval As Integer
5:
        ' The upper bound is fixed when the For starts. After a RemoveAt, the jump to label 5
        ' re-enters the loop, so the shrunken count is used and no row is skipped because of
        ' shifted indexes.
        For Lstval = 0 To LstStone.Items.Count - 1
            Dim J As Boolean = False
            ' Grid row whose column 76 holds the line id that stone rows are matched against. The
            ' same value is later stored in IntLineSet.
            Dim m As Integer = MsfSA.Row
            ' A stone row belongs to this sale line when its sub-item 13 equals the line id
            ' numerically, so "5" and "5.0" match. Each match gets a new LstSt item whose text is
            ' the running serial. Sub-items 1–12 fill slots 0–11, slot 12 gets the line id, 14–18
            ' fill 13–17, 21–24 fill 18–21, and slots 22 and 23 are set to 0. Sub-items 27–37 fill
            ' 24–34. The argument passed to each SubItems.Add is only the initial text and is
            ' replaced at once. The source row is then removed.
            If Val(LstStone.Items(Lstval).SubItems(13).Text) = Val(MsfSA(m, 76) & "") Then
8:              LstSt.Items.Add(LstSt.Items.Count + 1)
9:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(0).Text = Trim(LstStone.Items(Lstval).SubItems(1).Text)
10:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(1).Text = Trim(LstStone.Items(Lstval).SubItems(2).Text)
11:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(2).Text = Trim(LstStone.Items(Lstval).SubItems(3).Text)
12:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(3).Text = Trim(LstStone.Items(Lstval).SubItems(4).Text)
13:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(4).Text = Trim(LstStone.Items(Lstval).SubItems(5).Text)
14:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(5).Text = Trim(LstStone.Items(Lstval).SubItems(6).Text)
15:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(6).Text = Trim(LstStone.Items(Lstval).SubItems(7).Text)
16:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(7).Text = Trim(LstStone.Items(Lstval).SubItems(8).Text)
17:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(8).Text = Trim(LstStone.Items(Lstval).SubItems(9).Text)
18:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(9).Text = Trim(LstStone.Items(Lstval).SubItems(10).Text)
19:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(10).Text = Trim(LstStone.Items(Lstval).SubItems(11).Text)
20:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(11).Text = Trim(LstStone.Items(Lstval).SubItems(12).Text)
21:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(12).Text = Val(MsfSA(m, 76) & "")
22:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(13).Text = Trim(LstStone.Items(Lstval).SubItems(14).Text)
23:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(14).Text = Trim(LstStone.Items(Lstval).SubItems(15).Text)
24:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(15).Text = Trim(LstStone.Items(Lstval).SubItems(16).Text)
25:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(16).Text = Trim(LstStone.Items(Lstval).SubItems(17).Text)
26:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(17).Text = Trim(LstStone.Items(Lstval).SubItems(18).Text)
27:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(18).Text = Trim(LstStone.Items(Lstval).SubItems(21).Text)
28:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(19).Text = Trim(LstStone.Items(Lstval).SubItems(22).Text)
29:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(20).Text = Trim(LstStone.Items(Lstval).SubItems(23).Text)
30:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(21).Text = Trim(LstStone.Items(Lstval).SubItems(24).Text)
31:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(22).Text = 0
32:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(23).Text = 0
33:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(24).Text = Trim(LstStone.Items(Lstval).SubItems(27).Text)
34:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(25).Text = Trim(LstStone.Items(Lstval).SubItems(28).Text)
35:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(26).Text = Trim(LstStone.Items(Lstval).SubItems(29).Text)
36:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(27).Text = Trim(LstStone.Items(Lstval).SubItems(30).Text)
37:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(28).Text = Trim(LstStone.Items(Lstval).SubItems(31).Text)
38:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(29).Text = Trim(LstStone.Items(Lstval).SubItems(32).Text)
39:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(30).Text = Trim(LstStone.Items(Lstval).SubItems(33).Text)
40:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(31).Text = Trim(LstStone.Items(Lstval).SubItems(34).Text)
41:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(32).Text = Trim(LstStone.Items(Lstval).SubItems(35).Text)
42:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(33).Text = Trim(LstStone.Items(Lstval).SubItems(36).Text)
43:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(34).Text = Trim(LstStone.Items(Lstval).SubItems(37).Text)
44:              LstStone.Items.RemoveAt(Lstval)
45:              GoTo 5
46:          End If
        Next
48:      TxtTagNo.Text = Trim(MsfSA.Item(MsfSA.Row, 1) & "")
49:      TxtGrsWt.Text = Trim(MsfSA.Item(MsfSA.Row, 3) & "")
50:      TxtLessWt.Text = Trim(MsfSA.Item(MsfSA.Row, 4) & "")
51:      TxtNetWt.Text = Trim(MsfSA.Item(MsfSA.Row, 5) & "")
52:      TxtPcs.Text = Trim(MsfSA.Item(MsfSA.Row, 6) & "")
53:      Wastage = Val(MsfSA.Item(MsfSA.Row, 7) & "")
54:      Mc = Val(MsfSA.Item(MsfSA.Row, 8) & "")
55:      HM = Val(MsfSA.Item(MsfSA.Row, 9) & "")

57:      CboProName.Text = Trim(MsfSA.Item(MsfSA.Row, 10) & "")
58:      CboSubProName.Text = Trim(MsfSA.Item(MsfSA.Row, 11) & "")
59:      CounterCode = Val(MsfSA.Item(MsfSA.Row, 12) & "")
60:      StoneLine = Val(MsfSA.Item(MsfSA.Row, 13) & "")
        ' Reads column 14 without the & "" guard that the neighbouring reads use.
        TxtRateId.Text = Val(MsfSA(MsfSA.Row, 14))
61:      TxtSalManCodeS.Text = Trim(MsfSA.Item(MsfSA.Row, 16) & "")
62:      CboSize = conset.FillComboBox1(CboSize, "Select SizeName Name,SizeCode Code from SizeMaster with (nolock) where SizeCode=" & Val(MsfSA.Item(MsfSA.Row, 17) & ""), MainCon, "", 1)
63:      If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items(0)
64:      TxtMCfix.Text = Val(MsfSA.Item(MsfSA.Row, 18) & "")
65:      TxtMCgm.Text = Val(MsfSA.Item(MsfSA.Row, 19) & "")
66:      TxtMCpcs.Text = Val(MsfSA.Item(MsfSA.Row, 20) & "")
67:      TxtMCper.Text = Val(MsfSA.Item(MsfSA.Row, 21) & "")
68:      TxtHMfix.Text = Val(MsfSA.Item(MsfSA.Row, 22) & "")
69:      TxtHMgm.Text = Val(MsfSA.Item(MsfSA.Row, 23) & "")
70:      TxtHMpcs.Text = Val(MsfSA.Item(MsfSA.Row, 24) & "")
71:      TxtHMper.Text = Val(MsfSA.Item(MsfSA.Row, 25) & "")
72:      TxtWasFix.Text = Val(MsfSA.Item(MsfSA.Row, 26) & "")
73:      TxtWasgm.Text = Val(MsfSA.Item(MsfSA.Row, 27) & "")
74:      TxtWasPcs.Text = Val(MsfSA.Item(MsfSA.Row, 28) & "")
75:      TxtWasPer.Text = Val(MsfSA.Item(MsfSA.Row, 29) & "")
76:      TxtTotStWt.Text = Val(MsfSA.Item(MsfSA.Row, 30) & "")
77:      TxtTotDiaWt.Text = Val(MsfSA.Item(MsfSA.Row, 31) & "")

79:      TxtRate.Text = Val(MsfSA.Item(MsfSA.Row, 34) & "")
80:      CategoryCode = Trim(MsfSA.Item(MsfSA.Row, 35) & "")
81:      TxtSalAmt.Text = Val(MsfSA.Item(MsfSA.Row, 36) & "")

83:      Tax = Val(MsfSA.Item(MsfSA.Row, 37) & "")
84:      TxtTax.Text = Val(MsfSA.Item(MsfSA.Row, 38) & "")
85:      TxtTotal.Text = Val(MsfSA.Item(MsfSA.Row, 39) & "")
        ' Gold and silver rates are only overwritten when the stored value is positive, so a zero
        ' in the grid keeps whatever the textbox already holds.
        If Val(MsfSA.Item(MsfSA.Row, 40)) > 0 Then TxtGoldRate.Text = Val(MsfSA.Item(MsfSA.Row, 40))
        If Val(MsfSA.Item(MsfSA.Row, 41)) > 0 Then TxtSilverRate.Text = Val(MsfSA.Item(MsfSA.Row, 41) & "")
        ' Stone and diamond tax are kept separately because the sale amount below adds or
        ' subtracts them apart from the metal tax.
        TxtStnTax.Text = Val(MsfSA.Item(MsfSA.Row, 43) & "")
        TxtDiaTax.Text = Val(MsfSA.Item(MsfSA.Row, 44) & "")

        ' Replaced at the end of the database lookup by the stock type's purity whenever a
        ' sub-product row is found.
        TxtPurity.Text = Val(MsfSA.Item(MsfSA.Row, 47) & "")

        TxtTotDiaWtTot.Text = Val(MsfSA.Item(MsfSA.Row, 49) & "")
        TxtTotDiaWtCt.Text = Val(MsfSA.Item(MsfSA.Row, 50) & "")
        TxtTotDiaWtGm.Text = Val(MsfSA.Item(MsfSA.Row, 51) & "")

        TxtTotStWtTot.Text = Val(MsfSA.Item(MsfSA.Row, 52) & "")
        TxtTotStWtCt.Text = Val(MsfSA.Item(MsfSA.Row, 53) & "")
        TxtTotStWtGm.Text = Val(MsfSA.Item(MsfSA.Row, 54) & "")

96:      SalesCode = Val(MsfSA.Item(MsfSA.Row, 56) & "")
97:      STaxCode = Val(MsfSA.Item(MsfSA.Row, 57) & "")
98:      TxtDealerTagID.Text = Trim(MsfSA.Item(MsfSA.Row, 58) & "")

        ' Tag-side values from columns 60–69 are loaded for display alongside the sale values and
        ' are not used in the calculations in this method.
        TxtTagPcs.Text = Val(MsfSA.Item(MsfSA.Row, 60) & "")
        TxtTagGrsWt.Text = Val(MsfSA.Item(MsfSA.Row, 61) & "")
        TxtTagNetWt.Text = Val(MsfSA.Item(MsfSA.Row, 62) & "")

        TxtTagRateId.Text = Val(MsfSA.Item(MsfSA.Row, 63) & "")
        TxtTagDiaWt.Text = Val(MsfSA.Item(MsfSA.Row, 64) & "")
        TxtTagDiaAmt.Text = Val(MsfSA.Item(MsfSA.Row, 65) & "")
        TxtTagStWt.Text = Val(MsfSA.Item(MsfSA.Row, 66) & "")
        TxtTagStAmt.Text = Val(MsfSA.Item(MsfSA.Row, 67) & "")

        TxtTagDiaPcs.Text = Val(MsfSA.Item(MsfSA.Row, 68) & "")
        TxtTagStPcs.Text = Val(MsfSA.Item(MsfSA.Row, 69) & "")

        TxtDiamondPcs.Text = Val(MsfSA.Item(MsfSA.Row, 70) & "")
        TxtStonePcs.Text = Val(MsfSA.Item(MsfSA.Row, 71) & "")
        TxtMaker.Text = Val(MsfSA.Item(MsfSA.Row, 72) & "")
        ' Tag_No and Certificate are form-level fields, so they carry over to FillSA.
        Tag_No = Val(MsfSA.Item(MsfSA.Row, 73) & "")
        Certificate = Trim(MsfSA.Item(MsfSA.Row, 74) & "")

        ' PC is assigned again from column 106 a few lines below, so the value kept after this
        ' method is column 106.
        PC = Val(MsfSA.Item(MsfSA.Row, 75) & "")
        WholeSale3 = Val(MsfSA.Item(MsfSA.Row, 124) & "")
        ' Upper-cased and trimmed so later string comparisons against this value do not depend on
        ' case or padding.
        PurCostPRG = UCase(Trim(MsfSA.Item(MsfSA.Row, 105) & ""))

        ' Columns 106–120 load the purchase-side cost inputs (purity, rate, wastage, MC, HM in
        ' their per/gm/fix/pcs forms) into form fields.
        PC = Val(MsfSA.Item(MsfSA.Row, 106) & "")
        PPurity = Val(MsfSA.Item(MsfSA.Row, 107) & "")
        PRate = Val(MsfSA.Item(MsfSA.Row, 108) & "")
        PWasPer = Val(MsfSA.Item(MsfSA.Row, 109) & "")
        PWasGm = Val(MsfSA.Item(MsfSA.Row, 110) & "")
        PWasFix = Val(MsfSA.Item(MsfSA.Row, 111) & "")
        PWasPcs = Val(MsfSA.Item(MsfSA.Row, 112) & "")
        PMCPer = Val(MsfSA.Item(MsfSA.Row, 113) & "")
        PMCGm = Val(MsfSA.Item(MsfSA.Row, 114) & "")
        PMCFix = Val(MsfSA.Item(MsfSA.Row, 115) & "")
        PMCPcs = Val(MsfSA.Item(MsfSA.Row, 116) & "")
        PHMPer = Val(MsfSA.Item(MsfSA.Row, 117) & "")
        PHMGm = Val(MsfSA.Item(MsfSA.Row, 118) & "")
        PHMFix = Val(MsfSA.Item(MsfSA.Row, 119) & "")
        PHMPcs = Val(MsfSA.Item(MsfSA.Row, 120) & "")

        ' Same line id used to pick the stone rows at the top of the method.
        IntLineSet = Val(MsfSA.Item(MsfSA.Row, 76) & "")

        ' Columns 81–94 replace the pieces, weights, rate, sale amount, tax and total loaded
        ' earlier from columns 3–6 and 34–39. These later values are what the wastage, MC and HM
        ' formulas below use.
        TxtPcs.Text = Val(MsfSA.Item(MsfSA.Row, 81) & "")
        TxtGrsWt.Text = Val(MsfSA.Item(MsfSA.Row, 82) & "")
        TxtLessWt.Text = Val(MsfSA.Item(MsfSA.Row, 83) & "")
        TxtNetWt.Text = Val(MsfSA.Item(MsfSA.Row, 84) & "")
        TxtTotStAmt.Text = Val(MsfSA.Item(MsfSA.Row, 86) & "")
        TxtHM.Text = Val(MsfSA.Item(MsfSA.Row, 87) & "")
        TxtRate.Text = Val(MsfSA.Item(MsfSA.Row, 89) & "")
        TxtSalAmt.Text = Val(MsfSA.Item(MsfSA.Row, 90) & "")
        ' TxtSalAmt ends up holding column 92; the column 90 value written just before is
        ' replaced.
        TxtSalAmt.Text = Val(MsfSA.Item(MsfSA.Row, 92) & "")
        TxtTax.Text = Val(MsfSA.Item(MsfSA.Row, 93) & "")
        TxtTotal.Text = Val(MsfSA.Item(MsfSA.Row, 94) & "")

        ' Reset before the lookup so that a missing row or a null column leaves zero or empty
        ' rather than values left over from a previously edited line. CategoryCode loaded from
        ' column 35 is discarded here.
        Metal_code = 0
        MetalCode = ""
        StockTypeCode = 0
        ProCode = 0
        Purity = 0
        CategoryCode = ""

        ' The sub-product code is the number after the first backtick in the combo text, e.g.
        ' "Ring`42" gives 42. Without a backtick, InStr returns 0 and Mid starts at 1, so Val
        ' reads any leading number of the whole text.
        RsCategory = SKDATA("select top 1 Procode from SubProduct D with (nolock) where subcode =" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)) & "", MainCon)

        ' Only ProCode is taken here, because FillWastate is called next and runs before the full
        ' lookup.
        If RsCategory.Read = True Then
            ProCode = Val(RsCategory("Procode") & "")
        End If
        ' Closed before the variable is reused for the second reader.
        RsCategory.Close()

        ' Runs with ProCode from the first query and before Metal_code, StockTypeCode, Purity and
        ' CategoryCode are reloaded, so at this point those fields still hold their reset values.
        FillWastate()

        Dim StrSql As String = ""
        ' Each nested top 1 subquery walks SubProduct → Product → ProductGroup → StockGroup →
        ' StockType (→ Metal). One row returns StockTypeCode, MetalCode, Metal_Code, Purity,
        ' Category, the category's Tax and ProCode for the sub-product.
        StrSql = "Select (Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode)))StockTypeCode,"
        StrSql = StrSql & "(select top 1 MetalCode from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
        StrSql = StrSql & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
        StrSql = StrSql & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
        StrSql = StrSql & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) MetalCode,"
        StrSql = StrSql & "(select top 1 Metal_Code from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
        StrSql = StrSql & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
        StrSql = StrSql & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
        StrSql = StrSql & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) Metal_Code,"
        StrSql = StrSql & "(select top 1 Purity from StockType with (nolock) where StockTypeCode="
        StrSql = StrSql & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
        StrSql = StrSql & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
        StrSql = StrSql & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))Purity,"
        StrSql = StrSql & "(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) Category,(Select top 1 Tax from Category with (nolock) where CategoryCode=(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode)) Tax,ProCode "
        ' Same sub-product code extraction as the first query.
        StrSql = StrSql & " from SubProduct D with (nolock) where subcode =" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)) & ""
        RsCategory = SKDATA(StrSql, MainCon)

        If RsCategory.Read = True Then
            ' Each column is copied only when not null, so a broken link in the chain leaves the
            ' reset value in place.
            If RsCategory("metalcode") IsNot DBNull.Value Then MetalCode = RsCategory("metalcode")
            If RsCategory("metal_code") IsNot DBNull.Value Then Metal_code = Val(RsCategory("metal_code") & "")
            If RsCategory("StockTypeCode") IsNot DBNull.Value Then StockTypeCode = Val(RsCategory("StockTypeCode") & "")
            If RsCategory("ProCode") IsNot DBNull.Value Then ProCode = Val(RsCategory("ProCode") & "")
            If RsCategory("purity") IsNot DBNull.Value Then Purity = RsCategory("Purity")
            If RsCategory("Tax") IsNot DBNull.Value Then Tax = RsCategory("Tax")
            If RsCategory("Category") IsNot DBNull.Value Then CategoryCode = RsCategory("Category")
            ' For this set of company codes, the selling rate is read from bullionJewel for the
            ' bill date and the sub-product's stock type.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
            ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                    TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                Else
                    TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                End If
            Else
                ' All other companies use the sub-product's stock type, formatted to two decimals.
                TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
            End If

            ' A zero rate stops the edit unless MetalCode is "O". The reader is closed here
            ' because Exit Sub skips the Close further down.
            If Val(TxtRate.Text) = 0 And MetalCode <> "O" Then
                RsCategory.Close()
                MsgBox("Invalid Rate Master")
                Exit Sub
            End If

            ' A flat PlusRate takes precedence over PlusRatePer; only one is applied. For example,
            ' rate 5000 with PlusRatePer 2 becomes 5100.00.
            If Val(PlusRate & "") <> 0 Then
                TxtRate.Text = Format(Val(TxtRate.Text) + Val(PlusRate & ""), "0.00")
            ElseIf Val(PlusRatePer & "") <> 0 Then
335:              TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * (Val(PlusRatePer & "") / 100)), "0.00")
            End If
            ' Purity from the stock type replaces the value loaded from column 47.
            TxtPurity.Text = Purity
        Else
            ' With no sub-product row the rate is blank, so every rate-based amount below
            ' evaluates to 0 through Val.
            TxtRate.Text = ""
        End If
        ' When no row was read, execution comes straight here with the reader still open, so this
        ' Close is needed.
        RsCategory.Close()
        ' Wastage is chosen in the order percent, fixed, per gram, then per piece, using the first
        ' non-zero entry. Percent and per-gram use gross weight when ChkSalWasGrsWt is ticked and
        ' net weight otherwise. For example, net 10.000 at 2% gives 0.200.
        If Val(TxtWasPer.Text) <> 0 Then
            If ChkSalWasGrsWt.Checked = True Then
                ' The result is rounded to three decimals, read back with Val and formatted again,
                ' so Wastage holds a three-decimal string.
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
            ' The fallback case: when the per-piece rate is also zero, wastage is 0.000.
            Wastage = Format(Val(Format(Val(Val(TxtPcs.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
        End If
        TxtWasVal.Text = Wastage
        ' The check copy keeps the computed wastage so a later manual change to TxtWasVal can be
        ' compared against it.
        TxtWasValCheck.Text = Wastage

368:      TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)

        ' The displayed mode is chosen in the order fixed, pieces, percent, gram, which differs
        ' from the calculation order above. Only the textbox for the chosen mode stays visible,
        ' and "%" is the default when all are zero.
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
        ' Making charge is chosen in the order percent, fixed, per gram, then per piece, and
        ' rounded to whole units. Percent charges the weight share at the rate. For example, net
        ' 10, 12% and rate 5000 gives 1.2 × 5000 = 6000.
        If Val(TxtMCper.Text) <> 0 Then
            Mc = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100) * Val(TxtRate.Text)), "0")
        ElseIf Val(TxtMCfix.Text) <> 0 Then
            Mc = Format(Val(TxtMCfix.Text), "0")
        ElseIf Val(TxtMCgm.Text) <> 0 Then
            Mc = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0")

        Else
            Mc = Format(Val(Val(TxtPcs.Text) * Val(TxtMCpcs.Text)), "0")
        End If
        ' Stored for comparison in the same way as TxtWasValCheck.
        TxtMCValCheck.Text = Mc

        ' Same display ordering and default as the wastage combo.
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
        ' HM follows the same priority and rounding as the making charge, also using net weight
        ' and the current rate for the percent case.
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

        ' Same display ordering and default as the wastage and MC combos.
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
        ' Calc runs with the modes and charges set above. Its sale amount, tax and total are then
        ' recomputed by the block below.
        Calc()

        ' For purchase or exchange, wastage is deducted from net weight. Tax is worked out on the
        ' first amount, which excludes stones and diamonds, then the amount is recomputed adding
        ' diamond and stone amounts together with their taxes. The total is the amount minus tax.
        If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
            TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            ' Tax is the category percentage of the first amount, rounded to one decimal, plus the
            ' separate diamond and stone tax.
            TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")

            TxtSalAmt.Text = Format(Val(Val(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) - Val(TxtTax.Text)), "0.00")
        Else
            ' Sales use the same formulas for this company set and for all others. With
            ' StrRateMode on, metal value is left out and only HM, Mc, other amount and pieces ×
            ' TxtRateId are charged.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                Else
                    ' Metal is charged on net plus wastage. For example, (10 + 0.2) × 5000 + HM 50
                    ' + Mc 6000 = 57050.00, and tax at 3% is 1711.5.
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    ' The final sale amount adds diamond and stone amounts with their tax taken
                    ' out, because that tax is already counted in TxtTax.
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                End If
            Else
                ' Same StrRateMode split as the company set above.
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                Else
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                End If
            End If
            ' For sales the total is amount plus tax. With no stones, 57050.00 + 1711.5 =
            ' 58761.50.
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) + Val(TxtTax.Text)), "0.00")
        End If

        ' A zero tax is shown as blank rather than 0.
        If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""
        ' Runs only when the rate check passed, after every field above has been set.
        FillSA()
    End Sub
End Class
