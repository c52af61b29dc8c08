' On activation the form sizes itself from the main form's size and moves to the top-left corner,
' then minimizes the other open forms, leaving this form and the main form. On closing it shows
' the main form's picture again and calls its ViewSet.
Partial Public Class FrmReOrderLevelJewellers
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button

    Private Sub FrmReOrderLevelJewellers_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Me.WindowState = FormWindowState.Normal
        Me.Left = 0 : Me.Top = 0
        Call VisibleSep()
    End Sub

    Private Sub VisibleSep()
        Dim ff As Form
        For Each ff In Application.OpenForms
            ' The match is by Name, so another open instance of this form also stays unminimized.
            ' The main form is recognised only by its Tag being "mainform" once trimmed.
            If Trim(ff.Tag) <> "mainform" And Trim(ff.Name) <> Me.Name Then
                ff.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub FrmReOrderLevelJewellers_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Restores the main form's picture and view once this form closes.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
End Class
