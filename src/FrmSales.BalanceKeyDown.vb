' Turns the tenders on the sales form's final-payment panel into ledger rows when Enter is pressed
' in the balance field. The handler first checks that the round-off lies strictly between -1 and 1
' and that the tenders cover the bill. It then rebuilds LstCollection with one row per non-zero
' tender. Each row's account code comes from a paramcontrol lookup or from the selected customer.
' Other keys move focus between the tender fields and frames, so the operator can reach each
' payment mode from the keyboard.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form
    Private Sub TxtBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalance.KeyDown
        Dim St As String
        Dim R As SqlDataReader
        Dim InAc As Double
        If e.KeyCode = Keys.Enter Then
            ' Both codes are cleared first so a value left from an earlier Enter press cannot
            ' survive when this pass adds no To-Be or credit row; they are only set again when
            ' those rows are added.
            CreditCode = 0
            TOBECode = 0
            ' The round-off must lie strictly between -1 and 1: 0.5 or -0.99 passes, while 1 or -1
            ' stops here before anything is built.
            If Val(TxtRoundOff.Text) >= 1 Then
                MsgBox("Round Off Error")
                Exit Sub
            ElseIf Val(TxtRoundOff.Text) <= -1 Then
                MsgBox("Round Off Error")
                Exit Sub
            End If

            ' Order and repair bookings skip the balance check, so an advance that does not match
            ' the bill total still lets the rows be built.
            If CboOnlineType.Text = "ORDER BOOKING" Or CboOnlineType.Text = "REPAIR BOOKING" Then

            Else
                ' The bill total plus round-off, less every tender, is formatted to two decimals
                ' before comparing with zero, so tiny floating-point leftovers are ignored. For
                ' example, a total of 1000, a round-off of 0.40 and cash of 1000.40 give 0.00 and
                ' continue. Cash of 1000 leaves 0.40 and returns silently, with no message.
                If Val(Format(Val(Val(TxtTotal.Text) + Val(TxtRoundOff.Text)) - (Val(TxtPurTotal.Text) + Val(TxtAdvance.Text) + Val(TxtCreditCard.Text) + Val(TxtToBeBalance.Text) + Val(TxtChitCard.Text) + Val(TxtChitDiscount.Text) + Val(TxtCheque.Text) + Val(TxtCreditBalance.Text) + Val(TxtDiscount.Text) + Val(TxtCash.Text)), "0.00")) <> 0 Then

                    Exit Sub

                End If
            End If

            With LstCollection
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("AccountCode", 35, HorizontalAlignment.Right)
                .Columns.Add("Amount", 45, HorizontalAlignment.Right)
                .Columns.Add("Flag", 45, HorizontalAlignment.Right)
                .Columns.Add("RecIss", 75, HorizontalAlignment.Right)
                St = ""
                ' InAc starts at zero so the zero test after each lookup fails when the setting is
                ' missing or null.
                InAc = 0

                If Val(TxtCash.Text) <> 0 Then
                    St = "select * from paramcontrol where paramcode='CASHCODE'"
                    ' SKDATA runs the query on MainCon, and only the first row's paramlong is
                    ' read. A missing row or a null value leaves InAc at zero, which triggers the
                    ' message below.
                    R = SKDATA(St, MainCon)
                    If R.Read = True Then
                        If Not R("paramlong") Is DBNull.Value Then InAc = R("ParamLong")
                    End If
                    If Val(InAc) = 0 Then
                        MsgBox("Please Fill ParamControl Set Cash Account Code")
                        TxtBalance.Focus()
                        ' Exiting here, or at any later lookup failure, keeps whatever rows were
                        ' already added to LstCollection until the next Enter press clears them.
                        Exit Sub
                    End If

                    ' The item text is the running serial number, Count + 1, so rows are numbered
                    ' 1, 2, 3 in the order the tender blocks below run.
                    .Items.Add((.Items.Count + 1))
                    ' Add(0) creates the subitem with text "0", which is replaced at once by the
                    ' account code; the argument only seeds the initial text.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(InAc)
                    ' The stored amount is always positive, and the sign moves into the last flag.
                    ' Cash of 250 gives 250 with "I", while cash of -250 gives 250 with "R".
                    If Val(TxtCash.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCash.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "C"
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCash.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "C"
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                End If

                If Val(TxtChitDiscount.Text) <> 0 Then
                    ' InAc is reset before every lookup so an account code found for an earlier
                    ' tender cannot pass this block's zero check.
                    InAc = 0
                    St = "select * from paramcontrol where paramcode='CHITDISCOUNTCODE'"
                    R = SKDATA(St, MainCon)
                    If R.Read = True Then
                        If Not R("paramlong") Is DBNull.Value Then InAc = R("ParamLong")
                    End If
                    If Val(InAc) = 0 Then
                        MsgBox("Please Fill ParamControl Set CHIT DISCOUNT Account Code")
                        TxtBalance.Focus()
                        Exit Sub
                    End If

                    .Items.Add((.Items.Count + 1))
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(InAc)
                    If Val(TxtChitDiscount.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChitDiscount.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "CHD"
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChitDiscount.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "CHD"
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                End If

                ' Discount, round-off, To-Be and credit rows are skipped for order and repair
                ' bookings, but cash and chit-discount rows are still added for them.
                If Val(TxtDiscount.Text) <> 0 And CboOnlineType.Text <> "ORDER BOOKING" And CboOnlineType.Text <> "REPAIR BOOKING" Then
                    InAc = 0
                    St = "select * from paramcontrol where paramcode='DISCOUNTCODE'"
                    R = SKDATA(St, MainCon)
                    If R.Read = True Then
                        If Not R("paramlong") Is DBNull.Value Then InAc = R("ParamLong")
                    End If
                    If Val(InAc) = 0 Then
                        MsgBox("Please Fill ParamControl Set Discount Account Code")
                        TxtBalance.Focus()
                        Exit Sub
                    End If

                    .Items.Add((.Items.Count + 1))
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(InAc)
                    If Val(TxtDiscount.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtDiscount.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "LS"
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtDiscount.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "LS"
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                End If
                If Val(TxtRoundOff.Text) <> 0 And CboOnlineType.Text <> "ORDER BOOKING" And CboOnlineType.Text <> "REPAIR BOOKING" Then
                    InAc = 0
                    St = "select * from paramcontrol where paramcode='ROUNDOFFCODE'"
                    R = SKDATA(St, MainCon)
                    If R.Read = True Then
                        If Not R("paramlong") Is DBNull.Value Then InAc = R("ParamLong")
                    End If
                    If Val(InAc) = 0 Then
                        MsgBox("Please Fill ParamControl Set ROUNDOFFCODE Account Code")
                        TxtBalance.Focus()
                        Exit Sub
                    End If

                    .Items.Add((.Items.Count + 1))
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(InAc)
                    ' Round-off uses the opposite sign mapping from the other tenders. A round-off
                    ' of 0.30 is recorded as 0.30 with "R", while -0.30 becomes 0.30 with "I".
                    If Val(TxtRoundOff.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtRoundOff.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "RO"
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "R"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtRoundOff.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "RO"
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                End If
                InAc = 0

                If Val(TxtToBeBalance.Text) <> 0 And CboOnlineType.Text <> "ORDER BOOKING" And CboOnlineType.Text <> "REPAIR BOOKING" Then

                    ' For dealer returns, branch issues and melting, the To-Be amount is posted to
                    ' the selected customer's own code from TxtCusCode, so a name must be chosen.
                    ' Every other type uses the TOBEACCODE setting.
                    If CboOnlineType.Text = "DEALER RETURN" Or CboOnlineType.Text = "BRANCH ISSUE" Or CboOnlineType.Text = "MELTING" Then
                        InAc = Val(TxtCusCode.Text)
                        If Val(InAc) = 0 Then
                            ' The message text, title and show flag are assigned before FrmMsgBox
                            ' is shown modally, and focus then returns to the salutation box so a
                            ' name can be picked.
                            MsgMessage = "Please Select Name"
                            MsgTitle = "M.Kannan"
                            MsgShow = "1"
                            FrmMsgBox.ShowDialog()
                            CboSalutation.Focus()
                            Exit Sub
                        End If
                    Else
                        St = "select * from paramcontrol where paramcode='TOBEACCODE'"
                        R = SKDATA(St, MainCon)
                        If R.Read = True Then
                            If Not R("paramlong") Is DBNull.Value Then InAc = R("ParamLong")
                        End If
                        If Val(InAc) = 0 Then
                            MsgMessage = "Please Fill ParamControl Set TOBE Account Code"
                            MsgTitle = "M.Kannan"
                            MsgShow = "1"
                            FrmMsgBox.ShowDialog()
                            TxtBalance.Focus()
                            Exit Sub
                        End If
                    End If
                    .Items.Add((.Items.Count + 1))
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(InAc)
                    ' TOBECode keeps the account used for this row for use outside this handler;
                    ' it stays zero when no To-Be row is added.
                    TOBECode = Val(InAc)

                    If Val(TxtToBeBalance.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtToBeBalance.Text)
                        ' The flag follows the transaction type: GI, BI, GM and GR for the four
                        ' listed types, and TB otherwise. Other issues still take their account
                        ' from TOBEACCODE, but they are flagged GI.
                        If CboOnlineType.Text = "OTHER ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GI"
                        ElseIf CboOnlineType.Text = "BRANCH ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "BI"

                        ElseIf CboOnlineType.Text = "MELTING" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GM"
                        ElseIf CboOnlineType.Text = "DEALER RETURN" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GR"

                        Else
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "TB"
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtToBeBalance.Text) * -1
                        If CboOnlineType.Text = "OTHER ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GI"

                        ElseIf CboOnlineType.Text = "BRANCH ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "BI"
                        ElseIf CboOnlineType.Text = "MELTING" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GM"
                        ElseIf CboOnlineType.Text = "DEALER RETURN" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GR"
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "TB"
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                End If
                InAc = 0
                If Val(TxtCreditBalance.Text) <> 0 And CboOnlineType.Text <> "ORDER BOOKING" And CboOnlineType.Text <> "REPAIR BOOKING" Then
                    ' Credit goes to the customer's code for the same three types, and also
                    ' whenever ChkLedger is checked. Otherwise the CREDITCODE setting is used.
                    If CboOnlineType.Text = "DEALER RETURN" Or CboOnlineType.Text = "BRANCH ISSUE" Or CboOnlineType.Text = "MELTING" Or ChkLedger.Checked = True Then
                        InAc = Val(TxtCusCode.Text)
                        If Val(InAc) = 0 Then
                            MsgMessage = "Please Select Name"
                            MsgTitle = "M.Kannan"
                            MsgShow = "1"
                            FrmMsgBox.ShowDialog()
                            CboSalutation.Focus()
                            Exit Sub
                        End If
                    Else
                        St = "select * from paramcontrol where paramcode='CREDITCODE'"
                        R = SKDATA(St, MainCon)
                        If R.Read = True Then
                            If Not R("paramlong") Is DBNull.Value Then InAc = R("ParamLong")
                        End If
                        If Val(InAc) = 0 Then
                            MsgMessage = "Please Fill ParamControl Set CREDIT Account Code"
                            MsgTitle = "M.Kannan"
                            MsgShow = "1"
                            FrmMsgBox.ShowDialog()
                            TxtBalance.Focus()
                            Exit Sub
                        End If
                    End If
                    .Items.Add((.Items.Count + 1))
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(InAc)
                    ' CreditCode records the account chosen for the credit row, whether it is the
                    ' customer's code or the configured one.
                    CreditCode = Val(InAc)
                    If Val(TxtCreditBalance.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditBalance.Text)
                        If CboOnlineType.Text = "OTHER ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GI"
                        ElseIf CboOnlineType.Text = "BRANCH ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "BI"
                        ElseIf CboOnlineType.Text = "MELTING" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GM"
                        ElseIf CboOnlineType.Text = "DEALER RETURN" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GR"
                        Else
                            ' Apart from the four listed types, which share the To-Be flags,
                            ' credit rows are flagged CR.
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "CR"
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditBalance.Text) * -1
                        If CboOnlineType.Text = "OTHER ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GI"
                        ElseIf CboOnlineType.Text = "BRANCH ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "BI"
                        ElseIf CboOnlineType.Text = "MELTING" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GM"
                        ElseIf CboOnlineType.Text = "DEALER RETURN" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GR"
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "CR"
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                End If
                InAc = 0

            End With

            ' The customer-code key handler runs once the rows are built, passing E1 as its key
            ' arguments. Focus then goes to TxtCo when the customer frame is showing, and to the
            ' save button otherwise.
            TxtCusCode_KeyDown(TxtCusCode, E1)

            If FrameCustomer.Visible = True Then
                TxtCo.Focus()
            Else
                cmdSave.Focus()
            End If

        Else
            ' Keys other than Enter act as shortcuts: F7 cash, F6 discount, F5 To-Be, F4 credit
            ' and F1 chit card each move focus to their own field.
            If e.KeyCode = Keys.F7 Then
                TxtCash.Focus()
            ElseIf e.KeyCode = Keys.F6 Then
                TxtDiscount.Focus()
            ElseIf e.KeyCode = Keys.F5 Then
                TxtToBeBalance.Focus()
            ElseIf e.KeyCode = Keys.F4 Then
                TxtCreditBalance.Focus()
            ElseIf e.KeyCode = Keys.F3 Then
                ' F3 and F2 first make the bank or card frame visible, so the control inside it
                ' can take focus.
                FrameBank.Visible = True
                CboChequeBank.Focus()
            ElseIf e.KeyCode = Keys.F2 Then
                FrameCreditCard.Visible = True
                ' For the listed company codes, compared trimmed and upper-cased, F2 lands on the
                ' card-details text box instead of the card-type combo.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                    TxtCardDet.Focus()
                Else
                    CboCreditCard.Focus()
                End If
            ElseIf e.KeyCode = Keys.F1 Then
                TxtChitCard.Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape hides the final frame without changing any of the amounts already
                ' entered.
                FrameFinal.Visible = False
            ElseIf e.KeyCode = Keys.P Then
                TxtPrivilegeID.Focus()
                ' P moves to the privilege ID field and marks the key handled.
                e.Handled = True
            Else
                ' Every key without a shortcut is marked handled as well.
                e.Handled = True
            End If
        End If
    End Sub

End Class
