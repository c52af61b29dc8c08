Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtBalance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalance.KeyDown
        ' Only Enter builds the collection; every other key goes to the shortcut branch at the
        ' end.
        If e.KeyCode = Keys.Enter Then
            Dim Pcode As Double
            Dim rs As SqlDataReader
            Dim sql As String
            Dim LvAddItem As ListView
            ' Both codes are reset first, so a run that adds no to-be or credit row leaves them at
            ' zero instead of an earlier value. An early exit also leaves them at zero.
            CreditCode = 0
            TOBECode = 0
            ' Round-off must lie strictly between -1 and 1: 0.75 passes, while 1 or -1.2 stops
            ' with a message. Val returns 0 for blank or non-numeric text, so an empty box passes.
            If Val(TxtRoundOff.Text) >= 1 Then
                MsgBox("Round Off Error")
                Exit Sub
            End If
            If Val(TxtRoundOff.Text) <= -1 Then
                MsgBox("Round Off Error")
                Exit Sub
            End If
            ' Order and repair bookings skip the balance check.
            If CboOnlineType.Text = "ORDER BOOKING" Or CboOnlineType.Text = "REPAIR BOOKING" Then
            Else
                ' The difference is formatted to two decimals before it is compared, so
                ' floating-point residue below 0.005 counts as zero. Example: total 1000,
                ' round-off -0.40 and cash 999.60 give 0.00 and continue. With cash 999 the
                ' difference is 0.60, and the handler exits without any message.
                If Val(Format(Val(Val(TxtTotal.Text) + Val(TxtRoundOff.Text)) - (Val(TxtPurTotal.Text) + Val(TxtAdvance.Text) + Val(TxtCreditCard.Text) + Val(TxtToBeBalance.Text) + Val(TxtChitCard.Text) + Val(TxtCheque.Text) + Val(TxtCreditBalance.Text) + Val(TxtDiscount.Text) + Val(TxtCash.Text)), "0.00")) <> 0 Then
                    Exit Sub
                End If
            End If
            ' LvAddItem is the form's own list, so every row added below lands in LstCollection.
            ' Clear removes the columns as well as the items, which is why the columns are added
            ' again on each run.
            LvAddItem = LstCollection
            LvAddItem.Clear()
            ' Row layout: the item text is the 1-based sequence number, followed by subitems for
            ' account code, amount, flag and I/R direction, then three empty placeholders. The
            ' value passed to SubItems.Add is overwritten at once by the Text assignment.
            LvAddItem.Columns.Add("Nos", 35, HorizontalAlignment.Right)
            LvAddItem.Columns.Add("AccountCode", 35, HorizontalAlignment.Right)
            LvAddItem.Columns.Add("Amount", 45, HorizontalAlignment.Right)
            LvAddItem.Columns.Add("Flag", 45, HorizontalAlignment.Right)
            LvAddItem.Columns.Add("RecIss", 75, HorizontalAlignment.Right)
            sql = ""
            Pcode = 0
            ' Cash row: a positive amount is entered as I. A negative amount is stored as its
            ' absolute value with R, so -250 becomes 250, C, R.
            If Val(TxtCash.Text) <> 0 Then
                sql = "select * from paramcontrol where paramcode='CASHCODE'"
                ' Pcode takes ParamLong from the first matching paramcontrol row. A missing row or
                ' a null value leaves it at 0, which aborts the handler below.
                rs = SKDATA(sql, MainCon)
                If rs.Read Then
                    If rs("paramlong") Is System.DBNull.Value = False Then
                        Pcode = rs("ParamLong")
                    End If
                End If
                rs.Close()
                ' Aborting here keeps any rows already added, so the list can be left partly built
                ' until Enter is pressed again.
                If Val(Pcode) = 0 Then
                    MsgBox("Please Fill ParamControl Set Cash Account Code")
                    TxtBalance.Focus()
                    Exit Sub
                End If
                ' Items.Count + 1 numbers the new row from 1, and Items.Count - 1 in the lines
                ' that follow points at that same new row.
                LvAddItem.Items.Add(LvAddItem.Items.Count + 1)
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(0).Text = Val(Pcode)
                If Val(TxtCash.Text) > 0 Then
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCash.Text)
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "C"
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(3).Text = "I"
                Else
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCash.Text) * -1
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "C"
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(3).Text = "R"
                End If
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(4).Text = ""
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(5).Text = ""
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(6).Text = ""
            End If
            ' The discount row is built only for non-booking types and follows the cash sign rule,
            ' with flag LS.
            If Val(TxtDiscount.Text) <> 0 And CboOnlineType.Text <> "ORDER BOOKING" And CboOnlineType.Text <> "REPAIR BOOKING" Then
                Pcode = 0
                sql = "select * from paramcontrol where paramcode='DISCOUNTCODE'"
                rs = SKDATA(sql, MainCon)
                If rs.Read Then
                    If rs("paramlong") Is System.DBNull.Value = False Then
                        Pcode = rs("ParamLong")
                    End If
                End If
                rs.Close()
                If Val(Pcode) = 0 Then
                    MsgBox("Please Fill ParamControl Set Discount Account Code")
                    TxtBalance.Focus()
                    Exit Sub
                End If
                LvAddItem.Items.Add(LvAddItem.Items.Count + 1)
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(0).Text = Val(Pcode)
                If Val(TxtDiscount.Text) > 0 Then
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(1).Text = Val(TxtDiscount.Text)
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "LS"
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(3).Text = "I"
                Else
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(1).Text = Val(TxtDiscount.Text) * -1
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "LS"
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(3).Text = "R"
                End If
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(4).Text = ""
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(5).Text = ""
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(6).Text = ""
            End If
            ' Round-off uses the opposite direction to cash and discount: positive becomes R and
            ' negative becomes I. For example, -0.40 is entered as 0.4, RO, I.
            If Val(TxtRoundOff.Text) <> 0 And CboOnlineType.Text <> "ORDER BOOKING" And CboOnlineType.Text <> "REPAIR BOOKING" Then
                Pcode = 0
                sql = "select * from paramcontrol where paramcode='ROUNDOFFCODE'"
                rs = SKDATA(sql, MainCon)
                If rs.Read Then
                    If rs("paramlong") Is System.DBNull.Value = False Then
                        Pcode = rs("ParamLong")
                    End If
                End If
                rs.Close()
                If Val(Pcode) = 0 Then
                    MsgBox("Please Fill ParamControl Set ROUNDOFFCODE Account Code")
                    TxtBalance.Focus()
                    Exit Sub
                End If
                LvAddItem.Items.Add(LvAddItem.Items.Count + 1)
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(0).Text = Val(Pcode)
                If Val(TxtRoundOff.Text) > 0 Then
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(1).Text = Val(TxtRoundOff.Text)
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "RO"
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(3).Text = "R"
                Else
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(1).Text = Val(TxtRoundOff.Text) * -1
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "RO"
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(3).Text = "I"
                End If
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(4).Text = ""
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(5).Text = ""
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(6).Text = ""
            End If
            ' Pcode is cleared so the round-off account cannot carry over into the to-be row.
            Pcode = 0
            If Val(TxtToBeBalance.Text) <> 0 And CboOnlineType.Text <> "ORDER BOOKING" And CboOnlineType.Text <> "REPAIR BOOKING" Then
                ' For dealer return, branch issue and melting, the account is the customer code
                ' typed in TxtCusCode rather than a paramcontrol entry. A zero code asks the user
                ' to pick a name and moves focus to TxtName.
                If CboOnlineType.Text = "DEALER RETURN" Or CboOnlineType.Text = "BRANCH ISSUE" Or CboOnlineType.Text = "MELTING" Then
                    Pcode = Val(TxtCusCode.Text)
                    If Val(Pcode) = 0 Then
                        ' The shared message fields are filled before the modal FrmMsgBox is
                        ' shown.
                        MsgMessage = "Please Select Name"
                        MsgTitle = "J.Doe"
                        MsgShow = "1"
                        FrmMsgBox.ShowDialog()
                        TxtName.Focus()
                        Exit Sub
                    End If
                Else
                    sql = "select * from paramcontrol where paramcode='TOBEACCODE'"
                    rs = SKDATA(sql, MainCon)
                    If rs.Read Then
                        If rs("paramlong") Is System.DBNull.Value = False Then
                            Pcode = rs("ParamLong")
                        End If
                    End If
                    rs.Close()
                    If Val(Pcode) = 0 Then
                        MsgMessage = "Please Fill ParamControl Set TOBE Account Code"
                        MsgTitle = "J.Doe"
                        MsgShow = "1"
                        FrmMsgBox.ShowDialog()
                        TxtBalance.Focus()
                        Exit Sub
                    End If
                End If
                LvAddItem.Items.Add(LvAddItem.Items.Count + 1)
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(0).Text = Val(Pcode)
                ' TOBECode keeps the account used on this row so that later steps can use it after
                ' the handler finishes.
                TOBECode = Val(Pcode)
                If Val(TxtToBeBalance.Text) > 0 Then
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(1).Text = Val(TxtToBeBalance.Text)
                    ' The flag depends on the transaction type: OTHER ISSUE gives GI, BRANCH ISSUE
                    ' gives BI, MELTING gives GM, DEALER RETURN gives GR, and any other type gives
                    ' TB. Direction follows the cash sign rule.
                    If CboOnlineType.Text = "OTHER ISSUE" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "GI"
                    ElseIf CboOnlineType.Text = "BRANCH ISSUE" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "BI"
                    ElseIf CboOnlineType.Text = "MELTING" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "GM"
                    ElseIf CboOnlineType.Text = "DEALER RETURN" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "GR"
                    Else
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "TB"
                    End If
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(3).Text = "I"
                Else
                    ' A negative to-be balance is stored as its absolute value, and the direction
                    ' becomes R.
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(1).Text = Val(TxtToBeBalance.Text) * -1
                    If CboOnlineType.Text = "OTHER ISSUE" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "GI"
                    ElseIf CboOnlineType.Text = "BRANCH ISSUE" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "BI"
                    ElseIf CboOnlineType.Text = "MELTING" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "GM"
                    ElseIf CboOnlineType.Text = "DEALER RETURN" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "GR"
                    Else
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "TB"
                    End If
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(3).Text = "R"
                End If
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(4).Text = ""
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(5).Text = ""
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(6).Text = ""
            End If
            Pcode = 0
            ' The credit row mirrors the to-be row, with CR as the fallback flag and the account
            ' saved in CreditCode.
            If Val(TxtCreditBalance.Text) <> 0 And CboOnlineType.Text <> "ORDER BOOKING" And CboOnlineType.Text <> "REPAIR BOOKING" Then
                If CboOnlineType.Text = "DEALER RETURN" Or CboOnlineType.Text = "BRANCH ISSUE" Or CboOnlineType.Text = "MELTING" Then
                    Pcode = Val(TxtCusCode.Text)
                    If Val(Pcode) = 0 Then
                        MsgMessage = "Please Select Name"
                        MsgTitle = "J.Doe"
                        MsgShow = "1"
                        FrmMsgBox.ShowDialog()
                        TxtName.Focus()
                        Exit Sub
                    End If
                Else
                    ' For types outside the three customer-based ones, the credit account comes
                    ' from paramcontrol under CREDITCODE.
                    sql = "select * from paramcontrol where paramcode='CREDITCODE'"
                    rs = SKDATA(sql, MainCon)
                    If rs.Read Then
                        If rs("paramlong") Is System.DBNull.Value = False Then
                            Pcode = rs("ParamLong")
                        End If
                    End If
                    rs.Close()
                    If Val(Pcode) = 0 Then
                        MsgMessage = "Please Fill ParamControl Set CREDIT Account Code"
                        MsgTitle = "J.Doe"
                        MsgShow = "1"
                        FrmMsgBox.ShowDialog()
                        TxtBalance.Focus()
                        Exit Sub
                    End If
                End If
                LvAddItem.Items.Add(LvAddItem.Items.Count + 1)
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(0).Text = Val(Pcode)
                CreditCode = Val(Pcode)
                If Val(TxtCreditBalance.Text) > 0 Then
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditBalance.Text)
                    If CboOnlineType.Text = "OTHER ISSUE" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "GI"
                    ElseIf CboOnlineType.Text = "BRANCH ISSUE" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "BI"
                    ElseIf CboOnlineType.Text = "MELTING" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "GM"
                    ElseIf CboOnlineType.Text = "DEALER RETURN" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "GR"
                    Else
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "CR"
                    End If
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(3).Text = "I"
                Else
                    ' A negative credit balance is stored as its absolute value with direction R;
                    ' the flag choice is the same as for a positive amount.
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditBalance.Text) * -1
                    If CboOnlineType.Text = "OTHER ISSUE" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "GI"
                    ElseIf CboOnlineType.Text = "BRANCH ISSUE" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "BI"
                    ElseIf CboOnlineType.Text = "MELTING" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "GM"
                    ElseIf CboOnlineType.Text = "DEALER RETURN" Then
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "GR"
                    Else
                        LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(2).Text = "CR"
                    End If
                    LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(3).Text = "R"
                End If
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(4).Text = ""
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(5).Text = ""
                LvAddItem.Items(LvAddItem.Items.Count - 1).SubItems.Add(6).Text = ""
            End If
            Pcode = 0
            ' Only the local alias is released; LstCollection keeps the rows that were built.
            LvAddItem = Nothing
            ' The next step runs directly as the customer-code key handler, receiving TxtCusCode
            ' as sender and the form's E1 value as its key arguments.
            Call TxtCusCode_KeyDown(TxtCusCode, E1)
        Else
            ' Function-key shortcuts: F7 goes to cash, F6 to discount, F5 to to-be balance, F4 to
            ' credit balance, F3 to the bank list and F1 to chit card.
            If e.KeyCode = Keys.F7 Then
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
                ' The credit-card frame has to be made visible before its combo box can take
                ' focus.
                FrameCreditCard.Visible = True
                CboCreditCard.Focus()
            ElseIf e.KeyCode = Keys.F1 Then
                TxtChitCard.Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape hides the final payment frame without building anything.
                FrameFinal.Visible = False
            Else
                ' Any other key is marked handled, so no further processing of it takes place.
                e.Handled = True
            End If
        End If
    End Sub
End Class
