' Calc works out the sale amount, tax and total for the current item on the sales form. First it
' sets StrRateMode from two lookups: a SubProduct row marked 'R', or a matching HmMcWastage row
' under the FIXWASTAGE customer. Next it totals the LstSt rows into separate diamond and stone
' fields. Last, it combines net weight, TxtRate, Wastage, HM, Mc, other charges and per-piece
' amounts into TxtSalAmt, TxtTax and TxtTotal. The result depends on HM, Mc, Wastage and Tax,
' which are read here but set outside this method.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub Calc()
        ' Reset on every call so the previous item's mode does not carry over; either lookup below
        ' can set it to True.
        StrRateMode = False
        Dim Lst As ListView
        Dim Rse As SqlDataReader
        ' The code is the text after the first backtick, so "Ring `12" gives 12. With no backtick
        ' the whole text goes to Val, which gives 0 for text that starts with a letter.
        Rse = conset.SKDATA("Select * from SubProduct with (nolock) where isnull(SalCal,'')='R' and Subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & "", conset.MainCon)
        If Rse.Read Then
            StrRateMode = True
        End If
        Dim FixCusCode As Double = 0
        ' The CusCode of the FIXWASTAGE customer is the key into HmMcWastage.
        Rse = conset.SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", (conset.MainCon))
        If Rse.Read Then
            If Not Rse.Item("CusCode") Is DBNull.Value Then
                FixCusCode = Val(Rse.Item("cuscode"))
            End If
            ' The method leaves only when the row exists but its code is null or 0, before any
            ' field is cleared. If there is no row at all, it goes on with FixCusCode 0.
            If Val(FixCusCode) = 0 Then
                MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                Exit Sub
            End If
        End If
        ' The flag decides whether the wastage row must match the subproduct code or the product
        ' code. Either way the row must also match size, tag type and a weight band that holds the
        ' net weight, formatted to three decimals.
        If SubProductWiseWastage Then
            Rse = conset.SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and isnull(Rate,0)<>0 and cuscode=" & Val(FixCusCode) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and sizecode=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & " and isnull(tagtype,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & "", conset.MainCon)
        Else
            Rse = conset.SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and isnull(Rate,0)<>0 and cuscode=" & Val(FixCusCode) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " and sizecode=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & " and isnull(tagtype,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & "", conset.MainCon)
        End If
        ' A matching wastage row with a nonzero rate turns rate mode on even when the SubProduct
        ' check found nothing.
        If Rse.Read Then StrRateMode = True

        Dim j As Integer
        ' Row columns used: 14 is the type, 5 pieces, 6 weight, 17 tax, 18 amount, and 19, 20 and
        ' 21 feed the Tot, Ct and Gm weight fields.
        Lst = LstSt
        ' Every total starts from 0 or blank, and Val reads blank as 0, so each loop pass adds
        ' onto a clean value.
        TxtTotStAmt.Text = 0
        TxtTotDiaAmt.Text = 0

        TxtTotDiaWt.Text = 0
        TxtTotStWt.Text = 0
        TxtStnTax.Text = 0
        TxtDiaTax.Text = 0
        TxtTotDiaWtTot.Text = 0
        TxtTotDiaWtCt.Text = 0
        TxtTotDiaWtGm.Text = 0

        TxtTotStWtTot.Text = 0
        TxtTotStWtCt.Text = 0
        TxtTotStWtGm.Text = 0
        TxtDiamondPcs.Text = ""
        TxtStonePcs.Text = ""
        For j = 0 To Lst.Items.Count - 1
            ' Only "D" (trimmed, any case) counts as diamond; every other value, blank included,
            ' goes to the stone totals.
            If UCase(Trim(Lst.Items(j).SubItems(14).Text)) = "D" Then
                TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(Lst.Items(j).SubItems(6).Text)
                TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(Lst.Items(j).SubItems(18).Text)
                TxtDiaTax.Text = Val(TxtDiaTax.Text) + Val(Lst.Items(j).SubItems(17).Text)
                TxtTotDiaWtCt.Text = Val(TxtTotDiaWtCt.Text) + Val(Lst.Items(j).SubItems(20).Text)
                TxtTotDiaWtGm.Text = Val(TxtTotDiaWtGm.Text) + Val(Lst.Items(j).SubItems(21).Text)

                TxtTotDiaWtTot.Text = Val(TxtTotDiaWtTot.Text) + Val(Lst.Items(j).SubItems(19).Text)
                TxtDiamondPcs.Text = Val(TxtDiamondPcs.Text) + Val(Lst.Items(j).SubItems(5).Text)
            Else
                TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(Lst.Items(j).SubItems(6).Text)
                TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(Lst.Items(j).SubItems(18).Text)
                TxtStnTax.Text = Val(TxtStnTax.Text) + Val(Lst.Items(j).SubItems(17).Text)


                TxtTotStWtCt.Text = Val(TxtTotStWtCt.Text) + Val(Lst.Items(j).SubItems(20).Text)
                TxtTotStWtGm.Text = Val(TxtTotStWtGm.Text) + Val(Lst.Items(j).SubItems(21).Text)
                TxtTotStWtTot.Text = Val(TxtTotStWtTot.Text) + Val(Lst.Items(j).SubItems(19).Text)
                TxtStonePcs.Text = Val(TxtStonePcs.Text) + Val(Lst.Items(j).SubItems(5).Text)
            End If
        Next
        ' Weights are rounded to two decimals and then shown with three, so 1.2345 becomes 1.230.
        ' Totals of zero or below show blank, which later formulas still read as 0.
        If Val(TxtTotStWt.Text) > 0 Then TxtTotStWt.Text = Format(Val(Format(Val(TxtTotStWt.Text), "0.00")), "0.000") Else TxtTotStWt.Text = ""
        If Val(TxtStonePcs.Text) > 0 Then TxtStonePcs.Text = Format(Val(TxtStonePcs.Text), "0") Else TxtStonePcs.Text = ""
        If Val(TxtDiamondPcs.Text) > 0 Then TxtDiamondPcs.Text = Format(Val(TxtDiamondPcs.Text), "0") Else TxtDiamondPcs.Text = ""
        If Val(TxtTotDiaWt.Text) > 0 Then TxtTotDiaWt.Text = Format(Val(Format(Val(TxtTotDiaWt.Text), "0.00")), "0.000") Else TxtTotDiaWt.Text = ""
        If Val(TxtTotStAmt.Text) > 0 Then TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00") Else TxtTotStAmt.Text = ""
        If Val(TxtTotDiaAmt.Text) > 0 Then TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00") Else TxtTotDiaAmt.Text = ""
        ' Tax is worked out on the amount before diamond and stone values, rounded to one decimal,
        ' plus the diamond and stone tax. The amount is then rebuilt with those values and their
        ' tax added, and the total subtracts the tax. Example: net 10, Wastage 0.5, rate 100, Tax
        ' 3, everything else 0 gives amount 950.00, tax 28.5 and total 921.50.
        If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
            TxtSalAmt.Text = Format(((Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            TxtTax.Text = Format(Val(Format(((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
            TxtSalAmt.Text = Format(((Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + (Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            TxtTotal.Text = Format(Val(TxtSalAmt.Text) - Val(TxtTax.Text), "0.00")
        Else
            ' As written, the formulas in this branch match those in its Else branch line for
            ' line.
            If Trim(UCase(conset.compcode)) = "SRR69" Or Trim(UCase(conset.compcode)) = "SRR70" Or Trim(UCase(conset.compcode)) = "SRR87" Or Trim(UCase(conset.compcode)) = "SRR88" Then
                ' Rate mode leaves out the weight-times-rate term; only HM, Mc, the other amount
                ' and pieces times TxtRateId remain.
                If StrRateMode Then
                    TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    ' Here diamond and stone amounts go in net of their own tax, the opposite of
                    ' the purchase branch, which adds that tax.
                    TxtSalAmt.Text = Format((Val(HM) + Val(Mc) + (Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    ' Without rate mode, Wastage is added to the net weight before multiplying by
                    ' the rate.
                    TxtSalAmt.Text = Format(((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + (Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            Else
                If StrRateMode Then
                    TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format((Val(HM) + Val(Mc) + (Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    TxtSalAmt.Text = Format(((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + (Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + (Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            End If
            ' For every type other than PURCHASE and EXCHANGE, the total is the amount plus the
            ' tax.
            TxtTotal.Text = Format(Val(TxtSalAmt.Text) + Val(TxtTax.Text), "0.00")
        End If
        ' Lst only points at LstSt, so clearing it leaves the list and its rows untouched.
        Lst = Nothing
    End Sub
End Class
