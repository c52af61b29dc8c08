' Holds a customer turnover summary form as an MDI child of MainForm; each time it is activated it
' resizes itself and minimizes the other open forms, and once it closes it restores MainForm's
' picture and view.
Partial Public Class FrmCustomerTurnOverSummary
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdChart As System.Windows.Forms.Button

    Private r As Integer = 0

    Private Sub FrmCustomerTurnOverSummary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        ' This runs on every activation, so switching back to this form minimizes the other forms
        ' again; forms tagged "mainform" and this form itself are skipped.
        VisibleSep()
    End Sub

    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub FrmCustomerTurnOverSummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed fires only after a close goes through, so MainForm is refreshed only when
        ' this form has really closed.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmCustomerTurnOverSummary_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub
End Class
