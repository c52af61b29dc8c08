' Handles keyboard input for the MsfSA grid on FrmOtherIssue. Enter walks the cursor across
' columns, running lookups, validation (FillValidate) and a subtraction at fixed column numbers.
' F1, F3 and F6 open lookups or add rows, and Delete removes a row together with its matching
' LstStone entries. Key presses made while a cell is being edited are routed back into the same
' KeyDown handler. A separate helper minimizes every other open form.
Imports System
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Drawing.Color
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The branches form one ElseIf chain, so the first matching condition wins. For example, Enter
    ''' in column 81 when column 78 is non-empty skips the FillValidate branch and falls to the
    ''' generic move-right branch.
    ''' </summary>
    Private Sub MsfSalEstimate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        With MsfSA
            If e.KeyCode = Keys.F6 Then
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Col = 78 : .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Col = 78 : .Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                TxtEstNos.Focus() : TxtEstNos_KeyDown(TxtEstNos, e)
            ElseIf e.KeyCode = Keys.F1 And .Col = 97 Then
                ' Stores "SALES" in SalesManCodeGrid, then shows PanelFind at a fixed size and
                ' position. It fills CboFind with operators whose de and Retd flags are not 'Y'.
                SalesManCodeGrid = "SALES"
                With PanelFind : .Width = 380 : .Height = 200 : .Top = 163 : .Left = 435 : .Visible = True : .Refresh()
                    CboFind = FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator with (nolock) where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "") : CboFind.Focus()
                End With
            ElseIf e.KeyCode = Keys.Enter And .Col = 97 Then
                TxtSalManCodeS.Text = .Item(.Row, .Col)
                ' For the listed compcode values, an empty salesman cell ends the handler without
                ' calling TxtSalManCodeS_KeyDown. For all other companies, that handler runs even
                ' when the cell is empty.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
                    If Trim(TxtSalManCodeS.Text) = "" Then Exit Sub
                    TxtSalManCodeS_KeyDown(TxtSalManCodeS, e)
                Else
                    TxtSalManCodeS_KeyDown(TxtSalManCodeS, e)
                End If
            ElseIf e.KeyCode = Keys.Enter And .Col = 80 Then
                ' Product lookup runs only when column 78 is empty.
                If Trim(.Item(.Row, 78) & "") = "" Then
                    ' The sub-product code is read from column 11 as the number after the
                    ' backtick, so "Ring`125" yields 125. With no backtick, InStr returns 0 and
                    ' Mid starts at position 1, so the whole text goes through Val.
                    CboSubProName = FillComboBox1(CboSubProName, "Select SubProName Name ,SubCode Code from SubProduct with (nolock) where SubCode=" & Val(Val(Mid(Trim(.Item(.Row, 11) & ""), InStr(Trim(.Item(.Row, 11) & ""), "`") + 1))), MainCon, "", E_Combo.ComboWithCodeWithName)
                    ' The first matching sub-product name is written back into column 11. If no
                    ' row matches, a message is shown and the cursor stays put.
                    If CboSubProName.Items.Count > 0 Then CboSubProName.Text = CboSubProName.Items.Item(0) : .Item(.Row, 11) = CboSubProName.Text Else MsgBox("Invalid Product") : Exit Sub
                    CboProName = FillComboBox1(CboProName, "Select ProName Name ,ProCode Code from Product with (nolock) where Procode=(select top 1 ProCode from SubProduct with (nolock) where SubCode=" & Val(Val(Mid(Trim(.Item(.Row, 11) & ""), InStr(Trim(.Item(.Row, 11) & ""), "`") + 1))) & ")", MainCon, "", E_Combo.ComboWithCodeWithName)
                    If CboProName.Items.Count > 0 Then CboProName.Text = CboProName.Items.Item(0) : .Item(.Row, 10) = CboProName.Text Else MsgBox("Invalid Product") : Exit Sub
                    FillValidate() : .Col = 81 : .Focus()
                End If
            ElseIf e.KeyCode = Keys.Enter And Trim(.Item(.Row, 78) & "") = "" And .Col = 81 Then
                FillValidate() : .Col = 82 : .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 82 Then
                ' Column 84 is column 82 minus column 83, formatted to three decimals. For
                ' example, 10.5 and 0.25 give "10.250".
                .Item(.Row, 84) = Format((Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & "")), "0.000")
                FillValidate() : .Col = 83 : .Focus()
            ElseIf e.KeyCode = Keys.Enter And Trim(.Item(.Row, 78) & "") = "" And .Col = 83 Then
                ' In this branch the difference is stored unformatted, so 10.5 and 0.25 give
                ' 10.25.
                .Item(.Row, 84) = (Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & "")) : FillValidate() : .Col = 84 : .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 78 Then
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                TxtTagNo_KeyDown(TxtTagNo, e)
            ElseIf e.KeyCode = Keys.F1 And .Col = 78 Then
                TxtTagNo.Text = .Item(.Row, .Col) & "" : FillTagIDs()

            ElseIf e.KeyCode = Keys.F3 And .Col = 78 Then
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                TxtTagNo_KeyDown(TxtTagNo, e)
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                ' Marking the key as handled keeps the grid's own Enter movement from adding a
                ' second move on top of the one-column step right.
                e.Handled = True : .Row = .Row : .Col = .Col + 1 : .Focus()

            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D And e.Modifiers = Keys.Alt) Then
' Each removal shifts the later indexes, so the scan restarts at index 0 after every match. It
' ends only when no LstStone item's subitem 13 equals the row's column 76 value.
label:
                For i As Integer = 0 To LstStone.Items.Count - 1
                    If Val(LstStone.Items.Item(i).SubItems(13).Text) = Val(.Item(.Row, 76) & "") Then
                        LstStone.Items.RemoveAt(i)
                        GoTo label
                    End If
                Next
                ' The grid row is removed only after all of its linked LstStone entries are gone;
                ' then SnoFill is run on the grid.
                .Rows.Remove(.Row) : SnoFill(MsfSA)
            ' Any key not matched above while in column 80 opens the CboSASubName selection
            ' through its click handler.
            ElseIf .Col = 80 Then
                CboSASubName.Focus() : CboSASubName_Click(CboSASubName, SKClick)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Edit-mode key presses are sent back into MsfSalEstimate_KeyDown with E1 rather than e, so
    ''' the branches there see E1's key.
    ''' </summary>
    Private Sub MsfSalEstimate_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSA.KeyDownEdit
        With MsfSA
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 Then
                MsfSA.Focus() : MsfSalEstimate_KeyDown(MsfSA, E1)
            ElseIf e.KeyCode = Keys.F1 And .Col = 78 Then
                TxtTagNo.Text = .Item(.Row, .Col) & "" : FillTagIDs()
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                e.Handled = True : MsfSA.Focus() : MsfSalEstimate_KeyDown(MsfSA, E1)
            End If
        End With
    End Sub

    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            ' Forms tagged "mainform" and this form itself, matched by name, are never minimized.
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged
    End Sub
End Class
