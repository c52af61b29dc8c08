' Handles bank and cheque entry on the sales form and opens the customer form for a new address.
' The bank combo's text holds the bank name and account code joined by a backtick, such as "City
' Bank`1020", and each handler splits it on that character. Enter steps focus through date, cheque
' number and charge fields, and Enter on the amount appends one row to LstBank with the amount,
' its direction, cheque details, computed charge and account codes. Escape from either bank combo
' hides FrameBank and hands control back to the cheque and cash path. The totals boxes swallow
' every keystroke.
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the customer form only while VfrmCustomerForm is False, then sets the flag so later
    ''' clicks skip Show. The form's add handler is then called directly, as if CmdAdd had been
    ''' clicked.
    ''' </summary>
    Private Sub cmdNewAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewAddress.Click
        ReturnSet = "SALES"
        TxtNames.Focus()
        MainForm.VISIBLES()
        If VfrmCustomerForm = False Then frmCustomerForm.Show()
        VfrmCustomerForm = True
        frmCustomerForm.WindowState = FormWindowState.Normal
        Call frmCustomerForm.CmdAdd_Click(frmCustomerForm.CmdAdd, SKClick)
    End Sub

    ''' <summary>
    ''' Enter passes 1 to BackColorSk and Leave passes 0, a pattern repeated for each field below.
    ''' </summary>
    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter looks up the chosen bank's commission and moves on to the cheque date, Escape leaves
    ''' bank entry, and F1 reloads the bank list.
    ''' </summary>
    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        Dim RdbankCharges As SqlDataReader
        If e.KeyCode = Keys.Escape Then
            FrameBank.Visible = False
            Coll()
            Call TxtCheque_KeyDown(TxtCheque, E1)
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' A name typed without the backtick carries no account code, so it is rejected before
            ' any lookup.
            If InStr(Trim(CboBank.Text), "`") = 0 Then
                MsgBox("Invalid Bank Name")
                Exit Sub
            End If
            ' Cleared first so a bank with no commission set does not keep the previous bank's
            ' charge.
            TxtBankCharge.Text = ""
            ' For "City Bank`1020" this matches BankName 'City Bank' and BankAcCode 1020;
            ' apostrophes in the name are doubled to stay inside the SQL literal.
            RdbankCharges = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & "", MainCon)
            Do While RdbankCharges.Read
                ' A percentage wins over a flat amount: CommPer 1.5 shows "1.5%", while CommPer 0
                ' with Commission 25 shows "25". If several rows match, the last one read sets the
                ' text.
                If Val(RdbankCharges("Commper") & "") <> 0 Then
                    TxtBankCharge.Text = Val(RdbankCharges("CommPer") & "") & "%"
                ElseIf Val(RdbankCharges("Commission") & "") <> 0 Then
                    TxtBankCharge.Text = Val(RdbankCharges("Commission") & "")
                End If
            Loop
            RdbankCharges.Close()
            TxtChqNo.Text = ""
            TxtChqAmt.Text = ""
            DtpChqDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Only banks that are active, have a nonzero account code and carry one of the listed
            ' flags are offered.
            CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('Q','O','DD','NE','RT','WO') order by BankName", MainCon, "", 1)
        End If
    End Sub
    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub DtpChqDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqDate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtChqNo.Focus()
    End Sub
    Private Sub TxtChqNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtBankCharge.Focus()
    End Sub

    Private Sub TxtChqNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChqAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' On Enter with a nonzero amount, adds one LstBank row; a zero amount adds nothing. Every exit
    ''' before the row is added leaves the list unchanged.
    ''' </summary>
    Private Sub TxtChqAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqAmt.KeyDown
        Dim VBankAccCode, VMaxBankCode As Double
        Dim RsCodes As SqlDataReader
        Dim TmStr As String, VBankChgAccCode As Double
        Dim LstCash As ListView
        If e.KeyCode = Keys.Enter Then
            LstCash = LstBank
            If InStr(Trim(CboBank.Text), "`") = 0 Then
                MsgBox("Invalid Bank Name")
                Exit Sub
            End If
            TmStr = ""
            VBankAccCode = 0
            VMaxBankCode = 0
            ' Because the backtick check above returns early, the code here always comes from the
            ' combo text.
            If Val(TxtChqAmt.Text) <> 0 Then
                If InStr(Trim(CboBank.Text), "`") > 0 Then
                    VBankAccCode = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                Else
                    TmStr = "select * from paramcontrol where paramcode='" & "BANKCODE" & "'"
                    RsCodes = SKDATA(TmStr, MainCon)
                    If RsCodes.Read Then
                        If Not RsCodes("paramlong") Is DBNull.Value Then VBankAccCode = RsCodes("ParamLong")
                    End If

                    If Val(VBankAccCode) = 0 Then MsgBox("Please Fill ParamControl Set Bank Account Code") : TxtChqAmt.Focus() : Exit Sub
                End If


                If Val(VBankAccCode) = 0 Then MsgBox("Bank Account Code Not Valid") : TxtChqAmt.Focus() : Exit Sub

                TmStr = ""
                ' "Q" stays as the flag when no BankMaster row matches; otherwise the last
                ' matching row supplies the flag, commission account and Code.
                Dim VBnkFlag As String = "Q"
                If InStr(Trim(CboBank.Text), "`") > 0 Then
                    TmStr = ""
                    RsCodes = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & "", MainCon)
                    Do While RsCodes.Read
                        TmStr = RsCodes("CommissionAcCode") & ""
                        VBnkFlag = RsCodes("Flag") & ""
                        VMaxBankCode = Val(RsCodes("Code") & "")
                    Loop
                    RsCodes.Close()
                End If
                ' The bank's own commission account is used when set; otherwise the
                ' BANKCHARGESACCODE parameter is the fallback, and if that is also zero no row is
                ' added.
                If Val(TmStr) = 0 Then
                    TmStr = ""
                    TmStr = SKPARAMCONTROL("BANKCHARGESACCODE", "ParamLong")
                    If Val(TmStr) = 0 Then MsgBox("Please Set BANKCHARGESACCODE in ParamControl") : Exit Sub
                End If
                VBankChgAccCode = Val(TmStr)

                ' The first column is the row's position, so with two rows already present the new
                ' row shows 3.
                LstCash.Items.Add(LstBank.Items.Count + 1)
                If InStr(Trim(CboBank.Text), "`") > 0 Then
                    LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1))
                Else
                    LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(0).Text = Trim(CboBank.Text)
                End If
                ' The sign picks the row type: 5000 is stored as 5000 with "I", and -5000 as 5000
                ' with "R", so the amount column never holds a negative value.
                If Val(TxtChqAmt.Text) > 0 Then
                    LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text)
                    LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(2).Text = "I"
                Else
                    LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text) * -1
                    LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(2).Text = "R"
                End If
                LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtChqNo.Text)
                ' The date is written as text such as "05/Mar/2024", so readers of this column
                ' must parse that pattern.
                LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(4).Text = Format(CDate(DtpChqDate.Value), "dd/MMM/yyyy")
                If InStr(Trim(TxtBankCharge.Text), "%") > 0 Then
                    LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(Trim(TxtBankCharge.Text), 1, InStr(Trim(TxtBankCharge.Text), "%") - 1)))
                    ' The percentage charge is the entered amount times the percent over 100. For
                    ' example, 10000 at 1.5% gives 150.00. The amount without its sign is used, so -1000
                    ' at 2% gives 20.00, as a flat charge is stored for an R row.
                    LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(6).Text = Format(Val(Math.Abs(Val(TxtChqAmt.Text)) * Val(Trim(Mid(Trim(TxtBankCharge.Text), 1, InStr(Trim(TxtBankCharge.Text), "%") - 1)))) / 100, "0.00")
                Else
                    ' For a flat charge the percent column is 0 and the charge is the box's value,
                    ' so "25" gives "25.00" and an empty box gives "0.00".
                    LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(5).Text = 0
                    LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtBankCharge.Text), "0.00")
                End If
                ' Columns 7 to 11 hold the bank account code, charge account code, upper-cased
                ' bank flag, BankMaster Code and upper-cased cheque bank name.
                LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(7).Text = Val(VBankAccCode)
                LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(8).Text = Val(VBankChgAccCode)
                LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(VBnkFlag))
                LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(10).Text = VMaxBankCode
                LstBank.Items(LstBank.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(CboChequeBank.Text))
                Coll()
                CboChequeBank.Focus()

            End If
            LstCash = Nothing
        End If
    End Sub
    Private Sub TxtChqAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChqAmt.KeyPress
        ' Lets through digits, backspace (code 8), the decimal point and the minus sign, which
        ' marks an "R" row.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." And e.KeyChar <> "-" Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtChqAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBankTotNos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankTotNos.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Together with the KeyPress handler this discards keys, so the total count can only be
    ''' changed from code.
    ''' </summary>
    Private Sub TxtBankTotNos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankTotNos.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtBankTotNos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankTotNos.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtBankCharges_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCharges.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Both handlers discard keys, so the charges total cannot be typed into.
    ''' </summary>
    Private Sub TxtBankCharges_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankCharges.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtBankCharges_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankCharges.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtBankTotAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankTotAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Keys are discarded here as well, so the total amount is display only.
    ''' </summary>
    Private Sub TxtBankTotAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankTotAmt.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtBankTotAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankTotAmt.KeyPress
        e.Handled = True
    End Sub

    Private Sub CboChequeBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChequeBank.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter returns to CboBank, so entries run in a loop: bank, date, cheque number, charge,
    ''' amount, cheque bank, then the next bank.
    ''' </summary>
    Private Sub CboChequeBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboChequeBank.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Suggests names already entered in the Remarks1 column of Collection rows with flag
            ' "Q" that are not marked "Y" in de, read through TranCon.
            CboChequeBank = FillComboBoxNormal(CboChequeBank, "Select Distinct Remarks1 Name from Collection with (nolock) where isnull(de,'')<>'Y' and Flag='Q' Order by Name", TranCon, "")
            ' F4 opens the combo's drop-down so the loaded names show at once.
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Escape Then
            ' Unlike Escape in CboBank, this path also runs the TxtCash key handler after focusing
            ' TxtCash.
            Coll()
            FrameBank.Visible = False
            Call TxtCheque_KeyDown(TxtCheque, E1)
            TxtCash.Focus()
            Call TxtCash_KeyDown(TxtCash, E1)
        End If
    End Sub
    Private Sub CboChequeBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChequeBank.Leave
        Call BackColorSk(sender, 0)
    End Sub

End Class
