' Sets up a sales-by-section window that runs as an MDI child of MainForm. The constructor
' attaches it to MainForm. Load empties the Msf grid, fills the section and branch lists, sets
' both date pickers to the server date and starts SkTimer. Each activation resizes the window and
' minimizes the other open forms, and closing hands the view back to MainForm.
Imports System.Data.OleDb
Partial Public Class FrmSalesSectionWise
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
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtBarTagNo As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents ChkBranchBreakUp As System.Windows.Forms.CheckBox

    Dim r As Integer = 0


    ''' <summary>
    ''' Runs on every activation, not just the first, so a window restored from minimized returns to
    ''' 1250 by 650 with key preview on.
    ''' </summary>
    Private Sub FrmSalesSectionWise_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub VisibleSep()
        For Each f As Form In Application.OpenForms

            ' The comparison binds tighter than Not, so a form is minimized only when its Tag is
            ' not "mainform" and its name differs from this form's name.
            If Not Trim(f.Tag) = "mainform" And Not Trim(f.Name) = Me.Name Then
                f.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' MainForm is shown here because it must be open to host this form as its MDI child.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MDIParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores MainForm's picture and layout so the parent is usable again once this child is
    ''' gone.
    ''' </summary>
    Private Sub FrmSalesSectionWise_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSalesSectionWise_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' Setting both counts to zero leaves the grid with no rows or columns until a later fill
        ' builds them.
        Msf.Clear()
        Msf.Cols.Count = 0
        Msf.Rows.Count = 0
        Call emp()
        StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        ' Formatting to day, month and year drops the time of day, so both pickers start at the
        ' server date with no time part.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        ' The picture path comes from the TAGEDPICTPATH parameter's text value rather than from
        ' user input.
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        SkTimer.Enabled = True
    End Sub

    Private Sub emp()
        ' Inactive sections are left out, and "ALL" is passed so the list also offers a choice
        ' covering every section.
        CboSectionName = FillComboBoxNormal(CboSectionName, "select SectionName Name from SectionMaster where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        ' When DEFAULTBRANCHCODE reads as zero, including non-numeric text, branches are listed by
        ' name. Otherwise, with a code of 3, branch 3 gets Rno 1 and all others get Rno 2, so
        ' ordering by rno puts the default branch first.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub
End Class
