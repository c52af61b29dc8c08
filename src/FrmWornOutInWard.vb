' A Windows Forms screen that declares its input controls and keeps its own size and the main
' window's display in step. Whenever the form is activated it is forced back to 1024 by 768 and
' reads keys first. Leaving it, either by the exit routine or by closing, shows MainForm.Picture1
' again and calls MainForm.ViewSet. The exit routine only minimizes the form, so its instance
' stays alive.
Partial Public Class FrmWornOutInWard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets any method of this class bind these controls' events through a Handles
    ''' clause, and Friend makes them reachable from elsewhere in the assembly.
    ''' </summary>
    Friend WithEvents CboLot As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtOrdRepNo As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtTotStAmt As System.Windows.Forms.TextBox
    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CboPCounter As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRateId As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtLessWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtToTagNo As System.Windows.Forms.TextBox
    Friend WithEvents lblRno As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtLotPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TxtLotWt As System.Windows.Forms.TextBox
    Friend WithEvents Label136 As System.Windows.Forms.Label
    Friend WithEvents ChkSpecial As System.Windows.Forms.CheckBox
    Friend WithEvents PhotoPictureLogo As System.Windows.Forms.PictureBox
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboCashCounterEntry As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Activated fires each time the form regains focus, not only on first display, so any resize
    ''' by the user is undone when they return; KeyPreview lets the form see key events before the
    ''' focused control does.
    ''' </summary>
    Private Sub FrmWornOutInWard_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Minimizing instead of closing keeps the form and its control contents alive.
    ''' MainForm.Picture1 is shown before ViewSet runs, matching the order in the FormClosed
    ''' handler.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Repeats the exit routine's restore steps, so the main window is reset the same way when the
    ''' form is closed by any route, such as the title-bar button.
    ''' </summary>
    Private Sub FrmWornOutInWard_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

End Class
