' Recomputes the form's summary boxes from two list views. Calc sums fixed subitem columns of
' LstAdd into the TxtTot boxes. It then splits LstSt rows into diamond and stone totals and
' combines them with the sale amount, tax, TCS, TDS and round-off into TxtTotal. Calc reads
' TxtTcsPer, TxtTdsPer and TxtRndOff, so those should hold their values before it runs, and it
' writes the form-level RndOffApplied and RndOffAmount. tot blanks the totals and balance boxes,
' and entering CmbParty passes it to BackColorSk with 1.
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    '------------------------calculation for Totals In Addition Listview
    Public Sub Calc()
        Dim j As Integer
        With LstAdd
            ' Each total is reset to 0 and accumulated as text, with Val reparsing it on every
            ' row. Val gives 0 for blank or non-numeric cells, so those add nothing. Every LstAdd
            ' row needs at least 67 subitems, or reading column 66 throws.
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
            For j = 0 To .Items.Count - 1
                TxtTotWeight.Text = Val(TxtTotWeight.Text) + Val(.Items(j).SubItems(4).Text)
                TxtTotPureWeight.Text = Val(TxtTotPureWeight.Text) + Val(.Items(j).SubItems(6).Text)
                TxtTotAmount.Text = Val(TxtTotAmount.Text) + Val(.Items(j).SubItems(15).Text)
                TxtTotPieces.Text = Val(TxtTotPieces.Text) + Val(.Items(j).SubItems(3).Text)
                txtTotMc.Text = Val(txtTotMc.Text) + Val(.Items(j).SubItems(9).Text)
                TxtTotOthers.Text = Val(TxtTotOthers.Text) + Val(.Items(j).SubItems(10).Text)
                TxtTotTax.Text = Val(TxtTotTax.Text) + Val(.Items(j).SubItems(14).Text)
                ' The TCS and TDS totals are never reformatted below, so they keep Val's raw text,
                ' for example "0" rather than blank.
                TxtTotTcs.Text = Val(TxtTotTcs.Text) + Val(.Items(j).SubItems(64).Text)
                TxtTotTds.Text = Val(TxtTotTds.Text) + Val(.Items(j).SubItems(66).Text)
                TxtTotAm.Text = Val(TxtTotAm.Text) + Val(.Items(j).SubItems(8).Text)
                TxtTotWastage.Text = Val(TxtTotWastage.Text) + Val(.Items(j).SubItems(16).Text)
            Next
            ' A zero total is shown blank instead of "0.00". For example, amounts 100.5 and 20
            ' give "120.50". Pieces get one decimal, while weights and wastage get three.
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
            For j = 0 To .Items.Count - 1
                ' Column 40 marks the row kind, so "d" or " D " counts as diamond after trimming
                ' and upper-casing. Any other value, blank included, counts as stone. Diamond rows
                ' read columns 45 to 47 and stone rows 48 to 50, so every row needs at least 51
                ' subitems.
                If UCase(Trim(.Items(j).SubItems(40).Text)) = "D" Then
                    TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(.Items(j).SubItems(4).Text)
                    TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(.Items(j).SubItems(15).Text)
                    TxtDiaTax.Text = Val(TxtDiaTax.Text) + Val(.Items(j).SubItems(14).Text)
                    TxtTotDiaWtCt.Text = Val(TxtTotDiaWtCt.Text) + Val(.Items(j).SubItems(46).Text)
                    TxtTotDiaWtGm.Text = Val(TxtTotDiaWtGm.Text) + Val(.Items(j).SubItems(47).Text)
                    TxtTotDiaWtTot.Text = Val(TxtTotDiaWtTot.Text) + Val(.Items(j).SubItems(45).Text)
                Else
                    TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(.Items(j).SubItems(4).Text)
                    TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(.Items(j).SubItems(15).Text)
                    TxtStnTax.Text = Val(TxtStnTax.Text) + Val(.Items(j).SubItems(14).Text)
                    TxtTotStWtCt.Text = Val(TxtTotStWtCt.Text) + Val(.Items(j).SubItems(49).Text)
                    TxtTotStWtGm.Text = Val(TxtTotStWtGm.Text) + Val(.Items(j).SubItems(50).Text)
                    TxtTotStWtTot.Text = Val(TxtTotStWtTot.Text) + Val(.Items(j).SubItems(48).Text)
                End If
            Next
            ' Only the two weights and two amounts are formatted here, and a sum of zero or less
            ' becomes blank. The tax and carat/gram totals keep their raw text.
            If Val(TxtTotStWt.Text) > 0 Then
                TxtTotStWt.Text = Format(Val(Format(Val(TxtTotStWt.Text), "0.000")), "0.000")
            Else
                TxtTotStWt.Text = ""
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                TxtTotDiaWt.Text = Format(Val(Format(Val(TxtTotDiaWt.Text), "0.000")), "0.000")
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
        End With
        ' Stone and diamond taxes are taken out of the amount and added to TxtTax on the next
        ' line. For example, sale 1000 plus diamond 200 and stone 100, with their taxes 10 and 5,
        ' gives 1285.
        TxtAmount.Text = Val(TxtSAmount) + Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text) - Val(Val(TxtDiaTax.Text) + Val(TxtStnTax.Text))
        ' With a sale tax of 50 and the taxes above, this gives 50 + 10 + 5 = 65.
        TxtTax.Text = Val(TxtSTax) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text)
        ' TCS is charged on amount plus tax, TDS on amount alone, both before round-off. For
        ' example, (1285 + 65) at 1% gives 13.50. When a percentage is 0, the box keeps whatever
        ' it held before.
        If Val(TxtTcsPer.Text) <> 0 Then TxtTcs.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text)) * Val(TxtTcsPer.Text) / 100, "0.00")
        If Val(TxtTdsPer.Text) <> 0 Then TxtTds.Text = Format(Val(Val(TxtAmount.Text)) * Val(TxtTdsPer.Text) / 100, "0.00")
        ' Round-off is added only after TCS and TDS, so neither includes it. With 0.50 this gives
        ' 1285.50, and the total is then 1285.50 + 65 + 13.50 = 1364.00 when TDS is 0.
        TxtAmount.Text = Format(Val(TxtAmount.Text) + Val(TxtRndOff.Text), "0.00")
        RndOffApplied = Val(TxtRndOff.Text) : RndOffAmount = TxtAmount.Text
        TxtTotal.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text)), "0.00")
    End Sub
    '-----------------for setting Controls to Blank
    Public Sub tot()
        ' Clears the LstAdd totals and the opening, current and balance boxes. The stone and
        ' diamond totals, TxtAmount and TxtTotal are left as they are.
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

    Private Sub CmbParty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
