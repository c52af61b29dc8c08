' Entering the branch list passes 1 to BackColorSk and leaving it passes 0, Enter sends focus on
' to the from date, and Field_Changed takes branch selection changes and grid clicks without doing
' anything.
Partial Public Class FrmDayAbstruct
    Inherits System.Windows.Forms.Form

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter goes on from the branches to the from date.</summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged, Msf.Click
    End Sub
End Class
