' Turns the product, weight, charge and rate fields on the order-estimate form into one line of
' the MsfSA grid and copies that line's stones into LstStone. FillSA first checks the product and
' compares the wastage, making and hallmark charges with their reference values. It then compares
' the rate with the purchase cost and, for some company codes, asks for a password. Next it works
' out the category and the ledger account codes from the transaction type and the product's metal.
' It writes about ninety grid columns. It rebuilds the stone list, keyed by the row's line number,
' then calls Calc, clea and calc1 and, for order delivery, may show the order panel.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads many form-level fields (Mc, HM, PC, PurCostPRG, the P* purchase values, StockDate,
    ''' PlusDate, Tag_No, Certificate). It updates IntLineSet, StoneLine, SalesCode, STaxCode and
    ''' CategoryCode. It returns early, without changing the grid, on any failed check before the
    ''' grid write.
    ''' </summary>
    Private Sub FillSA()
        ' Defaults the line number to the grid's current row index; if column 76 of that row
        ' already holds a line number, that number replaces it further down.
        IntLineSet = MsfSA.Row
        ' The sub-product code is the number after the backtick in the combo text, so "RING`12"
        ' gives 12; text with no backtick makes InStr return 0, Mid then takes the whole text, and
        ' Val of a name gives 0, so the product is rejected.
        If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) <= 0 Then
            MsgBox("INVALID PRODUCT")
            Exit Sub
        End If

        ' Sets the transaction type that every later branch in this method reads.
        CboTransactionType.Text = "ORDER DELIVERY"
        If Trim(CboTransactionType.Text) = "" Then MsgBox("INVALID SELECTION") : CboTransactionType.Focus() : Exit Sub
        ' A wastage lower than the reference value is blocked unless the user has the SK42 right;
        ' the check is skipped when the reference is zero or empty.
        If Val(TxtWasVal.Text) < Val(TxtWasValCheck.Text) And Val(TxtWasValCheck.Text) > 0 Then
            If conset.SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Wastage Change")
            Else
                MsgBox("Wastage Change Not Allow")
                Exit Sub
            End If
        End If
        ' Same rule as for wastage, applied to the making charge held in Mc against its reference
        ' box.
        If Val(Mc) < Val(TxtMCValCheck.Text) And Val(TxtMCValCheck.Text) > 0 Then
            If conset.SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Making Charge Change")
            Else
                MsgBox("Making Charge Change Not Allow")
                Exit Sub
            End If
        End If
        ' Same rule again for the hallmark charge held in HM.
        If Val(HM) < Val(TxtHMValCheck.Text) And Val(TxtHMValCheck.Text) > 0 Then
            If conset.SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Hallmark Charge Change")
            Else
                MsgBox("Hallmark Charge Change Not Allow")
                Exit Sub
            End If
        End If
        Dim RTMSG As String, Msg As String
        RTMSG = ""
        ' How the rate is compared with the purchase cost depends on PurCostPRG: for "R" the rate
        ' box is compared, for "G" the sale amount divided by net weight, for "P" the rate id;
        ' when PC is zero, no check is made.
        If Val(PC) <> 0 And Trim(PurCostPRG) = "R" And Val(TxtRate.Text) < Val(PC) Then
            RTMSG = "Your Rate Lower than PC"
        ElseIf Val(PC) <> 0 And Trim(PurCostPRG) = "G" And Val(Val(TxtSalAmt.Text) / Val(TxtNetWt.Text)) < Val(PC) Then
            RTMSG = "Your Rate Lower than PC"
        ElseIf Val(PC) <> 0 And Trim(PurCostPRG) = "P" And Val(TxtRateId.Text) < Val(PC) Then
            RTMSG = "Your Rate_ID Lower than PC"
        End If
        If Trim(RTMSG) <> "" Then
            ' For the listed company codes, a rate below cost needs a Yes answer and the
            ' special-rate password; for every other company the message is only shown and the
            ' line is still saved.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                If MsgBox(RTMSG & " Are You Allow", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Smith") = MsgBoxResult.No Then Exit Sub
                ' Shows FrmMsgBox modally with masked input; the typed value comes back in
                ' conset.MsgReturn.
                conset.MsgReturn = "" : conset.MsgMessage = "Enter Password" : conset.MsgTitle = "J.Smith" : FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : conset.MsgShow = "3" : FrmMsgBox.ShowDialog()
                ' Removes the mask again, because FrmMsgBox is shared and later prompts would
                ' otherwise hide their input.
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' The comparison ignores case and surrounding spaces on the typed value, and
                ' matches it against the SPECIALRATEPASSWORD parameter text.
                If UCase(Trim(conset.MsgReturn)) = UCase(conset.SKPARAMCONTROL("SPECIALRATEPASSWORD", "PARAMTEXT")) Then
                Else
                    MsgBox("Invalid Password") : Exit Sub
                End If
            Else
                MsgBox(RTMSG)
            End If
        End If
        Msg = ""
        ' Remarks are asked for only on order booking; the text goes to grid column 59 and into
        ' each copied stone.
        If Trim(CboTransactionType.Text) = "ORDER BOOKING" Then
            Msg = InputBox("Enter Order Remarks", "J.Smith", "")
        End If
        Dim Strsql As String
        Dim MaxStoneLine As Integer = 0
        Dim SRS As SqlDataReader
        Dim SRS1 As SqlDataReader
        Dim isExist As Boolean
        ' The counter goes up once for each call, before the item-row check below.
        StoneLine = StoneLine + 1
        ' When both pieces and gross weight are zero, the grid row is left untouched and only the
        ' stone list is rebuilt below.
        If Val(TxtPcs.Text) = 0 And Val(TxtGrsWt.Text) = 0 Then
        Else
            ' Resetting both codes to zero lets the checks after the lookup catch a category that
            ' supplies no account.
            SalesCode = 0 : STaxCode = 0
            ' For purchase and exchange, the category comes from the product's metal. G, S and P
            ' are tested on the main product combo, and D and T on the stone product combo. The
            ' first match picks the fixed category ending in WOUT. With no match, the product's
            ' own category is used.
            If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                Strsql = "Select * from Product where METAL='G' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ""
                SRS = SKDATA(Strsql, MainCon)
                If SRS.Read = True Then
                    Strsql = "Select * from Category where Categorycode='GWOUT'"
                Else
                    Strsql = "Select * from Product where METAL='S' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ""
                    SRS = SKDATA(Strsql, MainCon)
                    If SRS.Read = True Then
                        Strsql = "Select * from Category where Categorycode='SWOUT'"
                    Else
                        Strsql = "Select * from Product where METAL='P' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ""
                        SRS = SKDATA(Strsql, MainCon)
                        If SRS.Read = True Then
                            Strsql = "Select * from Category where Categorycode='PWOUT'"
                        Else
                            Strsql = "Select * from Product where METAL='D' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & ""
                            SRS = SKDATA(Strsql, MainCon)
                            If SRS.Read = True Then
                                Strsql = "Select * from Category where Categorycode='DWOUT'"
                            Else
                                Strsql = "Select * from Product where METAL='T' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & ""
                                SRS = SKDATA(Strsql, MainCon)
                                If SRS.Read = True Then
                                    Strsql = "Select * from Category where Categorycode='TWOUT'"
                                Else
                                    Strsql = "Select * from Category where Categorycode=(Select Category from Product where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ")"
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                ' All other transaction types always use the category linked to the selected
                ' product.
                Strsql = "Select * from Category where Categorycode=(Select Category from Product where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ")"
            End If
            SRS = SKDATA(Strsql, MainCon)
            ' If no category row comes back, CategoryCode keeps the value it had before this call,
            ' and the codes stay zero.
            If SRS.Read = True Then
                ' Each transaction type reads its own pair of account columns. Dealer return and
                ' melting both use the purchase-return columns, and exchange uses the purchase
                ' columns. Any type not listed, order delivery among them, falls back to the sales
                ' columns.
                If Trim(CboTransactionType.Text) = "SALES" Then
                    If Not SRS.Item("SalesCode") Is DBNull.Value Then SalesCode = Val(SRS.Item("SalesCode") & "")
                    If Not SRS.Item("SalTaxCode") Is DBNull.Value Then STaxCode = Val(SRS.Item("SalTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                    If Not SRS.Item("PurchaseCode") Is DBNull.Value Then SalesCode = Val(SRS.Item("PurchaseCode") & "")
                    If Not SRS.Item("PurTaxCode") Is DBNull.Value Then STaxCode = Val(SRS.Item("PurTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                    If Not SRS.Item("SalReturnCode") Is DBNull.Value Then SalesCode = Val(SRS.Item("SalReturnCode") & "")
                    If Not SRS.Item("SalRetTaxCode") Is DBNull.Value Then STaxCode = Val(SRS.Item("SalRetTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                    If Not SRS.Item("PurReturnCode") Is DBNull.Value Then SalesCode = Val(SRS.Item("PurReturnCode") & "")
                    If Not SRS.Item("PurRetTaxCode") Is DBNull.Value Then STaxCode = Val(SRS.Item("PurRetTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                    If Not SRS.Item("OutWardCode") Is DBNull.Value Then SalesCode = Val(SRS.Item("OutWardCode") & "")
                    If Not SRS.Item("OutWardTaxCode") Is DBNull.Value Then STaxCode = Val(SRS.Item("OutWardTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                    If Not SRS.Item("PurReturnCode") Is DBNull.Value Then SalesCode = Val(SRS.Item("PurReturnCode") & "")
                    If Not SRS.Item("PurRetTaxCode") Is DBNull.Value Then STaxCode = Val(SRS.Item("PurRetTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                    If Not SRS.Item("PurchaseCode") Is DBNull.Value Then SalesCode = Val(SRS.Item("PurchaseCode") & "")
                    If Not SRS.Item("PurTaxCode") Is DBNull.Value Then STaxCode = Val(SRS.Item("PurTaxCode") & "")
                Else
                    If Not SRS.Item("SalesCode") Is DBNull.Value Then SalesCode = Val(SRS.Item("SalesCode") & "")
                    If Not SRS.Item("SalTaxCode") Is DBNull.Value Then STaxCode = Val(SRS.Item("SalTaxCode") & "")
                End If
                CategoryCode = Trim(SRS.Item("CategoryCode") & "")
            End If

            ' These three checks stop the row from being written without a category and both
            ' account codes.
            If Trim(CategoryCode) = "" Then MsgBox("Invalid Category") : Exit Sub
            If Val(SalesCode) = 0 Then MsgBox("Invalid Sales Ac in Category") : Exit Sub
            If Val(STaxCode) = 0 Then MsgBox("Invalid SalesTax Ac in Category") : Exit Sub
            LstSt.Visible = False
            With MsfSA
                ' When the row is being edited, the line number already stored in column 76 is
                ' kept, so the stones linked to it stay matched.
                If Val(.Item(.Row, 76) & "") > 0 Then IntLineSet = Val(.Item(.Row, 76) & "")
                .Item(.Row, 1) = Trim(TxtTagNo.Text)
                ' Column 2 holds "H" when there is no tag number, and is empty otherwise.
                .Item(.Row, 2) = IIf(Trim(TxtTagNo.Text) = "", "H", "")
                ' Zero values are stored as 0; other weights are stored as text with three
                ' decimals, for example 12.5 becomes "12.500".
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
                ' Purchase and exchange add the stone and diamond tax to their amounts, and other
                ' types subtract it; an amount of 1000 with 30 tax gives 1030 or 970.
                If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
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
                Strsql = "Select * from Product where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ""
                SRS = SKDATA(Strsql, MainCon)
                ' Column 42 takes the product's metal in upper case, or "T" when the metal is
                ' null; if the product row is missing, the column keeps its old content.
                If SRS.Read = True Then
                    If Not SRS.Item("Metal") Is DBNull.Value Then
                        .Item(.Row, 42) = UCase(Trim(SRS.Item("Metal")))
                    Else
                        .Item(.Row, 42) = "T"
                    End If
                End If
                .Item(.Row, 43) = Format(Val(TxtStnTax.Text), "0.00")
                .Item(.Row, 44) = Format(Val(TxtDiaTax.Text), "0.00")
                ' Columns 45 and 46 hold a two-letter transaction code and a flag. The flag is "R"
                ' for purchase, sales return and exchange, and "I" for every other type, including
                ' the fallback to "SA".
                If Trim(CboTransactionType.Text) = "SALES" Then
                    .Item(.Row, 45) = "SA"
                    .Item(.Row, 46) = "I"
                ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                    .Item(.Row, 45) = "PU"
                    .Item(.Row, 46) = "R"
                ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                    .Item(.Row, 45) = "SR"
                    .Item(.Row, 46) = "R"
                ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                    .Item(.Row, 45) = "EX"
                    .Item(.Row, 46) = "R"
                ElseIf Trim(CboTransactionType.Text) = "ORDER BOOKING" Then
                    .Item(.Row, 45) = "JO"
                    .Item(.Row, 46) = "I"
                ElseIf Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                    .Item(.Row, 45) = "OD"
                    .Item(.Row, 46) = "I"
                ElseIf Trim(CboTransactionType.Text) = "OTHER ISSUE" Then
                    .Item(.Row, 45) = "OI"
                    .Item(.Row, 46) = "I"
                ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                    .Item(.Row, 45) = "ME"
                    .Item(.Row, 46) = "I"
                ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                    .Item(.Row, 45) = "DR"
                    .Item(.Row, 46) = "I"
                ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                    .Item(.Row, 45) = "BI"
                    .Item(.Row, 46) = "I"
                ElseIf Trim(CboTransactionType.Text) = "REPAIR BOOKING" Then
                    .Item(.Row, 45) = "JR"
                    .Item(.Row, 46) = "I"
                ElseIf Trim(CboTransactionType.Text) = "REPAIR DELIVERY" Then
                    .Item(.Row, 45) = "RD"
                    .Item(.Row, 46) = "I"
                Else
                    .Item(.Row, 45) = "SA"
                    .Item(.Row, 46) = "I"
                End If
                .Item(.Row, 47) = Val(TxtPurity.Text)
                ' Column 48 is the net weight scaled by purity; 10 g at 91.6 gives 9.16. When
                ' either value is zero, the plain net weight is stored.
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
                ' Only the first letter of the settings choice is kept, in upper case.
                .Item(.Row, 55) = UCase(Mid(Trim(CboSettings.Text), 1, 1))
                .Item(.Row, 56) = SalesCode
                .Item(.Row, 57) = STaxCode
                .Item(.Row, 58) = Trim(TxtDealerTagID.Text)
                .Item(.Row, 59) = Trim(Msg)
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
                ' The purchase cost total depends on PurCostPRG: PC times the rate id for "R",
                ' times gross weight for "G", times pieces for "P". For example, PC 50 with gross
                ' weight 12.5 gives "625.00". Any other mode stores PC as it is.
                If UCase(Trim(PurCostPRG)) = "R" Then
                    .Item(.Row, 75) = Format(Val(PC) * Val(TxtRateId.Text), "0.00")
                ElseIf UCase(Trim(PurCostPRG)) = "G" Then
                    .Item(.Row, 75) = Format(Val(PC) * Val(TxtGrsWt.Text), "0.00")
                ElseIf UCase(Trim(PurCostPRG)) = "P" Then
                    .Item(.Row, 75) = Format(Val(PC) * Val(TxtPcs.Text), "0.00")
                Else
                    .Item(.Row, 75) = PC
                End If
                ' The purchase-side values are copied unchanged into columns 105 to 122.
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
                .Item(.Row, 121) = StockDate
                .Item(.Row, 122) = PlusDate
                ' The line number is written back to column 76, which the stone list below matches
                ' on.
                .Item(.Row, 76) = IntLineSet
                .Item(.Row, 79) = ""
                ' Column 80 takes the sub-product short name; if no sub-product is found, the
                ' column keeps its old content.
                SRS = SKDATA("select * from SubProduct where SubCode=" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)) & "", MainCon)
                If SRS.Read = True Then
                    .Item(.Row, 80) = Trim(SRS.Item("SubShName") & "")
                End If
                .Item(.Row, 81) = Val(TxtPcs.Text)
                .Item(.Row, 82) = Val(TxtGrsWt.Text)
                .Item(.Row, 83) = Val(TxtLessWt.Text)
                .Item(.Row, 84) = Val(TxtNetWt.Text)
                ' Column 85 is written only when a tag gross weight exists; a tag at 10.5 and an
                ' entry of 10.2 give 0.3.
                If Val(TxtTagGrsWt.Text) > 0 Then .Item(.Row, 85) = Val(TxtTagGrsWt.Text) - Val(TxtGrsWt.Text)
                ' Unlike column 32, column 86 always subtracts the stone tax, whatever the
                ' transaction type.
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
' Target of the jumps in the stone cleanup, which start the scans again from the first item.
bb:
        End If
        Dim I As Integer = 0
        Dim J As Integer = 0
        With LstStone
            ' Removes any stones already linked to this row's line number, so saving a row again
            ' replaces its stones rather than adding a second copy. After each removal the indexes
            ' shift, so control jumps back and the scan restarts.
            For I = 0 To .Items.Count - 1
                If Val(.Items(I).SubItems(13).Text) = Val(MsfSA.Item(MsfSA.Row, 76) & "") Then
                    LstStone.Items.RemoveAt(I)
                    GoTo bb
                End If
            Next
            ' Drops stones whose line number matches no grid row from row 1 down, again restarting
            ' after each removal.
            For I = 0 To .Items.Count - 1
                isExist = False
                For J = 1 To MsfSA.Rows.Count - 1
                    If Val(.Items(I).SubItems(13).Text) = Val(MsfSA.Item(J, 76) & "") Then
                        isExist = True
                    End If
                Next
                If isExist = False Then
                    LstStone.Items.RemoveAt(I)
                    GoTo bb
                End If
            Next
            ' Each stone in LstSt is appended to LstStone and tagged with IntLineSet.
            For I = 0 To LstSt.Items.Count - 1
                ' A new stone line number is worked out only when the item row itself was empty.
                If Val(TxtPcs.Text) = 0 And Val(TxtGrsWt.Text) = 0 Then
                    If Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                        ' With no stone line number carried over from the order, the next number
                        ' is one past the highest already used. That covers LstStone and both
                        ' order tables, so list 3, JewelOrderEst 5 and JewelOrderEstStone 4 give
                        ' 6.
                        If Val(OrdStoneLine) = 0 Then
                            For J = 0 To LstStone.Items.Count - 1
                                If Val(MaxStoneLine) < Val(Trim(LstStone.Items(J).SubItems(13).Text)) Then
                                    MaxStoneLine = Val(Trim(LstStone.Items(J).SubItems(13).Text))
                                End If
                            Next J
                            ' Quotes in the order number are doubled for the SQL literal. Max over
                            ' no rows returns NULL, and DBNull & "" becomes an empty string, so
                            ' Val gives 0.
                            Strsql = "Select Max(StoneLine) StoneLine from JewelOrderEst where OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
                            SRS = SKDATA(Strsql, TranCon)
                            If SRS.Read = True Then
                                If Val(MaxStoneLine) < Val(SRS.Item("StoneLine") & "") Then
                                    MaxStoneLine = Val(SRS.Item("StoneLine") & "")
                                End If
                            End If
                            Strsql = "Select Max(StoneLine) StoneLine from JewelOrderEstStone where OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
                            SRS = SKDATA(Strsql, TranCon)
                            If SRS.Read = True Then
                                If Val(MaxStoneLine) < Val(SRS.Item("StoneLine") & "") Then
                                    MaxStoneLine = Val(SRS.Item("StoneLine") & "")
                                End If
                            End If
                            StoneLine = MaxStoneLine + 1
                        Else
                            StoneLine = OrdStoneLine
                        End If
                    Else
                        StoneLine = StoneLine + 1
                    End If
                End If
                ' The item text is its 1-based position in the list.
                .Items.Add(.Items.Count + 1)
                ' The number passed to SubItems.Add is only a placeholder string, later
                ' overwritten through .Text. The position comes from the order of the calls, so
                ' Add(0) lands at SubItems(1), and each copy here keeps the same index as in
                ' LstSt.
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(LstSt.Items(I).SubItems(1).Text)
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(LstSt.Items(I).SubItems(2).Text)
                .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(LstSt.Items(I).SubItems(3).Text)
                .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(LstSt.Items(I).SubItems(4).Text)
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(LstSt.Items(I).SubItems(5).Text)
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(LstSt.Items(I).SubItems(6).Text)
                .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(LstSt.Items(I).SubItems(7).Text)
                .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(LstSt.Items(I).SubItems(8).Text)
                .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(LstSt.Items(I).SubItems(9).Text)
                .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(LstSt.Items(I).SubItems(10).Text)
                ' Position 11 takes the salesman code, and position 13 takes the row's line number
                ' that the cleanup loops compare.
                .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(TxtSalManCodeS.Text)
                .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(LstSt.Items(I).SubItems(12).Text)
                .Items(.Items.Count - 1).SubItems.Add(12).Text = IntLineSet
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(LstSt.Items(I).SubItems(14).Text)
                .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(LstSt.Items(I).SubItems(15).Text)
                .Items(.Items.Count - 1).SubItems.Add(15).Text = Trim(LstSt.Items(I).SubItems(16).Text)
                .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(LstSt.Items(I).SubItems(17).Text)
                .Items(.Items.Count - 1).SubItems.Add(17).Text = Trim(LstSt.Items(I).SubItems(18).Text)
                ' Positions 19 and 20 take the same transaction code and flag as grid columns 45
                ' and 46; in the repair-delivery branch, the arguments 44 and 45 still land at
                ' those two positions.
                If Trim(CboTransactionType.Text) = "SALES" Then
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "SA"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "I"
                ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "PU"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "R"
                ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "SR"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "R"
                ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "EX"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "R"
                ElseIf Trim(CboTransactionType.Text) = "ORDER BOOKING" Then
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "JO"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "I"
                ElseIf Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "OD"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "I"
                ElseIf Trim(CboTransactionType.Text) = "OTHER ISSUE" Then
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "OI"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "I"
                ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "ME"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "I"
                ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "DR"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "I"
                ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "BI"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "I"
                ElseIf Trim(CboTransactionType.Text) = "REPAIR BOOKING" Then
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "JR"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "I"
                ElseIf Trim(CboTransactionType.Text) = "REPAIR DELIVERY" Then
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = "RD"
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = "I"
                Else
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "SA"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "I"
                End If
                ' Each stone looks up its own account codes from the category of its product at
                ' position 9, using the same column choice by transaction type as the item row.
                ' After the loop, SalesCode and STaxCode hold the last stone's values.
                SalesCode = 0 : STaxCode = 0
                Strsql = "Select * from Category where Categorycode=(Select Category from Product where Procode=" & Val(Mid(Trim(LstStone.Items(LstStone.Items.Count - 1).SubItems(9).Text), InStr(Trim(LstStone.Items(LstStone.Items.Count - 1).SubItems(9).Text), "`") + 1)) & ")"
                SRS1 = SKDATA(Strsql, MainCon)
                If SRS1.Read = True Then
                    If Trim(CboTransactionType.Text) = "SALES" Then
                        If Not SRS1.Item("SalesCode") Is DBNull.Value Then SalesCode = Val(SRS1.Item("SalesCode") & "")
                        If Not SRS1.Item("SalTaxCode") Is DBNull.Value Then STaxCode = Val(SRS1.Item("SalTaxCode") & "")
                    ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                        If Not SRS1.Item("PurchaseCode") Is DBNull.Value Then SalesCode = Val(SRS1.Item("PurchaseCode") & "")
                        If Not SRS1.Item("PurTaxCode") Is DBNull.Value Then STaxCode = Val(SRS1.Item("PurTaxCode") & "")
                    ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                        If Not SRS1.Item("SalReturnCode") Is DBNull.Value Then SalesCode = Val(SRS1.Item("SalReturnCode") & "")
                        If Not SRS1.Item("SalRetTaxCode") Is DBNull.Value Then STaxCode = Val(SRS1.Item("SalRetTaxCode") & "")
                    ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                        If Not SRS1.Item("PurReturnCode") Is DBNull.Value Then SalesCode = Val(SRS1.Item("PurReturnCode") & "")
                        If Not SRS1.Item("PurRetTaxCode") Is DBNull.Value Then STaxCode = Val(SRS1.Item("PurRetTaxCode") & "")
                    ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                        If Not SRS1.Item("OutWardCode") Is DBNull.Value Then SalesCode = Val(SRS1.Item("OutWardCode") & "")
                        If Not SRS1.Item("OutWardTaxCode") Is DBNull.Value Then STaxCode = Val(SRS1.Item("OutWardTaxCode") & "")
                    ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                        If Not SRS1.Item("PurReturnCode") Is DBNull.Value Then SalesCode = Val(SRS1.Item("PurReturnCode") & "")
                        If Not SRS1.Item("PurRetTaxCode") Is DBNull.Value Then STaxCode = Val(SRS1.Item("PurRetTaxCode") & "")
                    ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                        If Not SRS1.Item("PurchaseCode") Is DBNull.Value Then SalesCode = Val(SRS1.Item("PurchaseCode") & "")
                        If Not SRS1.Item("PurTaxCode") Is DBNull.Value Then STaxCode = Val(SRS1.Item("PurTaxCode") & "")
                    Else
                        If Not SRS1.Item("SalesCode") Is DBNull.Value Then SalesCode = Val(SRS1.Item("SalesCode") & "")
                        If Not SRS1.Item("SalTaxCode") Is DBNull.Value Then STaxCode = Val(SRS1.Item("SalTaxCode") & "")
                    End If
                End If
                ' Exiting here drops the half-copied stone, leaves the stones added before it in the
                ' list and skips the recalculation and the panel step below.
                If Val(SalesCode) = 0 Then MsgBox("Invalid Sales Ac in Category") : .Items.RemoveAt(.Items.Count - 1) : Exit Sub
                If Val(STaxCode) = 0 Then MsgBox("Invalid SalesTax Ac in Category") : .Items.RemoveAt(.Items.Count - 1) : Exit Sub
                ' From here, source and target indexes differ by two: Add(20) lands at
                ' SubItems(21) and copies LstSt SubItems(19).
                .Items(.Items.Count - 1).SubItems.Add(20).Text = Trim(LstSt.Items(I).SubItems(19).Text)
                .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(LstSt.Items(I).SubItems(20).Text)
                .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(LstSt.Items(I).SubItems(21).Text)
                .Items(.Items.Count - 1).SubItems.Add(23).Text = UCase(Mid(Trim(CboSettings.Text), 1, 1))
                .Items(.Items.Count - 1).SubItems.Add(24).Text = SalesCode
                .Items(.Items.Count - 1).SubItems.Add(25).Text = STaxCode
                .Items(.Items.Count - 1).SubItems.Add(26).Text = Trim(LstSt.Items(I).SubItems(25).Text)
                .Items(.Items.Count - 1).SubItems.Add(27).Text = Trim(LstSt.Items(I).SubItems(26).Text)
                .Items(.Items.Count - 1).SubItems.Add(28).Text = Trim(LstSt.Items(I).SubItems(27).Text)
                .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(LstSt.Items(I).SubItems(28).Text)
                .Items(.Items.Count - 1).SubItems.Add(30).Text = Trim(LstSt.Items(I).SubItems(29).Text)
                .Items(.Items.Count - 1).SubItems.Add(31).Text = Trim(LstSt.Items(I).SubItems(30).Text)
                .Items(.Items.Count - 1).SubItems.Add(32).Text = Trim(Msg)
                .Items(.Items.Count - 1).SubItems.Add(33).Text = Trim(LstSt.Items(I).SubItems(32).Text)
                .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(LstSt.Items(I).SubItems(33).Text)
                .Items(.Items.Count - 1).SubItems.Add(35).Text = Trim(LstSt.Items(I).SubItems(34).Text)
                .Items(.Items.Count - 1).SubItems.Add(36).Text = Trim(LstSt.Items(I).SubItems(35).Text)
                .Items(.Items.Count - 1).SubItems.Add(37).Text = IntLineSet
                .Items(.Items.Count - 1).SubItems.Add(38).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(39).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(40).Text = ""
                ' Positions 42 to 44 repeat positions 8, 17 and 18 of the same new item.
                .Items(.Items.Count - 1).SubItems.Add(41).Text = .Items(.Items.Count - 1).SubItems(8).Text
                .Items(.Items.Count - 1).SubItems.Add(42).Text = .Items(.Items.Count - 1).SubItems(17).Text
                .Items(.Items.Count - 1).SubItems.Add(43).Text = .Items(.Items.Count - 1).SubItems(18).Text
            Next
        End With
        ' The recalculation and clearing routines run only after both the grid and the stone list
        ' are updated.
        Call Calc()
        Call clea()
        Call calc1()
        ' Clearing the carried stone line number makes the next call work it out again from the
        ' list and the order tables.
        OrdStoneLine = 0
        ' On order delivery, the order panel is shown at a fixed position and size if any row of
        ' Msf has an empty first cell, and focus moves to that grid.
        If Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
            With Msf
                For I = 0 To .Rows.Count - 1
                    If Trim(.Item(I, 0)) = "" Then
                        PanelOrder.Visible = True
                        PanelOrder.Top = 82
                        PanelOrder.Left = 29
                        PanelOrder.Height = 375
                        PanelOrder.Width = 638
                        .Focus()
                    End If
                Next
            End With
        End If
    End Sub
End Class
