' Adds or updates the current row of the MsfSA grid from the item-entry controls, then rebuilds
' the LstStone entries tied to that row from the working list LstSt. First it checks the entry: a
' product code must be present, lowered wastage, making or hallmark charges need SK42 permission,
' and a rate below purchase cost is reported, or for a fixed set of company codes needs a
' confirmation and password. It then resolves the category and its sales and tax account codes and
' writes well over a hundred columns of the grid row. The grid row and its stones share a line-set
' number, held in grid column 76 and LstStone sub-item 13. Form-level fields such as StoneLine,
' OrdStoneLine, SalesCode, STaxCode, CategoryCode and IntLineSet carry state across these steps,
' and OrdStoneLine is cleared at the end so the next call starts fresh.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub FillSA()
        Dim IntPro As Integer
        ' The line-set number starts as the grid's current row index. Grid column 76 can replace
        ' it below when that row already carries a positive line set.
        IntLineSet = MsfSA.Row
        Dim J As Integer, P As Integer, Mcd As String, Mcisp As String, Mctd As String, Tds As Integer
        Dim TDr As SqlDataReader
        Dim StrSa As String = ""
        Dim I As Integer, Counter As Boolean
        Dim MDr As SqlDataReader
        ' Combo texts carry their code after a backtick, so "RING`12" yields 12. With no backtick
        ' InStr returns 0, Mid starts at 1 and Val of the whole text, e.g. "RING", is 0, so the
        ' entry is rejected.
        If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) <= 0 Then MsgBox("INVALID PRODUCT") : Exit Sub
        ' The type is set here before any test reads it, so every transaction-type branch below is
        ' chosen from this value.
        CboTransactionType.Text = "ORDER DELIVERY"
        If Trim(CboTransactionType.Text) = "" Then MsgBox("INVALID SELECTION") : CboTransactionType.Focus() : Exit Sub
        ' Only a drop below a positive reference value is checked. With a reference of 12 and an
        ' entry of 10, users with SK42 see a notice and go on, and others are stopped. A zero
        ' reference skips the check.
        If Val(TxtWasVal.Text) < Val(TxtWasValCheck.Text) And Val(TxtWasValCheck.Text) > 0 Then
            If conset.SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Wastage Change")
            Else
                MsgBox("Wastage Change Not Allow")
                Exit Sub
            End If
        End If
        ' Same rule as wastage, applied to the making-charge field Mc against its reference value.
        If Val(Mc) < Val(TxtMCValCheck.Text) And Val(TxtMCValCheck.Text) > 0 Then
            If conset.SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Making Charge Change")
            Else
                MsgBox("Making Charge Change Not Allow")
                Exit Sub
            End If
        End If
        ' Same rule again for the hallmark charge HM.
        If Val(HM) < Val(TxtHMValCheck.Text) And Val(TxtHMValCheck.Text) > 0 Then
            If conset.SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Hallmark Charge Change")
            Else
                MsgBox("Hallmark Charge Change Not Allow")
                Exit Sub
            End If
        End If
        Dim ErrMsg As String = ""
        ' PurCostPRG chooses the comparison. "R" compares the rate, "G" compares amount per net
        ' weight (50000 over 10 gives 5000 per unit) and "P" compares the rate ID against PC. A PC
        ' of zero skips all three.
        If Val(PC) <> 0 And Trim(PurCostPRG) = "R" And Val(TxtRate.Text) < Val(PC) Then
            ErrMsg = "Your Rate Lower than PC"
        ElseIf Val(PC) <> 0 And Trim(PurCostPRG) = "G" And Val(Val(TxtSalAmt.Text) / Val(TxtNetWt.Text)) < Val(PC) Then
            ErrMsg = "Your Rate Lower than PC"
        ElseIf Val(PC) <> 0 And Trim(PurCostPRG) = "P" And Val(TxtRateId.Text) < Val(PC) Then
            ErrMsg = "Your Rate_ID Lower than PC"
        End If
        If Trim(ErrMsg) <> "" Then
            ' Only the listed company codes get the confirm-and-password path. For any other code
            ' the message is shown and processing carries on.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or _
                UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                ' DefaultButton2 makes No the default, so pressing Enter leaves the method without
                ' changes.
                If MsgBox(ErrMsg & " Are You Allow", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.No Then Exit Sub
                conset.MsgReturn = ""
                conset.MsgMessage = "Enter Password"
                conset.MsgTitle = "R.Anand"
                ' FrmMsgBox is a shared form instance, so the mask is cleared after the dialog
                ' closes. Otherwise later prompts that use the same box would also hide their
                ' input.
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                conset.MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' Trimmed input is compared case-insensitively with the SPECIALRATEPASSWORD
                ' parameter text. The empty Then branch means a match simply lets processing
                ' continue.
                If UCase(Trim(conset.MsgReturn)) = UCase(conset.SKPARAMCONTROL("SPECIALRATEPASSWORD", "PARAMTEXT")) Then


                Else
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            Else
                MsgBox(ErrMsg)
            End If
        End If
        Dim OrdRem As String
        OrdRem = ""
        ' Remarks are asked for only on order booking. Otherwise OrdRem stays empty, and that
        ' empty value is still written to grid column 59 and to each stone's remarks position.
        If Trim(CboTransactionType.Text) = "ORDER BOOKING" Then
            OrdRem = InputBox("Enter Order Remarks", "R.Anand")
        End If

        Dim Jres As Integer
        Jres = 0
        ' StoneLine is advanced once per call here, before the stone loop can change it further.
        StoneLine = StoneLine + 1
        ' With zero pieces and zero gross weight the grid row is left untouched, but the stone
        ' rebuild below still runs. This lets stones be attached without writing item figures.
        If Val(TxtPcs.Text) = 0 And Val(TxtGrsWt.Text) = 0 Then
        Else
            ' Both codes are cleared first, so a category row with null or missing account columns
            ' leaves them at 0 and is caught by the checks further down.
            SalesCode = 0 : STaxCode = 0
            If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                ' For purchase or exchange, the product's metal chooses a fixed category: G, S and
                ' P are looked up by the main product code, D and T by the stone product code. Any
                ' other product falls back to its own category.
                StrSa = "Select * from Product with (nolock) where METAL='G' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
                MDr = conset.SKDATA(StrSa, conset.MainCon)
                If MDr.Read Then
                    StrSa = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                Else
                    StrSa = "Select * from Product with (nolock) where METAL='S' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
                    MDr = conset.SKDATA(StrSa, conset.MainCon)
                    If MDr.Read Then
                        StrSa = "Select * from Category with (nolock) where Categorycode='SWOUT'"
                    Else
                        StrSa = "Select * from Product with (nolock) where METAL='P' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
                        MDr = conset.SKDATA(StrSa, conset.MainCon)
                        If MDr.Read Then
                            StrSa = "Select * from Category with (nolock) where Categorycode='PWOUT'"
                        Else
                            StrSa = "Select * from Product with (nolock) where METAL='D' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                            MDr = conset.SKDATA(StrSa, conset.MainCon)
                            If MDr.Read Then
                                StrSa = "Select * from Category with (nolock) where Categorycode='DWOUT'"
                            Else
                                StrSa = "Select * from Product with (nolock) where METAL='T' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                                MDr = conset.SKDATA(StrSa, conset.MainCon)
                                If MDr.Read Then
                                    StrSa = "Select * from Category with (nolock) where Categorycode='TWOUT'"
                                Else
                                    StrSa = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ")"
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                StrSa = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ")"
            End If
            ' The chosen category query runs here. Its row supplies the account pair for the
            ' transaction type and the category code.
            MDr = conset.SKDATA(StrSa, conset.MainCon)
            If MDr.Read Then
                ' Each transaction type reads its own pair of account columns. Melting reuses the
                ' purchase-return pair, exchange reuses the purchase pair, and any unlisted type
                ' reads the sales pair.
                If Trim(CboTransactionType.Text) = "SALES" Then
                    If Not MDr.Item("SalesCode") Is System.DBNull.Value Then
                        SalesCode = Val(CStr(MDr.Item("SalesCode")) & "")
                    End If
                    If Not MDr.Item("SalTaxCode") Is System.DBNull.Value Then
                        STaxCode = Val(CStr(MDr.Item("SalTaxCode")) & "")
                    End If
                Else
                    If Trim(CboTransactionType.Text) = "PURCHASE" Then
                        If Not MDr.Item("PurchaseCode") Is System.DBNull.Value Then
                            SalesCode = Val(CStr(MDr.Item("PurchaseCode")) & "")
                        End If
                        If Not MDr.Item("PurTaxCode") Is System.DBNull.Value Then
                            STaxCode = Val(CStr(MDr.Item("PurTaxCode")) & "")
                        End If
                    Else
                        If Trim(CboTransactionType.Text) = "SALES RETURN" Then
                            If Not MDr.Item("SalReturnCode") Is System.DBNull.Value Then
                                SalesCode = Val(CStr(MDr.Item("SalReturnCode")) & "")
                            End If
                            If Not MDr.Item("SalRetTaxCode") Is System.DBNull.Value Then
                                STaxCode = Val(CStr(MDr.Item("SalRetTaxCode")) & "")
                            End If
                        Else
                            If Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                                If Not MDr.Item("PurReturnCode") Is System.DBNull.Value Then
                                    SalesCode = Val(CStr(MDr.Item("PurReturnCode")) & "")
                                End If
                                If Not MDr.Item("PurRetTaxCode") Is System.DBNull.Value Then
                                    STaxCode = Val(CStr(MDr.Item("PurRetTaxCode")) & "")
                                End If
                            Else
                                If Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                                    If Not MDr.Item("OutWardCode") Is System.DBNull.Value Then
                                        SalesCode = Val(CStr(MDr.Item("OutWardCode")) & "")
                                    End If
                                    If Not MDr.Item("OutWardTaxCode") Is System.DBNull.Value Then
                                        STaxCode = Val(CStr(MDr.Item("OutWardTaxCode")) & "")
                                    End If
                                Else
                                    If Trim(CboTransactionType.Text) = "MELTING" Then
                                        If Not MDr.Item("PurReturnCode") Is System.DBNull.Value Then
                                            SalesCode = Val(CStr(MDr.Item("PurReturnCode")) & "")
                                        End If
                                        If Not MDr.Item("PurRetTaxCode") Is System.DBNull.Value Then
                                            STaxCode = Val(CStr(MDr.Item("PurRetTaxCode")) & "")
                                        End If
                                    Else
                                        If Trim(CboTransactionType.Text) = "EXCHANGE" Then
                                            If Not MDr.Item("PurchaseCode") Is System.DBNull.Value Then
                                                SalesCode = Val(CStr(MDr.Item("PurchaseCode")) & "")
                                            End If
                                            If Not MDr.Item("PurTaxCode") Is System.DBNull.Value Then
                                                STaxCode = Val(CStr(MDr.Item("PurTaxCode")) & "")
                                            End If
                                        Else
                                            If Not MDr.Item("SalesCode") Is System.DBNull.Value Then
                                                SalesCode = Val(CStr(MDr.Item("SalesCode")) & "")
                                            End If
                                            If Not MDr.Item("SalTaxCode") Is System.DBNull.Value Then
                                                STaxCode = Val(CStr(MDr.Item("SalTaxCode")) & "")
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' CategoryCode is a form-level field, set only when a category row was found. If
                ' no row came back, it keeps whatever value it already held.
                CategoryCode = Trim(MDr.Item("CategoryCode") & "")
            End If
            ' These checks stop the method before the grid is touched, so a category without
            ' account codes leaves the row as it was.
            If Trim(CategoryCode) = "" Then MsgBox("Invalid Category") : Exit Sub
            If Val(SalesCode) = 0 Then MsgBox("Invalid Sales Ac in Category") : Exit Sub
            If Val(STaxCode) = 0 Then MsgBox("Invalid SalesTax Ac in Category") : Exit Sub
            LstSt.Visible = False
            With MsfSA
                ' A row that already has a line set in column 76 keeps it, so its existing stones
                ' in LstStone stay matched to it.
                If Val(.Item(.Row, 76) & "") > 0 Then
                    IntLineSet = Val(.Item(.Row, 76) & "")
                End If
                .Item(.Row, 1) = Trim(TxtTagNo.Text)
                .Item(.Row, 2) = IIf(Trim(TxtTagNo.Text) = "", "H", "")
                ' Zero values are stored as a plain 0 rather than a formatted "0.000", so blank
                ' and zero inputs look the same in the grid.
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

                ' Stone and diamond tax is added to the amount for purchase and exchange and
                ' subtracted for all other types. A stone amount of 1000 with tax 30 gives 1030 or
                ' 970.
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
                Dim CDr As SqlDataReader
                ' Column 42 gets the product's metal letter in upper case, or "T" when the metal
                ' is null. If the product is not found, the column keeps its previous content.
                StrSa = "Select * from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
                CDr = conset.SKDATA(StrSa, conset.MainCon)
                If CDr.Read Then
                    If Not CDr.Item("Metal") Is System.DBNull.Value Then
                        .Item(.Row, 42) = UCase(Trim(CStr(CDr.Item("Metal"))))
                    Else
                        .Item(.Row, 42) = "T"
                    End If
                End If
                .Item(.Row, 43) = Format(Val(TxtStnTax.Text), "0.00")
                .Item(.Row, 44) = Format(Val(TxtDiaTax.Text), "0.00")
                ' Column 45 holds a two-letter transaction code and column 46 a direction flag.
                ' Purchase, sales return and exchange get "R", and every other type gets "I".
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
                ' Pure weight is net weight times purity over 100. Net 10 at purity 91.6 gives
                ' 9.16. When either value is zero, the net weight is stored unchanged.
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
                ' Only the first letter of the settings choice is stored, upper-cased.
                .Item(.Row, 55) = UCase(Mid(Trim(CboSettings.Text), 1, 1))
                .Item(.Row, 56) = SalesCode
                .Item(.Row, 57) = STaxCode
                .Item(.Row, 58) = Trim(TxtDealerTagID.Text)
                .Item(.Row, 59) = Trim(OrdRem)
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
                ' Column 75 is the total purchase cost, with PC scaled by the PurCostPRG mode:
                ' rate ID for "R", gross weight for "G", pieces for "P". PC 50 on 12.5 gross
                ' weight gives 625.00. Any other mode stores PC unchanged.
                If UCase(Trim(PurCostPRG)) = "R" Then
                    .Item(.Row, 75) = Format(Val(PC) * Val(TxtRateId.Text), "0.00")
                ElseIf UCase(Trim(PurCostPRG)) = "G" Then
                    .Item(.Row, 75) = Format(Val(PC) * Val(TxtGrsWt.Text), "0.00")
                ElseIf UCase(Trim(PurCostPRG)) = "P" Then
                    .Item(.Row, 75) = Format(Val(PC) * Val(TxtPcs.Text), "0.00")
                Else
                    .Item(.Row, 75) = PC
                End If
                ' Columns 105 to 120 keep the raw purchase-cost parameters behind column 75
                ' alongside the row.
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
                ' Column 76 is written last in the line-set logic. The stone cleanup below reads
                ' it to find the stones that belong to this row.
                .Item(.Row, 76) = IntLineSet
                .Item(.Row, 79) = ""
                Dim TGr As SqlDataReader
                ' The sub-product short name goes into column 80. If no sub-product matches,
                ' column 80 keeps its previous content.
                TGr = conset.SKDATA("select * from SubProduct with (nolock) where SubCode=" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)), conset.MainCon)
                If TGr.Read Then
                    .Item(.Row, 80) = Trim(TGr.Item("SubShName") & "")
                End If
                .Item(.Row, 81) = Val(TxtPcs.Text)
                .Item(.Row, 82) = Val(TxtGrsWt.Text)
                .Item(.Row, 83) = Val(TxtLessWt.Text)
                .Item(.Row, 84) = Val(TxtNetWt.Text)
                ' The tag-versus-entered gross weight difference is written only when a tag gross
                ' weight exists. Otherwise column 85 is left as it was.
                If Val(TxtTagGrsWt.Text) > 0 Then .Item(.Row, 85) = Val(TxtTagGrsWt.Text) - Val(TxtGrsWt.Text)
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
        End If
' Removing an item shifts the later indices and shortens the list, and each For bound was fixed
' when its loop started. The GoTo back to this label therefore restarts both scans after every
' removal.
L1:     Dim I1 As Integer, M As Integer
        With LstStone
            For I1 = 0 To .Items.Count - 1
                ' This pass drops every stone already tied to the current row's line set, so the
                ' fresh copies from LstSt replace them instead of duplicating them.
                If Val(LstStone.Items(I1).SubItems(13).Text) = Val(MsfSA.Item(MsfSA.Row, 76) & "") Then
                    LstStone.Items.RemoveAt(I1)
                    GoTo L1
                End If
            Next
            For I1 = 0 To .Items.Count - 1
                Counter = False
                ' This pass drops stones whose line set matches no grid row from index 1 onward,
                ' for example when their row has been cleared.
                For i = 1 To MsfSA.Rows.Count - 1
                    If Val(LstStone.Items(I1).SubItems(13).Text) = Val(MsfSA.Item(i, 76) & "") Then
                        Counter = True
                    End If
                Next
                If Counter = False Then LstStone.Items.RemoveAt(I1) : GoTo L1
            Next
            ' Each working-list stone is copied into LstStone and tied to this row through
            ' IntLineSet.
            For I1 = 0 To LstSt.Items.Count - 1
                ' The stone-line number is worked out only when the entry has no pieces or gross
                ' weight, that is, for stones entered on their own.
                If Val(TxtPcs.Text) = 0 And Val(TxtGrsWt.Text) = 0 Then

                    If Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                        ' With no preset order stone line, the next number is one past the highest
                        ' of three values: the largest LstStone sub-item 13 (the line-set column),
                        ' and the highest StoneLine in JewelOrder and in JewelOrderStone for this
                        ' order. Values 3, 5 and 4 give 6.
                        If Val(OrdStoneLine) = 0 Then
                            For M = 0 To LstStone.Items.Count - 1
                                If Val(Jres) < Val(Trim(LstStone.Items(M).SubItems(13).Text)) Then
                                    Jres = Val(Trim(LstStone.Items(M).SubItems(13).Text))
                                End If
                            Next
                            ' Single quotes in the order number are doubled before it is placed
                            ' inside the quoted SQL literal.
                            MDr = conset.SKDATA("Select Max(StoneLine) StoneLine from JewelOrder where OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' ", conset.TranCon)
                            If MDr.Read Then
                                If Val(Jres) < Val(MDr.Item("StoneLine") & "") Then
                                    Jres = Val(MDr.Item("StoneLine") & "")
                                End If
                            End If
                            MDr = conset.SKDATA("Select Max(StoneLine) StoneLine from JewelOrderStone where OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' ", conset.TranCon)
                            If MDr.Read Then
                                If Val(Jres) < Val(MDr.Item("StoneLine") & "") Then
                                    Jres = Val(MDr.Item("StoneLine") & "")
                                End If
                            End If
                            StoneLine = Val(Jres) + 1

                        Else
                            ' A nonzero OrdStoneLine set before this call is used as is. It is
                            ' cleared to 0 once the method finishes.
                            StoneLine = OrdStoneLine
                        End If
                    Else
                        StoneLine = StoneLine + 1
                    End If
                End If
                ' The item text is a 1-based serial. Each SubItems.Add argument only seeds text
                ' that is overwritten at once, so a sub-item's position comes from the order of
                ' the Add calls, not from the number passed.
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(LstSt.Items(I1).SubItems(1).Text)
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(LstSt.Items(I1).SubItems(2).Text)
                .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(LstSt.Items(I1).SubItems(3).Text)
                .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(LstSt.Items(I1).SubItems(4).Text)
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(LstSt.Items(I1).SubItems(5).Text)
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(LstSt.Items(I1).SubItems(6).Text)
                .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(LstSt.Items(I1).SubItems(7).Text)
                .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(LstSt.Items(I1).SubItems(8).Text)
                .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(LstSt.Items(I1).SubItems(9).Text)
                .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(LstSt.Items(I1).SubItems(10).Text)
                ' Position 11 takes the salesman code from the form, not from the working list,
                ' and position 13 takes the row's line set.
                .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(TxtSalManCodeS.Text)
                .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(LstSt.Items(I1).SubItems(12).Text)
                .Items(.Items.Count - 1).SubItems.Add(12).Text = IntLineSet
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(LstSt.Items(I1).SubItems(14).Text)
                .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(LstSt.Items(I1).SubItems(15).Text)
                .Items(.Items.Count - 1).SubItems.Add(15).Text = Trim(LstSt.Items(I1).SubItems(16).Text)
                .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(LstSt.Items(I1).SubItems(17).Text)
                .Items(.Items.Count - 1).SubItems.Add(17).Text = Trim(LstSt.Items(I1).SubItems(18).Text)

                ' Positions 19 and 20 take the same transaction code and direction flag as grid
                ' columns 45 and 46.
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
                ' Each stone gets its own accounts from the category of its product. The product
                ' code is read from sub-item 9, after the backtick.
                SalesCode = 0 : STaxCode = 0
                StrSa = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Val(Mid(Trim(.Items(.Items.Count - 1).SubItems(9).Text), InStr(Trim(.Items(.Items.Count - 1).SubItems(9).Text), "`") + 1))) & ")"
                MDr = conset.SKDATA(StrSa, conset.MainCon)
                ' The account-column choice per type mirrors the one made for the grid row above.
                If MDr.Read Then
                    If Trim(CboTransactionType.Text) = "SALES" Then
                        If Not MDr.Item("SalesCode") Is System.DBNull.Value Then
                            SalesCode = Val(CStr(MDr.Item("SalesCode")) & "")
                        End If
                        If Not MDr.Item("SalTaxCode") Is System.DBNull.Value Then
                            STaxCode = Val(CStr(MDr.Item("SalTaxCode")) & "")
                        End If
                    ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                        If Not MDr.Item("PurchaseCode") Is System.DBNull.Value Then
                            SalesCode = Val(CStr(MDr.Item("PurchaseCode")) & "")
                        End If
                        If Not MDr.Item("PurTaxCode") Is System.DBNull.Value Then
                            STaxCode = Val(CStr(MDr.Item("PurTaxCode")) & "")
                        End If
                    ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                        If Not MDr.Item("SalReturnCode") Is System.DBNull.Value Then
                            SalesCode = Val(CStr(MDr.Item("SalReturnCode")) & "")
                        End If
                        If Not MDr.Item("SalRetTaxCode") Is System.DBNull.Value Then
                            STaxCode = Val(CStr(MDr.Item("SalRetTaxCode")) & "")
                        End If
                    ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                        If Not MDr.Item("PurReturnCode") Is System.DBNull.Value Then
                            SalesCode = Val(CStr(MDr.Item("PurReturnCode")) & "")
                        End If
                        If Not MDr.Item("PurRetTaxCode") Is System.DBNull.Value Then
                            STaxCode = Val(CStr(MDr.Item("PurRetTaxCode")) & "")
                        End If
                    ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                        If Not MDr.Item("OutWardCode") Is System.DBNull.Value Then
                            SalesCode = Val(CStr(MDr.Item("OutWardCode")) & "")
                        End If
                        If Not MDr.Item("OutWardTaxCode") Is System.DBNull.Value Then
                            STaxCode = Val(CStr(MDr.Item("OutWardTaxCode")) & "")
                        End If
                    ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                        If Not MDr.Item("PurReturnCode") Is System.DBNull.Value Then
                            SalesCode = Val(CStr(MDr.Item("PurReturnCode")) & "")
                        End If
                        If Not MDr.Item("PurRetTaxCode") Is System.DBNull.Value Then
                            STaxCode = Val(CStr(MDr.Item("PurRetTaxCode")) & "")
                        End If
                    ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                        If Not MDr.Item("PurchaseCode") Is System.DBNull.Value Then
                            SalesCode = Val(CStr(MDr.Item("PurchaseCode")) & "")
                        End If
                        If Not MDr.Item("PurTaxCode") Is System.DBNull.Value Then
                            STaxCode = Val(CStr(MDr.Item("PurTaxCode")) & "")
                        End If
                    Else
                        If Not MDr.Item("SalesCode") Is System.DBNull.Value Then
                            SalesCode = Val(CStr(MDr.Item("SalesCode")) & "")
                        End If
                        If Not MDr.Item("SalTaxCode") Is System.DBNull.Value Then
                            STaxCode = Val(CStr(MDr.Item("SalTaxCode")) & "")
                        End If
                    End If
                End If

                ' Leaving here drops the half-copied stone but keeps the grid row and the stones
                ' added before it. The recalculation below does not run.
                If Val(SalesCode) = 0 Then MsgBox("Invalid Sales Ac in Category") : .Items.RemoveAt(.Items.Count - 1) : Exit Sub
                If Val(STaxCode) = 0 Then MsgBox("Invalid SalesTax Ac in Category") : .Items.RemoveAt(.Items.Count - 1) : Exit Sub

                ' Positions 21 to 23 take working-list items 19 to 21. The two transaction-code
                ' positions inserted above shift the later copies by one or two places.
                .Items(.Items.Count - 1).SubItems.Add(20).Text = Trim(LstSt.Items(I1).SubItems(19).Text)
                .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(LstSt.Items(I1).SubItems(20).Text)
                .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(LstSt.Items(I1).SubItems(21).Text)
                ' Positions 24 to 26 hold the settings letter and the stone's own account codes
                ' resolved just above.
                .Items(.Items.Count - 1).SubItems.Add(23).Text = UCase(Mid(Trim(CboSettings.Text), 1, 1))
                .Items(.Items.Count - 1).SubItems.Add(24).Text = SalesCode
                .Items(.Items.Count - 1).SubItems.Add(25).Text = STaxCode
                .Items(.Items.Count - 1).SubItems.Add(26).Text = Trim(LstSt.Items(I1).SubItems(25).Text)
                .Items(.Items.Count - 1).SubItems.Add(27).Text = Trim(LstSt.Items(I1).SubItems(26).Text)
                .Items(.Items.Count - 1).SubItems.Add(28).Text = Trim(LstSt.Items(I1).SubItems(27).Text)
                .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(LstSt.Items(I1).SubItems(28).Text)
                .Items(.Items.Count - 1).SubItems.Add(30).Text = Trim(LstSt.Items(I1).SubItems(29).Text)
                .Items(.Items.Count - 1).SubItems.Add(31).Text = Trim(LstSt.Items(I1).SubItems(30).Text)
                ' Position 33 takes the order remarks, and position 38 repeats the line set after
                ' three more copied values.
                .Items(.Items.Count - 1).SubItems.Add(32).Text = Trim(OrdRem)
                .Items(.Items.Count - 1).SubItems.Add(33).Text = Trim(LstSt.Items(I1).SubItems(32).Text)
                .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(LstSt.Items(I1).SubItems(33).Text)
                .Items(.Items.Count - 1).SubItems.Add(35).Text = Trim(LstSt.Items(I1).SubItems(34).Text)
                .Items(.Items.Count - 1).SubItems.Add(36).Text = Trim(LstSt.Items(I1).SubItems(35).Text)
                .Items(.Items.Count - 1).SubItems.Add(37).Text = IntLineSet
                ' Positions 39 to 41 start empty.
                .Items(.Items.Count - 1).SubItems.Add(38).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(39).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(40).Text = ""
                ' The last three positions copy earlier positions 8, 17 and 18 of the same stone,
                ' as they stand after the additions above.
                .Items(.Items.Count - 1).SubItems.Add(41).Text = .Items(.Items.Count - 1).SubItems(8).Text
                .Items(.Items.Count - 1).SubItems.Add(42).Text = .Items(.Items.Count - 1).SubItems(17).Text
                .Items(.Items.Count - 1).SubItems.Add(43).Text = .Items(.Items.Count - 1).SubItems(18).Text

            Next
        End With
        ' These three routines are called in this order only once the row and all its stones have
        ' been written. Any early exit above skips them.
        Calc()
        clea()
        calc1()
        ' Clearing OrdStoneLine makes the next stone-only entry work out its number from the lists
        ' and order tables again.
        OrdStoneLine = 0
        ' For order delivery, a grid row with an empty first cell opens the order panel at a fixed
        ' position and size and moves focus to Msf. Repeated matches only set the same values
        ' again.
        If Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
            With Msf
                Dim intr As Integer
                For intr = 0 To .Rows.Count - 1
                    If Trim(.Item(intr, 0)) = "" Then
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
