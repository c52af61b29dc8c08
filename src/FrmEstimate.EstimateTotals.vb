' Recomputes the estimate form's summary totals from the MsfSA, MsfSR and MsfPU grids and the
' LstPurStone list, then decides how much is received from or paid to the customer. MsfSA rows
' flagged "I" in column 46 feed the sales totals; other MsfSA rows, MsfPU rows and LstPurStone
' items feed the purchase totals; MsfSR rows feed the sales-return totals. The total text boxes
' themselves act as running accumulators: each is reset, summed row by row through Val, then
' reformatted with zero shown as blank. The net figures at the end read those formatted totals, so
' formatting has to come first.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds every total from scratch on each call, so it can be run after any grid or list
    ''' change without double counting.
    ''' </summary>
    Private Sub calc1()
        Dim iCnt As Integer
        ' Cleared boxes start at "" or 0 with the same effect, because Val("") returns 0 when
        ' accumulation begins.
        TxtEstSAmount.Text = ""
        TxtEstSNetAmount.Text = ""
        TxtEstPAmount.Text = ""
        TxtEstPNetAmount.Text = ""
        TxtEstSRAmount.Text = ""
        ' Assigning the integer 0 to Text relies on implicit conversion to the string "0".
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

        ' Purchase totals are shared by three sources (non-"I" MsfSA rows, MsfPU and LstPurStone),
        ' so they are reset only here and not between the loops.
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
        '-----------------------------------SALES-----------------------------------
        With MsfSA
            ' Row 0 is the header, so data starts at row 1; a grid holding only its header leaves
            ' every total at zero. Appending "" to each cell turns a Nothing cell into "" so Val
            ' yields 0.
            For iCnt = 1 To .Rows.Count - 1
                ' The flag is trimmed and upper-cased, so " i " counts as a sale; any other value,
                ' including blank, falls to the purchase branch.
                If UCase(Trim(.Item(iCnt, 46) & "")) = "I" Then
                    ' Val only accepts a period as the decimal separator, so the running total is
                    ' written with the invariant culture to keep it readable by Val on the next
                    ' row.
                    TxtTSalTotal.Text = (Val(TxtTSalTotal.Text) + Val(.Item(iCnt, 39) & "")).ToString("0.##########", Globalization.CultureInfo.InvariantCulture)
                    TxtTSalTax.Text = Val(TxtTSalTax.Text) + Val(.Item(iCnt, 38) & "")
                    TxtTSalAmt.Text = Val(TxtTSalAmt.Text) + Val(.Item(iCnt, 36) & "")
                    TxtTSalGrsWt.Text = Val(TxtTSalGrsWt.Text) + Val(.Item(iCnt, 3) & "")
                    TxtTSalNetWt.Text = Val(TxtTSalNetWt.Text) + Val(.Item(iCnt, 5) & "")
                    TxtTSalPcs.Text = Val(TxtTSalPcs.Text) + Val(.Item(iCnt, 6) & "")
                    ' Amount without diamond and stone is column 36 less columns 32 and 33; for
                    ' example 5000 − (300 + 700) adds 4000.
                    TxtSalAmtWODiaSt.Text = Val(TxtSalAmtWODiaSt.Text) + (Val(.Item(iCnt, 36) & "") - Val(Val(.Item(iCnt, 32) & "") + Val(.Item(iCnt, 33) & "")))
                    TxtTSalStWt.Text = Val(TxtTSalStWt.Text) + Val(.Item(iCnt, 30) & "")
                    TxtTSalDiaWt.Text = Val(TxtTSalDiaWt.Text) + Val(.Item(iCnt, 31) & "")
                    TxtTSalStAmt.Text = Val(TxtTSalStAmt.Text) + Val(.Item(iCnt, 32) & "")
                    TxtTSalDiaAmt.Text = Val(TxtTSalDiaAmt.Text) + Val(.Item(iCnt, 33) & "")
                Else
                    ' Same column layout as the sales branch, but the sums land in the purchase
                    ' boxes and are later combined with MsfPU and LstPurStone.
                    TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(.Item(iCnt, 39) & "")
                    TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Item(iCnt, 38) & "")
                    TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(.Item(iCnt, 36) & "")
                    TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Item(iCnt, 3) & "")
                    TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Item(iCnt, 5) & "")
                    TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Item(iCnt, 6) & "")
                    TxtPurAmtWODiaSt.Text = Val(TxtPurAmtWODiaSt.Text) + (Val(.Item(iCnt, 36) & "") - Val(Val(.Item(iCnt, 32) & "") + Val(.Item(iCnt, 33) & "")))
                    TxtPurStWt.Text = Val(TxtPurStWt.Text) + Val(.Item(iCnt, 30) & "")
                    TxtPurDiaWt.Text = Val(TxtPurDiaWt.Text) + Val(.Item(iCnt, 31) & "")
                    TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Item(iCnt, 32) & "")
                    TxtPurDiaAmt.Text = Val(TxtPurDiaAmt.Text) + Val(.Item(iCnt, 33) & "")
                End If
            Next
        End With
        '-----------------------------------SALES RETURN-----------------------------------
        With MsfSR
            ' The return grid takes total, tax, amount, weights and pieces from columns 94, 93,
            ' 92, 82, 84 and 81, but stone and diamond figures from columns 30 to 33, as in MsfSA.
            For iCnt = 1 To .Rows.Count - 1
                TxtTSalTotalSR.Text = Val(TxtTSalTotalSR.Text) + Val(.Item(iCnt, 94) & "")
                TxtTSalTaxSR.Text = Val(TxtTSalTaxSR.Text) + Val(.Item(iCnt, 93) & "")
                TxtTSalAmtSR.Text = Val(TxtTSalAmtSR.Text) + Val(.Item(iCnt, 92) & "")
                TxtTSalGrsWtSR.Text = Val(TxtTSalGrsWtSR.Text) + Val(.Item(iCnt, 82) & "")
                TxtTSalNetWtSR.Text = Val(TxtTSalNetWtSR.Text) + Val(.Item(iCnt, 84) & "")
                TxtTSalPcsSR.Text = Val(TxtTSalPcsSR.Text) + Val(.Item(iCnt, 81) & "")
                ' Return amount without diamond and stone is column 92 less columns 32 and 33.
                TxtSalAmtWODiaStSr.Text = Val(TxtSalAmtWODiaStSr.Text) + (Val(.Item(iCnt, 92) & "") - Val(Val(.Item(iCnt, 32) & "") + Val(.Item(iCnt, 33) & "")))

                TxtTSalStWtSR.Text = Val(TxtTSalStWtSR.Text) + Val(.Item(iCnt, 30) & "")
                TxtTSalDiaWtSR.Text = Val(TxtTSalDiaWtSR.Text) + Val(.Item(iCnt, 31) & "")
                TxtTSalStAmtSR.Text = Val(TxtTSalStAmtSR.Text) + Val(.Item(iCnt, 32) & "")
                TxtTSalDiaAmtSR.Text = Val(TxtTSalDiaAmtSR.Text) + Val(.Item(iCnt, 33) & "")
            Next
        End With

        With MsfPU
            ' MsfPU contributes no diamond figures; its column 12 is both the stone amount and the
            ' only deduction in the amount without diamond and stone.
            For iCnt = 1 To .Rows.Count - 1
                TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(.Item(iCnt, 16) & "")
                TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Item(iCnt, 15) & "")
                TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(.Item(iCnt, 14) & "")
                TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Item(iCnt, 6) & "")
                TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Item(iCnt, 11) & "")
                TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Item(iCnt, 5) & "")
                TxtPurAmtWODiaSt.Text = Val(TxtPurAmtWODiaSt.Text) + (Val(.Item(iCnt, 14) & "") - Val(.Item(iCnt, 12) & ""))
                TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Item(iCnt, 12) & "")
            Next
        End With

        With LstPurStone
            For iCnt = 0 To .Items.Count - 1
                ' A trimmed subitem 14 equal to "D" (case-sensitive) marks a diamond; anything
                ' else is treated as stone. Weight comes from subitem 6 and amount from subitem 8.
                If Trim(.Items(iCnt).SubItems(14).Text) = "D" Then
                    TxtPurDiaWt.Text = Val(TxtPurDiaWt.Text) + Val(.Items(iCnt).SubItems(6).Text)
                    TxtPurDiaAmt.Text = Val(TxtPurDiaAmt.Text) + Val(.Items(iCnt).SubItems(8).Text)
                    ' When subitem 23 is "SR" (any case), the tax in subitem 17 is subtracted, so
                    ' 18 becomes −18; otherwise it is added.
                    If UCase(Trim(.Items(iCnt).SubItems(23).Text)) = "SR" Then
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(iCnt).SubItems(17).Text) * -1)
                    Else
                        TxtPurTax.Text = Val(TxtPurTax.Text) + (Val(.Items(iCnt).SubItems(17).Text))
                    End If
                Else
                    TxtPurStWt.Text = Val(TxtPurStWt.Text) + Val(.Items(iCnt).SubItems(6).Text)
                    TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Items(iCnt).SubItems(8).Text)
                    If UCase(Trim(.Items(iCnt).SubItems(23).Text)) = "SR" Then
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(iCnt).SubItems(17).Text) * -1)
                    Else
                        TxtPurTax.Text = Val(TxtPurTax.Text) + (Val(.Items(iCnt).SubItems(17).Text))
                    End If
                End If
            Next
        End With
        ' Runs after all loops, so the diamond and stone amounts added here include those from
        ' MsfSA purchase rows and MsfPU as well as LstPurStone; for example amount 10000 with
        ' diamond 2000 and stone 500 becomes 12500.
        TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text))
        ' Adds the same diamond and stone amounts and then subtracts the accumulated purchase tax;
        ' for example 10300 + 2500 − 300 gives 12500.
        TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text)) - Val(TxtPurTax.Text)


        ' Weights get three decimals, pieces none and amounts two; a zero total is shown as blank,
        ' and Val reads that blank back as 0 in the calculations below.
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
        ' Net estimate is sales total less purchases plus returns, using the two-decimal formatted
        ' totals; for example 15000 − (12500 + 1000) = 1500.
        TxtEstTotal.Text = Val(TxtTSalTotal.Text) - (Val(TxtPurTotal.Text) + Val(TxtTSalTotalSR.Text))
        If Val(TxtEstTotal.Text) <> 0 Then TxtEstTotal.Text = Format(Val(TxtEstTotal.Text), "0.00") Else TxtEstTotal.Text = ""
        ' Both boxes are cleared so that only one of receive or pay is filled below.
        TxtRecAmount.Text = ""
        TxtPayAmount.Text = ""
        ' The inner Format "0" rounds to a whole number before two decimals are shown, so 15000.4
        ' displays as 15000.00 and 15000.6 as 15001.00.
        TxtEstSAmount.Text = Format(Val(Format(Val(TxtTSalTotal.Text), "0")), "0.00")
        TxtEstSNetAmount.Text = Format(Val(Format(Val(TxtTSalTotal.Text), "0")), "0.00")
        TxtEstSRAmount.Text = Format(Val(Format(Val(TxtTSalTotalSR.Text), "0")), "0.00")
        TxtEstPAmount.Text = Format(Val(Format(Val(TxtPurTotal.Text), "0")), "0.00")
        TxtEstPNetAmount.Text = Format(Val(Format(Val(TxtPurTotal.Text), "0")), "0.00")
        ' Uses the rounded amounts: a positive balance goes to receive; zero or negative goes to
        ' pay as a positive figure, so 15000 − (12500 + 3000) gives pay 500.00, and an exact zero
        ' gives pay 0.00.
        If (Val(TxtEstSNetAmount.Text) - (Val(TxtEstPNetAmount.Text) + Val(TxtEstSRAmount.Text))) > 0 Then
            TxtRecAmount.Text = Format(Val(TxtEstSNetAmount.Text) - (Val(TxtEstPNetAmount.Text) + Val(TxtEstSRAmount.Text)), "0.00")
        Else
            TxtPayAmount.Text = Format((Val(TxtEstSNetAmount.Text) - (Val(TxtEstPNetAmount.Text) + Val(TxtEstSRAmount.Text))) * -1, "0.00")
        End If

    End Sub

End Class
