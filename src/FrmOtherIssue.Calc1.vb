' Rebuilds the form's summary totals from three grids and then works out whether money is to be
' received or paid. Rows of MsfSA flagged "I" in column 46 add into the sale boxes, and its other
' rows add into the purchase boxes; MsfSR rows add into the SR boxes; MsfPU rows also add into the
' purchase boxes. The text boxes themselves hold the running sums, so every box is reset before
' the loops. Once summed, each box is formatted or blanked, and the rounded net amounts decide
' between TxtRecAmount and TxtPayAmount.
Imports ADODB
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call recomputes everything from the grids' current contents, so it can be called again
    ''' after any grid edit without totals doubling.
    ''' </summary>
    Private Sub calc1()
        Dim i As Integer = 0
        ' The estimate boxes are rewritten at the end from the new totals; clearing them first
        ' keeps stale values from showing if the method stops partway.
        TxtEstSAmount.Text = ""
        TxtEstSNetAmount.Text = ""
        TxtEstPAmount.Text = ""
        TxtEstPNetAmount.Text = ""
        TxtEstSRAmount.Text = ""
        '********************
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
        '**********************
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
        '***********************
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
        '********************
        With MsfSA
            ' Row 0 is the header row, so data starts at 1. A grid holding only its header adds
            ' nothing, and its totals later show blank.
            For i = 1 To .Rows.Count - 1
                ' Trim, UCase and & "" let " i ", "I" and an empty cell all compare safely. Only
                ' "I" counts as a sale; any other value, including blank, falls to the purchase
                ' branch.
                If UCase(Trim(.TextMatrix(i, 46) & "")) = "I" Then
                    ' Each sum is read back with Val, increased by the cell's value and stored as
                    ' text again. Val takes the leading number of the cell and gives 0 for a blank
                    ' cell.
                    TxtTSalTotal.Text = Val(TxtTSalTotal.Text) + Val(.TextMatrix(i, 39) & "")
                    TxtTSalTax.Text = Val(TxtTSalTax.Text) + Val(.TextMatrix(i, 38) & "")
                    TxtTSalAmt.Text = Val(TxtTSalAmt.Text) + Val(.TextMatrix(i, 36) & "")
                    TxtTSalGrsWt.Text = Val(TxtTSalGrsWt.Text) + Val(.TextMatrix(i, 3) & "")
                    TxtTSalNetWt.Text = Val(TxtTSalNetWt.Text) + Val(.TextMatrix(i, 5) & "")
                    TxtTSalPcs.Text = Val(TxtTSalPcs.Text) + Val(.TextMatrix(i, 6) & "")
                    ' Adds column 36 less the stone amount (column 32) and the dia amount (column
                    ' 33). For example, 5000 − (300 + 1200) adds 3500 to the running sum.
                    TxtSalAmtWODiaSt.Text = Val(TxtSalAmtWODiaSt.Text) + Val(.TextMatrix(i, 36) & "") - Val(Val(.TextMatrix(i, 32) & "") + Val(.TextMatrix(i, 33) & ""))

                    TxtTSalStWt.Text = Val(TxtTSalStWt.Text) + Val(.TextMatrix(i, 30) & "")
                    TxtTSalDiaWt.Text = Val(TxtTSalDiaWt.Text) + Val(.TextMatrix(i, 31) & "")
                    TxtTSalStAmt.Text = Val(TxtTSalStAmt.Text) + Val(.TextMatrix(i, 32) & "")
                    TxtTSalDiaAmt.Text = Val(TxtTSalDiaAmt.Text) + Val(.TextMatrix(i, 33) & "")
                Else
                    ' Uses the same column positions as the sale branch, so these rows are summed
                    ' exactly like sale rows but into the purchase boxes.
                    TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(.TextMatrix(i, 39) & "")
                    TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.TextMatrix(i, 38) & "")
                    TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(.TextMatrix(i, 36) & "")
                    TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.TextMatrix(i, 3) & "")
                    TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.TextMatrix(i, 5) & "")
                    TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.TextMatrix(i, 6) & "")
                    TxtPurAmtWODiaSt.Text = Val(TxtPurAmtWODiaSt.Text) + Val(.TextMatrix(i, 36) & "") - Val(Val(.TextMatrix(i, 32) & "") + Val(.TextMatrix(i, 33) & ""))

                    TxtPurStWt.Text = Val(TxtPurStWt.Text) + Val(.TextMatrix(i, 30) & "")
                    TxtPurDiaWt.Text = Val(TxtPurDiaWt.Text) + Val(.TextMatrix(i, 31) & "")
                    TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.TextMatrix(i, 32) & "")
                    TxtPurDiaAmt.Text = Val(TxtPurDiaAmt.Text) + Val(.TextMatrix(i, 33) & "")
                End If
            Next
        End With
        '*******************
        With MsfSR
            ' No flag is tested here: every MsfSR row goes into the SR boxes, read from the same
            ' column positions as MsfSA.
            For i = 1 To .Rows.Count - 1

                TxtTSalTotalSR.Text = Val(TxtTSalTotalSR.Text) + Val(.TextMatrix(i, 39) & "")
                TxtTSalTaxSR.Text = Val(TxtTSalTaxSR.Text) + Val(.TextMatrix(i, 38) & "")
                TxtTSalAmtSR.Text = Val(TxtTSalAmtSR.Text) + Val(.TextMatrix(i, 36) & "")
                TxtTSalGrsWtSR.Text = Val(TxtTSalGrsWtSR.Text) + Val(.TextMatrix(i, 3) & "")
                TxtTSalNetWtSR.Text = Val(TxtTSalNetWtSR.Text) + Val(.TextMatrix(i, 5) & "")
                TxtTSalPcsSR.Text = Val(TxtTSalPcsSR.Text) + Val(.TextMatrix(i, 6) & "")
                TxtSalAmtWODiaStSr.Text = Val(TxtSalAmtWODiaStSr.Text) + Val(.TextMatrix(i, 36) & "") - Val(Val(.TextMatrix(i, 32) & "") + Val(.TextMatrix(i, 33) & ""))

                TxtTSalStWtSR.Text = Val(TxtTSalStWtSR.Text) + Val(.TextMatrix(i, 30) & "")
                TxtTSalDiaWtSR.Text = Val(TxtTSalDiaWtSR.Text) + Val(.TextMatrix(i, 31) & "")
                TxtTSalStAmtSR.Text = Val(TxtTSalStAmtSR.Text) + Val(.TextMatrix(i, 32) & "")
                TxtTSalDiaAmtSR.Text = Val(TxtTSalDiaAmtSR.Text) + Val(.TextMatrix(i, 33) & "")

            Next
        End With
        '*****************************
        With MsfPU
            ' MsfPU has its own layout: total 16, tax 15, amount 14, gross weight 6, net weight
            ' 11, pieces 5, stone amount 12. It adds nothing to the purchase dia or stone weight
            ' boxes, so those hold only MsfSA purchase rows.
            For i = 1 To .Rows.Count - 1
                TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(.TextMatrix(i, 16) & "")
                TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.TextMatrix(i, 15) & "")
                TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(.TextMatrix(i, 14) & "")
                TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.TextMatrix(i, 6) & "")
                TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.TextMatrix(i, 11) & "")
                TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.TextMatrix(i, 5) & "")
                ' Only column 12 is subtracted because this grid supplies no dia amount; for
                ' example, 2000 − 150 adds 1850.
                TxtPurAmtWODiaSt.Text = Val(TxtPurAmtWODiaSt.Text) + Val(.TextMatrix(i, 14) & "") - Val(.TextMatrix(i, 12) & "")

                TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.TextMatrix(i, 12) & "")
            Next
        End With

        ' Display pass: weights get three decimals, pieces none and amounts two, and any sum of
        ' exactly zero is shown blank. For example, 12.5 becomes "12.500", and a negative non-zero
        ' sum is still shown with its sign.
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
        If Val(TxtTSalStAmt.Text) <> 0 Then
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
        '*****************************
        If Val(TxtTSalGrsWtSR.Text) <> 0 Then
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

        '***********************

        If Val(TxtPurGrsWt.Text) <> 0 Then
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
        ' The three amount-without-dia/stone boxes are formatted last, two decimals each, blank
        ' when zero.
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
        TxtEstTotal.Text = ""
        ' Net estimate is sale total minus purchase total and SR total, read back from the
        ' formatted boxes; a blanked box counts as 0. For example, 10000 − (4000 + 1500) gives
        ' 4500.00.
        TxtEstTotal.Text = Val(TxtTSalTotal.Text) - (Val(TxtPurTotal.Text) + Val(TxtTSalTotalSR.Text))
        If Val(TxtEstTotal.Text) <> 0 Then
            TxtEstTotal.Text = Format(Val(TxtEstTotal.Text), "0.00")
        Else
            TxtEstTotal.Text = ""
        End If
        '*************************************
        TxtRecAmount.Text = ""
        TxtPayAmount.Text = ""
        ' Rounds the total to a whole number with format "0", then shows it with two decimals. For
        ' example, 1234.56 becomes "1235", then "1235.00".
        TxtEstSAmount.Text = Format(Val(Format(Val(TxtTSalTotal.Text), "0")), "0.00")
        ' The S and SNet boxes get the same rounded value here, as do the P and PNet boxes below.
        TxtEstSNetAmount.Text = Format(Val(Format(Val(TxtTSalTotal.Text), "0")), "0.00")
        TxtEstSRAmount.Text = Format(Val(Format(Val(TxtTSalTotalSR.Text), "0")), "0.00")
        TxtEstPAmount.Text = Format(Val(Format(Val(TxtPurTotal.Text), "0")), "0.00")
        TxtEstPNetAmount.Text = Format(Val(Format(Val(TxtPurTotal.Text), "0")), "0.00")
        ' The receive-or-pay decision uses these rounded amounts, not TxtEstTotal, so it can
        ' differ from it by the rounding. For example, 1235 − (800 + 200) = 235 makes TxtRecAmount
        ' "235.00".
        If Val(TxtEstSNetAmount.Text) - (Val(TxtEstPNetAmount.Text) + Val(TxtEstSRAmount.Text)) > 0 Then
            TxtRecAmount.Text = Format(Val(TxtEstSNetAmount.Text) - (Val(TxtEstPNetAmount.Text) + Val(TxtEstSRAmount.Text)), "0.00")
        Else
            ' A zero or negative net goes here with its sign flipped. For example, 900 − (1000 +
            ' 0) = −100 shows TxtPayAmount as "100.00", and an exact zero shows "0.00" here while
            ' TxtRecAmount stays blank.
            TxtPayAmount.Text = Format((Val(TxtEstSNetAmount.Text) - (Val(TxtEstPNetAmount.Text) + Val(TxtEstSRAmount.Text))) * (-1), "0.00")
        End If
    End Sub
End Class
