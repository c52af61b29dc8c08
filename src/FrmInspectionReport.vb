' Collects filter choices for an inspection report (metal, branch, counter, tag type, customer
' category and a date range) and sets up the form. Load sizes the form, fills the lookup combo
' boxes from the database through emp, and sets the default dates. Exit and close both show the
' main form's picture again and call MainForm.ViewSet. Only closing clears VFrmInspectionReport.
' The form shares state with the rest of the program through globals such as MainCon, compcode,
' HeadOffice and ServerDate.
Partial Public Class FrmInspectionReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents cboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents CboSize As System.Windows.Forms.ComboBox
    Friend WithEvents CboSubProName As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CboProName As System.Windows.Forms.ComboBox
    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents CboPCounter As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SKTimer As System.Windows.Forms.Timer
    Friend WithEvents ChkNil As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCellSearch As System.Windows.Forms.ComboBox
    Friend WithEvents ChkPartyBreakUp As System.Windows.Forms.CheckBox
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ChkDetails As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtDays As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Reapplies the Load size and key preview every time the form is activated, so a resized form
    ''' snaps back to 1030 by 600.
    ''' </summary>
    Private Sub FrmInspectionReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1030
        Me.Height = 600
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Minimizes instead of closing, so the form instance and its chosen filters survive for the
    ''' next view.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Closing is the only path that sets VFrmInspectionReport to False; Exit leaves it unchanged.
    ''' </summary>
    Private Sub FrmInspectionReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        VFrmInspectionReport = False
        MainForm.ViewSet()

    End Sub

    ''' <summary>
    ''' The combos are filled before the dates are set and focus moves to cboMetal.
    ''' </summary>
    Private Sub FrmInspectionReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1030
        Me.Height = 600
        Me.KeyPreview = True
        Call emp()

        ' Relies on implicit String-to-Date conversion, so the month-name text must parse under
        ' the current culture.
        DtpFrDate.Value = "30/Dec/2000"
        ' Formatting ServerDate without a time part and converting back drops the time of day,
        ' giving midnight of the server date.
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        cboMetal.Focus()
    End Sub

    ''' <summary>
    ''' Each Fill helper receives a combo and its result is assigned back to the same control, so
    ''' the helpers must return a usable ComboBox.
    ''' </summary>
    Private Sub emp()

        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        ' A fixed list of company codes, compared after trimming and upper-casing, gets a branch
        ' list restricted to the MULTYBRANCHCODE parameter.
        If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Or UCase(Trim(compcode)) = "SRR18" Then
            ' The parameter text is pasted into IN(...), so it must be a comma-separated code
            ' list. When it is blank, Val(DefaultBranch) is used instead, turning "12" into 12 and
            ' non-numeric text into 0.
            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL", 1)
        Else
            ' A branch office sees only the branch whose compcode matches its own; quotes in
            ' compcode are doubled before being embedded.
            If HeadOffice = False Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL", 1)
            Else
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL", 1)
            End If
        End If
        ' isnull(active,'')<>'N' treats a null Active as active, so only rows explicitly marked
        ' 'N' are hidden.
        CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "ALL", 1)
        CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL", 1)
        ' Categories come from distinct customer values with no active filter, through
        ' FillComboBoxNormal rather than FillComboBox1.
        CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer Order By Category", MainCon, "ALL")
    End Sub

    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
