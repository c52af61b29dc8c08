' Attaches this form to the main form as an MDI child, and on each activation resets it to a
' normal 1250 by 600 window before calling VisibleSep.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub FrmRepairSmithReceipt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Public Sub New()
        r = 0
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = My.Forms.MainForm
        ' Shows the main form, which is the MDI container this form was just attached to.
        My.Forms.MainForm.Show()
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter

    End Sub
    Private Sub CboBranch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus

    End Sub
End Class
