' Totals up the estimate's line grids into the form's summary text boxes, then works out the net
' estimate and whether money is to be received or paid. Rows of MsfSA whose column 46 flag is "I"
' go into the sale totals and all its other rows go into the purchase totals; every MsfSR row goes
' into the SR totals; every MsfPU row is added on top of the purchase totals using its own column
' layout. The text boxes themselves serve as running accumulators, so calc1 clears them first,
' sums every grid, and only then formats them.
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no input besides the grids and can be rerun at any time, because every total and
    ''' result box it writes is reset before it is rebuilt.
    ''' </summary>
    Private Sub calc1()
        Dim K As Integer = 0
        TxtEstSAmount.Text = ""
        TxtEstSNetAmount.Text = ""
        TxtEstPAmount.Text = ""
        TxtEstPNetAmount.Text = ""
        TxtEstSRAmount.Text = ""

        ' Sale and SR totals start at 0 while the purchase boxes start blank; both work as a zero
        ' seed because Val("") returns 0.
        TxtTSalTotal.Text = 0
        TxtTSalTax.Text = 0
        TxtTSalAmt.Text = 0
        TxtTSalPcs.Text = 0
        TxtTSalGrsWt.Text = 0
        TxtTSalNetWt.Text = 0
        TxtSalAmtWODiaSt.Text = 0
        TxtTSalStWt.Text = 0
        TxtTSalStAmt.Text = 0
        TxtTSalDiaWt.Text = 0
        TxtTSalDiaAmt.Text = 0

        TxtTSalTotalSR.Text = 0
        TxtTSalTaxSR.Text = 0
        TxtTSalAmtSR.Text = 0
        TxtTSalPcsSR.Text = 0
        TxtTSalGrsWtSR.Text = 0
        TxtTSalNetWtSR.Text = 0
        TxtSalAmtWODiaStSr.Text = 0
        TxtTSalStWtSR.Text = 0
        TxtTSalStAmtSR.Text = 0
        TxtTSalDiaWtSR.Text = 0
        TxtTSalDiaAmtSR.Text = 0

        TxtPurGrsWt.Text = ""
        TxtPurNetWt.Text = ""
        TxtPurPcs.Text = ""
        TxtPurAmt.Text = ""
        TxtPurTax.Text = ""
        TxtPurTotal.Text = ""
        TxtPurStAmt.Text = ""
        TxtPurDiaAmt.Text = ""
        TxtPurDiaWt.Text = ""
        TxtPurStWt.Text = ""
        TxtPurAmtWODiaSt.Text = ""
        ' Looping from 1 leaves row 0 out of every sum; the same holds for the MsfSR and MsfPU
        ' loops below.
        With MsfSA
            For K = 1 To .Rows.Count - 1
                ' Appending "" turns an empty cell into a string before Trim/UCase; the "I" test
                ' ignores case and spaces, and any other value, blank included, sends the row to
                ' the purchase side.
                If UCase(Trim(.Item(K, 46) & "")) = "I" Then
                    ' Each total is read back with Val, increased by the cell value, and written
                    ' again, so the box holds the running sum until the formatting pass.
                    TxtTSalTotal.Text = Val(TxtTSalTotal.Text) + Val(.Item(K, 39) & "")
                    TxtTSalTax.Text = Val(TxtTSalTax.Text) + Val(.Item(K, 38) & "")
                    TxtTSalAmt.Text = Val(TxtTSalAmt.Text) + Val(.Item(K, 36) & "")
                    TxtTSalGrsWt.Text = Val(TxtTSalGrsWt.Text) + Val(.Item(K, 3) & "")
                    TxtTSalNetWt.Text = Val(TxtTSalNetWt.Text) + Val(.Item(K, 5) & "")
                    TxtTSalPcs.Text = Val(TxtTSalPcs.Text) + Val(.Item(K, 6) & "")
                    ' Adds the row amount (column 36) less its stone amount (32) and diamond
                    ' amount (33); for example 10000 - (1500 + 2500) adds 6000.
                    TxtSalAmtWODiaSt.Text = Val(TxtSalAmtWODiaSt.Text) + (Val(.Item(K, 36) & "") - Val(Val(.Item(K, 32) & "") + Val(.Item(K, 33) & "")))
                    TxtTSalStWt.Text = Val(TxtTSalStWt.Text) + Val(.Item(K, 30) & "")
                    TxtTSalDiaWt.Text = Val(TxtTSalDiaWt.Text) + Val(.Item(K, 31) & "")
                    TxtTSalStAmt.Text = Val(TxtTSalStAmt.Text) + Val(.Item(K, 32) & "")
                    TxtTSalDiaAmt.Text = Val(TxtTSalDiaAmt.Text) + Val(.Item(K, 33) & "")
                Else
                    ' Rows without the "I" flag build the purchase totals, which the MsfPU loop
                    ' keeps adding to.
                    TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(.Item(K, 39) & "")
                    TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Item(K, 38) & "")
                    TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(.Item(K, 36) & "")
                    TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Item(K, 3) & "")
                    TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Item(K, 5) & "")
                    TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Item(K, 6) & "")
                    TxtPurAmtWODiaSt.Text = Val(TxtPurAmtWODiaSt.Text) + (Val(.Item(K, 36) & "") - Val(Val(.Item(K, 32) & "") + Val(.Item(K, 33) & "")))
                    TxtPurStWt.Text = Val(TxtPurStWt.Text) + Val(.Item(K, 30) & "")
                    TxtPurDiaWt.Text = Val(TxtPurDiaWt.Text) + Val(.Item(K, 31) & "")
                    TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Item(K, 32) & "")
                    TxtPurDiaAmt.Text = Val(TxtPurDiaAmt.Text) + Val(.Item(K, 33) & "")
                End If
            Next
        End With
        ' MsfSR uses the same column positions as MsfSA but has no flag test, so every row counts
        ' toward the SR totals.
        With MsfSR
            For K = 1 To .Rows.Count - 1
                TxtTSalTotalSR.Text = Val(TxtTSalTotalSR.Text) + Val(.Item(K, 39) & "")
                TxtTSalTaxSR.Text = Val(TxtTSalTaxSR.Text) + Val(.Item(K, 38) & "")
                TxtTSalAmtSR.Text = Val(TxtTSalAmtSR.Text) + Val(.Item(K, 36) & "")
                TxtTSalGrsWtSR.Text = Val(TxtTSalGrsWtSR.Text) + Val(.Item(K, 3) & "")
                TxtTSalNetWtSR.Text = Val(TxtTSalNetWtSR.Text) + Val(.Item(K, 5) & "")
                TxtTSalPcsSR.Text = Val(TxtTSalPcsSR.Text) + Val(.Item(K, 6) & "")
                TxtSalAmtWODiaStSr.Text = Val(TxtSalAmtWODiaStSr.Text) + (Val(.Item(K, 36) & "") - Val(Val(.Item(K, 32) & "") + Val(.Item(K, 33) & "")))
                TxtTSalStWtSR.Text = Val(TxtTSalStWtSR.Text) + Val(.Item(K, 30) & "")
                TxtTSalDiaWtSR.Text = Val(TxtTSalDiaWtSR.Text) + Val(.Item(K, 31) & "")
                TxtTSalStAmtSR.Text = Val(TxtTSalStAmtSR.Text) + Val(.Item(K, 32) & "")
                TxtTSalDiaAmtSR.Text = Val(TxtTSalDiaAmtSR.Text) + Val(.Item(K, 33) & "")
            Next
        End With
        ' MsfPU has its own layout: 16 total, 15 tax, 14 amount, 6 gross weight, 11 net weight, 5
        ' pieces, 12 stone amount; it adds no stone weight, diamond weight or diamond amount.
        With MsfPU
            For K = 1 To .Rows.Count - 1
                TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(.Item(K, 16) & "")
                TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Item(K, 15) & "")
                TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(.Item(K, 14) & "")
                TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Item(K, 6) & "")
                TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Item(K, 11) & "")
                TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Item(K, 5) & "")
                ' Only the stone amount (column 12) is taken off here, since this grid supplies no
                ' diamond amount.
                TxtPurAmtWODiaSt.Text = Val(TxtPurAmtWODiaSt.Text) + (Val(.Item(K, 14) & "") - Val(.Item(K, 12) & ""))
                TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Item(K, 12) & "")
            Next
        End With
        ' Formatting runs only after all three loops because the loops reread these boxes as plain
        ' numbers; a zero total shows blank, weights get three decimals, pieces none, and money
        ' two.
        If Val(TxtTSalGrsWt.Text) <> 0 Then TxtTSalGrsWt.Text = Format(Val(TxtTSalGrsWt.Text), "0.000") Else TxtTSalGrsWt.Text = ""
        If Val(TxtTSalNetWt.Text) <> 0 Then TxtTSalNetWt.Text = Format(Val(TxtTSalNetWt.Text), "0.000") Else TxtTSalNetWt.Text = ""
        If Val(TxtTSalPcs.Text) <> 0 Then TxtTSalPcs.Text = Format(Val(TxtTSalPcs.Text), "0") Else TxtTSalPcs.Text = ""
        If Val(TxtTSalStWt.Text) <> 0 Then TxtTSalStWt.Text = Format(Val(TxtTSalStWt.Text), "0.000") Else TxtTSalStWt.Text = ""
        If Val(TxtTSalDiaWt.Text) <> 0 Then TxtTSalDiaWt.Text = Format(Val(TxtTSalDiaWt.Text), "0.000") Else TxtTSalDiaWt.Text = ""
        If Val(TxtTSalStAmt.Text) <> 0 Then TxtTSalStAmt.Text = Format(Val(TxtTSalStAmt.Text), "0.00") Else TxtTSalStAmt.Text = ""
        If Val(TxtTSalDiaAmt.Text) <> 0 Then TxtTSalDiaAmt.Text = Format(Val(TxtTSalDiaAmt.Text), "0.00") Else TxtTSalDiaAmt.Text = ""
        If Val(TxtTSalAmt.Text) <> 0 Then TxtTSalAmt.Text = Format(Val(TxtTSalAmt.Text), "0.00") Else TxtTSalAmt.Text = ""
        If Val(TxtTSalTax.Text) <> 0 Then TxtTSalTax.Text = Format(Val(TxtTSalTax.Text), "0.00") Else TxtTSalTax.Text = ""
        If Val(TxtTSalTotal.Text) <> 0 Then TxtTSalTotal.Text = Format(Val(TxtTSalTotal.Text), "0.00") Else TxtTSalTotal.Text = ""

        If Val(TxtTSalGrsWtSR.Text) <> 0 Then TxtTSalGrsWtSR.Text = Format(Val(TxtTSalGrsWtSR.Text), "0.000") Else TxtTSalGrsWtSR.Text = ""
        If Val(TxtTSalNetWtSR.Text) <> 0 Then TxtTSalNetWtSR.Text = Format(Val(TxtTSalNetWtSR.Text), "0.000") Else TxtTSalNetWtSR.Text = ""
        If Val(TxtTSalPcsSR.Text) <> 0 Then TxtTSalPcsSR.Text = Format(Val(TxtTSalPcsSR.Text), "0") Else TxtTSalPcsSR.Text = ""
        If Val(TxtTSalStWtSR.Text) <> 0 Then TxtTSalStWtSR.Text = Format(Val(TxtTSalStWtSR.Text), "0.000") Else TxtTSalStWtSR.Text = ""
        If Val(TxtTSalDiaWtSR.Text) <> 0 Then TxtTSalDiaWtSR.Text = Format(Val(TxtTSalDiaWtSR.Text), "0.000") Else TxtTSalDiaWtSR.Text = ""
        If Val(TxtTSalStAmtSR.Text) <> 0 Then TxtTSalStAmtSR.Text = Format(Val(TxtTSalStAmtSR.Text), "0.00") Else TxtTSalStAmtSR.Text = ""
        If Val(TxtTSalDiaAmtSR.Text) <> 0 Then TxtTSalDiaAmtSR.Text = Format(Val(TxtTSalDiaAmtSR.Text), "0.00") Else TxtTSalDiaAmtSR.Text = ""
        If Val(TxtTSalAmtSR.Text) <> 0 Then TxtTSalAmtSR.Text = Format(Val(TxtTSalAmtSR.Text), "0.00") Else TxtTSalAmtSR.Text = ""
        If Val(TxtTSalTaxSR.Text) <> 0 Then TxtTSalTaxSR.Text = Format(Val(TxtTSalTaxSR.Text), "0.00") Else TxtTSalTaxSR.Text = ""
        If Val(TxtTSalTotalSR.Text) <> 0 Then TxtTSalTotalSR.Text = Format(Val(TxtTSalTotalSR.Text), "0.00") Else TxtTSalTotalSR.Text = ""

        If Val(TxtPurGrsWt.Text) <> 0 Then TxtPurGrsWt.Text = Format(Val(TxtPurGrsWt.Text), "0.000") Else TxtPurGrsWt.Text = ""
        If Val(TxtPurNetWt.Text) <> 0 Then TxtPurNetWt.Text = Format(Val(TxtPurNetWt.Text), "0.000") Else TxtPurNetWt.Text = ""
        If Val(TxtPurPcs.Text) <> 0 Then TxtPurPcs.Text = Format(Val(TxtPurPcs.Text), "0") Else TxtPurPcs.Text = ""
        If Val(TxtPurStWt.Text) <> 0 Then TxtPurStWt.Text = Format(Val(TxtPurStWt.Text), "0.000") Else TxtPurStWt.Text = ""
        If Val(TxtPurDiaWt.Text) <> 0 Then TxtPurDiaWt.Text = Format(Val(TxtPurDiaWt.Text), "0.000") Else TxtPurDiaWt.Text = ""
        If Val(TxtPurStAmt.Text) <> 0 Then TxtPurStAmt.Text = Format(Val(TxtPurStAmt.Text), "0.00") Else TxtPurStAmt.Text = ""
        If Val(TxtPurDiaAmt.Text) <> 0 Then TxtPurDiaAmt.Text = Format(Val(TxtPurDiaAmt.Text), "0.00") Else TxtPurDiaAmt.Text = ""
        If Val(TxtPurAmt.Text) <> 0 Then TxtPurAmt.Text = Format(Val(TxtPurAmt.Text), "0.00") Else TxtPurAmt.Text = ""
        If Val(TxtPurTax.Text) <> 0 Then TxtPurTax.Text = Format(Val(TxtPurTax.Text), "0.00") Else TxtPurTax.Text = ""
        If Val(TxtPurTotal.Text) <> 0 Then TxtPurTotal.Text = Format(Val(TxtPurTotal.Text), "0.00") Else TxtPurTotal.Text = ""

        If Val(TxtSalAmtWODiaSt.Text) <> 0 Then TxtSalAmtWODiaSt.Text = Format(Val(TxtSalAmtWODiaSt.Text), "0.00") Else TxtSalAmtWODiaSt.Text = ""
        If Val(TxtSalAmtWODiaStSr.Text) <> 0 Then TxtSalAmtWODiaStSr.Text = Format(Val(TxtSalAmtWODiaStSr.Text), "0.00") Else TxtSalAmtWODiaStSr.Text = ""
        If Val(TxtPurAmtWODiaSt.Text) <> 0 Then TxtPurAmtWODiaSt.Text = Format(Val(TxtPurAmtWODiaSt.Text), "0.00") Else TxtPurAmtWODiaSt.Text = ""

        TxtEstTotal.Text = ""
        ' Net estimate is sale total minus purchase total plus SR total; blank boxes read as 0, so
        ' 50000 - (12000 + 3000) gives 35000.
        TxtEstTotal.Text = Val(TxtTSalTotal.Text) - (Val(TxtPurTotal.Text) + Val(TxtTSalTotalSR.Text))
        If Val(TxtEstTotal.Text) <> 0 Then TxtEstTotal.Text = Format(Val(TxtEstTotal.Text), "0.00") Else TxtEstTotal.Text = ""


        ' Both boxes are cleared so that after the test below only one of them holds a figure.
        TxtRecAmount.Text = ""
        TxtPayAmount.Text = ""
        ' Each total is rounded to a whole number with format "0" and then shown with two
        ' decimals, so 1234.56 becomes "1235" and then "1235.00"; the gross and net boxes receive
        ' the same value.
        TxtEstSAmount.Text = Format(Val(Format(Val(TxtTSalTotal.Text), "0")), "0.00")
        TxtEstSNetAmount.Text = Format(Val(Format(Val(TxtTSalTotal.Text), "0")), "0.00")
        TxtEstSRAmount.Text = Format(Val(Format(Val(TxtTSalTotalSR.Text), "0")), "0.00")
        TxtEstPAmount.Text = Format(Val(Format(Val(TxtPurTotal.Text), "0")), "0.00")
        TxtEstPNetAmount.Text = Format(Val(Format(Val(TxtPurTotal.Text), "0")), "0.00")
        ' Uses the rounded figures; a positive difference goes to the receive box, otherwise its
        ' sign is flipped into the pay box, so 1000 - (700 + 500) = -200 shows 200.00 to pay and
        ' an exact zero shows 0.00 to pay.
        If Val(TxtEstSNetAmount.Text) - (Val(TxtEstPNetAmount.Text) + Val(TxtEstSRAmount.Text)) > 0 Then TxtRecAmount.Text = Format(Val(TxtEstSNetAmount.Text) - (Val(TxtEstPNetAmount.Text) + Val(TxtEstSRAmount.Text)), "0.00") Else TxtPayAmount.Text = Format((Val(TxtEstSNetAmount.Text) - (Val(TxtEstPNetAmount.Text) + Val(TxtEstSRAmount.Text))) * -1, "0.00")

    End Sub
End Class
