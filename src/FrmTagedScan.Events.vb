Imports System.Data.SqlClient

' The control events of the screen: the handlers of its sibling screens
' where they have one for the same control, else the focus colours, Enter to the next field and
' the figures' key filter that its other fields have.
Partial Class FrmTagedScan

    ''' <summary>Enter goes on to the next field.</summary>
    Private Sub Fields_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MSF.KeyDown
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub
End Class
