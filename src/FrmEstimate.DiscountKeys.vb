' Handles Enter in the discount box of the estimate form. It either releases a discount already
' recorded in TxtDisc or spreads a newly typed amount across the stone list LstStone and the item
' grid MsfSA. A new amount is split in proportion to each line's gross, using the ratio of the
' typed discount to TxtEstSAmount, and the line where the loop stops takes what is left. Each
' discounted gross is re-split into a base part and a percentage part using the rate in column 37
' or subitem 16. Stone amounts are kept out of the grid rows while discounting and then summed
' back in per row, after which calcS and calc1 are called. A release restores grid columns 36, 38
' and 39 and the stone subitems from copies held in columns 100 to 102 and subitems 42 to 44.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtDiscount_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        ' Any key other than Enter is ignored.
        If e.KeyCode = Keys.Enter Then
            ' i is the discount still to hand out, o the discount per unit of estimate amount, p a
            ' line's gross, l its base part, j its percentage part, n the rate and m one line's
            ' proportional share.
            Dim i As Double
            Dim j As Double
            Dim k As Integer
            Dim l As Double
            Dim m As Double
            Dim n As Double
            Dim o As Double
            Dim p As Double
            Dim t As Double
            k = 0
            ' A nonzero TxtDisc means a discount is already spread over the lines. It has to be
            ' released before another can be applied, so this branch never applies a new amount.
            If Val(TxtDisc.Text) <> 0 Then
                ' The default button is No, so pressing Enter on the prompt keeps the existing
                ' discount.
                If MsgBox("Already Discount Issued Rs." & Val(TxtDisc.Text) & " Are You Release Previous Discount", vbYesNo + vbDefaultButton2, "R.Anand") = vbNo Then
                    ' When the user declines, a typed amount is discarded and focus stays here for
                    ' a new entry. An empty or zero box instead moves focus on to TxtStaffName.
                    If Val(TxtDiscount.Text) <> 0 Then
                        TxtDiscount.Text = ""
                        TxtDiscount.Focus()
                    Else
                        TxtStaffName.Focus()
                    End If
                    Exit Sub
                Else
                    With MsfSA
                        ' Restores each grid row from the copies in columns 100 to 102. Both the
                        ' numeric columns 36, 38 and 39 and the formatted columns 90 and 92 to 94
                        ' are restored, and the per-row share in column 103 is cleared. Row 0 is
                        ' skipped.
                        For k = 1 To .Rows.Count - 1
                            StrColumn = StrColumn & "Amount,"
                            .Item(k, 36) = Val(.Item(k, 102) & "")
                            .Item(k, 38) = Val(.Item(k, 100) & "")
                            .Item(k, 39) = Val(.Item(k, 101) & "")
                            .Item(k, 103) = ""
                            .Item(k, 90) = Format(Val(.Item(k, 102) & ""), "0.00")
                            .Item(k, 92) = Format(Val(.Item(k, 102) & ""), "0.00")
                            .Item(k, 93) = Format(Val(.Item(k, 100) & ""), "0.00")
                            .Item(k, 94) = Format(Val(.Item(k, 101) & ""), "0.00")
                        Next
                    End With
                    With LstStone
                        ' Stone lines get the same restore: subitems 8, 17 and 18 come back from
                        ' 42, 43 and 44, and the share in subitem 41 is reset to 0.
                        For k = 0 To .Items.Count - 1
                            .Items(k).SubItems(8).Text = Val(.Items(k).SubItems(42).Text)
                            .Items(k).SubItems(17).Text = Val(.Items(k).SubItems(43).Text)
                            .Items(k).SubItems(18).Text = Val(.Items(k).SubItems(44).Text)
                            .Items(k).SubItems(41).Text = 0
                        Next
                    End With
                    ' Clearing both boxes marks the form as having no discount, so the next Enter
                    ' takes the apply branch.
                    TxtDiscount.Text = ""
                    TxtDisc.Text = ""
                    With MsfSA
                        ' Rebuilds per-row stone totals from the restored stones. Each stone whose
                        ' subitem 13 equals the row's column 76 adds its subitem 8 and 17 values
                        ' to columns 33 and 44 when subitem 14 is D (trimmed, any case), and
                        ' otherwise to 32 and 43. Rows with no matching stone keep empty strings
                        ' there.
                        If LstStone.Items.Count > 0 Then
                            Dim q As Integer
                            q = 0
                            For k = 1 To .Rows.Count - 1
                                .Item(k, 32) = ""
                                .Item(k, 33) = ""
                                .Item(k, 43) = ""
                                .Item(k, 44) = ""
                                For r As Integer = 0 To LstStone.Items.Count - 1
                                    If Val(.Item(k, 76) & "") = Val(LstStone.Items(r).SubItems(13).Text) Then
                                        If UCase(Trim(LstStone.Items(r).SubItems(14).Text)) = "D" Then
                                            .Item(k, 33) = Val(.Item(k, 33) & "") + Val(LstStone.Items(r).SubItems(8).Text)
                                            .Item(k, 44) = Val(.Item(k, 44) & "") + Val(LstStone.Items(r).SubItems(17).Text)
                                        Else
                                            .Item(k, 32) = Val(.Item(k, 32) & "") + Val(LstStone.Items(r).SubItems(8).Text)
                                            .Item(k, 43) = Val(.Item(k, 43) & "") + Val(LstStone.Items(r).SubItems(17).Text)
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    End With
                    Call calc1()
                    Call calcS()
                    ' Leaves without applying anything, so a new discount needs another Enter.
                    Exit Sub
                End If
            Else
                ' No discount is recorded. calcS runs before TxtEstSAmount is read below, so o
                ' uses the total as it stands after that call.
                TxtDisc.Text = ""
                Call calcS()
                i = Val(TxtDiscount.Text)
                ' o is the discount per unit of estimate amount. For example, 100 against an
                ' estimate of 2000 gives 0.05, so a line worth 600 is offered a share of 30.
                o = Val(TxtDiscount.Text) / Val(TxtEstSAmount.Text)
                ' A zero or blank entry skips both branches; only calc1 and the focus change at
                ' the end run.
                If Val(TxtDiscount.Text) > 0 Then
                    With LstStone
                        For k = 0 To .Items.Count - 1
                            ' Stones are discounted first. p is a stone's gross, subitem 8 plus
                            ' subitem 17, rounded to two places. Val of an empty subitem gives 0.
                            l = Format(Val(.Items(k).SubItems(8).Text), "0.00")
                            n = Val(.Items(k).SubItems(16).Text)
                            j = Format(Val(.Items(k).SubItems(17).Text), "0.00")
                            p = Val(Format(Val(.Items(k).SubItems(8).Text) + Val(.Items(k).SubItems(17).Text), "0.00"))
                            t = Val(Format(Val(.Items(k).SubItems(8).Text) + Val(.Items(k).SubItems(17).Text), "0.00"))
                            ' The proportional share m goes to this stone while the remaining i
                            ' exceeds the rounded share and this is not the last stone. For
                            ' example, i of 100, o of 0.05 and p of 600 give m of 30, and i drops
                            ' to 70.
                            If i > Val(Format(Val(Val(o) * Val(p)), "0")) And k < .Items.Count - 1 Then 'if discount grethan item amount then it will goes to next iteration
NxtItem:
                                m = Format(Val(Val(p) * Val(o)), "0")
                                .Items(k).SubItems(41).Text = m
                                ' With a zero percentage part, the whole reduced gross becomes the
                                ' base amount, and the rate and percentage part are stored as 0.
                                If Val(j) = 0 Then
                                    l = Format(Val(p) - Val(m), "0.00")
                                    p = Val(l)
                                    j = 0
                                    n = 0
                                    .Items(k).SubItems(8).Text = Val(l)
                                    .Items(k).SubItems(16).Text = Val(n)
                                    .Items(k).SubItems(17).Text = Val(j)
                                    .Items(k).SubItems(18).Text = Val(p)
                                Else
                                    ' Otherwise the reduced gross is split back by the rate n.
                                    ' With p of 1050 and n of 5, l is 1050 / 1.05 = 1000.0 and j
                                    ' is 50.0. l is then recomputed as p minus j, so the two parts
                                    ' add exactly to p.
                                    p = Val(p) - Val(m)
                                    l = Format(Val(p) / Val((1 + Val(Val(n) / 100))), "0.0")
                                    j = Format(Val(p) - Val(l), "0.0")
                                    l = Format(Val(p) - Val(j), "0.00")
                                    .Items(k).SubItems(8).Text = Val(l)
                                    .Items(k).SubItems(16).Text = Val(n)
                                    .Items(k).SubItems(17).Text = Val(j)
                                    .Items(k).SubItems(18).Text = Val(p)
                                End If
                                i = Val(i) - Val(m)
                            ElseIf LstSales.Items.Count > 0 Then
                                GoTo NxtItem
                            Else 'here only discount less than item amount then this else part will work
                                ' Remainder step: the whole remaining i is taken off this stone
                                ' and recorded in subitem 41, and the loop stops, so later stones
                                ' keep their amounts. i is left unchanged here, and the grid pass
                                ' below starts from that value.
                                .Items(k).SubItems(41).Text = (i)
                                If Val(j) = 0 Then
                                    l = Format(Val(p) - Val(i), "0.00")
                                    p = Val(l)
                                    j = 0
                                    n = 0
                                    .Items(k).SubItems(8).Text = Val(l)
                                    .Items(k).SubItems(16).Text = Val(n)
                                    .Items(k).SubItems(17).Text = Val(j)
                                    .Items(k).SubItems(18).Text = Val(p)
                                Else
                                    p = Val(p) - Val(i)
                                    l = Format(Val(p) / Val((1 + Val(Val(n) / 100))), "0.0")
                                    j = Format(Val(p) - Val(l), "0.0")
                                    l = Format(Val(p) - Val(j), "0.00")
                                    .Items(k).SubItems(8).Text = Val(l)
                                    .Items(k).SubItems(16).Text = Val(n)
                                    .Items(k).SubItems(17).Text = Val(j)
                                    .Items(k).SubItems(18).Text = Val(p)
                                End If
                                Exit For
                            End If
                        Next k
                    End With
                    With MsfSA
                        ' Grid rows follow the same scheme, but p, l and j exclude the stone
                        ' totals in columns 32, 33, 43 and 44, so stone amounts are not discounted
                        ' a second time here. Val on a cell with & "" treats an empty cell as 0.
                        For k = 1 To .Rows.Count - 1
                            l = Format(Val(.Item(k, 36) & "") - (Val(.Item(k, 32) & "") + Val(.Item(k, 33) & "")), "0.00")
                            n = Val(.Item(k, 37) & "")
                            j = Format(Val(.Item(k, 38) & "") - (Val(.Item(k, 43) & "") + Val(.Item(k, 44) & "")), "0.00")
                            p = Val(.Item(k, 39) & "") - (Val(.Item(k, 32) & "") + Val(.Item(k, 33) & "") + Val(.Item(k, 43) & "") + Val(.Item(k, 44) & ""))
                            t = Val(.Item(k, 39) & "")
                            ' The last row, or the first row whose share would not fit in i, takes
                            ' whatever is left of i and ends the loop.
                            If i > Val(Format(Val(Val(o) * Val(p)), "0")) And k < .Rows.Count - 1 Then
                                m = Format(Val(Val(p) * Val(o)), "0")
                                ' Column 103 keeps this row's share, and the release path clears
                                ' it.
                                .Item(k, 103) = m
                                If Val(j) = 0 Then
                                    l = Format(Val(p) - Val(m), "0.00")
                                    p = Val(l)
                                    j = 0
                                    n = 0
                                    .Item(k, 36) = Val(l)
                                    .Item(k, 37) = Val(n)
                                    .Item(k, 38) = Val(j)
                                    .Item(k, 39) = Val(p)

                                    ' The formatted copies in columns 90 and 92 to 94 are kept in
                                    ' step with the numeric columns 36, 38 and 39.
                                    .Item(k, 90) = Format(Val(l), "0.00")
                                    .Item(k, 92) = Format(Val(l), "0.00")
                                    .Item(k, 93) = Format(Val(j), "0.00")
                                    .Item(k, 94) = Format(Val(p), "0.00")
                                Else
                                    p = Val(p) - Val(m)
                                    l = Format(Val(p) / Val((1 + Val(Val(n) / 100))), "0.0")
                                    j = Format(Val(p) - Val(l), "0.0")
                                    l = Format(Val(p) - Val(j), "0.00")
                                    .Item(k, 36) = Val(l)
                                    .Item(k, 37) = Val(n)
                                    .Item(k, 38) = Val(j)
                                    .Item(k, 39) = Val(p)

                                    .Item(k, 90) = Format(Val(l), "0.00")
                                    .Item(k, 92) = Format(Val(l), "0.00")
                                    .Item(k, 93) = Format(Val(j), "0.00")
                                    .Item(k, 94) = Format(Val(p), "0.00")
                                End If
                                i = Val(i) - Val(m)
                            Else
                                ' Remainder step for the grid: this row absorbs all of i, and
                                ' later rows keep their amounts.
                                .Item(k, 103) = (i)
                                If Val(j) = 0 Then
                                    l = Format(Val(p) - Val(i), "0.00")
                                    p = Val(l)
                                    j = 0
                                    n = 0
                                    .Item(k, 36) = Val(l)
                                    .Item(k, 37) = Val(n)
                                    .Item(k, 38) = Val(j)
                                    .Item(k, 39) = Val(p)

                                    .Item(k, 90) = Format(Val(l), "0.00")
                                    .Item(k, 92) = Format(Val(l), "0.00")
                                    .Item(k, 93) = Format(Val(j), "0.00")
                                    .Item(k, 94) = Format(Val(p), "0.00")
                                Else
                                    p = Val(p) - Val(i)
                                    l = Format(Val(p) / Val((1 + Val(Val(n) / 100))), "0.0")
                                    j = Format(Val(p) - Val(l), "0.0")
                                    l = Format(Val(p) - Val(j), "0.00")
                                    .Item(k, 36) = Val(l)
                                    .Item(k, 37) = Val(n)
                                    .Item(k, 38) = Val(j)
                                    .Item(k, 39) = Val(p)

                                    .Item(k, 90) = Format(Val(l), "0.00")
                                    .Item(k, 92) = Format(Val(l), "0.00")
                                    .Item(k, 93) = Format(Val(j), "0.00")
                                    .Item(k, 94) = Format(Val(p), "0.00")
                                End If
                                Exit For
                            End If
                        Next k
                        ' The applied amount moves to TxtDisc, which the next Enter checks in
                        ' order to offer a release.
                        TxtDisc.Text = TxtDiscount.Text
                        TxtDiscount.Text = ""
                        ' Stone totals are rebuilt from the discounted stones and then added back.
                        ' Columns 36 and 38 again include stone amounts, and column 39 becomes
                        ' their sum.
                        If LstStone.Items.Count > 0 Then
                            Dim q As Integer
                            q = 0
                            For k = 1 To .Rows.Count - 1
                                .Item(k, 32) = ""
                                .Item(k, 33) = ""
                                .Item(k, 43) = ""
                                .Item(k, 44) = ""
                                For r As Integer = 0 To LstStone.Items.Count - 1
                                    If Val(.Item(k, 76) & "") = Val(LstStone.Items(r).SubItems(13).Text) Then
                                        If UCase(Trim(LstStone.Items(r).SubItems(14).Text)) = "D" Then
                                            .Item(k, 33) = Val(.Item(k, 33) & "") + Val(LstStone.Items(r).SubItems(8).Text)
                                            .Item(k, 44) = Val(.Item(k, 44) & "") + Val(LstStone.Items(r).SubItems(17).Text)
                                        Else
                                            .Item(k, 32) = Val(.Item(k, 32) & "") + Val(LstStone.Items(r).SubItems(8).Text)
                                            .Item(k, 43) = Val(.Item(k, 43) & "") + Val(LstStone.Items(r).SubItems(17).Text)
                                        End If
                                    End If
                                Next
                            Next
                            For k = 1 To .Rows.Count - 1
                                .Item(k, 36) = Val(.Item(k, 36) & "") + Val(.Item(k, 32) & "") + Val(.Item(k, 33) & "")
                                .Item(k, 38) = Val(.Item(k, 38) & "") + Val(.Item(k, 43) & "") + Val(.Item(k, 44) & "")
                                .Item(k, 39) = Val(.Item(k, 36) & "") + Val(.Item(k, 38) & "")
                            Next
                        End If
                        ' calcS runs again once the rows hold their discounted amounts.
                        Call calcS()
                    End With
                ElseIf Val(TxtDiscount.Text) < 0 Then
                    With MsfSA
                        For k = 1 To .Rows.Count - 1
                            ' Here l, j and p are taken without rounding to two places, unlike in
                            ' the positive branch.
                            l = Val(.Item(k, 36) & "") - (Val(.Item(k, 32) & "") + Val(.Item(k, 33) & ""))
                            n = Val(.Item(k, 37) & "")
                            j = Val(.Item(k, 38) & "") - (Val(.Item(k, 43) & "") + Val(.Item(k, 44) & ""))
                            p = Val(.Item(k, 39) & "") - (Val(.Item(k, 32) & "") + Val(.Item(k, 33) & "") + Val(.Item(k, 43) & "") + Val(.Item(k, 44) & ""))
                            t = Val(.Item(k, 39) & "")
                            ' The test is mirrored: a row gets its proportional share while i is
                            ' still below it, and otherwise it takes the rest of i.
                            If i < Val(Format(Val(Val(o) * Val(p)), "0")) And k < .Rows.Count - 1 Then
                                m = Format(Val(Val(p) * Val(o)), "0")
                                .Item(k, 103) = m
                                If Val(j) = 0 Then
                                    l = Format(Val(p) - Val(m), "0.00")
                                    p = Val(l)
                                    j = 0
                                    n = 0
                                    .Item(k, 36) = Val(l)
                                    .Item(k, 37) = Val(n)
                                    .Item(k, 38) = Val(j)
                                    .Item(k, 39) = Val(p)

                                    .Item(k, 90) = Format(Val(l), "0.00")
                                    .Item(k, 92) = Format(Val(l), "0.00")
                                    .Item(k, 93) = Format(Val(j), "0.00")
                                    .Item(k, 94) = Format(Val(p), "0.00")
                                Else
                                    p = Val(p) - Val(m)
                                    l = Format(Val(p) / Val((1 + Val(Val(n) / 100))), "0.0")
                                    j = Format(Val(p) - Val(l), "0.0")
                                    l = Format(Val(p) - Val(j), "0.00")
                                    .Item(k, 36) = Val(l)
                                    .Item(k, 37) = Val(n)
                                    .Item(k, 38) = Val(j)
                                    .Item(k, 39) = Val(p)

                                    .Item(k, 90) = Format(Val(l), "0.00")
                                    .Item(k, 92) = Format(Val(l), "0.00")
                                    .Item(k, 93) = Format(Val(j), "0.00")
                                    .Item(k, 94) = Format(Val(p), "0.00")
                                End If
                                i = Val(i) - Val(m)
                            Else
                                ' The remaining negative i is recorded in column 103 and added
                                ' onto this row, and the loop ends.
                                .Item(k, 103) = (i)
                                If Val(j) = 0 Then
                                    l = Format(Val(p) - Val(i), "0.00")
                                    p = Val(l)
                                    j = 0
                                    n = 0
                                    .Item(k, 36) = Val(l)
                                    .Item(k, 37) = Val(n)
                                    .Item(k, 38) = Val(j)
                                    .Item(k, 39) = Val(p)

                                    .Item(k, 90) = Format(Val(l), "0.00")
                                    .Item(k, 92) = Format(Val(l), "0.00")
                                    .Item(k, 93) = Format(Val(j), "0.00")
                                    .Item(k, 94) = Format(Val(p), "0.00")
                                Else
                                    p = Val(p) - Val(i)
                                    l = Format(Val(p) / Val((1 + Val(Val(n) / 100))), "0.0")
                                    j = Format(Val(p) - Val(l), "0.0")
                                    l = Format(Val(p) - Val(j), "0.00")
                                    .Item(k, 36) = Val(l)
                                    .Item(k, 37) = Val(n)
                                    .Item(k, 38) = Val(j)
                                    .Item(k, 39) = Val(p)

                                    .Item(k, 90) = Format(Val(l), "0.00")
                                    .Item(k, 92) = Format(Val(l), "0.00")
                                    .Item(k, 93) = Format(Val(j), "0.00")
                                    .Item(k, 94) = Format(Val(p), "0.00")
                                End If
                                Exit For
                            End If
                        Next k
                        ' As in the positive branch, TxtDisc records the applied amount so that a
                        ' later Enter offers to release it.
                        TxtDisc.Text = TxtDiscount.Text
                        TxtDiscount.Text = ""
                        ' Rebuilds per-row stone totals and adds them back into columns 36 and 38,
                        ' with column 39 recomputed as their sum.
                        If LstStone.Items.Count > 0 Then
                            Dim q As Integer
                            q = 0
                            For k = 1 To .Rows.Count - 1
                                .Item(k, 32) = ""
                                .Item(k, 33) = ""
                                .Item(k, 43) = ""
                                .Item(k, 44) = ""
                                For r As Integer = 0 To LstStone.Items.Count - 1
                                    If Val(.Item(k, 76) & "") = Val(LstStone.Items(r).SubItems(13).Text) Then
                                        If UCase(Trim(LstStone.Items(r).SubItems(14).Text)) = "D" Then
                                            .Item(k, 33) = Val(.Item(k, 33) & "") + Val(LstStone.Items(r).SubItems(8).Text)
                                            .Item(k, 44) = Val(.Item(k, 44) & "") + Val(LstStone.Items(r).SubItems(17).Text)
                                        Else
                                            .Item(k, 32) = Val(.Item(k, 32) & "") + Val(LstStone.Items(r).SubItems(8).Text)
                                            .Item(k, 43) = Val(.Item(k, 43) & "") + Val(LstStone.Items(r).SubItems(17).Text)
                                        End If
                                    End If
                                Next
                            Next
                            For k = 1 To .Rows.Count - 1
                                .Item(k, 36) = Val(.Item(k, 36) & "") + Val(.Item(k, 32) & "") + Val(.Item(k, 33) & "")
                                .Item(k, 38) = Val(.Item(k, 38) & "") + Val(.Item(k, 43) & "") + Val(.Item(k, 44) & "")
                                .Item(k, 39) = Val(.Item(k, 36) & "") + Val(.Item(k, 38) & "")
                            Next
                        End If
                        Call calcS()
                    End With
                End If
            End If
            ' Runs for every Enter that reaches here, including a zero entry, before focus moves
            ' to TxtStaffName.
            Call calc1()
            TxtStaffName.Focus()
        End If

    End Sub

End Class
