' Whenever the form is activated it resets its size and calls VisibleSep; when constructed, it
' becomes an MDI child of MainForm and shows it.
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb


Partial Public Class FrmRepairSmithIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Activated fires each time the form regains focus, so any size the user sets is overwritten
    ''' at the next activation.
    ''' </summary>
    Private Sub FrmRepairSmithIssue_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Dim r As Integer = 0
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        ' The parent is shown here, so creating this form also brings up MainForm.
        MainForm.Show()
    End Sub

 
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
    End Sub

    Private Sub CboBranch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus

    End Sub
End Class
