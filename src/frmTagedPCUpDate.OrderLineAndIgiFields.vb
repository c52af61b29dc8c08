' Handles keyboard navigation and entry for the order-line and IGI count and rate boxes of the
' form. Each box calls BackColorSk with 1 when it gains focus and 0 when it loses it. The IGI
' count and rate boxes act on keys only when the trimmed, upper-cased compcode matches a fixed
' list of codes. That list is repeated in three handlers, so any change must be made in all three.
' Enter moves focus from order line to pieces, from IGI count to IGI rate, and from IGI rate to
' IGI amount, and the rate handler fills in the amount before moving on.
Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    Private Sub TxtOrdLine_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdLine.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Only Enter is acted on; every other key reaches the text box unchanged.
    ''' </summary>
    Private Sub TxtOrdLine_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrdLine.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                TxtPcs.Focus()
        End Select
    End Sub
    Private Sub TxtOrdLine_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdLine.Leave
        Call BackColorSk(sender, 0)
    End Sub



    Private Sub TxtIGICt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGICt.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtIGICt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIGICt.KeyDown
        ' The check trims and upper-cases compcode, so " srrv0 " matches SRRV0. For a code not on
        ' the list, marking the key handled here does not stop the typed character, which is still
        ' raised to KeyPress. The KeyPress handler below is what rejects it.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            Select Case e.KeyCode
                Case Keys.Enter
                    TxtIGIRate.Focus()
                ' Escape moves back to CboStProcode instead of forward.
                Case Keys.Escape
                    CboStProcode.Focus()
            End Select
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TxtIGICt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGICt.KeyPress
        ' The empty Then branch lets characters through for listed codes. For any other code,
        ' every typed character, Backspace included, is discarded, so the count cannot be edited
        ' from the keyboard.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then

        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TxtIGICt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGICt.Leave
        Call BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' This handler does nothing, so the amount is recalculated only when Enter is pressed in the
    ''' rate box.
    ''' </summary>
    Private Sub TxtIGICt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGICt.TextChanged

    End Sub
    Private Sub TxtIGIRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIRate.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtIGIRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIGIRate.KeyDown
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Val reads the leading number of each box and gives 0 for empty or
                    ' non-numeric text, so a blank field counts as zero. For example, with count 3
                    ' and rate 2.75 the product 8.25 is formatted with the pattern "0" and shown
                    ' as 8.
                    If Val(TxtIGICt.Text) <> 0 And Val(TxtIGIRate.Text) <> 0 Then
                        TxtIGIAmount.Text = Format(Val(TxtIGICt.Text) * Val(TxtIGIRate.Text), "0")
                    ElseIf Val(TxtIGIRate.Text) <> 0 Then
                        TxtIGIAmount.Text = TxtIGIRate.Text
                    End If
                    ' Focus moves to the amount box on every Enter, even when no amount was
                    ' written.
                    TxtIGIAmount.Focus()
            End Select
        Else
            e.Handled = True
        End If
    End Sub
End Class
