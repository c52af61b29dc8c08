''' <summary>
''' The working date: the date the screens take as today's and against which they refuse future
''' dates (MainForm.DtpServerDate and ServerDate), within the financial year, until the main
''' window next reads the server's date.
''' </summary>
Public Class FrmDateChange

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The parent is set before the form is shown, so the screen opens inside the main window.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmDateChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DtpDate.Value = MainForm.DtpServerDate.Value
    End Sub

    Private Sub FrmDateChange_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOk.Focus()
    End Sub

    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        If DtpDate.Value.Date < FrDate.Date Or DtpDate.Value.Date > ToDate.Date Then
            MsgBox("Date Not in Financial Year " & Format(FrDate, "dd/MMM/yyyy") & " - " & Format(ToDate, "dd/MMM/yyyy"), MsgBoxStyle.Critical)
            DtpDate.Focus() : Exit Sub
        End If
        ServerDate = DtpDate.Value.Date
        MainForm.DtpServerDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        Me.Close()
    End Sub
End Class
