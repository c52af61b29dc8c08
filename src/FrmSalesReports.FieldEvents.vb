' Keyboard and focus handlers for the sales report screen. Entering the branch box tints it aqua
' through BackColorSk, and leaving it sets it back to white. Enter moves from the from date to the
' to date and on to the View button, and from the branch box or the grid along the tab order. A
' timer compares MainForm's two date pickers and ends the program once the from date passes the to
' date.
Imports System.Data.SqlClient
' More handlers of the screen's controls, as its sibling screens handle the same controls.
Partial Public Class FrmSalesReports
    Inherits System.Windows.Forms.Form

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' A disabled button cannot take focus, so View is enabled before Focus is called.
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every keypress handled means typing into the grid changes nothing.
        e.Handled = True
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown, Msf.KeyDown
        ' Moves forward by tab order, taking only tab stops and nested controls, and wraps past
        ' the last control back to the first.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub
    ' The entry colour of the focused control, as the other screens set it.
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            ' Str is late-bound, so any object without a backcolor property fails only at run
            ' time.
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
End Class
