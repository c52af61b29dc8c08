' Sets up a sales summary form that opens as a child of MainForm and is ready for filter input
' once loaded. On load it empties the grid, fills the section and branch combo boxes from database
' queries, sets both date pickers to ServerDate, reads a picture path parameter and starts
' SkTimer. Each activation minimizes the other open forms, and closing the form hands the view
' back to MainForm by showing Picture1 and calling ViewSet.
Partial Public Class FrmSalesTimeBySummary
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TxtBarTagNo As System.Windows.Forms.TextBox

    Dim r As Integer = 0
    ''' <summary>
    ''' Activated fires each time the form regains focus, so the height reset and the minimizing of
    ''' other forms repeat on every switch back to it.
    ''' </summary>
    Private Sub FrmSalesTimeBySummary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' A form is minimized only when its trimmed Tag is not "mainform" and its trimmed Name differs
    ''' from this form's, so the main window and any form sharing this form's Name stay as they are.
    ''' </summary>
    Private Sub VisibleSep()
        Dim Fr As Form
        For Each Fr In Application.OpenForms
            If (Trim(Fr.Tag) <> "mainform") And Trim(Fr.Name) <> Me.Name Then
                Fr.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub


    ''' <summary>
    ''' MdiParent is set before MainForm.Show so this form opens inside the main window.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub FrmSalesTimeBySummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSalesTimeBySummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' The grid is reduced to zero columns and zero rows, so nothing is shown until it is
        ' filled again.
        msf.Clear()
        msf.Cols.Count = 0
        msf.Rows.Count = 0
        Call emp()
        StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        StrToolTip.SetToolTip(msf, "F4 --> Excel Posting")
        ' Format yields a dd/MMM/yyyy string that converts back to a Date with the time part
        ' dropped; both pickers start on the same day.
        Me.DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        Me.DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        ' The timer is enabled last, after the combos, dates and picture path are in place.
        SkTimer.Enabled = True
    End Sub

    Private Sub emp()
        ' Sections whose Active is null count as active, because isnull turns null into an empty
        ' string; "ALL" is passed along with the query.
        Me.CboSectionName = FillComboBoxNormal(Me.CboSectionName, "select SectionName Name from SectionMaster where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        ' If DEFAULTBRANCHCODE gives 0, including a value Val cannot read, all active branches are
        ' listed by name. Otherwise a union tags the default branch Rno 1 and the others Rno 2,
        ' and sorting on rno puts it first: with 5, branch 5 heads the list.
        Me.CboBranch = FillComboBox(Me.CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub
End Class
