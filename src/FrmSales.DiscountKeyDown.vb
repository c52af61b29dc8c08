' Handles the Enter key in TxtDiscount, either by spreading a typed bill discount over the stone
' lines in LstStone and the sales lines in LstSales, or by undoing a discount that was already
' applied. All working state sits in list subitem columns. Each stone line keeps its plain amount,
' tax percentage, tax and total in columns 8, 16, 17 and 18. Each sales line keeps plain,
' percentage, tax and total in 36, 37, 38 and 39, with the sums of its stones folded in through
' 32, 33, 47 and 48. TxtDisc holds the amount already applied, and calcS (plus calc1 on release)
' is called once the columns change. Any other key is passed on to TxtKeyPress_KeyDown.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The discount is shared out in proportion. promisedVal is the typed discount divided by
    ''' TxtTotal. Each line before the last gets its total times that ratio, rounded to a whole
    ''' amount. Whatever is left of the balance goes whole to the line where the loop stops, so the
    ''' shares add up exactly to the typed figure. Stones are discounted first and sales lines
    ''' after, and both draw on the same balance.
    ''' </summary>
    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        ' promisedVal is the discount-to-total ratio, fixed for the whole run. For example, 60
        ' against a TxtTotal of 1200 gives 0.05.
        Dim promisedVal As Double
        ' Promised is the balance still to hand out. It shrinks by each proportional share D, and
        ' the final line reached takes whatever remains.
        Dim Promised As Double
        Dim D As Double
        Dim ItemAmount As Double
        Dim Tax, plvalue, TempPlain, DiscountPercentage As Double
        Dim i As Integer
        If e.KeyCode = Keys.Enter Then
            ' When ProductWiseDisc is set, calcS runs and focus moves to TxtCash, but the handler
            ' does not exit here. It carries on into the bill discount steps below.
            If ProductWiseDisc = True Then
                calcS()
                TxtCash.Focus()
            End If
            i = 0
            ' A non-zero TxtDisc means a bill discount is already spread over the lines. A second
            ' discount is never stacked on top of it; the user can only release the existing one.
            If Val(TxtDisc.Text) <> 0 Then
                ' No is the default button. Answering No keeps the existing discount: a new
                ' non-zero entry is cleared for retyping, otherwise focus simply moves on to
                ' TxtCash.
                If MsgBox("Already Discount Issued Rs." & Val(TxtDisc.Text) & " Are You Release Previous Discount", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "A.Ravindran") = MsgBoxResult.No Then
                    If Val(TxtDiscount.Text) <> 0 Then
                        TxtDiscount.Text = ""
                        TxtDiscount.Focus()
                    Else
                        TxtCash.Focus()
                    End If
                    Exit Sub
                Else
                    ' Release path: each sales line's 36, 38 and 39 are reset from the values held
                    ' in 87, 88 and 89, and the line's discount share in 86 is set to zero.
                    With LstSales
                        For i = 0 To .Items.Count - 1
                            'GROSSWT,NET WT,LESS WT,ADDITIONAL AMT,DISCOUNT AMT,AMOUNT
                            .Items(i).SubItems(36).Text = Val(.Items(i).SubItems(87).Text)   'GROSSWT
                            .Items(i).SubItems(38).Text = Val(.Items(i).SubItems(88).Text)  'NET WT
                            .Items(i).SubItems(39).Text = Val(.Items(i).SubItems(89).Text)   'LESS WT
                            .Items(i).SubItems(86).Text = 0
                        Next i
                    End With
                    ' Stone lines are reset the same way: 8, 17 and 18 are taken from 42, 43 and
                    ' 44, and the stone's discount share in 41 is set to zero.
                    With LstStone
                        For i = 0 To .Items.Count - 1
                            .Items(i).SubItems(8).Text = Val(.Items(i).SubItems(42).Text)
                            .Items(i).SubItems(17).Text = Val(.Items(i).SubItems(43).Text)
                            .Items(i).SubItems(18).Text = Val(.Items(i).SubItems(44).Text)
                            .Items(i).SubItems(41).Text = 0
                        Next i
                    End With
                    ' The MsfSA grid is reset from row 1 upward, and row 0 is not touched. Column
                    ' 98 is zeroed, 36, 90 and 92 are taken from 99, 38 and 93 from 100, and 39
                    ' and 94 from 101.
                    With MsfSA
                        For i = 1 To .Rows.Count - 1
                            .Item(i, 98) = 0
                            .Item(i, 36) = MsfSA.Item(i, 99)
                            .Item(i, 90) = MsfSA.Item(i, 99)
                            .Item(i, 92) = MsfSA.Item(i, 99)
                            .Item(i, 38) = MsfSA.Item(i, 100)
                            .Item(i, 93) = MsfSA.Item(i, 100)
                            .Item(i, 39) = MsfSA.Item(i, 101)
                            .Item(i, 94) = MsfSA.Item(i, 101)
                        Next i
                    End With
                    ' Both boxes are emptied, so the next Enter finds TxtDisc at zero and takes
                    ' the apply path instead of asking again.
                    TxtDiscount.Text = ""
                    TxtDisc.Text = ""
                    ' Rebuilds each sales line's stone sums from the restored stones. A stone
                    ' belongs to a line when their column 13 values are equal. A stone whose
                    ' column 14 reads D, ignoring case and spaces, adds its column 8 into 33 and
                    ' its column 17 into 48; any other stone adds them into 32 and 47. With no
                    ' stones at all, these columns are left as they are.
                    With LstSales
                        If LstStone.Items.Count > 0 Then
                            Dim j As Integer
                            Dim ITEMNO As Integer
                            ITEMNO = 0
                            For i = 0 To .Items.Count - 1
                                .Items(i).SubItems(32).Text = ""
                                .Items(i).SubItems(33).Text = ""
                                .Items(i).SubItems(47).Text = ""
                                .Items(i).SubItems(48).Text = ""
                                For j = 0 To LstStone.Items.Count - 1
                                    If Val(.Items(i).SubItems(13).Text) = Val(LstStone.Items(j).SubItems(13).Text) Then
                                        If UCase(Trim(LstStone.Items(j).SubItems(14).Text)) = "D" Then
                                            .Items(i).SubItems(33).Text = Val(.Items(i).SubItems(33).Text) + Val(LstStone.Items(j).SubItems(8).Text)
                                            .Items(i).SubItems(48).Text = Val(.Items(i).SubItems(48).Text) + Val(LstStone.Items(j).SubItems(17).Text)
                                        Else 'A
                                            .Items(i).SubItems(32).Text = Val(.Items(i).SubItems(32).Text) + Val(LstStone.Items(j).SubItems(8).Text)
                                            .Items(i).SubItems(47).Text = Val(.Items(i).SubItems(47).Text) + Val(LstStone.Items(j).SubItems(17).Text)
                                        End If
                                    End If
                                Next j
                            Next i
                        End If
                    End With
                    ' The release path ends here, so the TxtCash focus at the bottom of the
                    ' handler is not reached on this route.
                    calc1()
                    calcS()
                    Exit Sub
                End If
            Else
                ' Apply path. TxtDisc is cleared and calcS runs before the ratio is read, so
                ' TxtTotal reflects the undiscounted lines.
                TxtDisc.Text = ""
                calcS()
                Promised = Val(TxtDiscount.Text)
                promisedVal = Val(TxtDiscount.Text) / Val(TxtTotal.Text)

                ' A zero entry matches neither branch. Only the clearing and calcS above happen,
                ' and then focus goes to TxtCash.
                If Val(TxtDiscount.Text) > 0 Then
                    With LstStone
                        For i = 0 To .Items.Count - 1
                            ' TempPlain, the stone's plain amount plus its tax (8 + 17), is the
                            ' base that the share is taken from.
                            plvalue = Format(Val(.Items(i).SubItems(8).Text), "0.00")
                            DiscountPercentage = Val(.Items(i).SubItems(16).Text)
                            Tax = Format(Val(.Items(i).SubItems(17).Text), "0.00")
                            TempPlain = Val(Format(Val(.Items(i).SubItems(8).Text) + Val(.Items(i).SubItems(17).Text), "0.00"))
                            ItemAmount = Val(Format(Val(.Items(i).SubItems(8).Text) + Val(.Items(i).SubItems(17).Text), "0.00"))
                            ' Because of the OrElse, every stone takes a proportional share
                            ' whenever LstSales has any items, and none takes the remainder, which
                            ' is left for the sales loop. With no sales lines, the last stone
                            ' takes what is left. An earlier stone takes it instead if the balance
                            ' no longer exceeds its share.
                            If (Promised > Val(Format(Val(Val(promisedVal) * Val(TempPlain)), "0")) And i < .Items.Count - 1) OrElse LstSales.Items.Count > 0 Then
                                ' D is rounded to a whole amount and recorded in column 41 as this
                                ' stone's share of the discount.
                                D = Format(Val(Val(TempPlain) * Val(promisedVal)), "0")
                                .Items(i).SubItems(41).Text = D
                                ' Without tax, the share comes straight off the plain amount and
                                ' the percentage is written back as zero. With tax, the reduced
                                ' total is split again: plain is total / (1 + pct/100) to one
                                ' decimal, tax is the difference to one decimal, and plain is
                                ' re-derived as total minus tax so the two always add back to the
                                ' total.
                                If Val(Tax) = 0 Then
                                    plvalue = Format(Val(TempPlain) - Val(D), "0.00")
                                    TempPlain = Val(plvalue)
                                    Tax = 0
                                    DiscountPercentage = 0
                                    .Items(i).SubItems(8).Text = Val(plvalue)
                                    .Items(i).SubItems(16).Text = Val(DiscountPercentage)
                                    .Items(i).SubItems(17).Text = Val(Tax)
                                    .Items(i).SubItems(18).Text = Val(TempPlain)
                                Else
                                    TempPlain = Val(TempPlain) - Val(D)
                                    plvalue = Format(Val(TempPlain) / Val(1 + Val(Val(DiscountPercentage) / 100)), "0.0")
                                    Tax = Format(Val(TempPlain) - Val(plvalue), "0.0")
                                    plvalue = Format(Val(TempPlain) - Val(Tax), "0.00")
                                    .Items(i).SubItems(8).Text = Val(plvalue)
                                    .Items(i).SubItems(16).Text = Val(DiscountPercentage)
                                    .Items(i).SubItems(17).Text = Val(Tax)
                                    .Items(i).SubItems(18).Text = Val(TempPlain)
                                End If
                                ' The balance goes down by exactly the rounded share, so the
                                ' rounding on every earlier line is absorbed by whichever line
                                ' takes the remainder.
                                Promised = Val(Promised) - Val(D)
                            Else
                                ' Remainder branch: this stone takes the whole remaining balance
                                ' instead of a proportional share, and the loop stops, so any
                                ' stones after it receive no discount.
                                .Items(i).SubItems(41).Text = Promised
                                If Val(Tax) = 0 Then
                                    plvalue = Format(Val(TempPlain) - Val(Promised), "0.00")
                                    TempPlain = Val(plvalue)
                                    Tax = 0
                                    DiscountPercentage = 0
                                    .Items(i).SubItems(8).Text = Val(plvalue)
                                    .Items(i).SubItems(16).Text = Val(DiscountPercentage)
                                    .Items(i).SubItems(17).Text = Val(Tax)
                                    .Items(i).SubItems(18).Text = Val(TempPlain)
                                Else
                                    TempPlain = Val(TempPlain) - Val(Promised)
                                    plvalue = Format(Val(TempPlain) / Val(1 + Val(Val(DiscountPercentage) / 100)), "0.0")
                                    Tax = Format(Val(TempPlain) - Val(plvalue), "0.0")
                                    plvalue = Format(Val(TempPlain) - Val(Tax), "0.00")
                                    .Items(i).SubItems(8).Text = Val(plvalue)
                                    .Items(i).SubItems(16).Text = Val(DiscountPercentage)
                                    .Items(i).SubItems(17).Text = Val(Tax)
                                    .Items(i).SubItems(18).Text = Val(TempPlain)
                                End If
                                Exit For
                            End If
                        Next i
                    End With
                    With LstSales
                        'GROSSWT,NET WT,LESS WT,ADDITIONAL AMT,DISCOUNT AMT,AMOUNT
                        For i = 0 To .Items.Count - 1
                            ' The sales loop works only on each line's own amount. The stone plain
                            ' sums (32, 33) and stone tax sums (47, 48) are subtracted from 36, 38
                            ' and 39 first, so stones discounted above are not discounted a second
                            ' time through their line.
                            plvalue = Format(Val(.Items(i).SubItems(36).Text) - (Val(.Items(i).SubItems(32).Text) + Val(.Items(i).SubItems(33).Text)), "0.00")
                            DiscountPercentage = Val(.Items(i).SubItems(37).Text)
                            Tax = Format(Val(.Items(i).SubItems(38).Text) - (Val(.Items(i).SubItems(47).Text) + Val(.Items(i).SubItems(48).Text)), "0.00")
                            TempPlain = Val(.Items(i).SubItems(39).Text) - (Val(.Items(i).SubItems(32).Text) + Val(.Items(i).SubItems(33).Text) + Val(.Items(i).SubItems(47).Text) + Val(.Items(i).SubItems(48).Text))
                            ItemAmount = Val(.Items(i).SubItems(39).Text)
                            ' This loop has no OrElse, so the last sales line always takes the
                            ' remainder. For example, a 60 discount at ratio 0.05 on two lines
                            ' gives the first line, with a total of 472, a share of 24, and the 36
                            ' left goes whole to the second line.
                            If Promised > Val(Format(Val(Val(promisedVal) * Val(TempPlain)), "0")) And i < .Items.Count - 1 Then
                                D = Format(Val(Val(TempPlain) * Val(promisedVal)), "0")
                                .Items(i).SubItems(86).Text = D
                                If Val(Tax) = 0 Then
                                    plvalue = Format(Val(TempPlain) - Val(D), "0.00")
                                    TempPlain = Val(plvalue)
                                    Tax = 0
                                    DiscountPercentage = 0
                                    .Items(i).SubItems(36).Text = Val(plvalue)
                                    .Items(i).SubItems(37).Text = Val(DiscountPercentage)
                                    .Items(i).SubItems(38).Text = Val(Tax)
                                    .Items(i).SubItems(39).Text = Val(TempPlain)
                                Else
                                    ' Continuing the example: 472 - 24 leaves 448, and 448 / 1.18
                                    ' = 379.66, shown as 379.7. Tax is 448 - 379.7 = 68.3 and
                                    ' plain is 379.70, so 36, 38 and 39 become 379.7, 68.3 and
                                    ' 448.
                                    TempPlain = Val(TempPlain) - Val(D)
                                    plvalue = Format(Val(TempPlain) / Val(1 + Val(Val(DiscountPercentage) / 100)), "0.0")
                                    Tax = Format(Val(TempPlain) - Val(plvalue), "0.0")
                                    plvalue = Format(Val(TempPlain) - Val(Tax), "0.00")
                                    .Items(i).SubItems(36).Text = Val(plvalue)
                                    .Items(i).SubItems(37).Text = Val(DiscountPercentage)
                                    .Items(i).SubItems(38).Text = Val(Tax)
                                    .Items(i).SubItems(39).Text = Val(TempPlain)
                                End If
                                Promised = Val(Promised) - Val(D)
                            Else
                                ' The line where the loop stops gets the whole remaining balance
                                ' in 86, and the lines after it are left undiscounted.
                                .Items(i).SubItems(86).Text = Promised
                                If Val(Tax) = 0 Then
                                    plvalue = Format(Val(TempPlain) - Val(Promised), "0.00")
                                    TempPlain = Val(plvalue)
                                    Tax = 0
                                    DiscountPercentage = 0
                                    .Items(i).SubItems(36).Text = Val(plvalue)
                                    .Items(i).SubItems(37).Text = Val(DiscountPercentage)
                                    .Items(i).SubItems(38).Text = Val(Tax)
                                    .Items(i).SubItems(39).Text = Val(TempPlain)
                                Else
                                    TempPlain = Val(TempPlain) - Val(Promised)
                                    plvalue = Format(Val(TempPlain) / Val(1 + Val(Val(DiscountPercentage) / 100)), "0.0")
                                    Tax = Format(Val(TempPlain) - Val(plvalue), "0.0")
                                    plvalue = Format(Val(TempPlain) - Val(Tax), "0.00")
                                    .Items(i).SubItems(36).Text = Val(plvalue)
                                    .Items(i).SubItems(37).Text = Val(DiscountPercentage)
                                    .Items(i).SubItems(38).Text = Val(Tax)
                                    .Items(i).SubItems(39).Text = Val(TempPlain)
                                End If
                                Exit For
                            End If
                        Next i
                    End With
                    ' The applied figure moves into TxtDisc. This marks the bill as discounted, so
                    ' the next Enter offers to release it. TxtDiscount is emptied.
                    TxtDisc.Text = TxtDiscount.Text
                    TxtDiscount.Text = ""
                    Dim ITEMNO As Integer
                    Dim j As Integer
                    With LstSales
                        ' The stone sums are rebuilt from the discounted stone columns, using the
                        ' same matching rule as in the release path. Without any stones this whole
                        ' block is skipped, and 36, 38 and 39 keep only the line's own discounted
                        ' figures.
                        If LstStone.Items.Count > 0 Then
                            ITEMNO = 0
                            For i = 0 To .Items.Count - 1
                                .Items(i).SubItems(32).Text = ""
                                .Items(i).SubItems(33).Text = ""
                                .Items(i).SubItems(47).Text = ""
                                .Items(i).SubItems(48).Text = ""
                                For j = 0 To LstStone.Items.Count - 1
                                    If Val(.Items(i).SubItems(13).Text) = Val(LstStone.Items(j).SubItems(13).Text) Then
                                        If UCase(Trim(LstStone.Items(j).SubItems(14).Text)) = "D" Then
                                            .Items(i).SubItems(33).Text = Val(.Items(i).SubItems(33).Text) + Val(LstStone.Items(j).SubItems(8).Text)
                                            .Items(i).SubItems(48).Text = Val(.Items(i).SubItems(48).Text) + Val(LstStone.Items(j).SubItems(17).Text)
                                        Else 'A
                                            .Items(i).SubItems(32).Text = Val(.Items(i).SubItems(32).Text) + Val(LstStone.Items(j).SubItems(8).Text)
                                            .Items(i).SubItems(47).Text = Val(.Items(i).SubItems(47).Text) + Val(LstStone.Items(j).SubItems(17).Text)
                                        End If
                                    End If
                                Next j
                            Next i
                            ' Adds the refreshed stone sums back onto each line: 36 gains 32 + 33,
                            ' 38 gains 47 + 48, and 39 is set to the new 36 plus the new 38. This
                            ' keeps each line's total equal to its plain amount plus its tax.
                            For i = 0 To .Items.Count - 1
                                .Items(i).SubItems(36).Text = Val(.Items(i).SubItems(36).Text) + Val(.Items(i).SubItems(32).Text) + Val(.Items(i).SubItems(33).Text)  'GROSSWT
                                .Items(i).SubItems(38).Text = Val(.Items(i).SubItems(38).Text) + Val(.Items(i).SubItems(47).Text) + Val(.Items(i).SubItems(48).Text) 'NET WT
                                .Items(i).SubItems(39).Text = Val(.Items(i).SubItems(36).Text) + Val(.Items(i).SubItems(38).Text) 'LESS WT
                            Next i
                        End If
                    End With
                    calcS()
                ElseIf Val(TxtDiscount.Text) < 0 Then
                    ' A negative entry adds to the lines instead of reducing them. Only sales
                    ' lines are changed here; stone lines and their column 41 keep their current
                    ' values. The figures are read without the two-decimal formatting used in the
                    ' positive branch.
                    With LstSales
                        For i = 0 To .Items.Count - 1
                            plvalue = Val(.Items(i).SubItems(36).Text) - (Val(.Items(i).SubItems(32).Text) + Val(.Items(i).SubItems(33).Text))
                            DiscountPercentage = Val(.Items(i).SubItems(37).Text)
                            Tax = Val(.Items(i).SubItems(38).Text) - (Val(.Items(i).SubItems(47).Text) + Val(.Items(i).SubItems(48).Text))
                            TempPlain = Val(.Items(i).SubItems(39).Text) - (Val(.Items(i).SubItems(32).Text) + Val(.Items(i).SubItems(33).Text) + Val(.Items(i).SubItems(47).Text) + Val(.Items(i).SubItems(48).Text))
                            ItemAmount = Val(.Items(i).SubItems(39).Text)
                            ' The comparison is reversed because Promised and the shares are both
                            ' negative, so a line takes its share while the balance is still
                            ' larger in size. For example, -50 against a TxtTotal of 1000 gives a
                            ' ratio of -0.05, and a tax-free line of 400 gets D = -20 and becomes
                            ' 420.
                            If Promised < Val(Format(Val(Val(promisedVal) * Val(TempPlain)), "0")) And i < .Items.Count - 1 Then
                                D = Format(Val(Val(TempPlain) * Val(promisedVal)), "0")
                                .Items(i).SubItems(86).Text = D
                                If Val(Tax) = 0 Then
                                    plvalue = Format(Val(TempPlain) - Val(D), "0.00")
                                    TempPlain = Val(plvalue)
                                    Tax = 0
                                    DiscountPercentage = 0
                                    .Items(i).SubItems(36).Text = Val(plvalue)
                                    .Items(i).SubItems(37).Text = Val(DiscountPercentage)
                                    .Items(i).SubItems(38).Text = Val(Tax)
                                    .Items(i).SubItems(39).Text = Val(TempPlain)
                                Else
                                    TempPlain = Val(TempPlain) - Val(D)
                                    plvalue = Format(Val(TempPlain) / Val(1 + Val(Val(DiscountPercentage) / 100)), "0.0")
                                    Tax = Format(Val(TempPlain) - Val(plvalue), "0.0")
                                    plvalue = Format(Val(TempPlain) - Val(Tax), "0.00")
                                    .Items(i).SubItems(36).Text = Val(plvalue)
                                    .Items(i).SubItems(37).Text = Val(DiscountPercentage)
                                    .Items(i).SubItems(38).Text = Val(Tax)
                                    .Items(i).SubItems(39).Text = Val(TempPlain)
                                End If
                                Promised = Val(Promised) - Val(D)
                            Else
                                .Items(i).SubItems(86).Text = Promised
                                If Val(Tax) = 0 Then
                                    plvalue = Format(Val(TempPlain) - Val(Promised), "0.00")
                                    TempPlain = Val(plvalue)
                                    Tax = 0
                                    DiscountPercentage = 0
                                    .Items(i).SubItems(36).Text = Val(plvalue)
                                    .Items(i).SubItems(37).Text = Val(DiscountPercentage)
                                    .Items(i).SubItems(38).Text = Val(Tax)
                                    .Items(i).SubItems(39).Text = Val(TempPlain)
                                Else
                                    TempPlain = Val(TempPlain) - Val(Promised)
                                    plvalue = Format(Val(TempPlain) / Val(1 + Val(Val(DiscountPercentage) / 100)), "0.0")
                                    Tax = Format(Val(TempPlain) - Val(plvalue), "0.0")
                                    plvalue = Format(Val(TempPlain) - Val(Tax), "0.00")
                                    .Items(i).SubItems(36).Text = Val(plvalue)
                                    .Items(i).SubItems(37).Text = Val(DiscountPercentage)
                                    .Items(i).SubItems(38).Text = Val(Tax)
                                    .Items(i).SubItems(39).Text = Val(TempPlain)
                                End If
                                Exit For
                            End If
                        Next i
                    End With
                    ' The negative figure is stored in TxtDisc as well, so a later Enter treats it
                    ' like any applied discount and offers to release it.
                    TxtDisc.Text = TxtDiscount.Text
                    TxtDiscount.Text = ""
                    Dim ITEMNO As Integer
                    Dim j As Integer
                    With LstSales
                        If LstStone.Items.Count > 0 Then
                            ITEMNO = 0
                            For i = 0 To .Items.Count - 1
                                .Items(i).SubItems(32).Text = ""
                                .Items(i).SubItems(33).Text = ""
                                .Items(i).SubItems(47).Text = ""
                                .Items(i).SubItems(48).Text = ""
                                For j = 0 To LstStone.Items.Count - 1
                                    If Val(.Items(i).SubItems(13).Text) = Val(LstStone.Items(j).SubItems(13).Text) Then
                                        If UCase(Trim(LstStone.Items(j).SubItems(14).Text)) = "D" Then
                                            .Items(i).SubItems(33).Text = Val(.Items(i).SubItems(33).Text) + Val(LstStone.Items(j).SubItems(8).Text)
                                            .Items(i).SubItems(48).Text = Val(.Items(i).SubItems(48).Text) + Val(LstStone.Items(j).SubItems(17).Text)
                                        Else 'A
                                            .Items(i).SubItems(32).Text = Val(.Items(i).SubItems(32).Text) + Val(LstStone.Items(j).SubItems(8).Text)
                                            .Items(i).SubItems(47).Text = Val(.Items(i).SubItems(47).Text) + Val(LstStone.Items(j).SubItems(17).Text)
                                        End If
                                    End If
                                Next j
                            Next i
                            ' The same add-back as in the positive branch, so that after the
                            ' surcharge each line's total is again its plain amount plus its tax,
                            ' stones included.
                            For i = 0 To .Items.Count - 1
                                .Items(i).SubItems(36).Text = Val(.Items(i).SubItems(36).Text) + Val(.Items(i).SubItems(32).Text) + Val(.Items(i).SubItems(33).Text)  'GROSSWT
                                .Items(i).SubItems(38).Text = Val(.Items(i).SubItems(38).Text) + Val(.Items(i).SubItems(47).Text) + Val(.Items(i).SubItems(48).Text) 'NET WT
                                .Items(i).SubItems(39).Text = Val(.Items(i).SubItems(36).Text) + Val(.Items(i).SubItems(38).Text) 'LESS WT
                            Next i
                        End If
                    End With
                    calcS()
                End If
            End If
            ' Reached after either apply branch and after a zero entry. The release path and the
            ' kept-discount answer leave the handler earlier.
            TxtCash.Focus()
        Else
            ' Every key other than Enter is forwarded to TxtKeyPress_KeyDown, with TxtKeyPress
            ' passed as the sender.
            TxtKeyPress_KeyDown(TxtKeyPress, e)
        End If
    End Sub
End Class
