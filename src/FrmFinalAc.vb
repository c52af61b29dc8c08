' Sets up a reporting form that lists active projects and branches, shows today's gold and silver
' rates, and hides or shows options depending on the company code. Load fills the lists, derives
' the three permission flags, and picks which branch query to run. Activated resizes the form and
' minimizes other windows each time it gains focus. Closing restores the main form's picture and
' clears ReturnSet. Pressing Enter moves focus from the from-date to the to-date and then to the
' OK button.
Imports C1.Win.C1FlexGrid
Partial Public Class FrmFinalAc
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtGoldRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtSilverRate As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

    ''' <summary>
    ''' These flags are reset to False at the start of Load and then set from the company code or
    ''' the project list.
    ''' </summary>
    Dim SavingsAllow As Boolean
    Dim LoanAllow As Boolean
    Dim DepositAllow As Boolean

    ''' <summary>
    ''' This runs on every activation, so the size and window state are re-applied whenever the user
    ''' returns to the form.
    ''' </summary>
    Private Sub FrmFinalAc_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        Dim F As Form
        For Each F In Application.OpenForms
            ' Every open form is minimized unless its Tag is "mainform" or its Name matches this
            ' form's Name.
            If Not Trim(F.Tag) = "mainform" And Not Trim(F.Name) = Me.Name Then
                F.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub FrmFinalAc_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        ReturnSet = ""
    End Sub
    Private Sub FrmFinalAc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 650
        Me.KeyPreview = True
        SkTimer.Enabled = True
        CboProject = FillListView(CboProject, 550, "select ProjectName Name,ProjectCode Code from Project with (nolock) where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "ALL")

        ' All three flags are cleared first, so values from an earlier load cannot carry over.
        SavingsAllow = False
        LoanAllow = False
        DepositAllow = False
        If UCase(Trim(compcode)) = "SKSUN" Or UCase(Trim(compcode)) = "KGL12" Then
            DepositAllow = True
        End If
        If UCase(Trim(compcode)) = "SRR03" Or UCase(Trim(compcode)) = "SRR25" Or UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR05" Or _
            UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or _
            UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or _
            UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or _
            UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or _
            UCase(Trim(compcode)) = "SRR72" Then
            ChkBreakUp.Visible = True
            ' The weight option is unchecked before it is hidden, so an invisible control cannot
            ' stay checked.
            chkweight.Checked = False
            chkweight.Visible = False

        Else
            chkweight.Visible = True
        End If
        With Me.CboProject
            ' Index 0 is skipped, so only items from 1 upward are tested.
            For cnt As Integer = 1 To .Items.Count - 1
                ' The number after the backtick decides the flag. For example, "Gold`1" gives
                ' Val("1") = 1, which sets SavingsAllow. With no backtick, InStr returns 0 and Mid
                ' reads from position 1, so a name that starts with letters gives 0 and sets
                ' nothing.
                If Val(Trim(Mid(Trim(.Items(cnt).Text), (InStr(Trim(.Items(cnt).Text), CStr("`")) + 1)))) = 1 Then SavingsAllow = True
                If Val(Trim(Mid(Trim(.Items(cnt).Text), (InStr(Trim(.Items(cnt).Text), CStr("`")) + 1)))) = 2 Then LoanAllow = True
            Next
        End With
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or _
          UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or _
          UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or _
          UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or _
          UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or _
          UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or _
          UCase(Trim(compcode)) = "SRR72" Then

            ' The IN list uses the MULTYBRANCHCODE parameter text when it is non-blank, otherwise
            ' Val(DefaultBranch).
            CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")
        ElseIf UCase(Trim(compcode)) = "SRR18" Then
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
        ElseIf Not HeadOffice Then

            ' Single quotes in compcode are doubled so the value stays inside the SQL string
            ' literal.
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
        Else
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
        End If
        ' The count check is needed because reading Items(0) on an empty list would throw.
        If CboBranch.Items.Count >= 1 Then CboBranch.TopItem = CboBranch.Items(0)
        ' bullionJewel gets today's date as dd/MMM/yyyy plus the configured rate code, and the
        ' result is formatted with two decimals. A non-numeric result becomes Val 0, which shows
        ' "0.00".
        TxtGoldRate.Text = Format(Val(bullionJewel(Now.ToString("dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(Now.ToString("dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
        CboProject.Focus()
    End Sub
    Private Sub DtpFrDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.Enter

    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter moves focus in order: from-date, then to-date, then CmdOk.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOk.Focus()
    End Sub


End Class
