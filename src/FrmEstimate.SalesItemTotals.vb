' Recalculates the estimate's sales and purchase totals from four list views (sales items, their
' stones, purchase items, their stones) into the form's text boxes. Each total box acts as its own
' running accumulator: it is cleared to blank, then rewritten with Val(current text) plus each
' row's value. Stone sums are folded into the item amounts and grand totals, the boxes are
' formatted with zero shown as blank, and the estimate total is sales total minus purchase total.
' For certain company codes it then calls FillChitScheme.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Call this after any list view row changes; every box it writes is cleared first, so repeated
    ''' calls never double-count.
    ''' </summary>
    Private Sub calcS()
        Dim ind As Integer = 0
        ' Val("") is 0, so blanking a box starts its running sum at zero.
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
            For ind = 0 To .Items.Count - 1
                ' Blank or non-numeric cells give 0 through Val, so such rows add nothing instead
                ' of raising an error.
                TxtGrsWt.Text = Val(TxtGrsWt.Text) + Val(.Items(ind).SubItems(3).Text)
                TxtNetWt.Text = Val(TxtNetWt.Text) + Val(.Items(ind).SubItems(5).Text)
                TxtPcs.Text = Val(TxtPcs.Text) + Val(.Items(ind).SubItems(6).Text)
                ' Row amount is column 36 less columns 32 and 33; for example 1000 - (50 + 30)
                ' adds 920.
                TxtSalAmt.Text = Val(TxtSalAmt.Text) + Val(Val(.Items(ind).SubItems(36).Text) - Val(Val(.Items(ind).SubItems(32).Text) + Val(.Items(ind).SubItems(33).Text)))
                ' Row tax is column 38 less columns 47 and 48; for example 60 - (10 + 5) adds 45.
                ' Stone tax is added to this same box below.
                TxtTax.Text = Val(TxtTax.Text) + Val(Val(.Items(ind).SubItems(38).Text) - Val(Val(.Items(ind).SubItems(47).Text) + Val(.Items(ind).SubItems(48).Text)))
                ' Only the row amount goes into the total here; the tax collected in TxtTax
                ' reaches TxtTotal in one step after the stone loop.
                TxtTotal.Text = Val(TxtTotal.Text) + Val(Val(.Items(ind).SubItems(36).Text) - Val(Val(.Items(ind).SubItems(32).Text) + Val(.Items(ind).SubItems(33).Text)))
            Next
        End With

        With LstStone
            For ind = 0 To .Items.Count - 1
                ' A trimmed "D" in column 14 sends the row to the diamond totals; any other value
                ' counts as stone. Both branches read weight from column 6, amount from column 8
                ' and tax from column 17.
                If Trim(.Items(ind).SubItems(14).Text) = "D" Then
                    TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(.Items(ind).SubItems(6).Text)
                    TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(.Items(ind).SubItems(8).Text)
                    TxtTax.Text = Val(TxtTax.Text) + Val(.Items(ind).SubItems(17).Text)
                Else
                    TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(.Items(ind).SubItems(6).Text)
                    TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(.Items(ind).SubItems(8).Text)
                    TxtTax.Text = Val(TxtTax.Text) + Val(.Items(ind).SubItems(17).Text)
                End If
            Next
            ' Diamond and stone amounts are added once, after the loop. With item amount 920 and a
            ' diamond amount of 200, TxtSalAmt becomes 1120.
            TxtSalAmt.Text = Val(TxtSalAmt.Text) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text))
            ' The total gets the stone amounts plus all of TxtTax, meaning item tax and stone tax
            ' together. With 920 + 200 and tax 45 + 6, TxtTotal becomes 1171.
            TxtTotal.Text = Val(TxtTotal.Text) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text)) + Val(TxtTax.Text)
        End With
        ' Removing the stone amounts again leaves the item-only amount (920 in the example). This
        ' runs before formatting, so it works on unrounded sums.
        TxtSalAmtWODiaSt.Text = Val(TxtSalAmt.Text) - Val(Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text))

        With LstPurchase
            For ind = 0 To .Items.Count - 1
                TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Items(ind).SubItems(3).Text)
                TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Items(ind).SubItems(5).Text)
                TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Items(ind).SubItems(6).Text)
                ' Purchase rows use the same column layout as sales rows for weights, pieces and
                ' amount.
                TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(Val(.Items(ind).SubItems(36).Text) - Val(Val(.Items(ind).SubItems(32).Text) + Val(.Items(ind).SubItems(33).Text)))

                ' When column 50 is "SR" after trimming and upper-casing, the row's tax is
                ' negated. A row with tax 40 then takes 40 from TxtPurTax.
                If UCase(Trim(.Items(ind).SubItems(50).Text)) = "SR" Then
                    TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val((Val(.Items(ind).SubItems(38).Text) - Val(Val(.Items(ind).SubItems(47).Text) + Val(.Items(ind).SubItems(48).Text)))) * -1)
                Else
                    TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(ind).SubItems(38).Text) - Val(Val(.Items(ind).SubItems(47).Text) + Val(.Items(ind).SubItems(48).Text)))
                End If
                ' As with sales, the per-row purchase total holds only the amount; tax is applied
                ' after the purchase stone loop.
                TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(Val(.Items(ind).SubItems(36).Text) - Val(Val(.Items(ind).SubItems(32).Text) + Val(.Items(ind).SubItems(33).Text)))
            Next
        End With

        With LstPurStone
            For ind = 0 To .Items.Count - 1
                If Trim(.Items(ind).SubItems(14).Text) = "D" Then
                    TxtPurDiaWt.Text = Val(TxtPurDiaWt.Text) + Val(.Items(ind).SubItems(6).Text)
                    TxtPurDiaAmt.Text = Val(TxtPurDiaAmt.Text) + Val(.Items(ind).SubItems(8).Text)
                    ' For purchase stones, an "SR" flag in column 23 negates the column 17 tax in
                    ' the same way as column 50 does for purchase items.
                    If UCase(Trim(.Items(ind).SubItems(23).Text)) = "SR" Then
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(ind).SubItems(17).Text) * -1)
                    Else
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Items(ind).SubItems(17).Text)
                    End If
                Else
                    TxtPurStWt.Text = Val(TxtPurStWt.Text) + Val(.Items(ind).SubItems(6).Text)
                    TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Items(ind).SubItems(8).Text)
                    If UCase(Trim(.Items(ind).SubItems(23).Text)) = "SR" Then
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(ind).SubItems(17).Text) * -1)
                    Else
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Items(ind).SubItems(17).Text)
                    End If

                End If
            Next
            ' Diamond and stone purchase amounts join TxtPurAmt once, after every stone row has
            ' been added.
            TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text))
            ' Here the accumulated purchase tax, with SR rows already negated, is subtracted from
            ' the purchase total, while the sales side adds its tax.
            TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text)) - Val(TxtPurTax.Text)
        End With
        ' Item-only purchase amount, taken from the raw sums before any formatting.
        TxtPurAmtWODiaSt.Text = Val(TxtPurAmt.Text) - Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text))
        ' Formatting comes last because the derived values above read the unformatted sums. A zero
        ' result becomes blank, weights get three decimals, pieces none and amounts two.
        If Not Val(TxtGrsWt.Text) = 0 Then
            TxtGrsWt.Text = Format(Val(TxtGrsWt.Text), "0.000")
        Else
            TxtGrsWt.Text = ""
        End If

        If Not Val(TxtNetWt.Text) = 0 Then
            TxtNetWt.Text = Format(Val(TxtNetWt.Text), "0.000")
        Else
            TxtNetWt.Text = ""
        End If
        If Not Val(TxtPcs.Text) = 0 Then
            TxtPcs.Text = Format(Val(TxtPcs.Text), "0")
        Else
            TxtPcs.Text = ""
        End If
        If Not Val(TxtTotStWt.Text) = 0 Then
            TxtTotStWt.Text = Format(Val(TxtTotStWt.Text), "0.000")
        Else
            TxtTotStWt.Text = ""
        End If
        If Not Val(TxtTotDiaWt.Text) = 0 Then
            TxtTotDiaWt.Text = Format(Val(TxtTotDiaWt.Text), "0.000")
        Else
            TxtTotDiaWt.Text = ""
        End If
        If Not Val(TxtTotStAmt.Text) = 0 Then
            TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00")
        Else
            TxtTotStAmt.Text = ""
        End If
        If Not Val(TxtTotDiaAmt.Text) = 0 Then
            TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00")
        Else
            TxtTotDiaAmt.Text = ""
        End If
        If Not Val(TxtSalAmt.Text) = 0 Then
            TxtSalAmt.Text = Format(Val(TxtSalAmt.Text), "0.00")
        Else
            TxtSalAmt.Text = ""
        End If
        If Not Val(TxtTax.Text) = 0 Then
            TxtTax.Text = Format(Val(TxtTax.Text), "0.00")
        Else
            TxtTax.Text = ""
        End If
        If Not Val(TxtTotal.Text) = 0 Then
            TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00")
        Else
            TxtTotal.Text = ""
        End If

        If Not Val(TxtPurGrsWt.Text) = 0 Then
            TxtPurGrsWt.Text = Format(Val(TxtPurGrsWt.Text), "0.000")
        Else
            TxtPurGrsWt.Text = ""
        End If

        If Not Val(TxtPurNetWt.Text) = 0 Then
            TxtPurNetWt.Text = Format(Val(TxtPurNetWt.Text), "0.000")
        Else
            TxtPurNetWt.Text = ""
        End If
        If Not Val(TxtPurPcs.Text) = 0 Then
            TxtPurPcs.Text = Format(Val(TxtPurPcs.Text), "0")
        Else
            TxtPurPcs.Text = ""
        End If
        If Not Val(TxtPurStWt.Text) = 0 Then
            TxtPurStWt.Text = Format(Val(TxtPurStWt.Text), "0.000")
        Else
            TxtPurStWt.Text = ""
        End If
        If Not Val(TxtPurDiaWt.Text) = 0 Then
            TxtPurDiaWt.Text = Format(Val(TxtPurDiaWt.Text), "0.000")
        Else
            TxtPurDiaWt.Text = ""
        End If
        If Not Val(TxtPurStAmt.Text) = 0 Then
            TxtPurStAmt.Text = Format(Val(TxtPurStAmt.Text), "0.00")
        Else
            TxtPurStAmt.Text = ""
        End If
        If Not Val(TxtPurDiaAmt.Text) = 0 Then
            TxtPurDiaAmt.Text = Format(Val(TxtPurDiaAmt.Text), "0.00")
        Else
            TxtPurDiaAmt.Text = ""
        End If

        If Not Val(TxtPurAmt.Text) = 0 Then
            TxtPurAmt.Text = Format(Val(TxtPurAmt.Text), "0.00")
        Else
            TxtPurAmt.Text = ""
        End If
        If Not Val(TxtPurTax.Text) = 0 Then
            TxtPurTax.Text = Format(Val(TxtPurTax.Text), "0.00")
        Else
            TxtPurTax.Text = ""
        End If
        If Not Val(TxtPurTotal.Text) = 0 Then
            TxtPurTotal.Text = Format(Val(TxtPurTotal.Text), "0.00")
        Else
            TxtPurTotal.Text = ""
        End If
        ' The two item-only amounts are formatted only here, so they had to be computed first, at
        ' the earlier steps.
        If Not Val(TxtSalAmtWODiaSt.Text) = 0 Then
            TxtSalAmtWODiaSt.Text = Format(Val(TxtSalAmtWODiaSt.Text), "0.00")
        Else
            TxtSalAmtWODiaSt.Text = ""
        End If
        If Not Val(TxtPurAmtWODiaSt.Text) = 0 Then
            TxtPurAmtWODiaSt.Text = Format(Val(TxtPurAmtWODiaSt.Text), "0.00")
        Else
            TxtPurAmtWODiaSt.Text = ""
        End If
        TxtEstTotal.Text = ""
        ' This reads the already formatted totals; a total blanked for being zero counts as 0
        ' through Val. For example, 1171.00 - 400.00 gives 771.
        TxtEstTotal.Text = Val(TxtTotal.Text) - Val(TxtPurTotal.Text)
        If Not Val(TxtEstTotal.Text) = 0 Then
            TxtEstTotal.Text = Format(Val(TxtEstTotal.Text), "0.00")
        Else
            TxtEstTotal.Text = ""
        End If

        ' FillChitScheme runs only when the trimmed, upper-cased company code from conset matches
        ' one of the listed codes; every branch makes the same call.
        If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
            FillChitScheme()
        ElseIf UCase(Trim(conset.compcode)) = "SRRB8" Then
            FillChitScheme()
        ElseIf UCase(Trim(conset.compcode)) = "SRRB1" Then
            FillChitScheme()
        End If

    End Sub
End Class
