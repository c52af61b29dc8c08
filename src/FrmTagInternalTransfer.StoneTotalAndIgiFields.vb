' Handles keyboard and focus events for the stone-total weight box, the tagged grid and the IGI
' carat and IGI rate boxes of the internal transfer form. The IGI fields only respond when the
' shared compcode value, trimmed and upper-cased, is one of a fixed list of company codes; for any
' other code their key events are marked handled so nothing is typed or navigated. The intended
' entry order is carat, then rate, then amount, with Escape from carat returning to CboStProcode.
' Entering and leaving either IGI box calls BackColorSk with 1 and 0 respectively.
Imports System
Imports System.data
Imports System.data.SqlClient
Imports BaseClass
Imports ADODB
Imports Microsoft.Reporting
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wired to the key-down event but does no work, so keys in the total stone weight box get
    ''' default text-box behaviour.
    ''' </summary>
    Private Sub TxtTotStWtGm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotStWtGm.KeyDown

    End Sub
    
    
    Private Sub TxtTotStWtGm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotStWtGm.TextChanged

    End Sub

  
    
    ''' <summary>
    ''' Clicking the tagged grid triggers nothing here.
    ''' </summary>
    Private Sub MsfTaged_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfTaged.Click

    End Sub
    
    Private Sub TxtIGICt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGICt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIGICt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIGICt.KeyDown
        ' The same company-code list is repeated in each IGI handler, so adding or removing a code
        ' means editing all three conditions together or the fields will behave inconsistently.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            ' Enter moves forward to the rate box and Escape moves back to the stone process code
            ' box; other keys pass through unchanged.
            If e.KeyCode = Keys.Enter Then
                TxtIGIRate.Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                CboStProcode.Focus()
            End If
        Else
            ' For unlisted companies the key is marked handled, so Enter and Escape do not move
            ' focus from this box.
            e.Handled = True
        End If
    End Sub

    Private Sub TxtIGICt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGICt.KeyPress
        ' Listed companies leave the keystroke alone so the character is typed normally.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            Exit Sub
        End If
        ' Marking every KeyPress handled drops each typed character, which makes the carat box
        ' effectively read-only for unlisted companies.
        e.Handled = True
    End Sub

    Private Sub TxtIGICt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGICt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIGICt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIGICt.TextChanged

    End Sub

    Private Sub TxtIGIRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIRate.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIGIRate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIGIRate.KeyDown
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            If e.KeyCode = Keys.Enter Then
                ' Val yields 0 for blank or non-numeric text, so both values must be non-zero
                ' numbers before multiplying; for example carat 2.5 and rate 1200 give 3000.
                If Val(TxtIGICt.Text) <> 0 And Val(TxtIGIRate.Text) <> 0 Then
                    ' The "0" format rounds the product to a whole number, so 1.33 times 100 gives
                    ' 133.
                    TxtIGIAmount.Text = Format(Val(TxtIGICt.Text) * Val(TxtIGIRate.Text), "0")
                ElseIf Val(TxtIGIRate.Text) <> 0 Then
                    TxtIGIAmount.Text = TxtIGIRate.Text
                End If
                ' Focus moves to the amount box even when the rate is zero, in which case the
                ' amount keeps whatever it held before.
                TxtIGIAmount.Focus()
            End If
        Else
            ' Unlisted companies get no amount calculation and no focus change on Enter.
            e.Handled = True
        End If
    End Sub

End Class
