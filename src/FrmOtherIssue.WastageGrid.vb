' Drives keyboard navigation in the wastage grid: Enter moves down a row and back to column 2,
' Escape hides the wastage frame, and typing is blocked outside column 2. A double-click on MsfSA
' runs FillProduct.
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub MsfSA_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        FillProduct()
    End Sub

    Private Sub MsfWastage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfWastage.KeyDown
        With MsfWastage
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Rows.Count - 1 is the last row's index, so on the last row Enter keeps the
                    ' row and only moves back to column 2.
                    If .Row < .Rows.Count - 1 Then .Row = .Row + 1
                    .Col = 2
                    .Focus()
                Case Keys.Escape
                    FrameWastage.Visible = False
            End Select
        End With
    End Sub

    Private Sub MsfWastage_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfWastage.KeyDownEdit
        With MsfWastage
            Select Case e.KeyCode
                Case Keys.Enter
                    If .Row < .Rows.Count - 1 Then .Row = .Row + 1
                    .Col = 2
                    .Focus()
                Case Else
                    ' Marking the key handled outside column 2 leaves column 2 as the only column
                    ' that takes typed input.
                    If .Col <> 2 Then e.Handled = True
            End Select
        End With
    End Sub

    Private Sub MsfWastage_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfWastage.KeyPressEdit
        With MsfWastage
            If Chr(Asc(e.KeyChar)) = "Enter" Then
                .Row = .Row + 1
                .Col = 2
                .Focus()
            Else
                If .Col <> 2 Then e.Handled = True
            End If
        End With
    End Sub
End Class
