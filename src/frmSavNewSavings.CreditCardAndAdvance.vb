' Handles keyboard, focus and entry events for the credit-card and advance fields of the savings
' form. TxtCreditCard and TxtAdvance take no typing: the first acts as a hub for function-key
' shortcuts, and the second is filled only by FillAdvance on double-click. Card entry runs from
' card number to charge to amount. Pressing Enter in the amount box parses the "name`account"
' combo text, looks up BankMaster and ParamControl for the accounts, appends a row to
' LstCreditCard and then calls Coll().
Imports System.Data.SqlClient
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter and F7 both move to cash, F3 opens the bank frame, F2 opens the credit-card frame, and
    ''' any other key is marked handled so it does nothing.
    ''' </summary>
    Private Sub TxtCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCard.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F7 Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            FrameBank.Visible = True
            CboChequeBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            FrameCreditCard.Visible = True
            ' For these six compcode values the card-details box takes focus instead of the card
            ' combo; the same list decides focus again after a row is added.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCreditCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCard.KeyPress
        ' Every typed character is swallowed, so only the KeyDown shortcuts can act on this box.
        e.Handled = True
    End Sub
    Private Sub TxtCreditCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Leave

        ' Each field's Enter handler passes 1 to BackColorSk and its Leave handler passes 0.
        BackColorSk(sender, 0)

    End Sub
    Private Sub TxtCreditCardAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Enter

        BackColorSk(sender, 1)

    End Sub
    Private Sub TxtCreditCardAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardAmt.KeyDown
        ' Key code 13 is Enter.
        If e.KeyCode = 13 Then
            With LstCreditCard
                ' The combo text must contain a backtick between bank name and account code,
                ' otherwise nothing is added.
                If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                    MsgBox("Invalid Credit Card Name")
                    Exit Sub
                End If

                Dim SSQL As String = ""
                Dim CrAcCode As Double = 0, BalPerSS As Double = 0, CreditCardCode As Double = 0
                ' A zero or non-numeric amount adds no row and leaves focus where it is.
                If Val(TxtCreditCardAmt.Text) <> 0 Then
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        ' The text after the backtick is the account code, so "ABC Bank`1234"
                        ' gives CrAcCode 1234.
                        CrAcCode = Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1)))
                    Else
                        SSQL = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                        Dim aRdR As SqlClient.SqlDataReader
                        aRdR = SKDATA(SSQL, MainCon)
                        If aRdR.Read Then
                            If aRdR!paramlong IsNot DBNull.Value Then
                                CrAcCode = aRdR!ParamLong
                            End If
                        End If
                        If Val(CrAcCode) = 0 Then
                            MsgBox("Please Fill ParamControl Set CreditCard Account Code")
                            TxtCreditCardAmt.Focus()
                            Exit Sub
                        End If
                    End If

                    ' The flag stays "R" when no BankMaster row matches.
                    Dim CJVFlag As String = "R"
                    SSQL = ""
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        SSQL = ""
                        Dim sRdR As SqlClient.SqlDataReader
                        ' Matches on the name before the backtick, with single quotes doubled, and
                        ' on the numeric code after it. When several rows match, the loop leaves
                        ' the last row's commission account, flag and code.
                        sRdR = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))) & "", MainCon)
                        Do While sRdR.Read
                            SSQL = sRdR!CommissionAcCode & ""
                            CJVFlag = sRdR!Flag & ""
                            CreditCardCode = Val(sRdR!Code & "")
                        Loop
                        sRdR.Close()
                    End If
                    ' SSQL now holds the commission account code. If BankMaster gave none, or gave
                    ' zero, the CREDITCARDCHARGESACCODE parameter is used, and a missing value
                    ' stops the entry.
                    If Val(SSQL) = 0 Then
                        SSQL = ""
                        SSQL = SKPARAMCONTROL("CREDITCARDCHARGESACCODE", "ParamLong")
                        If Val(SSQL) = 0 Then
                            MsgBox("Please Set CREDITCARDCHARGESACCODE in ParamControl")
                            Exit Sub
                        End If
                    End If
                    BalPerSS = Val(SSQL)

                    If Val(CrAcCode) = 0 Then
                        MsgBox("Credit Card Account Code Not Valid")
                        TxtCreditCardAmt.Focus()
                        Exit Sub
                    End If
                    ' Column order matters to whatever reads this list: serial, name, amount, I/R,
                    ' card number, date, charge percent, charge amount, account code, commission
                    ' code, flag, bank code, details. Each SubItems.Add(n) creates the cell and
                    ' then overwrites its text.
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboCreditCard.Text)
                    End If
                    ' A positive amount is stored as is with "I". A negative one is stored as its
                    ' absolute value with "R", so -500 becomes 500 and R.
                    If Val(TxtCreditCardAmt.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtCreditCardNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpRecDate.Value, "dd/MMM/yyyy")
                    ' A "%" charge is taken as included in the amount. The base is
                    ' amount/(1+p/100), rounded to one decimal. Example: 1020 with "2%" gives a
                    ' base of 1000.0 and a charge of 20.00.
                    If InStr(Trim(TxtCreditCardCharge.Text), "%") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(Trim(TxtCreditCardCharge.Text), 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))
                        Dim BChrg As Double = 0

                        BChrg = Val(Trim(Mid(Trim(TxtCreditCardCharge.Text), 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))
                        Dim TotChqChrgPer As Double = 0, TotChqChrgAmt As Double = 0
                        TotChqChrgAmt = Format((Val(TxtCreditCardAmt.Text) / Val(1 + Val(Val(BChrg) / 100))), "0.0")
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtCreditCardAmt.Text) - Val(TotChqChrgAmt), "0.00")
                    Else
                        ' Without "%", the charge text is a flat amount and the percent column is
                        ' 0.
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtCreditCardCharge.Text), "0.00") 'CreditCardChrgAmt
                    End If

                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(CrAcCode)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(BalPerSS)

                    .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(CJVFlag))
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = CreditCardCode
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(TxtCardDet.Text)
                    ' The details box is cleared for the next card, and Coll runs after every
                    ' added row.
                    TxtCardDet.Text = ""
                    Coll()

                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                        TxtCardDet.Focus()
                    Else
                        CboCreditCard.Focus()
                    End If
                End If
            End With
        End If
    End Sub
    Private Sub TxtCreditCardAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCardAmt.KeyPress
        ' Only digits, backspace (code 8) and the period pass; every other character is discarded.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then e.Handled = True
    End Sub
    Private Sub TxtCreditCardAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Leave

        BackColorSk(sender, 0)

    End Sub
    Private Sub TxtCreditCardNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Enter

        BackColorSk(sender, 1)

    End Sub
    Private Sub TxtCreditCardNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardNo.KeyDown
        ' Enter moves to the charge box. If a charge is already filled, its KeyDown handler is
        ' called with the form-level E1 args, and that handler moves on to the amount box only
        ' when those args carry Enter.
        If e.KeyCode = 13 Then
            TxtCreditCardCharge.Focus()
            If Trim(TxtCreditCardCharge.Text) <> "" Then
                TxtCreditCardCharge_KeyDown(TxtCreditCardCharge, E1)
            End If
        End If
    End Sub
    Private Sub TxtCreditCardNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Leave

        BackColorSk(sender, 0)

    End Sub
    Private Sub TxtCreditCardCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Enter

        BackColorSk(sender, 1)

    End Sub
    Private Sub TxtCreditCardCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardCharge.KeyDown
        ' Enter from the charge box leads to the amount box, where a second Enter adds the row.
        If e.KeyCode = 13 Then
            TxtCreditCardAmt.Focus()
        End If
    End Sub
    Private Sub TxtCreditCardCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Leave

        BackColorSk(sender, 0)

    End Sub
    Private Sub TxtCreditCard_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.TextChanged

    End Sub
    Private Sub CboCreditCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.Leave

        BackColorSk(sender, 0)

    End Sub
    Private Sub TxtAdvance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Enter

        BackColorSk(sender, 1)

    End Sub
    Private Sub TxtAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown

        ' Key presses in the advance box are marked handled, so it is changed only through
        ' FillAdvance.
        e.Handled = True
    End Sub
    Private Sub TxtAdvance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvance.KeyPress

        e.Handled = True
    End Sub
    Private Sub TxtAdvance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Leave

        BackColorSk(sender, 0)

    End Sub
    Private Sub TxtAdvance_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.DoubleClick

        ' Double-clicking the advance box is the one way shown here to fill it.
        FillAdvance()

    End Sub

End Class
