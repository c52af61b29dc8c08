' A report form for sales summarised by section, shown as an MDI child of MainForm. On load it
' starts with an empty grid, fills the section and branch combo boxes from the database, sets both
' date pickers to the server date, reads the tagged-picture path parameter and starts SkTimer.
' Each time it is activated it restores its fixed size and minimizes every other open form except
' the main form. On close it shows MainForm's picture again and calls ViewSet.
Partial Public Class FrmSalesSectionWiseSummary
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
    Friend WithEvents ChkSR As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBranchBreakUp As System.Windows.Forms.CheckBox

    Dim r As Integer = 0
    ''' <summary>
    ''' Runs on every activation, not just the first, so the size and the minimizing of other
    ''' windows are reapplied whenever the user switches back to this form.
    ''' </summary>
    Private Sub FrmSalesSectionWiseSummary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' A form stays untouched only if its trimmed Tag is "mainform" or its trimmed Name equals this
    ''' form's Name. VB's And does not short-circuit, so both tests are always evaluated.
    ''' </summary>
    Private Sub VisibleSep()
        For Each ofrm As Form In Application.OpenForms
            If Trim(ofrm.Tag) <> "mainform" And Trim(ofrm.Name) <> Me.Name Then
                ofrm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' Setting MdiParent fails with an exception unless MainForm is an MDI container.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Undoes the main-form state this form affects by showing Picture1 and letting ViewSet
    ''' rearrange the main window.
    ''' </summary>
    Private Sub FrmSalesSectionWiseSummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSalesSectionWiseSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' Clearing and then zeroing both counts leaves the grid with no rows or columns until a
        ' report fills it.
        Me.Msf.Clear()
        Me.Msf.Cols.Count = 0
        Me.Msf.Rows.Count = 0
        Call emp()
        StrToolTip.SetToolTip(Me.CboLot, "F1 --> Search Lot No")
        StrToolTip.SetToolTip(Me.Msf, "F4 --> Excel Posting")
        ' Format produces a date string without a time part, and assigning it back to Value
        ' converts it to a Date at midnight.
        Me.DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        Me.DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        Me.TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        SkTimer.Enabled = True
    End Sub
    Private Sub emp()

        ' Only sections whose Active flag is not 'N' are listed; a null flag counts as active
        ' because of isnull.
        Me.CboSectionName = FillComboBoxNormal(Me.CboSectionName, "select SectionName Name from SectionMaster where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        ' A DEFAULTBRANCHCODE of zero, or any value Val cannot parse, lists all active branches by
        ' name. Otherwise the union tags the default branch with Rno 1 and the rest with Rno 2.
        ' For example, a code of 3 places branch 3 first. Because the sort is by rno alone, the
        ' remaining branches are not sorted by name. IIf evaluates both query strings, so the
        ' parameter is read each time.
        Me.CboBranch = FillComboBox(Me.CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, _
                     "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", _
                    "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")

    End Sub
End Class
