' Blocks keyboard input in the to-be-balance box for three company codes, and on a tab change
' gives the matching grid a row past its first and focuses its last row.
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub TxtToBeBalance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToBeBalance.KeyDown
        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then e.Handled = True
    End Sub

    Private Sub TxtToBeBalance_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtToBeBalance.KeyPress
        ' KeyPress needs Handled too, since KeyDown's Handled alone does not stop a typed
        ' character; trimming and uppercasing let " srrar" match.
        If UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then e.Handled = True
    End Sub
    Private Sub TabEstimate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabEstimate.SelectedIndexChanged
        If TabEstimate.SelectedIndex = 0 Then
            ' A grid with one row gets another, so Count 1 becomes 2 and Row is set to 1.
            If MsfSA.Rows.Count <= 1 Then
                MsfSA.Rows.Count = MsfSA.Rows.Count + 1
            End If
            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 78
            MsfSA.Focus()
        ElseIf TabEstimate.SelectedIndex = 1 Then
            ' Same step for the second tab, landing on column 1.
            If MsfPU.Rows.Count <= 1 Then
                MsfPU.Rows.Count = MsfPU.Rows.Count + 1
            End If
            MsfPU.Row = MsfPU.Rows.Count - 1
            MsfPU.Col = 1
            MsfPU.Focus()
        End If
    End Sub
    Private Sub TxtEstNos_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEstNos.TextChanged

    End Sub
End Class
