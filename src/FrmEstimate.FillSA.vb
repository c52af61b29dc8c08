' Saves the item being entered on the estimate form into the current row of the MsfSA grid, then
' rebuilds the stone list that belongs to that row. FillSA first checks the entered values against
' permission, purchase-cost and password rules. It then resolves a category and its pair of sales
' and tax account codes for the transaction type, and writes the entry into fixed grid columns,
' adding a date-window wastage offer for two company codes. The row's line number (IntLineSet,
' kept in column 76) links stones to the row: stones in LstStone carrying that line are removed,
' stones tied to no grid row are dropped, and each pending stone in LstSt is copied in with the
' same line and its own account codes. It reads form-level state set elsewhere, such as Mc, HM,
' Wastage, PC, PurCostPRG and the P-prefixed fields, and ends by calling clea and calc1 and
' emptying LstSt.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing

Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' MsfSA.Row must already point at the grid row to fill, because every write below goes to .Row
    ''' and that row number becomes the line key for the stones.
    ''' </summary>
    Private Sub FillSA()
        Dim TC As Integer, SS As Integer
        Dim SqlStr As String, TaxAC As String
        Dim i As Integer, SqlReaderEST As SqlDataReader, SetFillNo As Boolean
        Dim ISGST As Integer
        Dim ACalc As Double
        Dim RateID As Double
        Dim StockReader As SqlDataReader
        Dim StDays As Integer, StRefNo As String
        Dim CategoryNew As Double, SubCategoryNew As Double, GroupCode As Double, StatusCode As String
        Dim FillDiaWt As Double, FillTagWt As Double, FillDiaAmt As Double, FillTagAmt As Double

        ' The current grid row is the line number. It is written to columns 13 and 76 and to each
        ' copied stone, and the LblSave loops match stones to rows by it.
        IntLineSet = MsfSA.Row

        Dim W2 As Integer
        Dim W1 As Integer
        Dim Counter As Integer
        Dim ReplyMsg As String
        Dim WholeS As SqlDataReader
        Dim WholeSale As String
        Dim IsWSale As Boolean

        SqlStr = ""
        GroupCode = 0
        ' Combo entries carry their code after a backtick. For "NAME`25", InStr gives 5 and Mid
        ' from 6 gives "25", so the code is 25. With no backtick InStr is 0, the whole text is
        ' parsed, and a name-only entry yields 0 and is rejected here.
        If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) <= 0 Then
            MsgBox("INVALID PRODUCT")
            Exit Sub
        End If

        ' Every later branch that tests CboTransactionType.Text reads the text this assignment
        ' leaves in the combo.
        CboTransactionType.Text = "SALES"
        If Trim(CboTransactionType.Text) = "" Then
            MsgBox("INVALID SELECTION")
            CboTransactionType.Focus()
            Exit Sub
        End If

        Dim Dat1, Dat2 As Date
        Dim PerEx, PerEx2 As Double
        Dim WasEx, WasEx2 As Double
        Dim SqlWeS As String
        Dim DiaPcs2 As Double
        Dim StonePcs2 As Double

        ' A check value of 0 means no floor is set. Otherwise, lowering the wastage below it, for
        ' example 1.5 against a check of 2.0, needs the SK42 right for the user in lblUserCode,
        ' and without that right the save stops.
        If Val(TxtWasVal.Text) < Val(TxtWasValCheck.Text) And Val(TxtWasValCheck.Text) > 0 Then
            If SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Wastage Change")
            Else
                MsgBox("Wastage Change Not Allow")
                Exit Sub
            End If
        End If

        ' The same floor rule applies to the making charge, but the value tested is the form-level
        ' Mc rather than a text box.
        If Val(Mc) < Val(TxtMCValCheck.Text) And Val(TxtMCValCheck.Text) > 0 Then
            If SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Making Charge Change")
            Else
                MsgBox("Making Charge Change Not Allow")
                Exit Sub
            End If
        End If

        ' The hallmark charge floor compares the form-level HM with TxtHMValCheck, using the same
        ' SK42 right.
        If Val(HM) < Val(TxtHMValCheck.Text) And Val(TxtHMValCheck.Text) > 0 Then
            If SKVisible("SK42", Val(lblUserCode.Text)) = True Then
                MsgBox("Hallmark Charge Change")
            Else
                MsgBox("Hallmark Charge Change Not Allow")
                Exit Sub
            End If
        End If

        Dim Msg As String
        Msg = ""
        ' PurCostPRG selects what is compared with PC. R compares the rate, G compares amount per
        ' net gram, and P compares the rate id. A PC of 0 disables all three checks.
        If Val(PC) <> 0 And Trim(PurCostPRG) = "R" And Val(TxtRate.Text) < Val(PC) Then
            Msg = "Your Rate Lower than PC"
        ElseIf Val(PC) <> 0 And Trim(PurCostPRG) = "G" And Val(Val(TxtSalAmt.Text) / Val(TxtNetWt.Text)) < Val(PC) Then
            Msg = "Your Rate Lower than PC"
        ElseIf Val(PC) <> 0 And Trim(PurCostPRG) = "P" And Val(TxtRateId.Text) < Val(PC) Then
            Msg = "Your Rate_ID Lower than PC"
        End If

        If Trim(Msg) <> "" Then
            ' Only these company codes turn the warning into a gate. Every other company gets a
            ' plain message box and the save continues.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or
                UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or
                UCase(Trim(compcode)) = "SRRA0" Then
                ' vbDefaultButton2 makes No the default, so pressing Enter cancels the save.
                If MsgBox(Msg & " Are You Allow", vbDefaultButton2 + vbYesNo + vbQuestion, "R.Anand") = vbNo Then
                    Exit Sub
                Else
                    MsgReturn = "" : MsgMessage = "Enter Password" : MsgTitle = "R.Anand"
                    ' The shared input dialog is masked only for this prompt, and the mask is
                    ' cleared afterwards so later users of FrmMsgBox see plain text. The typed
                    ' value comes back through MsgReturn.
                    FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = ""
                    ' The comparison is case-insensitive on both sides. A match falls through the
                    ' empty branch and the save goes on; anything else stops it.
                    If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("SPECIALRATEPASSWORD", "PARAMTEXT")) Then
                    Else
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            Else
                ' Outside the listed companies, a rate below PC only warns and the entry is still
                ' saved.
                MsgBox(Msg)
            End If
        End If


        Dim OrderRemarks As String
        OrderRemarks = ""
        If Trim(CboTransactionType.Text) = "ORDER BOOKING" Then
            ' InputBox returns an empty string on Cancel, so the remark is simply blank. It is
            ' stored in column 59 and on each stone.
            OrderRemarks = InputBox("Enter Order Remarks", "R.Anand")
        End If

        Dim ChangeQty As Integer
        ChangeQty = 0
        ' StoneLine grows on every call that gets past the checks above, even when no grid row is
        ' written.
        StoneLine = StoneLine + 1
        ' An entry with neither pieces nor gross weight writes nothing to the grid and only
        ' resynchronises the stone list. In that case SalesCode and STaxCode keep their earlier
        ' values.
        If Val(TxtPcs.Text) = 0 And Val(TxtGrsWt.Text) = 0 Then GoTo LblSave
        SalesCode = 0 : STaxCode = 0
        ' For purchase and exchange the category is chosen by metal. Gold, silver and P products
        ' on the main product combo are tested first, then D and T on the stone product combo,
        ' each mapping to a fixed category code. Any other product falls back to its own category.
        If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
            SqlStr = "Select * from Product with (nolock) where METAL='G' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
            SqlReaderEST = SKDATA(SqlStr, MainCon)
            If SqlReaderEST.Read Then
                SqlStr = "Select * from Category with (nolock) where Categorycode='GWOUT'"
            Else
                SqlStr = "Select * from Product with (nolock) where METAL='S' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
                SqlReaderEST = SKDATA(SqlStr, MainCon)
                If SqlReaderEST.Read Then
                    SqlStr = "Select * from Category with (nolock) where Categorycode='SWOUT'"
                Else
                    SqlStr = "Select * from Product with (nolock) where METAL='P' and Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
                    SqlReaderEST = SKDATA(SqlStr, MainCon)
                    If SqlReaderEST.Read Then
                        SqlStr = "Select * from Category with (nolock) where Categorycode='PWOUT'"
                    Else
                        ' From here the procode comes from CboStProcode, not CboProName, so a
                        ' stone product decides the category only when the main product matched
                        ' none of G, S or P.
                        SqlStr = "Select * from Product with (nolock) where METAL='D' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                        SqlReaderEST = SKDATA(SqlStr, MainCon)
                        If SqlReaderEST.Read Then
                            SqlStr = "Select * from Category with (nolock) where Categorycode='DWOUT'"
                        Else
                            SqlStr = "Select * from Product with (nolock) where METAL='T' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                            SqlReaderEST = SKDATA(SqlStr, MainCon)
                            If SqlReaderEST.Read Then
                                SqlStr = "Select * from Category with (nolock) where Categorycode='TWOUT'"
                            Else
                                SqlStr = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ")"
                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' For every other transaction type, the category is the one named on the product row.
            SqlStr = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ")"
        End If
        SqlReaderEST = SKDATA(SqlStr, MainCon)
        ' If no category row comes back, SalesCode and STaxCode stay at the zero set above, so the
        ' account checks below stop the save.
        If SqlReaderEST.Read Then
            ' Each transaction type reads its own pair of account columns. Purchase and exchange
            ' share the purchase pair, dealer return and melting share the purchase-return pair,
            ' and unlisted types use the sales pair. A NULL column leaves the code at 0.
            If Trim(CboTransactionType.Text) = "SALES" Then
                If Not SqlReaderEST.Item("SalesCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("SalesCode") & "")
                If Not SqlReaderEST.Item("SalTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("SalTaxCode") & "")
            ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                If Not SqlReaderEST.Item("PurchaseCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("PurchaseCode") & "")
                If Not SqlReaderEST.Item("PurTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("PurTaxCode") & "")
            ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                If Not SqlReaderEST.Item("SalReturnCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("SalReturnCode") & "")
                If Not SqlReaderEST.Item("SalRetTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("SalRetTaxCode") & "")
            ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                If Not SqlReaderEST.Item("PurReturnCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("PurReturnCode") & "")
                If Not SqlReaderEST.Item("PurRetTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("PurRetTaxCode") & "")
            ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                If Not SqlReaderEST.Item("OutWardCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("OutWardCode") & "")
                If Not SqlReaderEST.Item("OutWardTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("OutWardTaxCode") & "")
            ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                If Not SqlReaderEST.Item("PurReturnCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("PurReturnCode") & "")
                If Not SqlReaderEST.Item("PurRetTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("PurRetTaxCode") & "")
            ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                If Not SqlReaderEST.Item("PurchaseCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("PurchaseCode") & "")
                If Not SqlReaderEST.Item("PurTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("PurTaxCode") & "")
            Else
                If Not SqlReaderEST.Item("SalesCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("SalesCode") & "")
                If Not SqlReaderEST.Item("SalTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("SalTaxCode") & "")
            End If
            CategoryCode = Trim(SqlReaderEST.Item("CategoryCode") & "")
        End If
        ' CategoryCode is a form-level field and is assigned only when a category row is read.
        If Trim(CategoryCode) = "" Then
            MsgBox("Invalid Category")
            Exit Sub
        End If
        ' Both account codes must be non-zero before anything is written to the grid.
        If Val(SalesCode) = 0 Then
            MsgBox("Invalid Sales Ac in Category")
            Exit Sub
        End If
        If Val(STaxCode) = 0 Then
            MsgBox("Invalid SalesTax Ac in Category")
            Exit Sub
        End If
        With MsfSA
            .Item(.Row, 1) = Trim(TxtTagNo.Text)
            ' A row without a tag number is flagged H in column 2.
            .Item(.Row, 2) = IIf(Trim(TxtTagNo.Text) = "", "H", "")
            ' Zero weights are stored as the number 0, not as "0.000"; non-zero weights are stored
            ' as three-decimal text.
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
            .Item(.Row, 13) = IntLineSet 'Line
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
            ' Stone and diamond amounts in columns 32 and 33 add their tax for purchase and
            ' exchange and subtract it for every other type. Column 86 below always uses the
            ' subtracted form.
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

            SqlStr = "Select * from Product with (nolock) where Procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
            SqlReaderEST = SKDATA(SqlStr, MainCon)
            ' Column 42 gets the product's metal in upper case, or T when the column is NULL. If
            ' the product is not found, both column 42 and GroupCode keep their previous values.
            If SqlReaderEST.Read Then
                GroupCode = Val(SqlReaderEST.Item("ProductGroupCode") & "")
                If Not SqlReaderEST.Item("Metal") Is DBNull.Value Then
                    .Item(.Row, 42) = UCase(Trim(SqlReaderEST.Item("Metal")))
                Else
                    .Item(.Row, 42) = "T"
                End If
            End If

            .Item(.Row, 43) = Format(Val(TxtStnTax.Text), "0.00")
            .Item(.Row, 44) = Format(Val(TxtDiaTax.Text), "0.00")
            If Trim(CboTransactionType.Text) = "SALES" Then
                .Item(.Row, 45) = "SA" : .Item(.Row, 46) = "I"
            ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                .Item(.Row, 45) = "PU" : .Item(.Row, 46) = "R"
            ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                .Item(.Row, 45) = "SR" : .Item(.Row, 46) = "R"
            ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                .Item(.Row, 45) = "EX" : .Item(.Row, 46) = "R"
            ElseIf Trim(CboTransactionType.Text) = "ORDER BOOKING" Then
                .Item(.Row, 45) = "JO" : .Item(.Row, 46) = "I"
            ElseIf Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                .Item(.Row, 45) = "OD" : .Item(.Row, 46) = "I"
            ElseIf Trim(CboTransactionType.Text) = "OTHER ISSUE" Then
                .Item(.Row, 45) = "OI" : .Item(.Row, 46) = "I"
            ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                .Item(.Row, 45) = "ME" : .Item(.Row, 46) = "I"
            ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                .Item(.Row, 45) = "DR" : .Item(.Row, 46) = "I"
            ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                .Item(.Row, 45) = "BI" : .Item(.Row, 46) = "I"
            ElseIf Trim(CboTransactionType.Text) = "REPAIR BOOKING" Then
                .Item(.Row, 45) = "JR" : .Item(.Row, 46) = "I"
            ElseIf Trim(CboTransactionType.Text) = "REPAIR DELIVERY" Then
                .Item(.Row, 45) = "RD" : .Item(.Row, 46) = "I"
            Else
                .Item(.Row, 45) = "SA" : .Item(.Row, 46) = "I"
            End If
            .Item(.Row, 47) = Val(TxtPurity.Text)
            ' Column 48 is net weight scaled by purity. For example, 10 g at 91.6 gives 9.16. When
            ' purity or net weight is 0, the raw net weight is stored.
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

            ' Column 75 is PC multiplied by the quantity that matches PurCostPRG: rate id for R,
            ' gross weight for G, pieces for P. For example, PC 5000 in mode G on 10.5 g gives
            ' 52500.00. For any other mode PC is stored as is.
            If UCase(Trim(PurCostPRG)) = "R" Then
                .Item(.Row, 75) = Format(Val(PC) * Val(TxtRateId.Text), "0.00")
            ElseIf UCase(Trim(PurCostPRG)) = "G" Then
                .Item(.Row, 75) = Format(Val(PC) * Val(TxtGrsWt.Text), "0.00")
            ElseIf UCase(Trim(PurCostPRG)) = "P" Then
                .Item(.Row, 75) = Format(Val(PC) * Val(TxtPcs.Text), "0.00")
            Else
                .Item(.Row, 75) = PC
            End If

            ' Columns 105 to 124 keep the cost mode, PC, the P-prefixed fields and the stock date
            ' values exactly as held in form-level state.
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
            .Item(.Row, 123) = StockDays
            .Item(.Row, 124) = WholeSale3

            ' The amount, tax and total are written again as two-decimal text in columns 100 to
            ' 102, and again in 90 to 94 below.
            .Item(.Row, 102) = Format(Val(TxtSalAmt.Text), "0.00")
            .Item(.Row, 100) = Format(Val(TxtTax.Text), "0.00")
            .Item(.Row, 101) = Format(Val(TxtTotal.Text), "0.00")
            .Item(.Row, 103) = ""
            ' Column 76 is the key that the LblSave loops compare against each stone's
            ' SubItems(13).
            .Item(.Row, 76) = IntLineSet
            .Item(.Row, 79) = ""

            ' Column 80 is filled only when the sub-product row exists; otherwise the cell keeps
            ' its old content.
            SqlReaderEST = SKDATA("select * from SubProduct with (nolock) where SubCode=" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)), MainCon)
            If SqlReaderEST.Read Then
                .Item(.Row, 80) = Trim(SqlReaderEST.Item("SubShName") & "")
            End If


            .Item(.Row, 81) = Val(TxtPcs.Text)
            .Item(.Row, 82) = Format(Val(TxtGrsWt.Text), "0.000")
            .Item(.Row, 83) = Format(Val(TxtLessWt.Text), "0.000")
            .Item(.Row, 84) = Format(Val(TxtNetWt.Text), "0.000")
            ' Column 85 is written only when a tag gross weight is known. A tag weight of 12.500
            ' with 12.000 entered gives 0.500.
            If Val(TxtTagGrsWt.Text) > 0 Then .Item(.Row, 85) = Format(Val(TxtTagGrsWt.Text) - Val(TxtGrsWt.Text), "0.000")
            .Item(.Row, 86) = Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)
            ' HM is pushed into TxtHM before column 87 is read from that box, so the text box and
            ' the grid agree.
            TxtHM.Text = HM
            .Item(.Row, 87) = Val(TxtHM.Text)
            .Item(.Row, 89) = Val(TxtRate.Text)
            .Item(.Row, 90) = Format(Val(TxtSalAmt.Text), "0.00")
            .Item(.Row, 91) = ""
            .Item(.Row, 92) = Format(Val(TxtSalAmt.Text), "0.00")

            .Item(.Row, 93) = Format(Val(TxtTax.Text), "0.00")
            .Item(.Row, 94) = Format(Val(TxtTotal.Text), "0.00")

            ' FillDisc runs only after the amount columns of this row are filled.
            FillDisc()

            Dim SqlTrd As String, ReadTrd As SqlDataReader
            Dim PerExc As Double
            Dim PerExc2 As Double
            Dim HMEx As Double
            Dim HMEx2 As Double

            Dim WasExc As Double
            Dim IsWasEx As Boolean
            Dim IsHMEx As Boolean

            Dim Dat1Wv, Dat2Wv As Date

            Dat1 = "15/Sep/2024" : Dat2 = "31/Jan/2025"
            ' The second pair of assignments replaces the first. In the test below, Dat2 is the
            ' start and Dat1 the end of the window, both inclusive.
            Dat2 = "04/Jun/2025" : Dat1 = "08/Jun/2025"

            ' The offer applies only to these two company codes and only when the bill date falls
            ' inside the window. The date is compared without its time part.
            If (UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0") And DtpBillDate.Value.Date >= Dat2 And DtpBillDate.Value.Date <= Dat1 Then
                WasExc = 0
                PerExc = 0
                PerExc2 = 0
                HMEx2 = 0
                ' The query maps the selected sub-product code to an offer wastage percentage. Any
                ' code not listed gives 0, so no wastage offer is made for it.
                SqlTrd = "Select (Case when isnull(SubCode,0) in(804,37) then 4.1" &
                        " when isnull(SubCode,0) in(3,8,24,1736,61,62,69,1505,57,1263,87,92,93,116,126,31,30,1265,1266,1276,79,1267,1268,1264,90,1271,1272) then 5.1" &
                        " when isnull(SubCode,0) in(42,43,6,7,52,1204,71,72,74,75,996,788,1315,1260,1261,1262,18,19,40,39,1257,1258,1259,1218,80,1273,1274,84,58,119,120,121,122,123) then 6.1" &
                        " when isnull(SubCode,0) in(4,5,12,13,51,50,67,68,81,82,55,54,53,56,1249,1250,16,17,25,26,1284,1285,1251,1252,1255,1281,1279,1280,1253,1283,1286,1287,1254,1288,1256,1278,95,27,33,34,118,128,129) then 7.1" &
                        " when isnull(SubCode,0) in(66,65,2130,2131,1675,2196,2197,59,60,2045,14,995,2831,2883,2005,2006,2884,1359,2000,2699,96,2968,10,2827,2828,2700,46,2698,1400) then 8.1" &
                        " when isnull(SubCode,0) in(45,1282,22,1674) then 9.1" &
                        " when isnull(SubCode,0) in(11) then 9.6" &
                        " else 0 end) WasPer"

                ' HMPCS is selected as the constant 0, so PerExc reads 0 and the hallmark branch
                ' cannot fire while the query stays this way.
                SqlTrd += ",0 HMPCS"
                SqlTrd = SqlTrd & " from .dbo.SubProduct D with (nolock) where subcode =" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))

                ReadTrd = SKDATA(SqlTrd, MainCon)
                If ReadTrd.Read Then
                    WasExc = Val(ReadTrd.Item("WasPer") & "")
                    PerExc = Val(ReadTrd.Item("HMPCs") & "")
                    If Val(WasExc) > 0 And Val(Wastage) > 0 And Val(.Item(.Row, 5) & "") > 0 Then
                        ' The offer wastage is the percentage applied to net weight in column 5,
                        ' capped at the entered Wastage. For example, 6.1% of 10.000 g gives
                        ' 0.610; with Wastage 0.500 the cap makes it 0.500.
                        PerExc2 = Format(Val(Val(Val(WasExc) * Val(.Item(.Row, 5) & "")) / 100), "0.000")
                        If Val(Wastage) < Val(PerExc2) And Val(PerExc2) > 0 Then
                            PerExc2 = Wastage
                        End If
                    End If
                    ' The hallmark offer would be the per-piece amount times the pieces in column
                    ' 6, rounded to a whole number and capped at HM.
                    If Val(PerExc) > 0 And Val(HM) > 0 And Val(.Item(.Row, 6) & "") > 0 Then
                        HMEx2 = Format(Val(Val(PerExc) * Val(.Item(.Row, 6) & "")), "0")
                        If Val(HM) < Val(HMEx2) And Val(HMEx2) > 0 Then
                            HMEx2 = HM
                        End If
                    End If
                    If Val(PerExc2) > 0 And Val(HMEx2) > 0 Then
                        .Item(.Row, 98) = "OFFER VA " & WasExc & "% HM " & PerExc & "/Pcs"
                        ' Column 99 is the offer value: offer wastage times rate, rounded to
                        ' paise, plus the hallmark offer, then rounded to a whole number. For
                        ' example, 0.500 g at 7000 gives 3500. When neither part is positive,
                        ' columns 98 and 99 are not touched.
                        .Item(.Row, 99) = Format(Val(Val(Format(Val(Format(Val(PerExc2), "0.000")) * Val(TxtRate.Text), "0.00")) + Val(HMEx2)), "0")
                    ElseIf Val(PerExc2) > 0 Then
                        .Item(.Row, 98) = "OFFER VA " & WasExc & "%"
                        .Item(.Row, 99) = Format(Val(Val(Format(Val(Format(Val(PerExc2), "0.000")) * Val(TxtRate.Text), "0.00"))), "0")
                    ElseIf Val(HMEx2) > 0 Then
                        .Item(.Row, 98) = "OFFER HM " & PerExc & "/Pcs"
                        .Item(.Row, 99) = Format(Val(HMEx2), "0")
                    End If
                End If
            End If
        End With

' This label is reached both after a normal row write and directly for an entry with no pieces and
' no weight. In the second case column 76 of the current row holds whatever it held before.
LblSave:
        Dim J As Integer
        ' Removes every stone already tied to this row's line, so the stones in LstSt replace them
        ' rather than being added twice. After each RemoveAt the indices shift, so the scan
        ' restarts from the label.
        For J = 0 To LstStone.Items.Count - 1
            If Val(LstStone.Items(J).SubItems(13).Text) = Val(MsfSA.Item(MsfSA.Row, 76) & "") Then
                LstStone.Items.RemoveAt(J)
                GoTo LblSave
            End If
        Next
        For I = 0 To LstStone.Items.Count - 1
            SetFillNo = False
            ' Grid rows start at 1. A stone whose line matches no grid row is dropped, and the
            ' scan again restarts from LblSave, which also reruns the first loop.
            For W1 = 1 To MsfSA.Rows.Count - 1
                If Val(LstStone.Items(I).SubItems(13).Text) = Val(MsfSA.Item(W1, 76) & "") Then
                    SetFillNo = True
                End If
            Next
            If SetFillNo = False Then
                LstStone.Items.RemoveAt(I)
                GoTo LblSave
            End If
        Next
        ' Each pending stone in LstSt becomes a new LstStone item whose text is its one-based
        ' position in the list.
        For W1 = 0 To LstSt.Items.Count - 1
            LstStone.Items.Add(LstStone.Items.Count + 1)
            ' SubItems.Add appends. The number passed is only the initial text and is replaced at
            ' once, so Add(n) always lands at SubItems(n+1) because of the call order. LstSt
            ' column k is copied to the same index k up to column 10.
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(0).Text = Trim(LstSt.Items(W1).SubItems(1).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(1).Text = Trim(LstSt.Items(W1).SubItems(2).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(2).Text = Trim(LstSt.Items(W1).SubItems(3).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(3).Text = Trim(LstSt.Items(W1).SubItems(4).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(4).Text = Trim(LstSt.Items(W1).SubItems(5).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(5).Text = Trim(LstSt.Items(W1).SubItems(6).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(6).Text = Trim(LstSt.Items(W1).SubItems(7).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(7).Text = Trim(LstSt.Items(W1).SubItems(8).Text)

            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(8).Text = Trim(LstSt.Items(W1).SubItems(9).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(9).Text = Trim(LstSt.Items(W1).SubItems(10).Text)
            ' LstSt column 11 is not copied. Its place, SubItems(11), holds the salesman code of
            ' the entry.
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(10).Text = Val(TxtSalManCodeS.Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(11).Text = Trim(LstSt.Items(W1).SubItems(12).Text)
            ' SubItems(13) receives the line number in place of LstSt column 13. This is the index
            ' the LblSave loops compare.
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(12).Text = IntLineSet

            ' LstSt columns 14 to 18 are copied to the same indexes 14 to 18.
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(13).Text = Trim(LstSt.Items(W1).SubItems(14).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(14).Text = Trim(LstSt.Items(W1).SubItems(15).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(15).Text = Trim(LstSt.Items(W1).SubItems(16).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(16).Text = Trim(LstSt.Items(W1).SubItems(17).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(17).Text = Trim(LstSt.Items(W1).SubItems(18).Text)

            ' The type code and flag land at SubItems(19) and (20), so every LstSt column copied
            ' after this point sits two places further on.
            If Trim(CboTransactionType.Text) = "SALES" Then
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(18).Text = "SA"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(18).Text = "PU"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(19).Text = "R"
            ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(18).Text = "SR"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(19).Text = "R"
            ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(18).Text = "EX"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(19).Text = "R"
            ElseIf Trim(CboTransactionType.Text) = "ORDER BOOKING" Then
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(18).Text = "JO"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(18).Text = "OD"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboTransactionType.Text) = "OTHER ISSUE" Then
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(18).Text = "OI"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(18).Text = "ME"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(18).Text = "DR"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(18).Text = "BI"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboTransactionType.Text) = "REPAIR BOOKING" Then
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(18).Text = "JR"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(19).Text = "I"
            ElseIf Trim(CboTransactionType.Text) = "REPAIR DELIVERY" Then
                ' The arguments 44 and 45 do not change the position. Because Add appends, these
                ' still land at SubItems(19) and (20) like the other branches.
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(44).Text = "RD"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(45).Text = "I"
            Else
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(18).Text = "SA"
                LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(19).Text = "I"
            End If

            SalesCode = 0 : STaxCode = 0
            ' The stone's product code is read from SubItems(9), the LstSt column 9 copy, after
            ' its backtick. Account codes are then resolved per stone with the same type mapping
            ' as the main row.
            SqlStr = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=" & Val(Val(Mid(Trim(LstStone.Items(LstStone.Items.Count - 1).SubItems(9).Text), InStr(Trim(LstStone.Items(LstStone.Items.Count - 1).SubItems(9).Text), "`") + 1))) & ")"
            SqlReaderEST = SKDATA(SqlStr, MainCon)
            If SqlReaderEST.Read Then
                If Trim(CboTransactionType.Text) = "SALES" Then
                    If Not SqlReaderEST.Item("SalesCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("SalesCode") & "")
                    If Not SqlReaderEST.Item("SalTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("SalTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                    If Not SqlReaderEST.Item("PurchaseCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("PurchaseCode") & "")
                    If Not SqlReaderEST.Item("PurTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("PurTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                    If Not SqlReaderEST.Item("SalReturnCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("SalReturnCode") & "")
                    If Not SqlReaderEST.Item("SalRetTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("SalRetTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                    If Not SqlReaderEST.Item("PurReturnCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("PurReturnCode") & "")
                    If Not SqlReaderEST.Item("PurRetTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("PurRetTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                    If Not SqlReaderEST.Item("OutWardCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("OutWardCode") & "")
                    If Not SqlReaderEST.Item("OutWardTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("OutWardTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                    If Not SqlReaderEST.Item("PurReturnCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("PurReturnCode") & "")
                    If Not SqlReaderEST.Item("PurRetTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("PurRetTaxCode") & "")
                ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                    If Not SqlReaderEST.Item("PurchaseCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("PurchaseCode") & "")
                    If Not SqlReaderEST.Item("PurTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("PurTaxCode") & "")
                Else
                    If Not SqlReaderEST.Item("SalesCode") Is DBNull.Value Then SalesCode = Val(SqlReaderEST.Item("SalesCode") & "")
                    If Not SqlReaderEST.Item("SalTaxCode") Is DBNull.Value Then STaxCode = Val(SqlReaderEST.Item("SalTaxCode") & "")
                End If
            End If
            ' Stopping here drops the half-copied stone but leaves the stones copied before it in
            ' LstStone, and skips the reset and the clearing of LstSt below.
            If Val(SalesCode) = 0 Then
                MsgBox("Invalid Sales Ac in Category")
                LstStone.Items.RemoveAt(LstStone.Items.Count - 1)
                Exit Sub
            End If
            If Val(STaxCode) = 0 Then
                MsgBox("Invalid SalesTax Ac in Category")
                LstStone.Items.RemoveAt(LstStone.Items.Count - 1)
                Exit Sub
            End If
            ' LstSt columns 19 to 21 land at SubItems(21) to (23), shifted by two for the type
            ' code and flag.
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(20).Text = Trim(LstSt.Items(W1).SubItems(19).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(21).Text = Trim(LstSt.Items(W1).SubItems(20).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(22).Text = Trim(LstSt.Items(W1).SubItems(21).Text)

            ' SubItems(24) to (26) hold the settings initial and the stone's own sales and tax
            ' account codes.
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(23).Text = UCase(Mid(Trim(CboSettings.Text), 1, 1))
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(24).Text = SalesCode
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(25).Text = STaxCode
            ' LstSt columns 25 to 30 land at SubItems(27) to (32).
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(26).Text = Trim(LstSt.Items(W1).SubItems(25).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(27).Text = Trim(LstSt.Items(W1).SubItems(26).Text)

            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(28).Text = Trim(LstSt.Items(W1).SubItems(27).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(29).Text = Trim(LstSt.Items(W1).SubItems(28).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(30).Text = Trim(LstSt.Items(W1).SubItems(29).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(31).Text = Trim(LstSt.Items(W1).SubItems(30).Text)
            ' The order remark takes SubItems(33) in place of LstSt column 31. LstSt columns 32 to
            ' 35 then follow at SubItems(34) to (37).
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(32).Text = Trim(OrderRemarks)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(33).Text = Trim(LstSt.Items(W1).SubItems(32).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(34).Text = Trim(LstSt.Items(W1).SubItems(33).Text)
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(35).Text = Trim(LstSt.Items(W1).SubItems(34).Text)

            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(36).Text = Trim(LstSt.Items(W1).SubItems(35).Text)
            ' SubItems(38) stores the line number a second time, followed by three blank columns.
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(37).Text = IntLineSet
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(38).Text = ""
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(39).Text = ""
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(40).Text = ""
            ' The last three columns repeat values already on the item: SubItems(8), (17) and
            ' (18), which are LstSt columns 8, 17 and 18.
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(41).Text = LstStone.Items(LstStone.Items.Count - 1).SubItems(8).Text
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(42).Text = LstStone.Items(LstStone.Items.Count - 1).SubItems(17).Text
            LstStone.Items(LstStone.Items.Count - 1).SubItems.Add(43).Text = LstStone.Items(LstStone.Items.Count - 1).SubItems(18).Text

        Next
        ' The input fields are cleared and calc1 recalculates only after the grid row and the
        ' stone list are both updated.
        clea()
        Call calc1()
        ' ListView.Clear removes the columns as well as the items of LstSt, so the pending stones
        ' cannot be copied again on the next save.
        LstSt.Clear()
        LstSt.Items.Clear()
        OrdStoneLine = 0
        ' After an order delivery, the order panel is shown and Msf gets focus whenever any Msf
        ' row has an empty first column. The loop starts at row 0.
        If Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
            For I = 0 To Msf.Rows.Count - 1
                If Trim(Msf.Item(i, 0)) = "" Then
                    ' The panel's position and size are set each time it is shown, so its
                    ' placement does not depend on earlier moves.
                    PanelOrder.Visible = True : PanelOrder.Top = 82 : PanelOrder.Left = 29 : PanelOrder.Height = 375 : PanelOrder.Width = 638
                    Msf.Focus()
                End If
            Next
        End If

    End Sub

End Class
