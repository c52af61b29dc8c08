' Handles the Enter key in two interchangeable interest inputs, a fixed interest amount and an
' interest percentage. A positive value in one box clears the other, so only one kind of interest
' is kept. Focus then moves on: from the amount box to TxtAmount, and from the percentage box to
' cbohome. For certain values of the shared compcode, a handler calls the next field's KeyDown
' handler directly with E1, so entry runs on through several fields in one go. Both handlers read
' the form-level compcode, and the amount handler also reads EntMode and EAmount.
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    Private Sub TxtIntAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIntAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads only the leading numeric text, so a blank box or text such as "abc" gives
            ' 0 and takes the Else branch.
            If Val(TxtIntAmount.Text) > 0 Then
                TxtInterestPer.Text = ""
                ' When EntMode is 2, the amount box is refilled from EAmount before focus moves to
                ' it.
                If EntMode = 2 Then TxtAmount.Text = EAmount
                TxtAmount.Focus()
            Else
                ' Each compcode check uses UCase(Trim(...)), so " srr95 " matches "SRR95". All
                ' three branches make the same call, so the order of the checks does not change
                ' the result.
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                    ' This passes E1 rather than the incoming e, so whether the percentage handler
                    ' does anything depends on E1's KeyCode.
                    TxtInterestPer_KeyDown(TxtInterestPer, E1)
                ElseIf UCase(Trim(compcode)) = "SRR52" Then
                    TxtInterestPer_KeyDown(TxtInterestPer, E1)
                ElseIf UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                    TxtInterestPer_KeyDown(TxtInterestPer, E1)
                Else
                    ' Any other company code stops at the percentage box for manual entry.
                    TxtInterestPer.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TxtInterestPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInterestPer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtInterestPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInterestPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A positive percentage clears the amount box, mirroring the amount handler.
            If Val(TxtInterestPer.Text) > 0 Then
                TxtIntAmount.Text = ""
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                    cbohome_KeyDown(cbohome, E1)
                ElseIf UCase(Trim(compcode)) = "SRR52" Then
                    cbohome_KeyDown(cbohome, E1)
                Else
                    cbohome.Focus()
                End If
            Else
                ' With a zero or blank percentage, only SRR52 chains into the cbohome handler. The
                ' SRR95 group, which chains when the percentage is positive, just gets focus here.
                If UCase(Trim(compcode)) = "SRR52" Then
                    cbohome_KeyDown(cbohome, E1)
                Else
                    cbohome.Focus()
                End If
            End If
        End If
    End Sub

End Class
