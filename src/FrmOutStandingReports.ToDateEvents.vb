' Part of the outstanding-reports form that declares its view, exit and text-box controls and
' moves keyboard focus from the to-date picker to the name option when Enter is pressed.
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Globalization.CultureInfo
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmOutStandingReports
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents TxtRange As System.Windows.Forms.TextBox
    Public WithEvents TxtName As System.Windows.Forms.TextBox
    Public WithEvents TxtDays As System.Windows.Forms.TextBox
    Public WithEvents TxtAmount As System.Windows.Forms.TextBox

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        ' Only Enter moves focus; the handler leaves every other key unhandled, so the picker
        ' still gets arrow and digit keys for editing the date.
        If e.KeyCode = Keys.Enter Then
            RadioName.Focus()
        End If
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub
End Class
