' Works out the delivery challan's running totals and the current line's charges from the form's
' controls. Calc first sums the item list LstAdd into the total boxes. It then sums LstSt into
' separate diamond and stone totals. Finally it prices the line being edited from its weight or
' pieces, folding in the diamond and stone figures, tax, TCS, TDS and round-off. tot blanks the
' total, balance and opening fields, and CmbParty_Enter hands the combo to BackColorSk when it
' gains focus.
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

#Region "Calulation"
    ''' <summary>
    ''' Rebuilds every total from scratch on each call, so it can run after any add, edit or delete.
    ''' The textboxes serve as the accumulators, and Val parses them again on every pass.
    ''' </summary>
    Sub Calc()
        Dim i As Integer = 0
        With LstAdd
            TxtTotAmount.Text = 0
            TxtTotPieces.Text = 0
            TxtTotWeight.Text = 0
            TxtTotPureWeight.Text = 0
            txtTotMc.Text = 0
            TxtTotOthers.Text = 0
            TxtTotTax.Text = 0
            TxtTotTcs.Text = 0
            TxtTotTds.Text = 0
            TxtTotAm.Text = 0
            TxtTotWastage.Text = 0
            ' Column indexes are fixed positions in the list rows: 3 is pieces, 4 weight, 6 pure
            ' weight, 8 and 9 to 10 charges, 14 tax, 15 amount, 16 wastage, and 64 and 66 TCS and
            ' TDS. A row with too few subitems throws here.
            For i = 0 To .Items.Count - 1
                TxtTotWeight.Text = Val(TxtTotWeight.Text) + Val(.Items(i).SubItems(4).Text)
                TxtTotPureWeight.Text = Val(TxtTotPureWeight.Text) + Val(.Items(i).SubItems(6).Text)
                TxtTotAmount.Text = Val(TxtTotAmount.Text) + Val(.Items(i).SubItems(15).Text)
                TxtTotPieces.Text = Val(TxtTotPieces.Text) + Val(.Items(i).SubItems(3).Text)
                txtTotMc.Text = Val(txtTotMc.Text) + Val(.Items(i).SubItems(9).Text)
                TxtTotOthers.Text = Val(TxtTotOthers.Text) + Val(.Items(i).SubItems(10).Text)
                TxtTotTax.Text = Val(TxtTotTax.Text) + Val(.Items(i).SubItems(14).Text)
                TxtTotTcs.Text = Val(TxtTotTcs.Text) + Val(.Items(i).SubItems(64).Text)
                TxtTotTds.Text = Val(TxtTotTds.Text) + Val(.Items(i).SubItems(66).Text)
                TxtTotAm.Text = Val(TxtTotAm.Text) + Val(.Items(i).SubItems(8).Text)

                TxtTotWastage.Text = Val(TxtTotWastage.Text) + Val(.Items(i).SubItems(16).Text)
            Next
            ' A zero total is shown as an empty string rather than 0.00. Later code reads these
            ' boxes with Val, and Val("") gives 0, so the blank still counts as zero.
            TxtTotAmount.Text = IIf(Val(TxtTotAmount.Text) = 0, "", Format(Val(TxtTotAmount.Text), "0.00"))
            TxtTotWeight.Text = IIf(Val(TxtTotWeight.Text) = 0, "", Format(Val(TxtTotWeight.Text), "0.000"))
            TxtTotPureWeight.Text = IIf(Val(TxtTotPureWeight.Text) = 0, "", Format(Val(TxtTotPureWeight.Text), "0.000"))
            TxtTotPieces.Text = IIf(Val(TxtTotPieces.Text) = 0, "", Format(Val(TxtTotPieces.Text), "0.0"))
            txtTotMc.Text = IIf(Val(txtTotMc.Text) = 0, "", Format(Val(txtTotMc.Text), "0.00"))
            TxtTotOthers.Text = IIf(Val(TxtTotOthers.Text) = 0, "", Format(Val(TxtTotOthers.Text), "0.00"))
            TxtTotAm.Text = IIf(Val(TxtTotAm.Text) = 0, "", Format(Val(TxtTotAm.Text), "0.00"))
            TxtTotTax.Text = IIf(Val(TxtTotTax.Text) = 0, "", Format(Val(TxtTotTax.Text), "0.00"))
            TxtTotWastage.Text = IIf(Val(TxtTotWastage.Text) = 0, "", Format(Val(TxtTotWastage.Text), "0.000"))
        End With
        With LstSt
            TxtTotStAmt.Text = 0 : TxtTotDiaAmt.Text = 0
            TxtTotDiaWt.Text = 0 : TxtTotStWt.Text = 0
            TxtStnTax.Text = 0 : TxtDiaTax.Text = 0
            TxtTotDiaWtTot.Text = 0 : TxtTotDiaWtCt.Text = 0 : TxtTotDiaWtGm.Text = 0
            TxtTotStWtTot.Text = 0 : TxtTotStWtCt.Text = 0 : TxtTotStWtGm.Text = 0

            For i = 0 To .Items.Count - 1
                ' The match on "D" ignores case and spaces. Any other value, including a blank, is
                ' added to the stone totals instead.
                If UCase(Trim(.Items(i).SubItems(40).Text)) = "D" Then
                    TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(.Items(i).SubItems(4).Text)
                    TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(.Items(i).SubItems(15).Text)
                    TxtDiaTax.Text = Val(TxtDiaTax.Text) + Val(.Items(i).SubItems(14).Text)
                    TxtTotDiaWtCt.Text = Val(TxtTotDiaWtCt.Text) + Val(.Items(i).SubItems(46).Text)
                    TxtTotDiaWtGm.Text = Val(TxtTotDiaWtGm.Text) + Val(.Items(i).SubItems(47).Text)
                    TxtTotDiaWtTot.Text = Val(TxtTotDiaWtTot.Text) + Val(.Items(i).SubItems(45).Text)
                Else
                    TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(.Items(i).SubItems(4).Text)
                    TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(.Items(i).SubItems(15).Text)
                    TxtStnTax.Text = Val(TxtStnTax.Text) + Val(.Items(i).SubItems(14).Text)
                    TxtTotStWtCt.Text = Val(TxtTotStWtCt.Text) + Val(.Items(i).SubItems(49).Text)
                    TxtTotStWtGm.Text = Val(TxtTotStWtGm.Text) + Val(.Items(i).SubItems(50).Text)
                    TxtTotStWtTot.Text = Val(TxtTotStWtTot.Text) + Val(.Items(i).SubItems(48).Text)
                End If
            Next
            ' Weight totals are rounded to three decimals. A non-positive total is blanked.
            If Val(TxtTotStWt.Text) > 0 Then TxtTotStWt.Text = Format(Val(Format(Val(TxtTotStWt.Text), "0.000")), "0.000") Else TxtTotStWt.Text = ""
            If Val(TxtTotDiaWt.Text) > 0 Then TxtTotDiaWt.Text = Format(Val(Format(Val(TxtTotDiaWt.Text), "0.000")), "0.000") Else TxtTotDiaWt.Text = ""
            If Val(TxtTotStAmt.Text) > 0 Then TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00") Else TxtTotStAmt.Text = ""
            If Val(TxtTotDiaAmt.Text) > 0 Then TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00") Else TxtTotDiaAmt.Text = ""

        End With
        ' The first pass prices by pieces only when weight is zero and pieces are not zero;
        ' otherwise it prices by pure weight. This amount leaves out diamonds and stones so that
        ' the percentage tax is charged on the metal and charges alone.
        If Val(TxtWeight.Text) = 0 And Val(TxtPieces.Text) <> 0 Then
            TxtAmount.Text = Format((Val(Val(Val(TxtPieces.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(TxtOthers.Text)), "0.00")
        Else
            TxtAmount.Text = Format((Val(Val(Val(TxtPureWeight.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(TxtOthers.Text)), "0.00")
        End If
        ' Diamond and stone tax is added as already summed, not as a percentage. Example: amount
        ' 50550.00 at 3% gives 1516.50; with diamond tax 300 the result is 1816.50.
        TxtTax.Text = Format(Val(Val(Val(Val(TxtAmount.Text) * Val(TxtTaxPer.Text)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.00")
        If Val(TxtWeight.Text) = 0 And Val(TxtPieces.Text) <> 0 Then
            ' The amount is recomputed to include diamond and stone amounts net of their tax,
            ' because that tax already sits in TxtTax. Example: a diamond amount of 10000 with tax
            ' 300 adds 9700.
            TxtAmount.Text = Format(Val(Val(Val(Val(TxtPieces.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOthers.Text), "0.00")
        Else
            TxtAmount.Text = Format(Val(Val(Val(Val(TxtPureWeight.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOthers.Text), "0.00")
        End If
        ' TCS is charged on amount plus tax, and TDS on amount alone, both before round-off. When
        ' the rate is zero, the existing box text is left unchanged.
        If Val(TxtTcsPer.Text) <> 0 Then TxtTcs.Text = Format((Val(Val(TxtAmount.Text) + Val(TxtTax.Text)) * Val(TxtTcsPer.Text)) / 100, "0.00")
        If Val(TxtTdsPer.Text) <> 0 Then TxtTds.Text = Format(((Val(Val(TxtAmount.Text))) * Val(TxtTdsPer.Text)) / 100, "0.00")
        TxtAmount.Text = Format(Val(TxtAmount.Text) + Val(TxtRndOff.Text), "0.00")
        ' Records the applied round-off and the rounded amount in form-level fields.
        RndOffApplied = Val(TxtRndOff.Text) : RndOffAmount = TxtAmount.Text
        ' Adds TDS to the total in the same way as TCS.
        TxtTotal.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text)), "0.00")
    End Sub

#End Region

    ''' <summary>
    ''' Blanks the total, balance, current and opening boxes with empty strings, which Val reads as
    ''' zero.
    ''' </summary>
    Sub tot()
        TxtOPWt.Text = ""

        TxtTotAmount.Text = ""
        TxtTotAm.Text = ""
        TxtTotTax.Text = ""
        TxtTotTcs.Text = ""
        TxtTotTds.Text = ""
        TxtTotCAmount.Text = ""
        txtTotMc.Text = ""
        TxtTotOthers.Text = ""
        TxtTotPieces.Text = ""
        TxtTotPureWeight.Text = ""
        TxtTotWeight.Text = ""
        TxtTotWastage.Text = ""

        TxtBalamount.Text = ""
        TxtBalWeight.Text = ""
        TxtCurAmount.Text = ""
        TxtCurRate.Text = ""
        TxtCurWeight.Text = ""

        TxtOpWeight.Text = ""
        TxtOpAmt.Text = ""
        TxtCalcAmt.Text = ""
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
