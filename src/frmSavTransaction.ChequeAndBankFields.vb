' Handles the cheque/bank and credit-card entry panels of the savings transaction form. The user
' picks a bank in CboBank, then presses Enter to move through the cheque date, cheque number,
' charge and amount fields. Enter on the amount appends a row to LstBank, and Coll then recomputes
' the totals. Coll derives the counts, the charge and amount totals, and the net TxtCheque and
' TxtCreditCard values from the two list views. Bank and card lookups read BankMaster through
' SKDATA on MainCon, keyed by the name and the account code split from the combo text at a
' backtick.
Imports System.Data.SqlClient
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub Coll()
        Dim LvMemColl As ListView
        LvMemColl = LstBank
        ' Clearing first means an empty list leaves the count blank and both totals at zero, so
        ' TxtCheque ends up blank as well.
        TxtBankTotNos.Text = ""
        TxtBankcharges.Text = ""
        TxtBankTotAmt.Text = ""
        Dim k As Integer
        For k = 0 To LvMemColl.Items.Count - 1
            ' The count is overwritten on each pass, so after the loop it equals the number of
            ' rows.
            TxtBankTotNos.Text = k + 1
            If UCase(Trim(LvMemColl.Items(k).SubItems(3).Text)) = "R" Then
                TxtBankcharges.Text = Val(TxtBankcharges.Text) - Val(LvMemColl.Items(k).SubItems(7).Text)
                TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) - Val(LvMemColl.Items(k).SubItems(2).Text)
            Else
                TxtBankcharges.Text = Val(TxtBankcharges.Text) + Val(LvMemColl.Items(k).SubItems(7).Text)
                TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) + Val(LvMemColl.Items(k).SubItems(2).Text)
            End If
        Next
        LvMemColl = Nothing
        ' The net is the charges taken off the total; a net of exactly zero blanks the field
        ' instead of showing 0.00.
        If Val(Val(TxtBankTotAmt.Text) - Val(TxtBankcharges.Text)) <> 0 Then
            TxtCheque.Text = Format(Val(Val(TxtBankTotAmt.Text) - Val(TxtBankcharges.Text)), "0.00")
        Else
            TxtCheque.Text = ""
        End If
        LvMemColl = LstCreditCard
        TxtCreditCardTotNos.Text = ""
        TxtCreditCardCharges.Text = ""
        TxtCreditCardTotAmt.Text = ""
        ' Credit-card rows get no R handling: the amount in column 2 and the charge in column 7 of
        ' each row are always added.
        For k = 0 To LvMemColl.Items.Count - 1
            TxtCreditCardTotNos.Text = k + 1
            TxtCreditCardCharges.Text = Val(TxtCreditCardCharges.Text) + Val(LvMemColl.Items(k).SubItems(7).Text)
            TxtCreditCardTotAmt.Text = Val(TxtCreditCardTotAmt.Text) + Val(LvMemColl.Items(k).SubItems(2).Text)
        Next
        LvMemColl = Nothing
        If Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)) <> 0 Then
            TxtCreditCard.Text = Format(Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)), "0.00")
        Else
            TxtCreditCard.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter and Leave handlers in this form pass 1 and 0 respectively to BackColorSk for the
    ''' control gaining or losing focus.
    ''' </summary>
    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Escape closes the bank panel, Enter loads the selected bank's charge, and F1 refills the
    ''' bank list. The handler is also wired to CboBankOld's KeyDown, while each branch reads and
    ''' writes CboBank.
    ''' </summary>
    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBankOld.KeyDown, CboBank.KeyDown
        Dim Rs As SqlDataReader
        If e.KeyCode = Keys.Escape Then
            FrameBank.Visible = False
            ' Coll runs before TxtCheque_KeyDown is called, so TxtCheque already holds the current
            ' net when that handler runs.
            Coll()
            TxtCheque_KeyDown(TxtCheque, E1)
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' The combo text must take the form name`account code; without the backtick the lookup
            ' key cannot be split out.
            If InStr(Trim(CboBank.Text), "`") = 0 Then
                MsgBox("Invalid Bank Name")
                Exit Sub
            Else
                TxtBankCharge.Text = ""
                ' The name is the part before the backtick, with single quotes doubled for the SQL
                ' literal; the account code after it passes through Val, so non-numeric text
                ' becomes 0.
                Rs = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & "", MainCon)
                ' A nonzero CommPer is shown with a trailing %, otherwise a nonzero Commission is
                ' shown as a flat amount. If several rows match, the last one with a nonzero value
                ' sets the field; if none has either value, the field stays blank.
                Do While Rs.Read
                    If Not Val("" & Rs("Commper") & "") = 0 Then
                        TxtBankCharge.Text = Val("" & Rs("CommPer") & "") & "%"
                    ElseIf Not Val("" & Rs("Commission") & "") = 0 Then
                        TxtBankCharge.Text = Val("" & Rs("Commission") & "")
                    End If
                Loop
                TxtChqNo.Text = ""
                TxtChqAmt.Text = ""
                ' Focus goes to the cheque date, which starts the Enter chain through date, cheque
                ' number, charge and amount.
                DtpChqDate.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the combo with active banks that have a nonzero account code and a flag
            ' in the listed set, sorted by name.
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

    ''' <summary>
    ''' Enter on the amount checks the bank, resolves the account codes and appends one row to
    ''' LstBank; a zero amount adds nothing.
    ''' </summary>
    Private Sub TxtChqAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqAmt.KeyDown
        If e.KeyCode = Keys.Enter Then

            Dim LvColl As ListView
            LvColl = LstBank
            If InStr(Trim(CboBank.Text), "`") = 0 Then
                MsgBox("Invalid Bank Name")
                Exit Sub
            End If
            Dim Sql As String = ""
            Dim BankAcCode As Double = 0
            Dim Code As Double = 0
            Dim ACCODE1 As String
            Dim flag As String
            If Val(TxtChqAmt.Text) <> 0 Then
                If InStr(Trim(CboBank.Text), "`") > 0 Then
                    ' The bank account code is the number after the backtick in the combo text.
                    BankAcCode = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                Else
                    Sql = "select * from paramcontrol where paramcode='BANKCODE'"
                    Dim RsParam As SqlDataReader
                    RsParam = SKDATA(Sql, MainCon)
                    If RsParam.Read Then
                        If Not RsParam.Item("paramlong") Is DBNull.Value Then
                            BankAcCode = RsParam.Item("ParamLong")
                        End If
                    End If
                    If Val(BankAcCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set Bank Account Code")
                        TxtChqAmt.Focus()
                        Exit Sub
                    End If
                End If
                ' A zero code stops here, before any row is added.
                If Val(BankAcCode) = 0 Then
                    MsgBox("Bank Account Code Not Valid")
                    TxtChqAmt.Focus()
                    Exit Sub
                Else
                    ACCODE1 = ""
                    ' Flag defaults to Q and ACCODE1 to empty. A matching BankMaster row replaces
                    ' them with its Flag and CommissionAcCode and also supplies Code, with the
                    ' last matching row winning.
                    flag = "Q"
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        ACCODE1 = ""
                        Dim Rs As SqlDataReader
                        Rs = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & "", MainCon)
                        Do While Rs.Read
                            ACCODE1 = "" & Rs("CommissionAcCode") & ""
                            flag = "" & Rs("Flag") & ""
                            Code = Val("" & Rs("Code") & "")
                        Loop
                    End If
                    ' When the bank has no commission account, the BANKCHARGESACCODE parameter is
                    ' used instead; if that is also zero, the entry is abandoned with no row
                    ' added.
                    If Val(ACCODE1) = 0 Then
                        ACCODE1 = ""
                        ACCODE1 = SKPARAMCONTROL("BANKCHARGESACCODE", "ParamLong")
                        If Val(ACCODE1) = 0 Then
                            MsgBox("Please Set BANKCHARGESACCODE in ParamControl")
                            Exit Sub
                        End If
                    End If
                    Dim sAccode As Double
                    sAccode = Val(ACCODE1)
                    ' The item text is the row's serial number. Each SubItems.Add appends the next
                    ' column whatever its argument, so the columns follow the order of these
                    ' calls: 1 name, 2 amount, 3 I/R, 4 cheque number, 5 date, 6 percent, 7
                    ' charge, 8 bank account code, 9 charges account code, 10 flag, 11 Code, 12
                    ' cheque bank.
                    LvColl.Items.Add(LvColl.Items.Count + 1)
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1))
                    Else
                        LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(0).Text = Trim(CboBank.Text)
                    End If
                    ' The sign of the amount sets the direction: a positive amount is stored as
                    ' typed with I, and a negative one as its absolute value with R. For example,
                    ' -2000 is stored as 2000 R, and Coll subtracts it.
                    If Val(TxtChqAmt.Text) > 0 Then
                        LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text)
                        LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text) * -1
                        LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtChqNo.Text)
                    LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(4).Text = Format(DtpChqDate.Value, "dd/MMM/yyyy")
                    If InStr(Trim(TxtBankCharge.Text), "%") > 0 Then
                        LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(Trim(TxtBankCharge.Text), 1, InStr(Trim(TxtBankCharge.Text), "%") - 1)))
                        ' A percentage charge is worked out on the typed amount without its sign. For example,
                        ' 10000 at "1.5%" stores 1.5 in the percent column and 150.00 as the
                        ' charge. Without a "%" the text is taken as a flat charge and the percent
                        ' column is 0.
                        LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(6).Text = Format(Val(Math.Abs(Val(TxtChqAmt.Text)) * Val(Trim(Mid(Trim(TxtBankCharge.Text), 1, InStr(Trim(TxtBankCharge.Text), "%") - 1)))) / 100, "0.00")
                    Else
                        ' A blank charge field stores 0.00 as the charge.
                        LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(5).Text = 0
                        LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtBankCharge.Text), "0.00")
                    End If
                    LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(7).Text = Val(BankAcCode)
                    LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(8).Text = Val(sAccode)
                    LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(flag))
                    LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(10).Text = Code
                    LvColl.Items(LvColl.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(CboChequeBank.Text))
                    ' Totals are refreshed right after the add, so TxtCheque reflects the new row.
                    Call Coll()
                    CboChequeBank.Focus()
                End If
            End If
            LvColl = Nothing
        End If
    End Sub

    Private Sub TxtChqAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChqAmt.KeyPress
        ' Only digits, backspace (code 8), the decimal point and the minus sign get through; the
        ' minus sign is what allows R entries.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." And Not e.KeyChar = "-" Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtChqAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBankTotNos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankTotNos.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' The three bank total fields mark their keys as handled, and their text is set by Coll.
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

    Private Sub TxtBankCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankCharge.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtChqAmt.Focus()
        End If
    End Sub

    Private Sub TxtBankCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.DoubleClick
        ' For the company codes listed, focus goes to TxtCardDet, otherwise to CboCreditCard.
        ' SendKeys then delivers F2 to whichever control has focus at that moment.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            TxtCardDet.Focus()
        Else
            CboCreditCard.Focus()
        End If
        System.Windows.Forms.SendKeys.Send("{F2}")
    End Sub
    Private Sub TxtCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Follows CboBank_KeyDown for the credit-card panel, except that Coll is called before the
    ''' frame is hidden and the card number, not a date, takes focus after Enter.
    ''' </summary>
    Private Sub CboCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCreditCard.KeyDown
        Dim Rs As SqlDataReader
        If e.KeyCode = Keys.Escape Then
            Coll()
            FrameCreditCard.Visible = False
            TxtCreditCard_KeyDown(TxtCreditCard, E1)
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                MsgBox("Invalid Credit Card Name")
                Exit Sub
            End If
            TxtCreditCardCharge.Text = ""
            Rs = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))) & "", MainCon)
            Do While Rs.Read
                If Not Val("" & Rs("Commper") & "") = 0 Then
                    TxtCreditCardCharge.Text = Val("" & Rs("CommPer") & "") & "%"
                ElseIf Not Val("" & Rs("Commission") & "") = 0 Then
                    TxtCreditCardCharge.Text = Val("" & Rs("Commission") & "")
                End If
            Loop
            TxtCreditCardNo.Text = ""
            TxtCreditCardAmt.Text = ""
            TxtCreditCardNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Credit cards are BankMaster rows flagged R or CH. A non-blank CREDITCARDCODES
            ' ParamText is inserted as an IN list to restrict Code further; otherwise no Code
            ' filter applies.
            CboCreditCard = FillComboBox1(CboCreditCard, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('R','CH') " & IIf(Trim(SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) = "", "", " and isnull(Code,0) in(" & Trim(SKPARAMCONTROL("CREDITCARDCODES", "ParamText")) & ")") & " order by BankName", MainCon, "", 1)
        End If
    End Sub
End Class
