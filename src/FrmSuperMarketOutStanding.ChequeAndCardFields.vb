' Event handlers for the cheque number, slip number and card detail boxes of the outstanding form.
' The card detail box calls BackColorSk with 1 when it gains focus and with 0 when it loses focus,
' and pressing Enter in it moves focus on to the remarks box.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports VB = Microsoft.VisualBasic

Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    Private Sub TxtChqNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.TextChanged

    End Sub

    Private Sub TxtSlipNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.TextChanged

    End Sub

    Private Sub TxtCardDet_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCardDet.Enter
        ' The flag 1 here pairs with the 0 passed in the Leave handler, so the two calls should be
        ' changed together.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCardDet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCardDet.KeyDown
        ' Only the Enter key is acted on; any other key goes on to normal text entry in the box.
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub

    Private Sub TxtCardDet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCardDet.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCardDet_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCardDet.TextChanged

    End Sub
End Class
