' Handles the keys and focus changes of the order estimate screen. The discount box spreads a
' typed amount over the stone list and then the sale list, row by row. The sale and purchase grids
' limit what each column takes and pass Enter on to their own key handlers. The stone fields are
' filled one after another before the stone list takes them. The applied discount is kept in
' TxtDisc, and the untouched row values are kept in spare columns, so a later discount can first
' be released back to them. Helpers such as calcS, calc1, Calc, FillProduct and the combo fillers
' do the recalculation and the loading.
Imports System.Data.SqlClient
' The control events of FrmOrderEstimate, handled as its sibling screens
' (the order delivery, the sales bill, the estimate, the other issue) handle them.
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter (key code 13) applies the typed discount. Every other key is passed to the payment-box
    ''' key handler, so the function keys work here too.
    ''' </summary>
    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        If e.KeyCode <> 13 Then TxtKeyPress_KeyDown(TxtKeyPress, e) : Exit Sub
        Dim p As Integer
        p = 0
        ' TxtDisc holds the amount applied last time. Any non-zero earlier amount leads to the
        ' release prompt, and answering No leaves every value as it is.
        If Val(TxtDisc.Text) <> 0 Then
            ' Answering Yes only releases the earlier discount. The typed amount is cleared as
            ' well, so a second Enter is needed to apply a new one.
            If MsgBox("Already Discount Issued Rs." & Val(TxtDisc.Text) & " Are You Release Previous Discount", vbYesNo + vbDefaultButton2, "J.Smith") = vbNo Then
                ' Val of a non-zero amount counts as True, so a typed amount is cleared for
                ' retyping, while an empty box sends focus on to cash.
                If Val(TxtDiscount.Text) Then
                    TxtDiscount.Text = ""
                    TxtDiscount.Focus()
                Else
                    TxtCash.Focus()
                End If
                Exit Sub
            End If
            ' Each sale row gets back its amount, tax and total from columns 87, 88 and 89, and
            ' its share in column 86 is zeroed. The discount paths below write only columns 36 to
            ' 39 and 86, never 87 to 89.
            With LstSales
                For p = 0 To .Items.Count - 1
                    .Items(p).SubItems(36).Text = Val(.Items(p).SubItems(87).Text)
                    .Items(p).SubItems(38).Text = Val(.Items(p).SubItems(88).Text)
                    .Items(p).SubItems(39).Text = Val(.Items(p).SubItems(89).Text)
                    .Items(p).SubItems(86).Text = 0
                Next
            End With
            ' Stones are restored the same way: amount, tax and total come from columns 42, 43 and
            ' 44, and the stone's share in column 41 is zeroed.
            With LstStone
                For p = 0 To .Items.Count - 1
                    .Items(p).SubItems(8).Text = Val(.Items(p).SubItems(42).Text)
                    .Items(p).SubItems(17).Text = Val(.Items(p).SubItems(43).Text)
                    .Items(p).SubItems(18).Text = Val(.Items(p).SubItems(44).Text)
                    .Items(p).SubItems(41).Text = 0
                Next
            End With
            ' The sale grid keeps its own copies, starting at row 1. Column 99 goes back into 36,
            ' 90 and 92, column 100 into 38 and 93, and column 101 into 39 and 94. Column 98 is
            ' zeroed.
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
            TxtDiscount.Text = "" : TxtDisc.Text = ""
            ' With stones present, each sale row's stone sums are rebuilt from the restored
            ' stones, matched to the row by equal values in column 13. Type D stones add their
            ' amount and tax to columns 33 and 48, and all others add to 32 and 47. For example,
            ' two non-D stones of 1000 and 500 on one row give 1500 in column 32.
            With LstSales
                If LstStone.Items.Count > 0 Then
                    Dim Ck, f As Integer
                    Ck = 0
                    For p = 0 To .Items.Count - 1
                        .Items(p).SubItems(32).Text = ""
                        .Items(p).SubItems(33).Text = ""
                        .Items(p).SubItems(47).Text = ""
                        .Items(p).SubItems(48).Text = ""
                        For f = 0 To LstStone.Items.Count - 1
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
            ' calc1 and calcS recompute from the restored values, and the handler stops here
            ' without moving focus.
            calc1()
            calcS()
            Exit Sub
        End If
        ' With no earlier discount, TxtDisc is cleared and calcS is run before TxtTotal is read
        ' for the ratio. A typed amount of zero does nothing more than this.
        TxtDisc.Text = ""
        calcS()
        Dim Q1, Q2, Q, q3, q4, Q5, Q6, q7 As Double
        Dim k As Integer
        ' Q1 is the part of the discount still to hand out, and Q2 is the discount as a fraction
        ' of TxtTotal. For example, a discount of 500 on a total of 10000 gives Q2 = 0.05.
        Q1 = Val(TxtDiscount.Text)
        Q2 = Val(TxtDiscount.Text) / Val(TxtTotal.Text)
        If Val(TxtDiscount.Text) > 0 Then
            ' Stones take their shares first, in list order. Each share is worked from the stone's
            ' amount plus tax, which is held in Q6.
            With LstStone
                For k = 0 To .Items.Count - 1
                    Q3 = Format(Val(.Items(k).SubItems(8).Text), "0.00")
                    Q4 = Val(.Items(k).SubItems(16).Text)
                    Q5 = Format(Val(.Items(k).SubItems(17).Text), "0.00")
                    Q6 = Val(Format(Val(.Items(k).SubItems(8).Text) + Val(.Items(k).SubItems(17).Text), "0.00"))
                    Q7 = Val(Format(Val(.Items(k).SubItems(8).Text) + Val(.Items(k).SubItems(17).Text), "0.00"))
                    ' A stone that isn't the last gets Q6 times Q2, rounded to a whole number,
                    ' while the remainder Q1 still exceeds that share.
                    If Q1 > Val(Format(Val(Val(Q2) * Val(Q6)), "0")) And k < .Items.Count - 1 Then
BK:
                        ' With Q2 = 0.05 and a stone of amount 2000 with tax 60 at 3 %, Q6 is 2060
                        ' and the share is 103. That leaves Q1 = 397 for the rest.
                        Q = Format(Val(Val(Q6) * Val(Q2)), "0")
                        .Items(k).SubItems(41).Text = Q
                        ' Without tax, the whole share comes off the amount, and the rate and tax
                        ' are set to zero.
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
                            ' With tax, the reduced total is split again at the stone's rate. The
                            ' amount is the total divided by (1 + rate/100), to one decimal, and
                            ' the tax is the total less that amount. The amount is then worked
                            ' again as the total less the tax, so the two add up exactly. In the
                            ' example, 2060 − 103 = 1957 splits into 1900.00 and 57.0.
                            Q6 = Val(Q6) - Val(Q)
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
                        ' When the sale list has rows, this jumps back to BK, so every stone takes
                        ' only its proportional share and the remainder is left for the sale rows.
                        If LstSales.Items.Count > 0 Then
                            GoTo BK
                        End If
                        ' With an empty sale list, this stone takes everything still left in Q1
                        ' and is split in the same way. Exit For leaves any later stones
                        ' untouched.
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
                        Exit For
                    End If
                Next
            End With
            ' Sale rows take what is left after the stones. Each row's amount, tax and total are
            ' first taken without its stone sums (columns 32, 33, 47 and 48), so the share is
            ' worked on the row's own value. The stones, already discounted, are added back
            ' afterwards.
            With LstSales
                For k = 0 To .Items.Count - 1
                    q3 = Val(.Items(k).SubItems(36).Text) - (Val(.Items(k).SubItems(32).Text) + Val(.Items(k).SubItems(33).Text))
                    Q4 = Val(.Items(k).SubItems(37).Text)
                    Q5 = Val(.Items(k).SubItems(38).Text) - (Val(.Items(k).SubItems(47).Text) + Val(.Items(k).SubItems(48).Text))
                    Q6 = Val(.Items(k).SubItems(39).Text) - (Val(.Items(k).SubItems(32).Text) + Val(.Items(k).SubItems(33).Text) + Val(.Items(k).SubItems(47).Text) + Val(.Items(k).SubItems(48).Text))
                    Q7 = Val(.Items(k).SubItems(39).Text)
                    ' A row that isn't the last, and whose rounded share is below the remainder,
                    ' takes that share into column 86. The last row, or the first row whose share
                    ' reaches the remainder, takes all of it and ends the loop, so rounding
                    ' differences land there. With 397 left, Q2 = 0.05 and rows worth 4000 and
                    ' 3940, the first row takes 200 and the last takes 197.
                    If Q1 > Val(Format(Val(Val(Q2) * Val(Q6)), "0")) And k < .Items.Count - 1 Then
                        Q = Format(Val(Val(Q6) * Val(Q2)), "0")
                        .Items(k).SubItems(86).Text = Q
                        ' The tax is split from the reduced total as for stones. A row without tax
                        ' loses the share from its amount and gets a zero rate.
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
                        Exit For
                    End If
                Next
                ' The applied amount is kept in TxtDisc for the release prompt on a later Enter,
                ' and the entry box is emptied.
                TxtDisc.Text = TxtDiscount.Text
                TxtDiscount.Text = ""
                ' The stone sums are rebuilt from the discounted stones, with the same matching as
                ' in the release path, and then added back. The amount gains columns 32 and 33,
                ' the tax gains 47 and 48, and the total becomes amount plus tax.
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
                ' calcS runs again once every row holds its share.
                calcS()
            End With
        ElseIf Val(TxtDiscount.Text) < 0 Then
            ' A negative amount is spread over the sale rows only, and the stones keep their
            ' values. Shares here are negative, so the comparison is reversed and each subtraction
            ' raises the row. For example, −100 on a total of 10000 gives Q2 = −0.01, and a row of
            ' 5000 takes −50, so its total becomes 5050.
            With LstSales
                For k = 0 To .Items.Count - 1
                    q3 = Val(.Items(k).SubItems(36).Text) - (Val(.Items(k).SubItems(32).Text) + Val(.Items(k).SubItems(33).Text))
                    Q4 = Val(.Items(k).SubItems(37).Text)
                    Q5 = Val(.Items(k).SubItems(38).Text) - (Val(.Items(k).SubItems(47).Text) + Val(.Items(k).SubItems(48).Text))
                    Q6 = Val(.Items(k).SubItems(39).Text) - (Val(.Items(k).SubItems(32).Text) + Val(.Items(k).SubItems(33).Text) + Val(.Items(k).SubItems(47).Text) + Val(.Items(k).SubItems(48).Text))
                    Q7 = Val(.Items(k).SubItems(39).Text)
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
                        Exit For
                    End If
                Next
                TxtDisc.Text = TxtDiscount.Text
                TxtDiscount.Text = ""
                ' The stone sums are rebuilt and added back as in the positive path, since the
                ' loop above took them out of columns 36, 38 and 39.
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
        ' Both discount paths end on the cash box, and so does a zero amount.
        TxtCash.Focus()
    End Sub

    ''' <summary>The function keys of the payment boxes: each opens its payment; Escape closes the final frame.</summary>
    Private Sub TxtKeyPress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtKeyPress.KeyDown
        ' TxtDiscount_KeyDown sends every key but Enter here, so these keys also work from the
        ' discount box.
        If e.KeyCode = Keys.F7 Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F6 Then
            TxtDiscount.Focus()
        ElseIf e.KeyCode = Keys.F5 Then
            TxtToBeBalance.Focus()
        ElseIf e.KeyCode = Keys.F4 Then
            TxtCreditBalance.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            CboBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            FrameCreditCard.Visible = True
            CboCreditCard.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The frame is shown first, so the slip number box can take focus.
            FrameChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            FrameFinal.Visible = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub MsfSA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfSA.KeyPress
        ' Typing in the sub-product column opens the product list through FillProduct, unless the
        ' list is already showing.
        If MsfSA.Col = 80 Then  'SUBNAME
            If MsfSaProduct.Visible = False Then FillProduct()

        ElseIf MsfSA.Col = 78 Then
            ' The key for column 78 is forced to upper case before the grid takes it.
            e.KeyChar = UCase(Chr(Asc(e.KeyChar)))

        End If

    End Sub

    Private Sub MsfSA_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSA.KeyPressEdit
        With MsfSA
            ' The order of checks matters. Columns 81, 82, 83 and 97 are always editable. Any
            ' column past 78 is locked once column 78 of the row holds text, and columns past 83
            ' are locked while it is empty. Columns 79 and 80 are therefore reached only with
            ' column 78 empty.
            If .Col = 82 Then
            ElseIf .Col = 81 Then
            ElseIf .Col = 83 Then
            ElseIf .Col = 97 Then
            ElseIf .Col > 78 And Trim((.Item(.Row, 78) & "")) <> "" Then
                e.Handled = True
            ElseIf .Col > 83 And Trim((.Item(.Row, 78) & "")) = "" Then
                e.Handled = True
            ElseIf .Col = 80 Then  'SUBNAME
                ' The sub-product column takes keys only while the product list is open.
                If MsfSaProduct.Visible = False Then e.Handled = True

            ElseIf .Col = 78 Then
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))

            ElseIf .Col = 79 Then
                ' Column 79 takes only Y or N. The upper-case letter is written into the cell
                ' directly, and Escape is sent to close the editor. Any other key is dropped.
                If UCase(Chr(Asc(e.KeyChar))) = "N" Or UCase(Chr(Asc(e.KeyChar))) = "Y" Then
                    e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
                    .Item(.Row, .Col) = UCase(Chr(Asc(e.KeyChar)))
                    SendKeys.Send("{Esc}")
                Else
                    e.Handled = True
                End If
            End If
        End With

    End Sub

    Private Sub MsfSA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSA.Leave
        ' Fills runs each time focus leaves the sale grid.
        Fills()

    End Sub

    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            MsfSA.Item(MsfSA.Row, 80) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            MsfSA.Item(MsfSA.Row, 11) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 2) & "") & "`" & Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
            ' The same Enter is passed on to MsfSalEstimate_KeyDown before focus returns to the
            ' grid and the list closes.
            MsfSalEstimate_KeyDown(MsfSA, e)

            MsfSA.Focus()
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Down Then
            MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        ' Enter in the search box picks the highlighted product, as Enter in the list would, and
        ' Down moves into the list. Both act only while the list is showing.
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible = True Then
                Call MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then
                MsfSaProduct.Focus()
            End If
        End If

    End Sub

    Private Sub CboSASubName_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        ' The first key typed into the search box opens the product list.
        If MsfSaProduct.Visible = False Then
            FillProduct()
        End If
    End Sub

    Private Sub CboSASubName_TextChanged(sender As Object, e As System.EventArgs) Handles CboSASubName.TextChanged

        With MsfSaProduct
            ' Selects the first product whose column 1 starts with the typed text, ignoring case.
            ' For example, typing "ri" selects the first name beginning "RI". Nothing moves while
            ' the box is blank or the list is hidden.
            If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible = True Then
                For r = 0 To .Rows.Count - 1
                    On Error Resume Next
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(r, 1) & ""), 1, Len(Me.CboSASubName.Text))) Then
                        .Row = r
                        .Col = 1
                        Exit For
                    End If
                Next
            End If
        End With
    End Sub

    Private Sub MsfPU_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfPU.KeyDownEdit
        With MsfPU
            ' Enter on column 17 hands the key to MsfPU_KeyDown.
            If e.KeyCode = 13 And .Col = 17 Then
                .Focus()
                Call MsfPU_KeyDown(MsfPU, E1)
            ElseIf e.KeyCode = 13 And .Col = 17 Then
                .Col = 24
                .Focus()
            ElseIf e.KeyCode = 13 And .Col = 24 Then
                .Col = 26
                .Focus()
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    Call MsfPU_KeyDown(MsfPU, E1)
                End If
            ElseIf e.KeyCode = 13 And Not .Col = .Cols.Count - 1 Then
                e.Handled = True
                .Item(.Row, 16) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                .Item(.Row, 14) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                ' Columns 1, 8, 13 and 16 hand the key on to MsfPU_KeyDown, and other columns step
                ' one column right on the same row.
                If .Col = 1 Or .Col = 8 Or .Col = 13 Or .Col = 16 Then
                    .Focus()
                    Call MsfPU_KeyDown(MsfPU, E1)
                Else
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If
            Else
                ' Enter on the last column also goes to MsfPU_KeyDown. Other keys on columns 9 to
                ' 12, 14 and 15 are swallowed.
                If e.KeyCode = Keys.Enter Then
                    .Focus()
                    Call MsfPU_KeyDown(MsfPU, E1)
                ElseIf .Col = 9 Or .Col = 11 Or .Col = 12 Or .Col = 14 Or .Col = 15 Then
                    e.Handled = True
                ElseIf .Col = 10 Then
                    e.Handled = True
                End If
            End If
        End With
    End Sub

    Private Sub MsfPU_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfPU.KeyPressEdit
        With MsfPU
            ' Typing is refused in columns 9 to 12 and 14 to 16. Column 13, the rate that
            ' CboMethod sets, is locked only for the five codes listed, so elsewhere the rate can
            ' be typed over.
            If .Col = 9 Or .Col = 11 Or .Col = 12 Or .Col = 14 Or .Col = 15 Then
                e.Handled = True
            ElseIf .Col = 13 Then
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                    e.Handled = True
                End If
            ElseIf .Col = 16 Then
                e.Handled = True
            ElseIf .Col = 10 Then
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub CboMethod_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMethod.SelectedIndexChanged
        ' Sets the purchase rate in column 13 of the current row from the bill date's bullion
        ' figures for the row's stock type. The name in column 1 is looked up for its code, which
        ' stays 0 when no row is found.
        If Not Trim(CboMethod.Text) = "" Then
            Dim Per As Double, rs As SqlDataReader
            Dim StockTypeCode As Integer = 0
            CboStockType.Text = Trim(MsfPU.Item(MsfPU.Row, 1) & "")
            rs = SKReader("select * from StockType with (nolock) where stocktype=@StockType", MainCon, "@StockType", Trim(CboStockType.Text))
            If rs.Read Then StockTypeCode = Val(rs!StockTypeCode & "")
            ' Cash or exchange must be chosen first. Exchange reads the ERatePer and ERate
            ' figures, and cash reads CRatePer and CRate.
            If Trim(CboCashExchange.Text) = "" Then MsgBox("Invalid Selection CASH / EXCHANGE") : Exit Sub
            If Trim(CboCashExchange.Text) = "EXCHANGE" Then
                ' BY % uses the percentage when it is above zero: the rate is ServerGRate ×
                ' percent / 100, rounded to a whole number. For example, 6000 at 92 gives 5520. A
                ' zero percentage falls back to the fixed rate.
                If UCase(Trim(CboMethod.Text)) = "BY %" Then
                    Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "ERatePer")), "0.00")
                    If Val(Per) > 0 Then
                        Per = Format(Val((Val(ServerGRate)) * (Val(Per))) / 100, "0")
                    Else
                        Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "ERate")), "0.00")
                    End If
                Else
                    Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "ERate")), "0.00")
                End If
            Else
                If UCase(Trim(CboMethod.Text)) = "BY %" Then
                    Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "CRatePer")), "0.00")
                    If Val(Per) > 0 Then
                        Per = Format(Val((Val(ServerGRate)) * (Val(Per))) / 100, "0")
                    Else
                        Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "CRate")), "0.00")
                    End If
                Else
                    Per = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "CRate")), "0.00")
                End If
            End If
            MsfPU.Item(MsfPU.Row, 13) = Format(Per, "0.00")
        End If
    End Sub

    Private Sub MsfSR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSR.KeyDown
        ' Delete removes the row's purchase stones and then the row itself. Stones are matched by
        ' column 1 against stone column 22 and by column 59 against stone column 36. The list is
        ' walked from the end, so RemoveAt doesn't shift items not yet checked.
        If e.KeyCode = Keys.Delete Then
            For K As Integer = LstPurStone.Items.Count - 1 To 0 Step -1
                If LstPurStone.Items.Item(K).SubItems(22).Text = Trim(MsfSR.Item(MsfSR.Row, 1) & "") And LstPurStone.Items.Item(K).SubItems(36).Text = Trim(MsfSR.Item(MsfSR.Row, 59) & "") Then
                    LstPurStone.Items.RemoveAt(K)
                End If
            Next
            MsfSR.Rows.Remove(MsfSR.Row)
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape moves on to the estimate-number box and passes the same key to its handler.
            TxtEstNos.Focus()
            TxtEstNos_KeyDown(TxtEstNos, e)
        End If
    End Sub

    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdSR.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the active sub-products, and F4 is sent to drop the list open.
            CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select SubProName Name from SubProduct with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtEstNos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEstNos.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        End If
    End Sub

    Private Sub LstSt_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles LstSt.KeyDown
        Dim i As Integer = 0, j As Integer
        With LstSt
            ' Escape leaves the list for the stone product box.
            If e.KeyCode = Keys.Escape Then CboStProcode.Focus() : Exit Sub
            ' Enter takes the selected stone back into the entry fields for editing and removes it
            ' from the list, while Delete just removes it. Either way the rows are renumbered 1,
            ' 2, 3 in their first column, and Calc runs again.
            If e.KeyCode = Keys.Enter Then
                With LstSt
                    If .SelectedItems.Count = 0 Then Exit Sub
                    j = .SelectedItems(0).Index
                    TxtStPcs.Text = Format(Val(.Items(j).SubItems(5).Text), "0")
                    TxtStRate.Text = Format(Val(.Items(j).SubItems(7).Text), "0.00")
                    TxtStAmtWOTax.Text = Format(Val(.Items(j).SubItems(8).Text), "0.00")
                    TxtStTaxs.Text = Format(Val(.Items(j).SubItems(17).Text), "0.00")
                    TxtStAmt.Text = Format(Val(.Items(j).SubItems(18).Text), "0.00")
                    ' The unit decides the weight column: C shows as CARAT and reads column 20,
                    ' while G and pieces read column 19.
                    If UCase(Trim(.Items(j).SubItems(12).Text)) = "C" Then
                        CboPCW.Text = "CARAT"
                        TxtStWt.Text = Format(Val(.Items(j).SubItems(20).Text), "0.000")
                    ElseIf UCase(Trim(.Items(j).SubItems(12).Text)) = "G" Then
                        CboPCW.Text = "GRAM"
                        TxtStWt.Text = Format(Val(.Items(j).SubItems(19).Text), "0.000")
                    Else
                        CboPCW.Text = "PIECES"
                        TxtStWt.Text = Format(Val(.Items(j).SubItems(19).Text), "0.000")
                    End If
                    Certificate = Trim(.Items(j).SubItems(34).Text)
                    PC = Val(Trim(.Items(j).SubItems(35).Text & ""))
                    ' Each combo is refilled with only the stored code, the number after the
                    ' backtick in the saved name`code text, and that single entry is selected.
                    CboStProcode = SKFillCombo(CboStProcode, "select ProName Name,ProCode Code from Product with (nolock) where isnull(Active,'')<>'N' and isnull(metal,'') in('T','D') and Procode in(@ProCode) order by ProName", MainCon, "", "@ProCode", Val(Mid(.Items(j).SubItems(9).Text, InStr(Trim(.Items(j).SubItems(9).Text), "`") + 1)))
                    If CboStProcode.Items.Count > 0 Then CboStProcode.Text = CboStProcode.Items(0)
                    CboStSubcode = SKFillCombo(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(Active,'')<>'N' and Subcode=@SubCode order by SubProName", MainCon, "", "@SubCode", Val(Mid(.Items(j).SubItems(10).Text, InStr(Trim(.Items(j).SubItems(10).Text), "`") + 1)))
                    If CboStSubcode.Items.Count > 0 Then CboStSubcode.Text = CboStSubcode.Items(0)
                    CboStSize = SKFillCombo1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where isnull(Active,'')<>'N'  and SizeCode=@SizeCode order by SizeName", MainCon, "NONE", 1, "@SizeCode", Val(Mid(.Items(j).SubItems(27).Text, InStr(Trim(.Items(j).SubItems(27).Text), "`") + 1)))
                    If CboStSize.Items.Count > 0 Then CboStSize.Text = CboStSize.Items(0)
                    ' The stone is removed only after its values have been copied out into the
                    ' fields.
                    .SelectedItems(0).Remove()
                    For i = 1 To .Items.Count
                        .Items(i - 1).Text = i
                    Next
                    Calc() : TxtStPcs.Focus()
                End With
                Exit Sub
            End If

            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
                Calc()
            End If
        End With
    End Sub

    Private Sub LstSt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles LstSt.KeyPress
        ' Typing into the stone list is ignored.
        e.Handled = True
    End Sub

    ' Entering a field colours it and leaving clears it, as the screen's other fields do; the lists
    ' drop open.
    Private Sub FocusColour(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboCashCounter.Enter, CboSASubName.Enter, TxtBalance.Enter, TxtCash.Enter, TxtDiscount.Enter, TxtStAmt.Enter, TxtStPcs.Enter, TxtStRate.Enter, TxtStTaxs.Enter, TxtStWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListColour(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCW.Enter, CboStProcode.Enter, CboStSize.Enter, CboStSubcode.Enter
        BackColorSk(sender, 1) : SendKeys.Send("{F4}")
    End Sub

    Private Sub FocusColourOff(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStProcode.Leave, TxtDiscount.Leave, TxtEstNos.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub ListOpen(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus, CboCashCounter.GotFocus
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A branch must be named before the cash counter can be reached.
            If Trim(CboBranch.Text) <> "" Then CboCashCounter.Focus() Else MsgBox("Please Fill BranchName") : CboBranch.Focus()
        End If
    End Sub

    ' The amounts take figures only.
    Private Sub Figures_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCash.KeyPress, TxtDiscount.KeyPress
        ' Digits, Backspace (code 8), the point and the minus sign pass. The minus sign is what
        ' lets a negative amount reach the negative path of the discount handler.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." And Not e.KeyChar = "-" Then
            e.Handled = True
        End If
    End Sub

    ' The box after the grids takes no typing: its keys move on.
    Private Sub TxtEstNos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtEstNos.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The stone entry, field by field with Enter: product (its sub-products listed), sub-product,
    ''' size, unit, pieces, weight, rate (the amount is the pieces or the weight at the rate), tax
    ''' (added to the amount); Enter on the amount puts the stone on the list.
    ''' </summary>
    Private Sub CboStProcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStProcode.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code after the backtick must be non-zero. A text with no backtick is read whole,
            ' so a plain name gives 0 and Enter does nothing.
            If Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) = 0 Then Exit Sub
            ' The sub-product list is limited to the chosen product's sub-products of metal T or
            ' D.
            CboStSubcode = SKFillCombo(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(Active,'')<>'N' and isnull(metal,'') in ('T','D') and procode=@ProCode order by SubProName", MainCon, "", "@ProCode", Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))))
            CboStSubcode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads every active product of metal T or D.
            CboStProcode = FillComboBox(CboStProcode, "select ProName Name,ProCode Code from Product with (nolock) where isnull(Active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", MainCon, "")
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape leaves stone entry: calc1 reruns and focus returns to the sale grid.
            calc1()
            MsfSA.Focus()
        End If
    End Sub

    Private Sub CboStSubcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSubcode.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStSubcode.Text) = "" Then MsgBox("Fill Ston Sub ProName") Else CboStSize.Focus()
        End If
    End Sub

    Private Sub CboStSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboPCW.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads every active size, with NONE passed to the filler.
            CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where isnull(Active,'')<>'N' order by SizeName", MainCon, "NONE", 1)
        End If
    End Sub

    Private Sub CboPCW_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCW.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A unit must be chosen before pieces can be entered.
            If Trim(CboPCW.Text) = "" Then Exit Sub
            TxtStPcs.Focus()
        End If
    End Sub

    Private Sub TxtStPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStPcs.KeyDown
        If e.KeyCode = Keys.Enter Then TxtStWt.Focus()
    End Sub

    Private Sub TxtStWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStWt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtStRate.Focus()
    End Sub

    Private Sub TxtStRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The amount is pieces × rate when the unit begins with P, and weight × rate
            ' otherwise. The tax already in its box is then added. For example, 3 pieces at 1500
            ' give 4500.00, and 0.5 carat at 40000 gives 20000.00.
            If UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "P" Then
                TxtStAmtWOTax.Text = Format(Val(Val(TxtStPcs.Text) * Val(TxtStRate.Text)), "0.00")
            Else
                TxtStAmtWOTax.Text = Format(Val(Val(TxtStWt.Text) * Val(TxtStRate.Text)), "0.00")
            End If
            TxtStAmt.Text = Format(Val(TxtStAmtWOTax.Text) + Val(TxtStTaxs.Text), "0.00")
            TxtStTaxs.Focus()
        End If
    End Sub

    Private Sub TxtStTaxs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStTaxs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The amount is worked again so that a changed tax is counted.
            TxtStAmt.Text = Format(Val(TxtStAmtWOTax.Text) + Val(TxtStTaxs.Text), "0.00")
            TxtStAmt.Focus()
        End If
    End Sub

    ''' <summary>The grid of estimates: Escape closes it and goes back to the sale grid.</summary>
    Private Sub MsfEstFill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfEstFill.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' The estimate grid is hidden before focus returns to the sale grid.
            MsfEstFill.Visible = False
            MsfSA.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reprints an order estimate of the bill date: its number is asked (the day's last one
    ''' offered), then it is shown and printed as after a save.
    ''' </summary>
    Private Sub cmdlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlogin.Click
        Dim EstNo As Integer = 0
        Dim ss As SqlDataReader
        ' The default offered is the highest estimate number of the bill date that isn't marked
        ' deleted. With none, it is 0.
        ss = SKReader("Select max(RecIssNo) EstNo From EstSales where rdate=@RDate and isnull(de,'')<>'Y' ", TranCon, "@RDate", DtpBillDate.Value.Date)
        If ss.Read = True Then EstNo = Val(ss("EstNo") & "")
        ss.Close()
        ' A non-numeric answer or Cancel reads as 0.
        ss = SKReader("Select * From EstSales where rdate=@RDate and isnull(de,'')<>'Y' and RecIssNo=@No", TranCon, "@RDate", DtpBillDate.Value.Date, "@No", Val(InputBox("Enter The Estimate No", "R.Mohan", Val(EstNo))))
        If ss.Read = True Then
            ' The estimate's keys are written to SupSalPrint.txt in SKCurDir, one key and value
            ' per line. The file and the reader are closed before ViewShow and RecPrint run.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(ss("RefNo") & ""))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(ss("RecIssNo") & ""))
            PrintLine(1, "BillType" & Space(4) & ":" & "I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(ss("YearControl") & ""))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(ss("rdate"), "dd/MMM/yyyy"))
            FileClose(1)
            ss.Close()
            ' ViewShowTF is set only for the duration of ViewShow and RecPrint, and it is cleared
            ' once printing returns.
            ViewShowTF = True
            ViewShow()
            RecPrint()
            ViewShowTF = False
        Else
            ss.Close()
            ' The reader is closed on this path too before the message is shown.
            MsgBox("Invalid Estimate No")
        End If
    End Sub
End Class
