' Runs as an MDI child of the main form and keeps one working window in front. The constructor
' attaches it to the main form. Each activation resets its size and state, then minimizes every
' other open form except the main form and forms with this form's name. Closing it shows the main
' form's Picture1 again and calls ViewSet. InitializeComponent, in the other part of this partial
' class, creates and lays out the controls declared here.
Partial Public Class FrmStockStatement
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtTotStAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CboPCounter As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRateId As System.Windows.Forms.TextBox
    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtLessWt As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ChkAmount As System.Windows.Forms.CheckBox
    Friend WithEvents ChkWeight As System.Windows.Forms.CheckBox
    Friend WithEvents ChkQty As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtToTagNo As System.Windows.Forms.TextBox
    Friend WithEvents lblRno As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtBarTagNo As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents ChkSubProduct As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBrBi As System.Windows.Forms.CheckBox
    Friend WithEvents PictPrint As System.Windows.Forms.PictureBox
    Friend WithEvents ChkProductGroup As System.Windows.Forms.CheckBox
    Friend WithEvents FrameHUID As System.Windows.Forms.Panel
    Friend WithEvents RadioWOHUID As System.Windows.Forms.RadioButton
    Friend WithEvents RadioHUID As System.Windows.Forms.RadioButton
    Friend WithEvents RadioHUIDAll As System.Windows.Forms.RadioButton
    Friend WithEvents ChkStockType As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' CboBranch is a ListView, not a ComboBox, so code reading it must use list view items and
    ''' selections rather than Text or SelectedIndex.
    ''' </summary>
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents ChkBranchWiseBreakUp As System.Windows.Forms.CheckBox
    Friend WithEvents CboBranchTo As System.Windows.Forms.ComboBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents ChkClosing As System.Windows.Forms.CheckBox
#End Region

    Private Sub FrmStockStatement_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' This runs on every activation, not just the first, so any size the user sets is replaced
        ' by 1250 by 650 whenever the form regains focus.
        Me.Width = 1250 : Me.Height = 650
        ' With KeyPreview on, the form's key events fire before the focused control gets the key.
        KeyPreview = True
        ' A form restored from minimized state comes back at the size just set rather than staying
        ' minimized.
        Me.WindowState = FormWindowState.Normal
        ' Other forms are minimized only after this form is sized and restored, so it stays
        ' visible while they shrink.
        VisibleSep()
    End Sub
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' MdiParent is set right after InitializeComponent, before the form is ever shown, and
        ' showing the main form gives the child a visible container.
        Me.MdiParent = My.Forms.MainForm
        My.Forms.MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    Private Sub FrmStockStatement_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing reverses the main view's hidden state: Picture1 is made visible first, then
        ' ViewSet runs.
        My.Forms.MainForm.Picture1.Visible = True
        My.Forms.MainForm.ViewSet()
    End Sub
    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            ' Not binds tighter than And, so a form is minimized only when both tests fail. Tag is
            ' trimmed and compared as text, and matching by Name also spares any other open
            ' FrmStockStatement instance.
            If Not Trim(frm.Tag) = "mainform" And Not Trim(frm.Name) = Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
End Class
