Partial Public Class FrmOrderReport
    Inherits System.Windows.Forms.Form

    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            ' Only the main window (Tag "mainform") and this form stay as they are.
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>The report is minimized, not closed, and the main window's picture comes back.</summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        My.Forms.MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        My.Forms.MainForm.ViewSet()
    End Sub
End Class
