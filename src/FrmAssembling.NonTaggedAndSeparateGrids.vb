' Handles keyboard entry in two grids on the assembling form and colours a combo box when it gets
' focus. In the non-tagged grid, Enter moves the cursor across the columns. On column 4 or 5 it
' also rewrites column 6 as column 4 minus column 5, and on the last complete row it appends a new
' row. F3 always appends a row, and Delete removes one only in new mode. In the old-item grid,
' typing is allowed only in columns 5 and 13. Most paths call Calc after changing cells so that
' totals follow the grid.
Partial Public Class FrmAssembling
    Inherits System.Windows.Forms.Form

    Private Sub MsfNonTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfNonTaged.KeyDown
        With MsfNonTaged
            If e.KeyCode = Keys.Enter Then
                If .Col = 6 Then
                    ' A row is appended only when the cursor is on the final row and columns 3 and
                    ' 4 both hold positive numbers. Otherwise the cursor goes back to column 3 of
                    ' the same row.
                    If .Row = .Rows.Count - 1 And Val(.Item(.Row, 4) & "") > 0 And Val(.Item(.Row, 3) & "") > 0 Then
                        Calc()
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Row + 1
                        .Col = 1
                        .Focus()
                    Else
                        Calc()
                        .Col = 3
                        .Focus()
                    End If
                ElseIf .Col = 1 Then
                    Calc()
                    .Col = 2
                    .Focus()
                ElseIf .Col = 4 Then
                    ' Both inputs are reformatted to three decimals before the difference is
                    ' taken, so 12.5 and 2.25 become 12.500, 2.250 and 10.250.
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 5) & ""), "0.000")
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & ""), "0.000")
                    Calc()
                    .Col = 6
                    .Focus()
                    MsfNonTaged_KeyDown(MsfNonTaged, E1)
                ElseIf .Col = 5 Then
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 5) & ""), "0.000")
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & ""), "0.000")
                    Calc()
                    .Col = 6
                    .Focus()
                    MsfNonTaged_KeyDown(MsfNonTaged, E1)
                Else
                    Calc()
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If
            ElseIf e.KeyCode = Keys.F3 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Then
                If RadioNew.Checked = True Then
                    ' Removing rows is limited to new mode, so existing records keep their lines.
                    .Rows.Remove(.Row)
                    Calc()
                End If
            End If

        End With
    End Sub
    ''' <summary>
    ''' Leaving the other-charges box recomputes totals so that they include its value.
    ''' </summary>
    Private Sub TxtOthers_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Leave
        Calc()
    End Sub

    Private Sub MsfSeperate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfOldItem.KeyDown
        With MsfOldItem
            If e.KeyCode = Keys.Enter Then
                ' Enter on column 5 skips straight to column 13, the other editable column.
                If .Col = 5 Then
                    .Col = 13
                    .Focus()
                End If
                Calc()
            ElseIf e.KeyCode = Keys.Delete Then
                ' After a removal the cursor returns to column 5 so that entry can continue.
                .Rows.Remove(.Row)
                .Col = 5
                .Focus()
                Calc()
            End If
        End With
    End Sub
    Private Sub MsfSeperate_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfOldItem.KeyPressEdit
        With MsfOldItem
            ' Typed keys are swallowed everywhere except columns 5 and 13.
            If (.Col <> 5) And (.Col <> 13) Then e.Handled = True
        End With
    End Sub
    ''' <summary>
    ''' The backcolor property is late-bound, so it resolves at run time on whatever control is
    ''' passed. Pattern 1 gives aqua, 2 gives a light orange (255, 224, 192), and any other value
    ''' gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        Call BackColorSk(sender, 1)
    End Sub

End Class
