' Counts cash by denomination on the sales form. For each note value the user types a quantity.
' When that box loses focus, its amount box is set to the quantity times the value in the matching
' Txt<n> box, and Tot then re-adds all amounts and quantities into TxtTotalAmt and TxtTotQty.
' Pressing Enter walks focus down from the 2000 count through the smaller notes, then to the coin
' count, the coin amount and the grand total, and the Leave events raised along that walk drive
' the recalculation. Enter and Leave handlers call BackColorSk with 1 and 0 around focus, and the
' fixed or computed boxes swallow keystrokes. The class also hosts an F7 password check on
' TxtEstTime that reveals and sums a grid column, and key routing for card details.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds both grand totals from scratch out of every amount and quantity box, so it is
    ''' order-independent and can be called after any single box changes. Val turns an empty or
    ''' non-numeric box into 0, so blank denominations simply add nothing.
    ''' </summary>
    Private Sub Tot()
        TxtTotalAmt.Text = ""

        ' Each amount box already holds a "0.00" string. For example, TxtTot500 = "1500.00",
        ' TxtTot10 = "30.00" and TxtTotCoins = "4.50" give "1534.50", with every other box blank.
        TxtTotalAmt.Text = Format(Val(TxtTot1.Text) + Val(TxtTot2.Text) + Val(TxtTot5.Text) + Val(TxtTot10.Text) + _
                            Val(TxtTot20.Text) + Val(TxtTot50.Text) + Val(TxtTot100.Text) + _
                            Val(TxtTot500.Text) + Val(TxtTot1000.Text) + Val(TxtTot2000.Text) + Val(TxtTot200.Text) + Val(TxtTotCoins.Text), "0.00")

        ' A zero total is shown as an empty box rather than "0.00", matching how the
        ' per-denomination boxes blank themselves when their count is zero.
        If Val(TxtTotalAmt.Text) = 0 Then TxtTotalAmt.Text = ""
        ' The sum is a number assigned straight to Text with no format string, so counts 3 and 2
        ' display as "5". The coin count is included, so this mixes note counts with whatever was
        ' typed as the coin figure.
        TxtTotQty.Text = Val(TxtQty1.Text) + Val(TxtQty10.Text) + Val(TxtQty100.Text) + Val(TxtQty1000.Text) + Val(TxtQty2.Text) + Val(TxtQty20.Text) + Val(TxtQty5.Text) + Val(TxtQty50.Text) + Val(TxtQty500.Text) + Val(TxtQty2000.Text) + Val(TxtQty200.Text) + Val(TxtQtyCoin.Text)
    End Sub
    ''' <summary>
    ''' Nothing is recalculated while typing. The amount for a count is only worked out in that
    ''' box's Leave handler.
    ''' </summary>
    Private Sub TxtQty1000_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtQty1000.TextChanged

    End Sub
    Private Sub TxtQty500_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty500.Enter
        ' Passes 1 on entering and 0 on leaving. Every Enter/Leave pair in this class follows that
        ' pairing.
        Call BackColorSk(sender, 1)
        ' Sets the selection length to the whole text. SelectionStart is not touched here, so the
        ' full count is selected only when the caret starts at the beginning.
        TxtQty500.SelectionLength = Len(TxtQty500.Text)
    End Sub
    Private Sub TxtQty500_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty500.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the next smaller note. The focus change raises this box's
            ' Leave, which is what computes its amount and calls Tot.
            TxtQty200.Focus()
        End If
    End Sub
    Private Sub TxtQty100_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty100.Enter
        Call BackColorSk(sender, 1)
        TxtQty100.SelectionLength = Len(TxtQty100.Text)
    End Sub
    Private Sub TxtQty100_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty100.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty50.Focus()
        End If
    End Sub

    Private Sub TxtQty50_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty50.Enter
        Call BackColorSk(sender, 1)
        TxtQty50.SelectionLength = Len(TxtQty50.Text)
    End Sub
    Private Sub TxtQty50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty50.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty20.Focus()
        End If
    End Sub
    Private Sub TxtQty20_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty20.Enter
        Call BackColorSk(sender, 1)
        TxtQty20.SelectionLength = Len(TxtQty20.Text)
    End Sub
    Private Sub TxtQty20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty20.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty10.Focus()
        End If
    End Sub

    Private Sub TxtQty10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty10.Enter
        Call BackColorSk(sender, 1)
        TxtQty10.SelectionLength = Len(TxtQty10.Text)
    End Sub
    Private Sub TxtQty10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty10.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty5.Focus()
        End If
    End Sub
    Private Sub TxtQty5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty5.Enter
        Call BackColorSk(sender, 1)
        TxtQty5.SelectionLength = Len(TxtQty5.Text)
    End Sub
    Private Sub TxtQty5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty5.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty2.Focus()
        End If
    End Sub

    Private Sub TxtQty2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty2.Enter
        Call BackColorSk(sender, 1)
        TxtQty2.SelectionLength = Len(TxtQty2.Text)
    End Sub
    Private Sub TxtQty2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty2.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty1.Focus()
        End If
    End Sub

    Private Sub TxtQty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty1.Enter
        Call BackColorSk(sender, 1)
        TxtQty1.SelectionLength = Len(TxtQty1.Text)
    End Sub

    Private Sub TxtQty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' After the smallest note, Enter moves on to the coin count rather than to another
            ' note.
            TxtQtyCoin.Focus()
        End If
    End Sub
    Private Sub TxtQtyCoin_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQtyCoin.Enter
        Call BackColorSk(sender, 1)
        TxtQtyCoin.SelectionLength = Len(TxtQtyCoin.Text)
    End Sub
    Private Sub TxtQtyCoin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQtyCoin.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The raw coin text is copied into the coin amount before focus moves. Moving focus
            ' then raises TxtQtyCoin_Leave, which overwrites that copy with the "0.00" form when
            ' the value is positive.
            TxtTotCoins.Text = TxtQtyCoin.Text
            ' Focus goes to the coin amount box, whose own Enter continues the walk to
            ' TxtTotalAmt.
            TxtTotCoins.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Every note count's Leave handler has this shape: a positive count sets the amount to count
    ''' times the note's value box, formatted "0.00". Anything else, including zero, negative or
    ''' non-numeric text, blanks both count and amount. Tot then refreshes the grand totals.
    ''' </summary>
    Private Sub TxtQty1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty1.Leave
        Call BackColorSk(sender, 0)
        If Val(TxtQty1.Text) > 0 Then
            ' For example, TxtQty1 = "7" and Txt1 = "1" give TxtTot1 = "7.00". If Txt1 were blank,
            ' Val would give 0 and the amount would be "0.00" even for a positive count.
            TxtTot1.Text = Format(Val(TxtQty1.Text) * Val(Txt1.Text), "0.00")
        Else
            TxtQty1.Text = ""
            TxtTot1.Text = ""
        End If
        Call Tot()
    End Sub
    Private Sub TxtQty10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty10.Leave
        Call BackColorSk(sender, 0)
        If Val(TxtQty10.Text) > 0 Then
            ' With TxtQty10 = "3" and Txt10 = "10", TxtTot10 becomes "30.00".
            TxtTot10.Text = Format(Val(TxtQty10.Text) * Val(Txt10.Text), "0.00")
        Else
            TxtQty10.Text = ""
            TxtTot10.Text = ""
        End If
        Call Tot()
    End Sub
    Private Sub TxtQty100_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty100.Leave
        Call BackColorSk(sender, 0)
        If Val(TxtQty100.Text) > 0 Then
            TxtTot100.Text = Format(Val(TxtQty100.Text) * Val(Txt100.Text), "0.00")
        Else
            TxtQty100.Text = ""
            TxtTot100.Text = ""
        End If
        Call Tot()
    End Sub
    Private Sub TxtQty2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty2.Leave
        Call BackColorSk(sender, 0)
        If Val(TxtQty2.Text) > 0 Then
            TxtTot2.Text = Format(Val(TxtQty2.Text) * Val(Txt2.Text), "0.00")
        Else
            TxtQty2.Text = ""
            TxtTot2.Text = ""
        End If
        Call Tot()
    End Sub
    Private Sub TxtQty20_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty20.Leave
        Call BackColorSk(sender, 0)
        If Val(TxtQty20.Text) > 0 Then
            TxtTot20.Text = Format(Val(TxtQty20.Text) * Val(Txt20.Text), "0.00")
        Else
            TxtQty20.Text = ""
            TxtTot20.Text = ""
        End If
        Call Tot()
    End Sub
    Private Sub TxtQty5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty5.Leave
        Call BackColorSk(sender, 0)
        If Val(TxtQty5.Text) > 0 Then
            TxtTot5.Text = Format(Val(TxtQty5.Text) * Val(Txt5.Text), "0.00")
        Else
            TxtQty5.Text = ""
            TxtTot5.Text = ""
        End If
        Call Tot()
    End Sub
    Private Sub TxtQty50_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty50.Leave
        Call BackColorSk(sender, 0)
        If Val(TxtQty50.Text) > 0 Then
            TxtTot50.Text = Format(Val(TxtQty50.Text) * Val(Txt50.Text), "0.00")
        Else
            TxtQty50.Text = ""
            TxtTot50.Text = ""
        End If
        Call Tot()
    End Sub
    Private Sub TxtQty500_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty500.Leave
        Call BackColorSk(sender, 0)
        If Val(TxtQty500.Text) > 0 Then
            TxtTot500.Text = Format(Val(TxtQty500.Text) * Val(Txt500.Text), "0.00")
        Else
            TxtQty500.Text = ""
            TxtTot500.Text = ""
        End If
        Call Tot()
    End Sub
    ''' <summary>
    ''' Coins are entered as a money figure, not a count, so the value is copied without multiplying
    ''' by any denomination. For example, "4.5" becomes "4.50".
    ''' </summary>
    Private Sub TxtQtyCoin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQtyCoin.Leave
        Call BackColorSk(sender, 0)
        If Val(TxtQtyCoin.Text) > 0 Then
            TxtTotCoins.Text = Format(Val(TxtQtyCoin.Text), "0.00")
        Else
            ' Only the count box is blanked here. TxtTotCoins keeps whatever it held, including
            ' the raw text copied on Enter, until its own Leave normalises it.
            TxtQtyCoin.Text = ""
        End If
        Call Tot()
    End Sub
    Private Sub TxtTotCoins_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotCoins.Enter
        Call BackColorSk(sender, 1)
        TxtTotCoins.SelectionLength = Len(TxtTotCoins.Text)
    End Sub
    Private Sub TxtTotCoins_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotCoins.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the coin amount ends the walk at the grand total box.
            TxtTotalAmt.Focus()
        End If
    End Sub
    Private Sub TxtTotCoins_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotCoins.Leave
        Call BackColorSk(sender, 0)
        ' Lets the coin amount be typed directly. A positive value is reformatted, for example
        ' "12.5" becomes "12.50", and zero or non-numeric input is blanked so Tot sees 0 either
        ' way.
        If Val(TxtTotCoins.Text) > 0 Then
            TxtTotCoins.Text = Format(Val(TxtTotCoins.Text), "0.00")
        Else
            TxtTotCoins.Text = ""
        End If
        ' Recomputed here as well, because a directly edited coin amount changes the grand total
        ' without passing through TxtQtyCoin_Leave.
        Call Tot()
    End Sub

    Private Sub TxtTotQty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotQty.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' TxtTotQty is filled only by Tot. Handling both KeyDown and KeyPress keeps typed keys from
    ''' reaching the box.
    ''' </summary>
    Private Sub TxtTotQty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotQty.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotQty.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' The denomination value boxes from Txt1 to Txt500 only restore their colour here. Changing
    ''' one does not recompute its amount until the matching count box is left again.
    ''' </summary>
    Private Sub Txt1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt1.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub Txt10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt10.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub Txt100_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt100.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub Txt2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt2.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub Txt20_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt20.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub Txt5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt5.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub Txt50_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt50.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub Txt500_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt500.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The amount boxes only restore their colour on leaving. Their values come from the count
    ''' boxes' Leave handlers and from Tot.
    ''' </summary>
    Private Sub TxtTot1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot1.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTot10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot10.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTot100_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot100.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTot1000_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot1000.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTot2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot2.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTot20_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot20.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTot5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot5.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTot50_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot50.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTot500_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot500.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotalAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotQty_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotQty.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub Txt2000_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt2000.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Txt2000 supplies the multiplier used for TxtQty2000, and swallowing its keystrokes keeps
    ''' that value from being typed over.
    ''' </summary>
    Private Sub Txt2000_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt2000.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt2000_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt2000.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt2000_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt2000.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub Txt2000_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt2000.TextChanged

    End Sub

    Private Sub Txt200_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt200.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Same read-only treatment for the 200 value box that TxtQty2000's neighbour TxtQty200
    ''' multiplies by.
    ''' </summary>
    Private Sub Txt200_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt200.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt200_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt200.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt200_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt200.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub Txt200_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt200.TextChanged

    End Sub
    Private Sub TxtQty2000_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty2000.Enter
        Call BackColorSk(sender, 1)
        ' Same selection set-up as the other count boxes. This is the first box in the Enter walk.
        TxtQty2000.SelectionLength = Len(TxtQty2000.Text)
    End Sub

    Private Sub TxtQty2000_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty2000.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter continues the walk to the 1000 count, which raises this box's Leave and fills
            ' TxtTot2000.
            TxtQty1000.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape also moves focus first, so the 2000 amount and the totals are refreshed
            ' before control moves on.
            TxtQty1000.Focus()
            ' TxtTotalAmt's KeyDown handler is then run directly, with E1 passed as its event
            ' arguments instead of this key event.
            TxtTotalAmt_KeyDown(TxtTotalAmt, E1)
        End If
    End Sub
    Private Sub TxtQty2000_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty2000.Leave
        Call BackColorSk(sender, 0)
        If Val(TxtQty2000.Text) > 0 Then
            ' For example, TxtQty2000 = "2" with Txt2000 = "2000" gives TxtTot2000 = "4000.00".
            TxtTot2000.Text = Format(Val(TxtQty2000.Text) * Val(Txt2000.Text), "0.00")
        Else
            TxtQty2000.Text = ""
            TxtTot2000.Text = ""
        End If
        Call Tot()
    End Sub
    Private Sub TxtQty2000_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtQty2000.TextChanged

    End Sub
    Private Sub TxtQty200_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty200.Enter
        Call BackColorSk(sender, 1)
        TxtQty200.SelectionLength = Len(TxtQty200.Text)
    End Sub
    Private Sub TxtQty200_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty200.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty100.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the other counts, using Txt200 as the multiplier. TxtTot200 is included in
    ''' Tot's sum, so blanking it here removes it from the grand total.
    ''' </summary>
    Private Sub TxtQty200_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty200.Leave
        Call BackColorSk(sender, 0)
        If Val(TxtQty200.Text) > 0 Then
            TxtTot200.Text = Format(Val(TxtQty200.Text) * Val(Txt200.Text), "0.00")
        Else
            TxtQty200.Text = ""
            TxtTot200.Text = ""
        End If
        Call Tot()
    End Sub

    Private Sub TxtTot200_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot200.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' TxtTot200 and TxtTot2000 are written only by their count boxes' Leave handlers. Blocking key
    ''' events here keeps the user from typing in them.
    ''' </summary>
    Private Sub TxtTot200_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot200.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot200_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot200.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot200_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot200.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTot2000_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot2000.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot2000_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot2000.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot2000_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot2000.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot2000_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot2000.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TextBox20_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' TextBox20 and TextBox1 get the same highlight and keystroke blocking as the other computed
    ''' boxes.
    ''' </summary>
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        e.Handled = True
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        e.Handled = True
    End Sub

    Private Sub TextBox20_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged

    End Sub
    Private Sub TextBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        e.Handled = True
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TxtTotalAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotalAmt.TextChanged

    End Sub
    Private Sub SKPrint2_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles SKPrint2.QueryPageSettings

    End Sub
    ''' <summary>
    ''' F7 is the only key this box acts on. It asks for a password through the shared FrmMsgBox
    ''' dialog, which is driven by the Msg* variables set just before ShowDialog. Every other key is
    ''' marked handled, and together with the KeyPress handler below that makes the box
    ''' non-editable.
    ''' </summary>
    Private Sub TxtEstTime_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEstTime.KeyDown
        If e.KeyCode = Keys.F7 Then
            ' Reset before the dialog so an answer left over from an earlier prompt is not
            ' compared.
            MsgReturn = ""
            MsgMessage = "Enter Password"
            MsgTitle = "J.Doe"
            ' Masks the input while the password is typed. The next line empties any text left in
            ' the shared input box from an earlier use.
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' The check ignores case and surrounding spaces in the typed value. It compares
            ' against the text returned by SKPARAMCONTROL for PURCHASECOSTPASSWORD/PARAMTEXT,
            ' which is upper-cased but not trimmed.
            If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("PURCHASECOSTPASSWORD", "PARAMTEXT")) Then
                Dim total As Double = 0
                With MsfSA
                    ' Column 75 of MsfSA is made visible on success and stays visible after the
                    ' message box closes.
                    .Cols(75).Visible = True
                    ' Starts at row 1, so row 0 is never added.
                    For i = 1 To .Rows.Count - 1
                        ' Appending "" turns an empty cell into text that Val reads as 0.
                        ' Formatting on every step rounds the running total to two decimals each
                        ' time. For example, cells 12.346 and 10 give 12.35 and then 22.35.
                        total = Format(Val(Val(total) + Val(.Item(i, 75) & "")), "0.00")
                    Next
                    ' The total appears only in this message box and is not stored on the form.
                    MsgBox("Total : " & Format(Val(total), "0.00"))
                End With

            Else
                MsgBox("Invalid Password")
            End If
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtEstTime_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtEstTime.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtEstTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEstTime.TextChanged

    End Sub
    Private Sub TxtCardDet_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCardDet.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCardDet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCardDet.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCreditCard.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape is forwarded with this same key event, so CboCreditCard's KeyDown handler
            ' treats it as if Escape had been pressed in the combo box.
            CboCreditCard_KeyDown(CboCreditCard, e)
        End If
    End Sub

    Private Sub TxtCardDet_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCardDet.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCardDet_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCardDet.TextChanged

    End Sub

    Private Sub TxtChqAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChqAmt.TextChanged

    End Sub

    Private Sub TxtCreditCardAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.TextChanged

    End Sub
End Class
