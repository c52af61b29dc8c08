' Highlights the alloy box while it has focus, and on the Enter key recomputes pure weight and
' moves to the making-charge box; for company SRR10 with metal type M it zeroes the tax fields and
' jumps to remarks.
Imports ADODB
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Private Sub TxtAlloy_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAlloy.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtAlloy_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAlloy.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Pure weight is (net + wastage + alloy) × purity/100; for example (10 + 0.5 + 0.5) ×
            ' 0.916 gives "10.076".
            TxtPureWeight.Text = Format(Val(Val(TxtNetWt.Text) + Val(TxtWastage.Text) + Val(TxtAlloy.Text)) * (Val(TxtPurity.Text) / 100), "0.000")
            CboMC.Focus()
            If UCase(Trim(compcode)) = "SRR10" Then
                If MetalType = "M" Then
                    TxtTax.Text = 0
                    TxtTaxPer.Text = 0
                    TxtTcsPer.Text = 0
                    TxtTdsPer.Text = 0
                    TxtTcs.Text = 0
                    TxtTds.Text = 0
                    ' Runs the tax field's key handler on the zeroed values, after which focus is
                    ' moved from CboMC to remarks.
                    TxtTax_KeyDown(TxtTax, E1)
                    TxtRemarks.Focus()

                End If
            End If
        End If
    End Sub
    Private Sub TxtAlloy_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAlloy.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
