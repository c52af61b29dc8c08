' Handles buttons and keys on the sales form. View swaps Frame1 for FrameView and runs the
' cmdViewV handler; save runs Calc, then SAVE; exit minimizes the form and calls the main form's
' ViewSet. In the Msf grid, Delete removes the current row and reruns Calc and cls, while Escape
' moves focus to CmbSubProduct. Three input controls swallow all typed keys.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmDeaSales
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdViewV As System.Windows.Forms.Button

#Region "Other View Option"
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Frame1.Visible = False
        FrameView.Visible = True
        ' The handler is called directly rather than raised by a click, with cmdViewV as sender
        ' and the original event args.
        cmdViewV_Click(cmdViewV, e)
    End Sub

#End Region

    ''' <summary>
    ''' Setting Handled in KeyDown does not stop the KeyPress character, so each control handles
    ''' both events.
    ''' </summary>
    Private Sub CboTrantype_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTrantype.KeyDown
        e.Handled = True
    End Sub
    Private Sub CboTrantype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboTrantype.KeyPress
        e.Handled = True
    End Sub
    Private Sub CboRecIss_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRecIss.KeyDown
        e.Handled = True
    End Sub
    Private Sub CboRecIss_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboRecIss.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtRecIssNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRecIssNo.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtRecIssNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRecIssNo.KeyPress
        e.Handled = True
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim cnt As Integer = 0
        Calc()
        SAVE()
    End Sub
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Minimizing rather than closing keeps this form instance and its control values.
        Me.WindowState = FormWindowState.Minimized
        My.Forms.MainForm.ViewSet()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            If e.KeyCode = Keys.Delete Then
                ' After the row at Msf's current Row index is removed, Calc and cls run on the
                ' shortened grid.
                .Rows.Remove(.Row)
                Call Calc()
                Call cls()
            ElseIf e.KeyCode = Keys.Escape Then
                CmbSubProduct.Focus()
            End If
        End With
    End Sub

End Class
