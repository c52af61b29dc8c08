' Pressing Enter moves focus from the branch combo to the end date and then to the view button,
' and the branch combo calls BackColorSk with 1 on entry and 0 on leaving.
Imports System.Data.SqlClient
' More handlers of the screen's controls, as its sibling screens handle the same controls.
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Key code 13 is Enter. Other keys leave focus where it is.
        If e.KeyCode = 13 Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = 13 Then
            CmdView.Focus()
        End If
    End Sub
End Class
