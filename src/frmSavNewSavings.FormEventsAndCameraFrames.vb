' Shows live camera frames and lays out the savings form. The video source's NewFrame event goes
' to captured, which clones each frame twice and queues ShowFrame on the UI thread; ShowFrame
' keeps one clone in bmp as the still and puts the other in PhotoPicture1. Activation sets the
' size, switches controls on or off by company code, builds the vertical caption and minimizes
' other forms. Closing stops Camera for some company codes only.
Imports System.Windows.Forms
Imports System.Drawing
Imports AForge
Imports AForge.Video
Imports AForge.Video.DirectShow
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form
    ' Not made here: only the hand-held machine's .mdb import uses them, and Mono's OleDb cannot
    ' make a connection or a command builder (it throws, and so does the finalizer).
    Public Con As OleDb.OleDbConnection
    Public Ada1 As New OleDb.OleDbDataAdapter
    Public cmd1 As OleDb.OleDbCommandBuilder
    Public Dt1 As New DataTable
    Dim cuspurity As Double = 0
    Dim SavLoyaltyCode As Double = 0

#Region "Access Controls"

    Public WithEvents TxtIFSCCode As System.Windows.Forms.TextBox
    Public WithEvents TxtBankAcNo As System.Windows.Forms.TextBox
    Public WithEvents CboBankName As System.Windows.Forms.ComboBox
    Public WithEvents Label79 As System.Windows.Forms.Label
    Public WithEvents Label80 As System.Windows.Forms.Label
    Public WithEvents Label88 As System.Windows.Forms.Label
    Public WithEvents CmdFingerUpDate As System.Windows.Forms.Button
#End Region

    ''' <summary>
    ''' The frame is cloned twice so the still and the preview are separate bitmaps, each disposed
    ''' on its own later.
    ''' </summary>
    Private Sub captured(ByVal sender As Object, ByVal EventArgs As NewFrameEventArgs)

        Dim still As Bitmap = CType(EventArgs.Frame.Clone(), Bitmap)
        Dim preview As Bitmap = CType(EventArgs.Frame.Clone(), Bitmap)
        ' BeginInvoke queues ShowFrame on the UI thread without blocking the camera's thread,
        ' since controls may only be changed from the thread that made them.
        Me.BeginInvoke(New Action(Of Bitmap, Bitmap)(AddressOf ShowFrame), still, preview)

    End Sub

    ''' <summary>
    ''' The old still is disposed before bmp is replaced. The old preview is disposed only after the
    ''' new one is set, so the picture box never paints a disposed bitmap.
    ''' </summary>
    Private Sub ShowFrame(ByVal still As Bitmap, ByVal preview As Bitmap)
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = still
        Dim oldImage As Image = PhotoPicture1.Image
        PhotoPicture1.Image = preview
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The form opens as a child window inside MainForm, and MainForm is shown as well.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    
    ''' <summary>
    ''' This runs on every activation, so size and control states are set again each time. Each
    ''' branch only hides, shows or disables controls and never undoes this.
    ''' </summary>
    Private Sub frmSavNewSavings_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 801
        Me.Height = 650
        Me.KeyPreview = True

        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRAX" Or UCase(Trim(conset.compcode)) = "SRRAY" Then
            Label40.Visible = True
            CboStaff.Visible = True
        End If
        If UCase(Trim(conset.compcode)) = "SRR51" Or UCase(Trim(conset.compcode)) = "SRR52" Or UCase(Trim(conset.compcode)) = "SRR53" Then
            Label5.Visible = False
            TxtOper_Pass.Visible = False
            Label23.Visible = False
            TxtX.Visible = False
            Label24.Visible = False
            TxtY.Visible = False
            Label16.Visible = False
            TxtPortNo.Visible = False
            Label17.Visible = False
            TxtNodeNo.Visible = False
            cmdPwdClear.Visible = False
            Panel1.Visible = False
            TxtIntAmount.Enabled = False
            TxtInterestPer.Enabled = False
            CboIntroducer.Enabled = False
            cbohome.Enabled = False

        End If
        ' The first assignment replaces any old text, so the caption is not doubled on a later
        ' activation. It has one letter per line, with three line breaks between the two words.
        With CmdName
            .Text = "S" & vbCrLf
            .Text = .Text & "A" & vbCrLf
            .Text = .Text & "V" & vbCrLf
            .Text = .Text & "I" & vbCrLf
            .Text = .Text & "N" & vbCrLf
            .Text = .Text & "G" & vbCrLf
            .Text = .Text & "S" & vbCrLf & vbCrLf & vbCrLf
            .Text = .Text & "M" & vbCrLf
            .Text = .Text & "A" & vbCrLf
            .Text = .Text & "S" & vbCrLf
            .Text = .Text & "T" & vbCrLf
            .Text = .Text & "E" & vbCrLf
            .Text = .Text & "R" & vbCrLf
        End With
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            ' Forms tagged "mainform", this form and forms with a blank name stay as they are.
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name And Trim(frm.Name) <> "" Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub frmSavNewSavings_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
            ' Errors from Stop are swallowed, so the form always closes.
            Try
                Camera.Stop()

            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
