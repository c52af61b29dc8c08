' Handles Enter and focus loss on the remarks box, and forces upper-case typing in two grid
' columns.
Imports BL = OBVITO.BL
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter reuses the staff-name box's Enter handling, passing the same key arguments.
            TxtStaffName_KeyDown(TxtStaffName, e)
        End If
    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, BL.BackColor.LostFocus)
    End Sub

    Private Sub MsfSA_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles MsfSA.SetupEditor
        With MsfSA
            ' Only columns 78 and 97 get upper case; the editor is cast to TextBox, so these
            ' columns must edit with a text box.
            If .Col = 78 Then
                Dim Txt As TextBox = .Editor
                Txt.CharacterCasing = CharacterCasing.Upper
            ElseIf .Col = 97 Then
                Dim txt As TextBox = .Editor
                txt.CharacterCasing = CharacterCasing.Upper
            End If

        End With
    End Sub
End Class
