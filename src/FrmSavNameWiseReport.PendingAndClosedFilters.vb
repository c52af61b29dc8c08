' Handles the focus and keyboard events for the pending and closed filter controls of the
' name-wise report form, plus a timer check against dates on the main form. Leaving a control
' resets its background to white, entering TxtPendTo turns it aqua, and the radio buttons pass
' their entry to BackColorSk. Pressing Enter moves focus along a fixed chain: each status radio
' button sends it to TxtPendingMonths, and TxtPendTo sends it to LstAgent. On each tick, SkTimer
' compares two date pickers on MainForm and ends the program once the from-date is later than the
' to-date.
Imports System.Data.OleDb
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

#Region "Leave and Lost Forcus Colour"
    Private Sub LstCell_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCell.Leave
        LstCell.BackColor = Color.White
    End Sub
    Private Sub TxtPendingMonths_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPendingMonths.Leave
        TxtPendingMonths.BackColor = Color.White
    End Sub
    Private Sub TxtPendingMonths_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPendingMonths.TextChanged
    End Sub
    Private Sub TxtPendTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPendTo.Enter
        TxtPendTo.BackColor = Color.Aqua
    End Sub
    Private Sub TxtPendTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPendTo.KeyDown
        Dim strConstraint As String = ""
        ' Only the Enter key moves focus here; every other key keeps the text box's default
        ' handling.
        If e.KeyCode = Keys.Enter Then LstAgent.Focus()
    End Sub
    Private Sub TxtPendTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPendTo.Leave
        TxtPendTo.BackColor = Color.White
    End Sub
    Private Sub TxtPendTo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPendTo.TextChanged
    End Sub
    Private Sub RadioAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAll.CheckedChanged
    End Sub
    ''' <summary>
    ''' The three radio Enter handlers make the same BackColorSk call with argument 1, so any change
    ''' to that helper affects all of them.
    ''' </summary>
    Private Sub RadioAll_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAll.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub RadioAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAll.KeyDown
        ' Enter always moves on to the months box whichever option it is pressed on; the chosen
        ' status stays in the radio buttons' checked state.
        If e.KeyCode = Keys.Enter Then
            TxtPendingMonths.Focus()
        End If
    End Sub
    Private Sub RadioClosed_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioClosed.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub RadioClosed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioClosed.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPendingMonths.Focus()
        End If
    End Sub
    Private Sub RadioWithoutClosed_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWithoutClosed.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub RadioWithoutClosed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWithoutClosed.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPendingMonths.Focus()
        End If
    End Sub
#End Region

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Equal dates pass the check; a from-date even one day after the to-date fails it.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped before the message box so that further ticks cannot stack more
            ' boxes while this one is open. End then stops the process at once, without raising
            ' the forms' closing events.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End

        End If
    End Sub

    Private Sub CboScheme_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboScheme.SelectedIndexChanged
    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter

    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
    Private Sub CboFilter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.Enter

    End Sub

End Class
