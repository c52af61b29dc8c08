' Recomputes the summary totals on the order-delivery form from three grids and then derives an
' overall balance. MsfSA rows whose column 46 reads "I" add into the TxtTSal boxes, and its other
' rows add into the TxtPur boxes. Every MsfSR row adds into the TxtTSal…SR boxes, and every MsfPU
' row also adds into the TxtPur boxes, using its own column layout. Each TextBox's Text serves as
' its own running total, so all boxes are reset first, filled by the grid loops, then formatted.
' The txtEst, txtRecAmount and txtPayAmount boxes are finally built from those formatted totals.
Partial Public Class FrmOrderDelivery
    Inherits Form

    ''' <summary>
    ''' Safe to call repeatedly, since every total is reset before summing. Later steps read earlier
    ''' boxes back through Val, so the order reset, sum, format, balance must be kept.
    ''' </summary>
    Private Sub calc1()
        Dim iCntr As Integer
        ' These estimate boxes are refilled near the end from the rounded totals.
        txtEstSAmount.Text = ""
        txtEstSNetAmount.Text = ""
        txtEstPAmount.Text = ""
        txtEstPNetAmount.Text = ""
        txtEstSRAmount.Text = ""

        ' Assigning an Integer stores "0" in the box. The TxtPur boxes below start at "" instead,
        ' but Val("") is also 0, so both groups begin summing from zero.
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


        ' This group is fed only by MsfSR.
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


        ' The TxtPur boxes are fed by two loops: MsfSA rows not marked "I", and then all MsfPU
        ' rows. They must not be reset between those loops, or the MsfSA part would be lost.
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


        With MsfSA

            ' Row 0 is skipped. With one row or fewer, the loop does not run and the boxes keep
            ' their reset values. Each step parses the box with Val, adds the cell, and writes the
            ' sum back as a string. Appending "" turns a Nothing cell into "", which Val reads as
            ' 0.
            For iCntr = 1 To .Rows.Count - 1
                ' The flag is trimmed and upper-cased, so " i" also matches. Any other value,
                ' including an empty cell, sends the row to the Else branch.
                If UCase(Trim(.Item(iCntr, 46) & "")) = "I" Then

                    TxtTSalTotal.Text = Val(TxtTSalTotal.Text) + Val(.Item(iCntr, 39) & "")
                    TxtTSalTax.Text = Val(TxtTSalTax.Text) + Val(.Item(iCntr, 38) & "")
                    TxtTSalAmt.Text = Val(TxtTSalAmt.Text) + Val(.Item(iCntr, 36) & "")
                    TxtTSalGrsWt.Text = Val(TxtTSalGrsWt.Text) + Val(.Item(iCntr, 3) & "")
                    TxtTSalNetWt.Text = Val(TxtTSalNetWt.Text) + Val(.Item(iCntr, 5) & "")
                    TxtTSalPcs.Text = Val(TxtTSalPcs.Text) + Val(.Item(iCntr, 6) & "")
                    ' Adds column 36 less columns 32 and 33 to the total. For example, 1000 − (150
                    ' + 250) adds 600.
                    TxtSalAmtWODiaSt.Text = Val(TxtSalAmtWODiaSt.Text) + (Val(.Item(iCntr, 36) & "") - Val(Val(.Item(iCntr, 32) & "") + Val(.Item(iCntr, 33) & "")))

                    TxtTSalStWt.Text = Val(TxtTSalStWt.Text) + Val(.Item(iCntr, 30) & "")
                    TxtTSalDiaWt.Text = Val(TxtTSalDiaWt.Text) + Val(.Item(iCntr, 31) & "")

                    TxtTSalStAmt.Text = Val(TxtTSalStAmt.Text) + Val(.Item(iCntr, 32) & "")
                    TxtTSalDiaAmt.Text = Val(TxtTSalDiaAmt.Text) + Val(.Item(iCntr, 33) & "")
                Else
                    ' Same MsfSA column layout as the branch above, but the sums go into the
                    ' TxtPur group.
                    TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(.Item(iCntr, 39) & "")
                    TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Item(iCntr, 38) & "")
                    TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(.Item(iCntr, 36) & "")
                    TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Item(iCntr, 3) & "")
                    TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Item(iCntr, 5) & "")
                    TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Item(iCntr, 6) & "")
                    TxtPurAmtWODiaSt.Text = Val(TxtPurAmtWODiaSt.Text) + (Val(.Item(iCntr, 36) & "") - Val(Val(.Item(iCntr, 32) & "") + Val(.Item(iCntr, 33) & "")))

                    TxtPurStWt.Text = Val(TxtPurStWt.Text) + Val(.Item(iCntr, 30) & "")
                    TxtPurDiaWt.Text = Val(TxtPurDiaWt.Text) + Val(.Item(iCntr, 31) & "")

                    TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Item(iCntr, 32) & "")
                    TxtPurDiaAmt.Text = Val(TxtPurDiaAmt.Text) + Val(.Item(iCntr, 33) & "")
                End If
            Next
        End With
        ' Rows here are summed without any check on column 46, using the same column positions as
        ' MsfSA.
        With MsfSR

            For iCntr = 1 To .Rows.Count - 1
                TxtTSalTotalSR.Text = Val(TxtTSalTotalSR.Text) + Val(.Item(iCntr, 39) & "")
                TxtTSalTaxSR.Text = Val(TxtTSalTaxSR.Text) + Val(.Item(iCntr, 38) & "")
                TxtTSalAmtSR.Text = Val(TxtTSalAmtSR.Text) + Val(.Item(iCntr, 36) & "")
                TxtTSalGrsWtSR.Text = Val(TxtTSalGrsWtSR.Text) + Val(.Item(iCntr, 3) & "")
                TxtTSalNetWtSR.Text = Val(TxtTSalNetWtSR.Text) + Val(.Item(iCntr, 5) & "")
                TxtTSalPcsSR.Text = Val(TxtTSalPcsSR.Text) + Val(.Item(iCntr, 6) & "")
                TxtSalAmtWODiaStSr.Text = Val(TxtSalAmtWODiaStSr.Text) + (Val(.Item(iCntr, 36) & "") - Val(Val(.Item(iCntr, 32) & "") + Val(.Item(iCntr, 33) & "")))

                TxtTSalStWtSR.Text = Val(TxtTSalStWtSR.Text) + Val(.Item(iCntr, 30) & "")
                TxtTSalDiaWtSR.Text = Val(TxtTSalDiaWtSR.Text) + Val(.Item(iCntr, 31) & "")

                TxtTSalStAmtSR.Text = Val(TxtTSalStAmtSR.Text) + Val(.Item(iCntr, 32) & "")
                TxtTSalDiaAmtSR.Text = Val(TxtTSalDiaAmtSR.Text) + Val(.Item(iCntr, 33) & "")

            Next
        End With

        ' MsfPU has its own layout: 16 total, 15 tax, 14 amount, 6 gross, 11 net, 5 pieces and 12
        ' stone amount. No diamond amount or stone/diamond weights are taken from it.
        With MsfPU
            For iCntr = 1 To .Rows.Count - 1
                TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(.Item(iCntr, 16) & "")
                TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Item(iCntr, 15) & "")
                TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(.Item(iCntr, 14) & "")
                TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Item(iCntr, 6) & "")
                TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Item(iCntr, 11) & "")
                TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Item(iCntr, 5) & "")
                ' Only column 12 is deducted here, since MsfPU supplies no diamond amount. For
                ' example, 800 − 120 adds 680.
                TxtPurAmtWODiaSt.Text = Val(TxtPurAmtWODiaSt.Text) + (Val(.Item(iCntr, 14) & "") - Val(.Item(iCntr, 12) & ""))

                TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Item(iCntr, 12) & "")
            Next
        End With
        ' Each formatting block below shows a nonzero total in fixed decimals and blanks a zero
        ' total. Weights get three places, so 12.5 becomes "12.500". Negative totals are nonzero
        ' and are still formatted.
        If Val(TxtTSalGrsWt.Text) <> 0 Then
            TxtTSalGrsWt.Text = Format(Val(TxtTSalGrsWt.Text), "0.000")
        Else
            TxtTSalGrsWt.Text = ""
        End If
        If Val(TxtTSalNetWt.Text) <> 0 Then
            TxtTSalNetWt.Text = Format(Val(TxtTSalNetWt.Text), "0.000")
        Else
            TxtTSalNetWt.Text = ""
        End If
        If Val(TxtTSalPcs.Text) <> 0 Then
            ' The "0" pattern rounds away any fraction in the piece count.
            TxtTSalPcs.Text = Format(Val(TxtTSalPcs.Text), "0")
        Else
            TxtTSalPcs.Text = ""
        End If
        If Val(TxtTSalStWt.Text) <> 0 Then
            TxtTSalStWt.Text = Format(Val(TxtTSalStWt.Text), "0.000")
        Else
            TxtTSalStWt.Text = ""
        End If
        If Val(TxtTSalDiaWt.Text) <> 0 Then
            TxtTSalDiaWt.Text = Format(Val(TxtTSalDiaWt.Text), "0.000")
        Else
            TxtTSalDiaWt.Text = ""
        End If

        ' ''=======Amt=================

        If Val(TxtTSalStAmt.Text) <> 0 Then
            ' Amounts get two decimal places, so 87.5 becomes "87.50".
            TxtTSalStAmt.Text = Format(Val(TxtTSalStAmt.Text), "0.00")
        Else
            TxtTSalStAmt.Text = ""
        End If
        If Val(TxtTSalDiaAmt.Text) <> 0 Then
            TxtTSalDiaAmt.Text = Format(Val(TxtTSalDiaAmt.Text), "0.00")
        Else
            TxtTSalDiaAmt.Text = ""
        End If

        If Val(TxtTSalAmt.Text) <> 0 Then
            TxtTSalAmt.Text = Format(Val(TxtTSalAmt.Text), "0.00")
        Else
            TxtTSalAmt.Text = ""
        End If
        If Val(TxtTSalTax.Text) <> 0 Then
            TxtTSalTax.Text = Format(Val(TxtTSalTax.Text), "0.00")
        Else
            TxtTSalTax.Text = ""
        End If
        If Val(TxtTSalTotal.Text) <> 0 Then
            TxtTSalTotal.Text = Format(Val(TxtTSalTotal.Text), "0.00")
        Else
            TxtTSalTotal.Text = ""
        End If
        '--------

        If Val(TxtTSalGrsWtSR.Text) <> 0 Then
            ' The SR group is formatted with the same rules as the group above.
            TxtTSalGrsWtSR.Text = Format(Val(TxtTSalGrsWtSR.Text), "0.000")
        Else
            TxtTSalGrsWtSR.Text = ""
        End If
        If Val(TxtTSalNetWtSR.Text) <> 0 Then
            TxtTSalNetWtSR.Text = Format(Val(TxtTSalNetWtSR.Text), "0.000")
        Else
            TxtTSalNetWtSR.Text = ""
        End If
        If Val(TxtTSalPcsSR.Text) <> 0 Then
            TxtTSalPcsSR.Text = Format(Val(TxtTSalPcsSR.Text), "0")
        Else
            TxtTSalPcsSR.Text = ""
        End If
        If Val(TxtTSalStWtSR.Text) <> 0 Then
            TxtTSalStWtSR.Text = Format(Val(TxtTSalStWtSR.Text), "0.000")
        Else
            TxtTSalStWtSR.Text = ""
        End If
        If Val(TxtTSalDiaWtSR.Text) <> 0 Then
            TxtTSalDiaWtSR.Text = Format(Val(TxtTSalDiaWtSR.Text), "0.000")
        Else
            TxtTSalDiaWtSR.Text = ""
        End If

        ' ''=======Amt=================

        If Val(TxtTSalStAmtSR.Text) <> 0 Then
            TxtTSalStAmtSR.Text = Format(Val(TxtTSalStAmtSR.Text), "0.00")
        Else
            TxtTSalStAmtSR.Text = ""
        End If
        If Val(TxtTSalDiaAmtSR.Text) <> 0 Then
            TxtTSalDiaAmtSR.Text = Format(Val(TxtTSalDiaAmtSR.Text), "0.00")
        Else
            TxtTSalDiaAmtSR.Text = ""
        End If

        If Val(TxtTSalAmtSR.Text) <> 0 Then
            TxtTSalAmtSR.Text = Format(Val(TxtTSalAmtSR.Text), "0.00")
        Else
            TxtTSalAmtSR.Text = ""
        End If
        If Val(TxtTSalTaxSR.Text) <> 0 Then
            TxtTSalTaxSR.Text = Format(Val(TxtTSalTaxSR.Text), "0.00")
        Else
            TxtTSalTaxSR.Text = ""
        End If
        If Val(TxtTSalTotalSR.Text) <> 0 Then
            TxtTSalTotalSR.Text = Format(Val(TxtTSalTotalSR.Text), "0.00")
        Else
            TxtTSalTotalSR.Text = ""
        End If
        '--------

        If Val(TxtPurGrsWt.Text) <> 0 Then
            ' The purchase totals are formatted after both MsfSA and MsfPU have added into them.
            TxtPurGrsWt.Text = Format(Val(TxtPurGrsWt.Text), "0.000")
        Else
            TxtPurGrsWt.Text = ""
        End If
        If Val(TxtPurNetWt.Text) <> 0 Then
            TxtPurNetWt.Text = Format(Val(TxtPurNetWt.Text), "0.000")
        Else
            TxtPurNetWt.Text = ""
        End If
        If Val(TxtPurPcs.Text) <> 0 Then
            TxtPurPcs.Text = Format(Val(TxtPurPcs.Text), "0")
        Else
            TxtPurPcs.Text = ""
        End If
        If Val(TxtPurStWt.Text) <> 0 Then
            TxtPurStWt.Text = Format(Val(TxtPurStWt.Text), "0.000")
        Else
            TxtPurStWt.Text = ""
        End If
        If Val(TxtPurDiaWt.Text) <> 0 Then
            TxtPurDiaWt.Text = Format(Val(TxtPurDiaWt.Text), "0.000")
        Else
            TxtPurDiaWt.Text = ""
        End If

        ' ''=======Amt=================

        If Val(TxtPurStAmt.Text) <> 0 Then
            TxtPurStAmt.Text = Format(Val(TxtPurStAmt.Text), "0.00")
        Else
            TxtPurStAmt.Text = ""
        End If
        If Val(TxtPurDiaAmt.Text) <> 0 Then
            TxtPurDiaAmt.Text = Format(Val(TxtPurDiaAmt.Text), "0.00")
        Else
            TxtPurDiaAmt.Text = ""
        End If

        If Val(TxtPurAmt.Text) <> 0 Then
            TxtPurAmt.Text = Format(Val(TxtPurAmt.Text), "0.00")
        Else
            TxtPurAmt.Text = ""
        End If
        If Val(TxtPurTax.Text) <> 0 Then
            TxtPurTax.Text = Format(Val(TxtPurTax.Text), "0.00")
        Else
            TxtPurTax.Text = ""
        End If
        If Val(TxtPurTotal.Text) <> 0 Then
            TxtPurTotal.Text = Format(Val(TxtPurTotal.Text), "0.00")
        Else
            TxtPurTotal.Text = ""
        End If

        ' The blocks are independent, so their order among themselves does not change the result.
        If Val(TxtSalAmtWODiaSt.Text) <> 0 Then
            TxtSalAmtWODiaSt.Text = Format(Val(TxtSalAmtWODiaSt.Text), "0.00")
        Else
            TxtSalAmtWODiaSt.Text = ""
        End If
        If Val(TxtSalAmtWODiaStSr.Text) <> 0 Then
            TxtSalAmtWODiaStSr.Text = Format(Val(TxtSalAmtWODiaStSr.Text), "0.00")
        Else
            TxtSalAmtWODiaStSr.Text = ""
        End If


        If Val(TxtPurAmtWODiaSt.Text) <> 0 Then
            TxtPurAmtWODiaSt.Text = Format(Val(TxtPurAmtWODiaSt.Text), "0.00")
        Else
            TxtPurAmtWODiaSt.Text = ""
        End If

        txtEstTotal.Text = ""
        ' Uses the formatted strings, so a blanked total counts as 0. For example, 5000 − (1200 +
        ' 300) gives 3500, shown as "3500.00".
        txtEstTotal.Text = Val(TxtTSalTotal.Text) - (Val(TxtPurTotal.Text) + Val(TxtTSalTotalSR.Text))

        If Val(txtEstTotal.Text) <> 0 Then
            txtEstTotal.Text = Format(Val(txtEstTotal.Text), "0.00")
        Else
            txtEstTotal.Text = ""
        End If

        ' Both are cleared so that, after the branch below, only one of them holds a value.
        txtRecAmount.Text = ""
        txtPayAmount.Text = ""
        ' The inner "0" format rounds to a whole number, and the outer format re-adds two
        ' decimals. For example, 1234.56 becomes "1235", then "1235.00".
        txtEstSAmount.Text = Format(Val(Format(Val(TxtTSalTotal.Text), "0")), "0.00")
        txtEstSNetAmount.Text = Format(Val(Format(Val(TxtTSalTotal.Text), "0")), "0.00")
        txtEstSRAmount.Text = Format(Val(Format(Val(TxtTSalTotalSR.Text), "0")), "0.00")


        ' Purchase is rounded the same way, so the balance below works on whole-number amounts.
        txtEstPAmount.Text = Format(Val(Format(Val(TxtPurTotal.Text), "0")), "0.00")
        txtEstPNetAmount.Text = Format(Val(Format(Val(TxtPurTotal.Text), "0")), "0.00")
        ' A positive balance goes into txtRecAmount. For example, 1235 − (400 + 100) gives
        ' "735.00". A zero or negative balance goes into txtPayAmount with its sign flipped. For
        ' example, 500 − (700 + 0) is −200, shown as "200.00".
        If Val(txtEstSNetAmount.Text) - (Val(txtEstPNetAmount.Text) + Val(txtEstSRAmount.Text)) > 0 Then
            txtRecAmount.Text = Format(Val(txtEstSNetAmount.Text) - (Val(txtEstPNetAmount.Text) + Val(txtEstSRAmount.Text)), "0.00")
        Else
            txtPayAmount.Text = Format(((Val(txtEstSNetAmount.Text) - (Val(txtEstPNetAmount.Text) + Val(txtEstSRAmount.Text))) * -1), "0.00")
        End If

    End Sub
End Class
