' Handles keys and mouse for two grids: double-clicking MsfSA runs FillProduct, while in
' MsfWastage Enter steps to column 2 of the next row and Escape hides FrameWastage. While a cell
' is being edited, keys typed in any column other than 2 are swallowed.
Imports C1.Win.C1FlexGrid
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub MsfSA_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        Call FillProduct()
    End Sub

    Private Sub MsfWastage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfWastage.KeyDown
        With MsfWastage
            If e.KeyCode = Keys.Enter Then
                ' Stops at the last row: with 5 rows, Row 4 stays 4 and only the column resets to
                ' 2.
                If .Row < .Rows.Count - 1 Then .Row += 1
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
                If .Row < .Rows.Count - 1 Then .Row += 1
                .Col = 2
                .Focus()
            ' Marking these keys handled keeps column 2 the only column that takes typed input.
            ElseIf .Col <> 2 Then
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub MsfWastage_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfWastage.KeyPressEdit
        With MsfWastage
            If Chr(Asc(e.KeyChar)) = "Enter" Then
                .Row += 1
                .Col = 2
                .Focus()
            ' Swallows typed characters outside column 2, matching KeyDownEdit.
            ElseIf .Col <> 2 Then
                e.Handled = True
            End If
        End With
    End Sub
End Class
