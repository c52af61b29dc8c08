' Handles cheque entry on the bank panel (FrameBank) of the order delivery form. The user picks a
' cheque-issuing bank name in CboChequeBank and a receiving bank in CboBank as "name`account
' code". Focus then moves by Enter through the date, cheque number, bank charge and amount. Enter
' on the amount appends a row to LstBank with the parsed amounts and account codes, then returns
' focus to CboChequeBank for the next cheque. Coll() runs after every row is added or removed and
' when the panel is closed with Escape.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The panel can only be opened by double-click, because the key handlers below swallow typing
    ''' in TxtCheque.
    ''' </summary>
    Private Sub TxtCheque_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCheque.DoubleClick
        FrameBank.Visible = True
        CboChequeBank.Focus()
    End Sub

    Private Sub TxtCheque_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCheque.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCheque.KeyDown
        ' Other handlers also call this with a shared argument; the only effect is marking that
        ' argument handled.
        e.Handled = True
    End Sub

    Private Sub TxtCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCheque.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtCheque_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCheque.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboChequeBank_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboChequeBank.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboChequeBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboChequeBank.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the distinct Remarks1 names of non-deleted cheque ('Q') collections as
            ' suggestions, and the sent F4 drops the list open.
            CboChequeBank = FillComboBoxNormal(CboChequeBank, "Select Distinct Remarks1 Name from Collection with (nolock) where isnull(de,'')<>'Y' and Flag='Q' Order by Name", TranCon, "")
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = 27 Then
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

    Private Sub LstBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBank.KeyDown
        With LstBank
            If e.KeyCode = Keys.Escape Then
                CboChequeBank.Focus()
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For I = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
                Coll()
            End If
        End With
    End Sub

    Private Sub TxtChqAmt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChqAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstBank
                ' Bank text must hold a backtick separating the bank name from its account code,
                ' e.g. "MAIN`1205".
                If InStr(Trim(CboBank.Text), "`") = 0 Then
                    MsgBox("Invalid Bank Name")
                    Exit Sub
                End If
                Dim rs As SqlDataReader, sq As String = "", bamtacc As Double = 0 : Dim ctypeacc As Double = 0
                Dim camtacc, cctype As String, bacc As Double
                ' A zero, empty or non-numeric amount makes Val return 0, so nothing is added.
                If Val(TxtChqAmt.Text) Then
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        ' Takes the number after the backtick, so "MAIN`1205" gives 1205.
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
                    If Val(bamtacc) = 0 Then
                        MsgBox("Bank Account Code Not Valid") : TxtChqAmt.Focus()
                        Exit Sub
                    End If
                    ' Defaults: flag "Q" and no commission account; a matching BankMaster row
                    ' overrides them, and if several rows match, the last one read wins.
                    sq = "" : camtacc = "Q"
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        ' The name has single quotes doubled for the SQL literal, and the code
                        ' passes through Val, so only a number reaches the query.
                        sq = "" : rs = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & "", MainCon)
                        While rs.Read
                            sq = rs.Item("CommissionAcCode") & "" : camtacc = rs.Item("Flag") & "" : ctypeacc = Val(rs.Item("Code") & "")
                        End While
                    End If
                    ' Without a commission account on the bank, the charges account falls back to
                    ' the BANKCHARGESACCODE parameter, and entry stops if that is also unset.
                    If Val(sq) = 0 Then
                        sq = "" : sq = SKPARAMCONTROL("BANKCHARGESACCODE", "ParamLong")
                        If Val(sq) = 0 Then MsgBox("Please Set BANKCHARGESACCODE in ParamControl") : Exit Sub
                    End If
                    bacc = Val(sq)
                    ' The serial is the item text. Each SubItems.Add below appends the next
                    ' column, and its numeric argument is immediately replaced by the assigned
                    ' Text. Columns: 1 bank name, 2 amount, 3 I/R, 4 cheque no, 5 date, 6 charge
                    ' %, 7 charge amount, 8 bank account, 9 charges account, 10 flag, 11 code, 12
                    ' cheque bank name.
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboBank.Text)
                    End If
                    ' The sign selects the type: 500 is stored as 500 with "I", while -500 is
                    ' stored as 500 with "R".
                    If Val(TxtChqAmt.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpChqDate.Value, "dd/MMM/yyyy")
                    ' A "%" charge is applied to the amount: "2%" on 5000 stores 2 and 100.00. A
                    ' flat charge stores 0 percent and the typed value.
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
                    Coll()
                    CboChequeBank.Focus()
                End If
            End With
        End If
    End Sub

    Private Sub TxtChqAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChqAmt.KeyPress
        ' Only digits, backspace (8), '.' and '-' are accepted; the minus lets a negative "R"
        ' amount be keyed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." And Not e.KeyChar = "-" Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtChqAmt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBank_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        ' Escape closes the panel here without moving focus to the cash box, unlike Escape in
        ' CboChequeBank.
        If e.KeyCode = 27 Then
            FrameBank.Visible = False
            Coll()
            TxtCheque_KeyDown(TxtCheque, E1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' The same name`code form is required before the BankMaster lookup below can split it.
            If InStr(Trim(CboBank.Text), "`") = 0 Then
                MsgBox("Invalid Bank Name")
                Exit Sub
            End If
            ' The charge is cleared first so a bank with no commission leaves it blank. CommPer
            ' wins over a flat Commission, and its "%" suffix tells TxtChqAmt_KeyDown to treat it
            ' as a rate.
            TxtBankCharge.Text = ""
            Dim RS As SqlDataReader = SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & "", MainCon)
            While RS.Read
                If Not Val(RS.Item("Commper") & "") = 0 Then
                    TxtBankCharge.Text = Val(RS.Item("CommPer") & "") & "%"
                ElseIf Not Val(RS.Item("Commission") & "") = 0 Then
                    TxtBankCharge.Text = Val(RS.Item("Commission") & "")
                End If
            End While
            ' Number and amount are cleared so each selected bank starts a fresh cheque.
            TxtChqNo.Text = ""
            TxtChqAmt.Text = ""
            DtpChqDate.Focus()
        ElseIf e.KeyCode = 112 Then
            CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('Q','O','DD','NE','RT','WO') order by BankName", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboBank_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter moves focus through the panel: date, cheque number, charge, amount.
    ''' </summary>
    Private Sub DtpChqDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If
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

    Private Sub CboBank_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBank.SelectedIndexChanged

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

End Class
