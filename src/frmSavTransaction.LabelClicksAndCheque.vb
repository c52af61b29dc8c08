' Clicking a label runs the matching command button's click handler, with the button passed as
' sender, and pressing Enter on the cheque option moves focus to the old-bank combo box.
Imports System.Data.OleDb
Imports ADODB
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub LblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub LblExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdExit_Click(CmdExit, e)
    End Sub
    Private Sub RadioCheque_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioCheque.Enter

    End Sub
    Private Sub RadioCheque_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioCheque.KeyDown
        ' Key code 13 is the Enter key.
        If e.KeyCode = 13 Then CboBankOld.Focus()
    End Sub
    Private Sub LblView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdView_Click(CmdView, e)
    End Sub
End Class
