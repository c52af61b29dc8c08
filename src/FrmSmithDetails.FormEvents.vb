' Runs as an MDI child of MainForm: each activation resets its size and minimizes the other open
' forms, and exiting minimizes it instead of closing it, so both exit and close return control to
' MainForm through ViewSet.
Partial Public Class FrmSmithDetails
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button

    Private Sub FrmSmithDetails_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub

    Private Sub VisibleSep()
        For Each F As Form In Application.OpenForms
            ' Skips forms tagged mainform and any form that shares this form's Name, so other
            ' instances of this form stay visible.
            If Trim(F.Tag) <> "mainform" And Trim(F.Name) <> Me.Name Then
                F.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Sub New()
        r = 0
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub


    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' Minimizing keeps the form open, so FormClosed does not fire and ViewSet has to be called
        ' directly here.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSmithDetails_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub


End Class
