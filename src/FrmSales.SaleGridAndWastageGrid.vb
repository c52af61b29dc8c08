' Handles keyboard and mouse events for the sale grid and the wastage grid on the sales form. A
' double-click on the sale grid calls FillProduct. In the wastage grid, Enter moves one row down
' and back to column 2, Escape hides the wastage frame, and edit keys in any column other than 2
' are marked handled.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

#Region "PrintBIll"

    Private Sub MsfSA_LeaveEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles MsfSA.LeaveEdit
    End Sub

    Private Sub MsfSA_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        FillProduct()
    End Sub

#End Region

#Region "Wastage"
    Private Sub MsfWastage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfWastage.KeyDown
        With MsfWastage
            If e.KeyCode = Keys.Enter Then
                ' The row stops at the last row: with 5 rows (indices 0 to 4), Enter on row 4
                ' stays on row 4, but the column still resets to 2.
                If .Row < .Rows.Count - 1 Then .Row = .Row + 1
                .Col = 2
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                FrameWastage.Visible = False
            End If
        End With
    End Sub

    Private Sub MsfWastage_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfWastage.KeyDownEdit
        With MsfWastage
            If e.KeyCode = Keys.Enter Then
                If .Row < .Rows.Count - 1 Then .Row = .Row + 1
                .Col = 2
                .Focus()
            ' Non-Enter keys are marked handled while an editor is open outside column 2, so only
            ' column 2 takes keyboard edits.
            ElseIf .Col <> 2 Then
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub MsfWastage_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfWastage.KeyPressEdit
        With MsfWastage
            If Chr(Asc(e.KeyChar)) = "Enter" Then
                .Row = .Row + 1
                .Col = 2
                .Focus()
            ' Applies the same column 2 restriction as KeyDownEdit to typed characters.
            ElseIf .Col <> 2 Then
                e.Handled = True
            End If
        End With
    End Sub
#End Region

End Class
