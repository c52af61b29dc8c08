' Handles Enter, F1 and Escape keys on the amount and stone-entry fields of the transaction form.
' Enter on the amount looks up the product's category to fill the purchase tax rate and tax. Enter
' on the stone fields chains product, sub-product and size lists, moving focus and opening each
' next list. Escape on the stone product closes the stone list and works out wastage, making
' charge, hallmark, amount, tax, TCS, TDS and total from the form's fields. Both key paths finish
' by calling Calc.
Imports System.Data.SqlClient
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Private Sub TxtAmount_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        'TXT AMOUNT KEYDOWN EVENT START HERE'
        Dim RsSimulation As SqlDataReader
        Dim Cate As String = ""
        Dim PcCode As String = ""
        Dim TaxCode As String = ""
        If e.KeyCode = Keys.Enter Then
            Cate = ""
            PcCode = ""
            TaxCode = ""

            Dim Taxrate As Double = 0
            ' The product code is the number after the backtick in the combo text; with no
            ' backtick InStr gives 0, so Mid reads the whole text from its start.
            RsSimulation = SKDATA("SELECT Category FROM .dbo.Product with (nolock) where Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)), MainCon)
            If RsSimulation.Read Then
                ' A missing row or NULL category leaves Cate empty, which skips the category
                ' lookup and leaves PcCode empty for the check below.
                If IsDBNull(RsSimulation!Category) = False Then Cate = RsSimulation!Category
            End If
            If Trim(Cate) <> "" Then
                RsSimulation = SKDATA("SELECT PurchaseCode,PurTaxCode,PTax FROM .dbo.Category with (nolock) where Categorycode='" & Replace(Trim(Cate), "'", "''") & "'", MainCon)
                If RsSimulation.Read Then
                    If IsDBNull(RsSimulation!PurchaseCode) = False Then PcCode = RsSimulation!PurchaseCode
                    If IsDBNull(RsSimulation!PurTaxCode) = False Then TaxCode = RsSimulation!PurTaxCode
                    If IsDBNull(RsSimulation!PTax) = False Then Taxrate = RsSimulation!PTax
                End If
            End If
            TxtTax.Text = ""

            ' An exempted tax type forces the rate to zero, so the tax test below fails and TxtTax
            ' stays blank after being cleared above.
            If UCase(Trim(CboTaxType.Text)) = "EXEMPTED" Then Taxrate = 0
            TxtTaxPer.Text = Taxrate
            ' The base is the amount less the stone and diamond amounts net of their own tax; e.g.
            ' amount 10000, stones 1100 and diamonds 2200 carrying tax 100 and 200, gives 10000 -
            ' (3300 - 300) = 7000.
            TxtSAmount = Val(TxtAmount.Text) - Val(Val(Val(TxtTotStAmt.Text) + Val(TxtTotDiaAmt.Text)) - Val(Val(TxtStnTax.Text) + Val(TxtDiaTax.Text)))
            ' Taxed before the stones and diamonds, then their own tax added on, as Esc on the stones taxes it.
            If Val(Taxrate) <> 0 And Val(TxtAmount.Text) <> 0 Then TxtTax.Text = Format(TxtSAmount * Taxrate / 100 + Val(TxtStnTax.Text) + Val(TxtDiaTax.Text), "0.00")
            ' Keeps only the tax on the non-stone part; with the figures above at 3%, 510.00 - 300
            ' = 210.
            TxtSTax = Val(TxtTax.Text) - Val(Val(TxtStnTax.Text) + Val(TxtDiaTax.Text))
            Calc()
            ' The missing purchase code is checked only after the figures are worked out and Calc
            ' has run, so the amounts still update but focus does not move on.
            If Val(PcCode) = 0 Then        'PURCHASE CODE NOT CREATED AND NOT FIXED THE GROUP
                MsgBox("Please Purchase Code Create and Fix This Category " & Cate & "") : Exit Sub
            End If
            TxtTaxPer.Focus()
        End If   'E.KEYCODE when end here'
    End Sub

    Private Sub CboPCW_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCW.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank unit keeps focus here until one is chosen.
            If Trim(CboPCW.Text) = "" Then Exit Sub
            TxtStPcs.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboPCW
                .Items.Clear()
                .Items.Add("PIECES")
                .Items.Add("GRAM")
                .Items.Add("CARAT")
            End With
        End If
    End Sub

    Private Sub CboStSubcode_Enter(sender As Object, e As System.EventArgs) Handles CboStSubcode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStSubcode_KeyDown(sender As Object, e As KeyEventArgs) Handles CboStSubcode.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 lists the active sub-products of the chosen stone product whose metal flag is D
            ' or T, sorted by name.
            CboStSubcode = FillComboBox1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SubProName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            If Trim(CboStSubcode.Text) = "" Then MsgBox("Fill Ston Sub ProName") : Exit Sub
            ' The size list is filtered by the stone product code, not by the chosen sub-product.
            CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where isnull(active,'')<>'N'  and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SizeName", MainCon, "NONE", 1)
            CboStSize.Focus()
            ' Sends F4 so the size list drops open as soon as it takes focus.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboStProcode_KeyDown(sender As Object, e As KeyEventArgs) Handles CboStProcode.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RsSimulation As SqlDataReader
            ' The tax rate is read from the category's Tax column, not PTax as for the main
            ' product. It is looked up before the blank-name check below.
            RsSimulation = SKDATA("select C.Tax Tax1 from .dbo.Product P with (nolock) inner join .dbo.Category C with (nolock) on C.CategoryCode=P.Category Where procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)), MainCon)
            If RsSimulation.Read Then
                If IsDBNull(RsSimulation!Tax1) = False Then TxtStTaxPer.Text = RsSimulation!Tax1
            End If

            If Trim(CboStProcode.Text) = "" Then MsgBox("Invalid Stone Name") : Exit Sub
            CboStSubcode = FillComboBox1(CboStSubcode, "select SubProName Name,Subcode Code from .dbo.SubProduct with (nolock) where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SubProName", MainCon, "", 1)
            CboStSubcode.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists active products whose metal flag is T or D.
            CboStProcode = FillComboBox1(CboStProcode, "select ProName Name,ProCode Code from .dbo.Product with (nolock) where isnull(active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Escape Then

            LstSt.Visible = False
            ' Wastage takes the first nonzero basis in this order: percent of net weight, fixed,
            ' per gram, then per piece. E.g. net weight 10 at 8% gives 0.800.
            If Val(TxtWasPer.Text) <> 0 Then
                ' The inner Format and Val round to three decimals before the final formatting.
                TxtWastage.Text = Format(Val(Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
            ElseIf Val(TxtWasFix.Text) <> 0 Then
                TxtWastage.Text = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
            ElseIf Val(TxtWasgm.Text) <> 0 Then
                TxtWastage.Text = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
            Else
                TxtWastage.Text = Format(Val(Format(Val(Val(TxtPieces.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
            End If
            ' Making charge follows the same order of bases as wastage, kept to two decimals.
            If Val(TxtMCper.Text) <> 0 Then
                TxtMc.Text = Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100), "0.00")
            ElseIf Val(TxtMCfix.Text) <> 0 Then
                TxtMc.Text = Format(Val(TxtMCfix.Text), "0.00")
            ElseIf Val(TxtMCgm.Text) <> 0 Then
                TxtMc.Text = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0.00")
            Else
                TxtMc.Text = Format(Val(Val(TxtPieces.Text) * Val(TxtMCpcs.Text)), "0.00")
            End If

            If Val(TxtHMper.Text) <> 0 Then
                TxtHallMark.Text = Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100), "0.00")
            ElseIf Val(TxtHMfix.Text) <> 0 Then
                TxtHallMark.Text = Format(Val(TxtHMfix.Text), "0.00")
            ElseIf Val(TxtHMgm.Text) <> 0 Then
                TxtHallMark.Text = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0.00")
            Else
                TxtHallMark.Text = Format(Val(Val(TxtPieces.Text) * Val(TxtHMpcs.Text)), "0.00")
            End If

            ' Items with no weight but a piece count are priced by pieces; all others are priced
            ' by pure weight.
            If Val(TxtWeight.Text) = 0 And Val(TxtPieces.Text) <> 0 Then
                TxtAmount.Text = Format(Val(Val(Val(TxtPieces.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(TxtOthers.Text), "0.00")
            Else
                TxtAmount.Text = Format(Val(Val(Val(TxtPureWeight.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(TxtOthers.Text), "0.00")
            End If

            ' Tax is taken on the amount before stones and diamonds are added; e.g. pure weight 5
            ' at 6000, hallmark 50 and making 500 give 30550, and 3% of that is 916.50 plus the
            ' stone and diamond tax. Moving this below the next block would tax the stones twice.
            TxtTax.Text = Format(Val(Val(Val(Val(TxtAmount.Text) * Val(TxtTaxPer.Text)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.00")

            If Val(TxtWeight.Text) = 0 And Val(TxtPieces.Text) <> 0 Then
                ' The amount is recomputed with stone and diamond amounts added net of their tax,
                ' since that tax is already in TxtTax.
                TxtAmount.Text = Format(Val(Val(Val(Val(TxtPieces.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOthers.Text), "0.00")
            Else
                TxtAmount.Text = Format(Val(Val(Val(Val(TxtPureWeight.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOthers.Text), "0.00")
            End If
            ' TCS is charged on amount plus tax, while TDS on the next line uses the amount alone;
            ' both are added into the total.
            TxtTcs.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text)) * Val(TxtTcsPer.Text) / 100, "0.00")
            TxtTds.Text = Format(Val(Val(TxtAmount.Text)) * Val(TxtTdsPer.Text) / 100, "0.00")
            TxtTotal.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text)), "0.00")
            Calc()
            TxtRndOff.Focus()
        End If
    End Sub

    Private Sub TxtStAmt_Enter(sender As Object, e As System.EventArgs) Handles TxtStAmt.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
