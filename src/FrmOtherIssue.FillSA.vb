' Turns the item currently keyed into the entry fields into one row of the MsfSA grid, then
' rebuilds that row's stones in LstStone. Control runs through checks first: the product code, the
' transaction type, lowered wastage, making and hallmark charges, and a price below purchase cost.
' A category lookup then yields the ledger and tax account codes, the grid row at MsfSA.Row is
' written, and the stones in LstSt are copied into LstStone. Grid row and stones are tied by
' IntLineSet, which is held in grid column 76 and stone subitem 13. The method shares form-level
' state such as StoneLine, OrdStoneLine, CategoryCode, SalesCode and STaxCode, and it calls Calc,
' clea and calc1 only after both lists are updated.
Partial Public Class FrmOtherIssue
    Inherits Form

    ''' <summary>
    ''' Works on whichever grid row is current when called, so the caller must select the target row
    ''' of MsfSA first; that row number also becomes the line key of the stones saved with it.
    ''' </summary>
    Private Sub FillSA()
        ' IntLineSet is captured before anything else and written to grid columns 13 and 76 and to
        ' stone subitems 13 and 38; the stone removal below matches on column 76, so stones stay
        ' tied to this row only while its number stays the same.
        IntLineSet = MsfSA.Row
        Dim I As Integer, J As Integer, StNewLine As Integer, N As Integer, ItmLineFound As Boolean, rssale As SqlClient.SqlDataReader, StonePrint As SqlClient.SqlDataReader
        ' LstSearch is later pointed at LstStone itself rather than a copy, so removals and
        ' additions through either name change the same list.
        Dim LstSearch As ListView, OrderRemarks As String, PurChk As String, LastStoneLine As Integer
        Dim Str As String = ""
        ' The product code is the number after the backtick in the sub-product text, e.g.
        ' "RING`25" gives 25. With no backtick InStr returns 0, Mid starts at 1, and Val of a
        ' leading name gives 0, which is rejected here.
        If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) <= 0 Then MsgBox("INVALID PRODUCT") : Exit Sub
        ' An empty transaction type stops the save; every branch below chooses its accounts and
        ' type codes from this text.
        If Trim(CboOnlineType.Text) = "" Then MsgBox("INVALID SELECTION") : CboTransactionType.Focus() : Exit Sub
        ' Lowering wastage below the value in TxtWasValCheck needs the SK42 right for the user in
        ' lblUserCode. With it the change is only announced; without it the method returns. A
        ' check value of 0 or less turns the test off.
        If Val(TxtWasVal.Text) < Val(TxtWasValCheck.Text) And Val(TxtWasValCheck.Text) > 0 Then
            If conset.SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Wastage Change")
            Else
                MsgBox("Wastage Change Not Allow") : Exit Sub
            End If
        End If

        ' Same rule for making charge, comparing the form-level Mc value, not a text box, against
        ' TxtMCValCheck.
        If Val(Mc) < Val(TxtMCValCheck.Text) And Val(TxtMCValCheck.Text) > 0 Then
            If conset.SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Making Charge Change")
            Else
                MsgBox("Making Charge Change Not Allow") : Exit Sub
            End If
        End If

        ' Same rule again for the hallmark charge held in HM, against TxtHMValCheck.
        If Val(HM) < Val(TxtHMValCheck.Text) And Val(TxtHMValCheck.Text) > 0 Then
            If conset.SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Hallmark Charge Change")
            Else
                MsgBox("Hallmark Charge Change Not Allow") : Exit Sub
            End If
        End If

        ' PurChk stays empty unless the price falls below the purchase cost PC; PurCostPRG picks
        ' what is compared: R compares TxtRate, G the amount per net gram, P compares TxtRateId.
        PurChk = ""
        If Val(PC) <> 0 And Trim(PurCostPRG) = "R" And Val(TxtRate.Text) < Val(PC) Then
            PurChk = "Your Rate Lower than PC"
        ElseIf Val(PC) <> 0 And Trim(PurCostPRG) = "G" And Val(Val(TxtSalAmt.Text) / Val(TxtNetWt.Text)) < Val(PC) Then
            PurChk = "Your Rate Lower than PC"
        ElseIf Val(PC) <> 0 And Trim(PurCostPRG) = "P" And Val(TxtRateId.Text) < Val(PC) Then
            PurChk = "Your Rate_ID Lower than PC"
        End If
        ' For the five listed company codes a low price needs a Yes answer plus the special-rate
        ' password; for any other company the warning is only shown and saving continues.
        If Trim(PurChk) <> "" Then
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                ' DefaultButton2 makes No the default button, so pressing Enter cancels the save.
                If MsgBox(PurChk + " Are You Allow", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = vbNo Then
                    Exit Sub
                Else
                    conset.MsgReturn = ""
                    conset.MsgMessage = "Enter Password"
                    conset.MsgTitle = "S.Solsatro"
                    ' The shared FrmMsgBox input is masked before ShowDialog and unmasked right
                    ' after, so later prompts reusing that form show plain text; the typed value
                    ' comes back through conset.MsgReturn.
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    conset.MsgShow = "3"
                    FrmMsgBox.ShowDialog()
                    FrmMsgBox.TxtInput.PasswordChar = ""
                    ' Case is ignored on both sides, but only the typed value is trimmed; a match
                    ' falls through the empty branch and the save goes on.
                    If UCase(Trim(conset.MsgReturn)) = UCase(conset.SKPARAMCONTROL("SPECIALRATEPASSWORD", "PARAMTEXT")) Then
                    Else
                        MsgBox("Invalid Password") : Exit Sub
                    End If
                End If
            Else
                MsgBox(PurChk)
            End If
        End If

        ' Remarks are asked only for ORDER BOOKING; they go to grid column 59 and to subitem 33 of
        ' every stone copied below. Cancelling the prompt leaves them empty and does not stop the
        ' save.
        OrderRemarks = ""
        If Trim(CboOnlineType.Text) = "ORDER BOOKING" Then
            OrderRemarks = InputBox("Enter Order Remarks", "S.Solsatro")
        End If

        ' LastStoneLine starts at 0 so the order-delivery search below takes the largest stone
        ' line found; StoneLine itself is bumped once per call before the item check.
        LastStoneLine = 0
        StoneLine += 1
        ' With no pieces and no gross weight the grid row is left untouched and no category checks
        ' run; only the stones of this row are rebuilt, which lets stones be saved for a row on
        ' their own.
        If Val(TxtPcs.Text) = 0 And Val(TxtGrsWt.Text) = 0 Then
            GoTo Jump1
        End If
        ' Clearing both account codes first makes the checks below fail whenever no category row
        ' is read.
        SalesCode = 0 : STaxCode = 0
        ' For PURCHASE and EXCHANGE the product's metal code picks a fixed category: G gives
        ' GWOUT, S SWOUT and P PWOUT, each tried on the product combo code. D and T are tried on
        ' the stone product combo CboStProcode instead, giving DWOUT and TWOUT.
        If Trim(CboOnlineType.Text) = "PURCHASE" Or Trim(CboOnlineType.Text) = "EXCHANGE" Then
            Str = "Select * from Product with (nolock) where METAL='G' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
            rssale = SKDATA(Str, MainCon)
            If rssale.Read Then
                Str = "Select * from Category with (nolock) where Categorycode='GWOUT'"
            Else
                Str = "Select * from Product with (nolock) where METAL='S' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
                rssale = SKDATA(Str, MainCon)
                If rssale.Read Then
                    Str = "Select * from Category with (nolock) where Categorycode='SWOUT'"
                Else
                    Str = "Select * from Product with (nolock) where METAL='P' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
                    rssale = SKDATA(Str, MainCon)
                    If rssale.Read Then
                        Str = "Select * from Category with (nolock) where Categorycode='PWOUT'"
                    Else
                        Str = "Select * from Product with (nolock) where METAL='D' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                        rssale = SKDATA(Str, MainCon)
                        If rssale.Read Then
                            Str = "Select * from Category with (nolock) where Categorycode='DWOUT'"
                        Else
                            Str = "Select * from Product with (nolock) where METAL='T' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                            rssale = SKDATA(Str, MainCon)
                            If rssale.Read Then
                                Str = "Select * from Category with (nolock) where Categorycode='TWOUT'"
                            Else
                                ' When none of the metal codes match, the category linked to the
                                ' product is used.
                                Str = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ")"
                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' Every other transaction type uses the category linked to the product.
            Str = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ")"
        End If
        ' Only the last query string built above runs here; the product lookups before it only
        ' choose which string that is.
        rssale = SKDATA(Str, MainCon)
        ' Each type reads its own pair of account columns. MELTING shares the purchase-return pair
        ' with DEALER RETURN, EXCHANGE shares the purchase pair with PURCHASE, and unlisted types
        ' fall back to the sales pair. A null column leaves the code at 0, which is rejected
        ' below.
        If rssale.Read Then
            If Trim(CboOnlineType.Text) = "SALES" Then
                If rssale("SalesCode") IsNot DBNull.Value Then SalesCode = Val(rssale("SalesCode") & "")
                If rssale("SalTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("SalTaxCode") & "")
            ElseIf Trim(CboOnlineType.Text) = "PURCHASE" Then
                If rssale("PurchaseCode") IsNot DBNull.Value Then SalesCode = Val(rssale("PurchaseCode") & "")
                If rssale("PurTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("PurTaxCode") & "")
            ElseIf Trim(CboOnlineType.Text) = "SALES RETURN" Then
                If rssale("SalReturnCode") IsNot DBNull.Value Then SalesCode = Val(rssale("SalReturnCode") & "")
                If rssale("SalRetTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("SalRetTaxCode") & "")
            ElseIf Trim(CboOnlineType.Text) = "DEALER RETURN" Then
                If rssale("PurReturnCode") IsNot DBNull.Value Then SalesCode = Val(rssale("PurReturnCode") & "")
                If rssale("PurRetTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("PurRetTaxCode") & "")
            ElseIf Trim(CboOnlineType.Text) = "BRANCH ISSUE" Then
                If rssale("OutWardCode") IsNot DBNull.Value Then SalesCode = Val(rssale("OutWardCode") & "")
                If rssale("OutWardTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("OutWardTaxCode") & "")
            ElseIf Trim(CboOnlineType.Text) = "MELTING" Then
                If rssale("PurReturnCode") IsNot DBNull.Value Then SalesCode = Val(rssale("PurReturnCode") & "")
                If rssale("PurRetTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("PurRetTaxCode") & "")
            ElseIf Trim(CboOnlineType.Text) = "EXCHANGE" Then
                If rssale("PurchaseCode") IsNot DBNull.Value Then SalesCode = Val(rssale("PurchaseCode") & "")
                If rssale("PurTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("PurTaxCode") & "")
            Else
                If rssale("SalesCode") IsNot DBNull.Value Then SalesCode = Val(rssale("SalesCode") & "")
                If rssale("SalTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("SalTaxCode") & "")
            End If
            ' CategoryCode is set only when a row is read; it is not cleared in this method, but
            ' with no row SalesCode stays 0 and the account check still stops the save.
            CategoryCode = Trim(rssale("CategoryCode") & "")
        End If
        If Trim(CategoryCode) = "" Then MsgBox("Invalid Category") : Exit Sub
        If Val(SalesCode) = 0 Then MsgBox("Invalid Sales Ac in Category") : Exit Sub
        If Val(STaxCode) = 0 Then MsgBox("Invalid SalesTax Ac in Category") : Exit Sub

        ' The stone entry list is hidden only after every check has passed.
        LstSt.Visible = False
        With MsfSA
            ' Columns 1 and 2 hold the tag number, with "H" marking a row that has no tag number.
            .Item(.Row, 1) = Trim(TxtTagNo.Text)
            .Item(.Row, 2) = IIf(Trim(TxtTagNo.Text) = "", "H", "")
            ' Zero weights are stored as the number 0, others as text with three decimals, e.g.
            ' 12.5 becomes "12.500".
            .Item(.Row, 3) = IIf(Val(TxtGrsWt.Text) = 0, 0, Format(Val(TxtGrsWt.Text), "0.000"))
            .Item(.Row, 4) = IIf(Val(TxtLessWt.Text) = 0, 0, Format(Val(TxtLessWt.Text), "0.000"))
            .Item(.Row, 5) = IIf(Val(TxtNetWt.Text) = 0, 0, Format(Val(TxtNetWt.Text), "0.000"))
            .Item(.Row, 6) = IIf(Val(TxtPcs.Text) = 0, 0, Val(TxtPcs.Text))
            .Item(.Row, 7) = IIf(Val(Wastage) = 0, 0, Format(Val(Wastage), "0.000"))
            .Item(.Row, 8) = IIf(Val(Mc) = 0, 0, Format(Val(Mc), "0.00"))
            .Item(.Row, 9) = IIf(Val(HM) = 0, 0, Format(Val(HM), "0.00"))
            .Item(.Row, 10) = Trim(CboProName.Text)
            .Item(.Row, 11) = Trim(CboSubProName.Text)
            .Item(.Row, 12) = CounterCode
            .Item(.Row, 13) = IntLineSet
            .Item(.Row, 14) = Format(Val(TxtRateId.Text), "0.00")
            ' For combo values only the numeric code after the backtick is kept, parsed the same
            ' way as the product code.
            .Item(.Row, 15) = Val(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))
            .Item(.Row, 16) = Val(TxtSalManCodeS.Text)
            .Item(.Row, 17) = Val(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))
            .Item(.Row, 18) = Val(TxtMCfix.Text)
            .Item(.Row, 19) = Val(TxtMCgm.Text)
            .Item(.Row, 20) = Val(TxtMCpcs.Text)
            .Item(.Row, 21) = Val(TxtMCper.Text)
            .Item(.Row, 22) = Val(TxtHMfix.Text)
            .Item(.Row, 23) = Val(TxtHMgm.Text)
            .Item(.Row, 24) = Val(TxtHMpcs.Text)
            .Item(.Row, 25) = Val(TxtHMper.Text)
            .Item(.Row, 26) = Val(TxtWasFix.Text)
            .Item(.Row, 27) = Val(TxtWasgm.Text)
            .Item(.Row, 28) = Val(TxtWasPcs.Text)
            .Item(.Row, 29) = Val(TxtWasPer.Text)
            .Item(.Row, 30) = Val(TxtTotStWt.Text)
            .Item(.Row, 31) = Val(TxtTotDiaWt.Text)
            ' Stone and diamond amounts include their tax for PURCHASE and EXCHANGE and exclude it
            ' otherwise: stone amount 1000 with tax 30 gives 1030 for a purchase and 970 for a
            ' sale.
            If Trim(CboOnlineType.Text) = "PURCHASE" Or Trim(CboOnlineType.Text) = "EXCHANGE" Then
                .Item(.Row, 32) = Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text)
                .Item(.Row, 33) = Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)
            Else
                .Item(.Row, 32) = Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)
                .Item(.Row, 33) = Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)
            End If
            .Item(.Row, 34) = Val(TxtRate.Text)
            .Item(.Row, 35) = Trim(CategoryCode)
            .Item(.Row, 36) = Val(TxtSalAmt.Text)
            .Item(.Row, 37) = Val(Tax)
            .Item(.Row, 38) = Val(TxtTax.Text)
            .Item(.Row, 39) = Val(TxtTotal.Text)
            .Item(.Row, 40) = Format(Val(TxtGoldRate.Text), "0.00")
            .Item(.Row, 41) = Format(Val(TxtSilverRate.Text), "0.00")
            ' The metal code is reread from the product; a null metal gives "T", and when no
            ' product row is found column 42 keeps whatever the row held before.
            Str = "Select * from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
            rssale = SKDATA(Str, MainCon)
            If rssale.Read Then
                If rssale("Metal") IsNot DBNull.Value Then
                    .Item(.Row, 42) = UCase(Trim(rssale("Metal")))
                Else
                    .Item(.Row, 42) = "T"
                End If
            End If
            .Item(.Row, 43) = Format(Val(TxtStnTax.Text), "0.00")
            .Item(.Row, 44) = Format(Val(TxtDiaTax.Text), "0.00")
            If Trim(CboOnlineType.Text) = "SALES" Then
                .Item(.Row, 45) = "OI"
                .Item(.Row, 46) = "I"
            ElseIf Trim(CboOnlineType.Text) = "PURCHASE" Then
                .Item(.Row, 45) = "PU"
                .Item(.Row, 46) = "R"
            ElseIf Trim(CboOnlineType.Text) = "SALES RETURN" Then
                .Item(.Row, 45) = "SR"
                .Item(.Row, 46) = "R"
            ElseIf Trim(CboOnlineType.Text) = "EXCHANGE" Then
                .Item(.Row, 45) = "EX"
                .Item(.Row, 46) = "R"
            ElseIf Trim(CboOnlineType.Text) = "ORDER BOOKING" Then
                .Item(.Row, 45) = "JO"
                .Item(.Row, 46) = "I"
            ElseIf Trim(CboOnlineType.Text) = "ORDER DELIVERY" Then
                .Item(.Row, 45) = "OD"
                .Item(.Row, 46) = "I"
            ElseIf Trim(CboOnlineType.Text) = "OTHER ISSUE" Then
                .Item(.Row, 45) = "OI"
                .Item(.Row, 46) = "I"
            ElseIf Trim(CboOnlineType.Text) = "MELTING" Then
                .Item(.Row, 45) = "ME"
                .Item(.Row, 46) = "I"
            ElseIf Trim(CboOnlineType.Text) = "DEALER RETURN" Then
                .Item(.Row, 45) = "DR"
                .Item(.Row, 46) = "I"
            ElseIf Trim(CboOnlineType.Text) = "BRANCH ISSUE" Then
                .Item(.Row, 45) = "BI"
                .Item(.Row, 46) = "I"
            ElseIf Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
                .Item(.Row, 45) = "JR"
                .Item(.Row, 46) = "I"
            ElseIf Trim(CboOnlineType.Text) = "REPAIR DELIVERY" Then
                .Item(.Row, 45) = "RD"
                .Item(.Row, 46) = "I"
            Else
                .Item(.Row, 45) = "OI"
                .Item(.Row, 46) = "I"
            End If
            .Item(.Row, 47) = Val(TxtPurity.Text)
            ' Column 48 is net weight times purity over 100, e.g. 10 g at 91.6 gives 9.16; if
            ' either value is 0 the net weight is stored unchanged.
            If Val(TxtPurity.Text) <> 0 And Val(TxtNetWt.Text) <> 0 Then
                .Item(.Row, 48) = Val(TxtNetWt.Text) * Val(TxtPurity.Text) / 100
            Else
                .Item(.Row, 48) = Val(TxtNetWt.Text)
            End If
            .Item(.Row, 49) = Val(TxtTotDiaWtTot.Text)
            .Item(.Row, 50) = Val(TxtTotDiaWtCt.Text)
            .Item(.Row, 51) = Val(TxtTotDiaWtGm.Text)
            .Item(.Row, 52) = Val(TxtTotStWtTot.Text)
            .Item(.Row, 53) = Val(TxtTotStWtCt.Text)
            .Item(.Row, 54) = Val(TxtTotStWtGm.Text)
            .Item(.Row, 55) = UCase(Mid(Trim(CboSettings.Text), 1, 1))
            .Item(.Row, 56) = SalesCode
            .Item(.Row, 57) = STaxCode
            .Item(.Row, 58) = Trim(TxtDealerTagID.Text)
            .Item(.Row, 59) = Trim(OrderRemarks)
            .Item(.Row, 60) = Val(TxtTagPcs.Text)
            .Item(.Row, 61) = Val(TxtTagGrsWt.Text)
            .Item(.Row, 62) = Val(TxtTagNetWt.Text)
            .Item(.Row, 63) = Val(TxtTagRateId.Text)
            .Item(.Row, 64) = Val(TxtTagDiaWt.Text)
            .Item(.Row, 65) = Val(TxtTagDiaAmt.Text)
            .Item(.Row, 66) = Val(TxtTagStWt.Text)
            .Item(.Row, 67) = Val(TxtTagStAmt.Text)
            .Item(.Row, 68) = Val(TxtTagDiaPcs.Text)
            .Item(.Row, 69) = Val(TxtTagStPcs.Text)
            .Item(.Row, 70) = Val(TxtDiamondPcs.Text)
            .Item(.Row, 71) = Val(TxtStonePcs.Text)
            .Item(.Row, 72) = Val(Trim(TxtMaker.Text))
            .Item(.Row, 73) = Val(Tag_No)
            .Item(.Row, 74) = UCase(Trim(Certificate))
            ' Column 75 is the total purchase cost by mode. R multiplies PC by the rate id, G by
            ' gross weight and P by pieces, so PC 50 and gross 12.5 under G gives "625.00". Any
            ' other mode stores PC as it is.
            If UCase(Trim(PurCostPRG)) = "R" Then
                .Item(.Row, 75) = Format(Val(PC) * Val(TxtRateId.Text), "0.00")
            ElseIf UCase(Trim(PurCostPRG)) = "G" Then
                .Item(.Row, 75) = Format(Val(PC) * Val(TxtGrsWt.Text), "0.00")
            ElseIf UCase(Trim(PurCostPRG)) = "P" Then
                .Item(.Row, 75) = Format(Val(PC) * Val(TxtPcs.Text), "0.00")
            Else
                .Item(.Row, 75) = PC
            End If
            ' Columns 105 to 120 keep the raw purchase parameters beside the computed cost; each
            ' line targets its own column, so their order inside the With block does not matter.
            .Item(.Row, 105) = PurCostPRG
            .Item(.Row, 106) = PC
            .Item(.Row, 107) = PPurity
            .Item(.Row, 108) = PRate
            .Item(.Row, 109) = PWasPer
            .Item(.Row, 110) = PWasGm
            .Item(.Row, 111) = PWasFix
            .Item(.Row, 112) = PWasPcs
            .Item(.Row, 113) = PMCPer
            .Item(.Row, 114) = PMCGm
            .Item(.Row, 115) = PMCFix
            .Item(.Row, 116) = PMCPcs
            .Item(.Row, 117) = PHMPer
            .Item(.Row, 118) = PHMGm
            .Item(.Row, 119) = PHMFix
            .Item(.Row, 120) = PHMPcs
            ' Column 76 repeats the line key, and it is the column both stone clean-up passes
            ' below read.
            .Item(.Row, 76) = IntLineSet
            .Item(.Row, 79) = ""
            ' Column 80 gets the sub-product short name; when no sub-product row is found it keeps
            ' its earlier value.
            StonePrint = SKDATA("select * from SubProduct with (nolock) where SubCode=" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)), MainCon)
            If StonePrint.Read Then .Item(.Row, 80) = Trim(StonePrint("SubShName") & "")
            .Item(.Row, 81) = Val(TxtPcs.Text)
            .Item(.Row, 82) = Val(TxtGrsWt.Text)
            .Item(.Row, 83) = Val(TxtLessWt.Text)
            .Item(.Row, 84) = Val(TxtNetWt.Text)
            ' Column 85 is tag gross weight minus entered gross weight, e.g. 15.2 and 15.0 give
            ' 0.2. It is written only when a tag gross weight exists and otherwise keeps its old
            ' value.
            If Val(TxtTagGrsWt.Text) > 0 Then .Item(.Row, 85) = Val(TxtTagGrsWt.Text) - Val(TxtGrsWt.Text)
            ' Column 86 is always the stone amount net of stone tax, unlike column 32, which adds
            ' the tax for purchases.
            .Item(.Row, 86) = Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)
            .Item(.Row, 87) = Val(TxtHM.Text)
            .Item(.Row, 88) = ""
            .Item(.Row, 89) = Val(TxtRate.Text)
            .Item(.Row, 90) = Val(TxtSalAmt.Text)
            .Item(.Row, 91) = ""
            .Item(.Row, 92) = Val(TxtSalAmt.Text)
            .Item(.Row, 93) = Val(TxtTax.Text)
            .Item(.Row, 94) = Val(TxtTotal.Text)
        End With
' Both clean-up passes restart from here after every removal, because RemoveAt shifts later items
' down and the running index would skip one. The stone-only path also enters here.
Jump1:
        I = 0
        LstSearch = LstStone
        For I = 0 To LstSearch.Items.Count - 1
            ' The first pass drops the stones already tied to this row, so saving a row again
            ' replaces its stones instead of duplicating them. On the stone-only path column 76
            ' may be empty, which Val reads as 0.
            If Val(LstSearch.Items.Item(I).SubItems(13).Text) = Val(MsfSA.Item(MsfSA.Row, 76) & "") Then
                LstStone.Items.RemoveAt(I) : GoTo Jump1
            End If
        Next I
        ' The second pass drops any stone whose line key no longer appears in column 76 of any
        ' grid row from 1 upward, such as stones of a row removed from the grid.
        For I = 0 To LstSearch.Items.Count - 1
            ItmLineFound = False
            For J = 1 To MsfSA.Rows.Count - 1
                If Val(LstSearch.Items.Item(I).SubItems(13).Text) = Val(MsfSA.Item(J, 76) & "") Then
                    ItmLineFound = True
                End If
            Next J
            If ItmLineFound = False Then
                LstStone.Items.RemoveAt(I) : GoTo Jump1
            End If
        Next I
        ' Each stone in LstSt is appended to LstStone; new stone line numbers are taken only on
        ' the stone-only path.
        For I = 0 To LstSt.Items.Count - 1
            If Val(TxtPcs.Text) = 0 And Val(TxtGrsWt.Text) = 0 Then
                If Trim(CboOnlineType.Text) = "ORDER DELIVERY" Then
                    ' For ORDER DELIVERY with no carried-over OrdStoneLine, the next number is one
                    ' above the largest of subitem 13 across LstStone and the maximum StoneLine in
                    ' JewelOrder and JewelOrderStone for the order, e.g. 3, 5 and 4 give 6.
                    ' LastStoneLine is not reset between stones.
                    If Val(OrdStoneLine) = 0 Then
                        For StNewLine = 0 To LstStone.Items.Count - 1
                            If Val(LastStoneLine) < Val(Trim(LstStone.Items.Item(StNewLine).SubItems(13).Text)) Then LastStoneLine = Val(Trim(LstStone.Items.Item(StNewLine).SubItems(13).Text))
                        Next StNewLine
                        ' Quotes in the order number are doubled so it stays inside the SQL
                        ' literal; both lookups use TranCon rather than MainCon.
                        rssale = SKDATA("Select Max(StoneLine) StoneLine from JewelOrder where OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' ", TranCon)
                        If rssale.Read Then
                            If Val(LastStoneLine) < Val(rssale("StoneLine") & "") Then LastStoneLine = Val(rssale("StoneLine") & "")
                        End If
                        rssale = SKDATA("Select Max(StoneLine) StoneLine from JewelOrderStone where OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' ", TranCon)
                        If rssale.Read Then
                            If Val(LastStoneLine) < Val(rssale("StoneLine") & "") Then LastStoneLine = Val(rssale("StoneLine") & "")
                        End If
                        StoneLine = LastStoneLine + 1
                    Else
                        ' A non-zero OrdStoneLine is reused for every stone in this call and is
                        ' cleared near the end.
                        StoneLine = OrdStoneLine
                    End If
                Else
                    ' For every other type each stone bumps StoneLine by one.
                    StoneLine = StoneLine + 1
                End If
            End If
            ' The item text is a 1-based serial equal to the new count. Each SubItems.Add appends,
            ' so its argument is only placeholder text overwritten at once; the real index is one
            ' above it, e.g. Add(12) yields subitem 13.
            LstSearch.Items.Add(LstSearch.Items.Count + 1)
            ' Subitems 1 to 10 are copied from the same indexes of LstSt.
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(0).Text = Trim(LstSt.Items.Item(I).SubItems(1).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(1).Text = Trim(LstSt.Items.Item(I).SubItems(2).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(2).Text = Trim(LstSt.Items.Item(I).SubItems(3).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(3).Text = Trim(LstSt.Items.Item(I).SubItems(4).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(4).Text = Trim(LstSt.Items.Item(I).SubItems(5).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(5).Text = Trim(LstSt.Items.Item(I).SubItems(6).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(6).Text = Trim(LstSt.Items.Item(I).SubItems(7).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(7).Text = Trim(LstSt.Items.Item(I).SubItems(8).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(8).Text = Trim(LstSt.Items.Item(I).SubItems(9).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(9).Text = Trim(LstSt.Items.Item(I).SubItems(10).Text)
            ' Subitem 11 takes the salesman code from the form, not from the stone, and subitem 13
            ' gets the line key IntLineSet.
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(10).Text = Val(TxtSalManCodeS.Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(11).Text = Trim(LstSt.Items.Item(I).SubItems(12).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(12).Text = IntLineSet
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(13).Text = Trim(LstSt.Items.Item(I).SubItems(14).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(14).Text = Trim(LstSt.Items.Item(I).SubItems(15).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(15).Text = Trim(LstSt.Items.Item(I).SubItems(16).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(16).Text = Trim(LstSt.Items.Item(I).SubItems(17).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(17).Text = Trim(LstSt.Items.Item(I).SubItems(18).Text)
            ' Same type and direction codes as grid columns 45 and 46, stored in subitems 19 and
            ' 20.
            If Trim(CboOnlineType.Text) = "SALES" Then
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(18).Text = "OI"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboOnlineType.Text) = "PURCHASE" Then
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(18).Text = "PU"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(19).Text = "R"
            ElseIf Trim(CboOnlineType.Text) = "SALES RETURN" Then
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(18).Text = "SR"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(19).Text = "R"
            ElseIf Trim(CboOnlineType.Text) = "EXCHANGE" Then
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(18).Text = "EX"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(19).Text = "R"
            ElseIf Trim(CboOnlineType.Text) = "ORDER BOOKING" Then
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(18).Text = "JO"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboOnlineType.Text) = "ORDER DELIVERY" Then
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(18).Text = "OD"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboOnlineType.Text) = "OTHER ISSUE" Then
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(18).Text = "OI"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboOnlineType.Text) = "MELTING" Then
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(18).Text = "ME"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboOnlineType.Text) = "DEALER RETURN" Then
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(18).Text = "DR"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboOnlineType.Text) = "BRANCH ISSUE" Then
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(18).Text = "BI"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(18).Text = "JR"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboOnlineType.Text) = "REPAIR DELIVERY" Then
                ' The arguments 44 and 45 are only placeholder text; because Add appends, these
                ' values still land at subitems 19 and 20 like the other branches.
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(44).Text = "RD"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(45).Text = "I"
            Else
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(18).Text = "OI"
                LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(19).Text = "I"
            End If
            ' A stone's accounts come from the category of the product in its subitem 9, using the
            ' same per-type column pairs as the item; the metal-based categories are not applied
            ' to stones.
            SalesCode = 0 : STaxCode = 0
            Str = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Val(Mid(Trim(LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems(9).Text), InStr(Trim(LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems(9).Text), "`") + 1))) & ")"
            rssale = SKDATA(Str, MainCon)
            If rssale.Read Then
                If Trim(CboOnlineType.Text) = "SALES" Then
                    If rssale("SalesCode") IsNot DBNull.Value Then SalesCode = Val(rssale("SalesCode") & "")
                    If rssale("SalTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("SalTaxCode") & "")
                ElseIf Trim(CboOnlineType.Text) = "PURCHASE" Then
                    If rssale("PurchaseCode") IsNot DBNull.Value Then SalesCode = Val(rssale("PurchaseCode") & "")
                    If rssale("PurTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("PurTaxCode") & "")
                ElseIf Trim(CboOnlineType.Text) = "SALES RETURN" Then
                    If rssale("SalReturnCode") IsNot DBNull.Value Then SalesCode = Val(rssale("SalReturnCode") & "")
                    If rssale("SalRetTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("SalRetTaxCode") & "")
                ElseIf Trim(CboOnlineType.Text) = "DEALER RETURN" Then
                    If rssale("PurReturnCode") IsNot DBNull.Value Then SalesCode = Val(rssale("PurReturnCode") & "")
                    If rssale("PurRetTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("PurRetTaxCode") & "")
                ElseIf Trim(CboOnlineType.Text) = "BRANCH ISSUE" Then
                    If rssale("OutWardCode") IsNot DBNull.Value Then SalesCode = Val(rssale("OutWardCode") & "")
                    If rssale("OutWardTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("OutWardTaxCode") & "")
                ElseIf Trim(CboOnlineType.Text) = "MELTING" Then
                    If rssale("PurReturnCode") IsNot DBNull.Value Then SalesCode = Val(rssale("PurReturnCode") & "")
                    If rssale("PurRetTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("PurRetTaxCode") & "")
                ElseIf Trim(CboOnlineType.Text) = "EXCHANGE" Then
                    If rssale("PurchaseCode") IsNot DBNull.Value Then SalesCode = Val(rssale("PurchaseCode") & "")
                    If rssale("PurTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("PurTaxCode") & "")
                Else
                    If rssale("SalesCode") IsNot DBNull.Value Then SalesCode = Val(rssale("SalesCode") & "")
                    If rssale("SalTaxCode") IsNot DBNull.Value Then STaxCode = Val(rssale("SalTaxCode") & "")
                End If
            End If

            ' Exiting here drops the half-copied stone, leaves the stones copied before it in
            ' LstStone and skips the recalculation and clearing below.
            If Val(SalesCode) = 0 Then MsgBox("Invalid Sales Ac in Category") : LstSearch.Items.RemoveAt(LstSearch.Items.Count - 1) : Exit Sub
            If Val(STaxCode) = 0 Then MsgBox("Invalid SalesTax Ac in Category") : LstSearch.Items.RemoveAt(LstSearch.Items.Count - 1) : Exit Sub
            ' Subitems 21 to 23 come from LstSt 19 to 21, two indexes lower because 19 and 20 now
            ' hold the type codes; 24 gets the first letter of the settings text, and 25 and 26
            ' get the account codes.
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(20).Text = Trim(LstSt.Items.Item(I).SubItems(19).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(21).Text = Trim(LstSt.Items.Item(I).SubItems(20).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(22).Text = Trim(LstSt.Items.Item(I).SubItems(21).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(23).Text = UCase(Mid(Trim(CboSettings.Text), 1, 1))
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(24).Text = SalesCode
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(25).Text = STaxCode
            ' Subitems 27 to 32 take LstSt 25 to 30, 33 holds the order remarks and 34 to 37 take
            ' LstSt 32 to 35; LstSt 22 to 24 and 31 are not copied.
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(26).Text = Trim(LstSt.Items.Item(I).SubItems(25).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(27).Text = Trim(LstSt.Items.Item(I).SubItems(26).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(28).Text = Trim(LstSt.Items.Item(I).SubItems(27).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(29).Text = Trim(LstSt.Items.Item(I).SubItems(28).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(30).Text = Trim(LstSt.Items.Item(I).SubItems(29).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(31).Text = Trim(LstSt.Items.Item(I).SubItems(30).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(32).Text = Trim(OrderRemarks)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(33).Text = Trim(LstSt.Items.Item(I).SubItems(32).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(34).Text = Trim(LstSt.Items.Item(I).SubItems(33).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(35).Text = Trim(LstSt.Items.Item(I).SubItems(34).Text)
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(36).Text = Trim(LstSt.Items.Item(I).SubItems(35).Text)
            ' Subitem 38 repeats the line key, and 39 to 41 are left empty.
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(37).Text = IntLineSet
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(38).Text = ""
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(39).Text = ""
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(40).Text = ""
            ' Index 42 copies the amount at index 8, index 43 the tax at index 17 and index 44 the
            ' total at index 18, so these three lines must stay after those subitems are filled.
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(41).Text = LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Item(8).Text
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(42).Text = LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Item(17).Text
            LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Add(43).Text = LstSearch.Items.Item(LstSearch.Items.Count - 1).SubItems.Item(18).Text
        Next I
        ' Only the alias is released; LstStone keeps all its items.
        LstSearch = Nothing
        ' These three run in this order only once the grid row and stone list are both final; any
        ' early exit above skips all of them.
        Calc() : clea() : calc1()

        ' Clearing OrdStoneLine makes the next stone-only order delivery take a fresh number from
        ' the maximum search.
        OrdStoneLine = 0
        If Trim(CboOnlineType.Text) = "ORDER DELIVERY" Then
            With Msf
                ' For ORDER DELIVERY, any Msf row from row 0 with a blank first cell opens
                ' PanelOrder at a fixed position and size and focuses Msf; several blank rows just
                ' repeat the same settings.
                For N = 0 To .Rows.Count - 1
                    If Trim(.Item(N, 0)) = "" Then
                        PanelOrder.Visible = True
                        PanelOrder.Top = 82
                        PanelOrder.Left = 29
                        PanelOrder.Height = 375
                        PanelOrder.Width = 638
                        .Focus()
                    End If
                Next N
            End With
        End If

    End Sub

End Class
