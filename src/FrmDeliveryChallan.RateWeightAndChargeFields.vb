' Handles keyboard and focus events for the rate, weight and charge fields of a delivery challan
' form. Enter-key handlers compute amounts with Val, format them to two decimals, then move focus
' along a fixed field order. Enter and Leave handlers call BackColorSk with 1 on entry and 0 on
' exit. The TxtMc and TxtPureWeight handlers advance only when the shared SkChk flag is True after
' SkCheck, then clear it. The TxtRate Enter handler chains straight into TxtAmount_KeyDown,
' passing on its own key event.
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Private Sub TxtCurRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCurRate.KeyDown
        ' Key code 13 is Enter.
        If e.KeyCode = 13 Then
            TxtCalcAmt.Text = ""
            If Val(TxtCurRate.Text) > 0 Then
                ' Current amount is rate times balance weight; e.g. rate 50 and weight 2.5 give
                ' "125.00", while a zero product leaves the box blank rather than showing "0.00".
                TxtCalcAmt.Text = IIf(Val(TxtCurRate.Text) * Val(TxtBalWeight.Text) = 0, "", Format(Val(TxtCurRate.Text) * Val(TxtBalWeight.Text), "0.00"))
                ' The rate is reformatted only when it is positive; a zero or negative rate stays
                ' as typed.
                TxtCurRate.Text = Format(Val(TxtCurRate.Text), "0.00")
            End If
            ' The total adds the current amount to the balance amount; e.g. 125 + 10 gives
            ' "135.00". Because TxtCalcAmt was cleared first, a non-positive rate totals only the
            ' balance.
            TxtTotCAmount.Text = IIf(Val(TxtCalcAmt.Text) + Val(TxtBalamount.Text) = 0, "", Format(Val(TxtCalcAmt.Text) + Val(TxtBalamount.Text), "0.00"))
            TxtTotCAmount.Focus()
        End If
    End Sub
    Private Sub TxtCurRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCurRate.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDummy_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDummy.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDummy_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDummy.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtMc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMc.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtMc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMc.KeyDown
        If e.KeyCode = 13 Then
            SkCheck(sender, 3)
            ' SkChk is shared form state; resetting it after use means a later Enter does not tab
            ' unless SkCheck sets it again.
            If SkChk = True Then
                SendKeys.Send("{Tab}")
                SkChk = False
            End If
        End If
    End Sub
    Private Sub TxtMc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMc.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtOpWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOpWeight.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOpWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOpWeight.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtOthers_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthers.KeyDown
        If e.KeyCode = 13 Then
            SkCheck(sender, 3)
            ' A non-zero other charge sends the user to the remarks field; otherwise the remarks
            ' are skipped.
            If Val(TxtOthers.Text) > 0 Then
                TxtOthRemarks.Focus()
            Else
                TxtPureWeight.Focus()
            End If
        End If
    End Sub
    Private Sub TxtOthers_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPureWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPureWeight.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPureWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPureWeight.KeyDown
        If e.KeyCode = 13 Then
            SkCheck(sender, 2)
            ' Focus moves to the rate only when SkChk is set, and the flag is cleared so it cannot
            ' carry over to another field.
            If SkChk = True Then
                TxtRate.Focus()
                SkChk = False
            End If
        End If
    End Sub
    Private Sub TxtPureWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPureWeight.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = 13 Then
            ' The transaction type is the trimmed text after the first backtick in the combo; with
            ' no backtick InStr gives 0, so the whole text is compared. Answering No stops before
            ' any amount is computed.
            If Trim(Mid(Me.CboTrantype.Text, InStr(Me.CboTrantype.Text, "`") + 1)) = "PU" And Val(TxtRate.Text) = 0 Then
                If MsgBox("Rate is Empty Are You Continue ?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.No Then Exit Sub
            End If
            ' With no weight but some pieces, pieces are priced instead of weight; e.g. 4 pieces
            ' at rate 100 plus charges 20, 5 and 0 give "425.00". Otherwise pure weight times rate
            ' plus the same three charges is used.
            If Val(TxtWeight.Text) = 0 And Val(TxtPieces.Text) <> 0 Then
                TxtAmount.Text = Format(Val(TxtPieces.Text) * Val(TxtRate.Text) + (Val(TxtMc.Text) + Val(TxtHallMark.Text) + Val(TxtOthers.Text)), "0.00")
            Else
                TxtAmount.Text = Format(Val(TxtPureWeight.Text) * Val(TxtRate.Text) + (Val(TxtMc.Text) + Val(TxtHallMark.Text) + Val(TxtOthers.Text)), "0.00")
            End If
            ' Passes the same Enter event to TxtAmount_KeyDown so the amount step runs without a
            ' second keypress.
            TxtAmount.Focus() : TxtAmount_KeyDown(TxtAmount, e)
        ElseIf e.KeyCode = Keys.F2 Then
            ' F2 derives the rate as purity percent of the bullion value; e.g. 6000 and 91.6 give
            ' "5496.00". Both must be positive, otherwise the rate is left unchanged.
            If Val(TxtBullion.Text) > 0 And Val(TxtPurity.Text) > 0 Then
                TxtRate.Text = Format(Val(Val(TxtBullion.Text) / 100 * Val(TxtPurity.Text)), "0.00")
            End If
        End If
    End Sub
    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCurWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCurWeight.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCurWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCurWeight.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = 13 Then
            ' Dates after the session date are rejected and focus stays on the picker.
            If DtpTranDate.Value > DateSessionDate Then
                MsgBox("Not Accept Future Date ")
                DtpTranDate.Focus()
            Else
                SendKeys.Send("{Tab}")
            End If
        End If
    End Sub
    Private Sub DtpBillDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBillDate.KeyDown
        If e.KeyCode = 13 Then SendKeys.Send("{Tab}")
    End Sub

    Private Sub CmbProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbProduct.SelectedIndexChanged

    End Sub

    Private Sub CmbSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSubProduct.SelectedIndexChanged

    End Sub

    Private Sub TxtMc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMc.TextChanged

    End Sub

    Private Sub TxtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub
End Class
