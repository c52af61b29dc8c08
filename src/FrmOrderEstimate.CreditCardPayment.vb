' Handles the credit-card payment panel of the order estimate form. The card number and charge
' boxes pass focus on Enter until the amount box is reached, and Enter there checks the chosen
' card and appends a row to LstCreditCard. The combo entry is split at a backtick into a bank name
' and an account code. The bank's commission account and flag are read from BankMaster, with a
' ParamControl fallback, and the row records the amount, its direction, the charge and both
' account codes. Other handlers move focus on function keys from the credit balance box, and both
' grids call Fills when they lose focus.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtCreditCardAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardAmt.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            With LstCreditCard
                ' The combo text must have the form name`code; without a backtick nothing is
                ' added, so the name and account code below can be split at that character.
                If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                    MsgBox("Invalid Credit Card Name")
                    Exit Sub
                Else
                    Dim PACCODE As String = ""
                    Dim CreditCardCode As Double = 0
                    Dim ccccode As Double = 0
                    ' A zero or non-numeric amount adds nothing and shows no message; Val reads
                    ' only the leading number, so 12abc counts as 12.
                    If Val(TxtCreditCardAmt.Text) <> 0 Then
                        If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                            ' The card's account code is the number after the backtick, e.g.
                            ' CardBank`1205 gives 1205.
                            CreditCardCode = Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1)))
                        Else
                            PACCODE = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                            Dim CREDITCARDDR As SqlDataReader
                            CREDITCARDDR = SKDATA(PACCODE, MainCon)
                            If CREDITCARDDR.Read Then
                                If Not CREDITCARDDR("paramlong") Is DBNull.Value Then
                                    CreditCardCode = CREDITCARDDR!ParamLong
                                End If
                            End If
                            If Val(CreditCardCode) = 0 Then
                                MsgBox("Please Fill ParamControl Set CreditCard Account Code")
                                TxtCreditCardAmt.Focus()
                                Exit Sub
                            End If
                        End If
                        ' Flag stays R when no BankMaster row matches the selected card.
                        Dim Flag As String
                        Flag = "R"
                        PACCODE = ""
                        If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                            PACCODE = ""
                            Dim CREDITCARDDR As SqlDataReader
                            ' Looks up the bank by the name before the backtick, with single
                            ' quotes doubled for the SQL literal, and by the account code after
                            ' it; if several rows match, the loop keeps the commission account and
                            ' flag of the last row read.
                            CREDITCARDDR = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))) & "", MainCon)
                            While CREDITCARDDR.Read
                                PACCODE = CREDITCARDDR!CommissionAcCode & ""
                                Flag = CREDITCARDDR!Flag & ""
                            End While
                        End If
                        ' An empty or zero commission account falls back to the
                        ' CREDITCARDCHARGESACCODE parameter, and the entry is refused when that
                        ' parameter is also unset.
                        If Val(PACCODE) = 0 Then
                            PACCODE = ""
                            PACCODE = SKPARAMCONTROL("CREDITCARDCHARGESACCODE", "ParamLong")
                            If Val(PACCODE) = 0 Then
                                MsgBox("Please Set CREDITCARDCHARGESACCODE in ParamControl")
                                Exit Sub
                            End If
                        End If
                        ccccode = Val(PACCODE)
                        If Val(CreditCardCode) = 0 Then MsgBox("Credit Card Account Code Not Valid") : TxtCreditCardAmt.Focus() : Exit Sub
                        ' The new row is numbered one past the current count. Its subitems follow
                        ' in a fixed order: name, amount, direction, card number, bill date,
                        ' charge rate, charge amount, card account, commission account and flag.
                        .Items.Add(.Items.Count + 1)
                        If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1))
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboCreditCard.Text)
                        End If
                        ' The amount is stored without its sign, and the sign goes into the
                        ' direction column: 500 gives 500 and I, while -500 gives 500 and R.
                        If Val(TxtCreditCardAmt.Text) > 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text)
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = (Val(TxtCreditCardAmt.Text) * -1)
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                        End If

                        .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtCreditCardNo.Text)
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                        ' A charge containing % is a rate on the amount: amount 1000 with 2%
                        ' stores 2 and 20.00. A plain figure such as 15 stores rate 0 and charge
                        ' 15.00. The rate is applied to the signed amount, so -1000 at 2% stores
                        ' -20.00.
                        If InStr(Trim(TxtCreditCardCharge.Text), "%") > 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(Trim(TxtCreditCardCharge.Text), 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))
                            .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(Val(TxtCreditCardAmt.Text) * Val(Trim(Mid(Trim(TxtCreditCardCharge.Text), 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))) / 100, "0.00")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                            .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtCreditCardCharge.Text), "0.00")
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(CreditCardCode)
                        .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(ccccode)
                        ' The flag is stored trimmed and upper-cased whether it came from
                        ' BankMaster or from the R default.
                        .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(Flag))
                        Call Coll()
                        ' Focus returns to the card combo so another card line can be entered; the
                        ' amount, number and charge boxes keep their text.
                        CboCreditCard.Focus()
                    End If
                End If
            End With
        End If
    End Sub
    Private Sub TxtCreditCardAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCardAmt.KeyPress
        ' Only digits, backspace (character 8) and the decimal point get through; a minus sign,
        ' letters and other symbols are swallowed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCreditCardAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Leave
        ' The handlers here pass 1 to BackColorSk when a box gains focus and 0 when it loses
        ' focus.
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCreditCardNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCreditCardNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardNo.KeyDown
        ' Enter moves focus from card number to charge to amount, where Enter adds the row.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then TxtCreditCardCharge.Focus()
    End Sub
    Private Sub TxtCreditCardNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCreditCardCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCreditCardCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardCharge.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then TxtCreditCardAmt.Focus()
    End Sub
    Private Sub TxtCreditCardCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Reuses the RadioShow click handler and passes the radio button as sender, as though that
        ' button had been clicked.
        RadioShow_Click(RadioShow, e)
    End Sub
    Private Sub TxtCreditBalance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditBalance.Enter
        Call BackColorSk(TxtCreditBalance, 1)
    End Sub
    Private Sub TxtCreditBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditBalance.KeyDown
        ' Function keys jump between payment fields: F7 and Enter go to TxtCash, F6 to
        ' TxtDiscount, F5 to TxtToBeBalance, F4 stays in this box and F3 goes to CboBank. F2 and
        ' F1 also make the card and chit panels visible before focusing them. Escape hides
        ' FrameFinal, and any other key is marked handled.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtCash.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F7 Then
            TxtCash.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F6 Then
            TxtDiscount.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F5 Then
            TxtToBeBalance.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F4 Then
            TxtCreditBalance.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F3 Then
            CboBank.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F2 Then
            FrameCreditCard.Visible = True
            CboCreditCard.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F1 Then
            FrameChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Escape Then
            FrameFinal.Visible = False
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCreditBalance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditBalance.Leave
        Call BackColorSk(TxtCreditBalance, 0)
    End Sub
    Private Sub MsfPU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfPU.Leave
        ' Leaving either MsfPU or MsfSR runs the same Fills call.
        Call Fills()
    End Sub
    Private Sub MsfSR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSR.Leave
        Call Fills()
    End Sub
    Private Sub TxtStaffName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Enter
        Call BackColorSk(sender, 1)
    End Sub
End Class
