' Runs the cash-denomination panel of the delivery form: a quantity typed for each denomination is
' multiplied by that denomination's value box to give a line amount, and Tot adds the line amounts
' and the coin amount into a grand total and a piece count. Pressing Enter moves focus from
' TxtQty1000 down through the smaller denominations to the coin entry, the coin total and the
' grand total. Each focus change raises the Leave handler of the box being left, and that handler
' writes the line amount and calls Tot, so the totals follow the Enter chain. The value boxes,
' line-amount boxes, count and grand total reject typing, so only this code changes them. Pressing
' Enter on the grand total compares it with TxtCash and asks for confirmation on a mismatch before
' hiding the panel.
Imports System.Data.OleDb
Imports ADODB
Imports System.Math
Imports System
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub TxtChitDiscount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitDiscount.Enter
        ' BackColorSk gets 1 in every Enter handler here and 0 in the matching Leave handler, so
        ' each box gets the 1 call when it takes focus and the 0 call when it loses it.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChitDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChitDiscount.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtChitDiscount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChitDiscount.KeyPress
        ' Marking KeyPress as handled drops typed characters, so the chit discount can only be set
        ' from code.
        e.Handled = True
    End Sub

    Private Sub TxtChitDiscount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitDiscount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtToBeBalance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToBeBalance.TextChanged

    End Sub

    ''' <summary>
    ''' Nothing is recalculated when the cash text changes. TxtCash is read only when Enter is
    ''' pressed in TxtTotalAmt.
    ''' </summary>
    Private Sub TxtCash_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCash.TextChanged

    End Sub

    Private Sub TxtQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads the leading number and Format keeps one decimal place, so "3" becomes
            ' "3.0", "2.46" becomes "2.5", and text that is not a number becomes "0.0".
            TxtQty.Text = Format(Val(TxtQty.Text), "0.0")
            ' Focus moves only on Enter. Other keys are left to the text box.
            TxtTotal.Focus()
        End If
    End Sub

    Private Sub TxtQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtQty.TextChanged

    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown


    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt1000_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt1000.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt1000_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt1000.KeyDown
        ' The 1000 value box takes no keyboard input. TxtQty1000_Leave reads its value as the
        ' multiplier for that line.
        e.Handled = True
    End Sub

    Private Sub Txt1000_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt1000.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt1000_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt1000.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt1000_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt1000.TextChanged

    End Sub

    Private Sub Txt1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt1.KeyDown
        ' Txt1 supplies the multiplier for TxtQty1_Leave. Blocking keys keeps a typed value from
        ' changing that line amount.
        e.Handled = True
    End Sub

    Private Sub Txt1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt1.KeyPress
        e.Handled = True
    End Sub
    Private Sub Txt10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt10.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt10.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt10.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt100_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt100.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt100_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt100.KeyDown
        ' Txt100 supplies the multiplier read by TxtQty100_Leave, so it is kept out of keyboard
        ' editing.
        e.Handled = True
    End Sub

    Private Sub Txt100_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt100.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt2.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt2.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt2.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt20_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt20.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt20.KeyDown
        ' Txt20's text is the multiplier used by TxtQty20_Leave. If it is blank, Val gives 0 and
        ' that line amount shows "0.00".
        e.Handled = True
    End Sub

    Private Sub Txt20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt20.KeyPress
        e.Handled = True
    End Sub
    Private Sub Txt5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt5.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt5.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt5.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt50_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt50.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt50.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt50_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt50.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt500_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt500.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt500_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt500.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt500_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt500.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot1.KeyDown
        ' TxtTot1 is written only by TxtQty1_Leave and read by Tot. Blocking keys keeps the shown
        ' amount equal to quantity times value.
        e.Handled = True
    End Sub

    Private Sub TxtTot1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot1.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot10.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot10.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot10.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot100_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot100.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot100_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot100.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot100_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot100.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot1000_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot1000.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot1000_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot1000.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot1000_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot1000.KeyPress
        ' TxtTot1000 holds the computed 1000 line amount that Tot adds. Typing is blocked here as
        ' it is on the other line-amount boxes.
        e.Handled = True
    End Sub

    Private Sub TxtTot2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot2.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot2.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot2.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot20_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot20.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot20.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot20.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot5.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot5.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot5.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot50_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot50.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot50.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot50_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot50.KeyPress
        ' The 50 line amount changes only through TxtQty50_Leave.
        e.Handled = True
    End Sub

    Private Sub TxtTot500_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot500.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot500_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot500.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot500_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot500.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotalAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalAmt.KeyDown
        ' Only Enter accepts the counted total. Any other key goes to the Else branch and is
        ' marked handled.
        If e.KeyCode = Keys.Enter Then
            ' A zero or blank grand total skips both cash checks, so the panel closes with no
            ' prompt when nothing was counted.
            If Val(TxtTotalAmt.Text) <> 0 Then
                ' Cash at zero with a nonzero count is treated as a mismatch. For example, a total
                ' of 1707.00 with blank cash asks for confirmation.
                If Val(TxtCash.Text) = 0 Then
                    ' DefaultButton2 makes No the default button, so pressing Enter again on the
                    ' dialog declines. Answering No returns with the panel still open.
                    If MsgBox("Cash Denomonation Mismatch. Are You Allow?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, "R.Anand") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Else
                    ' Only a count below the cash prompts. With cash 500, a total of 450 asks, but
                    ' a total of 600 closes the panel with no question.
                    If Val(TxtTotalAmt.Text) < Val(TxtCash.Text) Then
                        If MsgBox("Cash Denomonation Mismatch. Are You Allow?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, "R.Anand") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' The panel is hidden only when every check has passed or been confirmed with Yes.
            FrameDenomination.Visible = False
            ' After the panel closes, focus moves to the balance box so entry can continue from
            ' there.
            TxtBalance.Focus()

        Else
            ' Other keys are marked handled. With KeyPress also handled, the grand total can't be
            ' typed over and keeps the value Tot wrote.
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTotalAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalAmt.KeyPress
        ' Typed characters are dropped, so TxtTotalAmt shows only what Tot computed.
        e.Handled = True
    End Sub

    Private Sub TxtQty1000_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtQty1000.EnabledChanged

    End Sub

    Private Sub TxtQty1000_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty1000.Enter
        BackColorSk(sender, 1)
        ' This sets the selection length from the current SelectionStart. The whole entry is
        ' selected only when the caret starts at position 0, and then typing replaces the old
        ' quantity.
        TxtQty1000.SelectionLength = Len(TxtQty1000.Text)
    End Sub

    Private Sub TxtQty1000_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty1000.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The move to TxtQty500 raises this box's Leave handler, which writes the 1000 line
            ' amount and refreshes the totals before the next quantity is typed.
            TxtQty500.Focus()
        End If
    End Sub

    Private Sub TxtQty1000_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty1000.Leave
        BackColorSk(sender, 0)
        ' Only a positive quantity gives a line amount. For example, 3 with Txt1000 holding 1000
        ' gives "3000.00". Zero, negative or non-numeric text goes to the Else branch.
        If Val(TxtQty1000.Text) > 0 Then
            TxtTot1000.Text = Format(Val(TxtQty1000.Text) * Val(Txt1000.Text), "0.00")

        Else
            ' A quantity that is not positive clears both the quantity and its line amount, so a
            ' stale amount can't stay in the sum.
            TxtQty1000.Text = ""
            TxtTot1000.Text = ""
        End If
        ' Tot runs on both branches, so clearing a line also lowers the grand total.
        Tot()
    End Sub

    ''' <summary>
    ''' Tot recomputes both totals from scratch out of the current box texts. It keeps no running
    ''' state, so it can be called after any single line changes. Val turns blank or non-numeric
    ''' boxes into 0.
    ''' </summary>
    Private Sub Tot()
        ' The total is blanked before the new sum is written, so the text is replaced on every
        ' call even when the sum is the same as before.
        TxtTotalAmt.Text = ""
        ' The sum covers eleven line-amount boxes plus the coin total. For example, "1500.00" for
        ' 500, "200.00" for 100 and coins "7.00" give "1707.00".
        TxtTotalAmt.Text = Format(Val(TxtTot1.Text) + Val(TxtTot2.Text) + Val(TxtTot5.Text) + Val(TxtTot10.Text) + Val(TxtTot20.Text) + _
                                   Val(TxtTot50.Text) + Val(TxtTot100.Text) + Val(TxtTot500.Text) + Val(TxtTot1000.Text) + Val(TxtTot2000.Text) + Val(TxtTot200.Text) + _
                                    Val(TxtTotCoins.Text), "0.00")
        ' A zero sum is shown as a blank box. Because Val("") is 0, the cash check on Enter treats
        ' blank and zero the same way.
        If Val(TxtTotalAmt.Text) = 0 Then TxtTotalAmt.Text = ""
        ' The count adds the twelve quantity boxes, including the coin entry, and the Double sum
        ' goes into Text with no format. For example, 3, 2 and a coin entry of 7 give "12".
        TxtTotQty.Text = Val(TxtQty1.Text) + Val(TxtQty10.Text) + Val(TxtQty100.Text) + Val(TxtQty1000.Text) + Val(TxtQty2.Text) + Val(TxtQty20.Text) + Val(TxtQty5.Text) + Val(TxtQty50.Text) + Val(TxtQty500.Text) + Val(TxtQty2000.Text) + Val(TxtQty200.Text) + Val(TxtQtyCoin.Text)
    End Sub

    Private Sub TxtQty1000_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtQty1000.TextChanged

    End Sub

    Private Sub TxtQty500_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty500.Enter
        BackColorSk(sender, 1)
        ' The 500 quantity box starts with its text selected in the same way as the 1000 box.
        TxtQty500.SelectionLength = Len(TxtQty500.Text)
    End Sub

    Private Sub TxtQty500_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty500.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus from 500 to TxtQty200. That move raises TxtQty500_Leave, which
            ' updates the 500 line.
            TxtQty200.Focus()
        End If
    End Sub

    Private Sub TxtQty100_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty100.Enter
        BackColorSk(sender, 1)
        TxtQty100.SelectionLength = Len(TxtQty100.Text)
    End Sub

    Private Sub TxtQty100_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty100.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Each Enter moves focus to the next smaller denomination, and the Leave of the box
            ' being left brings the totals up to date.
            TxtQty50.Focus()
        End If
    End Sub

    Private Sub TxtQty50_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty50.Enter
        BackColorSk(sender, 1)
        TxtQty50.SelectionLength = Len(TxtQty50.Text)
    End Sub

    Private Sub TxtQty50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty50.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty20.Focus()
        End If
    End Sub

    Private Sub TxtQty20_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty20.Enter
        BackColorSk(sender, 1)
        TxtQty20.SelectionLength = Len(TxtQty20.Text)
    End Sub

    Private Sub TxtQty20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty20.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty10.Focus()
        End If
    End Sub

    Private Sub TxtQty10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty10.Enter
        BackColorSk(sender, 1)
        TxtQty10.SelectionLength = Len(TxtQty10.Text)
    End Sub

    Private Sub TxtQty10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty10.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty5.Focus()
        End If
    End Sub

    Private Sub TxtQty5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty5.Enter
        BackColorSk(sender, 1)
        TxtQty5.SelectionLength = Len(TxtQty5.Text)
    End Sub

    Private Sub TxtQty5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty5.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The 5 box passes focus to 2, and later 1 passes it to the coin entry. That order
            ' must match the Leave handlers for the totals to stay in step.
            TxtQty2.Focus()
        End If
    End Sub

    Private Sub TxtQty2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty2.Enter
        BackColorSk(sender, 1)
        TxtQty2.SelectionLength = Len(TxtQty2.Text)
    End Sub

    Private Sub TxtQty2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty2.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty1.Focus()
        End If
    End Sub

    Private Sub TxtQty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty1.Enter
        BackColorSk(sender, 1)
        TxtQty1.SelectionLength = Len(TxtQty1.Text)
    End Sub

    Private Sub TxtQty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' After the 1 note comes the coin entry, which takes an amount rather than a count.
            TxtQtyCoin.Focus()
        End If
    End Sub

    Private Sub TxtQtyCoin_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQtyCoin.Enter
        BackColorSk(sender, 1)
        TxtQtyCoin.SelectionLength = Len(TxtQtyCoin.Text)
    End Sub

    Private Sub TxtQtyCoin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQtyCoin.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The coin entry is copied unchanged into the coin total, with no denomination
            ' multiplier. Tot then adds it as an amount. Leaving the coin field by Tab or mouse
            ' also updates the coin total through the Leave handler.
            TxtTotCoins.Text = TxtQtyCoin.Text
            ' Moving focus raises TxtQtyCoin_Leave right after this copy. For example, "7" is
            ' copied as "7", then Leave reformats it to "7.00" and calls Tot.
            TxtTotCoins.Focus()
        End If
    End Sub

    Private Sub TxtQty1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty1.Leave
        BackColorSk(sender, 0)
        ' The smallest unit follows the same rule. For example, 4 with Txt1 holding 1 gives
        ' "4.00", and "-2" is blanked because Val gives -2.
        If Val(TxtQty1.Text) > 0 Then
            TxtTot1.Text = Format(Val(TxtQty1.Text) * Val(Txt1.Text), "0.00")

        Else
            TxtQty1.Text = ""
            TxtTot1.Text = ""
        End If
        Tot()
    End Sub

    Private Sub TxtQty10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty10.Leave
        BackColorSk(sender, 0)
        If Val(TxtQty10.Text) > 0 Then
            ' Fractional quantities are not rejected. For example, 2.5 times 10 gives "25.00".
            TxtTot10.Text = Format(Val(TxtQty10.Text) * Val(Txt10.Text), "0.00")

        Else
            TxtQty10.Text = ""
            TxtTot10.Text = ""
        End If
        Tot()
    End Sub

    Private Sub TxtQty100_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty100.Leave
        BackColorSk(sender, 0)
        ' Example: 2 with Txt100 holding 100 writes "200.00", and Tot then adds it to the grand
        ' total.
        If Val(TxtQty100.Text) > 0 Then
            TxtTot100.Text = Format(Val(TxtQty100.Text) * Val(Txt100.Text), "0.00")

        Else
            TxtQty100.Text = ""
            TxtTot100.Text = ""
        End If
        Tot()
    End Sub

    Private Sub TxtQty2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty2.Leave
        BackColorSk(sender, 0)
        If Val(TxtQty2.Text) > 0 Then
            ' The 2 line is computed like the others, so 6 pieces give "12.00" when Txt2 holds 2.
            TxtTot2.Text = Format(Val(TxtQty2.Text) * Val(Txt2.Text), "0.00")

        Else
            TxtQty2.Text = ""
            TxtTot2.Text = ""
        End If
        Tot()
    End Sub

    Private Sub TxtQty20_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty20.Leave
        BackColorSk(sender, 0)
        If Val(TxtQty20.Text) > 0 Then
            TxtTot20.Text = Format(Val(TxtQty20.Text) * Val(Txt20.Text), "0.00")

        Else
            TxtQty20.Text = ""
            TxtTot20.Text = ""
        End If
        Tot()
    End Sub

    Private Sub TxtQty5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty5.Leave
        BackColorSk(sender, 0)
        If Val(TxtQty5.Text) > 0 Then
            TxtTot5.Text = Format(Val(TxtQty5.Text) * Val(Txt5.Text), "0.00")

        Else
            TxtQty5.Text = ""
            TxtTot5.Text = ""
        End If
        Tot()
    End Sub

    Private Sub TxtQty50_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty50.Leave
        BackColorSk(sender, 0)
        If Val(TxtQty50.Text) > 0 Then
            TxtTot50.Text = Format(Val(TxtQty50.Text) * Val(Txt50.Text), "0.00")

        Else
            TxtQty50.Text = ""
            TxtTot50.Text = ""
        End If
        Tot()
    End Sub

    Private Sub TxtQty500_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty500.Leave
        BackColorSk(sender, 0)
        If Val(TxtQty500.Text) > 0 Then
            ' Example: 3 with Txt500 holding 500 gives "1500.00".
            TxtTot500.Text = Format(Val(TxtQty500.Text) * Val(Txt500.Text), "0.00")

        Else
            TxtQty500.Text = ""
            TxtTot500.Text = ""
        End If
        Tot()
    End Sub

    Private Sub TxtQtyCoin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQtyCoin.Leave
        BackColorSk(sender, 0)
        ' A positive coin entry is copied into the coin total as an amount. A zero or
        ' non-numeric coin entry is blanked, but the coin total is left as it is.
        If Val(TxtQtyCoin.Text) > 0 Then
            ' Format shows the coin amount with two decimals, so "12.5" becomes "12.50".
            TxtTotCoins.Text = Format(Val(TxtQtyCoin.Text), "0.00")

        Else
            ' Only the coin field is cleared here. The coin total keeps whatever was last copied
            ' into it.
            TxtQtyCoin.Text = ""
        End If
        ' Tot runs on both branches. If the coin entry was blanked, the total still includes
        ' whatever the coin total box holds.
        Tot()
    End Sub

    Private Sub TxtTotCoins_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCoins.Enter
        BackColorSk(sender, 1)
        ' The coin total takes the same select-on-entry step as the quantity boxes, so the copied
        ' amount can be typed over directly.
        TxtTotCoins.SelectionLength = Len(TxtTotCoins.Text)
    End Sub

    Private Sub TxtTotCoins_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotCoins.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Moving focus to the grand total raises this box's Leave handler, so the coin amount
            ' is reformatted and summed before the cash check can run.
            TxtTotalAmt.Focus()
        End If
    End Sub

    Private Sub TxtTotCoins_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCoins.Leave
        BackColorSk(sender, 0)
        ' The coin total can be edited directly. A positive value is reformatted, so "9" becomes
        ' "9.00".
        If Val(TxtTotCoins.Text) > 0 Then
            TxtTotCoins.Text = Format(Val(TxtTotCoins.Text), "0.00")

        Else
            ' A zero, negative or non-numeric coin total is cleared, so Tot counts it as 0.
            TxtTotCoins.Text = ""
        End If
        ' Tot is called here because an edit in this box changes the grand total but not the
        ' quantity count.
        Tot()
    End Sub

    Private Sub TxtTotQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotQty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotQty.KeyDown
        ' The piece count is written only by Tot, so keys are blocked here.
        e.Handled = True
    End Sub

    Private Sub TxtTotQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotQty.KeyPress
        ' Typed characters are dropped, so TxtTotQty shows only the count from Tot.
        e.Handled = True
    End Sub


    Private Sub Txt1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt1.Leave
        ' The value boxes change nothing when left and only get the 0 call that matches their
        ' Enter handler.
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt10.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt100_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt100.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt2.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt20_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt20.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt5.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt50_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt50.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt500_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt500.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTot1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTot10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot10.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTot100_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot100.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTot1000_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot1000.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTot2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot2.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTot20_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot20.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTot5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot5.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTot50_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot50.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTot500_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot500.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotalAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalAmt.Leave
        ' Leaving the grand total runs no cash check. The check runs only on Enter in
        ' TxtTotalAmt_KeyDown.
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotQty.Leave
        BackColorSk(sender, 0)
    End Sub


End Class
