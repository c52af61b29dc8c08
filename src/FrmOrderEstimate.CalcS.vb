' Recalculates the order estimate's sales, purchase and net totals from four list views: sales
' items, sales stones, purchase items and purchase stones. calcS first blanks every total box and
' then adds each row into it, so each running sum lives as text that Val reads back on the next
' row. Stone amounts are folded into the sale and purchase amounts only after their item loops.
' The "without diamond/stone" amounts are taken from those folded sums. Every total is then
' formatted, with zero shown as blank, and the estimate total is sales total minus purchase total,
' read back from the formatted boxes.
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call rebuilds every total from the current list contents and leaves no other state
    ''' behind, so it can be run again after any row is added, edited or removed.
    ''' </summary>
    Private Sub calcS()
        Dim J As Integer = 0
        ' The loops below add onto whatever text is already in the box, and Val("") is 0. Blanking
        ' every box first makes each sum start from zero, so a second call does not double the
        ' totals.
        TxtGrsWt.Text = ""
        TxtNetWt.Text = ""
        TxtPcs.Text = ""
        TxtSalAmt.Text = ""
        TxtTax.Text = ""
        TxtTotal.Text = ""
        TxtTotStAmt.Text = ""
        TxtTotDiaAmt.Text = ""
        TxtTotDiaWt.Text = ""
        TxtTotStWt.Text = ""
        TxtSalAmtWODiaSt.Text = ""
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
        With LstSales
            For J = 0 To .Items.Count - 1
                ' Gross weight, net weight and pieces come from sub-items 3, 5 and 6. Val turns a
                ' blank or non-numeric cell into 0, so a bad cell adds nothing instead of raising
                ' an error.
                TxtGrsWt.Text = Val(TxtGrsWt.Text) + Val(.Items(J).SubItems(3).Text)
                TxtNetWt.Text = Val(TxtNetWt.Text) + Val(.Items(J).SubItems(5).Text)
                TxtPcs.Text = Val(TxtPcs.Text) + Val(.Items(J).SubItems(6).Text)
                ' The per-row amount is sub-item 36 minus the sum of sub-items 32 and 33. For
                ' example, 1000 - (100 + 50) adds 850.
                TxtSalAmt.Text = Val(TxtSalAmt.Text) + Val(Val(.Items(J).SubItems(36).Text) - Val(Val(.Items(J).SubItems(32).Text) + Val(.Items(J).SubItems(33).Text)))
                ' Row tax is sub-item 38 minus the sum of sub-items 47 and 48. Stone tax is added
                ' onto this same box later.
                TxtTax.Text = Val(TxtTax.Text) + Val(Val(.Items(J).SubItems(38).Text) - Val(Val(.Items(J).SubItems(47).Text) + Val(.Items(J).SubItems(48).Text)))
                ' The running total gets the same net amount as the sale amount, without tax. The
                ' whole tax is added once, after the stone loop.
                TxtTotal.Text = Val(TxtTotal.Text) + Val(Val(.Items(J).SubItems(36).Text) - Val(Val(.Items(J).SubItems(32).Text) + Val(.Items(J).SubItems(33).Text)))
            Next J
        End With
        With LstStone
            For J = 0 To .Items.Count - 1
                ' A row whose trimmed sub-item 14 is exactly "D" goes to the diamond weight and
                ' amount. Any other value, blank included, goes to the stone weight and amount.
                ' Both branches add sub-item 17 to the sale tax.
                If Trim(.Items(J).SubItems(14).Text) = "D" Then
                    TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(.Items(J).SubItems(6).Text)
                    TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(.Items(J).SubItems(8).Text)
                    TxtTax.Text = Val(TxtTax.Text) + Val(.Items(J).SubItems(17).Text)
                Else
                    TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(.Items(J).SubItems(6).Text)
                    TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(.Items(J).SubItems(8).Text)
                    TxtTax.Text = Val(TxtTax.Text) + Val(.Items(J).SubItems(17).Text)
                End If
            Next J
            ' Adds the diamond and stone amounts to the sale amount. For example, items 850 plus
            ' diamonds 200 plus stones 50 gives 1100.
            TxtSalAmt.Text = Val(TxtSalAmt.Text) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text))
            ' The grand total gets the stone amounts plus TxtTax, which by now holds both item and
            ' stone tax.
            TxtTotal.Text = Val(TxtTotal.Text) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text)) + Val(TxtTax.Text)
        End With
        TxtSalAmtWODiaSt.Text = Val(TxtSalAmt.Text) - Val(Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text))
        With LstPurchase
            For J = 0 To .Items.Count - 1
                TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Items(J).SubItems(3).Text)
                TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Items(J).SubItems(5).Text)
                TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Items(J).SubItems(6).Text)
                TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(Val(.Items(J).SubItems(36).Text) - Val(Val(.Items(J).SubItems(32).Text) + Val(.Items(J).SubItems(33).Text)))
                ' When trimmed sub-item 50 is "SR" in any letter case, the row's tax is negated
                ' before it is added. A tax of 30 then lowers TxtPurTax by 30.
                If UCase(Trim(.Items(J).SubItems(50).Text)) = "SR" Then
                    TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(Val(.Items(J).SubItems(38).Text) - Val(Val(.Items(J).SubItems(47).Text) + Val(.Items(J).SubItems(48).Text))) * -1)
                Else
                    TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(J).SubItems(38).Text) - Val(Val(.Items(J).SubItems(47).Text) + Val(.Items(J).SubItems(48).Text)))
                End If
                ' The purchase total adds only the net row amount here, the same way the sales
                ' total does.
                TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(Val(.Items(J).SubItems(36).Text) - Val(Val(.Items(J).SubItems(32).Text) + Val(.Items(J).SubItems(33).Text)))
            Next J
        End With
        With LstPurStone
            For J = 0 To .Items.Count - 1
                If Trim(.Items(J).SubItems(14).Text) = "D" Then
                    TxtPurDiaWt.Text = Val(TxtPurDiaWt.Text) + Val(.Items(J).SubItems(6).Text)
                    TxtPurDiaAmt.Text = Val(TxtPurDiaAmt.Text) + Val(.Items(J).SubItems(8).Text)
                    ' For stone rows the "SR" flag is read from sub-item 23 instead. It negates
                    ' sub-item 17 in both the diamond and the stone branch.
                    If UCase(Trim(.Items(J).SubItems(23).Text)) = "SR" Then
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(J).SubItems(17).Text) * -1)
                    Else
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Items(J).SubItems(17).Text)
                    End If
                Else
                    TxtPurStWt.Text = Val(TxtPurStWt.Text) + Val(.Items(J).SubItems(6).Text)
                    TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Items(J).SubItems(8).Text)
                    If UCase(Trim(.Items(J).SubItems(23).Text)) = "SR" Then
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(J).SubItems(17).Text) * -1)
                    Else
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Items(J).SubItems(17).Text)
                    End If
                End If
            Next J
            TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text))
            ' Adds the diamond and stone amounts and then subtracts the accumulated purchase tax.
            ' For example, items 500 plus diamonds 100 minus tax 20 gives 580.
            TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text)) - Val(TxtPurTax.Text)
        End With
        TxtPurAmtWODiaSt.Text = Val(TxtPurAmt.Text) - Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text))
        ' From here on, each nonzero total, negative ones included, gets fixed decimals: three for
        ' weights, none for pieces and two for amounts. A total of exactly zero is shown as a
        ' blank box.
        If Val(TxtGrsWt.Text) <> 0 Then
            TxtGrsWt.Text = Format(Val(TxtGrsWt.Text), "0.000")
        Else
            TxtGrsWt.Text = ""
        End If
        If Val(TxtNetWt.Text) <> 0 Then
            TxtNetWt.Text = Format(Val(TxtNetWt.Text), "0.000")
        Else
            TxtNetWt.Text = ""
        End If
        If Val(TxtPcs.Text) <> 0 Then
            TxtPcs.Text = Format(Val(TxtPcs.Text), "0")
        Else
            TxtPcs.Text = ""
        End If
        If Val(TxtTotStWt.Text) <> 0 Then
            TxtTotStWt.Text = Format(Val(TxtTotStWt.Text), "0.000")
        Else
            TxtTotStWt.Text = ""
        End If
        If Val(TxtTotDiaWt.Text) <> 0 Then
            TxtTotDiaWt.Text = Format(Val(TxtTotDiaWt.Text), "0.000")
        Else
            TxtTotDiaWt.Text = ""
        End If
        If Val(TxtTotStAmt.Text) <> 0 Then
            TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00")
        Else
            TxtTotStAmt.Text = ""
        End If
        If Val(TxtTotDiaAmt.Text) <> 0 Then
            TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00")
        Else
            TxtTotDiaAmt.Text = ""
        End If
        If Val(TxtSalAmt.Text) <> 0 Then
            TxtSalAmt.Text = Format(Val(TxtSalAmt.Text), "0.00")
        Else
            TxtSalAmt.Text = ""
        End If
        If Val(TxtTax.Text) <> 0 Then
            TxtTax.Text = Format(Val(TxtTax.Text), "0.00")
        Else
            TxtTax.Text = ""
        End If
        If Val(TxtTotal.Text) <> 0 Then
            TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00")
        Else
            TxtTotal.Text = ""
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
        If Val(TxtSalAmtWODiaSt.Text) <> 0 Then
            TxtSalAmtWODiaSt.Text = Format(Val(TxtSalAmtWODiaSt.Text), "0.00")
        Else
            TxtSalAmtWODiaSt.Text = ""
        End If
        If Val(TxtPurAmtWODiaSt.Text) <> 0 Then
            TxtPurAmtWODiaSt.Text = Format(Val(TxtPurAmtWODiaSt.Text), "0.00")
        Else
            TxtPurAmtWODiaSt.Text = ""
        End If
        TxtEstTotal.Text = ""
        ' This reads the boxes after formatting, so a blank sales or purchase total counts as 0.
        ' For example, 1150.00 - 580.00 shows 570.00, and the result is negative when the purchase
        ' total is larger.
        TxtEstTotal.Text = Val(TxtTotal.Text) - Val(TxtPurTotal.Text)
        If Val(TxtEstTotal.Text) <> 0 Then
            TxtEstTotal.Text = Format(Val(TxtEstTotal.Text), "0.00")
        Else
            TxtEstTotal.Text = ""
        End If
    End Sub
End Class
