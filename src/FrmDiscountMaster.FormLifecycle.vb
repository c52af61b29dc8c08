' Each time the form is activated, it resets its size to 1250 by 650, turns on key preview, and
' minimizes every open form whose trimmed Tag is not "mainform" and whose Name differs from its
' own. When it closes, it shows MainForm's Picture1 and calls MainForm.ViewSet.
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdReport As System.Windows.Forms.Button

    Private Sub FrmDiscountMaster_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        Dim FRMS As Form
        For Each FRMS In Application.OpenForms
            If Trim(FRMS.Tag) <> "mainform" And Trim(FRMS.Name) <> Me.Name Then
                FRMS.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub FrmDiscountMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
End Class
