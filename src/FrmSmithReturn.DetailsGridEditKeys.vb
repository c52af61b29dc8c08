' Restricts keyboard editing in the MsfDetails grid, discarding all edit keystrokes while
' RadioShow is checked, forwarding Enter to the grid's KeyDown handler and limiting typing to
' certain columns.
Partial Public Class FrmSmithReturn
    Inherits System.Windows.Forms.Form

    Private Sub MsfDetails_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfDetails.KeyDownEdit
        If RadioShow.Checked = True Then
            e.Handled = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            ' Passes the field E1 rather than e, so the KeyDown handler sees E1's key data.
            MsfDetails_KeyDown(MsfDetails, E1)
            Exit Sub
        End If
    End Sub

    Private Sub MsfDetails_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MsfDetails.KeyPress
    End Sub

    Private Sub MsfDetails_KeyPressEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfDetails.KeyPressEdit
        If RadioShow.Checked = True Then
            e.Handled = True
            Exit Sub
        End If
        With MsfDetails
            ' Column 15 and columns 0–5 accept typed characters; for example, column 6 or 16
            ' swallows them.
            If .Col = 15 Then
            ElseIf .Col > 5 Then
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub CmbParty_Enter(sender As Object, e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
