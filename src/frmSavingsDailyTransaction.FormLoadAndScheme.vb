' Sets up the savings daily transaction form. It fixes the form's size and key handling, minimizes
' other open forms whenever the form is activated, and fills the branch, agent/staff and scheme
' pickers on load. Branch and scheme rows come from SQL run through conset.FillListView, whose
' returned list control replaces the field. The branch query depends on the company code and the
' head-office flag. The scheme and branch pickers grow when entered and share BackColorSk
' highlighting, and F1 reloads the scheme list.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class frmSavingsDailyTransaction
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdOk As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button

    Dim cuspurity As Double = 0
    Dim camt As Double = 0
    ''' <summary>
    ''' Runs each time the form regains focus, not only on first load, so the size and KeyPreview
    ''' are reset and other windows are minimized again.
    ''' </summary>
    Private Sub frmSavingsDailyTransaction_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub
    ''' <summary>
    ''' Skips forms tagged "mainform" and any form whose Name equals this form's Name, so only
    ''' unrelated windows are minimized.
    ''' </summary>
    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next

    End Sub
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        Me.MdiParent = MainForm  'Added for MDI Form Close
        ' The parent is shown so this MDI child has a visible container.
        MainForm.Show()
    End Sub



    Private Sub frmSavingsDailyTransaction_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CBOTT = New ToolTip
        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True
        SkTimer.Enabled = True
        CBOTT.SetToolTip(CboBranch, "Press  F1 --> Refresh")
        CBOTT.SetToolTip(CboScheme, "Press  F1 --> Refresh")

        ' For these company codes the branch list is limited to the codes in the MULTYBRANCHCODE
        ' parameter text, inserted into the IN clause as is. If that text is empty, the query
        ' falls back to the numeric default branch, so a default of "3" gives "in(3)".
        If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Or UCase(Trim(conset.compcode)) = "SRR99" Or UCase(Trim(conset.compcode)) = "SRRAA" Or UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Or UCase(Trim(conset.compcode)) = "SRRAT" Then
            Me.CboBranch = conset.FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(conset.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(conset.DefaultBranch), Trim(conset.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", conset.MainCon, "ALL BRANCH NAME")
        Else
            ' A branch office sees only the branch whose compcode matches its own. Single quotes
            ' in the company code are doubled before it is concatenated into the query.
            If conset.HeadOffice = False Then
                Me.CboBranch = conset.FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(conset.compcode), "'", "''") & "')", conset.MainCon, "ALL BRANCH NAME")
            Else
                Me.CboBranch = conset.FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", conset.MainCon, "ALL BRANCH NAME")
            End If
        End If

        With CboAgentStaff
            .Items.Clear()
            ' The blank first entry lets the user leave the agent/staff choice empty.
            .Items.Add("")
            .Items.Add("AGENT")
            .Items.Add("STAFF")
        End With
        Me.CboScheme = conset.FillListView(CboScheme, 550, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'", conset.MainCon, "ALL                 SCHEME NAME")

        ' Scrolls each filled list back to its first row, and the count check avoids indexing an
        ' empty list.
        If CboBranch.Items.Count >= 1 Then
            CboBranch.TopItem = CboBranch.Items(0)
        End If
        If CboScheme.Items.Count >= 1 Then
            CboScheme.TopItem = CboScheme.Items(0)
        End If
        CboScheme.Focus()

    End Sub

    Private Sub CboScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Enter
        ' The larger height on entry shows more rows while the list has focus.
        CboScheme.Height = 164
        Call BackColorSk(sender, 1)

    End Sub

    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboScheme.KeyDown

        ' Enter moves focus on to the branch list. F1 reruns the same query as load, so scheme
        ' changes made since loading are shown.
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboScheme = conset.FillListView(CboScheme, 550, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'", conset.MainCon, "ALL                 SCHEME NAME")
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        CboBranch.Height = 245
        Call BackColorSk(sender, 1)

    End Sub


End Class
