Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>Choosing a bill in the Show list brings its lines back into the item grid, as the repair issue shows its issues.</summary>
    Private Sub MsfView_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.RowColChange, MsfView.Click
        If ViewShowTF = False OrElse MsfView.Row < 1 Then Exit Sub
        With MsfView
            CurViewRow = .Row
            Dim Party As Double = ShowRepairSmithBill(MsfView, MsfSA, "PC Ch1,MakCharge Ch2")
            TxtCusCode.Text = Party
            TxtCusCode_KeyDown(TxtCusCode, E1)
            TxtRecIssNo.Text = Val(.Item(.Row, "BillNo") & "")
            DtpBillDate.Value = Format(.Item(.Row, "RDate"), "dd/MMM/yyyy")
        End With
        Calc()
    End Sub

    ''' <summary>Escape closes the Show list for a new entry; Enter shows the chosen bill.</summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfView.Visible = False
            RadioNew.Checked = True
            RadioNew_Click(RadioNew, SKClick)
        ElseIf e.KeyCode = Keys.Enter Then
            MsfView_RowColChange(MsfView, e)
        End If
    End Sub

    ''' <summary>The Show list takes no typing.</summary>
    Private Sub MsfView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfView.KeyPress, MsfView.KeyPressEdit
        e.Handled = True
    End Sub

    Private Sub MsfView_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfView.KeyDownEdit
        e.Handled = True
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranch.Text) <> "" Then CboCashCounter.Focus() Else MsgBox("Please Fill BranchName") : CboBranch.Focus()
        End If
    End Sub

    ''' <summary>The fields take the focus colour while they have the focus.</summary>
    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.Enter, TxtCo.Enter, TxtDoorNo.Enter, TxtAddress1.Enter, TxtAddress2.Enter, TxtAddress3.Enter, CboArea.Enter, CboCity.Enter, TxtPincode.Enter, TxtPhone.Enter, TxtCellNo.Enter, CboBranch.Enter, CboBranch.GotFocus, TxtBalance.Enter, TxtToBeBalance.Enter, TxtCash.Enter, TxtBankCharges.Enter, TxtBankTotAmt.Enter, TxtBankTotNos.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.Leave, TxtCo.Leave, TxtDoorNo.Leave, TxtAddress1.Leave, TxtAddress2.Leave, TxtAddress3.Leave, CboArea.Leave, CboCity.Leave, TxtPincode.Leave, TxtPhone.Leave, TxtCellNo.Leave, TxtBalance.Leave, TxtToBeBalance.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter moves through the customer's address to the PAN number, whose Enter opens the pick list.</summary>
    Private Sub Address_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCo.KeyDown, TxtDoorNo.KeyDown, TxtAddress1.KeyDown, TxtAddress2.KeyDown, TxtAddress3.KeyDown, CboArea.KeyDown, CboCity.KeyDown, TxtPincode.KeyDown, TxtPhone.KeyDown, TxtCellNo.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim Order() As Control = {TxtName, TxtCo, TxtDoorNo, TxtAddress1, TxtAddress2, TxtAddress3, CboArea, CboCity, TxtPincode, TxtPhone, TxtCellNo, TxtPanNo}
        Order(Array.IndexOf(Order, sender) + 1).Focus()
    End Sub


    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = Keys.Down And cusflx.Visible Then
            cusflx.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            cusflx.Visible = False
            TxtCo.Focus()
        End If
    End Sub

    ''' <summary>The customer under the cursor of the search list is named in the customer box.</summary>
    Private Sub cusflx_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles cusflx.EnterCell
        If cusflx.Row > 0 And cusflx.Cols.Count > 1 Then TxtNames.Text = Trim(cusflx.Item(cusflx.Row, 1) & "")
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then TxtCusID.Focus() Else MsgBox("Please Fill CashCounter") : CboCashCounter.Focus()
        End If
    End Sub

    ''' <summary>The cheque totals are worked out (Coll); Enter takes the next cheque, Escape closes the cheques as the bank box does.</summary>
    Private Sub TxtBankTot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankCharges.KeyDown, TxtBankTotAmt.KeyDown, TxtBankTotNos.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            CboBank_KeyDown(CboBank, e)
        End If
    End Sub

    ''' <summary>A card amount typed in shows its charge at the card's rate where the charge is a percentage ("2%").</summary>
    Private Sub TxtCreditCardAmt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.TextChanged
        If InStr(TxtCreditCardCharge.Text, "%") > 0 Then
            TxtCreditCardCharges.Text = Format(Val(TxtCreditCardAmt.Text) * Val(Mid(TxtCreditCardCharge.Text, 1, InStr(TxtCreditCardCharge.Text, "%") - 1)) / 100, "0.00")
        End If
    End Sub

End Class
