' Gives the form's command buttons a hover look and makes the silver-rate box fillable only by
' lookup. Button hover and leave events call SKimage with the sender and 1 or 0, and the rate
' box's Enter and Leave events call BackColorSk the same way. The rate box swallows typing, fills
' itself from bullion on F1, and passes focus to CboSavNo on Enter.
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hover passes 1 and the matching MouseLeave handler passes 0, so SKimage is told which state
    ''' to show for whichever button raised the event.
    ''' </summary>
    Private Sub CmdHandImPort_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdHandImPort.MouseHover

        SKimage(sender, 1)

    End Sub
    Private Sub CmdSave_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseHover

        SKimage(sender, 1)

    End Sub
    Private Sub CmdView_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseHover

        SKimage(sender, 1)

    End Sub
    Private Sub cmdPwdClear_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPwdClear.MouseHover

        SKimage(sender, 1)

    End Sub
    Private Sub CmdDelete_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseLeave

        SKimage(sender, 0)

    End Sub
    Private Sub CmdEdit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseLeave

        SKimage(sender, 0)

    End Sub
    Private Sub CmdExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseLeave

        SKimage(sender, 0)

    End Sub
    Private Sub CmdHandExport_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdHandExport.MouseLeave

        SKimage(sender, 0)

    End Sub
    Private Sub CmdHandImPort_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdHandImPort.MouseLeave

        SKimage(sender, 0)

    End Sub
    Private Sub cmdPwdClear_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPwdClear.MouseLeave

        SKimage(sender, 0)

    End Sub
    Private Sub CmdSave_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseLeave

        SKimage(sender, 0)

    End Sub
    Private Sub CmdView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseLeave

        SKimage(sender, 0)

    End Sub
    Private Sub TxtSRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSRate.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSRate.KeyDown
        ' Only Enter and F1 act; any other key is marked handled, and KeyPress below rejects every
        ' character, so the rate can't be typed in.
        If e.KeyCode = Keys.Enter Then
            CboSavNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The receipt date goes to bullion as dd/MMM/yyyy text, and Val turns the stored
            ' purity parameter into a number, giving 0 if it isn't numeric.
            TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
        Else
            e.Handled = True
        End If

    End Sub
    Private Sub TxtSRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSRate.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtSRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSRate.Leave

        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtSRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSRate.TextChanged

    End Sub
End Class
