' Handles the alloy box on the challan form: entry and exit recolour it through BackColorSk, and
' Enter computes pure weight, then moves focus to CboMC. For company code SRR10 with metal type M,
' the tax, TCS and TDS boxes are zeroed, the tax box's KeyDown handler is run, and focus goes to
' TxtRemarks.
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Private Sub TxtAlloy_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAlloy.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtAlloy_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAlloy.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The purity percentage applies to net plus wastage plus alloy, so 10 + 0.5 + 0.2 at
            ' 91.6 gives 9.8012, shown as "9.801".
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
                    TxtTax_KeyDown(TxtTax, E1)
                    ' This later focus call overrides the earlier move to CboMC.
                    TxtRemarks.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub TxtAlloy_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAlloy.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
