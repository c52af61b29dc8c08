' Forces the form back to a normal-state 1250 by 650 window, then calls VisibleSep.
Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Activated fires each time focus returns, so any user resizing is discarded.
    ''' </summary>
    Private Sub FrmTreeViewReports_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

End Class
