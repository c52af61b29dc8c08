' Recomputes an order estimate's totals and amounts from the form's fields and the stone list
' LstSt. Calc first sets the shared StrRateMode flag from two database lookups. It then resets and
' re-sums the diamond and stone totals from the list. Last, it builds TxtSalAmt, TxtTax and
' TxtTotal from those totals, the net weight, TxtRate and the Wastage, HM, Mc and Tax values.
' Purchase and exchange entries take wastage off the weight and subtract tax from the total; other
' entries add both.
#Region "Imports"
Imports C1.Win.C1FlexGrid
Imports SKINDIAN.CLS
Imports SKINDIAN.CONSETTING
Imports System.Data.SqlClient
#End Region

Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

#Region "Calculation"
    ''' <summary>
    ''' Totals are zeroed before summing, so calling this again after any field or list change gives
    ''' fresh results rather than running sums.
    ''' </summary>
    Private Sub Calc()
        Dim I As Integer
        Dim Rd As SqlDataReader
        ' The flag starts False on each call and turns True if either lookup below finds a row;
        ' later steps read it to choose the formula.
        StrRateMode = False
        ' Combo codes are read from the text after the backtick, e.g. "Ring`12" gives InStr 5, Mid
        ' from 6, so Val gives 12. With no backtick, Mid takes the whole text and Val reads only
        ' its leading digits, e.g. "Ring" gives 0.
        Rd = conset.SKDATA("Select * from SubProduct where isnull(SalCal,'')='R' and Subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & "", conset.MainCon)
        If Rd.Read = True Then StrRateMode = True
        Dim TmpCusCode As Double = 0
        ' If the FIXWASTAGE customer has code 0, the calculation stops. If no such customer
        ' exists, TmpCusCode stays 0 and the wastage lookup runs with cuscode 0.
        Rd = conset.SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", conset.MainCon)
        If Rd.Read Then
            If Not Rd("CusCode") Is DBNull.Value Then TmpCusCode = Val(Rd("cuscode"))
            If Val(TmpCusCode) = 0 Then
                MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                Exit Sub
            End If
        End If
        ' The net weight, formatted to three decimals, must fall within a row's weight range. The
        ' row is matched by subproduct or by product, plus size and tag type.
        If SubProductWiseWastage = True Then
            Rd = conset.SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and isnull(Rate,0)<>0 and cuscode=" & Val(TmpCusCode) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and sizecode=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & " and isnull(tagtype,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & "", conset.MainCon)
        Else
            Rd = conset.SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and isnull(Rate,0)<>0 and cuscode=" & Val(TmpCusCode) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " and sizecode=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & " and isnull(tagtype,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & "", conset.MainCon)
        End If

        ' A matching wastage row with a nonzero rate also switches on rate mode.
        If Rd.Read = True Then StrRateMode = True
        Dim Flxg As ListView
        Flxg = LstSt

        I = 0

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

        ' Column 14 marks the row type, and only "D" counts as diamond. In each row, column 6 is
        ' added to weight, 18 to amount, 17 to tax, 19, 20 and 21 to the Tot, Ct and Gm weights,
        ' and 5 to pieces.
        For I = 0 To Flxg.Items.Count - 1
            If UCase(Trim(Flxg.Items(I).SubItems(14).Text)) = "D" Then
                TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(Flxg.Items(I).SubItems(6).Text)
                TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(Flxg.Items(I).SubItems(18).Text)
                TxtDiaTax.Text = Val(TxtDiaTax.Text) + Val(Flxg.Items(I).SubItems(17).Text)
                TxtTotDiaWtCt.Text = Val(TxtTotDiaWtCt.Text) + Val(Flxg.Items(I).SubItems(20).Text)
                TxtTotDiaWtGm.Text = Val(TxtTotDiaWtGm.Text) + Val(Flxg.Items(I).SubItems(21).Text)
                TxtTotDiaWtTot.Text = Val(TxtTotDiaWtTot.Text) + Val(Flxg.Items(I).SubItems(19).Text)
                TxtDiamondPcs.Text = Val(TxtDiamondPcs.Text) + Val(Flxg.Items(I).SubItems(5).Text)
            Else
                TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(Flxg.Items(I).SubItems(6).Text)
                TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(Flxg.Items(I).SubItems(18).Text)
                TxtStnTax.Text = Val(TxtStnTax.Text) + Val(Flxg.Items(I).SubItems(17).Text)
                TxtTotStWtCt.Text = Val(TxtTotStWtCt.Text) + Val(Flxg.Items(I).SubItems(20).Text)
                TxtTotStWtGm.Text = Val(TxtTotStWtGm.Text) + Val(Flxg.Items(I).SubItems(21).Text)
                TxtTotStWtTot.Text = Val(TxtTotStWtTot.Text) + Val(Flxg.Items(I).SubItems(19).Text)
                TxtStonePcs.Text = Val(TxtStonePcs.Text) + Val(Flxg.Items(I).SubItems(5).Text)
            End If
        Next
        ' Weight is rounded to two decimals, then shown with three, e.g. 1.2345 becomes "1.23" and
        ' then "1.230". Zero totals are blanked, and Val later reads them as 0.
        If Val(TxtTotStWt.Text) > 0 Then TxtTotStWt.Text = Format(Val(Format(Val(TxtTotStWt.Text), "0.00")), "0.000") Else TxtTotStWt.Text = ""
        If Val(TxtStonePcs.Text) > 0 Then TxtStonePcs.Text = Format(Val(TxtStonePcs.Text), "0") Else TxtStonePcs.Text = ""
        If Val(TxtDiamondPcs.Text) > 0 Then TxtDiamondPcs.Text = Format(Val(TxtDiamondPcs.Text), "0") Else TxtDiamondPcs.Text = ""

        If Val(TxtTotDiaWt.Text) > 0 Then TxtTotDiaWt.Text = Format(Val(Format(Val(TxtTotDiaWt.Text), "0.00")), "0.000") Else TxtTotDiaWt.Text = ""
        If Val(TxtTotStAmt.Text) > 0 Then TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00") Else TxtTotStAmt.Text = ""
        If Val(TxtTotDiaAmt.Text) > 0 Then TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00") Else TxtTotDiaAmt.Text = ""

        If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
            ' The first pass gives the amount that the Tax percentage applies to: (net weight
            ' minus Wastage) times rate, plus HM, Mc, other amount, and pieces times TxtRateId.
            ' Diamond and stone amounts are left out here.
            TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            ' The percentage tax is rounded to one decimal before the list's diamond and stone tax
            ' is added, e.g. 1000 at 3 gives 30.0, plus 5 and 2 gives 37.0.
            TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
            ' The second pass overwrites the amount and adds diamond and stone amounts together
            ' with their own tax.
            TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            ' For these entries the total is the amount less the tax.
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) - Val(TxtTax.Text)), "0.00")
        Else
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                ' In rate mode the weight-times-rate term is dropped, so the amount comes only
                ' from HM, Mc, other amount and the pieces charge.
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    ' Here diamond and stone tax is taken out of their amounts, because TxtTax
                    ' already holds it and is added back into the total.
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    ' Outside rate mode, Wastage is added to the net weight before multiplying by
                    ' the rate, e.g. (10 + 0.5) × 100 = 1050 before the other charges.
                    TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            Else
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            End If
            ' For sale-type entries the total is the amount plus the tax from either branch.
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) + Val(TxtTax.Text)), "0.00")
        End If
    End Sub


#End Region

End Class
