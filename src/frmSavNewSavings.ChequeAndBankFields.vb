' Handles cheque and credit-card entry on the savings form. The user picks a bank from CboBank,
' whose text holds a name and an account code split by a backtick, and its commission is read from
' BankMaster. Focus then moves through DtpChqDate, TxtChqNo, TxtBankCharge and TxtChqAmt. A
' non-zero amount appends a row to LstBank. Coll rebuilds the count, charge and amount totals of
' LstBank and LstCreditCard from the rows after each change, and writes the net figures to
' TxtCheque and TxtCreditCard. Escape in either combo hides its frame and recalculates before
' focus returns to the main fields.
Imports System.Data.SqlClient

Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes every total from the list rows rather than adjusting running figures, so it can
    ''' be called after any add. Both lists are read with the same column positions: SubItems(2) is
    ''' the amount, SubItems(3) is the I/R direction and SubItems(7) is the charge, as laid out by
    ''' TxtChqAmt_KeyDown.
    ''' </summary>
    Private Sub Coll()
        Dim I As Integer
        With LstBank
            TxtBankTotNos.Text = ""
            TxtBankcharges.Text = ""
            TxtBankTotAmt.Text = ""
            For I = 0 To .Items.Count - 1
                ' The count is overwritten on each pass and ends as the row count; an empty list
                ' leaves all three totals blank.
                TxtBankTotNos.Text = I + 1
                If UCase(Trim(.Items.Item(I).SubItems(3).Text)) = "R" Then
                    TxtBankcharges.Text = Val(TxtBankcharges.Text) - Val(.Items.Item(I).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) - Val(.Items.Item(I).SubItems(2).Text)
                Else
                    TxtBankcharges.Text = Val(TxtBankcharges.Text) + Val(.Items.Item(I).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) + Val(.Items.Item(I).SubItems(2).Text)
                End If
            Next
        End With
        ' A net of zero leaves the field blank instead of showing 0.00.
        If Val(Val(TxtBankTotAmt.Text) - Val(TxtBankcharges.Text)) <> 0 Then
            TxtCheque.Text = Format(Val(Val(TxtBankTotAmt.Text) - Val(TxtBankcharges.Text)), "0.00")
        Else
            TxtCheque.Text = ""
        End If
        ' Credit-card rows are always added; the direction column is not checked here.
        With LstCreditCard
            TxtCreditCardTotNos.Text = ""
            TxtCreditCardCharges.Text = ""
            TxtCreditCardTotAmt.Text = ""
            For I = 0 To .Items.Count - 1
                TxtCreditCardTotNos.Text = I + 1
                TxtCreditCardCharges.Text = Val(TxtCreditCardCharges.Text) + Val(.Items.Item(I).SubItems(7).Text)
                TxtCreditCardTotAmt.Text = Val(TxtCreditCardTotAmt.Text) + Val(.Items.Item(I).SubItems(2).Text)
            Next
        End With
        If Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)) <> 0 Then
            TxtCreditCard.Text = Format(Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)), "0.00")
        Else
            TxtCreditCard.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Each Enter handler in this form calls BackColorSk with 1, and the matching Leave handler
    ''' calls it with 0.
    ''' </summary>
    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        Dim Rs As SqlDataReader
        ' Escape closes the bank frame, refreshes the totals, passes E1 to TxtCheque_KeyDown and
        ' then moves focus to TxtCash.
        If e.KeyCode = Keys.Escape Then
            FrameBank.Visible = False
            Call Coll()
            TxtCheque_KeyDown(TxtCheque, E1)
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Text before the backtick is the bank name and text after it is the account code. For
            ' example, "ABC Bank`1234" gives BankName 'ABC Bank' and BankAcCode 1234.
            If InStr(Trim(CboBank.Text), "`") = 0 Then MsgBox("Invalid Bank Name") : Exit Sub
            TxtBankCharge.Text = ""
            ' Single quotes in the name are doubled for the SQL literal, and Val turns a
            ' non-numeric code into 0. If several rows match, the last one sets the charge.
            Rs = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))), MainCon)
            While Rs.Read
                ' A percentage takes precedence over a flat commission. It is stored with a
                ' trailing "%", which TxtChqAmt_KeyDown looks for to choose percentage charging.
                ' If both values are zero, the charge stays blank and counts as 0.
                If Val(Rs.Item("Commper") & "") <> 0 Then
                    TxtBankCharge.Text = Val(Rs.Item("CommPer") & "") & "%"
                ElseIf Val(Rs.Item("Commission") & "") <> 0 Then
                    TxtBankCharge.Text = Val(Rs.Item("Commission") & "")
                End If
            End While
            TxtChqNo.Text = ""
            TxtChqAmt.Text = ""
            DtpChqDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list with active banks that have a non-zero account code and one of
            ' the listed flags.
            CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('Q','O','DD','NE','RT','WO') order by BankName", MainCon, "", 1)
        End If
    End Sub
    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpChqDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If
    End Sub

    Private Sub TxtChqNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtBankCharge.Focus()
        End If
    End Sub
    Private Sub TxtChqNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChqAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtChqAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqAmt.KeyDown
        Dim I As Double, Bc As Double, Rs As SqlDataReader
        Dim Str As String, Flag As String
        Dim Acc As String
        If e.KeyCode = Keys.Enter Then
            With LstBank
                If InStr(Trim(CboBank.Text), "`") = 0 Then MsgBox("Invalid Bank Name") : Exit Sub
                Str = ""
                I = 0
                Bc = 0
                ' A zero or non-numeric amount adds nothing and leaves focus where it is.
                If Val(TxtChqAmt.Text) <> 0 Then
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        I = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    Else
                        Str = "select * from paramcontrol where paramcode='BANKCODE'"
                        Rs = SKDATA(Str, MainCon)
                        If Rs.Read Then
                            If Not Rs.Item("paramlong") Is DBNull.Value Then I = Rs.Item("ParamLong")
                        End If
                        If Val(I) = 0 Then MsgBox("Please Fill ParamControl Set Bank Account Code") : TxtChqAmt.Focus() : Exit Sub
                    End If

                    If Val(I) = 0 Then
                        MsgBox("Bank Account Code Not Valid")
                        TxtChqAmt.Focus()
                        Exit Sub
                    End If
                    Acc = ""
                    ' Flag defaults to Q and Bc to 0 when no BankMaster row matches; otherwise the
                    ' last matching row supplies Acc, Flag and Bc.
                    Flag = "Q"
                    If Not InStr(Trim(CboBank.Text), "`") = 0 Then
                        Acc = ""
                        Rs = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))), MainCon)
                        While Rs.Read
                            Acc = Rs.Item("CommissionAcCode") & ""
                            Flag = Rs.Item("Flag") & ""
                            Bc = Val(Rs.Item("Code") & "")
                        End While
                    End If
                    ' If the bank has no commission account, the code falls back to the
                    ' BANKCHARGESACCODE parameter. Entry is refused if that is also zero.
                    If Val(Acc) = 0 Then
                        Acc = ""
                        Acc = SKPARAMCONTROL("BANKCHARGESACCODE", "ParamLong")
                        If Val(Acc) = 0 Then MsgBox("Please Set BANKCHARGESACCODE in ParamControl") : Exit Sub
                    End If
                    Dim AccCode1 As Double
                    AccCode1 = Val(Acc)
                    ' The argument passed to each SubItems.Add only seeds text that is overwritten
                    ' at once; position alone sets the layout. The columns are 1 name, 2 amount, 3
                    ' I/R, 4 cheque number, 5 date, 6 percent, 7 charge, 8 account code, 9
                    ' commission account, 10 flag, 11 bank Code and 12 cheque bank.
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboBank.Text)
                    End If
                    ' A negative entry is stored as its absolute value with R, so Coll subtracts
                    ' it.
                    If Val(TxtChqAmt.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpChqDate.Value, "dd/MMM/yyyy")
                    ' For a percentage, the charge is the absolute amount times the rate over 100.
                    ' For example, "1.5%" on -2000 stores 1.5 and 30.00. A flat charge stores
                    ' percent 0 and the flat value, whatever the amount's sign.
                    If InStr(Trim(TxtBankCharge.Text), "%") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(Trim(TxtBankCharge.Text), 1, InStr(Trim(TxtBankCharge.Text), "%") - 1)))
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(Math.Abs(Val(TxtChqAmt.Text)) * Val(Trim(Mid(Trim(TxtBankCharge.Text), 1, InStr(Trim(TxtBankCharge.Text), "%") - 1)))) / 100, "0.00")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtBankCharge.Text), "0.00")
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(I)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(AccCode1)
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(Flag))
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Bc
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(CboChequeBank.Text))
                    ' Totals are refreshed before focus moves on. The cheque number and amount are
                    ' only cleared by the next Enter in CboBank.
                    Call Coll()
                    CboChequeBank.Focus()
                End If
            End With
        End If
    End Sub
    Private Sub TxtChqAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChqAmt.KeyPress
        ' Only digits, backspace (code 8), the point and the minus sign get through; the minus
        ' sign is what allows R entries.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." And e.KeyChar <> "-" Then e.Handled = True
    End Sub
    Private Sub TxtChqAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBankTotNos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankTotNos.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' The three total boxes swallow every key, so Coll is their only writer.
    ''' </summary>
    Private Sub TxtBankTotNos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankTotNos.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtBankTotNos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankTotNos.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtBankCharges_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankcharges.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBankCharges_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankcharges.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtBankCharges_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankcharges.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtBankTotAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankTotAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBankTotAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankTotAmt.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtBankTotAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankTotAmt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtBankCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter here completes the chain from charge to amount, where the row is added.
    ''' </summary>
    Private Sub TxtBankCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankCharge.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtChqAmt.Focus()
        End If
    End Sub
    Private Sub TxtBankCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.DoubleClick
        ' For these company codes, focus goes to TxtCardDet instead of CboCreditCard before F2 is
        ' sent to whichever control now has focus.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            TxtCardDet.Focus()
        Else
            CboCreditCard.Focus()
        End If
        SendKeys.Send("{F2}")
    End Sub
    Private Sub TxtCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCreditCard.KeyDown
        Dim Rs As SqlDataReader
        ' Unlike the bank combo, totals are recalculated before the frame is hidden, and E1 is
        ' passed to TxtCreditCard_KeyDown.
        If e.KeyCode = Keys.Escape Then
            Call Coll()
            FrameCreditCard.Visible = False
            TxtCreditCard_KeyDown(TxtCreditCard, E1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' This uses the same backtick parsing and the same percent-over-flat precedence as the
            ' bank combo, but fills TxtCreditCardCharge.
            If InStr(Trim(CboCreditCard.Text), "`") = 0 Then MsgBox("Invalid Credit Card Name") : Exit Sub
            TxtCreditCardCharge.Text = ""
            Rs = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))), MainCon)
            While Rs.Read
                If Val(Rs.Item("Commper") & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(Rs.Item("CommPer") & "") & "%"
                ElseIf Val(Rs.Item("Commission") & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(Rs.Item("Commission") & "")
                End If
            End While
            ' The card number and amount are cleared so the next entry starts empty, with focus on
            ' the card number.
            TxtCreditCardNo.Text = ""
            TxtCreditCardAmt.Text = ""
            TxtCreditCardNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Cards are banks flagged R or CH. When the CREDITCARDCODES parameter text is
            ' non-empty, it is placed unchanged inside in(...) to filter by Code. For example,
            ' "3,7" yields "and isnull(Code,0) in(3,7)".
            CboCreditCard = FillComboBox1(CboCreditCard, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('R','CH') " & IIf(Trim(SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) = "", "", " and isnull(Code,0) in(" & Trim(SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) & ")") & " order by BankName", MainCon, "", 1)
        End If
    End Sub

End Class
