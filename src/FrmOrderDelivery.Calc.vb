' Recomputes the stone totals and the sale amount, tax and grand total of the delivery line,
' writing every result into the form's text boxes. It first decides rate mode from the chosen
' subproduct and from a matching HmMcWastage row for the FIXWASTAGE customer. Next it sums the
' diamond and stone rows of LstSt into the total boxes. Last it prices the line from net weight,
' Wastage, rate, HM, Mc, the other amount and the per-piece charge, and its formula depends on
' transaction type and rate mode. Combo codes are read as the number after the backtick in the
' combo text.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrRateMode is cleared on each call, so only the lookups below can set it. The method may
    ''' exit before any total is touched.
    ''' </summary>
    Private Sub Calc()
        StrRateMode = False
        Dim sumamt As Integer
        Dim rs As SqlDataReader
        Dim cuscode As Double
        ' The code after the backtick becomes the number, so "Ring `42" gives 42. With no
        ' backtick, InStr gives 0 and Mid passes the whole text, and Val("Ring 42") is 0.
        rs = SKDATA("Select * from SubProduct with (nolock) where isnull(SalCal,'')='R' and Subcode=" _
          & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))), MainCon)
        ' A subproduct whose SalCal is 'R' is priced in rate mode.
        If rs.Read = True Then StrRateMode = True
        cuscode = 0
        ' The code of the FIXWASTAGE customer keys both wastage lookups. If no such row exists,
        ' cuscode stays 0 and the lookups run with 0.
        rs = SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
        If rs.Read = True Then
            If Not rs!CusCode Is DBNull.Value Then cuscode = Val(rs!cuscode)
            ' A row that exists with a null or zero code stops the whole calculation with a
            ' message, and the totals from earlier calls stay on screen.
            If Val(cuscode) = 0 Then
                MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                Exit Sub
            End If
        End If

        ' The setting chooses whether the wastage row matches on subproduct or on product. Both
        ' queries also match size and tag type, need a nonzero Rate, skip rows with de='Y', and
        ' need a net weight inside FromWeight to ToWeight.
        If SubProductWiseWastage = True Then
            ' The net weight goes in with three decimals, so 12.5 becomes 12.500. BETWEEN includes
            ' both bounds.
            rs = SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and isnull(Rate,0)<>0 and cuscode=" & Val(cuscode) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight " & _
            "and subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and sizecode=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & " and isnull(tagtype,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))), MainCon)
            ' Any matching row turns rate mode on, and none of its columns are read here.
            If rs.Read = True Then
                StrRateMode = True
            End If
        Else
            rs = SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and isnull(Rate,0)<>0 and cuscode=" & Val(cuscode) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight " & _
            "and Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " and sizecode=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & " and isnull(tagtype,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))), MainCon)
            If rs.Read = True Then
                StrRateMode = True
            End If
        End If

        sumamt = 0
        Dim mylistview As ListView
        mylistview = Me.LstSt
        ' Every total box is reset before the loop, because the loop adds to the text already
        ' there. Without the reset, repeated calls would keep piling up.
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
        ' Column 14 holds the row kind: 'D', trimmed and in any case, is diamond, and anything
        ' else, blank included, is stone. Both branches read weight from column 6, amount from 18,
        ' tax from 17, carat from 20, gram from 21, total weight from 19 and pieces from 5.
        For I = 0 To mylistview.Items.Count - 1
            If UCase(Trim(mylistview.Items(I).SubItems(14).Text)) = "D" Then
                TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(mylistview.Items(I).SubItems(6).Text)
                TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(mylistview.Items(I).SubItems(18).Text)
                TxtDiaTax.Text = Val(TxtDiaTax.Text) + Val(mylistview.Items(I).SubItems(17).Text)
                TxtTotDiaWtCt.Text = Val(TxtTotDiaWtCt.Text) + Val(mylistview.Items(I).SubItems(20).Text)
                TxtTotDiaWtGm.Text = Val(TxtTotDiaWtGm.Text) + Val(mylistview.Items(I).SubItems(21).Text)
                TxtTotDiaWtTot.Text = Val(TxtTotDiaWtTot.Text) + Val(mylistview.Items(I).SubItems(19).Text)
                TxtDiamondPcs.Text = Val(TxtDiamondPcs.Text) + Val(mylistview.Items(I).SubItems(5).Text)
            Else
                TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(mylistview.Items(I).SubItems(6).Text)
                TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(mylistview.Items(I).SubItems(18).Text)
                TxtStnTax.Text = Val(TxtStnTax.Text) + Val(mylistview.Items(I).SubItems(17).Text)
                TxtTotStWtCt.Text = Val(TxtTotStWtCt.Text) + Val(mylistview.Items(I).SubItems(20).Text)
                TxtTotStWtGm.Text = Val(TxtTotStWtGm.Text) + Val(mylistview.Items(I).SubItems(21).Text)
                TxtTotStWtTot.Text = Val(TxtTotStWtTot.Text) + Val(mylistview.Items(I).SubItems(19).Text)
                TxtStonePcs.Text = Val(TxtStonePcs.Text) + Val(mylistview.Items(I).SubItems(5).Text)
            End If
        Next
        ' A weight is rounded to two decimals and then shown with three, so 1.236 becomes 1.24 and
        ' then "1.240". A total of zero or less is blanked.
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

        If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
            ' The first pass prices the metal only: (net weight minus wastage) times rate, plus
            ' HM, Mc, other and pieces times RateId. The tax is Tax percent of that, rounded to
            ' one decimal, plus diamond and stone tax. For net 10, wastage 0.5, rate 100 and Tax
            ' 3, this gives 950 and 28.5.
            TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
            ' The second pass adds the diamond and stone amounts together with their tax. The
            ' grand total then takes off the tax found above, so 950 gives 921.50 when there are
            ' no stones.
            TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) - Val(TxtTax.Text)), "0.00")
        Else
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                ' In rate mode weight times rate is left out. The first pass then prices only HM,
                ' Mc, other and the per-piece charge, and the second adds diamond and stone
                ' amounts net of their tax.
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    ' Outside rate mode wastage is added to net weight, so 10 plus 0.5 at rate 100
                    ' gives 1050 before charges.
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
            ' For these transaction types the tax is added to the sale amount, which is the
            ' opposite of the purchase and exchange total above.
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) + Val(TxtTax.Text)), "0.00")
        End If
        mylistview = Nothing
    End Sub
End Class
