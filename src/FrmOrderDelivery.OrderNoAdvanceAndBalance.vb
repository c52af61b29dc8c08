' When Enter is pressed in the order-number box, the MsfSA grid is positioned on its last row,
' FillOrder is given the typed text, and focus moves to the MsfSaProduct grid. The advance and
' balance boxes mark key events as handled so typed characters do not reach them. Most other
' handlers are empty.
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub TxtOrderNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrderNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' With one row, a second is added so the last-row index is 1 (Count 1 becomes 2, Row
            ' set to 1).
            If MsfSA.Rows.Count <= 1 Then MsfSA.Rows.Count = MsfSA.Rows.Count + 1
            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 1
            ' The MsfSA row and column are set before this call, and the text is passed unchecked,
            ' including when empty.
            Call FillOrder(TxtOrderNo.Text)
            ' Row 1 is chosen only when the grid has more than one row, but column 2 is always
            ' set.
            If MsfSaProduct.Rows.Count > 1 Then MsfSaProduct.Row = 1
            MsfSaProduct.Col = 2
            MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub TxtOrderNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOrderNo.KeyPress
    End Sub

    Private Sub TxtOrderNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOrderNo.TextChanged
    End Sub

    Private Sub MsfOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfOrder.Click
    End Sub

    Private Sub MsfEstFill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfEstFill.Click
    End Sub

    Private Sub TxtAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtAdvance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvance.KeyPress
        ' Handling KeyPress in addition to KeyDown stops typed characters from being entered.
        e.Handled = True
    End Sub

    Private Sub TxtAdvance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAdvance.TextChanged
    End Sub

    Private Sub TxtBalance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalance.KeyPress
        ' Only KeyPress is handled here, unlike TxtAdvance, which also handles KeyDown.
        e.Handled = True
    End Sub

    Private Sub TxtBalance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBalance.TextChanged
    End Sub

    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged
    End Sub

    Private Sub TxtNames_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNames.TextChanged
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
    End Sub
End Class
