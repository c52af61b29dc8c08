' Binds the form's RadioShow toggle, TxtNames edits and Button3 clicks through Handles clauses to
' handlers with empty bodies, so these handlers take no action when the events fire.
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form


    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged
    End Sub
    Private Sub TxtNames_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNames.TextChanged

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
    End Sub

End Class
