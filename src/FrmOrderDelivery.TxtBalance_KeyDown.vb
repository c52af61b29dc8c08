' Handles keys pressed in the balance box of the delivery form and, on Enter, turns the settlement
' amounts into a list of account postings. It checks that the round-off is under one either way.
' Except for order and repair bookings, it also checks that the tendered amounts add up to the
' total. Then it rebuilds LstCollection with one row per nonzero cash, chit-discount, discount,
' round-off, to-be and credit amount, each with its account code from the paramcontrol table read
' through SKDATA on MainCon. Any missing code stops the build. Once all rows are in, it records
' TOBECode and CreditCode and passes on to TxtCusCode_KeyDown.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter builds the posting list; function keys, Escape and P act as shortcuts to other fields
    ''' and frames.
    ''' </summary>
    Private Sub TxtBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalance.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim VCheck As Double, DRSS As SqlDataReader, sql As String
            ' Cleared first so that a run which skips the to-be or credit rows, or exits early,
            ' does not leave codes from an earlier Enter in these form-level values.
            CreditCode = 0 : TOBECode = 0
            ' The round-off must lie strictly between -1 and 1: 0.75 passes, while 1 or -1.2 shows
            ' the message and stops before the list is touched.
            If Val(TxtRoundOff.Text) >= 1 Then MsgBox("Round Off Error") : Exit Sub
            If Val(TxtRoundOff.Text) <= -1 Then MsgBox("Round Off Error") : Exit Sub
            ' The empty Then branch means order and repair bookings skip the balance check and go
            ' straight to building rows.
            If CboOnlineType.Text = "ORDER BOOKING" Or CboOnlineType.Text = "REPAIR BOOKING" Then
            Else
                ' Computes Total + RoundOff minus every tender field, rounded to two decimals by
                ' Format so that small floating-point leftovers count as zero. Example: total
                ' 1000, round-off 0.40, cash 600, card 400, discount 0.40 gives 1000.40 - 1000.40
                ' = 0 and carries on; with cash 599 the difference is 1.00, so control jumps to
                ' JUMP with no list and no message. Purchase, advance, card, cheque and chit card
                ' amounts count in this sum but get no row below.
                If Val(Format(Val(Val(TxtTotal.Text) + Val(TxtRoundOff.Text)) - (Val(TxtPurTotal.Text) + Val(TxtAdvance.Text) + Val(TxtCreditCard.Text) + Val(TxtToBeBalance.Text) + Val(TxtChitCard.Text) + Val(TxtChitDiscount.Text) + Val(TxtCheque.Text) + Val(TxtCreditBalance.Text) + Val(TxtDiscount.Text) + Val(TxtCash.Text)), "0.00")) <> 0 Then GoTo JUMP
            End If
            ' ListView.Clear removes columns as well as items, so the five columns are added again
            ' on every Enter.
            With LstCollection
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("AccountCode", 35, HorizontalAlignment.Right)
                .Columns.Add("Amount", 45, HorizontalAlignment.Right)
                .Columns.Add("Flag", 45, HorizontalAlignment.Right)
                .Columns.Add("RecIss", 75, HorizontalAlignment.Right)
                sql = "" : VCheck = 0
                ' Val returns a Double that VB treats as True when nonzero, so a negative cash
                ' amount also enters this block.
                If Val(TxtCash.Text) Then
                    sql = "select * from paramcontrol where paramcode='CASHCODE'"
                    DRSS = SKDATA(sql, MainCon)
                    If DRSS.Read Then
                        ' A NULL ParamLong leaves VCheck at 0, which the next check treats the
                        ' same as a missing paramcontrol row.
                        If DRSS.Item("paramlong") Is DBNull.Value = False Then VCheck = DRSS.Item("ParamLong")
                    End If
                    ' Exits here and below return before TxtCusCode_KeyDown runs, and leave in the
                    ' list any rows already added.
                    If Val(VCheck) = 0 Then MsgBox("Please Fill ParamControl Set Cash Account Code") : TxtBalance.Focus() : Exit Sub
                    ' The row text is a running serial (1, 2, 3...). SubItems.Add returns the new
                    ' subitem, so each value passed to Add is only a placeholder that the .Text
                    ' assignment overwrites.
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(VCheck)
                    ' The sign picks the direction and the stored amount is always positive: cash
                    ' 500 gives 500 with "I", cash -200 gives 200 with "R".
                    If Val(TxtCash.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCash.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "C"
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCash.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "C"
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "R"
                    End If
                    ' Three blank trailing subitems give each row the same layout as every other
                    ' row the method builds.
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                End If
                ' Like cash, any nonzero chit discount, positive or negative, adds a row, here
                ' flagged "CHD" and with the same sign-to-direction rule.
                If Val(TxtChitDiscount.Text) Then
                    sql = "select * from paramcontrol where paramcode='CHITDISCOUNTCODE'" : VCheck = 0

                    DRSS = SKDATA(sql, MainCon)
                    If DRSS.Read Then
                        If DRSS.Item("paramlong") Is DBNull.Value = False Then VCheck = DRSS.Item("ParamLong")
                    End If
                    If Val(VCheck) = 0 Then MsgBox("Please Fill ParamControl Set CHIT DISCOUNT Account Code") : TxtBalance.Focus() : Exit Sub
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(VCheck)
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
                ' Unlike cash and chit discount, the discount row is left out for order and repair
                ' bookings; its flag is "LS".
                If Val(TxtDiscount.Text) <> 0 And CboOnlineType.Text <> "ORDER BOOKING" And CboOnlineType.Text <> "REPAIR BOOKING" Then
                    sql = "select * from paramcontrol where paramcode='DISCOUNTCODE'" : VCheck = 0

                    DRSS = SKDATA(sql, MainCon)
                    If DRSS.Read Then
                        If DRSS.Item("paramlong") Is DBNull.Value = False Then VCheck = DRSS.Item("ParamLong")
                    End If
                    If Val(VCheck) = 0 Then MsgBox("Please Fill ParamControl Set Discount Account Code") : TxtBalance.Focus() : Exit Sub
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(VCheck)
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
                    sql = "select * from paramcontrol where paramcode='ROUNDOFFCODE'" : VCheck = 0
                    DRSS = SKDATA(sql, MainCon)
                    If DRSS.Read Then
                        If DRSS.Item("paramlong") Is DBNull.Value = False Then VCheck = DRSS.Item("ParamLong")
                    End If
                    If Val(VCheck) = 0 Then MsgBox("Please Fill ParamControl Set ROUNDOFFCODE Account Code") : TxtBalance.Focus() : Exit Sub
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(VCheck)


                    ' Round-off reverses the direction rule used by the other rows: a positive
                    ' round-off such as 0.40 is stored as 0.4 with "R", and -0.30 as 0.3 with "I".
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
                ' Reset so that the to-be row cannot pick up the round-off account code when
                ' neither lookup below sets VCheck.
                VCheck = 0
                If Val(TxtToBeBalance.Text) <> 0 And CboOnlineType.Text <> "ORDER BOOKING" And CboOnlineType.Text <> "REPAIR BOOKING" Then
                    ' For these three types the account is the customer code in TxtCusCode rather
                    ' than a paramcontrol setting. OTHER ISSUE still takes the paramcontrol path,
                    ' although it gets its own flag below.
                    If CboOnlineType.Text = "DEALER RETURN" Or CboOnlineType.Text = "BRANCH ISSUE" Or CboOnlineType.Text = "MELTING" Then
                        VCheck = Val(TxtCusCode.Text)
                        If Val(VCheck) = 0 Then
                            MsgMessage = "Please Select Name"
                            MsgTitle = "J.Doe"
                            MsgShow = "1"
                            ' FrmMsgBox shows the message, title and mode placed in the shared
                            ' MsgMessage, MsgTitle and MsgShow values, so these must be set before
                            ' ShowDialog.
                            FrmMsgBox.ShowDialog()
                            TxtName.Focus() : Exit Sub
                        End If
                    Else
                        sql = "select * from paramcontrol where paramcode='TOBEACCODE'"
                        DRSS = SKDATA(sql, MainCon)
                        If DRSS.Read Then
                            If DRSS.Item("paramlong") Is DBNull.Value = False Then VCheck = DRSS.Item("ParamLong")
                        End If
                        If Val(VCheck) = 0 Then
                            MsgMessage = "Please Fill ParamControl Set TOBE Account Code"
                            MsgTitle = "J.Doe"
                            MsgShow = "1"
                            FrmMsgBox.ShowDialog()
                            TxtBalance.Focus() : Exit Sub
                        End If
                    End If
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(VCheck)
                    ' The to-be account code is kept in form-level state after the row is added.
                    TOBECode = Val(VCheck)
                    If Val(TxtToBeBalance.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtToBeBalance.Text)
                        ' The flag depends on the type: OTHER ISSUE gives "GI", BRANCH ISSUE "BI",
                        ' MELTING "GM", DEALER RETURN "GR", and any other type "TB". The same
                        ' choice is repeated in the negative branch, which differs only in the
                        ' amount sign and the "R" direction.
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
                ' Reset for the same reason as before the to-be block, so the credit row cannot
                ' inherit the to-be code.
                VCheck = 0
                If Val(TxtCreditBalance.Text) <> 0 And CboOnlineType.Text <> "ORDER BOOKING" And CboOnlineType.Text <> "REPAIR BOOKING" Then
                    If CboOnlineType.Text = "DEALER RETURN" Or CboOnlineType.Text = "BRANCH ISSUE" Or CboOnlineType.Text = "MELTING" Then
                        VCheck = Val(TxtCusCode.Text)
                        If Val(VCheck) = 0 Then
                            MsgMessage = "Please Select Name"
                            MsgTitle = "J.Doe"
                            MsgShow = "1"
                            FrmMsgBox.ShowDialog()
                            TxtName.Focus() : Exit Sub
                        End If
                    Else
                        sql = "select * from paramcontrol where paramcode='CREDITCODE'"
                        DRSS = SKDATA(sql, MainCon)
                        If DRSS.Read Then
                            If DRSS.Item("paramlong") Is DBNull.Value = False Then VCheck = DRSS.Item("ParamLong")
                        End If
                        ' The same shared-value message pattern as the to-be lookup, written on
                        ' one line.
                        If Val(VCheck) = 0 Then MsgMessage = "Please Fill ParamControl Set CREDIT Account Code" : MsgTitle = "J.Doe" : MsgShow = "1" : FrmMsgBox.ShowDialog() : TxtBalance.Focus() : Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    ' The credit account code is recorded in form-level state, alongside the list
                    ' row.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(VCheck) : CreditCode = Val(VCheck)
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
                            ' Apart from the four named types, credit rows are flagged "CR", where
                            ' to-be rows used "TB".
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
                VCheck = 0
            End With
            ' Reached only when every required account code was found. It calls the customer-code
            ' box's KeyDown handler directly, passing the form-level E1 as the key arguments, so
            ' the rest of the flow continues there.
            TxtCusCode_KeyDown(TxtCusCode, E1)
' The balance-mismatch jump lands here, so an Enter with unequal amounts does nothing at all.
JUMP:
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
            ' F2 opens the credit-card frame. For the fixed list of company codes below, focus
            ' goes to the card-details box; for any other company it goes to the card combo.
            FrameCreditCard.Visible = True
            ' The company code is trimmed and upper-cased before the comparison, so spaces or
            ' lower case in compcode still match.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or _
                    UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
                            Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            TxtChitCard.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape only hides FrameFinal; it does not clear LstCollection or the stored codes.
            FrameFinal.Visible = False
        ElseIf e.KeyCode = Keys.P Then
            ' P moves focus to the privilege ID box and marks the key as handled.
            TxtPrivilegeID.Focus() : e.Handled = True
        Else
            ' Every key not listed above is marked as handled.
            e.Handled = True
        End If
    End Sub

 
End Class
