' Drives keyboard handling for the MsfSA grid: keys append rows, step through fixed columns, open
' lookups, compute column 84 and delete rows together with their linked LstStone entries.
' KeyDownEdit sends Enter from the cell editor back into KeyDown, so both share one set of column
' rules. Several branches copy the current cell into a textbox and replay the key event into that
' textbox's KeyDown handler, which then acts on the copied value. In the ElseIf chain the first
' matching branch wins, so column-specific Enter branches must stay above the generic move-right
' branch. VisibleSep minimizes the other open forms.
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub MsfSalEstimate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        With MsfSA
            If e.KeyCode = Keys.F6 Then
                ' F6 appends a row; Rows.Count - 1 is the index of that new last row, and the
                ' cursor lands in its column 78.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1 : .Col = 78
                .Focus()
            ElseIf e.KeyCode = Keys.F1 And .Col = 88 Then
                FillProduct()
            ElseIf e.KeyCode = Keys.F11 Then
                .Col = 81
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1 : .Col = 78
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                TxtEstNos.Focus()
                ' The same Escape event is replayed, so TxtEstNos_KeyDown sees Escape as if the
                ' user pressed it there.
                TxtEstNos_KeyDown(TxtEstNos, e)
            ElseIf e.KeyCode = Keys.F1 And .Col = 97 Then
                SalesManCodeGrid = "SALES"
                With PanelFind
                    ' The find panel is placed at fixed pixel values; the combo then lists
                    ' operators whose de and Retd flags are not "Y", ordered by name.
                    .Width = 380 : .Height = 200
                    .Top = 163 : .Left = 435
                    .Visible = True
                    .Refresh()
                End With
                CboFind = FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator with (nolock) where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
                CboFind.Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 97 Then
                TxtSalManCodeS.Text = .Item(.Row, .Col)
                ' For the listed company codes an empty cell skips TxtSalManCodeS_KeyDown; for
                ' every other code the handler runs even when the cell is empty.
                If (UCase(Trim(compcode)) = "SRR83") Or (UCase(Trim(compcode)) = "SRRL0") Or (UCase(Trim(compcode)) = "SRRG0") Or (UCase(Trim(compcode)) = "MMMMM") Or (UCase(Trim(compcode)) = "IIIII") Or (UCase(Trim(compcode)) = "RRRRR") Or (UCase(Trim(compcode)) = "JJJJJ") _
                    Or (UCase(Trim(compcode)) = "NNNNN") Or (UCase(Trim(compcode)) = "SRRQ0") Or (UCase(Trim(compcode)) = "SRRE0") Or (UCase(Trim(compcode)) = "DDDDD") Or (UCase(Trim(compcode)) = "KKKKK") Or (UCase(Trim(compcode)) = "SRR86") Or (UCase(Trim(compcode)) = "SRRV0") Or (UCase(Trim(compcode)) = "SRR11") Or (UCase(Trim(compcode)) = "SRRAQ") Or (UCase(Trim(compcode)) = "SRRAR") Or (UCase(Trim(compcode)) = "SRRA0") Or (UCase(Trim(compcode)) = "SRRD0") Or (UCase(Trim(compcode)) = "SRRB4") Or (UCase(Trim(compcode)) = "SRRB5") Or (UCase(Trim(compcode)) = "SRRR0") _
                    Or (UCase(Trim(compcode)) = "SRRA4") Or (UCase(Trim(compcode)) = "SRRE8") Or (UCase(Trim(compcode)) = "SRRH0") Or (UCase(Trim(compcode)) = "SRRI0") Or (UCase(Trim(compcode)) = "SRRC8") Or (UCase(Trim(compcode)) = "AEJ12") Or (UCase(Trim(compcode)) = "SRRB8") Or (UCase(Trim(compcode)) = "SRRC7") Or (UCase(Trim(compcode)) = "SRRD4") Or (UCase(Trim(compcode)) = "SRRC9") Or (UCase(Trim(compcode)) = "SRRB1") Or (UCase(Trim(compcode)) = "SRRC4") Or (UCase(Trim(compcode)) = "SRRB7") Or (UCase(Trim(compcode)) = "SRRB2") Or (UCase(Trim(compcode)) = "SRRD8") Or (UCase(Trim(compcode)) = "SRRE5") Or (UCase(Trim(compcode)) = "SRRE1") Or (UCase(Trim(compcode)) = "IIIII") _
                    Or (UCase(Trim(compcode)) = "RRRRR") Or (UCase(Trim(compcode)) = "JJJJJ") Or (UCase(Trim(compcode)) = "SRRD9") Or (UCase(Trim(compcode)) = "SRRB6") Or (UCase(Trim(compcode)) = "SRRP0") Or (UCase(Trim(compcode)) = "SRRA7") Then
                    If Trim(TxtSalManCodeS.Text) = "" Then
                    Else
                        TxtSalManCodeS_KeyDown(TxtSalManCodeS, e)
                    End If
                Else
                    TxtSalManCodeS_KeyDown(TxtSalManCodeS, e)
                End If
            ElseIf e.KeyCode = Keys.Enter And .Col = 80 Then
                ' Work happens only when column 78 is empty. The text after the first backtick in
                ' column 11 is read as the SubCode, e.g. "ABC`25" gives InStr 4, Mid from 5 yields
                ' "25", Val gives 25; with no backtick InStr is 0 and the whole text goes to Val.
                If Trim(CStr(.Item(.Row, 78) & "")) = "" Then
                    CboSubProName = FillComboBox1(CboSubProName, "Select SubProName Name ,SubCode Code from SubProduct with (nolock) where SubCode=" & Val(Val(Mid(Trim(CStr(.Item(.Row, 11) & "")), (InStr(Trim(CStr(.Item(.Row, 11) & "")), "`") + 1)))) & "", MainCon, "", 1)
                    If CboSubProName.Items.Count > 0 Then
                        CboSubProName.Text = CboSubProName.Items(0) : .Item(.Row, 11) = CboSubProName.Text
                    Else
                        MsgBox("Invalid Product")
                        Exit Sub
                    End If
                    ' The product is found through the ProCode of the matching SubProduct row, and
                    ' its first item is written to column 10; an empty result stops here with a
                    ' message.
                    CboProName = FillComboBox1(CboProName, "Select ProName Name ,ProCode Code from Product with (nolock) where Procode=(select top 1 ProCode from SubProduct with (nolock) where SubCode=" & Val(Val(Mid(Trim(CStr(.Item(.Row, 11) & "")), (InStr(Trim(CStr(.Item(.Row, 11) & "")), "`") + 1)))) & ")", MainCon, "", 1)
                    If CboProName.Items.Count > 0 Then
                        CboProName.Text = CboProName.Items(0) : .Item(.Row, 10) = CboProName.Text
                    Else
                        MsgBox("Invalid Product")
                        Exit Sub
                    End If
                    FillValidate()
                    .Col = 81
                    .Focus()
                End If
            ElseIf e.KeyCode = Keys.Enter And Trim(CStr(.Item(.Row, 78) & "")) = "" And .Col = 81 Then
                FillValidate()
                .Col = 82
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 82 Then
                ' Column 84 is column 82 minus column 83 to three decimals, e.g. 10.5 and 0.25
                ' give "10.250"; the column 83 branch stores the same difference unformatted.
                .Item(.Row, 84) = Format(Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & ""), "0.000")
                FillValidate()
                .Col = 83
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And Trim(CStr(.Item(.Row, 78) & "")) = "" And .Col = 83 Then
                .Item(.Row, 84) = Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & "")
                FillValidate()
                .Col = 84
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 78 Then
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                TxtTagNo_KeyDown(TxtTagNo, e)
            ElseIf e.KeyCode = Keys.F3 And .Col = 78 Then
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                TxtTagNo_KeyDown(TxtTagNo, e)
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                ' Handled stops the grid's own Enter movement so only the one-column step to the
                ' right applies.
                e.Handled = True
                .Row = .Row : .Col = .Col + 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D AndAlso e.Modifiers = Keys.Alt) Then   'delete row
                Dim i As Integer : i = 0
' RemoveAt shifts later indexes while the loop bound stays fixed, so the scan restarts from zero
' after each removal; it ends only when no LstStone item's subitem 13 matches column 76 of the row
' being deleted.
TagA:           For i = 0 To LstStone.Items.Count - 1
                    If Val(LstStone.Items(i).SubItems(13).Text) = Val(.Item(.Row, 76) & "") Then
                        LstStone.Items.RemoveAt(i)
                        GoTo TagA
                    End If
                Next
                .Rows.Remove(.Row)
                SnoFill(MsfSA)
            ' Any other key while in column 80 hands focus to CboSASubName and runs its click
            ' handler.
            ElseIf .Col = 80 Then
                CboSASubName.Focus()
                CboSASubName_Click(CboSASubName, SKClick)
            End If
        End With
    End Sub

    Private Sub MsfSalEstimate_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSA.KeyDownEdit
        With MsfSA
            ' Both Enter branches pass E1 rather than the editor's e into KeyDown, so KeyDown
            ' decides using the key E1 carries.
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 Then
                MsfSA.Focus()
                MsfSalEstimate_KeyDown(MsfSA, E1)
            ElseIf e.KeyCode = Keys.F1 And .Col = 88 Then
                FillProduct()
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                MsfSA.Focus()
                MsfSalEstimate_KeyDown(MsfSA, E1)
            End If
        End With
    End Sub
    Private Sub VisibleSep()
        For Each Form1 As Form In Application.OpenForms
            ' Every open form is minimized except those tagged "mainform" and any whose name
            ' equals this form's name.
            If (Trim(Form1.Tag) <> "mainform") And (Trim(Form1.Name) <> Me.Name) Then
                Form1.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged

    End Sub

End Class
