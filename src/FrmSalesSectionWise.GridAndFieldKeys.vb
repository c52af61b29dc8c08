' Keyboard handling for a grid and two entry fields: typed characters never reach the grid, and
' Enter moves focus from the section combo box to the branch combo box, and from the start date to
' the end date.
Partial Public Class FrmSalesSectionWise
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to CboSectionName.
    ''' </summary>
    Private Sub cboMetal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSectionName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()

        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()

        End If
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

End Class
