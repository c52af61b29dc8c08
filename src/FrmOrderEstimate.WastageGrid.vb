' Handles mouse and keyboard input for two grids on the order estimate form: a double-click on
' MsfSA runs FillProduct, while MsfWastage keeps editing confined to column 2, with Enter moving
' down one row and Escape hiding the wastage frame.
Imports System.Data.Common
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub MsfSA_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        FillProduct()
    End Sub
    Private Sub MsfWastage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfWastage.KeyDown
        With MsfWastage
            If e.KeyCode = Keys.Enter Then
                ' Moves down only when a row lies below; with 5 rows (last index 4), Enter on row
                ' 4 stays on row 4.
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
            Else
                ' Marking keys as handled while editing any column other than 2 blocks changes
                ' there, so only column 2 takes input.
                If .Col <> 2 Then
                    e.Handled = True
                End If
            End If
        End With
    End Sub

    Private Sub MsfWastage_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfWastage.KeyPressEdit
        With MsfWastage
            If Chr(Asc(e.KeyChar)) = "Enter" Then
                .Row = .Row + 1
                .Col = 2
                .Focus()
            Else
                If .Col <> 2 Then
                    e.Handled = True
                End If
            End If
        End With
    End Sub

End Class
