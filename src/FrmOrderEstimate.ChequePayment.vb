' Collects cheque payments for the order estimate form in a bank panel, FrameBank, and records
' each cheque as a row in LstBank. Double-clicking TxtCheque opens the panel. Enter then moves the
' user through the issuing bank (CboChequeBank), the deposit bank (CboBank), the date, the cheque
' number, the bank charge and the amount. Enter on the amount builds the row. CboBank text must be
' in the form "name`accountcode", and several handlers split it at the backtick. Coll is called
' after every row is added or deleted and when the panel is closed with Escape, so it always sees
' the current list.
Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' TxtCheque swallows every key, so double-clicking it is the only way into the panel from
    ''' here.
    ''' </summary>
    Private Sub TxtCheque_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.DoubleClick
        FrameBank.Visible = True
        CboChequeBank.Focus()
    End Sub

    Private Sub TxtCheque_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.Enter
        ' Each Enter handler in this file passes 1 to BackColorSk, and the matching Leave handler
        ' passes 0.
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCheque.KeyDown
        ' KeyDown and KeyPress both set Handled, so the user cannot type into TxtCheque.
        e.Handled = True
    End Sub

    Private Sub TxtCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCheque.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtCheque_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboChequeBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChequeBank.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboChequeBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboChequeBank.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        End If
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the list from the distinct Remarks1 values of cheque collections (Flag
            ' 'Q') whose de is not 'Y'. The F4 sent afterwards drops the list open.
            CboChequeBank = conset.FillComboBoxNormal(CboChequeBank, "Select Distinct Remarks1 Name from Collection with (nolock) where isnull(de,'')<>'Y' and Flag='Q' Order by Name", conset.TranCon, "")
            SendKeys.Send("{F4}")
        End If
        ' Escape runs Coll before the panel is hidden, then returns the user to the cash field.
        If e.KeyCode = Keys.Escape Then
            Coll()
            FrameBank.Visible = False
            TxtCheque_KeyDown(TxtCheque, E1)
            TxtCash.Focus()
            TxtCash_KeyDown(TxtCash, E1)
        End If
    End Sub

    Private Sub CboChequeBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChequeBank.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub LstBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBank.KeyDown
        With LstBank
            If e.KeyCode = Keys.Escape Then CboChequeBank.Focus()
            ' Delete removes the selected row and renumbers the first column from 1 so the serials
            ' stay contiguous. With three rows, deleting row 2 turns the old row 3 into row 2.
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For i As Integer = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
                Coll()
            End If
        End With
    End Sub

    Private Sub TxtChqAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChqAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstBank
                ' A deposit bank without a backtick is rejected before any lookup runs.
                If InStr(Trim(CboBank.Text), "`") = 0 Then MsgBox("Invalid Bank Name") : Exit Sub
                Dim RsAcc As SqlDataReader
                Dim sSql As String = ""
                Dim Commissionaccode As Double = 0
                Dim CurId As Double = 0

                ' Val gives 0 for an empty or non-numeric amount, so nothing is added in that
                ' case.
                If Val(TxtChqAmt.Text) <> 0 Then
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        ' The account code is the number after the backtick: "X`1045" gives 1045.
                        Commissionaccode = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    Else
                        sSql = "select * from paramcontrol where paramcode='BANKCODE'"
                        RsAcc = conset.SKDATA(sSql, conset.MainCon)
                        If RsAcc.Read Then
                            If RsAcc("paramlong") IsNot DBNull.Value Then Commissionaccode = RsAcc("ParamLong")
                        End If
                        If Val(Commissionaccode) = 0 Then MsgBox("Please Fill ParamControl Set Bank Account Code") : TxtChqAmt.Focus() : Exit Sub
                    End If
                    If Val(Commissionaccode) = 0 Then MsgBox("Bank Account Code Not Valid") : TxtChqAmt.Focus() : Exit Sub

                    sSql = ""
                    Dim FlagCheque As String = "Q"
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        sSql = ""
                        ' Looks up the BankMaster row by the name part and the code part, with
                        ' single quotes doubled. If several rows match, the last one read supplies
                        ' the commission account, flag and Code. With no match, the flag stays "Q"
                        ' and CurId stays 0.
                        RsAcc = conset.SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & "", conset.MainCon)
                        Do While RsAcc.Read
                            sSql = RsAcc("CommissionAcCode") & ""
                            FlagCheque = RsAcc("Flag") & ""
                            CurId = Val(RsAcc("Code") & "")
                        Loop

                    End If
                    ' When the bank has no commission account, the ParamControl value
                    ' BANKCHARGESACCODE is used instead. If that is also missing, the method exits
                    ' before any row is added.
                    If Val(sSql) = 0 Then
                        sSql = ""
                        sSql = conset.SKPARAMCONTROL("BANKCHARGESACCODE", "ParamLong")
                        If Val(sSql) = 0 Then MsgBox("Please Set BANKCHARGESACCODE in ParamControl") : Exit Sub
                    End If
                    Dim BankCharge1 As Double = Val(sSql)
                    ' Row layout: serial, bank name, amount, I/R, cheque number, date, charge
                    ' percent, charge amount, bank account code, charges account code, flag,
                    ' BankMaster Code, issuing bank in upper case.
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboBank.Text), "`") > 0 Then

                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboBank.Text)
                    End If


                    ' A positive amount is stored as type "I". A negative amount is stored as its
                    ' absolute value with type "R", so -500 becomes 500 and "R".
                    If Val(TxtChqAmt.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpChqDate.Value, "dd/MMM/yyyy")
                    ' "1.5%" on an amount of 2000 stores 1.5 as the percent and "30.00" as the
                    ' charge. A flat charge such as "25" stores percent 0 and charge "25.00". The
                    ' signed amount is used here, so an "R" row gets a negative percentage charge.
                    If InStr(Trim(TxtBankCharge.Text), "%") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(Trim(TxtBankCharge.Text), 1, InStr(Trim(TxtBankCharge.Text), "%") - 1)))
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format((Val(TxtChqAmt.Text) * Val(Trim(Mid(Trim(TxtBankCharge.Text), 1, InStr(Trim(TxtBankCharge.Text), "%") - 1))) / 100), "0.00")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtBankCharge.Text), "0.00")
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(Commissionaccode)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(BankCharge1)
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(FlagCheque))
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = CurId
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(CboChequeBank.Text))

                    ' Coll runs after the row exists, and focus goes back to the issuing bank so
                    ' the next cheque can be entered.
                    Coll()
                    CboChequeBank.Focus()
                End If
            End With
        End If
    End Sub

    Private Sub TxtChqAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChqAmt.KeyPress
        ' Only digits, backspace, '.' and '-' get through. The minus sign is what allows "R" rows
        ' to be entered.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." And e.KeyChar <> "-" Then e.Handled = True
    End Sub

    Private Sub TxtChqAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        ' Unlike Escape on the issuing bank, this hides the panel before calling Coll and does not
        ' move focus to the cash field.
        If e.KeyCode = Keys.Escape Then
            FrameBank.Visible = False
            Coll()
            TxtCheque_KeyDown(TxtCheque, E1)
        End If
        If e.KeyCode = Keys.Enter Then
            If InStr(Trim(CboBank.Text), "`") = 0 Then MsgBox("Invalid Bank Name") : Exit Sub
            ' The charge is cleared first, so a bank with no commission leaves it blank rather
            ' than keeping the previous bank's value.
            TxtBankCharge.Text = ""
            Dim RsAcc As SqlDataReader

            RsAcc = conset.SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & "", conset.MainCon)
            Do While RsAcc.Read
                ' CommPer takes priority over Commission. A percentage gets a "%" suffix, which
                ' the amount handler looks for to choose percent or flat charge.
                If Val(RsAcc("Commper") & "") <> 0 Then
                    TxtBankCharge.Text = Val(RsAcc("CommPer") & "") & "%"
                ElseIf Val(RsAcc("Commission") & "") <> 0 Then
                    TxtBankCharge.Text = Val(RsAcc("Commission") & "")
                End If
            Loop

            ' Clearing the cheque number and amount here stops the previous cheque's values from
            ' carrying over into the next row.
            TxtChqNo.Text = ""
            TxtChqAmt.Text = ""
            DtpChqDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists only active banks with a non-zero account code and a flag of Q, O, DD, NE
            ' or RT, ordered by name.
            CboBank = conset.FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('Q','O','DD','NE','RT') order by BankName", conset.MainCon, "", 1)
        End If


    End Sub

    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter chains the fields in order: date, cheque number, bank charge, amount. Enter on the
    ''' amount adds the row.
    ''' </summary>
    Private Sub DtpChqDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If
    End Sub

    Private Sub TxtChqNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtBankCharge.Focus()
        End If
    End Sub

    Private Sub TxtChqNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboBank_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBank.SelectedIndexChanged

    End Sub

    Private Sub TxtBankCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBankCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankCharge.KeyDown
        ' Pressing Enter here moves to the amount, whose Enter reads this field's text as it
        ' stands at that moment.
        If e.KeyCode = Keys.Enter Then
            TxtChqAmt.Focus()
        End If
    End Sub

    Private Sub TxtBankCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Leave
        Call BackColorSk(sender, 0)
    End Sub
End Class
