' Keeps the item list's totals and checks the tag-entry fields of the transfer form. Calc rebuilds
' the diamond and stone totals from LstAdd. Key handlers filter input, and leave handlers check
' the entered pieces and gross weight against the lot balance held in TxtBalPcs and TxtBalWt. The
' operator password is built up key by key in the shared field b and checked against the operator
' table on Enter, which sets StrPass. CboLot accepts typing only while StrPass is True, so a
' password must be accepted before a lot can be entered.
Imports System.Data.SqlClient
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds all twelve totals from scratch on each call, so it gives the same result after any
    ''' add, edit or removal in LstAdd.
    ''' </summary>
    Private Sub Calc()
        Dim i As Integer

        With LstAdd

            ' Zeroing first is needed because each loop step adds to the box's current Val, and
            ' text left from an earlier run would be counted again.
            TxtTotStAmt.Text = 0
            TxtTotDiaAmt.Text = 0
            TxtTotDiaWt.Text = 0
            TxtTotStWt.Text = 0
            TxtTotDiaPcs.Text = 0
            TxtTotStPcs.Text = 0
            TxtTotDiaWtCt.Text = 0
            TxtTotStWtCt.Text = 0
            TxtTotDiaWtTot.Text = 0
            TxtTotStWtTot.Text = 0
            TxtTotStWtGm.Text = 0
            TxtTotDiaWtGm.Text = 0

            For i = 0 To .Items.Count - 1



                ' Column 10 holds the type. Only "D" (trimmed, any case) goes to the diamond
                ' totals; every other value, blank included, goes to the stone totals. Columns 3,
                ' 4 and 7 give pieces, weight and amount, and columns 13, 14 and 15 give the
                ' further weight columns.
                If UCase(Trim(.Items(i).SubItems(10).Text)) = "D" Then
                    TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(.Items(i).SubItems(4).Text)
                    TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(.Items(i).SubItems(7).Text)
                    TxtTotDiaPcs.Text = Val(TxtTotDiaPcs.Text) + Val(.Items(i).SubItems(3).Text)

                    TxtTotDiaWtCt.Text = Val(TxtTotDiaWtCt.Text) + Val(.Items(i).SubItems(14).Text)
                    TxtTotDiaWtGm.Text = Val(TxtTotDiaWtGm.Text) + Val(.Items(i).SubItems(15).Text)
                    TxtTotDiaWtTot.Text = Val(TxtTotDiaWtTot.Text) + Val(.Items(i).SubItems(13).Text)

                Else

                    TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(.Items(i).SubItems(4).Text)
                    TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(.Items(i).SubItems(7).Text)
                    TxtTotStPcs.Text = Val(TxtTotStPcs.Text) + Val(.Items(i).SubItems(3).Text)

                    TxtTotStWtCt.Text = Val(TxtTotStWtCt.Text) + Val(.Items(i).SubItems(14).Text)
                    TxtTotStWtGm.Text = Val(TxtTotStWtGm.Text) + Val(.Items(i).SubItems(15).Text)
                    TxtTotStWtTot.Text = Val(TxtTotStWtTot.Text) + Val(.Items(i).SubItems(13).Text)


                End If

            Next

            ' A total of zero or less is shown blank rather than 0. Example: stone rows weighing
            ' 1.25 and 0.5 sum to 1.75 and display as 1.750, while a list with no stone rows
            ' leaves the box empty.
            If Val(TxtTotStWt.Text) > 0 Then
                TxtTotStWt.Text = Format(Val(Format(Val(TxtTotStWt.Text), "0.000")), "0.000")
            Else
                TxtTotStWt.Text = ""
            End If

            If Val(TxtTotStWtCt.Text) > 0 Then
                TxtTotStWtCt.Text = Format(Val(Format(Val(TxtTotStWtCt.Text), "0.000")), "0.000")
            Else
                TxtTotStWtCt.Text = ""
            End If

            If Val(TxtTotStWtGm.Text) > 0 Then
                TxtTotStWtGm.Text = Format(Val(Format(Val(TxtTotStWtGm.Text), "0.000")), "0.000")
            Else
                TxtTotStWtGm.Text = ""
            End If

            ' Piece counts are shown as plain numbers. Amounts below get two decimals and weights
            ' three.
            If Val(TxtTotStPcs.Text) > 0 Then
                TxtTotStPcs.Text = Val(TxtTotStPcs.Text)
            Else
                TxtTotStPcs.Text = ""
            End If

            If Val(TxtTotDiaPcs.Text) > 0 Then
                TxtTotDiaPcs.Text = Val(TxtTotDiaPcs.Text)
            Else
                TxtTotDiaPcs.Text = ""
            End If

            If Val(TxtTotDiaWt.Text) > 0 Then
                TxtTotDiaWt.Text = Format(Val(Format(Val(TxtTotDiaWt.Text), "0.000")), "0.000")
            Else
                TxtTotDiaWt.Text = ""
            End If

            If Val(TxtTotDiaWtCt.Text) > 0 Then
                TxtTotDiaWtCt.Text = Format(Val(Format(Val(TxtTotDiaWtCt.Text), "0.000")), "0.000")
            Else
                TxtTotDiaWtCt.Text = ""
            End If

            If Val(TxtTotDiaWtGm.Text) > 0 Then
                TxtTotDiaWtGm.Text = Format(Val(Format(Val(TxtTotDiaWtGm.Text), "0.000")), "0.000")
            Else
                TxtTotDiaWtGm.Text = ""
            End If

            If Val(TxtTotStAmt.Text) > 0 Then
                TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00")
            Else
                TxtTotStAmt.Text = ""
            End If

            If Val(TxtTotDiaAmt.Text) > 0 Then
                TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00")
            Else
                TxtTotDiaAmt.Text = ""
            End If

        End With

    End Sub

    Private Sub TxtPcs_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPcs.KeyPress
        ' Lets through only digits, backspace (character 8) and the decimal point; any other
        ' character, such as a letter or a minus sign, is swallowed.
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TxtPcs_Leave(sender As Object, e As System.EventArgs) Handles TxtPcs.Leave
        BackColorSk(sender, False)
        ' The pieces check runs only when a lot number is entered and only in entry mode 1. A
        ' count above the lot's remaining pieces is refused and focus is sent back.
        If Val(CboLot.Text) > 0 Then
            'Lot process
            If Val(TxtBalPcs.Text) < Val(TxtPcs.Text) And EntMode = 1 Then
                MsgBox("Pieces Exceed Lot Pieces")
                TxtPcs.Focus()
                Exit Sub
            End If
        Else
            'Non-Lot process
        End If

    End Sub

    Private Sub TxtPcs_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtPcs.TextChanged

    End Sub

    Private Sub Label5_Click(sender As Object, e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub TxtRate_Leave(sender As System.Object, e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, False)
    End Sub

    Private Sub TxtRate_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub Label11_Click(sender As Object, e As System.EventArgs) Handles Label11.Click

    End Sub

    Private Sub Label1_Click(sender As Object, e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub TxtGrsWt_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtGrsWt.KeyPress
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
        ' In entry mode 2 every key is also swallowed unless SKAccess("SK24", ...) returns True
        ' for the logged-in operator code, so in that mode only operators who pass that check can
        ' type a weight.
        If SKAccess("SK24", Val(lblUserCode.Text)) <> True And EntMode = 2 Then e.Handled = True
    End Sub

    Private Sub TxtGrsWt_Leave(sender As Object, e As System.EventArgs) Handles TxtGrsWt.Leave
        Dim rs As SqlDataReader
        BackColorSk(sender, False)

        ' There are two weight rules. The listed company codes get a tolerance that depends on the
        ' metal, and every other company gets a plain yes/no prompt.
        If Val(CboLot.Text) > 0 Then
            'Lot process

            If UCase(Trim(CompCode)) = "SRR69" Or UCase(Trim(CompCode)) = "SRR70" Or UCase(Trim(CompCode)) = "SRR87" Or UCase(Trim(CompCode)) = "SRR88" Then
                ' The base is the lot balance, and in mode 2 the entry's earlier gross weight
                ' EGrsWt is added back to it. The check is skipped when the lot weight is zero.
                If Val(Format(Val(Val(TxtBalWt.Text) + IIf(EntMode = 2, Val(EGrsWt), 0)), "0.000")) < Val(TxtGrsWt.Text) And Val(TxtLotWt.Text) <> 0 Then
                    ' The sub-product code is the text after the backtick in CboSubProName. With
                    ' no backtick, InStr returns 0 and the whole text goes to Val.
                    rs = SKDATA("select * From Product where procode=(select top 1 procode from subproduct where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ") ", MainCon)

                    If rs.Read Then
                        ' After confirmation, metal "S" may exceed the base by up to 1.5 and any
                        ' other metal by up to 0.1. Example: a balance of 10.000 in mode 2 with
                        ' EGrsWt 2 gives a base of 12. A gross of 13 with metal S is under 13.5
                        ' and prompts, while any other metal is over 12.1 and is refused outright.
                        If UCase(Trim(rs("Metal") & "")) = "S" Then
                            If Val(Val(Val(TxtBalWt.Text) + IIf(EntMode = 2, Val(EGrsWt), 0)) + 1.5) < Val(TxtGrsWt.Text) Then
                                MsgBox("Weight Exceed Lot Balance Weight")
                                TxtGrsWt.Focus()
                                Exit Sub

                            Else

                                If MsgBox("Weight Exceed Lot Balance Weight  Are You Allow ", MsgBoxStyle.YesNo, "M.Anand") = MsgBoxResult.No Then
                                    TxtGrsWt.Focus()
                                    Exit Sub
                                Else

                                End If

                            End If

                        Else
                            If Val(Val(Val(TxtBalWt.Text) + IIf(EntMode = 2, Val(EGrsWt), 0)) + 0.1) < Val(TxtGrsWt.Text) Then
                                MsgBox("Weight Exceed Lot Balance Weight")
                                TxtGrsWt.Focus()
                                Exit Sub

                            Else

                                If MsgBox("Weight Exceed Lot Balance Weight  Are You Allow ", MsgBoxStyle.YesNo, "M.Anand") = MsgBoxResult.No Then
                                    TxtGrsWt.Focus()
                                    Exit Sub
                                Else

                                End If

                            End If

                        End If

                    Else
                        ' Reached when no product row is found for the sub-product, so the weight
                        ' is not checked.
                        MsgBox("Product MisMatch")
                        Exit Sub
                    End If

                Else

                End If

            Else

                ' Only entry mode 1 is checked here, with no tolerance. Answering Yes accepts the
                ' weight.
                If Val(TxtBalWt.Text) < Val(TxtGrsWt.Text) And EntMode = 1 Then
                    If MsgBox("Weight Exceed Lot Balance Weight  Are You Allow ", MsgBoxStyle.YesNo, "M.Anand") = MsgBoxResult.No Then
                        TxtGrsWt.Focus()
                        Exit Sub
                    Else

                    End If

                End If

            End If
        Else
            'Non-Lot process
        End If

    End Sub

    Private Sub TxtGrsWt_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtGrsWt.TextChanged

    End Sub

    Private Sub TxtOper_Pass_Enter(sender As System.Object, e As System.EventArgs) Handles TxtOper_Pass.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOper_Pass_GotFocus(sender As Object, e As EventArgs) Handles TxtOper_Pass.GotFocus
        ' Starts a fresh password buffer each time the box gains focus, so keys typed on an
        ' earlier visit are not carried over.
        b = ""
    End Sub
    ''' <summary>
    ''' The box's own text is not used while typing. Each key is recorded in b, and only Enter
    ''' copies b into the box and queries the operator table.
    ''' </summary>
    Private Sub TxtOper_Pass_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtOper_Pass.KeyDown
        Dim st As String
        If e.KeyCode = Keys.Enter Then
            ' An empty buffer marks the login as failed without showing a message.
            If Trim(b) = "" Then
                StrPass = False
                Exit Sub
            Else
                TxtOper_Pass.Text = b
                b = Nothing
                MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@OperPass", MainCon)
                MainForm.StrSql.Parameters.AddWithValue("@OperPass", Trim(TxtOper_Pass.Text))
                ' Connection.State is non-zero while the shared connection is open, so it is
                ' closed and reopened before the reader is created.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader

                ' A match fills the operator name and code labels and unlocks the lot combo. The
                ' code label is what the gross-weight key filter passes to SKAccess.
                If MainForm.RSS.Read Then

                    lblUserName.Text = MainForm.RSS("OperName")
                    lblUserCode.Text = MainForm.RSS("Oper_Code")

                    StrPass = True
                    CboLot.Enabled = True
                    CboLot.Focus()
                Else
                    MsgBox("Invalid Password")
                    lblUserName.Text = ""
                    lblUserCode.Text = ""
                    StrPass = False
                    TxtOper_Pass.Focus()
                    Exit Sub
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape logs the operator out by clearing the labels and StrPass, so typing in the
            ' lot combo is blocked again.
            StrPass = False
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
            CmdAdd.Focus()
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace drops the last buffered character. Shift and the arrow keys in the next
            ' branch add nothing.
            If Len(b) > 0 Then b = Mid(b, 1, Len(b) - 1)
        ElseIf e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
        Else
            ' Any other key code is shifted by a fixed offset, with a further 48 for the digit
            ' keys, and the resulting character is appended to b. The buffer therefore holds these
            ' mapped characters rather than the raw key text.
            If (Keys.D0 <= e.KeyCode) AndAlso (Keys.D9 >= e.KeyCode) Then
                st = e.KeyCode + 138 + 48
            Else
                st = e.KeyCode + 138
            End If
            b = b + Chr(st)
        End If
    End Sub
    ''' <summary>
    ''' Pattern 1 paints the control aqua and any other value paints it white; callers passing False
    ''' get white because False converts to 0. The property is set late-bound, so any object with a
    ''' backcolor member works.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboLot_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CboLot.KeyPress
        ' Blocks typing into the lot combo until a password has been accepted.
        If StrPass = False Then e.Handled = True
    End Sub

    Private Sub CboLot_Leave(sender As Object, e As System.EventArgs) Handles CboLot.Leave
        BackColorSk(sender, False)

    End Sub

    Private Sub CboLot_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboLot.SelectedIndexChanged


    End Sub

    Private Sub TxtOper_Pass_Leave(sender As Object, e As System.EventArgs) Handles TxtOper_Pass.Leave
        BackColorSk(sender, False)

        ' Checks the stored password again on leaving the box. On failure the lot combo is
        ' disabled and focus returns here.
        If StrPass Then
            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@OperPass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@OperPass", Trim(TxtOper_Pass.Text))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader

            If MainForm.RSS.Read Then

                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")

                CboLot.Focus()
            Else
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                ' Disabling the combo keeps lot entry closed until a valid password is given
                ' again.
                CboLot.Enabled = False
                TxtOper_Pass.Focus()
                Exit Sub
            End If

        End If

    End Sub

    Private Sub CboPCounter_Enter(sender As Object, e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
        ' Sending F4 opens the combo's drop-down list on entry.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboPCounter_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' Enter with an empty counter stops here with a message.
            If Trim(CboPCounter.Text) = "" Then
                MsgBox("Fill Product Counter")
                Exit Sub
            End If

            ' Focus moves to the first of product, sub-product and tag type that is unconfirmed or
            ' empty, and to pieces when all three are set. The product list is reloaded only in
            ' this first branch.
            If Not BooProName Or Trim(CboProName.Text) = "" Then
                ' A counter code above zero, taken from after the backtick, limits the products to
                ' that counter; otherwise all active products are listed.
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and isnull(PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))), MainCon, "", 1)
                Else
                    CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' ", MainCon, "", 1)
                End If

                CboProName.Focus()
            ElseIf Not BooSubProName Or Trim(CboSubProName.Text) = "" Then
                CboSubProName.Focus()
            ElseIf Not BooTagtype Or Trim(CboTagType.Text) = "" Then
                CboTagType.Focus()
            Else
                TxtPcs.Focus()

            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the active counters, sorted by name.
            CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboBranch_Enter(sender As Object, e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        ' Opens the drop-down on entry, as the counter combo does.
        SendKeys.Send("{F4}")
    End Sub
End Class
