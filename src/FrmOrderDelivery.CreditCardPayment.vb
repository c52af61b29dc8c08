' Handles keyboard entry of credit-card payments on the order delivery form and adds each payment
' as a row in LstCreditCard. The card combo text holds a bank name and an account code joined by a
' backtick. Enter in the combo looks up the bank's charge and clears the number and amount boxes.
' Focus then moves from card number to charge to amount, and Enter in the amount box builds the
' row from BankMaster and ParamControl values. F-keys in the credit-card and credit-balance boxes
' jump between payment fields, and F2 opens the card panel.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub CboCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCreditCard.KeyDown
        Dim RSTEMP As SqlDataReader
        If e.KeyCode = Keys.Escape Then
            Call Coll()
            FrameCreditCard.Visible = False
            ' Escape closes the card panel and then runs the credit-card textbox's own key
            ' handler, passing conset.E1 as its key event.
            TxtCreditCard_KeyDown(TxtCreditCard, conset.E1)
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            ' The combo text must look like "Name`Code", as loaded by F1; without a backtick the
            ' name and account code can't be split.
            If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                MsgBox("Invalid Credit Card Name")
                Exit Sub
            End If
            ' The charge is cleared first, so a bank with no rate leaves it blank, and Val of
            ' blank later gives a flat charge of 0.00.
            TxtCreditCardCharge.Text = ""
            ' For "VISA`1205" this matches BankName 'VISA' and BankAcCode 1205; single quotes in
            ' the name are doubled for the SQL literal.
            RSTEMP = conset.SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))), conset.MainCon)
            Do While RSTEMP.Read
                ' A nonzero percentage wins over a flat commission and gets a "%" suffix, which
                ' the amount handler looks for. If several rows match, the last row with a nonzero
                ' value sets the text.
                If Val(RSTEMP("Commper") & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(RSTEMP("CommPer") & "") & "%"
                ElseIf Val(RSTEMP("Commission") & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(RSTEMP("Commission") & "")
                End If
            Loop
            ' The number and amount boxes are cleared only here, when a card is chosen, not after
            ' a row is added.
            TxtCreditCardNo.Text = ""
            TxtCreditCardAmt.Text = ""
            TxtCreditCardNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the combo with banks that are not inactive, have a nonzero account code
            ' and have flag R or CH. When the CREDITCARDCODES parameter text is non-empty, the
            ' list is also limited to the codes it holds.
            CboCreditCard = conset.FillComboBox1(CboCreditCard, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('R','CH') " & IIf(Trim(conset.SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) = "", "", " and isnull(Code,0) in(" & Trim(conset.SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) & ")") & " order by BankName", conset.MainCon, "", 1)
        End If
    End Sub
    Private Sub TxtCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCard.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F7 Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F6 Then
            TxtDiscount.Focus()
        ElseIf e.KeyCode = Keys.F5 Then
            TxtToBeBalance.Focus()
        ElseIf e.KeyCode = Keys.F4 Then
            TxtCreditBalance.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            CboBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            FrameCreditCard.Visible = True
            ' For these company codes the card-details box gets focus before the card combo.
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True
            MsfChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            FrameFinal.Visible = False
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Leave passes 0 and the matching Enter handlers pass 1, so a field's colour state changes on
    ''' focus in and out.
    ''' </summary>
    Private Sub TxtCreditCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCreditCardAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCreditCardAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardAmt.KeyDown
        ' ACCODE is the card's account code from the combo, COMMACCODE the account for the charge,
        ' and CREDITCARDCODE the bank's Code column.
        Dim ACCODE As Double, COMMACCODE As Double, CREDITCARDCODE As Double
        Dim STR As String, RSTEMP As SqlDataReader, OPT As String
        If e.KeyCode = Keys.Enter Then
            With LstCreditCard
                If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                    MsgBox("Invalid Credit Card Name")
                    Exit Sub
                End If
                STR = ""
                ACCODE = 0 : COMMACCODE = 0 : CREDITCARDCODE = 0
                ' An amount that Val reads as zero adds nothing and leaves focus where it is.
                If Not (Val(TxtCreditCardAmt.Text) = 0) Then
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        ACCODE = Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1)))
                    Else
                        STR = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                        RSTEMP = conset.SKDATA(STR, conset.MainCon)
                        If RSTEMP.Read Then
                            If Not RSTEMP("paramlong") Is DBNull.Value Then ACCODE = RSTEMP("ParamLong")
                        End If
                        If Val(ACCODE) = 0 Then
                            MsgBox("Please Fill ParamControl Set CreditCard Account Code")
                            TxtCreditCardAmt.Focus()
                            Exit Sub
                        End If
                    End If
                    ' OPT defaults to "R" and takes the bank's Flag when a BankMaster row matches.
                    OPT = "R"
                    STR = ""
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        STR = ""
                        RSTEMP = conset.SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))), conset.MainCon)
                        Do While RSTEMP.Read
                            STR = RSTEMP("CommissionAcCode") & ""
                            OPT = RSTEMP("Flag") & ""
                            CREDITCARDCODE = Val(RSTEMP("Code") & "")
                        Loop
                    End If
                    ' When the bank has no CommissionAcCode, or it is zero, the
                    ' CREDITCARDCHARGESACCODE parameter is used instead. If that is also zero, no
                    ' row is added.
                    If Val(STR) = 0 Then
                        STR = ""
                        STR = conset.SKPARAMCONTROL("CREDITCARDCHARGESACCODE", "ParamLong")
                        If Val(STR) = 0 Then
                            MsgBox("Please Set CREDITCARDCHARGESACCODE in ParamControl")
                            Exit Sub
                        End If
                    End If
                    COMMACCODE = Val(STR)
                    If Val(ACCODE) = 0 Then
                        MsgBox("Credit Card Account Code Not Valid")
                        TxtCreditCardAmt.Focus()
                        Exit Sub
                    End If
                    ' Each Add appends a column and then sets its text, so the order of these
                    ' calls fixes the column positions. Column 0 is the 1-based row number.
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboCreditCard.Text)
                    End If
                    ' The amount is stored unsigned, with the sign moved into the next column: 500
                    ' gives 500 and "I", and -500 gives 500 and "R".
                    If Val(TxtCreditCardAmt.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtCreditCardNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                    ' With a "%" charge, column 5 holds the rate and column 6 holds amount × rate
                    ' ÷ 100. For example, "2.5%" on 1000 gives 2.5 and 25.00. The signed amount is
                    ' used, so a negative amount yields a negative charge.
                    If InStr(Trim(TxtCreditCardCharge.Text), "%") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(Trim(TxtCreditCardCharge.Text), 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(Val(TxtCreditCardAmt.Text) * Val(Trim(Mid(Trim(TxtCreditCardCharge.Text), 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))) / 100, "0.00")
                    Else
                        ' A charge with no "%" is taken as a flat amount: rate 0 and, for "40", a
                        ' charge of 40.00.
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtCreditCardCharge.Text), "0.00")
                    End If
                    ' Columns 7–11 hold the card account, the charge account, the upper-cased
                    ' flag, the bank Code and the card details typed for this row.
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(ACCODE)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(COMMACCODE)
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(OPT))
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = CREDITCARDCODE
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(TxtCardDet.Text)
                    ' Only the details box is cleared after adding. Card, number, charge and
                    ' amount stay filled until the next card is picked in the combo.
                    TxtCardDet.Text = ""
                    Call Coll()
                    ' Focus returns to the same first field that F2 chooses, ready for the next
                    ' card line.
                    If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                        TxtCardDet.Focus()
                    Else
                        CboCreditCard.Focus()
                    End If
                End If
            End With
        End If
    End Sub
    Private Sub TxtCreditCardAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCardAmt.KeyPress
        ' Only digits, backspace (character code 8) and "." get through, so a minus sign can't be
        ' typed. Extra dots are allowed, and Val reads only the leading number, so "1.2.3" becomes
        ' 1.2.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then e.Handled = True
    End Sub
    Private Sub TxtCreditCardAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCreditCardNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCreditCardNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardNo.KeyDown
        ' Enter moves from card number to charge to amount, and the row is only added on Enter in
        ' the amount box.
        If e.KeyCode = Keys.Enter Then TxtCreditCardCharge.Focus()
    End Sub
    Private Sub TxtCreditCardNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCreditCardCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCreditCardCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardCharge.KeyDown
        If e.KeyCode = Keys.Enter Then TxtCreditCardAmt.Focus()
    End Sub
    Private Sub TxtCreditCardCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The button runs the RadioShow click logic, passing RadioShow as the sender.
        Call RadioShow_Click(RadioShow, e)
    End Sub
    Private Sub TxtCreditBalance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditBalance.Enter
        Call BackColorSk(TxtCreditBalance, 1)
    End Sub
    ''' <summary>
    ''' Its keys map to the same targets as the credit-card textbox. F4 refocuses this box, and F2
    ''' opens the card panel with the same per-company first field.
    ''' </summary>
    Private Sub TxtCreditBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditBalance.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F7 Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F6 Then
            TxtDiscount.Focus()
        ElseIf e.KeyCode = Keys.F5 Then
            TxtToBeBalance.Focus()
        ElseIf e.KeyCode = Keys.F4 Then
            TxtCreditBalance.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            CboBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            FrameCreditCard.Visible = True
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True
            MsfChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            FrameFinal.Visible = False
        Else
            ' Any key not mapped above is flagged as handled here.
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCreditBalance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditBalance.Leave
        Call BackColorSk(TxtCreditBalance, 0)
    End Sub
    Private Sub MsfPU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfPU.Leave
        ' Leaving either grid, here or in MsfSR, calls Fills, so edits made in a grid go through
        ' it before focus moves on.
        Call Fills()
    End Sub
    Private Sub MsfSR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSR.Leave
        Call Fills()
    End Sub
    Private Sub TxtStaffName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Enter
        Call BackColorSk(sender, 1)
    End Sub

End Class
