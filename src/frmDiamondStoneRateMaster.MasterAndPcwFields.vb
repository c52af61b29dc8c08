' Highlights the master check box and the PCW combo box while they have focus, through
' BackColorSk, and lets Enter move focus onward: from ChkMaster to ChkStock, and from CboPCW to
' TxtFrWt. On entry the combo box opens its list, and it will not pass focus on while its text is
' blank.
Partial Public Class frmDiamondStoneRateMaster
    Inherits System.Windows.Forms.Form

    Private Sub ChkMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMaster.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkMaster.KeyDown
        If e.KeyCode = Keys.Enter Then ChkStock.Focus()
    End Sub

    Private Sub ChkMaster_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMaster.Leave
        BackColorSk(sender, 2)
    End Sub


    Private Sub CboPCW_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCW.Enter
        BackColorSk(sender, 1)
        ' F4 makes the focused combo box drop its list open, so the choices show as soon as it is
        ' entered.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboPCW_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCW.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Blank or whitespace-only text shows a message and exits, so focus stays here until a
            ' value is picked or typed.
            If Trim(CboPCW.Text) = "" Then MsgBox("Invalid Selection") : Exit Sub
            TxtFrWt.Focus()
        End If
    End Sub


    Private Sub CboPCW_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCW.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub ChkStockUpDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkStockUpDate.CheckedChanged

    End Sub

    Private Sub CboPCW_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCW.SelectedIndexChanged

    End Sub
End Class
