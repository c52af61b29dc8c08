' Works out the totals and the sale amount for the item being issued on this form. It first
' decides whether the item is priced without its metal weight, by checking two tables for the
' chosen sub-product, size and tag type. It then totals the diamond and stone rows of the stones
' list into the form's boxes. Last, it builds the sale amount, tax and total from those totals and
' the form's weight, rate, wastage and charge fields.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub Calc()
        Dim I As Integer
        Dim Str1 As SqlDataReader
        Dim LvItem As ListView
        ' StrRateMode is form state, so it is reset here and set again only when one of the two
        ' lookups below finds a row.
        StrRateMode = False
        ' The combo text carries its code after a backtick, so "RING`12" parses to 12. With no
        ' backtick, InStr is 0, Mid returns the whole text and Val usually gives 0.
        Str1 = SkData("Select * from SubProduct with (nolock) where isnull(SalCal,'')='R' and Subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))), MainCon)
        If Str1.Read Then
            StrRateMode = True

        End If
        Dim fxcuscode As Double = 0
        ' If FIXWASTAGE exists but has no usable code, the method stops before any total is
        ' touched. If the row is missing, fxcuscode stays 0 and the wastage lookup runs with
        ' cuscode=0.
        Str1 = SkData("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
        If Str1.Read Then
            If Not (Str1("CusCode") Is DBNull.Value) Then
                fxcuscode = Val(Str1("cuscode"))
            End If
            If Val(fxcuscode) = 0 Then
                MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                Exit Sub
            End If
        End If
        ' The SubProductWiseWastage setting decides whether the wastage slab is matched by
        ' sub-product or by product. Both versions also need the net weight to fall inside the
        ' slab's weight range and need a nonzero rate.
        If SubProductWiseWastage = True Then
            Str1 = SkData("select * from HmMcWastage where isnull(de,'')<>'Y' and isnull(Rate,0)<>0 and cuscode=" & Val(fxcuscode) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and sizecode=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & " and isnull(tagtype,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & "", MainCon)
        Else
            Str1 = SkData("select * from HmMcWastage where isnull(de,'')<>'Y' and isnull(Rate,0)<>0 and cuscode=" & Val(fxcuscode) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " and sizecode=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & " and isnull(tagtype,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & "", MainCon)
        End If
        If Str1.Read Then
            StrRateMode = True
        End If
        ' Every total is cleared first, so repeated calls rebuild the totals from the list and
        ' never add to old values.
        I = 0
        LvItem = LstSt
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

        ' Rows whose column 14 is "D" add to the diamond boxes. Every other row, including a blank
        ' marker, adds to the stone boxes. Both kinds use the same columns: 6 for weight, 18 for
        ' amount, 17 for tax, 19, 20 and 21 for the weight totals, and 5 for pieces.
        For I = 0 To LvItem.Items.Count - 1
            If UCase(Trim(LvItem.Items.Item(I).SubItems(14).Text)) = "D" Then
                TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(LvItem.Items(I).SubItems(6).Text)
                TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(LvItem.Items(I).SubItems(18).Text)
                TxtDiaTax.Text = Val(TxtDiaTax.Text) + Val(LvItem.Items(I).SubItems(17).Text)
                TxtTotDiaWtCt.Text = Val(TxtTotDiaWtCt.Text) + Val(LvItem.Items(I).SubItems(20).Text)
                TxtTotDiaWtGm.Text = Val(TxtTotDiaWtGm.Text) + Val(LvItem.Items(I).SubItems(21).Text)
                TxtTotDiaWtTot.Text = Val(TxtTotDiaWtTot.Text) + Val(LvItem.Items(I).SubItems(19).Text)
                TxtDiamondPcs.Text = Val(TxtDiamondPcs.Text) + Val(LvItem.Items(I).SubItems(5).Text)
            Else
                TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(LvItem.Items(I).SubItems(6).Text)
                TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(LvItem.Items(I).SubItems(18).Text)
                TxtStnTax.Text = Val(TxtStnTax.Text) + Val(LvItem.Items(I).SubItems(17).Text)
                TxtTotStWtCt.Text = Val(TxtTotStWtCt.Text) + Val(LvItem.Items(I).SubItems(20).Text)
                TxtTotStWtGm.Text = Val(TxtTotStWtGm.Text) + Val(LvItem.Items(I).SubItems(21).Text)
                TxtTotStWtTot.Text = Val(TxtTotStWtTot.Text) + Val(LvItem.Items(I).SubItems(19).Text)
                TxtStonePcs.Text = Val(TxtStonePcs.Text) + Val(LvItem.Items(I).SubItems(5).Text)
            End If
        Next

        ' A total of zero or less is shown as blank. Weights are rounded to two places and then
        ' shown with three, so 1.2345 becomes "1.230". The tax and the ct/gm totals keep their raw
        ' sums.
        If Val(TxtTotStWt.Text) > 0 Then
            TxtTotStWt.Text = Format(Val(Format(Val(TxtTotStWt.Text), "0.00")), "0.000")
        Else
            TxtTotStWt.Text = ""
        End If
        If Val(TxtStonePcs.Text) > 0 Then
            TxtStonePcs.Text = Format(Val(TxtStonePcs.Text), "0")
        Else
            TxtStonePcs.Text = ""
        End If
        If Val(TxtDiamondPcs.Text) > 0 Then
            TxtDiamondPcs.Text = Format(Val(TxtDiamondPcs.Text), "0")
        Else
            TxtDiamondPcs.Text = ""
        End If
        If Val(TxtTotDiaWt.Text) > 0 Then
            TxtTotDiaWt.Text = Format(Val(Format(Val(TxtTotDiaWt.Text), "0.00")), "0.000")
        Else
            TxtTotDiaWt.Text = ""
        End If
        If Val(TxtTotStAmt.Text) > 0 Then
            TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00")
        Else
            TxtTotStAmt.Text = ""
        End If
        If Val(TxtTotDiaAmt.Text) > 0 Then
            TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00")
        Else
            TxtTotDiaAmt.Text = ""
        End If
        ' For PURCHASE or EXCHANGE, wastage is taken off the net weight. For example, a net weight
        ' of 10, wastage of 0.5 and a rate of 100 give 950 before the other charges.
        If Trim(CboOnlineType.Text) = "PURCHASE" Or Trim(CboOnlineType.Text) = "EXCHANGE" Then
            TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            ' Tax is taken from the first sale amount, before any diamond or stone amounts are
            ' added, and then the diamond and stone taxes are added to it.
            TxtTax.Text = Format(Val(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
            ' The sale amount is then rebuilt with the diamond and stone amounts plus their taxes,
            ' and the total is that amount minus the tax.
            TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) - Val(TxtTax.Text)), "0.00")
        Else
            If UCase(Trim(ConSet.compcode)) = "SRR69" Or UCase(Trim(ConSet.compcode)) = "SRR70" Or UCase(Trim(ConSet.compcode)) = "SRR87" Or UCase(Trim(ConSet.compcode)) = "SRR88" Then
                ' In rate mode the weight-times-rate part is left out and only the charges, other
                ' amount and pieces-times-rate are used. The diamond and stone amounts enter net
                ' of their taxes.
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    ' Outside rate mode, wastage is added to the net weight before the rate is
                    ' applied, so 10 plus 0.5 at a rate of 100 gives 1050.
                    TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            Else
                ' For all other company codes, the same rate-mode and weight-based formulas as
                ' above are used.
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            End If
            ' In the non-purchase case, the tax is added on top of the sale amount rather than
            ' taken off it.
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) + Val(TxtTax.Text)), "0.00")
        End If
        LvItem = Nothing
    End Sub
End Class
