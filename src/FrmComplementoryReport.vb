' An inventory report window that opens as a child of MainForm and takes over the workspace. Each
' time it is activated it sizes itself, restores its window state and minimizes every other open
' form except the one tagged "mainform". When it closes, through the exit button or otherwise, it
' calls MainForm.ViewSet.
Partial Public Class FrmComplementoryReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so handlers can attach through Handles clauses; the controls are built
    ''' by InitializeComponent, which New calls.
    ''' </summary>
    Friend WithEvents TxtOrdRepNo As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtTotStAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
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
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtBarTagNo As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    ''' <summary>
    ''' Activated fires whenever the form regains focus, so the 1250 by 650 size and the minimizing
    ''' of other forms are applied again on every switch back to it.
    ''' </summary>
    Private Sub FrmComplementoryReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1250
        Me.Height = 650
        ' KeyPreview lets the form see key events before the focused control does.
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Setting MdiParent only after InitializeComponent keeps the designer setup separate;
        ' showing MainForm makes sure the parent is visible to host this child.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub


    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Closing raises FormClosed, so the MainForm.ViewSet call below also runs on this path.
        Me.Close()
    End Sub
    Private Sub FrmComplementoryReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.ViewSet()
    End Sub
    Dim r As Int32 = 0
    ''' <summary>
    ''' For example, with MainForm (Tag "mainform"), this form and one other report open, only the
    ''' other report is minimized; any form sharing this form's Name is also left alone.
    ''' </summary>
    Private Sub VisibleSep()
        Dim fm As Form
        For Each fm In Application.OpenForms
            ' And (not AndAlso) evaluates both tests for every form; a form passes only when
            ' neither match holds.
            If Trim(fm.Tag) <> "mainform" And Trim(fm.Name) <> Me.Name Then
                fm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
End Class
