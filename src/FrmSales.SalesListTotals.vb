' Recomputes the summary text boxes of the sales form from four list views: sold items, their
' stones, purchased items and purchase stones. The routine clears every total, sums the list
' columns into the boxes, and adds the stone amounts and stone tax to the item amounts. It then
' formats each box or blanks it when the sum is zero. The net estimate is taken last as the sales
' total minus the purchase total, and for a fixed set of company codes the chit scheme is refilled
' afterwards. Running sums live in the boxes' Text and are re-read with Val at each step, so the
' order of the passes matters.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every column by fixed index, so a change to the column order of any of the four list
    ''' views must be mirrored here; a row with fewer subitems than an index used here would raise
    ''' an out-of-range error.
    ''' </summary>
    Private Sub calcS()
        Dim Cnt As Integer
        ' Every box is blanked before summing so each pass starts afresh instead of adding onto
        ' the previous run's figures; TxtEstTotal is handled separately at the end.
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
            ' Each sales row adds gross weight (column 3), net weight (5) and pieces (6); its
            ' amount is column 36 less the sum of columns 32 and 33.
            For Cnt = 0 To .Items.Count - 1
                TxtGrsWt.Text = Val(TxtGrsWt.Text) + Val(.Items(Cnt).SubItems(3).Text)
                TxtNetWt.Text = Val(TxtNetWt.Text) + Val(.Items(Cnt).SubItems(5).Text)
                TxtPcs.Text = Val(TxtPcs.Text) + Val(.Items(Cnt).SubItems(6).Text)
                ' For example, a row with 1000 in column 36, 50 in 32 and 30 in 33 adds 920 here
                ' and the same 920 to TxtTotal below.
                TxtSalAmt.Text = Val(TxtSalAmt.Text) + Val(Val(.Items(Cnt).SubItems(36).Text) - Val(Val(.Items(Cnt).SubItems(32).Text) + Val(.Items(Cnt).SubItems(33).Text)))
                ' Row tax is column 38 less columns 47 and 48; it is kept out of TxtTotal here and
                ' only added to it after the stone pass, together with the stone tax.
                TxtTax.Text = Val(TxtTax.Text) + Val(Val(.Items(Cnt).SubItems(38).Text) - Val(Val(.Items(Cnt).SubItems(47).Text) + Val(.Items(Cnt).SubItems(48).Text)))
                TxtTotal.Text = Val(TxtTotal.Text) + Val(Val(.Items(Cnt).SubItems(36).Text) - Val(Val(.Items(Cnt).SubItems(32).Text) + Val(.Items(Cnt).SubItems(33).Text)))
            Next
        End With

        With LstStone
            For Cnt = 0 To .Items.Count - 1
                ' Column 14 decides the split: a trimmed "D" counts the row as diamond, anything
                ' else as other stone; both kinds add their column 17 tax into the same TxtTax.
                If Trim(.Items(Cnt).SubItems(14).Text) = "D" Then
                    TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(.Items(Cnt).SubItems(6).Text)
                    TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(.Items(Cnt).SubItems(8).Text)
                    TxtTax.Text = Val(TxtTax.Text) + Val(.Items(Cnt).SubItems(17).Text)
                Else
                    TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(.Items(Cnt).SubItems(6).Text)
                    TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(.Items(Cnt).SubItems(8).Text)
                    TxtTax.Text = Val(TxtTax.Text) + Val(.Items(Cnt).SubItems(17).Text)
                End If
            Next
            ' Stone amounts join the sale amount only after the loop. Continuing the example,
            ' diamonds of 200 with tax 6 and stones of 100 with tax 3, on top of row tax 27, give
            ' TxtTax 36 and TxtSalAmt 920 + 300 = 1220.
            TxtSalAmt.Text = Val(TxtSalAmt.Text) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text))
            ' TxtTotal gets the stone amounts plus the whole TxtTax, which already holds the item
            ' tax as well, so the example ends at 920 + 300 + 36 = 1256.
            TxtTotal.Text = Val(TxtTotal.Text) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text)) + Val(TxtTax.Text)
        End With
        ' Takes the stone amounts back out, leaving the item-only amount, 1220 - 300 = 920 in the
        ' example; it must run after the stone pass has updated TxtSalAmt.
        TxtSalAmtWODiaSt.Text = Val(TxtSalAmt.Text) - Val(Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text))

        With LstPurchase
            For Cnt = 0 To .Items.Count - 1
                ' Purchase rows use the same column positions as sales rows for weight, pieces,
                ' amount and tax.
                TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Items(Cnt).SubItems(3).Text)
                TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Items(Cnt).SubItems(5).Text)
                TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Items(Cnt).SubItems(6).Text)
                TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(Val(.Items(Cnt).SubItems(36).Text) - Val(Val(.Items(Cnt).SubItems(32).Text) + Val(.Items(Cnt).SubItems(33).Text)))
                ' A trimmed, case-insensitive "SR" in column 50 flips the sign of that row's tax,
                ' so a row with 50 in column 38 and 10 across columns 47 and 48 adds -40 instead
                ' of 40.
                If UCase(Trim(.Items(Cnt).SubItems(50).Text)) = "SR" Then
                    TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(Val(.Items(Cnt).SubItems(38).Text) - Val(Val(.Items(Cnt).SubItems(47).Text) + Val(.Items(Cnt).SubItems(48).Text))) * -1)
                Else
                    TxtPurTax.Text = Val(TxtPurTax.Text) + Val(Val(.Items(Cnt).SubItems(38).Text) - Val(Val(.Items(Cnt).SubItems(47).Text) + Val(.Items(Cnt).SubItems(48).Text)))
                End If
                TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(Val(.Items(Cnt).SubItems(36).Text) - Val(Val(.Items(Cnt).SubItems(32).Text) + Val(.Items(Cnt).SubItems(33).Text)))
            Next
        End With

        With LstPurStone
            For Cnt = 0 To .Items.Count - 1
                If Trim(.Items(Cnt).SubItems(14).Text) = "D" Then
                    TxtPurDiaWt.Text = Val(TxtPurDiaWt.Text) + Val(.Items(Cnt).SubItems(6).Text)
                    TxtPurDiaAmt.Text = Val(TxtPurDiaAmt.Text) + Val(.Items(Cnt).SubItems(8).Text)
                    ' Purchase stones mark the sign flip in column 23 rather than column 50, with
                    ' the diamond test in column 14 as for sold stones.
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
            TxtPurAmt.Text = Val(TxtPurAmt.Text) + Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text))
            ' Unlike the sales side, TxtPurTax is subtracted here, so the negated tax of "SR" rows
            ' raises the purchase total; with the earlier row, a tax of -40 adds 40.
            TxtPurTotal.Text = Val(TxtPurTotal.Text) + Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text)) - Val(TxtPurTax.Text)
        End With
        ' Mirrors the sales calculation, giving the purchase amount without the diamond and stone
        ' amounts.
        TxtPurAmtWODiaSt.Text = Val(TxtPurAmt.Text) - Val(Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text))

        ' Weights get three decimals, pieces none and amounts two; a box whose sum is zero is left
        ' blank rather than showing 0.000 or 0.00.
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
        ' Computed from the already formatted totals, where a zero total was blanked; for example,
        ' sales of 1256.00 and purchases of 300.00 give 956.00, and equal totals leave the box
        ' blank.
        TxtEstTotal.Text = Val(TxtTotal.Text) - Val(TxtPurTotal.Text)
        If Not Val(TxtEstTotal.Text) = 0 Then
            TxtEstTotal.Text = Format(Val(TxtEstTotal.Text), "0.00")
        Else
            TxtEstTotal.Text = ""
        End If

        ' The company code is compared trimmed and upper-cased; only the listed codes refill the
        ' chit scheme, and any other code skips it.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            FillChitScheme()
        ElseIf UCase(Trim(compcode)) = "SRRB8" Then
            FillChitScheme()
        ElseIf UCase(Trim(compcode)) = "SRRB1" Then
            FillChitScheme()
        End If
    End Sub


End Class
