' Handles keyboard entry on a transaction form's metal, lot, round-off, TCS and credit-days
' fields. Enter events call BackColorSk with 1 and Leave events with 0, or 2 for the lot checkbox,
' while the Enter key moves focus along a fixed field order. The round-off, TCS-percent and TCS
' handlers each rebuild TxtTotal as amount plus tax plus TCS plus TDS, formatted to two decimals.
' The round-off handler shares two fields that remember its last change to the amount, so that
' pressing Enter again does not stack a second round-off on top of the first.
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdView As System.Windows.Forms.Button
    ''' <summary>
    ''' Round-off value last added into TxtAmount; subtracted back out only while the amount text
    ''' still equals RndOffAmount.
    ''' </summary>
    Private RndOffApplied As Double
    ''' <summary>
    ''' TxtAmount text written right after the last round-off; any later edit of the amount makes it
    ''' differ, so that edit is taken as the new base.
    ''' </summary>
    Private RndOffAmount As String

    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTagNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTagNo.TextChanged

    End Sub

    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reruns the metal-name query for names whose Active flag is anything but N, with a
            ' null flag counted as active, sorted by name, and assigns the returned combo back to
            ' CboMetal.
            CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged

    End Sub

    Private Sub ChkLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTagNo.Focus()
        End If
    End Sub

    Private Sub ChkLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkLot.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub TxtRndOff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRndOff.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRndOff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRndOff.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The round-off is added into the amount box itself, so the amount shown afterwards
            ' already includes it. A further Enter here, or one after Calc, replaces the round-off
            ' applied before, as long as the amount has not changed since.
            Dim BaseAmt As Double = Val(TxtAmount.Text)
            ' Example: amount 1000 and round-off 0.40 give 1000.40. Changing the round-off to
            ' -0.40 and pressing Enter finds "1000.40" unchanged, takes the base back to 1000 and
            ' shows 999.60; had the amount been retyped as 1200, the round-off would be added to
            ' 1200.
            If TxtAmount.Text = RndOffAmount Then BaseAmt = BaseAmt - RndOffApplied
            TxtAmount.Text = Format(BaseAmt + Val(TxtRndOff.Text), "0.00")
            RndOffApplied = Val(TxtRndOff.Text)
            RndOffAmount = TxtAmount.Text
            TxtTotal.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text)), "0.00")
            TxtRemarks.Focus()
        End If
    End Sub

    Private Sub TxtRndOff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRndOff.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRndOff.TextChanged

    End Sub

    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub TxtStWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStWt.TextChanged

    End Sub

    Private Sub TxtNetWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNetWt.TextChanged

    End Sub


    Private Sub TxtTcsPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTcsPer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTcsPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTcsPer.KeyDown
        If e.KeyCode = Keys.Enter Then

            TxtTcs.Text = 0
            ' TCS is charged on amount plus tax, and TDS on amount alone. Example: amount 1000,
            ' tax 30, TCS 1% gives 10.30, and TDS 2% gives 20.00, so the total is 1060.30. When
            ' either percent or base is zero, TCS is reset to 0 but TDS keeps its previous text.
            If Val(TxtTcsPer.Text) <> 0 And Val(Val(TxtAmount.Text) + Val(TxtTax.Text)) <> 0 Then TxtTcs.Text = Format((Val(Val(TxtAmount.Text) + Val(TxtTax.Text)) * Val(TxtTcsPer.Text)) / 100, "0.00")
            If Val(TxtTdsPer.Text) <> 0 And Val(Val(TxtAmount.Text)) <> 0 Then TxtTds.Text = Format(Val(Val(TxtAmount.Text)) * Val(TxtTdsPer.Text) / 100, "0.00")

            TxtTotal.Text = Format(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text), "0.00")
            TxtTcs.Focus()
        End If
    End Sub

    Private Sub TxtTcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Rebuilds the total from a TCS value typed directly, without going back through the
            ' percentage.
            TxtTotal.Text = Format(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text), "0.00")
            TxtTotal.Focus()
            TxtTdsPer.Focus()
        End If
    End Sub

    Private Sub TxtTcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTcsPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTcsPer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTaxPer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTaxPer.TextChanged

    End Sub

    Private Sub TxtCreditDays_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditDays.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCreditDays_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditDays.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtOPWt.Focus()
            ' Forwards the same key event to TxtOPWt's handler, so its Enter handling runs at once
            ' as if Enter had been pressed there too.
            TxtOPWt_KeyDown(TxtOPWt, e)
        End If
    End Sub

    Private Sub TxtCreditDays_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditDays.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
