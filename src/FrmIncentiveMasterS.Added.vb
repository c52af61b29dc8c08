' FrmIncentiveMasterS: the handlers it did not come with: Save (as Enter on the value does),
' View, and the Enter keys of its boxes in the screen's order, as its twin FrmDiscountMaster has
' them.
Partial Public Class FrmIncentiveMasterS
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Call TxtValue_KeyDown(TxtValue, E1)
    End Sub

    ''' <summary>The saved incentives of the chosen lists.</summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Call FillDatas(True)
    End Sub

    ''' <summary>
    ''' Enter moves on in the screen's entry order; the hidden boxes follow their tab order. Enter
    ''' on the minimum weight works out the minimum amount as FrmDiscountMaster's does.
    ''' </summary>
    Private Sub NextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRange.KeyDown, TxtFrWt.KeyDown, TxtToWt.KeyDown, TxtMinPcs.KeyDown, TxtMaxPcs.KeyDown, TxtMinWt.KeyDown, TxtMaxWt.KeyDown, TxtMinDpcs.KeyDown, TxtMinDWt.KeyDown, TxtMaxDWt.KeyDown, TxtSmith.KeyDown, DtpDueDate.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Select Case True
            Case sender Is TxtRange : TxtFrWt.Focus()
            Case sender Is TxtFrWt : TxtToWt.Focus()
            Case sender Is TxtToWt : CboType.Focus()
            Case sender Is TxtMinPcs : TxtMaxPcs.Focus()
            Case sender Is TxtMaxPcs : TxtRange.Focus()
            Case sender Is TxtMinWt And Val(TxtMinWt.Text) = 0 : TxtMinAmt.Text = Format(Val(Val(TxtMinPcs.Text) * Val(TxtToWt.Text)), "0.00") : TxtMinAmt.Focus()
            Case sender Is TxtMinWt : TxtMaxPcs.Focus()
            Case sender Is TxtMaxWt : TxtSmith.Focus()
            Case sender Is TxtMinDpcs : TxtMinDWt.Text = Format(Val(Val(TxtMinDpcs.Text) * Val(TxtToWt.Text)), "0.000") : TxtMinDWt.Focus()
            Case sender Is TxtMinDWt : TxtMaxDPcs.Focus()
            Case sender Is TxtMaxDWt : TxtMinAmt.Focus()
            Case sender Is TxtSmith : DtpDueDate.Focus()
            Case sender Is DtpDueDate : TxtValue.Focus()
        End Select
    End Sub
End Class
