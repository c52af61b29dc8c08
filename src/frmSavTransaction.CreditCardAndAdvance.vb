' Handles keyboard entry for the credit-card and advance boxes of the savings transaction form,
' and turns a chosen card, amount and charge into a row of LstCreditCard. The card picker's text
' is read as a name, a backtick, then an account code; the amount box's Enter key checks that
' text, looks up the bank row, works out the charge and adds the row. Enter moves focus from card
' number to charge to amount, so the amount's Enter is the last step. Enter handlers call
' BackColorSk with 1 and Leave handlers with 0.
Imports System.Data.SqlClient
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F3 opens the bank frame and F2 the card frame; any other key except Enter and F7 is
    ''' swallowed, and KeyPress below blocks all typing, so this box is only a jump point.
    ''' </summary>
    Private Sub TxtCreditCard_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCard.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F7 Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            FrameBank.Visible = True
            CboChequeBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            FrameCreditCard.Visible = True
            ' The same company-code list is tested again after a row is added; both places send
            ' focus to the card-detail box instead of the card picker.
            If (UCase(Trim(compcode)) = "SRRA4") Or (UCase(Trim(compcode)) = "SRRE8") Or (UCase(Trim(compcode)) = "SRRH0") Or (UCase(Trim(compcode)) = "SRRI0") Or (UCase(Trim(compcode)) = "SRRC8") Or (UCase(Trim(compcode)) = "SRR83") Then
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCreditCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCard.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtCreditCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCreditCardAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCreditCardAmt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardAmt.KeyDown
        Dim ACCODE As Double
        Dim DSRSACCODE As Double
        Dim Descode As Double
        Dim RsAcc As SqlDataReader
        Dim stk As String
        Dim StrFlag As String
        Dim strPer As Double
        Dim strPerChg As Double
        Dim StrChgAmt As Double
        If e.KeyCode = Keys.Enter Then
            With LstCreditCard
                ' A picker text without a backtick is rejected before anything else, so every
                ' later step can split on it.
                If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                    MsgBox("Invalid Credit Card Name")
                    Exit Sub
                End If
                stk = ""
                ACCODE = 0
                DSRSACCODE = 0
                Descode = 0
                ' A zero or non-numeric amount adds nothing and shows no message.
                If Val(TxtCreditCardAmt.Text) <> 0 Then
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        ' The code after the backtick becomes the card account, e.g. "ABC`1025"
                        ' gives 1025; "ABC`" or "ABC`0" gives 0 and is refused further down.
                        ACCODE = Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1)))
                    Else
                        stk = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                        RsAcc = SKDATA(stk, MainCon)
                        If RsAcc.Read Then
                            If Not RsAcc.Item("paramlong") Is DBNull.Value Then ACCODE = RsAcc.Item("ParamLong")
                        End If
                        If Val(ACCODE) = 0 Then
                            MsgBox("Please Fill ParamControl Set CreditCard Account Code")
                            TxtCreditCardAmt.Focus()
                            Exit Sub
                        End If
                    End If
                    StrFlag = "R"
                    stk = ""
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        stk = ""
                        ' Looks up the bank row by both the name before the backtick and that
                        ' code; quotes in the name are doubled for the SQL literal.
                        RsAcc = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))) & "", MainCon)
                        ' If several rows match, the last one's commission account, flag and code
                        ' are kept; with no match the flag stays "R" and the others stay empty or
                        ' zero.
                        While RsAcc.Read
                            stk = RsAcc!CommissionAcCode & ""
                            StrFlag = RsAcc!Flag & ""
                            Descode = Val(RsAcc!Code & "")
                        End While
                    End If
                    ' Without a commission account on the bank row, the CREDITCARDCHARGESACCODE
                    ' parameter is used; if that is also zero, nothing is added.
                    If Val(stk) = 0 Then
                        stk = ""
                        stk = SKPARAMCONTROL("CREDITCARDCHARGESACCODE", "ParamLong")
                        If Val(stk) = 0 Then
                            MsgBox("Please Set CREDITCARDCHARGESACCODE in ParamControl")
                            Exit Sub
                        End If
                    End If
                    DSRSACCODE = Val(stk)
                    If Val(ACCODE) = 0 Then
                        MsgBox("Credit Card Account Code Not Valid")
                        TxtCreditCardAmt.Focus()
                        Exit Sub
                    End If

                    ' The row's text is its running number; the value passed to each Add below is
                    ' only initial text, replaced at once by .Text, so the order of these calls
                    ' fixes each value's column.
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboCreditCard.Text)
                    End If
                    ' A positive amount is stored as is with "I"; a negative one is stored as its
                    ' absolute value with "R".
                    If Val(TxtCreditCardAmt.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtCreditCardNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpRecDate.Value, "dd/MMM/yyyy")

                    ' A charge ending in "%" is a rate already included in the amount; otherwise
                    ' the charge box holds a flat charge, stored with a rate of 0.
                    If InStr(Trim(TxtCreditCardCharge.Text), "%") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(Trim(TxtCreditCardCharge.Text), 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))

                        strPer = Val(Trim(Mid(Trim(TxtCreditCardCharge.Text), 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))
                        strPerChg = 0
                        StrChgAmt = 0

                        ' Removes the rate from the total: amount 1100 at "10%" gives 1100 / 1.1 =
                        ' 1000.0, so the charge column gets 1100 - 1000 = 100.00.
                        StrChgAmt = Format(Val(TxtCreditCardAmt.Text) / Val(1 + Val(Val(strPer) / 100)), "0.0")
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtCreditCardAmt.Text) - Val(StrChgAmt), "0.00")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtCreditCardCharge.Text), "0.00")
                    End If

                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(ACCODE)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(DSRSACCODE)
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(StrFlag))
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Descode
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(TxtCardDet.Text)

                    ' Clearing the detail box after the row is built keeps it from being carried
                    ' into the next card row; Coll is called once the row exists.
                    TxtCardDet.Text = ""
                    Call Coll()
                    If (UCase(Trim(compcode)) = "SRRA4") Or (UCase(Trim(compcode)) = "SRRE8") Or (UCase(Trim(compcode)) = "SRRH0") Or (UCase(Trim(compcode)) = "SRRI0") Or (UCase(Trim(compcode)) = "SRRC8") Or (UCase(Trim(compcode)) = "SRR83") Then
                        TxtCardDet.Focus()
                    Else
                        CboCreditCard.Focus()
                    End If
                End If
            End With
        End If
    End Sub
    Private Sub TxtCreditCardAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCardAmt.KeyPress
        ' Lets through only digits, backspace (code 8) and the decimal point.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCreditCardAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCreditCardNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCreditCardNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCreditCardCharge.Focus()
            ' When a charge is already filled in, the charge box's key handler is run directly
            ' with E1 as its argument.
            If Trim(TxtCreditCardCharge.Text) <> "" Then TxtCreditCardCharge_KeyDown(TxtCreditCardCharge, E1)
        End If
    End Sub
    Private Sub TxtCreditCardNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCreditCardCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter here hands focus to the amount box, whose Enter key adds the row.
    ''' </summary>
    Private Sub TxtCreditCardCharge_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardCharge.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCreditCardAmt.Focus()
        End If
    End Sub
    Private Sub TxtCreditCardCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCreditCard_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCreditCard.TextChanged

    End Sub
    Private Sub CboCreditCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtAdvance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' KeyDown and KeyPress are both swallowed, so the advance cannot be typed; double-clicking
    ''' calls FillAdvance.
    ''' </summary>
    Private Sub TxtAdvance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtAdvance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvance.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtAdvance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtAdvance_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.DoubleClick
        Call FillAdvance()
    End Sub

End Class
