' Handles the Enter key in the stone-amount box, where a stone line is appended to the LstSt grid
' and the item's charges and totals on the form are then recalculated. The handler reads the
' product and category combo boxes, looks up the product row and then its category row to fill the
' category, ledger-code and tax-code columns, and splits weights, amounts, tax and pieces into
' paired columns by the product's metal code. It then recomputes wastage, making charge, hallmark,
' amount, tax, TCS, TDS and total from the item text boxes. It calls Calc and moves focus to the
' stone party combo.
Imports System.Data.SqlClient
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Private Sub TxtStAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStAmt.KeyDown

        'Auto Values
        'Field 10 - Category
        'Field 11 - Pur Code
        'Field 12 - Tax Code
        'Field 58 - Metal Type
        Dim Category As String = ""
        Dim Metal As String
        Dim MetalType As String
        Dim PurCode As String = ""
        Dim TaxCode As String = ""
        Dim Trs As SqlClient.SqlDataReader
        ' Every other key is ignored, so nothing is added or recalculated until Enter is pressed.
        If e.KeyCode = Keys.Enter Then
            With LstSt
                .Visible = True
                ' The new row's own text is its one-based serial number: with two rows already
                ' listed it is 3.
                .Items.Add((.Items.Count + 1))
                ' Each SubItems.Add appends one column; the number passed is overwritten at once
                ' by .Text, so a column's position comes only from the order of calls. Every
                ' branch below must therefore add the same columns in the same order, or later
                ' columns shift. Combo values are read after the backtick, so "Ruby`12" gives
                ' InStr 5, Mid from 6, Val 12; with no backtick InStr is 0 and the whole text goes
                ' to Val.
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(2).Text = Format(Val(TxtStPcs.Text), "0")
                .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(TxtStWt.Text), "0.000")
                ' Weight and net weight both take the stone weight here, with a zero column
                ' between them.
                .Items(.Items.Count - 1).SubItems.Add(4).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Format(Val(TxtStWt.Text), "0.000")

                .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtStRate.Text), "0.00")
                ' This column holds the amount without tax: 1180 entered with tax 180 stores
                ' 1000.00, while the gross amount and the tax are kept separately further on.
                .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(Val(TxtStAmt.Text) - Val(TxtStTax.Text), "0.00")
                ' These are reset before each lookup so that a product with no row or with null
                ' fields leaves blanks, not values from a previous line.
                Category = ""
                PurCode = ""
                TaxCode = ""
                Metal = ""

                ' The product code is parsed a second time with the same backtick rule to fetch
                ' the product's category, metal and metal type.
                Trs = conset.SKDATA("SELECT * FROM Product WHERE Procode=" & Val(Mid(CboStProcode.Text, InStr(CboStProcode.Text, "`") + 1)) & "", conset.MainCon)
                If Trs.Read Then
                    If Not IsDBNull(Trs!Category) Then
                        Category = Trs!Category
                    End If
                    If Not IsDBNull(Trs!metal) Then
                        Metal = Trs!metal
                    End If

                    If Not IsDBNull(Trs!metaltype) Then
                        MetalType = Trs!metaltype
                    End If
                End If
                Trs.Close()
                ' The category lookup runs only when the product gave a category, and apostrophes
                ' are doubled so the text fits inside the quoted SQL literal.
                If Trim(Category) <> "" Then
                    Trs = conset.SKDATA("SELECT * FROM Category WHERE Categorycode='" & Replace(Trim(Category), "'", "''") & "'", conset.MainCon)
                    If Trs.Read Then
                        ' The transaction-type code after the backtick picks which pair of
                        ' category columns supplies the ledger and tax codes: PU purchase, PR
                        ' purchase return, SA sales return, and purchase columns for any other
                        ' type.
                        If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                            If Not IsDBNull(Trs!PurchaseCode) Then
                                PurCode = Trs!PurchaseCode
                            End If
                            If Not IsDBNull(Trs!PurTaxCode) Then
                                TaxCode = Trs!PurTaxCode
                            End If
                        ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                            If Not IsDBNull(Trs!PurReturnCode) Then
                                PurCode = Trs!PurReturnCode
                            End If
                            If Not IsDBNull(Trs!PurRetTaxCode) Then
                                TaxCode = Trs!PurRetTaxCode
                            End If
                        ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                            If Not IsDBNull(Trs!SalReturnCode) Then
                                ' Sales-return codes pass through Val, so a numeric code such as
                                ' "0042" is stored as "42" and a code starting with letters
                                ' becomes "0".
                                PurCode = Val(Trs!SalReturnCode & "")
                            End If
                            If Not IsDBNull(Trs!SalRetTaxCode) Then
                                TaxCode = Val(Trs!SalRetTaxCode & "")
                            End If
                        Else
                            If Not IsDBNull(Trs!PurchaseCode) Then
                                PurCode = Trs!PurchaseCode
                            End If
                            If Not IsDBNull(Trs!PurTaxCode) Then
                                TaxCode = Trs!PurTaxCode
                            End If
                        End If
                    End If
                    Trs.Close()
                End If

                .Items(.Items.Count - 1).SubItems.Add(8).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(9).Text = 0
                ' Category and both codes are trimmed and upper-cased before display.
                .Items(.Items.Count - 1).SubItems.Add(10).Text = UCase(Trim(Category))
                .Items(.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(PurCode))
                .Items(.Items.Count - 1).SubItems.Add(12).Text = UCase(Trim(TaxCode))
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(TxtStTax.Text)
                .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(TxtStAmt.Text)
                .Items(.Items.Count - 1).SubItems.Add(15).Text = 0

                .Items(.Items.Count - 1).SubItems.Add(16).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(17).Text = Format(Val(TxtStWt.Text), "0.000")
                .Items(.Items.Count - 1).SubItems.Add(18).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(19).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(20).Text = 0

                ' The transaction-type code is written here and again in a later column.
                .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(22).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(23).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(24).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(25).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(26).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(27).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(28).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(29).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(30).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(31).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(32).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(33).Text = 0
                ' Metal "D" sends weight and amount to the second of each paired column and leaves
                ' the first at zero; any other metal, including blank, fills the first and zeroes
                ' the second. The same split is used for tax, the converted weights and the pieces
                ' below.
                If UCase(Trim(Metal)) = "D" Then
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = Val(TxtStWt.Text)
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Val(TxtStAmt.Text)
                Else
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Val(TxtStWt.Text)
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Val(TxtStAmt.Text)
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = 0
                End If
                .Items(.Items.Count - 1).SubItems.Add(38).Text = Val(TxtStTaxPer.Text)
                ' A product with no metal code is shown as "T" in the metal column.
                If Trim(Metal) = "" Then
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = "T"
                Else
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Metal
                End If
                If UCase(Trim(Metal)) = "D" Then
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = Val(TxtStTax.Text)
                Else
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = Val(TxtStTax.Text)
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = 0
                End If
                .Items(.Items.Count - 1).SubItems.Add(42).Text = Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(43).Text = "R"
                ' The first letter of CboPCW picks how a non-zero weight is spread over three
                ' columns. With "C" and weight 2.5 they get 0.500 (weight divided by 5), 2.500 and
                ' 0. With "G" they get 2.500, 0 and 2.500. With any other letter they get the
                ' unformatted weight, 0 and 0. A zero weight always gives 0, 0, 0.
                If UCase(Trim(Metal)) = "D" Then
                    If Val(TxtStWt.Text) <> 0 Then
                        If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                            .Items(.Items.Count - 1).SubItems.Add(44).Text = Format(Val(TxtStWt.Text) / 5, "0.000")
                            .Items(.Items.Count - 1).SubItems.Add(45).Text = Format(Val(TxtStWt.Text), "0.000")
                            .Items(.Items.Count - 1).SubItems.Add(46).Text = 0
                        ElseIf UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "G" Then
                            .Items(.Items.Count - 1).SubItems.Add(44).Text = Format(Val(TxtStWt.Text), "0.000")
                            .Items(.Items.Count - 1).SubItems.Add(45).Text = 0
                            .Items(.Items.Count - 1).SubItems.Add(46).Text = Format(Val(TxtStWt.Text), "0.000")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(TxtStWt.Text)
                            .Items(.Items.Count - 1).SubItems.Add(45).Text = 0
                            .Items(.Items.Count - 1).SubItems.Add(46).Text = 0
                        End If
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(TxtStWt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(45).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(46).Text = 0
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(47).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(48).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(49).Text = 0
                Else
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(45).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(46).Text = 0
                    If Val(TxtStWt.Text) <> 0 Then
                        If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                            .Items(.Items.Count - 1).SubItems.Add(47).Text = Format(Val(TxtStWt.Text) / 5, "0.000")
                            .Items(.Items.Count - 1).SubItems.Add(48).Text = Format(Val(TxtStWt.Text), "0.000")
                            .Items(.Items.Count - 1).SubItems.Add(49).Text = 0
                        ElseIf UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "G" Then
                            .Items(.Items.Count - 1).SubItems.Add(47).Text = Format(Val(TxtStWt.Text), "0.000")
                            .Items(.Items.Count - 1).SubItems.Add(48).Text = 0
                            .Items(.Items.Count - 1).SubItems.Add(49).Text = Format(Val(TxtStWt.Text), "0.000")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(47).Text = Val(TxtStWt.Text)
                            .Items(.Items.Count - 1).SubItems.Add(48).Text = 0
                            .Items(.Items.Count - 1).SubItems.Add(49).Text = 0
                        End If
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(47).Text = Val(TxtStWt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(48).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(49).Text = 0
                    End If
                End If

                .Items(.Items.Count - 1).SubItems.Add(50).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(51).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(52).Text = ""
                If UCase(Trim(Metal)) = "D" Then
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = Val(TxtStPcs.Text)
                Else
                    .Items(.Items.Count - 1).SubItems.Add(53).Text = Val(TxtStPcs.Text)
                    .Items(.Items.Count - 1).SubItems.Add(54).Text = 0
                End If
                ' The unit letter is stored upper-cased so later readers of the row see "C" or "G"
                ' whatever case was typed.
                .Items(.Items.Count - 1).SubItems.Add(55).Text = UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1)))
                .Items(.Items.Count - 1).SubItems.Add(56).Text = Val(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(57).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(58).Text = Trim(MetalType)
                .Items(.Items.Count - 1).SubItems.Add(59).Text = Val(Mid(CmbStParty.Text, InStr(Trim(CmbStParty.Text), "`") + 1))

                ' Alloy weight and tag number are taken from the item fields, so every stone line
                ' carries the tag it was entered against.
                .Items(.Items.Count - 1).SubItems.Add(60).Text = Format(Val(TxtAlloy.Text), "0.000")
                .Items(.Items.Count - 1).SubItems.Add(61).Text = Trim(TxtTagNo.Text)
            End With

            ''Sal Wastage
            If Val(TxtWasPer.Text) <> 0 Then
                TxtWastage.Text = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100, "0.000")), "0.000")
            ElseIf Val(TxtWasFix.Text) <> 0 Then
                TxtWastage.Text = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
            ElseIf Val(TxtWasgm.Text) <> 0 Then
                TxtWastage.Text = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
            Else
                TxtWastage.Text = Format(Val(Format(Val(Val(TxtPieces.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
            End If

            ' Making charge follows the same priority (percent, fixed, per gram, per piece) but
            ' rounds to two decimals; net 10 at 12% gives 1.20.
            If Val(TxtMCper.Text) <> 0 Then
                TxtMc.Text = Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100), "0.00")
            ElseIf Val(TxtMCfix.Text) <> 0 Then
                TxtMc.Text = Format(Val(TxtMCfix.Text), "0.00")
            ElseIf Val(TxtMCgm.Text) <> 0 Then
                TxtMc.Text = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0.00")
            Else
                TxtMc.Text = Format(Val(Val(TxtPieces.Text) * Val(TxtMCpcs.Text)), "0.00")
            End If

            ' Hallmark charges follow the same four-way priority and two-decimal rounding as
            ' making charge.
            If Val(TxtHMper.Text) <> 0 Then
                TxtHallMark.Text = Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100), "0.00")
            ElseIf Val(TxtHMfix.Text) <> 0 Then
                TxtHallMark.Text = Format(Val(TxtHMfix.Text), "0.00")
            ElseIf Val(TxtHMgm.Text) <> 0 Then
                TxtHallMark.Text = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0.00")
            Else
                TxtHallMark.Text = Format(Val(Val(TxtPieces.Text) * Val(TxtHMpcs.Text)), "0.00")
            End If
            ' The amount is priced per piece only when weight is zero and pieces are not;
            ' otherwise it uses pure weight times rate. Pure weight 10 at rate 5000 with making
            ' charge 500 and nothing else gives 50500.00.
            If Val(TxtWeight.Text) = 0 And Val(TxtPieces.Text) <> 0 Then
                TxtAmount.Text = Format(Val(Val(Val(TxtPieces.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(TxtOthers.Text), "0.00")
            Else
                TxtAmount.Text = Format(Val(Val(Val(TxtPureWeight.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(TxtOthers.Text), "0.00")
            End If
            ' Tax must be computed here, while the amount still holds only the metal, charges and
            ' others. The percentage therefore never applies to stone or diamond values, whose own
            ' taxes are added flat: 50500 at 3% plus diamond tax 100 and stone tax 50 gives
            ' 1665.00.
            TxtTax.Text = Format(Val(Val(Val(TxtAmount.Text) * Val(TxtTaxPer.Text)) / 100) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.00")

            ' The amount is then rebuilt with the net diamond and stone totals (each total minus
            ' its tax). Placing this after the tax line keeps those totals out of the percentage
            ' tax.
            If Val(TxtWeight.Text) = 0 And Val(TxtPieces.Text) <> 0 Then
                TxtAmount.Text = Format(Val(Val(Val(TxtPieces.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOthers.Text), "0.00")
            Else
                TxtAmount.Text = Format(Val(Val(Val(TxtPureWeight.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOthers.Text), "0.00")
            End If

            ' TCS is a percentage of amount plus tax, while TDS is a percentage of the amount
            ' alone. The total adds amount, tax, TCS and TDS as computed here.
            TxtTcs.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text)) * Val(TxtTcsPer.Text) / 100, "0.00")
            TxtTds.Text = Format(Val(Val(TxtAmount.Text)) * Val(TxtTdsPer.Text) / 100, "0.00")
            TxtTotal.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text)), "0.00")
            ' After the form fields are refreshed, Calc is called and focus returns to the stone
            ' party combo so the next stone line can be entered.
            Call Calc()
            CmbStParty.Focus()
        End If
    End Sub
End Class
