' Turns function keys pressed in TxtKeyPress into jumps to the payment inputs, opening the credit
' card or chit panel first where needed, while Escape hides FrameFinal.
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub TxtKeyPress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtKeyPress.KeyDown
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
            ' The frame is made visible before focusing a control inside it, because a control in
            ' a hidden container cannot take focus.
            FrameCreditCard.Visible = True
            ' Codes are trimmed and upper-cased first, so " srra4 " still matches SRRA4 and sends
            ' focus to TxtCardDet.
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then '--BILL BY LOYALTY COMPANY
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True
            MsfChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            FrameFinal.Visible = False
        Else
            ' Every other key is marked handled and moves no focus.
            e.Handled = True
        End If
    End Sub

End Class
