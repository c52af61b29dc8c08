' Hides the rich text box when Escape is pressed in it, and turns the cell list aqua when it gains
' focus.
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    Private Sub RichTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox1.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Only Escape hides the box; other keys go through unchanged.
            RichTextBox1.Visible = False
        End If
    End Sub

    Private Sub LstCell_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCell.Enter
        LstCell.BackColor = Color.Aqua
    End Sub
End Class
