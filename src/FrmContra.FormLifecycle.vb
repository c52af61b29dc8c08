' Makes this form a child window of MainForm, and each time it is activated restores its fixed
' size and minimizes the other open forms.
Imports System.Windows.Forms

Partial Public Class FrmContra
    Inherits System.Windows.Forms.Form

    Dim r As Integer = 0

    Private Sub FrmContra_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' This runs on every activation, so any resize or minimize by the user is undone when the
        ' form regains focus.
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub VisibleSep()
        For Each frmc As Form In Application.OpenForms
            ' Forms with this form's Name, including other instances of it, are also left
            ' unminimized.
            If Not (Trim(frmc.Tag) = "mainform") And Not (Trim(frmc.Name) = Me.Name) Then
                frmc.WindowState = FormWindowState.Minimized
            End If
        Next

    End Sub
    Private Sub FrmContra_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub FrmContra_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


    End Sub
End Class
