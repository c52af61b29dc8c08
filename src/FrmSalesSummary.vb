' A child window of MainForm for a sales summary, holding filter controls (dates, section, branch
' list, lot, counter, tag type, option checkboxes) and a C1FlexGrid for results. Construction
' attaches it to MainForm. Load empties the grid, presets the checkboxes for certain company
' codes, fills the section combo and branch list from MainCon, sets both dates to the server date
' and starts SkTimer. Each activation minimizes the other open forms. Closing shows
' MainForm.Picture1 again and calls MainForm.ViewSet.
Partial Public Class FrmSalesSummary
    Inherits System.Windows.Forms.Form

    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents CboSectionName As System.Windows.Forms.ComboBox
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents CboLot As System.Windows.Forms.ComboBox
    Friend WithEvents TxtTotStAmt As System.Windows.Forms.TextBox
    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CboPCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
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
    Friend WithEvents ChkSR As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPurchase As System.Windows.Forms.CheckBox
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents ChkRepairDelivery As System.Windows.Forms.CheckBox
    Friend WithEvents chkBranchBreakUp As System.Windows.Forms.CheckBox

    Dim r As Integer = 0

    Private Sub FrmSalesSummary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, not just the first, so the height and key preview are
        ' reapplied each time the form regains focus.
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub

    Private Sub VisibleSep()
        Dim objForm As Form
        For Each objForm In Application.OpenForms
            ' Skips the form tagged "mainform" and any form with this form's Name, so only the MDI
            ' parent and this window stay unminimized.
            If (Not Trim(objForm.Tag) = "mainform" And Not Trim(objForm.Name) = Name) Then
                objForm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' MdiParent is assigned before the form is shown, and MainForm is then shown so the parent
        ' window is visible when this child opens.
        Me.MdiParent = MainForm
        MainForm.Show()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Call Me.Close()
    End Sub
    Private Sub FrmSalesSummary_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Brings back the picture on MainForm when this form closes.
        MainForm.Picture1.Visible = True
        Call MainForm.ViewSet()
    End Sub
    Private Sub FrmSalesSummary_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' Zero columns and rows leave the grid empty until results are loaded into it.
        Msf.Clear()
        Msf.Cols.Count = 0
        Msf.Rows.Count = 0

        ' Each code is trimmed and upper-cased, so " srra4" matches too; only the listed companies
        ' get purchase, sales return, repair delivery and branch break-up pre-ticked, while other
        ' companies keep the designer defaults.
        If UCase(Trim(CompCode)) = "SRRA4" Or UCase(Trim(CompCode)) = "SRRE8" Or UCase(Trim(CompCode)) = "SRRH0" Or UCase(Trim(CompCode)) = "SRRI0" Or UCase(Trim(CompCode)) = "SRRC8" Or UCase(Trim(CompCode)) = "SRR83" Or UCase(Trim(CompCode)) = "SRRL0" Then
            ChkPurchase.Checked = True
            ChkSR.Checked = True
            ChkRepairDelivery.Checked = True
            ChkPurchase.Refresh()
            ChkSR.Refresh()
            ChkRepairDelivery.Refresh()
            chkBranchBreakUp.Checked = True
            chkBranchBreakUp.Refresh()
        End If
        Call emp()
        StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        ' Formatting to a date-only string and converting back drops the time part of ServerDate,
        ' so both pickers start at midnight of the server's day.
        Me.DtpFrDate.Value = CDate(Format(ServerDate, "dd/MMM/yyyy"))
        Me.DtpToDate.Value = CDate(Format(ServerDate, "dd/MMM/yyyy"))
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        ' The timer is switched on last, once the combos, dates and picture path are already set.
        SkTimer.Enabled = True
    End Sub

    Private Sub emp()
        ' "ALL" is passed along with the query of active sections, with rows whose Active is null
        ' counted as active.
        Me.CboSectionName = FillComboBoxNormal(CboSectionName, "select SectionName Name from SectionMaster where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        ' With DEFAULTBRANCHCODE at 0 (or not numeric, since Val gives 0), active branches are
        ' listed alphabetically. Otherwise a union gives the default branch Rno 1 and the rest Rno
        ' 2, ordered by rno: with code 5, branch 5 comes first and the others follow.
        Me.CboBranch = FillListView(Me.CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union " & "select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        ' When only one branch exists it is checked for the user, so the branch filter is never
        ' left empty in that case.
        If CboBranch.Items.Count = 1 Then CboBranch.Items(0).Checked = True
    End Sub
End Class
