' Recomputes the estimate footer totals from three grids and a list view. MsfSA rows are split by
' a flag in column 46: "I" rows feed the TxtTSal boxes and all other rows feed the TxtPur boxes.
' MsfSR feeds the TxtTSal…SR boxes, and MsfPU and LstPurStone add further to the TxtPur boxes. The
' text boxes are both running accumulators and the displayed results, so the order matters: reset,
' accumulate, format, then derive the estimate and receive/pay amounts from the formatted values.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

#Region "Calculation"
    ''' <summary>
    ''' Rebuilds every total from scratch on each call rather than adjusting by a delta, so it must
    ''' run again after any change to MsfSA, MsfSR, MsfPU or LstPurStone.
    ''' </summary>
    Private Sub calc1()
        Dim Cnt As Integer = 0
        TxtEstSAmount.Text = ""
        TxtEstSNetAmount.Text = ""
        TxtEstPAmount.Text = ""
        TxtEstPNetAmount.Text = ""
        TxtEstSRAmount.Text = ""
        ' Integer 0 is implicitly converted to the string "0"; the accumulation below reads it
        ' back with Val.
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

        ' The TxtPur boxes start as "" rather than "0", but Val("") is 0, so accumulation still
        ' starts from zero.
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

        ' Rows start at 1 so the fixed header row 0 is skipped. The & "" turns an empty (Nothing)
        ' cell into an empty string, so Val yields 0 instead of failing.
        With MsfSA
            For Cnt = 1 To .Rows.Count - 1
                ' The flag is trimmed and upper-cased, so " i " also counts as "I"; any other
                ' value, including blank, goes to the Else branch.
                If UCase(Trim(.Item(Cnt, 46) & "")) = "I" Then
                    TxtTSalTotal.Text = Val(TxtTSalTotal.Text) + Val(.Item(Cnt, 39) & "")
                    TxtTSalTax.Text = Val(TxtTSalTax.Text) + Val(.Item(Cnt, 38) & "")
                    TxtTSalAmt.Text = Val(TxtTSalAmt.Text) + Val(.Item(Cnt, 36) & "")
                    TxtTSalGrsWt.Text = Val(TxtTSalGrsWt.Text) + Val(.Item(Cnt, 3) & "")
                    TxtTSalNetWt.Text = Val(TxtTSalNetWt.Text) + Val(.Item(Cnt, 5) & "")
                    TxtTSalPcs.Text = Val(TxtTSalPcs.Text) + Val(.Item(Cnt, 6) & "")
                    ' Adds column 36 minus the sum of columns 32 and 33; for example 10000 - (1500
                    ' + 2500) adds 6000.
                    TxtSalAmtWODiaSt.Text = Val(TxtSalAmtWODiaSt.Text) + (Val(.Item(Cnt, 36) & "") - Val(Val(.Item(Cnt, 32) & "") + Val(.Item(Cnt, 33) & "")))
                    TxtTSalStWt.Text = Val(TxtTSalStWt.Text) + Val(.Item(Cnt, 30) & "")
                    TxtTSalDiaWt.Text = Val(TxtTSalDiaWt.Text) + Val(.Item(Cnt, 31) & "")
                    TxtTSalStAmt.Text = Val(TxtTSalStAmt.Text) + Val(.Item(Cnt, 32) & "")
                    TxtTSalDiaAmt.Text = Val(TxtTSalDiaAmt.Text) + Val(.Item(Cnt, 33) & "")

                Else
                    ' These are the same TxtPur boxes that the MsfPU and LstPurStone loops add to
                    ' later, so each TxtPur total is combined across all three sources.
                    TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(.Item(Cnt, 39) & "")
                    TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Item(Cnt, 38) & "")
                    TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(.Item(Cnt, 36) & "")
                    TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Item(Cnt, 3) & "")
                    TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Item(Cnt, 5) & "")
                    TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Item(Cnt, 6) & "")
                    TxtPurAmtWODiaSt.Text = Val(TxtPurAmtWODiaSt.Text) + (Val(.Item(Cnt, 36) & "") - Val(Val(.Item(Cnt, 32) & "") + Val(.Item(Cnt, 33) & "")))
                    TxtPurStWt.Text = Val(TxtPurStWt.Text) + Val(.Item(Cnt, 30) & "")
                    TxtPurDiaWt.Text = Val(TxtPurDiaWt.Text) + Val(.Item(Cnt, 31) & "")
                    TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Item(Cnt, 32) & "")
                    TxtPurDiaAmt.Text = Val(TxtPurDiaAmt.Text) + Val(.Item(Cnt, 33) & "")
                End If
            Next Cnt
        End With
        ' Amount, tax, total, pieces and weights come from columns 81–94, but the stone/diamond
        ' columns are 30–33, the same indices used for MsfSA.
        With MsfSR
            For Cnt = 1 To .Rows.Count - 1
                TxtTSalTotalSR.Text = Val(TxtTSalTotalSR.Text) + Val(.Item(Cnt, 94) & "")
                TxtTSalTaxSR.Text = Val(TxtTSalTaxSR.Text) + Val(.Item(Cnt, 93) & "")
                TxtTSalAmtSR.Text = Val(TxtTSalAmtSR.Text) + Val(.Item(Cnt, 92) & "")
                TxtTSalGrsWtSR.Text = Val(TxtTSalGrsWtSR.Text) + Val(.Item(Cnt, 82) & "")
                TxtTSalNetWtSR.Text = Val(TxtTSalNetWtSR.Text) + Val(.Item(Cnt, 84) & "")
                TxtTSalPcsSR.Text = Val(TxtTSalPcsSR.Text) + Val(.Item(Cnt, 81) & "")
                ' Subtracts columns 32 and 33 from column 92, not from column 36 as in the MsfSA
                ' loop.
                TxtSalAmtWODiaStSr.Text = Val(TxtSalAmtWODiaStSr.Text) + (Val(.Item(Cnt, 92) & "") - Val(Val(.Item(Cnt, 32) & "") + Val(.Item(Cnt, 33) & "")))
                TxtTSalStWtSR.Text = Val(TxtTSalStWtSR.Text) + Val(.Item(Cnt, 30) & "")
                TxtTSalDiaWtSR.Text = Val(TxtTSalDiaWtSR.Text) + Val(.Item(Cnt, 31) & "")
                TxtTSalStAmtSR.Text = Val(TxtTSalStAmtSR.Text) + Val(.Item(Cnt, 32) & "")
                TxtTSalDiaAmtSR.Text = Val(TxtTSalDiaAmtSR.Text) + Val(.Item(Cnt, 33) & "")
            Next Cnt
        End With

        ' MsfPU contributes no diamond figures and no stone weight. Its amount-without-stones
        ' subtracts only column 12, which is also summed into TxtPurStAmt.
        With MsfPU
            For Cnt = 1 To .Rows.Count - 1
                TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(.Item(Cnt, 16) & "")
                TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Item(Cnt, 15) & "")
                TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(.Item(Cnt, 14) & "")
                TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Item(Cnt, 6) & "")
                TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Item(Cnt, 11) & "")
                TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Item(Cnt, 5) & "")
                TxtPurAmtWODiaSt.Text = Val(TxtPurAmtWODiaSt.Text) + (Val(.Item(Cnt, 14) & "") - Val(.Item(Cnt, 12) & ""))
                TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Item(Cnt, 12) & "")

            Next Cnt
        End With

        ' ListView items are indexed from 0, so unlike the grids no header row is skipped.
        With LstPurStone
            For Cnt = 0 To .Items.Count - 1
                ' Only a trimmed, case-sensitive "D" in subitem 14 counts as diamond; every other
                ' value, including "d" or blank, is summed as stone.
                If Trim(.Items(Cnt).SubItems(14).Text) = "D" Then
                    TxtPurDiaWt.Text = Val(TxtPurDiaWt.Text) + Val(.Items(Cnt).SubItems(6).Text)
                    TxtPurDiaAmt.Text = Val(TxtPurDiaAmt.Text) + Val(.Items(Cnt).SubItems(8).Text)
                    ' When subitem 23 is "SR" (case-insensitive), the subitem 17 tax is subtracted
                    ' instead of added; an SR item with 50 there lowers TxtPurTax by 50.
                    If UCase(Trim(.Items(Cnt).SubItems(23).Text)) = "SR" Then
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(Cnt).SubItems(17).Text) * -1)
                    Else
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Items(Cnt).SubItems(17).Text)
                    End If
                Else
                    TxtPurStWt.Text = Val(TxtPurStWt.Text) + Val(.Items(Cnt).SubItems(6).Text)
                    TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Items(Cnt).SubItems(8).Text)
                    If UCase(Trim(.Items(Cnt).SubItems(23).Text)) = "SR" Then
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(Cnt).SubItems(17).Text) * -1)
                    Else
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Items(Cnt).SubItems(17).Text)
                    End If
                End If
            Next
            ' At this point TxtPurDiaAmt and TxtPurStAmt hold their full sums from MsfSA, MsfPU
            ' and the list, not only the list items, and that whole sum is added to TxtPurAmt.
            TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text))
            ' Subtracts the whole accumulated TxtPurTax from all three sources. For example, total
            ' 1000, diamond 200, stone 100 and tax 30 give 1000 + 300 - 30 = 1270.
            TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text)) - Val(TxtPurTax.Text)
        End With
        ' Weights show three decimals, pieces a whole number and amounts two decimals; a zero
        ' total is blanked, and later reads still get 0 through Val("").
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
            ' Format "0" rounds a fractional piece count to a whole number for display.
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

        ' Same formatting and zero-blanking as the TxtTSal block, applied to the TxtTSal…SR boxes.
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


        ' The three amount-without-stone totals are formatted the same way, with two decimals or
        ' blank when zero.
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

        ' Estimation

        TxtEstTotal.Text = ""

        ' Reads the already formatted two-decimal values. For example, 50000.00 - (12000.40 +
        ' 3000.00) = 34999.60.
        TxtEstTotal.Text = Val(TxtTSalTotal.Text) - (Val(TxtPurTotal.Text) + Val(TxtTSalTotalSR.Text))

        ' A net of exactly zero leaves TxtEstTotal blank rather than showing "0.00".
        If Val(TxtEstTotal.Text) <> 0 Then
            TxtEstTotal.Text = Format(Val(TxtEstTotal.Text), "0.00")
        Else
            TxtEstTotal.Text = ""
        End If

        ' Both are cleared so that only the one chosen by the branch below holds a value
        ' afterwards.
        TxtRecAmount.Text = ""
        TxtPayAmount.Text = ""

        ' The inner Format "0" rounds to a whole amount, and the outer Format re-shows it with two
        ' decimals; for example, 12345.67 becomes "12346" and then "12346.00".
        TxtEstSAmount.Text = Format(Val(Format(Val(TxtTSalTotal.Text), "0")), "0.00")
        TxtEstSNetAmount.Text = Format(Val(Format(Val(TxtTSalTotal.Text), "0")), "0.00")
        TxtEstSRAmount.Text = Format(Val(Format(Val(TxtTSalTotalSR.Text), "0")), "0.00")
        ' TxtEstPAmount and TxtEstPNetAmount receive the same rounded value from TxtPurTotal.
        TxtEstPAmount.Text = Format(Val(Format(Val(TxtPurTotal.Text), "0")), "0.00")
        TxtEstPNetAmount.Text = Format(Val(Format(Val(TxtPurTotal.Text), "0")), "0.00")
        If Val(TxtEstSNetAmount.Text) - (Val(TxtEstPNetAmount.Text) + Val(TxtEstSRAmount.Text)) > 0 Then
            TxtRecAmount.Text = Format(Val(TxtEstSNetAmount.Text) - (Val(TxtEstPNetAmount.Text) + Val(TxtEstSRAmount.Text)), "0.00")
        Else
            ' A zero or negative difference lands here with its sign flipped. For example, 50000 -
            ' (60000 + 3000) shows 13000.00 to pay, and an exact zero shows "0.00" here while
            ' TxtRecAmount stays blank.
            TxtPayAmount.Text = Format(((Val(TxtEstSNetAmount.Text) - (Val(TxtEstPNetAmount.Text) + Val(TxtEstSRAmount.Text))) * -1), "0.00")
        End If
    End Sub
#End Region

End Class
