' Handles keys in the MsfSA grid of the order estimate form and minimizes other open forms.
' MsfSalEstimate_KeyDown checks the key and the grid's current Col in a fixed order. The first
' matching branch acts and exits, so the specific column rules run before the generic Enter step
' to the next column. The branches move the cursor, copy cell text into the form's text boxes and
' pass the same key arguments on to their handlers. MsfSalEstimate_KeyDownEdit sends Return from
' an open cell editor back through that same dispatcher, so typing and navigating follow one set
' of column rules.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Branch order matters: moving the generic Enter branch above the column checks would stop
    ''' columns 80 to 83 and 97 from running their own logic.
    ''' </summary>
    Private Sub MsfSalEstimate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        Dim I As Integer
        With MsfSA
            ' F6 appends a row and selects it. With 3 rows, Rows.Count becomes 4 and Row becomes
            ' 3, the new last index.
            If e.KeyCode = Windows.Forms.Keys.F6 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 78
                .Focus() : Exit Sub
            End If

            If e.KeyCode = Windows.Forms.Keys.F1 And .Col = 88 Then
                FillProduct() : Exit Sub
            End If

            If e.KeyCode = Windows.Forms.Keys.F11 Then
                .Col = 81
                .Focus() : Exit Sub
            End If

            ' When the grid holds a single row, Enter adds the first data row the same way F6
            ' does.
            If e.KeyCode = Windows.Forms.Keys.Enter And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 78
                .Focus() : Exit Sub
            End If

            ' The Escape key arguments are passed on, so TxtEstNos_KeyDown handles Escape itself.
            If e.KeyCode = Windows.Forms.Keys.Escape Then
                TxtEstNos.Focus()
                TxtEstNos_KeyDown(TxtEstNos, e)
                Exit Sub
            End If

            ' F1 on column 97 sets SalesManCodeGrid to "SALES". It then shows PanelFind at a fixed
            ' size and position and fills CboFind with operators not flagged de or Retd, sorted by
            ' name.
            If e.KeyCode = Windows.Forms.Keys.F1 And .Col = 97 Then
                SalesManCodeGrid = "SALES"
                With PanelFind
                    .Width = 380
                    .Height = 200
                    .Top = 163
                    .Left = 435
                    .Visible = True
                    .Refresh()
                End With
                CboFind = conset.FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", conset.MainCon, "")
                CboFind.Focus() : Exit Sub
            End If

            If e.KeyCode = Windows.Forms.Keys.Enter And .Col = 97 Then
                TxtSalManCodeS.Text = .Item(.Row, .Col)
                ' For the company codes listed, a blank salesman cell ends handling. Every other
                ' company forwards Enter to TxtSalManCodeS_KeyDown even when the cell is blank.
                If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" _
                    Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" _
                    Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" _
                    Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" _
                    Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRR86" Or UCase(Trim(conset.compcode)) = "SRRV0" _
                    Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" _
                    Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" _
                    Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" _
                    Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" _
                    Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" _
                    Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" _
                    Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" _
                    Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" _
                    Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" _
                    Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" _
                    Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Then
                    If Trim(TxtSalManCodeS.Text) = "" Then Exit Sub
                    TxtSalManCodeS_KeyDown(TxtSalManCodeS, e)
                Else
                    TxtSalManCodeS_KeyDown(TxtSalManCodeS, e)
                End If
                Exit Sub
            End If
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col = 80 Then
                ' Column 80 acts only while column 78 is blank. The subproduct code is the number
                ' after the backtick in column 11. For "RING`25", InStr returns 5, Mid starts at 6
                ' to give "25", and Val gives 25. Without a backtick InStr returns 0, so Mid reads
                ' the whole text.
                If Trim(.Item(.Row, 78) & "") = "" Then
                    CboSubProName = conset.FillComboBox1(CboSubProName, "Select SubProName Name ,SubCode Code from Subproduct where SubCode=" & Val(Val(Mid(Trim(.Item(.Row, 11) & ""), InStr(Trim(.Item(.Row, 11) & ""), "`") + 1))), conset.MainCon, "", 1)
                    ' If no subproduct matches, a message is shown and the cell and cursor stay as
                    ' they were.
                    If CboSubProName.Items.Count > 0 Then
                        CboSubProName.Text = CboSubProName.Items(0)
                        .Item(.Row, 11) = CboSubProName.Text
                    Else
                        MsgBox("Invalid Product") : Exit Sub
                    End If
                    ' Column 10 gets the name of the product that owns the first Subproduct row
                    ' for a code parsed from column 11 the same way.
                    CboProName = conset.FillComboBox1(CboProName, "Select ProName Name ,ProCode Code from Product where Procode=(select top 1 ProCode from Subproduct where SubCode=" & Val(Val(Mid(Trim(.Item(.Row, 11) & ""), InStr(Trim(.Item(.Row, 11) & ""), "`") + 1))) & ")", conset.MainCon, "", 1)
                    If CboProName.Items.Count > 0 Then
                        CboProName.Text = CboProName.Items(0)
                        .Item(.Row, 10) = CboProName.Text
                    Else
                        MsgBox("Invalid Product") : Exit Sub
                    End If

                    FillValidate()
                    .Col = 81
                    .Focus()
                End If
                Exit Sub
            End If
            ' Columns 81 and 83 have their own steps only while column 78 is blank. Otherwise
            ' Enter falls through to the generic step to the next column.
            If e.KeyCode = Windows.Forms.Keys.Enter And Trim(.Item(.Row, 78) & "") = "" And .Col = 81 Then
                FillValidate()
                .Col = 82
                .Focus() : Exit Sub
            End If
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col = 82 Then
                ' Column 84 becomes column 82 minus column 83 with three decimals, so 10.5 and
                ' 2.25 give "8.250". The column 83 branch stores the same difference without
                ' formatting.
                .Item(.Row, 84) = Format(Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & ""), "0.000")
                FillValidate()
                .Col = 83
                .Focus() : Exit Sub
            End If
            If e.KeyCode = Windows.Forms.Keys.Enter And Trim(.Item(.Row, 78) & "") = "" And .Col = 83 Then
                .Item(.Row, 84) = Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & "")
                FillValidate()
                .Col = 84
                .Focus() : Exit Sub
            End If
            ' Enter and F3 on column 78 both copy the cell into TxtTagNo and pass the key on to
            ' TxtTagNo_KeyDown.
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col = 78 Then
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                TxtTagNo_KeyDown(TxtTagNo, e) : Exit Sub
            End If
            If e.KeyCode = Windows.Forms.Keys.F3 And .Col = 78 Then
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                TxtTagNo_KeyDown(TxtTagNo, e) : Exit Sub
            End If


            ' The generic Enter step moves one column right. Setting e.Handled stops the grid from
            ' also applying its own Enter handling. On the last column it does nothing.
            If e.KeyCode = Windows.Forms.Keys.Enter And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus() : Exit Sub
            End If

            If e.KeyCode = Windows.Forms.Keys.Delete Or (e.KeyCode = Windows.Forms.Keys.D AndAlso e.Modifiers = Windows.Forms.Keys.Alt) Then
                ' Fixed header rows are never deleted.
                If .Row < .Rows.Fixed Then Exit Sub
                I = 0
NextRemoveAt:
                ' Each LstStone item whose subitem 13 numerically equals the row's column 76 is
                ' removed. After every removal the GoTo restarts the scan from index 0, because
                ' RemoveAt shifts the later items down. SnoFill then renumbers the remaining rows.
                For I = 0 To LstStone.Items.Count - 1
                    If Val(LstStone.Items(I).SubItems(13).Text) = Val(.Item(.Row, 76) & "") Then LstStone.Items.RemoveAt(I) : GoTo NextRemoveAt
                Next I
                .Rows.Remove(.Row)
                SnoFill(MsfSA)
                Exit Sub
            End If

            ' Reached only when no earlier branch exited. Any other key on column 80 opens
            ' CboSASubName as if it had been clicked.
            If .Col = 80 Then
                CboSASubName.Focus()
                CboSASubName_Click(CboSASubName, conset.SKClick)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Runs while a cell editor is open. Return refocuses the grid and replays
    ''' MsfSalEstimate_KeyDown with the arguments stored in conset.E1. On the last column e.Handled
    ''' is left unset.
    ''' </summary>
    Private Sub MsfSalEstimate_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSA.KeyDownEdit
        With MsfSA
            If e.KeyCode = Keys.Return And .Col = .Cols.Count - 1 Then
                MsfSA.Focus()
                MsfSalEstimate_KeyDown(MsfSA, conset.E1) : Exit Sub
            End If

            If e.KeyCode = Keys.F1 And .Col = 88 Then
                FillProduct() : Exit Sub
            End If

            If e.KeyCode = Keys.Return And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                MsfSA.Focus()
                MsfSalEstimate_KeyDown(MsfSA, conset.E1) : Exit Sub
            End If
        End With
    End Sub


    ''' <summary>
    ''' Minimizes every open form except those whose Tag is "mainform" and those with this form's
    ''' Name. Because the check is by name, other instances of this form stay as they are.
    ''' </summary>
    Private Sub VisibleSep()

        For Each frm As Form In System.Windows.Forms.Application.OpenForms
            If Not Trim(frm.Tag) = "mainform" And Not Trim(frm.Name) = Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged
    End Sub
End Class
