' Recomputes the form's sales and purchase summary boxes from four list views (sales items, sales
' stones, purchase items, purchase stones), then shows the estimate as the sales total minus the
' purchase total. calcS uses each text box as its own running accumulator and reads it back with
' Val on every row. That is why every box is blanked first and formatted only after all sums are
' done. Zero results are left blank. Subitems are read by fixed column index.
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each row must have enough subitems for the highest index read: 48 on sales rows, 50 on
    ''' purchase rows, 17 on stone rows and 23 on purchase stone rows, or SubItems throws.
    ''' Non-numeric cells count as zero because Val returns 0 for them.
    ''' </summary>
    Private Sub calcS()
        Dim cnt As Integer = 0
        ' Blanking resets each accumulator, since Val of an empty string is 0; without it, new
        ' sums would add onto the previous run's totals.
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
            For cnt = 0 To .Items.Count - 1
                TxtGrsWt.Text = Val(TxtGrsWt.Text) + Val(.Items(cnt).SubItems(3).Text)
                TxtNetWt.Text = Val(TxtNetWt.Text) + Val(.Items(cnt).SubItems(5).Text)
                TxtPcs.Text = Val(TxtPcs.Text) + Val(.Items(cnt).SubItems(6).Text)
                ' An item's amount is column 36 less columns 32 and 33, so 1000 - (50 + 30) gives
                ' 920. Its tax is column 38 less columns 47 and 48. TxtTotal gets the same amount
                ' here, and all tax is added to it in one step after the stone loop.
                TxtSalAmt.Text = Val(TxtSalAmt.Text) + (Val(.Items(cnt).SubItems(36).Text) - (Val(.Items(cnt).SubItems(32).Text) + Val(.Items(cnt).SubItems(33).Text)))
                TxtTax.Text = Val(TxtTax.Text) + (Val(.Items(cnt).SubItems(38).Text) - (Val(.Items(cnt).SubItems(47).Text) + Val(.Items(cnt).SubItems(48).Text)))
                TxtTotal.Text = Val(TxtTotal.Text) + (Val(.Items(cnt).SubItems(36).Text) - (Val(.Items(cnt).SubItems(32).Text) + Val(.Items(cnt).SubItems(33).Text)))
            Next
        End With

        With LstStone
            For cnt = 0 To .Items.Count - 1
                ' A trimmed type of "D" sends weight and amount to the diamond totals, and
                ' anything else to the stone totals; column 17 tax goes into TxtTax either way.
                If Trim(.Items(cnt).SubItems(14).Text) = "D" Then
                    TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(.Items(cnt).SubItems(6).Text)
                    TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(.Items(cnt).SubItems(8).Text)
                    TxtTax.Text = Val(TxtTax.Text) + Val(.Items(cnt).SubItems(17).Text)
                Else
                    TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(.Items(cnt).SubItems(6).Text)
                    TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(.Items(cnt).SubItems(8).Text)
                    TxtTax.Text = Val(TxtTax.Text) + Val(.Items(cnt).SubItems(17).Text)
                End If
            Next
            ' With diamond 200 and stone 100, TxtSalAmt becomes 920 + 300 = 1220. If item tax 50
            ' and stone tax 9 make TxtTax 59, TxtTotal becomes 920 + 300 + 59 = 1279. TxtTax must
            ' be complete before this step, so the stone loop has to run first.
            TxtSalAmt.Text = Val(TxtSalAmt.Text) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text))
            TxtTotal.Text = Val(TxtTotal.Text) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text)) + Val(TxtTax.Text)
        End With
        ' Taking the diamond and stone amounts back out leaves only the item amounts, 920 in the
        ' example.
        TxtSalAmtWODiaSt.Text = Val(TxtSalAmt.Text) - Val(Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text))

        With LstPurchase
            For cnt = 0 To .Items.Count - 1
                TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Items(cnt).SubItems(3).Text)
                TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Items(cnt).SubItems(5).Text)
                TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Items(cnt).SubItems(6).Text)
                TxtPurAmt.Text = Val(TxtPurAmt.Text) + (Val(.Items(cnt).SubItems(36).Text) - (Val(.Items(cnt).SubItems(32).Text) + Val(.Items(cnt).SubItems(33).Text)))
                ' "SR" in column 50, compared trimmed and case-insensitively, makes the row's net
                ' tax count negative; the amount and total are summed unchanged.
                If UCase(Trim(.Items(cnt).SubItems(50).Text)) = "SR" Then
                    TxtPurTax.Text = Val(TxtPurTax.Text) + Val((Val(.Items(cnt).SubItems(38).Text) - (Val(.Items(cnt).SubItems(47).Text) + Val(.Items(cnt).SubItems(48).Text))) * -1)
                Else
                    TxtPurTax.Text = Val(TxtPurTax.Text) + (Val(.Items(cnt).SubItems(38).Text) - (Val(.Items(cnt).SubItems(47).Text) + Val(.Items(cnt).SubItems(48).Text)))
                End If
                TxtPurTotal.Text = Val(TxtPurTotal.Text) + (Val(.Items(cnt).SubItems(36).Text) - (Val(.Items(cnt).SubItems(32).Text) + Val(.Items(cnt).SubItems(33).Text)))
            Next
        End With

        With LstPurStone
            For cnt = 0 To .Items.Count - 1
                If Trim(.Items(cnt).SubItems(14).Text) = "D" Then
                    TxtPurDiaWt.Text = Val(TxtPurDiaWt.Text) + Val(.Items(cnt).SubItems(6).Text)
                    TxtPurDiaAmt.Text = Val(TxtPurDiaAmt.Text) + Val(.Items(cnt).SubItems(8).Text)
                    ' Purchase stones apply the same "SR" sign flip, read from column 23, to their
                    ' column 17 tax.
                    If UCase(Trim(.Items(cnt).SubItems(23).Text)) = "SR" Then
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(cnt).SubItems(17).Text) * -1)
                    Else
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Items(cnt).SubItems(17).Text)
                    End If
                Else
                    TxtPurStWt.Text = Val(TxtPurStWt.Text) + Val(.Items(cnt).SubItems(6).Text)
                    TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Items(cnt).SubItems(8).Text)
                    If UCase(Trim(.Items(cnt).SubItems(23).Text)) = "SR" Then
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(cnt).SubItems(17).Text) * -1)
                    Else
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Items(cnt).SubItems(17).Text)
                    End If
                End If
            Next
            TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text))
            ' Here the net purchase tax is subtracted rather than added: an item of 500 with tax
            ' 20 gives 480, or 520 when the row is "SR" and the tax counts as -20.
            TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text)) - Val(TxtPurTax.Text)
        End With
        TxtPurAmtWODiaSt.Text = Val(TxtPurAmt.Text) - Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text))

        ' Formatting must wait until every sum is done, because Val reads the box text back.
        ' Weights get three decimals, pieces none and amounts two, and a zero becomes blank.
        If Val(TxtGrsWt.Text) <> 0 Then TxtGrsWt.Text = Format(Val(TxtGrsWt.Text), "0.000") Else TxtGrsWt.Text = ""
        If Val(TxtNetWt.Text) <> 0 Then TxtNetWt.Text = Format(Val(TxtNetWt.Text), "0.000") Else TxtNetWt.Text = ""
        If Val(TxtPcs.Text) <> 0 Then TxtPcs.Text = Format(Val(TxtPcs.Text), "0") Else TxtPcs.Text = ""

        If Val(TxtTotStWt.Text) <> 0 Then TxtTotStWt.Text = Format(Val(TxtTotStWt.Text), "0.000") Else TxtTotStWt.Text = ""
        If Val(TxtTotDiaWt.Text) <> 0 Then TxtTotDiaWt.Text = Format(Val(TxtTotDiaWt.Text), "0.000") Else TxtTotDiaWt.Text = ""

        If Val(TxtTotStAmt.Text) <> 0 Then TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00") Else TxtTotStAmt.Text = ""
        If Val(TxtTotDiaAmt.Text) <> 0 Then TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00") Else TxtTotDiaAmt.Text = ""
        If Val(TxtSalAmt.Text) <> 0 Then TxtSalAmt.Text = Format(Val(TxtSalAmt.Text), "0.00") Else TxtSalAmt.Text = ""
        If Val(TxtTax.Text) <> 0 Then TxtTax.Text = Format(Val(TxtTax.Text), "0.00") Else TxtTax.Text = ""
        If Val(TxtTotal.Text) <> 0 Then TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00") Else TxtTotal.Text = ""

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
        If Val(TxtPurAmtWODiaSt.Text) <> 0 Then TxtPurAmtWODiaSt.Text = Format(Val(TxtPurAmtWODiaSt.Text), "0.00") Else TxtPurAmtWODiaSt.Text = ""

        TxtEstTotal.Text = ""
        ' The estimate reads the already formatted totals, and a blank total counts as zero; with
        ' 1279.00 and 520.00 it becomes 759.00.
        TxtEstTotal.Text = Val(TxtTotal.Text) - Val(TxtPurTotal.Text)
        If Val(TxtEstTotal.Text) <> 0 Then TxtEstTotal.Text = Format(Val(TxtEstTotal.Text), "0.00") Else TxtEstTotal.Text = ""
    End Sub
End Class
