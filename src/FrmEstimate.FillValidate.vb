' Loads the selected row of the MsfSA grid back into the estimate form. First, stone lines whose
' key in subitem 13 equals the row's column 76 are moved from LstStone into LstSt. Next, the row's
' cells fill the text boxes and the form-level fields. The sub-product code parsed from
' CboSubProName drives two database lookups that reset ProCode, metal codes, stock type, purity
' and category. The sale rate is then fetched for the bill date and may be raised by PlusRate or
' PlusRatePer. Wastage, MC and HM are derived from whichever fixed, gram, piece or percent input
' is filled, Calc is called, and the sale amount, tax and total are recomputed before FillSA runs.
Imports System.Data.SqlClient

Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MsfSA.Row must point at the row to load, because every read below uses it. Stone rows are
    ''' taken out of LstStone as they are moved, so a second call for the same row finds none left
    ''' to move, while the controls are simply overwritten each time.
    ''' </summary>
    Private Sub FillValidate()
        Dim j As Integer
        Dim i As Integer
        Dim blnLastline As Boolean = False
' Restart point after each removal. RemoveAt shifts later items down one place, and the For bound
' was fixed when the loop began, so the scan starts again from zero. It ends only when one full
' pass finds no match, so n matching stones take n+1 passes.
first_point:
        For j = 0 To LstStone.Items.Count - 1
            blnLastline = False
            ' i is the current grid row, and column 76 of that row is the key that stone lines
            ' carry in subitem 13.
            i = MsfSA.Row
            ' Both sides go through Val, so '3' and '3.0' match and blank text on either side
            ' compares as 0. A stone with a blank key therefore matches a row whose column 76 is
            ' blank.
            If Val(LstStone.Items(j).SubItems(13).Text) = Val(MsfSA.Item(i, 76) & "") Then
                ' Adds an LstSt row whose own text is its 1-based serial, e.g. 4 when three rows
                ' already exist.
                LstSt.Items.Add(LstSt.Items.Count + 1)
                ' Each SubItems.Add appends a subitem whose placeholder text is replaced at once.
                ' Because the item's own text is subitem 0, source subitems 1 to 12 land at the
                ' same index in LstSt.
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(0).Text = Trim(LstStone.Items(j).SubItems(1).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(1).Text = Trim(LstStone.Items(j).SubItems(2).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(2).Text = Trim(LstStone.Items(j).SubItems(3).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(3).Text = Trim(LstStone.Items(j).SubItems(4).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(4).Text = Trim(LstStone.Items(j).SubItems(5).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(5).Text = Trim(LstStone.Items(j).SubItems(6).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(6).Text = Trim(LstStone.Items(j).SubItems(7).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(7).Text = Trim(LstStone.Items(j).SubItems(8).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(8).Text = Trim(LstStone.Items(j).SubItems(9).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(9).Text = Trim(LstStone.Items(j).SubItems(10).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(10).Text = Trim(LstStone.Items(j).SubItems(11).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(11).Text = Trim(LstStone.Items(j).SubItems(12).Text)
                ' The key column is written from grid column 76 rather than copied from the stone
                ' row; both are equal by the test above, though their text formatting may differ.
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(12).Text = Val(MsfSA.Item(i, 76) & "")
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(13).Text = Trim(LstStone.Items(j).SubItems(14).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(14).Text = Trim(LstStone.Items(j).SubItems(15).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(15).Text = Trim(LstStone.Items(j).SubItems(16).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(16).Text = Trim(LstStone.Items(j).SubItems(17).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(17).Text = Trim(LstStone.Items(j).SubItems(18).Text)
                ' Source subitems 19 and 20 are not carried over, so source 21 to 24 land at
                ' indices 19 to 22.
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(18).Text = Trim(LstStone.Items(j).SubItems(21).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(19).Text = Trim(LstStone.Items(j).SubItems(22).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(20).Text = Trim(LstStone.Items(j).SubItems(23).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(21).Text = Trim(LstStone.Items(j).SubItems(24).Text)
                ' Two zero columns fill indices 23 and 24 in place of source subitems 25 and 26,
                ' which are not copied. From source 27 onward every value lands two places lower,
                ' so 27 goes to 25 and 37 to 35.
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(22).Text = 0
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(23).Text = 0
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(24).Text = Trim(LstStone.Items(j).SubItems(27).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(25).Text = Trim(LstStone.Items(j).SubItems(28).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(26).Text = Trim(LstStone.Items(j).SubItems(29).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(27).Text = Trim(LstStone.Items(j).SubItems(30).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(28).Text = Trim(LstStone.Items(j).SubItems(31).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(29).Text = Trim(LstStone.Items(j).SubItems(32).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(30).Text = Trim(LstStone.Items(j).SubItems(33).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(31).Text = Trim(LstStone.Items(j).SubItems(34).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(32).Text = Trim(LstStone.Items(j).SubItems(35).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(33).Text = Trim(LstStone.Items(j).SubItems(36).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(34).Text = Trim(LstStone.Items(j).SubItems(37).Text)
                ' Removing the copied row is what lets the scan finish: once every match has been
                ' moved, no row passes the test and the For loop runs to its end.
                LstStone.Items.RemoveAt(j)
                GoTo first_point
            End If
        Next
        ' From here all reads use MsfSA.Row directly. Appending an empty string makes a blank cell
        ' read as empty text, which Val turns into 0 and Trim leaves empty.
        With MsfSA
            TxtTagNo.Text = Trim(.Item(.Row, 1) & "")
            TxtGrsWt.Text = Trim(.Item(.Row, 3) & "")
            TxtLessWt.Text = Trim(.Item(.Row, 4) & "")
            TxtNetWt.Text = Trim(.Item(.Row, 5) & "")
            TxtPcs.Text = Trim(.Item(.Row, 6) & "")
            ' Wastage, Mc and HM take columns 7 to 9 here, but they are recomputed below from the
            ' fixed, gram, piece and percent boxes.
            Wastage = Val(.Item(.Row, 7) & "")
            Mc = Val(.Item(.Row, 8) & "")
            HM = Val(.Item(.Row, 9) & "")
            CboProName.Text = Trim(.Item(.Row, 10) & "")
            CboSubProName.Text = Trim(.Item(.Row, 11) & "")
            CounterCode = Val(.Item(.Row, 12) & "")
            StoneLine = Val(.Item(.Row, 13) & "")
            TxtRateId.Text = Val(.Item(.Row, 14))
            TxtSalManCodeS.Text = Trim(.Item(.Row, 16) & "")
            ' Reloads CboSize with the rows whose SizeCode equals column 17 through Val, so a
            ' blank cell queries SizeCode=0. The first returned item is then shown; if nothing is
            ' returned, the box keeps its earlier text.
            CboSize = conset.FillComboBox1(CboSize, "Select SizeName Name,SizeCode Code from SizeMaster with (nolock) where SizeCode=" & Val(.Item(.Row, 17) & "") & "", conset.MainCon, "", 1)
            If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items(0)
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
            TxtRate.Text = Val(.Item(.Row, 34) & "")
            CategoryCode = Trim(.Item(.Row, 35) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 36) & "")
            Tax = Val(.Item(.Row, 37) & "")
            TxtTax.Text = Val(.Item(.Row, 38) & "")
            TxtTotal.Text = Val(.Item(.Row, 39) & "")
            ' Gold and silver rates are replaced only when the grid holds a positive value, so a
            ' zero or blank cell keeps whatever rate the boxes already show.
            If Val(.Item(.Row, 40)) > 0 Then TxtGoldRate.Text = Val(.Item(.Row, 40))
            If Val(.Item(.Row, 41)) > 0 Then TxtSilverRate.Text = Val(.Item(.Row, 41) & "")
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
            '############# Incase of Purchase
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

            ' IntLineSet keeps the same column 76 key that selected the stone lines moved above.
            IntLineSet = Val(.Item(.Row, 76) & "")

            ' Columns 81 to 94 are read after columns 3 to 6, 34 and 36 to 39, so the pieces,
            ' weights, rate, sale amount, tax and total shown come from these later columns. The
            ' wastage, MC and HM sums below use these weights and pieces.
            TxtPcs.Text = Val(.Item(.Row, 81) & "")
            TxtGrsWt.Text = Val(.Item(.Row, 82) & "")
            TxtLessWt.Text = Val(.Item(.Row, 83) & "")
            TxtNetWt.Text = Val(.Item(.Row, 84) & "")
            TxtTotStAmt.Text = Val(.Item(.Row, 86) & "")
            TxtHM.Text = Val(.Item(.Row, 87) & "")
            TxtRate.Text = Val(.Item(.Row, 89) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 90) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 92) & "")
            TxtTax.Text = Val(.Item(.Row, 93) & "")

            TxtTotal.Text = Val(.Item(.Row, 94) & "")

            ' Clears the product-derived fields before the lookups. A null column or an unmatched
            ' sub-product leaves these defaults in place. Tax is not cleared, so without a Tax
            ' value from the query it keeps column 37's value.
            Metal_code = 0
            MetalCode = ""
            StockTypeCode = 0
            ProCode = 0
            Purity = 0
            CategoryCode = ""

            ' The sub-product code is the text after the first backtick in CboSubProName. For
            ' example, 'Chain`45' gives InStr 6, Mid from 7 and code 45; with no backtick, InStr
            ' is 0 and the whole text goes to Val.
            RsCategory = conset.SKDATA("select top 1 Procode from SubProduct D with (nolock) where subcode =" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)) & "", conset.MainCon)
            ' ProCode is set before FillWastate is called; with no matching row it stays 0 from
            ' the reset above.
            If RsCategory.Read Then ProCode = Val(RsCategory.Item("Procode") & "")
            RsCategory.Close()

            ' FillWastate runs after ProCode is known and before metal, stock type, purity,
            ' category and tax are looked up.
            FillWastate()

            Dim strSQL As String = ""
            strSQL = ""
            ' Returns one row per sub-product. Each column walks SubProduct to Product,
            ' ProductGroup, StockGroup and StockType, and on to Metal for the two metal codes,
            ' taking top 1 at each step. A broken link anywhere yields null for that column only.
            ' Category and its Tax come from the product's category.
            strSQL = "Select " & _
                        "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode)))StockTypeCode," & _
                        "(select top 1 MetalCode from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode=" & _
                        "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=" & _
                        "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=" & _
                        "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) MetalCode," & _
                        "(select top 1 Metal_Code from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode=" & _
                        "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=" & _
                        "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=" & _
                        "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) Metal_Code," & _
                        "(select top 1 Purity from StockType with (nolock) where StockTypeCode=" & _
                        "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=" & _
                        "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=" & _
                        "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))Purity,(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) Category,(Select top 1 Tax from Category with (nolock) where CategoryCode=(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode)) Tax,ProCode "
            ' The same backtick parsing as the first query picks the sub-product, so both queries
            ' read the same row.
            strSQL = strSQL & " from SubProduct D with (nolock) where subcode =" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)) & ""
            RsCategory = conset.SKDATA(strSQL, conset.MainCon)
            If RsCategory.Read Then
                ' Each value is copied only when it is not null, so a missing link keeps the
                ' default set above.
                If RsCategory.Item("metalcode") IsNot DBNull.Value Then MetalCode = RsCategory.Item("metalcode")
                If RsCategory.Item("metal_code") IsNot DBNull.Value Then Metal_code = Val(RsCategory.Item("metal_code") & "")
                If RsCategory.Item("StockTypeCode") IsNot DBNull.Value Then StockTypeCode = Val(RsCategory.Item("StockTypeCode") & "")
                If RsCategory.Item("ProCode") IsNot DBNull.Value Then ProCode = Val(RsCategory.Item("ProCode") & "")
                If RsCategory.Item("purity") IsNot DBNull.Value Then Purity = RsCategory.Item("Purity")
                If RsCategory.Item("Tax") IsNot DBNull.Value Then Tax = RsCategory.Item("Tax")
                If RsCategory.Item("Category") IsNot DBNull.Value Then CategoryCode = RsCategory.Item("Category")
                ' The reader is closed here, before the rate lookup, and separately in the
                ' not-found branch.
                RsCategory.Close()
                ' For these listed company codes, the sale rate comes from conset.bullionJewel for
                ' the bill date and the product's stock type. The date is passed as text in
                ' dd/MMM/yyyy form, and the result is shown with two decimals.
                If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                    TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                ElseIf UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                    ' For the second list of company codes, products with ProCode 1 or 25 are
                    ' priced on stock type 26; all other products, and every other company, use
                    ' StockTypeCode.
                    If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                    Else
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                    End If
                Else
                    TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                End If

                ' A zero rate stops the load unless the metal code is 'O'. Leaving here skips
                ' wastage, MC, HM, Calc and FillSA, while the stone lines and controls above have
                ' already been filled.
                If Val(TxtRate.Text) = 0 And MetalCode <> "O" Then
                    MsgBox("Invalid Rate Master")
                    Exit Sub
                End If
                ' A non-zero PlusRate takes precedence; PlusRatePer applies only when PlusRate is
                ' 0. For example, rate 5000 with PlusRatePer 2 becomes 5000 + 5000 × 0.02 =
                ' 5100.00.
                If Val(PlusRate) <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + Val(PlusRate), "0.00")
                ElseIf Val(PlusRatePer) <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * Val((Val(PlusRatePer) / 100))), "0.00")
                End If
                ' The purity from the lookup replaces the column 47 value shown earlier; a null
                ' purity shows 0 from the reset.
                TxtPurity.Text = Purity
            Else
                ' With no sub-product row, the rate box is blanked and the load continues, so
                ' every amount below treats the rate as 0 through Val.
                TxtRate.Text = ""
                RsCategory.Close()
            End If

            ' Wastage is chosen in the order percent, fixed, gram, pieces: the first non-zero
            ' input wins, and pieces is the fallback. Percent uses gross weight when
            ' ChkSalWasGrsWt is checked and net weight otherwise, e.g. net 10 at 8% gives 10 × 8 /
            ' 100 = 0.800. Results are rounded to three decimals.
            If Val(TxtWasPer.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked = True Then
                    Wastage = Format(Val(Format(Val(Val(Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                Else
                    Wastage = Format(Val(Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                End If
            Else
                If Val(TxtWasFix.Text) <> 0 Then
                    Wastage = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
                ElseIf Val(TxtWasgm.Text) <> 0 Then
                    If ChkSalWasGrsWt.Checked = True Then
                        ' Gram wastage multiplies the chosen weight by the per-gram figure, e.g.
                        ' 10 × 0.05 = 0.500.
                        Wastage = Format(Val(Format(Val(Val(TxtGrsWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
                    Else
                        Wastage = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
                    End If
                Else
                    ' Fallback: pieces times the per-piece wastage; with both blank this gives
                    ' 0.000.
                    Wastage = Format(Val(Format(Val(Val(TxtPcs.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
                End If
            End If
            TxtWasVal.Text = Wastage
            TxtWasValCheck.Text = Wastage
            ' Wastage weight times the rate; with a blank rate this is 0.
            TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)
            ' The shown mode is picked in the order fixed, pieces, percent, gram, with percent as
            ' the default when all are zero, and only the matching input box stays visible. When
            ' several inputs are filled, the label follows this order rather than the
            ' calculation's order.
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

            ' MC uses the same percent, fixed, gram, pieces priority, always on net weight,
            ' rounded to a whole number. Percent is turned into money through the rate, e.g. net
            ' 10 at 12% with rate 5000 gives 1.2 × 5000 = 6000. Gram and pieces give plain
            ' products, e.g. 10 × 300 = 3000.
            If Val(TxtMCper.Text) <> 0 Then
                Mc = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100)) * Val(TxtRate.Text), "0")
            Else
                If Val(TxtMCfix.Text) <> 0 Then
                    Mc = Format(Val(TxtMCfix.Text), "0")
                ElseIf Val(TxtMCgm.Text) <> 0 Then
                    Mc = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0")
                Else
                    Mc = Format(Val(Val(TxtPcs.Text) * Val(TxtMCpcs.Text)), "0")
                End If
            End If
            TxtMCValCheck.Text = Mc
            ' Same display order and default as for wastage, applied to the MC boxes.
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

            ' HM follows the MC rules: percent of net weight times the rate, else fixed, else net
            ' weight times the per-gram figure, else pieces times the per-piece figure, rounded to
            ' a whole number.
            If Val(TxtHMper.Text) <> 0 Then
                HM = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100)) * Val(TxtRate.Text), "0")
            Else
                If Val(TxtHMfix.Text) <> 0 Then
                    HM = Format(Val(TxtHMfix.Text), "0")
                ElseIf Val(TxtHMgm.Text) <> 0 Then
                    HM = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0")
                Else
                    HM = Format(Val(Val(TxtPcs.Text) * Val(TxtHMpcs.Text)), "0")
                End If
            End If
            TxtHMValCheck.Text = HM
            ' Same display order and default as for wastage and MC, applied to the HM boxes.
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
            ' Calc runs once wastage, MC and HM are known. The sale amount, tax and total are set
            ' again after it returns, so the values left in those boxes come from the lines below.
            Calc()

            ' Purchase and exchange deduct wastage from net weight. Tax is taken at the Tax
            ' percent, rounded to one decimal, on metal, HM, MC, other amount and pieces ×
            ' TxtRateId, plus diamond and stone tax. The amount then adds diamond and stone
            ' amounts with their taxes, and the total subtracts tax. E.g. net 10, wastage 0.5,
            ' rate 5000, MC 1000 gives 48500, tax at 3% is 1455.0, total 47045.00.
            If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTax.Text = Format(Val(Format(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100, "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.00")
                TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) - Val(TxtTax.Text)), "0.00")
            Else
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    ' With StrRateMode on, the metal value is left out, and the tax base is only
                    ' HM, MC, other amount and pieces × TxtRateId. The recomputed amount adds
                    ' diamond and stone amounts less their taxes.
                    If StrRateMode = True Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Format(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100, "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        ' Otherwise wastage is added to net weight before pricing. For example,
                        ' net 10, wastage 0.8, rate 5000 and MC 6000 give 54000 + 6000 = 60000,
                        ' and 3% tax gives 1800.0.
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Format(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100, "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                Else
                    ' The same two formulas, with and without StrRateMode, serve every company not
                    ' listed above.
                    If StrRateMode = True Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Format(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100, "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Format(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100, "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                End If
                ' For sales the tax is added to the amount, e.g. 60000 + 1800 = 61800.00 in the
                ' example above.
                TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) + Val(TxtTax.Text)), "0.00")
            End If
            ' A zero tax is shown blank rather than as 0.
            If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""
            ' FillSA is called last, after every box and amount above has been set.
            FillSA()
        End With
    End Sub

End Class
