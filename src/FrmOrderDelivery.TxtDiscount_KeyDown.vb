' Applies one order-level discount, typed into TxtDiscount and confirmed with Enter, or releases
' an earlier one recorded in TxtDisc. A new amount is spread by value over the rows of LstStone
' and then LstSales. Each row's share is its value times the ratio of the amount to TxtTotal,
' rounded to whole rupees, and a closing row takes the remainder. A release restores saved columns
' in LstSales, LstStone and the MsfSA grid. In both cases, per-sales-row stone sums are then
' rebuilt from LstStone by matching sub-item 13, and calcS runs, with calc1 also running on
' release.
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        ' Only Enter (key code 13) does the work below. Any other key is handed to
        ' TxtKeyPress_KeyDown with TxtKeyPress as sender, so that handler sees it as its own key
        ' event.
        If e.KeyCode <> 13 Then TxtKeyPress_KeyDown(TxtKeyPress, e) : Exit Sub
        Dim p As Integer
        p = 0
        ' TxtDisc holds the amount applied last time. Any non-zero earlier amount leads to the
        ' release prompt, and answering No leaves every value as it is.
        If Val(TxtDisc.Text) <> 0 Then
            ' vbDefaultButton2 makes No the default, so a second Enter on the prompt keeps the
            ' earlier discount rather than releasing it.
            If MsgBox("Already Discount Issued Rs." & Val(TxtDisc.Text) & " Are You Release Previous Discount", vbYesNo + vbDefaultButton2, "J.Smith") = vbNo Then
                ' Val of the entry is used as a Boolean, so any non-zero amount counts as true.
                ' The typed amount is cleared and focus stays for a new entry; an empty or zero
                ' entry moves on to TxtCash instead.
                If Val(TxtDiscount.Text) Then
                    TxtDiscount.Text = ""
                    TxtDiscount.Focus()
                Else
                    TxtCash.Focus()
                End If
                Exit Sub
            End If
            ' Release: each sales row takes back sub-items 36, 38 and 39 from the copies in 87, 88
            ' and 89, and its stored share in 86 is set to zero.
            With LstSales
                For p = 0 To .Items.Count - 1
                    .Items(p).SubItems(36).Text = Val(.Items(p).SubItems(87).Text)
                    .Items(p).SubItems(38).Text = Val(.Items(p).SubItems(88).Text)
                    .Items(p).SubItems(39).Text = Val(.Items(p).SubItems(89).Text)
                    .Items(p).SubItems(86).Text = 0
                Next
            End With
            ' Stone rows are restored the same way, with 8, 17 and 18 coming back from 42, 43 and
            ' 44, and the share in 41 zeroed.
            With LstStone
                For p = 0 To .Items.Count - 1
                    .Items(p).SubItems(8).Text = Val(.Items(p).SubItems(42).Text)
                    .Items(p).SubItems(17).Text = Val(.Items(p).SubItems(43).Text)
                    .Items(p).SubItems(18).Text = Val(.Items(p).SubItems(44).Text)
                    .Items(p).SubItems(41).Text = 0
                Next
            End With
            ' The loop starts at row 1, so row 0 of the grid is left untouched. Column 98 is
            ' zeroed, and columns 99, 100 and 101 are each copied into two or three other columns.
            With MsfSA
                For p = 1 To .Rows.Count - 1
                    .Item(p, 98) = 0
                    .Item(p, 36) = MsfSA.Item(p, 99)
                    .Item(p, 90) = MsfSA.Item(p, 99)
                    .Item(p, 92) = MsfSA.Item(p, 99)
                    .Item(p, 38) = MsfSA.Item(p, 100)
                    .Item(p, 93) = MsfSA.Item(p, 100)
                    .Item(p, 39) = MsfSA.Item(p, 101)
                    .Item(p, 94) = MsfSA.Item(p, 101)
                Next
            End With
            ' Both boxes are cleared, so after a release the amount just typed is not applied; the
            ' user has to enter it again.
            TxtDiscount.Text = "" : TxtDisc.Text = ""
            With LstSales
                ' The per-sales-row stone sums are rebuilt only when stone rows exist; with an
                ' empty LstStone, 32, 33, 47 and 48 keep whatever they held. Unlike the apply
                ' paths, nothing is added back to 36 or 38 here, because those were just restored
                ' from saved copies.
                If LstStone.Items.Count > 0 Then
                    Dim Ck, f As Integer
                    Ck = 0
                    For p = 0 To .Items.Count - 1
                        .Items(p).SubItems(32).Text = ""
                        .Items(p).SubItems(33).Text = ""
                        .Items(p).SubItems(47).Text = ""
                        .Items(p).SubItems(48).Text = ""
                        For f = 0 To LstStone.Items.Count - 1
                            ' A stone row belongs to a sales row when their sub-item 13 values are
                            ' equal. Stones marked "D" in sub-item 14 are summed into 33 and 48,
                            ' and all others into 32 and 47.
                            If Val(.Items(p).SubItems(13).Text) = Val(LstStone.Items(f).SubItems(13).Text) Then
                                If UCase(Trim(LstStone.Items(f).SubItems(14).Text)) = "D" Then
                                    .Items(p).SubItems(33).Text = Val(.Items(p).SubItems(33).Text) + Val(LstStone.Items(f).SubItems(8).Text)
                                    .Items(p).SubItems(48).Text = Val(.Items(p).SubItems(48).Text) + Val(LstStone.Items(f).SubItems(17).Text)
                                Else
                                    .Items(p).SubItems(32).Text = Val(.Items(p).SubItems(32).Text) + Val(LstStone.Items(f).SubItems(8).Text)
                                    .Items(p).SubItems(47).Text = Val(.Items(p).SubItems(47).Text) + Val(LstStone.Items(f).SubItems(17).Text)
                                End If
                            End If
                        Next
                    Next
                End If
            End With
            ' The release path ends here without reaching the focus change at the end of the
            ' method.
            calc1()
            calcS()
            Exit Sub
        End If
        ' TxtDisc is cleared before applying, and calcS runs before TxtTotal is read for the ratio
        ' just below.
        TxtDisc.Text = ""
        calcS()
        Dim Q1, Q2, Q, q3, q4, Q5, Q6, q7 As Double
        Dim k As Integer
        ' Q1 holds the part of the entered amount not yet handed out, and each row's share is
        ' subtracted from it. Q2 is the amount over TxtTotal and stays fixed for every row.
        ' Example: 100 against a total of 500 gives Q2 = 0.2.
        Q1 = Val(TxtDiscount.Text)
        Q2 = Val(TxtDiscount.Text) / Val(TxtTotal.Text)
        ' Stone rows are discounted first, on the value of sub-item 8 plus 17. A zero or empty
        ' entry matches neither branch, so only the clearing and calcS above take effect before
        ' focus moves to TxtCash.
        If Val(TxtDiscount.Text) > 0 Then
            With LstStone
                For k = 0 To .Items.Count - 1
                    Q3 = Format(Val(.Items(k).SubItems(8).Text), "0.00")
                    Q4 = Val(.Items(k).SubItems(16).Text)
                    Q5 = Format(Val(.Items(k).SubItems(17).Text), "0.00")
                    Q6 = Val(Format(Val(.Items(k).SubItems(8).Text) + Val(.Items(k).SubItems(17).Text), "0.00"))
                    Q7 = Val(Format(Val(.Items(k).SubItems(8).Text) + Val(.Items(k).SubItems(17).Text), "0.00"))
                    ' A stone row takes its rounded share when that share is still smaller than Q1
                    ' and it is not the last row. Otherwise it takes all of Q1, and the loop ends,
                    ' leaving later stone rows unchanged.
                    If Q1 > Val(Format(Val(Val(Q2) * Val(Q6)), "0")) And k < .Items.Count - 1 Then
BK:
                        ' Example: Q6 = 250 and Q2 = 0.2 give Q = 50, which is stored in sub-item
                        ' 41 as this row's share.
                        Q = Format(Val(Val(Q6) * Val(Q2)), "0")
                        .Items(k).SubItems(41).Text = Q
                        ' With no amount in sub-item 17, the whole value is reduced and 16 and 17
                        ' are zeroed. Otherwise the reduced total is split again using the
                        ' percentage in 16.
                        If Val(Q5) = 0 Then
                            Q3 = Format(Val(Q6) - Val(Q), "0.00")
                            Q6 = Val(Q3)
                            Q5 = 0
                            Q4 = 0
                            .Items(k).SubItems(8).Text = Val(Q3)
                            .Items(k).SubItems(16).Text = Val(Q4)
                            .Items(k).SubItems(17).Text = Val(Q5)
                            .Items(k).SubItems(18).Text = Val(Q6)
                        Else
                            Q6 = Val(Q6) - Val(Q)
                            ' Q3 is the reduced total Q6 divided by 1 plus the rate Q4, rounded to
                            ' one decimal, and Q5 is the difference. Q3 is then recomputed as Q6
                            ' minus Q5, so Q3 plus Q5 always equals Q6. Example: Q6 = 105 and Q4 =
                            ' 5 give Q3 = 100.0 and Q5 = 5.0.
                            Q3 = Format(Val(Q6) / Val((1 + Val(Val(Q4) / 100))), "0.0")
                            Q5 = Format(Val(Q6) - Val(Q3), "0.0")
                            Q3 = Format(Val(Q6) - Val(Q5), "0.00")
                            .Items(k).SubItems(8).Text = Val(Q3)
                            .Items(k).SubItems(16).Text = Val(Q4)
                            .Items(k).SubItems(17).Text = Val(Q5)
                            .Items(k).SubItems(18).Text = Val(Q6)
                        End If
                        Q1 = Val(Q1) - Val(Q)
                    Else
                        ' On the last stone row, when sales rows exist and Q1 still exceeds this
                        ' row's rounded share, the jump back to BK gives the row only its
                        ' proportional share. What is left of Q1 then goes to the sales rows.
                        If LstSales.Items.Count > 0 And Q1 > Val(Format(Val(Val(Q2) * Val(Q6)), "0")) Then
                            GoTo BK
                        End If
                        ' This row absorbs the whole remainder, so Q1 becomes zero and the stone
                        ' loop stops.
                        .Items(k).SubItems(41).Text = Q1
                        If Val(Q5) = 0 Then
                            Q3 = Format(Val(Q6) - Val(Q1), "0.00")
                            Q6 = Val(Q3)
                            Q5 = 0
                            Q4 = 0
                            .Items(k).SubItems(8).Text = Val(Q3)
                            .Items(k).SubItems(16).Text = Val(Q4)
                            .Items(k).SubItems(17).Text = Val(Q5)
                            .Items(k).SubItems(18).Text = Val(Q6)
                        Else
                            Q6 = Val(Q6) - Val(Q1)
                            Q3 = Format(Val(Q6) / Val((1 + Val(Val(Q4) / 100))), "0.0")
                            Q5 = Format(Val(Q6) - Val(Q3), "0.0")
                            Q3 = Format(Val(Q6) - Val(Q5), "0.00")
                            .Items(k).SubItems(8).Text = Val(Q3)
                            .Items(k).SubItems(16).Text = Val(Q4)
                            .Items(k).SubItems(17).Text = Val(Q5)
                            .Items(k).SubItems(18).Text = Val(Q6)
                        End If
                        Q1 = 0
                        Exit For
                    End If
                Next
            End With
            With LstSales
                For k = 0 To .Items.Count - 1
                    ' The working values for a sales row leave out the stone amounts currently
                    ' held in 32, 33, 47 and 48, so the share is figured on the row's own part
                    ' only. Those amounts are rebuilt and added back after the loop.
                    q3 = Val(.Items(k).SubItems(36).Text) - (Val(.Items(k).SubItems(32).Text) + Val(.Items(k).SubItems(33).Text))
                    Q4 = Val(.Items(k).SubItems(37).Text)
                    Q5 = Val(.Items(k).SubItems(38).Text) - (Val(.Items(k).SubItems(47).Text) + Val(.Items(k).SubItems(48).Text))
                    Q6 = Val(.Items(k).SubItems(39).Text) - (Val(.Items(k).SubItems(32).Text) + Val(.Items(k).SubItems(33).Text) + Val(.Items(k).SubItems(47).Text) + Val(.Items(k).SubItems(48).Text))
                    Q7 = Val(.Items(k).SubItems(39).Text)
                    ' The last row, or any row whose rounded share would use up all of the
                    ' remaining Q1, takes the whole remainder and later rows take nothing. This way the
                    ' shares add up exactly to the entered amount despite rounding to whole
                    ' rupees. Example: 100 over three rows of 100 each (total 300) gives 33, 33
                    ' and 34.
                    If Q1 > Val(Format(Val(Val(Q2) * Val(Q6)), "0")) And k < .Items.Count - 1 Then
                        Q = Format(Val(Val(Q6) * Val(Q2)), "0")
                        ' Sub-item 86 records the rupees taken from this row; a release sets it
                        ' back to zero.
                        .Items(k).SubItems(86).Text = Q
                        If Val(Q5) = 0 Then
                            q3 = Format(Val(Q6) - Val(Q), "0.00")
                            Q6 = Val(q3)
                            Q5 = 0
                            Q4 = 0
                            .Items(k).SubItems(36).Text = Val(q3)
                            .Items(k).SubItems(37).Text = Val(Q4)
                            .Items(k).SubItems(38).Text = Val(Q5)
                            .Items(k).SubItems(39).Text = Val(Q6)
                        Else
                            Q6 = Val(Q6) - Val(Q)
                            q3 = Format(Val(Q6) / Val((1 + Val(Val(Q4) / 100))), "0.0")
                            Q5 = Format(Val(Q6) - Val(q3), "0.0")
                            q3 = Format(Val(Q6) - Val(Q5), "0.00")
                            .Items(k).SubItems(36).Text = Val(q3)
                            .Items(k).SubItems(37).Text = Val(Q4)
                            .Items(k).SubItems(38).Text = Val(Q5)
                            .Items(k).SubItems(39).Text = Val(Q6)
                        End If
                        Q1 = Val(Q1) - Val(Q)
                    Else
                        ' Once Q1 is zero, every later row passes through here with a share of
                        ' zero and its values are recomputed unchanged apart from rounding.
                        .Items(k).SubItems(86).Text = Q1
                        If Val(Q5) = 0 Then
                            q3 = Format(Val(Q6) - Val(Q1), "0.00")
                            Q6 = Val(q3)
                            Q5 = 0
                            Q4 = 0
                            .Items(k).SubItems(36).Text = Val(q3)
                            .Items(k).SubItems(37).Text = Val(Q4)
                            .Items(k).SubItems(38).Text = Val(Q5)
                            .Items(k).SubItems(39).Text = Val(Q6)
                        Else
                            Q6 = Val(Q6) - Val(Q1)
                            q3 = Format(Val(Q6) / Val((1 + Val(Val(Q4) / 100))), "0.0")
                            Q5 = Format(Val(Q6) - Val(q3), "0.0")
                            q3 = Format(Val(Q6) - Val(Q5), "0.00")
                            .Items(k).SubItems(36).Text = Val(q3)
                            .Items(k).SubItems(37).Text = Val(Q4)
                            .Items(k).SubItems(38).Text = Val(Q5)
                            .Items(k).SubItems(39).Text = Val(Q6)
                        End If
                        Q1 = 0
                    End If
                Next
                ' TxtDisc now remembers the applied amount, so the next Enter in TxtDiscount
                ' brings up the release prompt.
                TxtDisc.Text = TxtDiscount.Text
                TxtDiscount.Text = ""
                ' The stone sums are rebuilt from the now discounted stone rows and matched to
                ' sales rows by sub-item 13.
                If LstStone.Items.Count > 0 Then
                    Dim Ck, f As Integer
                    Ck = 0
                    For k = 0 To .Items.Count - 1
                        .Items(k).SubItems(32).Text = ""
                        .Items(k).SubItems(33).Text = ""
                        .Items(k).SubItems(47).Text = ""
                        .Items(k).SubItems(48).Text = ""
                        For f = 0 To LstStone.Items.Count - 1
                            If Val(.Items(k).SubItems(13).Text) = Val(LstStone.Items(f).SubItems(13).Text) Then
                                If UCase(Trim(LstStone.Items(f).SubItems(14).Text)) = "D" Then
                                    .Items(k).SubItems(33).Text = Val(.Items(k).SubItems(33).Text) + Val(LstStone.Items(f).SubItems(8).Text)
                                    .Items(k).SubItems(48).Text = Val(.Items(k).SubItems(48).Text) + Val(LstStone.Items(f).SubItems(17).Text)
                                Else
                                    .Items(k).SubItems(32).Text = Val(.Items(k).SubItems(32).Text) + Val(LstStone.Items(f).SubItems(8).Text)
                                    .Items(k).SubItems(47).Text = Val(.Items(k).SubItems(47).Text) + Val(LstStone.Items(f).SubItems(17).Text)
                                End If
                            End If
                        Next
                    Next
                    ' The fresh stone sums are added back onto 36 and 38, and 39 is reset to their
                    ' sum. This puts the stone values taken out before the split back into each
                    ' sales row's totals.
                    For k = 0 To .Items.Count - 1
                        .Items(k).SubItems(36).Text = Val(.Items(k).SubItems(36).Text) + Val(.Items(k).SubItems(32).Text) + Val(.Items(k).SubItems(33).Text)
                        .Items(k).SubItems(38).Text = Val(.Items(k).SubItems(38).Text) + Val(.Items(k).SubItems(47).Text) + Val(.Items(k).SubItems(48).Text)
                        .Items(k).SubItems(39).Text = Val(.Items(k).SubItems(36).Text) + Val(.Items(k).SubItems(38).Text)
                    Next
                End If
                calcS()
            End With
        ElseIf Val(TxtDiscount.Text) < 0 Then
            With LstSales
                For k = 0 To .Items.Count - 1
                    q3 = Val(.Items(k).SubItems(36).Text) - (Val(.Items(k).SubItems(32).Text) + Val(.Items(k).SubItems(33).Text))
                    Q4 = Val(.Items(k).SubItems(37).Text)
                    Q5 = Val(.Items(k).SubItems(38).Text) - (Val(.Items(k).SubItems(47).Text) + Val(.Items(k).SubItems(48).Text))
                    Q6 = Val(.Items(k).SubItems(39).Text) - (Val(.Items(k).SubItems(32).Text) + Val(.Items(k).SubItems(33).Text) + Val(.Items(k).SubItems(47).Text) + Val(.Items(k).SubItems(48).Text))
                    Q7 = Val(.Items(k).SubItems(39).Text)
                    ' Both Q1 and the shares are negative here, so the test is reversed: a row
                    ' takes its share while Q1 is still below it. Example: -30 over rows of 100
                    ' and 200 with a total of 300 gives Q2 = -0.1. The first row takes -10 and
                    ' rises to 110, and the last row takes the remaining -20 and rises to 220.
                    If Q1 < Val(Format(Val(Val(Q2) * Val(Q6)), "0")) And k < .Items.Count - 1 Then
                        Q = Format(Val(Val(Q6) * Val(Q2)), "0")
                        .Items(k).SubItems(86).Text = Q
                        If Val(Q5) = 0 Then
                            q3 = Format(Val(Q6) - Val(Q), "0.00")
                            Q6 = Val(q3)
                            Q5 = 0
                            Q4 = 0
                            .Items(k).SubItems(36).Text = Val(q3)
                            .Items(k).SubItems(37).Text = Val(Q4)
                            .Items(k).SubItems(38).Text = Val(Q5)
                            .Items(k).SubItems(39).Text = Val(Q6)
                        Else
                            Q6 = Val(Q6) - Val(Q)
                            q3 = Format(Val(Q6) / Val((1 + Val(Val(Q4) / 100))), "0.0")
                            Q5 = Format(Val(Q6) - Val(q3), "0.0")
                            q3 = Format(Val(Q6) - Val(Q5), "0.00")
                            .Items(k).SubItems(36).Text = Val(q3)
                            .Items(k).SubItems(37).Text = Val(Q4)
                            .Items(k).SubItems(38).Text = Val(Q5)
                            .Items(k).SubItems(39).Text = Val(Q6)
                        End If
                        Q1 = Val(Q1) - Val(Q)
                    Else
                        ' As in the positive path, the last row or the closing row takes whatever
                        ' remains of Q1, so the shares add up exactly to the entered amount.
                        .Items(k).SubItems(86).Text = Q1
                        If Val(Q5) = 0 Then
                            q3 = Format(Val(Q6) - Val(Q1), "0.00")
                            Q6 = Val(q3)
                            Q5 = 0
                            Q4 = 0
                            .Items(k).SubItems(36).Text = Val(q3)
                            .Items(k).SubItems(37).Text = Val(Q4)
                            .Items(k).SubItems(38).Text = Val(Q5)
                            .Items(k).SubItems(39).Text = Val(Q6)
                        Else
                            Q6 = Val(Q6) - Val(Q1)
                            q3 = Format(Val(Q6) / Val((1 + Val(Val(Q4) / 100))), "0.0")
                            Q5 = Format(Val(Q6) - Val(q3), "0.0")
                            q3 = Format(Val(Q6) - Val(Q5), "0.00")
                            .Items(k).SubItems(36).Text = Val(q3)
                            .Items(k).SubItems(37).Text = Val(Q4)
                            .Items(k).SubItems(38).Text = Val(Q5)
                            .Items(k).SubItems(39).Text = Val(Q6)
                        End If
                        Q1 = 0
                    End If
                Next
                ' The negative amount is recorded in TxtDisc too, so a release prompt follows on
                ' the next Enter just as for a positive discount.
                TxtDisc.Text = TxtDiscount.Text
                TxtDiscount.Text = ""
                ' This repeats the stone-sum rebuild and add-back of the positive path, so 39
                ' again equals 36 plus 38 for every sales row.
                If LstStone.Items.Count > 0 Then
                    Dim Ck, f As Integer
                    Ck = 0
                    For k = 0 To .Items.Count - 1
                        .Items(k).SubItems(32).Text = ""
                        .Items(k).SubItems(33).Text = ""
                        .Items(k).SubItems(47).Text = ""
                        .Items(k).SubItems(48).Text = ""
                        For f = 0 To LstStone.Items.Count - 1
                            If Val(.Items(k).SubItems(13).Text) = Val(LstStone.Items(f).SubItems(13).Text) Then
                                If UCase(Trim(LstStone.Items(f).SubItems(14).Text)) = "D" Then
                                    .Items(k).SubItems(33).Text = Val(.Items(k).SubItems(33).Text) + Val(LstStone.Items(f).SubItems(8).Text)
                                    .Items(k).SubItems(48).Text = Val(.Items(k).SubItems(48).Text) + Val(LstStone.Items(f).SubItems(17).Text)
                                Else
                                    .Items(k).SubItems(32).Text = Val(.Items(k).SubItems(32).Text) + Val(LstStone.Items(f).SubItems(8).Text)
                                    .Items(k).SubItems(47).Text = Val(.Items(k).SubItems(47).Text) + Val(LstStone.Items(f).SubItems(17).Text)
                                End If
                            End If
                        Next
                    Next
                    For k = 0 To .Items.Count - 1
                        .Items(k).SubItems(36).Text = Val(.Items(k).SubItems(36).Text) + Val(.Items(k).SubItems(32).Text) + Val(.Items(k).SubItems(33).Text)
                        .Items(k).SubItems(38).Text = Val(.Items(k).SubItems(38).Text) + Val(.Items(k).SubItems(47).Text) + Val(.Items(k).SubItems(48).Text)
                        .Items(k).SubItems(39).Text = Val(.Items(k).SubItems(36).Text) + Val(.Items(k).SubItems(38).Text)
                    Next
                End If
                calcS()
            End With
        End If
        ' Focus moves to TxtCash after an apply, including when the entry was zero or empty.
        TxtCash.Focus()
    End Sub
End Class
