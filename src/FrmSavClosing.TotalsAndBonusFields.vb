' Event handlers for a savings-closing form that move focus forward when Enter is pressed, compute
' total amount and total weight from the bonus fields, and check the receipt date. Behaviour
' depends on the shared compcode value, compared after trimming and upper-casing against fixed
' code lists. Codes in the long list skip the future-date check. Codes in a six-code subset send
' Enter on the totals and bonus fields to CboStaff, and all other codes go to TxtRemarks. The date
' check compares against MainForm.DtpServerDate rather than the local clock.
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    Private Sub Print()
    End Sub
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
    End Sub
    Private Sub TxtOper_Pass_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.TextChanged
    End Sub
    Private Sub DtpRecDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpRecDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Codes listed here bypass the date check entirely, so they may enter a receipt date
            ' after the server date; " srr69 " matches too because of Trim and UCase.
            If (UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Or _
                UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or _
                 UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or _
                 UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7") Then
            Else
                ' Both DateTimePicker values carry a time of day, so this compares full
                ' date-times, not just calendar days.
                If (DtpRecDate.Value > MainForm.DtpServerDate.Value) Then
                    MsgBox("Not Accept Future Date ")
                    DtpRecDate.Focus()
                    ' Leaving early keeps focus on the date picker, so CboSavNo is reached only
                    ' after a valid date or for an exempt code.
                    Exit Sub
                End If
            End If
            CboSavNo.Focus()
        End If
    End Sub
    Private Sub TxtTotalWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalWt.Enter
        ' Fields call BackColorSk with 1 when focus enters and with 0 when it leaves.
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotalWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' These six codes are a subset of the date-exempt list; only they route through
            ' CboStaff before TxtRemarks.
            If (UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY") Then
                CboStaff.Focus()
            Else
                TxtRemarks.Focus()
            End If
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TxtTotalAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotalAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            If (UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY") Then
                CboStaff.Focus()
            Else
                TxtRemarks.Focus()
            End If
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub DtpRecDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpRecDate.ValueChanged
    End Sub
    Private Sub CboScheme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboScheme_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.SelectedIndexChanged
    End Sub
    Private Sub TxtBonusAmt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBonusAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBonusAmt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBonusAmt.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' Val yields 0 for blank or non-numeric text, so an empty bonus leaves the total equal
            ' to the amount; e.g. amount "1500" and bonus "75.5" give "1575.50". The total is
            ' refreshed only here, so changing TxtAmount afterwards does not update it until Enter
            ' is pressed again in this field.
            TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
            If (UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY") Then
                CboStaff.Focus()
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub
    Private Sub TxtBonusWt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBonusWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBonusWt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBonusWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Weights keep three decimals; e.g. 10.25 plus 0.5 gives "10.750".
            TxtTotalWt.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
            ' The same sum goes to TxtTotalWtSAllow, so both total-weight boxes match right after
            ' this step.
            TxtTotalWtSAllow.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
            ' Focus routing mirrors the amount field, so both bonus fields lead to the same next
            ' control for a given code.
            If (UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY") Then
                CboStaff.Focus()
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRemarks_TextChanged(sender As Object, e As EventArgs) Handles TxtRemarks.TextChanged
    End Sub
End Class
