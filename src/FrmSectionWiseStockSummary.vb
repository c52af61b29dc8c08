' Child window of MainForm that prepares filter inputs for a section-wise stock summary. The
' constructor attaches it to MainForm as its MDI parent. On load it empties the Msf grid, fills
' the section and branch combo boxes from the database, sets the default date range and picture
' path, and starts SkTimer. Each time it is activated it re-applies its size and minimizes the
' other open forms. Closing it shows MainForm's Picture1 again and calls ViewSet.
Partial Public Class FrmSectionWiseStockSummary
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents Label1 As System.Windows.Forms.Label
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
    Friend WithEvents TxtBarTagNo As System.Windows.Forms.TextBox
    Dim r As Integer = 0

    Private Sub FrmSectionWiseStockSummary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Size and KeyPreview are set again on every activation, so the form returns to 1250×650
        ' even if the user resized it.
        Me.Width = 1250
        Me.Height = 650
        KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        ' Minimizing the other forms here keeps only this form and the main form visible whenever
        ' the user switches back to it.
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        Dim f As Form
        ' Every open form is minimized unless its trimmed Tag is "mainform" or its Name matches
        ' this form's, so a second instance of this form is left open too.
        For Each f In Application.OpenForms
            If Trim(f.Tag) <> "mainform" And Trim(f.Name) <> Me.Name Then f.WindowState = FormWindowState.Minimized
        Next
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub FrmSectionWiseStockSummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing this form brings back the main form's picture that the child view covered.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSectionWiseStockSummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        KeyPreview = True
        ' With zero rows and columns, the grid starts empty until data is loaded into it later.
        Msf.Clear()
        Msf.Cols.Count = 0
        Msf.Rows.Count = 0
        Call emp()

        StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")

        ' The From date starts at a fixed early date so the default range covers all earlier
        ' stock, and the To date starts at the server date; both strings are converted to Date
        ' implicitly.
        DtpFrDate.Value = "31/Dec/2000"
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        SkTimer.Enabled = True
    End Sub
    Private Sub emp()
        ' Sections whose Active value is anything but 'N', including null, are listed by name, and
        ' "ALL" is passed as the fourth argument.
        CboSectionName = FillComboBoxNormal(CboSectionName, "select SectionName Name from SectionMaster where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        ' When DEFAULTBRANCHCODE parses to 0 (Val of blank or non-numeric text), active branches
        ' are listed alphabetically. Otherwise the union tags that branch Rno 1 and the others Rno
        ' 2, and sorts by rno. For example, a code of 3 puts branch 3 first.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")

    End Sub

End Class
