' Each activation resets the form to a 1250 by 600 normal window and calls VisibleSep;
' construction makes the form an MDI child of the main form and shows that parent.
Partial Public Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form

    Private Sub FrmRepairSmithIssueMulty_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        ' Runs on every activation, so a maximized or minimized child is restored to the fixed
        ' size.
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.MdiParent = My.Forms.MainForm
        My.Forms.MainForm.Show()
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter

    End Sub

    Private Sub CboBranch_GotFocus(sender As Object, e As System.EventArgs) Handles CboBranch.GotFocus

    End Sub
End Class
