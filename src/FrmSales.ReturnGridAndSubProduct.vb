' Handles keyboard entry in the MsfSR sales-return grid and the sub-product combo. Keys in MsfSR
' add or delete rows and move the cursor across columns. On column 80 they resolve a code typed in
' column 11 into sub-product and product names through database lookups, and then call
' FillValidateSR1. Deleting a row also drops the linked entries from LstPurStone or LstStone,
' matched on grid columns, so those lists follow the rows that remain. Escape hands control back
' to TxtEstNos by forwarding the same key event.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub MsfSR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSR.KeyDown
        With MsfSR
            Dim K As Integer
            If e.KeyCode = Keys.F3 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 78
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 78
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Then
                ' Walks backward so that RemoveAt does not shift items not yet checked; an item is
                ' removed only when subitem 22 matches column 1 and subitem 36 matches column 59.
                For K = LstPurStone.Items.Count - 1 To 0 Step -1
                    If LstPurStone.Items.Item(K).SubItems(22).Text = Trim(.Item(.Row, 1) & "") And LstPurStone.Items.Item(K).SubItems(36).Text = Trim(.Item(.Row, 59) & "") Then
                        LstPurStone.Items.RemoveAt(K)
                    End If
                Next
                .Rows.Remove(.Row)
                SnoFill(MsfSR)
            ElseIf e.KeyCode = Keys.Escape Then
                TxtEstNos.Focus()
                ' Passes the same event on, so TxtEstNos reacts as if Escape had been pressed
                ' there.
                TxtEstNos_KeyDown(TxtEstNos, e)
            ElseIf e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 Then
            ElseIf e.KeyCode = Keys.Enter And .Col = 80 Then
                ' Enter on the last column or on column 78 falls into empty branches and does
                ' nothing, which keeps the later branches from moving the cursor.
                If Trim(.Item(.Row, 78) & "") = "" Then
                    ' The code is the text after the first backtick in column 11, so "Ring`25"
                    ' gives 25; with no backtick InStr returns 0, and the whole text goes to Val.
                    CboSubProName = conset.FillComboBox1(CboSubProName, "Select SubProName Name ,SubCode Code from SubProduct with (nolock) where SubCode=" & Val(Val(Mid(Trim(.Item(.Row, 11) & ""), InStr(Trim(.Item(.Row, 11) & ""), "`") + 1))) & "", conset.MainCon, "", 1)
                    If CboSubProName.Items.Count > 0 Then
                        CboSubProName.Text = CboSubProName.Items.Item(0)
                        .Item(.Row, 11) = CboSubProName.Text

                    Else
                        MsgBox("Invalid Product")
                        Exit Sub
                    End If
                    ' The product is found through the ProCode of the sub-product, and its name is
                    ' written to column 10.
                    CboProName = conset.FillComboBox1(CboProName, "Select ProName Name ,ProCode Code from Product with (nolock) where Procode=(select top 1 ProCode from SubProduct with (nolock) where SubCode=" & Val(Val(Mid(Trim(.Item(.Row, 11) & ""), InStr(Trim(.Item(.Row, 11) & ""), "`") + 1))) & ")", conset.MainCon, "", 1)
                    If CboProName.Items.Count > 0 Then
                        CboProName.Text = CboProName.Items.Item(0)
                        .Item(.Row, 10) = CboProName.Text

                    Else
                        MsgBox("Invalid Product")
                        Exit Sub
                    End If

                    FillValidateSR1()
                    .Col = 81
                    .Focus()
                End If
            ElseIf e.KeyCode = Keys.Enter And Trim(.Item(.Row, 78) & "") = "" And .Col = 81 Then

                FillValidateSR1()
                .Col = 82
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 82 Then
                ' Column 84 is column 82 minus column 83, formatted to three decimals, so 10.5 and
                ' 0.25 give "10.250"; the column-83 branch stores the same difference unformatted.
                .Item(.Row, 84) = Format(Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & ""), "0.000")
                FillValidateSR1()
                .Col = 83
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 83 Then
                .Item(.Row, 84) = Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & "")
                FillValidateSR1()
                .Col = 84
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 78 Then
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                ' Reached for Enter on any column other than the last or 78; e.Handled stops the
                ' grid's own Enter handling before the cursor moves one column right.
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Or e.KeyCode = Keys.D And e.Modifiers = Keys.Alt Then
                ' Plain Delete is caught by the earlier branch, so this branch is reached by
                ' Alt+D.
                K = 0
FIND:
                ' Each removal makes GoTo restart the scan at index 0, so no shifted item is
                ' skipped, and every LstStone item whose subitem 13 numerically equals column 76
                ' is removed.
                For K = 0 To LstStone.Items.Count - 1
                    If Val(LstStone.Items.Item(K).SubItems(13).Text) = Val(.Item(.Row, 76) & "") Then
                        LstStone.Items.RemoveAt(K)
                        GoTo FIND
                    End If
                Next
                .Rows.Remove(.Row)
                SnoFill(MsfSR)
            ElseIf .Col = 80 Then
                ' Any other key on column 80 moves focus to CboSASubName and runs its click
                ' handler with conset.SKClick.
                CboSASubName.Focus()
                CboSASubName_Click(CboSASubName, conset.SKClick)
            End If
        End With
    End Sub

    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSRBillNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads sub-product names sorted by name, treating rows with a null Active as
            ' active, then sends F4 to open the list.
            CboSubProduct = conset.FillComboBoxNormal(CboSubProduct, "Select SubProName Name from SubProduct with (nolock) where isnull(Active,'')<>'N' Order by Name", conset.MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtEstNos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEstNos.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
