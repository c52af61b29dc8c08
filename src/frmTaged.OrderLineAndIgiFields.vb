' Handles keyboard entry and focus movement for the order-line field and the IGI carat, rate and
' amount fields on this form. Pressing Enter moves focus along a fixed chain: TxtOrdLine to
' TxtPcs, TxtIGICt to TxtIGIRate, and TxtIGIRate to TxtIGIAmount. Escape on TxtIGICt goes back to
' CboStProcode. The IGI handlers share one gate on the trimmed, upper-cased compcode. Only
' companies in that list can type into TxtIGICt or have Enter fill in TxtIGIAmount. Each field's
' Enter and Leave handlers call BackColorSk with 1 and False respectively.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System
Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paired with TxtOrdLine_Leave, which calls BackColorSk with False, so each focus change
    ''' passes through both calls.
    ''' </summary>
    Private Sub TxtOrdLine_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdLine.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOrdLine_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrdLine.KeyDown
        ' Enter skips straight to the pieces field, and other keys keep their default behaviour.
        If e.KeyCode = Keys.Enter Then
            TxtPcs.Focus()
        End If
    End Sub
    Private Sub TxtOrdLine_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdLine.Leave
        BackColorSk(sender, False)
    End Sub

    Private Sub TxtTotStWtGm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotStWtGm.KeyDown

    End Sub

    Private Sub TxtTotStWtGm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWtGm.TextChanged

    End Sub

    Private Sub MsfTaged_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTaged.Click

    End Sub

    Private Sub TxtIGICt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGICt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIGICt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIGICt.KeyDown
        ' The same company list is repeated in TxtIGICt_KeyPress and TxtIGIRate_KeyDown, so adding
        ' or removing a company means editing all three. Trim and UCase make " srrv0 " match
        ' "SRRV0".
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            If e.KeyCode = Keys.Enter Then
                TxtIGIRate.Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape steps back to CboStProcode, giving reverse navigation out of the IGI
                ' block.
                CboStProcode.Focus()
            End If
        Else
            ' For companies outside the list, no focus move happens, so Enter and Escape do not
            ' navigate out of this field.
            e.Handled = True
        End If
    End Sub

    Private Sub TxtIGICt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGICt.KeyPress
        ' The Then branch is empty on purpose, so listed companies get normal typing. The same
        ' compcode test as in KeyDown decides this.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
        Else
            ' Marking every keypress handled stops characters from reaching the text box, so
            ' unlisted companies cannot type an IGI carat value.
            e.Handled = True
        End If
    End Sub

    Private Sub TxtIGICt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGICt.Leave
        BackColorSk(sender, False)
    End Sub

    Private Sub TxtIGICt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGICt.TextChanged

    End Sub

    Private Sub TxtIGIRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIGIRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIGIRate.KeyDown
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            If e.KeyCode = Keys.Enter Then
                ' Val reads the leading number and gives 0 for blank or non-numeric text. For
                ' example, carat "2.5" and rate "1000" give 2500, and Format with "0" rounds to a
                ' whole number, so 2.5 × 333 = 832.5 is shown as "833".
                If Val(TxtIGICt.Text) <> 0 And Val(TxtIGIRate.Text) <> 0 Then
                    TxtIGIAmount.Text = Format(Val(TxtIGICt.Text) * Val(TxtIGIRate.Text), "0")
                ElseIf Val(TxtIGIRate.Text) <> 0 Then
                    ' With carat at 0 the rate text is copied unchanged as the amount. For
                    ' example, rate "500" gives amount "500", treating the rate as a flat charge.
                    TxtIGIAmount.Text = TxtIGIRate.Text
                End If
                ' Focus moves even when the rate is 0. In that case neither branch runs, and
                ' TxtIGIAmount keeps whatever value it already held.
                TxtIGIAmount.Focus()
            End If
        Else
            ' As in TxtIGICt_KeyDown, unlisted companies get no amount calculation and no focus
            ' move on Enter.
            e.Handled = True
        End If
    End Sub

End Class
