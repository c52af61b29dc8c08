' Each time the form is activated it sets its size and minimizes the other open forms, and when it
' closes it shows the main form's picture and calls ViewSet.
Partial Public Class FrmIncentiveMasterS
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdReport As System.Windows.Forms.Button

    Private Sub FrmIncentiveMasterS_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        ' Lets the form receive key events before its controls do.
        Me.KeyPreview = True
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        For Each FRM As Form In Application.OpenForms
            ' Forms tagged "mainform" are skipped, and so is any form whose Name matches this
            ' one's.
            If Trim(FRM.Tag) <> "mainform" And Trim(FRM.Name) <> Me.Name Then
                FRM.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub FrmIncentiveMasterS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

End Class
