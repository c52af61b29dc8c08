' Handles keyboard and focus events for the payment-mode fields of the new savings form. Pressing
' Enter moves focus along a fixed path: each payment radio button goes to the bank combo, the
' cheque/DD number goes to the date picker, and the date picker goes to remarks. When the credit
' option loses focus while checked, a bank charge is worked out from the amount according to the
' company code. The exit button clears the operator password box, disables the master panel, shows
' the main form's picture box and minimizes this form. Fields call BackColorSk with 1 when they
' gain focus and 0 when they lose it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks every key press as handled, so characters typed here are discarded and the box's text
    ''' can only change through code.
    ''' </summary>
    Private Sub TxtNo_Ins_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNo_Ins.KeyPress
        e.Handled = True
    End Sub


    Private Sub TxtNo_Ins_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNo_Ins.Leave
        ' Passes 0 where the Enter handlers pass 1, so the two calls pair up around each field's
        ' time in focus.
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNo_Ins_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNo_Ins.TextChanged

    End Sub


    Private Sub RadioCash_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioCash.CheckedChanged

    End Sub


    Private Sub RadioCheque_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioCheque.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioCheque.KeyDown
        ' Enter goes straight to the bank combo; the DD, MO, online and credit buttons do the
        ' same.
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        End If
    End Sub

    Private Sub RadioDD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioDD.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioDD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioDD.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        End If
    End Sub

    Private Sub RadioMO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioMO.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioMO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioMO.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        End If
    End Sub

    Private Sub RadioOnline_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioOnline.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Runs when the credit option loses focus, so the charge uses the amount as typed at that
    ''' moment; editing the amount afterwards does not recompute it here.
    ''' </summary>
    Private Sub RadioCredit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioCredit.LostFocus
        If RadioCredit.Checked Then
            ' The company code is trimmed and upper-cased before each comparison, so case and
            ' padding in the stored value do not matter; codes in this first list get a tiered
            ' rate.
            If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "KOVIL" Or
               UCase(Trim(conset.compcode)) = "CPRVK" Or UCase(Trim(conset.compcode)) = "CPRPP" Or
               UCase(Trim(conset.compcode)) = "CPRPK" Or UCase(Trim(conset.compcode)) = "CPRRP" Or
               UCase(Trim(conset.compcode)) = "CPRSK" Or UCase(Trim(conset.compcode)) = "CPRSY" Or
               UCase(Trim(conset.compcode)) = "CPRER" Or UCase(Trim(conset.compcode)) = "CPRSV" Or
               UCase(Trim(conset.compcode)) = "CPRTC" Or UCase(Trim(conset.compcode)) = "CPRSG" Or
               UCase(Trim(conset.compcode)) = "CPRCO" Then
                ' Amounts up to and including 2000 take 1 percent and larger ones 2 percent;
                ' Format with "0" rounds to a whole number, so 1500 gives "15" and 2500 gives
                ' "50". Text that Val cannot read as a number counts as 0 and gives "0".
                If Val(TxtAmount.Text) <= 2000 Then
                    TxtBankcharges.Text = Format(Val(Val(TxtAmount.Text) * 0.01), "0")
                Else
                    TxtBankcharges.Text = Format(Val(Val(TxtAmount.Text) * 0.02), "0")
                End If
            ElseIf UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or
                   UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or
                   UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or
                   UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or
                   UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or
                   UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRB8" Or
                   UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or
                   UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or
                   UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or
                   UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or
                   UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or
                   UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or
                   UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or
                   UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or
                   UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or
                   UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or
                   UCase(Trim(conset.compcode)) = "SRRA7" Then
            Else
                ' Reached only for codes in neither list, which pay a flat 2 percent; for codes in
                ' the second list the charge box keeps whatever text it already held.
                TxtBankcharges.Text = Format(Val(Val(TxtAmount.Text) * 0.02), "0")
            End If
            CboBank.Focus()
        Else
            ' When credit is not checked, the charge is blanked and focus jumps to the cheque/DD
            ' number instead of the bank combo.
            TxtBankcharges.Text = ""
            TxtChDDNo.Focus()
        End If
    End Sub

    Private Sub RadioOnline_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioOnline.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        End If
    End Sub

    Private Sub RadioCredit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioCredit.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioCredit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioCredit.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        End If
    End Sub
    Private Sub cmdMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMain.Click

    End Sub

    Private Sub TxtChDDNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChDDNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChDDNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChDDNo.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            ' Resets the date picker to the current date and time on every Enter here, replacing
            ' any date picked earlier.
            DtpChDate.Value = VB.Now
            DtpChDate.Focus()
        End If
    End Sub

    Private Sub DtpChDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChDate.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            TxtRemarks.Focus()
        End If
    End Sub
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimized rather than closed, so its other fields keep their values, while
        ' the password box is emptied and the master panel stays disabled until something
        ' re-enables it.
        TxtOper_Pass.Text = ""
        PanelSavMaster.Enabled = False
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
