' Checks the product, charges, price and category accounts entered on the sales form. When they
' pass, it writes them into the current row of the MsfSA grid and rebuilds that row's stone lines
' in LstStone from the pending entries in LstSt. Control moves through a chain of checks that can
' each exit early, then to the grid write, then to a stone pass that prunes LstStone and appends
' each LstSt entry with its own category accounts. A grid row and its stones share a line value:
' column 76 of the row and subitem 13 of each stone both take IntLineSet, which is how stones are
' matched to their row on later calls. Form-level fields such as SalesCode, STaxCode,
' CategoryCode, StoneLine and OrdStoneLine are read and written here and keep their values between
' calls.
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.VisualBasic
Imports System
Imports Microsoft.Win32
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Commits the entry fields as one line of the sale. A call with pieces and gross weight both
    ''' zero leaves the grid row untouched and only reprocesses stones. Ends by calling Calc, clea
    ''' and calc1 and emptying LstSt, unless an earlier check exits.
    ''' </summary>
    Private Sub FillSA()
        ' Captures the grid row at entry. It is written into columns 13 and 76 and into each new
        ' stone, so every stone added in this call is tied to this row.
        IntLineSet = MsfSA.Row
        Dim i As Integer
        Dim j As Integer
        Dim Rs As SqlClient.SqlDataReader
        Dim StoneLineset As Integer
        Dim Strrequery As String = ""
        Dim CHK As Boolean
        Dim K As Integer

        ' The text after the backtick is read as the numeric code. For "RING `12", InStr gives 6
        ' and Mid from 7 yields "12". With no backtick InStr returns 0, Mid starts at 1 and the
        ' whole text is parsed. A code of zero or less stops the method before anything is
        ' changed.
        If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) <= 0 Then
            MsgBox("INVALID PRODUCT")
            Exit Sub
        End If


        ' The type is set here, so the blank check below and every later transaction-type
        ' comparison are made against this text as the combo holds it after the assignment.
        CboTransactionType.Text = "SALES"
        If Trim(CboTransactionType.Text) = "" Then
            MsgBox("INVALID SELECTION")
            CboTransactionType.Focus()
            Exit Sub
        End If
        ' A wastage value entered below its reference value needs the SK42 right for the user in
        ' lblUserCode. Without the right the method exits; with it, a notice is shown and
        ' processing continues. For example, a reference of 8 and an entry of 6 triggers the
        ' check. A reference of 0 or less disables the check.
        If Val(TxtWasVal.Text) < Val(TxtWasValCheck.Text) And Val(TxtWasValCheck.Text) > 0 Then
            If conset.SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Wastage Change")
            Else
                MsgBox("Wastage Change Not Allow")
                Exit Sub
            End If
        End If
        ' Same rule as for wastage, applied to the making charge held in Mc against TxtMCValCheck,
        ' under the same SK42 right.
        If Val(Mc) < Val(TxtMCValCheck.Text) And Val(TxtMCValCheck.Text) > 0 Then
            If conset.SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Making Charge Change")
            Else
                MsgBox("Making Charge Change Not Allow")
                Exit Sub
            End If
        End If
        ' Same rule again for the hallmark charge in HM against TxtHMValCheck.
        If Val(HM) < Val(TxtHMValCheck.Text) And Val(TxtHMValCheck.Text) > 0 Then
            If conset.SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Hallmark Charge Change")
            Else
                MsgBox("Hallmark Charge Change Not Allow")
                Exit Sub
            End If
        End If
        Dim Msg As String = ""
        ' PurCostPRG picks how the price is compared with the purchase cost PC. "R" compares the
        ' rate, "G" compares amount per net gram, and "P" compares the rate ID. A PC of 0 skips
        ' all three comparisons.
        If Val(PC) <> 0 And Trim(PurCostPRG) = "R" And Val(TxtRate.Text) < Val(PC) Then
            Msg = "Your Rate Lower than PC"
        ElseIf Val(PC) <> 0 And Trim(PurCostPRG) = "G" And (Val(TxtSalAmt.Text) / Val(TxtNetWt.Text)) < Val(PC) Then
            Msg = "Your Rate Lower than PC"
        ElseIf Val(PC) <> 0 And Trim(PurCostPRG) = "P" And Val(TxtRateId.Text) < Val(PC) Then
            Msg = "Your Rate_ID Lower than PC"
        End If
        ' A below-cost message is only a warning unless the company code is in the fixed list
        ' below. For those codes the user must confirm and then enter the authorisation password.
        If Trim(Msg) <> "" Then
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" _
                Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then

                ' The default button is No, so pressing Enter declines and exits without writing
                ' the line.
                If MsgBox(Msg + " Are You Allow", vbQuestion + vbYesNo + vbDefaultButton2, "K.Arun") = vbNo Then
                    Exit Sub
                Else

                    ' The password prompt is driven through shared conset fields that FrmMsgBox
                    ' reads. MsgReturn is cleared first so a stale answer from an earlier prompt
                    ' cannot match.
                    conset.MsgReturn = ""
                    conset.MsgMessage = "Enter Password"
                    conset.MsgTitle = "K.Arun"
                    My.Forms.FrmMsgBox.TxtInput.PasswordChar = "*"c
                    My.Forms.FrmMsgBox.TxtInput.Text = ""
                    conset.MsgShow = "3"
                    My.Forms.FrmMsgBox.ShowDialog()
                    ' The default form instance is reused elsewhere, so the password masking is
                    ' turned off again after the dialog closes.
                    My.Forms.FrmMsgBox.TxtInput.PasswordChar = ChrW(0)
                    ' The comparison is case-insensitive on both sides, against the
                    ' AUTHORISEPASSWORD parameter text. A match falls through to continue;
                    ' anything else exits.
                    If UCase(Trim(conset.MsgReturn)) = UCase(conset.SKPARAMCONTROL("AUTHORISEPASSWORD", "PARAMTEXT")) Then
                    Else
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            Else
                MsgBox(Msg)
            End If
        End If

        Dim OrderRemarks As String = ""
        ' Remarks are only asked for on order booking. A cancelled InputBox returns an empty
        ' string, which is stored as is in column 59 and on each stone.
        If Trim(CboTransactionType.Text) = "ORDER BOOKING" Then
            OrderRemarks = InputBox("Enter Order Remarks", "K.Arun")
        End If

        ' StoneLineset starts at zero and only ever grows in the order-delivery stone numbering
        ' below. StoneLine is advanced once per call here, whatever path follows.
        StoneLineset = 0
        StoneLine = StoneLine + 1
        ' With no pieces and no gross weight there is no metal line to write. Control jumps to the
        ' stone pass, skipping the account lookup, the validation and the grid write. SalesCode
        ' and STaxCode are then not reset here.
        If Val(TxtPcs.Text) = 0 And Val(TxtGrsWt.Text) = 0 Then GoTo Label0
        SalesCode = 0
        STaxCode = 0


        ' For purchase and exchange, the category is chosen by probing metals in a fixed order: G,
        ' S and P on the main product, then D and T on the stone product combo. The first match
        ' picks the matching fixed category. If none match, the main product's own category is
        ' used.
        If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
            Strrequery = "Select * from Product with (nolock) where METAL='G' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))

            Rs = SKDATA(Strrequery, MainCon)
            If Rs.Read = True Then
                Strrequery = "Select * from Category with (nolock) where Categorycode='GWOUT'"
            Else
                Strrequery = "Select * from Product with (nolock) where METAL='S' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))

                Rs = SKDATA(Strrequery, MainCon)
                If Rs.Read = True Then
                    Strrequery = "Select * from Category with (nolock) where Categorycode='SWOUT'"
                Else
                    Strrequery = "Select * from Product with (nolock) where METAL='P' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))

                    Rs = SKDATA(Strrequery, MainCon)
                    If Rs.Read = True Then
                        Strrequery = "Select * from Category with (nolock) where Categorycode='PWOUT'"
                    Else
                        ' The D and T probes read CboStProcode, not CboProName, so they match on
                        ' the stone product selection.
                        Strrequery = "Select * from Product with (nolock) where METAL='D' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))

                        Rs = SKDATA(Strrequery, MainCon)
                        If Rs.Read = True Then
                            Strrequery = "Select * from Category with (nolock) where Categorycode='DWOUT'"
                        Else
                            Strrequery = "Select * from Product with (nolock) where METAL='T' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))

                            Rs = SKDATA(Strrequery, MainCon)
                            If Rs.Read = True Then
                                Strrequery = "Select * from Category with (nolock) where Categorycode='TWOUT'"

                            Else
                                Strrequery = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ")"
                            End If
                        End If
                    End If
                End If

            End If

        Else
            ' Other transaction types always use the product's own category. The collation clause
            ' makes the category code match ignore case and accents.
            Strrequery = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ") COLLATE Latin1_General_CI_AI"
        End If


        ' CategoryCode is not cleared in this method. When no category row is found, the check
        ' below sees whatever value it already held.
        Rs = SKDATA(Strrequery, MainCon)
        If Rs.Read = True Then
            ' Each transaction type reads its own pair of account columns from the category. Null
            ' columns leave the zero set earlier, which the checks below reject.
            If Trim(CboTransactionType.Text) = "SALES" Then
                If Not Rs("SalesCode") Is DBNull.Value Then
                    SalesCode = Val(Rs("SalesCode") & "")
                End If
                If Not Rs("SalTaxCode") Is DBNull.Value Then
                    STaxCode = Val(Rs("SalTaxCode") & "")
                End If
            ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                If Not Rs("PurchaseCode") Is DBNull.Value Then
                    SalesCode = Val(Rs("PurchaseCode") & "")
                End If
                If Not Rs("PurTaxCode") Is DBNull.Value Then
                    STaxCode = Val(Rs("PurTaxCode") & "")
                End If
            ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                If Not Rs("SalReturnCode") Is DBNull.Value Then
                    SalesCode = Val(Rs("SalReturnCode") & "")
                End If
                If Not Rs("SalRetTaxCode") Is DBNull.Value Then
                    STaxCode = Val(Rs("SalRetTaxCode") & "")
                End If
            ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                If Not Rs("PurReturnCode") Is DBNull.Value Then
                    SalesCode = Val(Rs("PurReturnCode") & "")
                End If
                If Not Rs("PurRetTaxCode") Is DBNull.Value Then
                    STaxCode = Val(Rs("PurRetTaxCode") & "")
                End If
            ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                If Not Rs("OutWardCode") Is DBNull.Value Then
                    SalesCode = Val(Rs("OutWardCode") & "")
                End If
                If Not Rs("OutWardTaxCode") Is DBNull.Value Then
                    STaxCode = Val(Rs("OutWardTaxCode") & "")
                End If
            ElseIf Trim(CboTransactionType.Text) = "MELTING" Then

                If Not Rs("PurReturnCode") Is DBNull.Value Then
                    SalesCode = Val(Rs("PurReturnCode") & "")
                End If
                If Not Rs("PurRetTaxCode") Is DBNull.Value Then
                    STaxCode = Val(Rs("PurRetTaxCode") & "")
                End If

            ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                If Not Rs("PurchaseCode") Is DBNull.Value Then
                    SalesCode = Val(Rs("PurchaseCode") & "")
                End If
                If Not Rs("PurTaxCode") Is DBNull.Value Then
                    STaxCode = Val(Rs("PurTaxCode") & "")
                End If
            Else
                If Not Rs("SalesCode") Is DBNull.Value Then
                    SalesCode = Val(Rs("SalesCode") & "")
                End If
                If Not Rs("SalTaxCode") Is DBNull.Value Then
                    STaxCode = Val(Rs("SalTaxCode") & "")
                End If
            End If

            CategoryCode = Trim(Rs("CategoryCode") & "")
        End If

        ' Each of these three checks exits before the grid is touched, so a failed line leaves the
        ' row as it was.
        If Trim(CategoryCode) = "" Then
            MsgBox("Invalid Category")
            Exit Sub
        End If
        If Val(SalesCode) = 0 Then
            MsgBox("Invalid Sales Ac in Category")
            Exit Sub
        End If
        If Val(STaxCode) = 0 Then
            MsgBox("Invalid SalesTax Ac in Category")
            Exit Sub
        End If

        ' Writes the metal line into the current grid row. The column numbers are fixed positions
        ' that other code must read the same way.
        With MsfSA
            .Item(.Row, 1) = Trim(TxtTagNo.Text)
            ' A line without a tag number is marked "H" in column 2.
            .Item(.Row, 2) = IIf(Trim(TxtTagNo.Text) = "", "H", "")
            ' Zero weights and charges in columns 3 to 9 are stored as a bare 0, not as formatted
            ' text. Non-zero values get three or two decimals.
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
            ' For purchase and exchange the stone and diamond tax is added to their amounts. For
            ' every other type it is subtracted.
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

            ' Column 42 takes the product's metal, or "T" when that column is null. If the product
            ' row is missing, the cell keeps its previous content.
            Strrequery = "Select * from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
            Rs = SKDATA(Strrequery, MainCon)
            If Rs.Read = True Then
                If Not Rs("Metal") Is DBNull.Value Then
                    .Item(.Row, 42) = UCase(Trim(Rs("Metal")))
                Else
                    .Item(.Row, 42) = "T"
                End If
            End If

            .Item(.Row, 43) = Format(Val(TxtStnTax.Text), "0.00")
            .Item(.Row, 44) = Format(Val(TxtDiaTax.Text), "0.00")
            ' Columns 45 and 46 get a two-letter type code and a direction flag. The flag is "R"
            ' only for purchase, sales return and exchange, and "I" otherwise, including the
            ' fallback.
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
            ' Column 48 is the pure weight, net weight times purity over 100. For example, 10 g at
            ' 91.6 gives 9.16. Without a purity, the plain net weight is stored.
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

            ' Column 75 is the line's purchase cost. "R" gives PC times the rate ID, "G" gives PC
            ' times gross weight, and "P" gives PC times pieces. For example, a PC of 50 and a
            ' gross of 12.5 gives 625.00. Any other mode stores PC unchanged.
            If UCase(Trim(PurCostPRG)) = "R" Then
                .Item(.Row, 75) = Format(Val(PC) * Val(TxtRateId.Text), "0.00")
            ElseIf UCase(Trim(PurCostPRG)) = "G" Then
                .Item(.Row, 75) = Format(Val(PC) * Val(TxtGrsWt.Text), "0.00")
            ElseIf UCase(Trim(PurCostPRG)) = "P" Then
                .Item(.Row, 75) = Format(Val(PC) * Val(TxtPcs.Text), "0.00")
            Else
                .Item(.Row, 75) = PC
            End If

            ' Columns 105 to 120 keep the raw purchase-side values from form fields, so the row
            ' carries everything needed to recompute column 75 later.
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

            .Item(.Row, 124) = WholeSale3

            ' Column 76 is the link key the stone pass matches against subitem 13 of LstStone
            ' items.
            .Item(.Row, 76) = IntLineSet
            .Item(.Row, 79) = ""
            Dim RsSub As SqlClient.SqlDataReader = SKDATA("select * from SubProduct with (nolock) where SubCode=" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)), MainCon)
            ' Column 80 is only written when the sub-product is found, so otherwise it keeps its
            ' previous content.
            If RsSub.Read = True Then
                .Item(.Row, 80) = Trim(RsSub("SubShName") & "")
            End If
            .Item(.Row, 81) = Val(TxtPcs.Text)
            .Item(.Row, 82) = Format(Val(TxtGrsWt.Text), "0.000")
            .Item(.Row, 83) = Format(Val(TxtLessWt.Text), "0.000")
            .Item(.Row, 84) = Format(Val(TxtNetWt.Text), "0.000")
            ' Column 85 is the tag gross weight minus the entered gross weight. For example,
            ' 12.500 on the tag and 12.350 entered gives 0.150. It is only written when a tag
            ' gross weight exists.
            If Val(TxtTagGrsWt.Text) > 0 Then
                .Item(.Row, 85) = Format(Val(TxtTagGrsWt.Text) - Val(TxtGrsWt.Text), "0.000")
            End If
            .Item(.Row, 86) = Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)
            ' HM is pushed into the text box and read back, so the form shows the value stored in
            ' column 87.
            TxtHM.Text = HM
            .Item(.Row, 87) = Val(TxtHM.Text)
            .Item(.Row, 89) = Val(TxtRate.Text)
            .Item(.Row, 90) = Format(Val(TxtSalAmt.Text), "0.00")
            .Item(.Row, 91) = ""
            .Item(.Row, 92) = Format(Val(TxtSalAmt.Text), "0.00")
            .Item(.Row, 93) = Format(Val(TxtTax.Text), "0.00")
            .Item(.Row, 94) = Format(Val(TxtTotal.Text), "0.00")
            .Item(.Row, 99) = Format(Val(TxtSalAmt.Text), "0.00")
            .Item(.Row, 100) = Format(Val(TxtTax.Text), "0.00")
            .Item(.Row, 101) = Format(Val(TxtTotal.Text), "0.00")
            ' FillDisc runs before DiscFlag and DiscVal are read, so columns 102 and 103 hold
            ' whatever that call leaves in them.
            FillDisc()
            .Item(.Row, 102) = UCase(Trim(DiscFlag))
            .Item(.Row, 103) = Val(DiscVal)
        End With

' Every jump back here restarts both scans from index zero. Removing an item shifts the later
' indexes, so continuing the same loop would skip or overrun items.
Label0:
        i = 0
        With LstStone
            For i = 0 To .Items.Count - 1
                ' First scan: drops every stone already tied to the current row's column 76 value,
                ' so the LstSt entries appended below replace them, not add to them.
                If Val(.Items(i).SubItems(13).Text) = Val(MsfSA.Item(MsfSA.Row, 76) & "") Then
                    LstStone.Items.RemoveAt(i)
                    GoTo Label0
                End If
            Next
            ' Second scan: drops stones whose line value matches column 76 of no grid row. The row
            ' loop starts at 1, so row 0 is never consulted.
            For i = 0 To .Items.Count - 1
                CHK = False
                For j = 1 To MsfSA.Rows.Count - 1
                    If Val(.Items(i).SubItems(13).Text) = Val(MsfSA.Item(j, 76) & "") Then
                        CHK = True
                    End If
                Next
                If CHK = False Then
                    LstStone.Items.RemoveAt(i)
                    GoTo Label0
                End If
            Next

            ' Each pending stone in LstSt becomes a new LstStone item. An empty LstSt adds nothing
            ' and goes straight to the recalculation.
            For i = 0 To LstSt.Items.Count - 1


                ' New stone line numbers are only worked out for stone-only entries. For order
                ' delivery without a preset OrdStoneLine, the next number is one above the largest
                ' of the LstStone line values and the highest StoneLine in both order tables. For
                ' example, maxima of 3, 5 and 4 give 6.
                If Val(TxtPcs.Text) = 0 And Val(TxtGrsWt.Text) = 0 Then
                    If Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                        If Val(OrdStoneLine) = 0 Then
                            For K = 0 To LstStone.Items.Count - 1
                                If Val(StoneLineset) < Val(Trim(LstStone.Items(K).SubItems(13).Text)) Then StoneLineset = Val(Trim(LstStone.Items(K).SubItems(13).Text))
                            Next

                            ' These order lookups use TranCon, not MainCon. The order number has
                            ' its quotes doubled before it goes into the SQL text.
                            Rs = SKDATA("Select Max(StoneLine) StoneLine from JewelOrder where OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' ", TranCon)
                            If Rs.Read = True Then

                                If Val(StoneLineset) < Val(Rs("StoneLine") & "") Then StoneLineset = Val(Rs("StoneLine") & "")

                            End If

                            Rs = SKDATA("Select Max(StoneLine) StoneLine from JewelOrderStone where OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' ", TranCon)
                            If Rs.Read = True Then

                                If Val(StoneLineset) < Val(Rs("StoneLine") & "") Then StoneLineset = Val(Rs("StoneLine") & "")

                            End If
                            StoneLine = StoneLineset + 1
                        Else
                            ' A preset OrdStoneLine is reused as is for every stone in this call.
                            StoneLine = OrdStoneLine
                        End If
                    Else
                        StoneLine = StoneLine + 1
                    End If
                End If
                ' SubItems(0) is the item's own text, so each Add call appends at the next index.
                ' The number passed to Add is only its starting text, overwritten at once. Add(12)
                ' therefore lands at index 13, the link key.
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(LstSt.Items(i).SubItems(1).Text)
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(LstSt.Items(i).SubItems(2).Text)
                .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(LstSt.Items(i).SubItems(3).Text)
                .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(LstSt.Items(i).SubItems(4).Text)
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(LstSt.Items(i).SubItems(5).Text)
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(LstSt.Items(i).SubItems(6).Text)
                .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(LstSt.Items(i).SubItems(7).Text)
                .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(LstSt.Items(i).SubItems(8).Text)
                .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(LstSt.Items(i).SubItems(9).Text)
                .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(LstSt.Items(i).SubItems(10).Text)
                ' Index 11 takes the salesman code from the form, not from the stone entry.
                .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(TxtSalManCodeS.Text)
                .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(LstSt.Items(i).SubItems(12).Text)
                ' Index 13 is set from IntLineSet, matching column 76 of the grid row written
                ' above.
                .Items(.Items.Count - 1).SubItems.Add(12).Text = IntLineSet
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(LstSt.Items(i).SubItems(14).Text)
                .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(LstSt.Items(i).SubItems(15).Text)
                .Items(.Items.Count - 1).SubItems.Add(15).Text = Trim(LstSt.Items(i).SubItems(16).Text)
                .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(LstSt.Items(i).SubItems(17).Text)
                .Items(.Items.Count - 1).SubItems.Add(17).Text = Trim(LstSt.Items(i).SubItems(18).Text)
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

                    ' As with every Add here, the argument is only initial text. "RD" and "I"
                    ' still land at the next two indexes, like the codes of the other types.
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = "RD"
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = "I"
                Else
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = "SA"
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = "I"
                End If

                SalesCode = 0
                STaxCode = 0
                ' Each stone's accounts come from the category of its own product code, read from
                ' index 9 after the backtick. They are mapped by transaction type exactly as for
                ' the metal line, except that there is no metal probe for purchase or exchange.
                Strrequery = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Val(Mid(Trim(.Items(.Items.Count - 1).SubItems(9).Text), InStr(Trim(.Items(.Items.Count - 1).SubItems(9).Text), "`") + 1))) & ")"
                Rs = SKDATA(Strrequery, MainCon)
                If Rs.Read = True Then
                    If Trim(CboTransactionType.Text) = "SALES" Then
                        If Not Rs("SalesCode") Is DBNull.Value Then
                            SalesCode = Val(Rs("SalesCode") & "")
                        End If
                        If Not Rs("SalTaxCode") Is DBNull.Value Then
                            STaxCode = Val(Rs("SalTaxCode") & "")
                        End If
                    ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                        If Not Rs("PurchaseCode") Is DBNull.Value Then
                            SalesCode = Val(Rs("PurchaseCode") & "")
                        End If
                        If Not Rs("PurTaxCode") Is DBNull.Value Then
                            STaxCode = Val(Rs("PurTaxCode") & "")
                        End If
                    ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                        If Not Rs("SalReturnCode") Is DBNull.Value Then
                            SalesCode = Val(Rs("SalReturnCode") & "")
                        End If
                        If Not Rs("SalRetTaxCode") Is DBNull.Value Then
                            STaxCode = Val(Rs("SalRetTaxCode") & "")
                        End If
                    ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                        If Not Rs("PurReturnCode") Is DBNull.Value Then
                            SalesCode = Val(Rs("PurReturnCode") & "")
                        End If
                        If Not Rs("PurRetTaxCode") Is DBNull.Value Then
                            STaxCode = Val(Rs("PurRetTaxCode") & "")
                        End If
                    ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                        If Not Rs("OutWardCode") Is DBNull.Value Then
                            SalesCode = Val(Rs("OutWardCode") & "")
                        End If
                        If Not Rs("OutWardTaxCode") Is DBNull.Value Then
                            STaxCode = Val(Rs("OutWardTaxCode") & "")
                        End If
                    ElseIf Trim(CboTransactionType.Text) = "MELTING" Then

                        If Not Rs("PurReturnCode") Is DBNull.Value Then
                            SalesCode = Val(Rs("PurReturnCode") & "")
                        End If
                        If Not Rs("PurRetTaxCode") Is DBNull.Value Then
                            STaxCode = Val(Rs("PurRetTaxCode") & "")
                        End If
                    ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                        If Not Rs("PurchaseCode") Is DBNull.Value Then
                            SalesCode = Val(Rs("PurchaseCode") & "")
                        End If
                        If Not Rs("PurTaxCode") Is DBNull.Value Then
                            STaxCode = Val(Rs("PurTaxCode") & "")
                        End If
                    Else
                        If Not Rs("SalesCode") Is DBNull.Value Then
                            SalesCode = Val(Rs("SalesCode") & "")
                        End If
                        If Not Rs("SalTaxCode") Is DBNull.Value Then
                            STaxCode = Val(Rs("SalTaxCode") & "")
                        End If
                    End If
                End If
                ' An exit here drops the stone just added to LstStone. It also skips the
                ' recalculation and clearing at the end of the method.
                If Val(SalesCode) = 0 Then
                    MsgBox("Invalid Sales Ac in Category")
                    .Items.RemoveAt(.Items.Count - 1)
                    Exit Sub
                End If
                If Val(STaxCode) = 0 Then
                    MsgBox("Invalid SalesTax Ac in Category")
                    .Items.RemoveAt(.Items.Count - 1)
                    Exit Sub
                End If
                .Items(.Items.Count - 1).SubItems.Add(20).Text = Trim(LstSt.Items(i).SubItems(19).Text)
                .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(LstSt.Items(i).SubItems(20).Text)
                .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(LstSt.Items(i).SubItems(21).Text)
                ' Index 24 takes the first letter of the settings choice, the same value as column
                ' 55 of the row.
                .Items(.Items.Count - 1).SubItems.Add(23).Text = UCase(Mid(Trim(CboSettings.Text), 1, 1))
                .Items(.Items.Count - 1).SubItems.Add(24).Text = SalesCode
                .Items(.Items.Count - 1).SubItems.Add(25).Text = STaxCode
                .Items(.Items.Count - 1).SubItems.Add(26).Text = Trim(LstSt.Items(i).SubItems(25).Text)
                .Items(.Items.Count - 1).SubItems.Add(27).Text = Trim(LstSt.Items(i).SubItems(26).Text)
                .Items(.Items.Count - 1).SubItems.Add(28).Text = Trim(LstSt.Items(i).SubItems(27).Text)
                .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(LstSt.Items(i).SubItems(28).Text)
                .Items(.Items.Count - 1).SubItems.Add(30).Text = Trim(LstSt.Items(i).SubItems(29).Text)
                .Items(.Items.Count - 1).SubItems.Add(31).Text = Trim(LstSt.Items(i).SubItems(30).Text)
                ' Index 33 repeats the order remarks stored in column 59 of the row.
                .Items(.Items.Count - 1).SubItems.Add(32).Text = Trim(OrderRemarks)
                .Items(.Items.Count - 1).SubItems.Add(33).Text = Trim(LstSt.Items(i).SubItems(32).Text)
                .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(LstSt.Items(i).SubItems(33).Text)
                .Items(.Items.Count - 1).SubItems.Add(35).Text = Trim(LstSt.Items(i).SubItems(34).Text)
                .Items(.Items.Count - 1).SubItems.Add(36).Text = Trim(LstSt.Items(i).SubItems(35).Text)
                ' Index 38 takes IntLineSet a second time, beside the link key at index 13.
                .Items(.Items.Count - 1).SubItems.Add(37).Text = IntLineSet
                .Items(.Items.Count - 1).SubItems.Add(38).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(39).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(40).Text = ""
                ' Indexes 42, 43 and 44 copy the values already placed at indexes 8, 17 and 18 of
                ' the same item.
                .Items(.Items.Count - 1).SubItems.Add(41).Text = .Items(.Items.Count - 1).SubItems(8).Text
                .Items(.Items.Count - 1).SubItems.Add(42).Text = .Items(.Items.Count - 1).SubItems(17).Text
                .Items(.Items.Count - 1).SubItems.Add(43).Text = .Items(.Items.Count - 1).SubItems(18).Text

            Next
        End With
        ' LstSt is only emptied after Calc, clea and calc1 have run, so all three still see this
        ' call's pending stones.
        Calc()

        clea()
        calc1()

        ' Clear on a ListView removes its columns as well as its items. The preset stone line is
        ' reset so the next order-delivery line computes a fresh one.
        LstSt.Clear()
        LstSt.Items.Clear()
        OrdStoneLine = 0
        ' For order delivery, finding a row with a blank first cell in Msf opens and places the
        ' order panel and focuses the grid. The scan starts at row 0, and each blank row repeats
        ' the same settings.
        If Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
            With Msf
                For i = 0 To .Rows.Count - 1
                    If Trim(.Item(i, 0)) = "" Then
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
