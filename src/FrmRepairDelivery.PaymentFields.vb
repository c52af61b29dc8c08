' Handles the keys of the payment panel of a repair delivery bill, where the amount due is split
' across cash, discount, round-off, to-be balance, credit balance, cheques, credit cards and
' savings slips. Cheque, card and savings entries become rows of LstBank, LstCreditCard and
' LstChit, and after each add or delete Coll totals those lists into TxtCheque, TxtCreditCard and
' TxtChitCard. Enter on TxtCash works out the remaining balance. When it is zero,
' TxtBalance_KeyDown fills LstCollection with one row per ledger amount, using account codes from
' paramcontrol, then runs TxtCusCode_KeyDown. Bank and card combos hold their text as Name`Code
' and are split at the backtick. Handlers call each other with the shared E1 key arguments to move
' through the panel.
Imports System.Data.SqlClient
Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Enter and Leave handlers in this file call BackColorSk with 1 when focus arrives and 0
    ''' when it goes.
    ''' </summary>
    Private Sub CboBank_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        ' Key 27 is Escape: the bank frame closes and Coll recomputes the cheque total.
        ' TxtCheque_KeyDown, called with E1, only marks E1 handled.
        If e.KeyCode = 27 Then
            FrameBank.Visible = False
            Coll()
            TxtCheque_KeyDown(TxtCheque, E1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' The selection must be Name`Code; text without a backtick is refused before any query
            ' runs.
            If InStr(Trim(CboBank.Text), "`") = 0 Then
                MsgBox("Invalid Bank Name")
                Exit Sub
            End If
            ' The charge box is cleared first, so a bank with neither CommPer nor Commission
            ' leaves it empty.
            TxtBankCharge.Text = ""
            Dim RS As SqlDataReader = SKReader("Select * from BankMaster with (nolock) where BankName=@BankName and BankAcCode=@AcCode", MainCon, "@BankName", Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "@AcCode", Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))))
            While RS.Read
                ' CommPer wins and is shown with a % sign, else the flat Commission. If several
                ' rows match, the last one read sets the box.
                If Not Val(RS.Item("Commper") & "") = 0 Then
                    TxtBankCharge.Text = Val(RS.Item("CommPer") & "") & "%"
                ElseIf Not Val(RS.Item("Commission") & "") = 0 Then
                    TxtBankCharge.Text = Val(RS.Item("Commission") & "")
                End If
            End While
            ' Cheque number and amount are cleared for the next cheque. Focus then moves through
            ' date, number, charge and amount in that order.
            TxtChqNo.Text = ""
            TxtChqAmt.Text = ""
            DtpChqDate.Focus()
        ElseIf e.KeyCode = 112 Then
            ' Key 112 is F1. It reloads the combo with active banks that have a non-zero account
            ' code and one of the listed flags.
            CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('Q','O','DD','NE','RT','WO') order by BankName", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboBank_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboChequeBank_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboChequeBank.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboChequeBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboChequeBank.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves from the issuing-bank combo on to CboBank.
            CboBank.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists the distinct Remarks1 values of Collection rows with Flag Q and de not Y.
            ' F4 is sent afterwards to open the combo's drop-down list.
            CboChequeBank = FillComboBoxNormal(CboChequeBank, "Select Distinct Remarks1 Name from Collection with (nolock) where isnull(de,'')<>'Y' and Flag='Q' Order by Name", TranCon, "")
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = 27 Then
            ' Escape recomputes the totals, closes the bank frame and moves to TxtCash.
            ' TxtCash_KeyDown recomputes the balance only if E1 carries Enter.
            Coll()
            FrameBank.Visible = False
            TxtCheque_KeyDown(TxtCheque, E1)
            TxtCash.Focus()
            TxtCash_KeyDown(TxtCash, E1)
        End If
    End Sub

    Private Sub CboChequeBank_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboChequeBank.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCreditCard.KeyDown
        Dim RSTEMP As SqlDataReader
        If e.KeyCode = Keys.Escape Then
            ' Escape recomputes the totals with Coll before the card frame is hidden.
            Call Coll()
            FrameCreditCard.Visible = False
            TxtCreditCard_KeyDown(TxtCreditCard, conset.E1)
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            ' As with cheques, a card name without a backtick is refused.
            If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                MsgBox("Invalid Credit Card Name")
                Exit Sub
            End If
            TxtCreditCardCharge.Text = ""
            ' The text is split at the first backtick. "Name`1203" queries BankName='Name' and
            ' BankAcCode=1203, both as parameters. Val gives 0 for a
            ' non-numeric code, so nothing matches.
            RSTEMP = conset.SKReader("Select * from BankMaster with (nolock) where BankName=@BankName and BankAcCode=@AcCode", conset.MainCon, "@BankName", Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "@AcCode", Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))))
            ' CommPer wins over Commission, and the last matching row sets the charge box.
            Do While RSTEMP.Read
                If Val(RSTEMP("Commper") & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(RSTEMP("CommPer") & "") & "%"
                ElseIf Val(RSTEMP("Commission") & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(RSTEMP("Commission") & "")
                End If
            Loop
            ' Card number and amount are cleared for the next card; entry goes on through number,
            ' charge and amount.
            TxtCreditCardNo.Text = ""
            TxtCreditCardAmt.Text = ""
            TxtCreditCardNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists active banks with a non-zero account code and flag R or CH. When
            ' CREDITCARDCODES is set, its comma-separated codes make the IN list.
            Dim Codes As New List(Of Object)
            ' Each comma-separated part goes through Val, so a non-numeric part becomes 0.
            ' SKInList builds InList from these codes and fills Codes, which goes to SKFillCombo1
            ' with the query. With the parameter blank, the IN clause is left out.
            Dim InList As String = SKInList(Codes, "C", Array.ConvertAll(Split(Trim(conset.SKPARAMCONTROL("CREDITCARDCODES", "ParamText")), ","), Function(C) Val(C)))
            CboCreditCard = conset.SKFillCombo1(CboCreditCard, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('R','CH') " & IIf(Trim(conset.SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) = "", "", " and isnull(Code,0) in(" & InList & ")") & " order by BankName", conset.MainCon, "", 1, Codes.ToArray)
        End If
    End Sub

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape hides the staff list and leaves TxtStaffName as it was.
            PanelFind.Visible = False
            TxtStaffName.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' The staff's short name is the text after the backtick.
            PanelFind.Visible = False
            TxtStaffName.Text = Trim(Mid(CboFind.Text, InStr(CboFind.Text, "`") + 1))
            TxtStaffName.Focus()
            ' The staff box's own key handler then runs with E1.
            TxtStaffName_KeyDown(TxtStaffName, E1)
        End If
    End Sub

    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpChqDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If
    End Sub

    Private Sub LstBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBank.KeyDown
        With LstBank
            If e.KeyCode = Keys.Escape Then
                CboChequeBank.Focus()
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 Then
                ' Delete removes the first selected cheque and renumbers the item texts 1, 2, 3
                ' and so on, so the Nos column has no gaps. Coll then refreshes TxtCheque.
                .SelectedItems(0).Remove()
                For I = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
                Coll()
            End If
        End With
    End Sub

    Private Sub LstChit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstChit.KeyDown
        Dim lst As ListView = LstChit
        Dim I As Integer
        If e.KeyCode = Keys.Escape Then
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Delete And lst.Items.Count > 0 And lst.SelectedItems.Count > 0 Then 'delete
            lst.SelectedItems(0).Remove()
            For I = 1 To lst.Items.Count
                lst.Items(I - 1).Text = I
            Next
            Coll()
        End If
        lst = Nothing
    End Sub

    Private Sub LstCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCreditCard.KeyDown
        Dim lst As ListView = LstCreditCard
        Dim I As Integer
        If e.KeyCode = Keys.Escape Then
            ' For the listed company codes, card entry starts at TxtCardDet; for other codes it
            ' goes back to the card combo. The F2 handlers below repeat the same split.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        ElseIf e.KeyCode = Keys.Delete And lst.Items.Count > 0 And lst.SelectedItems.Count > 0 Then 'delete
            ' As for savings, the rest are renumbered from 1 and Coll refreshes TxtCreditCard.
            lst.SelectedItems(0).Remove()
            For I = 1 To lst.Items.Count
                lst.Items(I - 1).Text = I
            Next
            Coll()
        End If
        lst = Nothing
    End Sub

    Private Sub TxtBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalance.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim VCheck As Double, DRSS As SqlDataReader, sql As String
            ' CreditCode and TOBECode are cleared first. They are set again only when a
            ' credit-balance or to-be row is added below.
            CreditCode = 0 : TOBECode = 0
            ' The round-off must lie strictly between -1 and 1; 1.00 or -1.00 is refused with a
            ' message.
            If Val(TxtRoundOff.Text) >= 1 Then MsgBox("Round Off Error") : Exit Sub
            If Val(TxtRoundOff.Text) <= -1 Then MsgBox("Round Off Error") : Exit Sub
            If "REPAIR DELIVERY" = "ORDER BOOKING" Or "REPAIR DELIVERY" = "REPAIR BOOKING" Then
            Else
                ' For this form the tenders must match the total plus round-off to two decimals.
                ' Example: 5000 - 0.40 against cash 3000 and cheque 1999.60 gives 0.00 and goes
                ' on. Any difference jumps to JUMP, leaving LstCollection untouched.
                If Val(Format(Val(Val(TxtTotal.Text) + Val(TxtRoundOff.Text)) - (Val(TxtPurTotal.Text) + Val(TxtAdvance.Text) + Val(TxtCreditCard.Text) + Val(TxtToBeBalance.Text) + Val(TxtChitCard.Text) + Val(TxtCheque.Text) + Val(TxtCreditBalance.Text) + Val(TxtDiscount.Text) + Val(TxtCash.Text)), "0.00")) <> 0 Then GoTo JUMP
            End If
            With LstCollection
                ' LstCollection is rebuilt from scratch. Each row holds its number as item text,
                ' then account code, amount, flag, RecIss and three empty fields. In
                ' SubItems.Add(n).Text the n is only initial text that is replaced at once, not an
                ' index.
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("AccountCode", 35, HorizontalAlignment.Right)
                .Columns.Add("Amount", 45, HorizontalAlignment.Right)
                .Columns.Add("Flag", 45, HorizontalAlignment.Right)
                .Columns.Add("RecIss", 75, HorizontalAlignment.Right)
                sql = "" : VCheck = 0
                ' Val of the cash text used as a condition is true for any non-zero amount,
                ' negative or positive.
                If Val(TxtCash.Text) Then
                    sql = "select * from paramcontrol where paramcode='CASHCODE'"
                    DRSS = SKDATA(sql, MainCon)
                    If DRSS.Read Then
                        ' A null or missing CASHCODE leaves VCheck at 0, and the handler stops
                        ' with a message.
                        If DRSS.Item("paramlong") Is DBNull.Value = False Then VCheck = DRSS.Item("ParamLong")
                    End If
                    If Val(VCheck) = 0 Then MsgBox("Please Fill ParamControl Set Cash Account Code") : TxtBalance.Focus() : Exit Sub
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(VCheck)
                    ' The amount is always stored positive, with the sign moved into RecIss: cash
                    ' of 2000 gives 2000 and I, cash of -500 gives 500 and R.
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
                ' Discount rows carry flag LS, take their account from DISCOUNTCODE and follow the
                ' same sign rule as cash.
                If Val(TxtDiscount.Text) <> 0 And "REPAIR DELIVERY" <> "ORDER BOOKING" And "REPAIR DELIVERY" <> "REPAIR BOOKING" Then
                    sql = "select * from paramcontrol where paramcode='DISCOUNTCODE'"

                    DRSS = SKDATA(sql, MainCon)
                    If DRSS.Read Then
                        If DRSS.Item("paramlong") Is DBNull.Value = False Then VCheck = DRSS.Item("ParamLong")
                    End If
                    ' On a missing code the handler exits, keeping the rows already added.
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
                If Val(TxtRoundOff.Text) <> 0 And "REPAIR DELIVERY" <> "ORDER BOOKING" And "REPAIR DELIVERY" <> "REPAIR BOOKING" Then
                    sql = "select * from paramcontrol where paramcode='ROUNDOFFCODE'"
                    DRSS = SKDATA(sql, MainCon)
                    If DRSS.Read Then
                        If DRSS.Item("paramlong") Is DBNull.Value = False Then VCheck = DRSS.Item("ParamLong")
                    End If
                    If Val(VCheck) = 0 Then MsgBox("Please Fill ParamControl Set ROUNDOFFCODE Account Code") : TxtBalance.Focus() : Exit Sub
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(VCheck)


                    ' Round-off turns the rule round: a positive round-off such as 0.40 is stored
                    ' as R and a negative one as I. This matches the balance, where round-off is
                    ' added to the total while every other tender is taken off.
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
                VCheck = 0
                ' The to-be balance takes the customer code for DEALER RETURN, BRANCH ISSUE and
                ' MELTING, and the TOBEACCODE parameter otherwise. On this form that means the
                ' parameter and the TB flag.
                If Val(TxtToBeBalance.Text) <> 0 And "REPAIR DELIVERY" <> "ORDER BOOKING" And "REPAIR DELIVERY" <> "REPAIR BOOKING" Then
                    If "REPAIR DELIVERY" = "DEALER RETURN" Or "REPAIR DELIVERY" = "BRANCH ISSUE" Or "REPAIR DELIVERY" = "MELTING" Then
                        VCheck = Val(TxtCusCode.Text)
                        ' A zero customer code stops with a message and sends focus to TxtName.
                        If Val(VCheck) = 0 Then
                            MsgMessage = "Please Select Name"
                            MsgTitle = "J.Doe"
                            MsgShow = "1"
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
                    ' TOBECode keeps the account code after this handler ends.
                    TOBECode = Val(VCheck)
                    ' The flag depends only on the form name, so both sign branches pick the same
                    ' flag; only the amount sign and RecIss differ.
                    If Val(TxtToBeBalance.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtToBeBalance.Text)
                        If "REPAIR DELIVERY" = "OTHER ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GI"
                        ElseIf "REPAIR DELIVERY" = "BRANCH ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "BI"
                        ElseIf "REPAIR DELIVERY" = "MELTING" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GM"
                        ElseIf "REPAIR DELIVERY" = "DEALER RETURN" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GR"
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "TB"
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtToBeBalance.Text) * -1
                        If "REPAIR DELIVERY" = "OTHER ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GI"
                        ElseIf "REPAIR DELIVERY" = "BRANCH ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "BI"
                        ElseIf "REPAIR DELIVERY" = "MELTING" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GM"
                        ElseIf "REPAIR DELIVERY" = "DEALER RETURN" Then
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
                VCheck = 0
                ' The credit balance follows the same pattern with the CREDITCODE parameter and
                ' flag CR, and CreditCode keeps the account code.
                If Val(TxtCreditBalance.Text) <> 0 And "REPAIR DELIVERY" <> "ORDER BOOKING" And "REPAIR DELIVERY" <> "REPAIR BOOKING" Then
                    If "REPAIR DELIVERY" = "DEALER RETURN" Or "REPAIR DELIVERY" = "BRANCH ISSUE" Or "REPAIR DELIVERY" = "MELTING" Then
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
                        If Val(VCheck) = 0 Then MsgMessage = "Please Fill ParamControl Set CREDIT Account Code" : MsgTitle = "J.Doe" : MsgShow = "1" : FrmMsgBox.ShowDialog() : TxtBalance.Focus() : Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(VCheck) : CreditCode = Val(VCheck)
                    If Val(TxtCreditBalance.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditBalance.Text)
                        If "REPAIR DELIVERY" = "OTHER ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GI"
                        ElseIf "REPAIR DELIVERY" = "BRANCH ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "BI"
                        ElseIf "REPAIR DELIVERY" = "MELTING" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GM"
                        ElseIf "REPAIR DELIVERY" = "DEALER RETURN" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GR"
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "CR"
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditBalance.Text) * -1
                        If "REPAIR DELIVERY" = "OTHER ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GI"
                        ElseIf "REPAIR DELIVERY" = "BRANCH ISSUE" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "BI"
                        ElseIf "REPAIR DELIVERY" = "MELTING" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "GM"
                        ElseIf "REPAIR DELIVERY" = "DEALER RETURN" Then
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
            ' Once all rows are built, TxtCusCode_KeyDown runs with E1; the mismatch path jumps
            ' past it.
            TxtCusCode_KeyDown(TxtCusCode, E1)
JUMP:
        ElseIf e.KeyCode = Keys.F7 Then
            ' F7 down to F1 jump straight to cash, discount, to-be balance, credit balance, bank,
            ' card and savings; every other key is marked handled.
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
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or _
                    UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
                            Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            TxtChitCard.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtBalance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalance.KeyPress
        ' TxtBalance only shows the computed figure, so every typed character is dropped.
        e.Handled = True
    End Sub

    Private Sub TxtBankCharge_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBankCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankCharge.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtChqAmt.Focus()
        End If
    End Sub

    Private Sub TxtBankCharge_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter: what is still to pay after every tender; at nil the collection is built and Save takes over.</summary>
    Private Sub TxtCash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCash.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Example: total 5000 with round-off -0.40, less cash 3000 and cheque 1999.60, gives
            ' 0.00. That runs TxtBalance_KeyDown at once and moves to cmdSave; any other figure
            ' leaves focus on TxtBalance.
            TxtBalance.Text = Format(Val(Val(TxtTotal.Text) + Val(TxtRoundOff.Text)) - (Val(TxtPurTotal.Text) + Val(TxtAdvance.Text) + Val(TxtCreditCard.Text) + Val(TxtToBeBalance.Text) + Val(TxtChitCard.Text) + Val(TxtCheque.Text) + Val(TxtCreditBalance.Text) + Val(TxtDiscount.Text) + Val(TxtCash.Text)), "0.00")
            If Val(TxtBalance.Text) = 0 Then
                TxtBalance_KeyDown(TxtBalance, E1)
                cmdSave.Focus()
            Else
                TxtBalance.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double-click on the cheque box or its label opens the bank frame at the issuing-bank
    ''' combo.
    ''' </summary>
    Private Sub TxtCheque_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCheque.DoubleClick, Label75.Click
        FrameBank.Visible = True
        CboChequeBank.Focus()
    End Sub

    Private Sub TxtCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCheque.KeyDown
        ' TxtCheque only holds Coll's total, so its keys are marked handled. Other handlers call
        ' this with E1, which then just sets E1.Handled.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' These boxes are filled by Coll, so typing into any of them is blocked.
    ''' </summary>
    Private Sub TxtCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCheque.KeyPress, TxtCreditCard.KeyPress, TxtBankCharges.KeyPress, TxtBankTotAmt.KeyPress, TxtBankTotNos.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtChitCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitCard.DoubleClick
        TxtChitCard.Focus()
        ' F1 goes to the control that now has focus, the chit box, whose KeyDown opens the savings
        ' frame.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub TxtChitCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChitCard.KeyDown
        ' Enter moves on to the card box. F7 to F1 jump as in TxtBalance, and Escape is left
        ' unhandled.
        If e.KeyCode = Keys.Enter Then
            TxtCreditCard.Focus()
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
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then

        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtChitCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChitCard.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtChqAmt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChqAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstBank
                ' A cheque row is added only for a non-zero amount and a bank chosen as Name`Code.
                ' The code after the backtick becomes the bank account code.
                If InStr(Trim(CboBank.Text), "`") = 0 Then
                    MsgBox("Invalid Bank Name")
                    Exit Sub
                End If
                Dim rs As SqlDataReader, sq As String = "", bamtacc As Double = 0 : Dim ctypeacc As Double = 0
                Dim camtacc, cctype As String, bacc As Double
                If Val(TxtChqAmt.Text) Then
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        bamtacc = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    Else
                        sq = "select * from paramcontrol where paramcode='BANKCODE'"
                        rs = SKDATA(sq, MainCon)
                        If rs.Read Then
                            If rs.Item("paramlong") IsNot DBNull.Value Then bamtacc = rs.Item("ParamLong")
                        End If
                        If Val(bamtacc) = 0 Then
                            MsgBox("Please Fill ParamControl Set Bank Account Code") : TxtChqAmt.Focus()
                            Exit Sub
                        End If
                    End If
                    ' A zero code after the backtick, such as Name`0, is refused here.
                    If Val(bamtacc) = 0 Then
                        MsgBox("Bank Account Code Not Valid") : TxtChqAmt.Focus()
                        Exit Sub
                    End If
                    ' The flag defaults to Q. The commission account falls back to the
                    ' BANKCHARGESACCODE parameter when the bank row has no CommissionAcCode or
                    ' none matches.
                    sq = "" : camtacc = "Q"
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        ' The name and the code (through Val) go in as parameters. If several
                        ' rows match, the last one read wins.
                        sq = "" : rs = SKReader("Select * from BankMaster with (nolock) where BankName=@BankName and BankAcCode=@AcCode", MainCon, "@BankName", Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "@AcCode", Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))))
                        ' The last matching BankMaster row supplies commission account, flag and
                        ' code.
                        While rs.Read
                            sq = rs.Item("CommissionAcCode") & "" : camtacc = rs.Item("Flag") & "" : ctypeacc = Val(rs.Item("Code") & "")
                        End While
                    End If
                    If Val(sq) = 0 Then
                        sq = "" : sq = SKPARAMCONTROL("BANKCHARGESACCODE", "ParamLong")
                        If Val(sq) = 0 Then MsgBox("Please Set BANKCHARGESACCODE in ParamControl") : Exit Sub
                    End If
                    bacc = Val(sq)
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboBank.Text)
                    End If
                    If Val(TxtChqAmt.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpChqDate.Value, "dd/MMM/yyyy")
                    ' A charge with % is worked on the amount: 10000 at 1.5% stores 1.5 and
                    ' 150.00. A flat charge stores 0 and the figure itself, such as 25.00.
                    If InStr(Trim(TxtBankCharge.Text), "%") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(Trim(TxtBankCharge.Text), 1, InStr(Trim(TxtBankCharge.Text), "%") - 1)))
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format((Val((Val(TxtChqAmt.Text) * Val(Trim(Mid(Trim(TxtBankCharge.Text), 1, InStr(Trim(TxtBankCharge.Text), "%") - 1))))) / 100), "0.00")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtBankCharge.Text), "0.00")
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(bamtacc)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(bacc)
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(camtacc))
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = ctypeacc
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(CboChequeBank.Text))
                    ' Coll recomputes TxtCheque, and focus returns to the issuing-bank combo for
                    ' the next cheque.
                    Coll()
                    CboChequeBank.Focus()
                End If
            End With
        End If
    End Sub

    Private Sub TxtChqAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChqAmt.KeyPress
        ' Digits, backspace (8), point and minus are let through; a minus amount becomes an R row.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." And Not e.KeyChar = "-" Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtChqAmt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChqNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtBankCharge.Focus()
        End If
    End Sub

    Private Sub TxtChqNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditBalance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditBalance.Enter
        Call BackColorSk(TxtCreditBalance, 1)
    End Sub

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
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCreditBalance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditBalance.Leave
        Call BackColorSk(TxtCreditBalance, 0)
    End Sub

    Private Sub TxtCreditCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.DoubleClick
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
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCreditCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCardAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Builds a card row the same way TxtChqAmt_KeyDown builds a cheque row. The account comes from
    ''' the code after the backtick, the commission account from BankMaster or else
    ''' CREDITCARDCHARGESACCODE, and the charge from % or flat text. The flag defaults to R here
    ''' rather than Q.
    ''' </summary>
    Private Sub TxtCreditCardAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardAmt.KeyDown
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
                ' Nothing is added for a zero amount, and the boxes keep their text.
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
                    OPT = "R"
                    STR = ""
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        STR = ""
                        RSTEMP = conset.SKReader("Select * from BankMaster with (nolock) where BankName=@BankName and BankAcCode=@AcCode", conset.MainCon, "@BankName", Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "@AcCode", Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))))
                        Do While RSTEMP.Read
                            STR = RSTEMP("CommissionAcCode") & ""
                            OPT = RSTEMP("Flag") & ""
                            CREDITCARDCODE = Val(RSTEMP("Code") & "")
                        Loop
                    End If
                    If Val(STR) = 0 Then
                        STR = ""
                        STR = conset.SKPARAMCONTROL("CREDITCARDCHARGESACCODE", "ParamLong")
                        If Val(STR) = 0 Then
                            MsgBox("Please Set CREDITCARDCHARGESACCODE in ParamControl")
                            Exit Sub
                        End If
                    End If
                    COMMACCODE = Val(STR)
                    ' A zero code after the backtick is refused only after the commission account
                    ' has been found.
                    If Val(ACCODE) = 0 Then
                        MsgBox("Credit Card Account Code Not Valid")
                        TxtCreditCardAmt.Focus()
                        Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboCreditCard.Text)
                    End If
                    If Val(TxtCreditCardAmt.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtCreditCardNo.Text)
                    ' The bill date is stored in the date position, since cards have no date of
                    ' their own.
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                    If InStr(Trim(TxtCreditCardCharge.Text), "%") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(Trim(TxtCreditCardCharge.Text), 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(Val(TxtCreditCardAmt.Text) * Val(Trim(Mid(Trim(TxtCreditCardCharge.Text), 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))) / 100, "0.00")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtCreditCardCharge.Text), "0.00")
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(ACCODE)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(COMMACCODE)
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(OPT))
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = CREDITCARDCODE
                    ' Position 12 holds TxtCardDet, which is cleared right after for the next
                    ' card.
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(TxtCardDet.Text)
                    TxtCardDet.Text = ""
                    Call Coll()
                    ' Focus goes back to where card entry starts for this company code.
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
        ' Unlike the cheque amount, a minus sign can't be typed here.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then e.Handled = True
    End Sub

    Private Sub TxtCreditCardAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCardCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCreditCardCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardCharge.KeyDown
        ' Enter steps from charge to amount, the last field before the row is added.
        If e.KeyCode = Keys.Enter Then TxtCreditCardAmt.Focus()
    End Sub

    Private Sub TxtCreditCardCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCardNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCreditCardNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardNo.KeyDown
        ' Enter steps from card number to charge.
        If e.KeyCode = Keys.Enter Then TxtCreditCardCharge.Focus()
    End Sub

    Private Sub TxtCreditCardNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtKeyPress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtKeyPress.KeyDown
        ' TxtKeyPress only routes keys: F7 to F1 as in the other tender boxes, anything else
        ' marked handled.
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
            FrameCreditCard.Visible = True
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then '--BILL BY LOYALTY COMPANY
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSavNo.KeyDown
        If e.KeyCode = Keys.Enter Then

            With LstChit
                ' Adds one closed savings account to LstChit. Slip number and savings number must
                ' both be given, and SAVINGSCLOSINGCODE must be set.
                If Val(Trim(TxtSlipNo.Text)) = 0 Then
                    MsgBox("Invalid Slip No")
                    Exit Sub
                End If
                If Trim(TxtSavNo.Text) = "" Then
                    MsgBox("Invalid Savings No")
                    Exit Sub
                End If
                Dim strsql As String
                strsql = ""
                Dim CAcc As Double = 0
                strsql = "select * from paramcontrol where paramcode='SAVINGSCLOSINGCODE'"
                Dim RscAcc As SqlDataReader = SKDATA(strsql, MainCon)
                ' A null ParamLong leaves CAcc at 0, which stops with a message and sends focus to
                ' the slip box.
                If RscAcc.Read Then
                    If Not RscAcc!paramlong Is DBNull.Value Then
                        CAcc = RscAcc!ParamLong
                    End If
                End If
                If Val(CAcc) = 0 Then
                    MsgBox("Please Fill ParamControl Set SAVINGS CLOSING Account Code")
                    TxtSlipNo.Focus()
                    Exit Sub
                End If
                strsql = ""
                Dim i As Integer
                ' Position 1 holds the savings number, compared without case, so one account can't
                ' be added twice.
                For i = 0 To .Items.Count - 1
                    If UCase(Trim(.Items(i).SubItems(1).Text)) = UCase(Trim(TxtSavNo.Text)) Then
                        MsgBox("This Savings No Already Called")
                        Exit Sub
                    End If
                Next
                Dim RsTran As SqlDataReader
                Dim RsOrd As SqlDataReader
                Dim TranDate As String
                ' The date rule is the same as in TxtSlipNo_KeyDown: the latest DateSession date
                ' for a new bill, else the bill date.
                If RadioNew.Checked = True Then
                    RsTran = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
                    If RsTran.Read Then
                        TranDate = Format(RsTran!Dates, "dd/MMM/yyyy")
                    Else
                        TranDate = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                    End If
                Else
                    TranDate = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                End If
                ' This repeats the slip lookup, including its CashPaid filter, and also matches
                ' SavNo.
                strsql = "Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y' and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0 and SavNo=@SavNo and CBranch=@Branch and CRecIssNo=@SlipNo and isnull(ClosedDate,'')=@ClosedDate "
                ' The branch is the number after the backtick in CboBranch, as in the slip lookup.
                RsOrd = SKReader(strsql, MainCon, "@SavNo", Trim(TxtSavNo.Text), "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), "@SlipNo", Val(TxtSlipNo.Text), "@ClosedDate", Trim(TranDate))
                If RsOrd.Read Then
                    ' Row positions, counting the item text as 0: 1 savings no, 2 CTotAmount, 3 I,
                    ' 4 interest, 5 CAmount, 6 scheme name, 7 scheme code, 8 closing account, 9
                    ' slip no, 10 CH, 11 DiffAmt. Coll sums position 2 into TxtChitCard.
                    .Items.Add(CStr(.Items.Count + 1))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(0)).Text = Trim(TxtSavNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(CStr(1)).Text = Format(Val(RsOrd!CTotAmount & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(2)).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(CStr(3)).Text = Format(Val(RsOrd!CInterestAmt & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(4)).Text = Format(Val(RsOrd!CAmount & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(5)).Text = Trim(RsOrd!schemename & "")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(6)).Text = Val(RsOrd!schemecode & "")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(7)).Text = Val(CAcc)
                    .Items(.Items.Count - 1).SubItems.Add(CStr(8)).Text = Val(Trim(TxtSlipNo.Text))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(9)).Text = "CH"
                    .Items(.Items.Count - 1).SubItems.Add(CStr(10)).Text = Format(Val(RsOrd!DiffAmt & ""), "0.00")
                    ' The customer of the savings account becomes the bill's customer.
                    ' TxtCusCode_KeyDown runs with this handler's own Enter arguments.
                    TxtCusCode.Text = Val(RsOrd!CusCode & "")
                    Call Coll()
                    TxtSlipNo.Text = ""
                    TxtCusCode_KeyDown(TxtCusCode, e)
                    TxtSlipNo.Focus()
                Else
                    ' With no match nothing is added, and the slip and savings boxes keep their
                    ' text.
                    MsgBox("Invalid Savings")
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape recomputes the totals, closes the savings frame and runs the chit box's key
            ' handler with E1.
            Call Coll()
            FrameChit.Visible = False
            Call TxtChitCard_KeyDown(TxtChitCard, E1)
        End If
    End Sub

    Private Sub TxtSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSlipNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSlipNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSlipNo.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape recomputes the totals, closes the savings frame and moves to TxtCash.
            Call Coll()
            FrameChit.Visible = False
            Call TxtChitCard_KeyDown(TxtChitCard, E1)
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            Dim SSQL As String
            Dim RsTran As SqlDataReader
            Dim RsOrd As SqlDataReader
            Dim TranDate As String
            ' The savings box is cleared first, so a failed lookup leaves it empty.
            TxtSavNo.Text = ""
            If RadioNew.Checked = True Then
                RsTran = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
                If RsTran.Read Then
                    TranDate = Format(RsTran!Dates, "dd/MMM/yyyy")
                Else
                    TranDate = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                End If
            Else
                TranDate = Format(DtpBillDate.Value, "dd/MMM/yyyy")
            End If
            ' The slip must have been closed on this date. For a new bill that is the latest
            ' session date; otherwise it is the bill date.
            ' CBranch is the number after the backtick in the branch text, so "Main`12" gives 12.
            ' With no backtick, InStr returns 0 and the whole text goes through Val. Only closed
            ' slips pass this filter: de and CashPaid not 'Y', and OnRefNo 0.
            SSQL = "Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0  and CBranch=@Branch and CRecIssNo=@SlipNo and isnull(ClosedDate,'')=@ClosedDate "
            RsOrd = SKReader(SSQL, MainCon, "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), "@SlipNo", Val(TxtSlipNo.Text), "@ClosedDate", Trim(TranDate))
            If RsOrd.Read Then
                ' If several slips match, the first row read supplies the savings number. TxtSavNo
                ' then checks it again with SavNo in the filter.
                TxtSavNo.Text = Trim(RsOrd!SavNo & "")
            Else
                MsgBox("Invalid SlipNo")
                Exit Sub
            End If
            TxtSavNo.Focus()
        End If
    End Sub

    Private Sub TxtSlipNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtToBeBalance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToBeBalance.KeyDown
        ' For the listed codes TxtToBeBalance refuses input. KeyPress is marked handled too,
        ' because marking KeyDown handled alone doesn't stop the character.
        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then e.Handled = True
    End Sub

    Private Sub TxtToBeBalance_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtToBeBalance.KeyPress
        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then e.Handled = True
    End Sub

    Private Sub Coll()
        With LstBank
            Dim i As Integer
            TxtBankTotNos.Text = ""
            TxtBankCharges.Text = ""
            TxtBankTotAmt.Text = ""
            For i = 0 To .Items.Count - 1
                ' Each pass overwrites the count, so it ends as the number of rows and stays empty
                ' for an empty list.
                TxtBankTotNos.Text = i + 1
                ' R rows take off both amount and charge; all other rows add them.
                If UCase(Trim(.Items(i).SubItems(3).Text)) = "R" Then
                    TxtBankCharges.Text = Val(TxtBankCharges.Text) - Val(.Items(i).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) - Val(.Items(i).SubItems(2).Text)
                Else
                    TxtBankCharges.Text = Val(TxtBankCharges.Text) + Val(.Items(i).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) + Val(.Items(i).SubItems(2).Text)
                End If
            Next
            ' A zero net leaves the box empty rather than 0.00; Val still reads it as 0 in the
            ' balance.
            If Val(Val(TxtBankTotAmt.Text) - Val(TxtBankCharges.Text)) <> 0 Then
                TxtCheque.Text = Format(Val(Val(TxtBankTotAmt.Text) - Val(TxtBankCharges.Text)), "0.00")
            Else
                TxtCheque.Text = ""
            End If
        End With
        With LstCreditCard
            Dim i As Integer
            TxtCreditCardTotNos.Text = ""
            TxtCreditCardCharges.Text = ""
            TxtCreditCardTotAmt.Text = ""
            For i = 0 To .Items.Count - 1
                TxtCreditCardTotNos.Text = i + 1
                TxtCreditCardCharges.Text = Val(TxtCreditCardCharges.Text) + Val(.Items(i).SubItems(7).Text)
                TxtCreditCardTotAmt.Text = Val(TxtCreditCardTotAmt.Text) + Val(.Items(i).SubItems(2).Text)
            Next
            If Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)) <> 0 Then
                TxtCreditCard.Text = Format(Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)), "0.00")
            Else
                TxtCreditCard.Text = ""
            End If
        End With
        With LstChit
            Dim i As Integer
            TxtChitTotNos.Text = ""
            TxtChitTotAmt.Text = ""
            For i = 0 To .Items.Count - 1
                TxtChitTotNos.Text = i + 1
                ' Savings rows add position 2, the CTotAmount; no charge is taken off.
                TxtChitTotAmt.Text = Val(TxtChitTotAmt.Text) + Val(.Items(i).SubItems(2).Text)
            Next
            If Val(TxtChitTotAmt.Text) <> 0 Then
                TxtChitCard.Text = Format(Val(TxtChitTotAmt.Text), "0.00")
            Else
                TxtChitCard.Text = ""
            End If
        End With
    End Sub


    Private Sub TxtStaffName_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtStaffName.MouseDoubleClick
        ' Opens the staff finder at a fixed size and place, listing operators not deleted and not
        ' retired.
        With PanelFind
            .Width = 380
            .Height = 200
            .Top = 96
            .Left = 332
            .Visible = True
            .Refresh()
            CboFind = FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
            CboFind.Focus()
        End With
    End Sub

    Private Sub TxtStaffName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.TextChanged
    End Sub

    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        ' Escape drops the customer chosen so far: EntMode goes back to 1 and every customer box
        ' is cleared before focus returns to TxtName.
        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            TxtCusCode.Text = ""
            TxtCo.Text = ""
            TxtDoorNo.Text = ""
            TxtAddress1.Text = ""
            TxtAddress2.Text = ""
            TxtAddress3.Text = ""
            CboArea.Text = ""
            CboCity.Text = ""
            TxtPincode.Text = ""
            TxtPhone.Text = ""
            TxtCellNo.Text = ""
            TxtPanNo.Text = ""
            TxtCusID.Text = ""
            TxtCell.Text = ""
            TxtName.Text = ""


            cusflx.Visible = False
            TxtName.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            e.Handled = True
            ' EntMode becomes 7 even when the row is skipped or no customer is found; in that case
            ' the grid stays open.
            EntMode = 7
            With cusflx
                ' Only rows with a name in column 1 and a positive code in column 2 are loaded.
                ' The customer is read again by that code and its fields fill the form; the cell
                ' number goes to both TxtCellNo and TxtCell.
                If Trim(.Item(.Row, 1)) <> "" And Val(.Item(.Row, 2)) > 0 Then
                    MainForm.RSS = SKReader("select * from Customer where cuscode=@CusCode", MainCon, "@CusCode", Val(.Item(.Row, 2)))
                    If MainForm.RSS.Read = True Then
                        TxtCo.Text = MainForm.RSS("cof") & ""
                        TxtDoorNo.Text = MainForm.RSS("doorno") & ""
                        TxtAddress1.Text = MainForm.RSS("add1") & ""
                        TxtAddress2.Text = MainForm.RSS("add2") & ""
                        TxtAddress3.Text = MainForm.RSS("add3") & ""
                        CboArea.Text = MainForm.RSS("area") & ""
                        CboCity.Text = MainForm.RSS("city") & ""
                        TxtPincode.Text = MainForm.RSS("pincode") & ""
                        TxtPhone.Text = MainForm.RSS("phone") & ""
                        TxtCellNo.Text = MainForm.RSS("cell") & ""
                        TxtPanNo.Text = MainForm.RSS("PanNo") & ""
                        TxtCusID.Text = Trim(MainForm.RSS("Oper_SHName") & "")
                        TxtCell.Text = MainForm.RSS("cell") & ""
                        ' Ecuscode keeps the code read from the Customer row, and TxtCusCode shows
                        ' it through Val.
                        Ecuscode = MainForm.RSS("cuscode")
                        TxtName.Text = MainForm.RSS("cusname") & ""
                        TxtCusCode.Text = Val(Ecuscode)
                        .Visible = False
                        TxtPanNo.Focus()
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub cusflx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cusflx.KeyPress
        ' Typed characters are dropped, so the grid acts only on the keys handled in its KeyDown.
        e.Handled = True
    End Sub

End Class
