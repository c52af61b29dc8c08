' Moves focus from TxtKeyPress to a payment entry field by function key, with F1 to F3 first
' showing the chit, bank or card frame that holds the target control.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub TxtKeyPress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtKeyPress.KeyDown

        If e.KeyCode = Keys.F7 Then
            Me.TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F6 Then
            Me.TxtDiscount.Focus()
        ElseIf e.KeyCode = Keys.F5 Then
            Me.TxtToBeBalance.Focus()
        ElseIf e.KeyCode = Keys.F4 Then
            Me.TxtCreditBalance.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            Me.FrameBank.Visible = True
            Me.CboChequeBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            Me.FrameCreditCard.Visible = True
            ' Only these six company codes, matched after trimming and uppercasing
            ' conset.compcode, take card details as free text in TxtCardDet; any other code uses
            ' CboCreditCard.
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                Me.TxtCardDet.Focus()
            Else
                Me.CboCreditCard.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            Me.FrameChit.Visible = True
            Me.MsfChit.Visible = True
            Me.TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape hides only FrameFinal; frames shown by F1 to F3 stay visible.
            Me.FrameFinal.Visible = False
        Else
            ' Every key other than F1 to F7 and Escape is marked handled.
            e.Handled = True
        End If
    End Sub
End Class
