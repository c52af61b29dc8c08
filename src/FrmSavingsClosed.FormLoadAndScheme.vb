' Sets up a report form that loads its branch and scheme lists from the database and keeps this
' form in front of the others. Load picks one of three branch queries by company code and
' head-office flag, then fills the scheme list and puts focus on it. Each activation restores the
' fixed size and minimizes the other open forms, except those tagged as the main form. Enter and
' F1 on the scheme list move on to the branch list or reload the schemes, which matches the
' tooltips set at load.
Partial Public Class FrmSavingsClosed
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Activated fires on every return to the form, not just the first, so the size and window
    ''' state are reset each time.
    ''' </summary>
    Private Sub FrmSavingsClosed_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        Dim frm As Form
        Dim Vl As Boolean
        For Each frm In Application.OpenForms
            ' A form is left alone if its trimmed Tag is "mainform" or its Name equals this form's
            ' Name; every other open form is minimized.
            Vl = Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name
            If Vl = True Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub FrmSavingsClosed_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True
        SkTimer.Enabled = True
        Dim ToolTip1 As New ToolTip
        ToolTip1.SetToolTip(CboBranch, "Press  F1 --> Refresh")
        ToolTip1.SetToolTip(CboScheme, "Press  F1 --> Refresh")
        ' For these company codes the branch list is limited to the codes in the MULTYBRANCHCODE
        ' parameter text. If that text is blank, the IN list falls back to the single number
        ' Val(DefaultBranch).
        If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
            CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL BRANCH NAME")
        ElseIf HeadOffice = False Then
            ' A branch that is not head office sees only the branch whose compcode matches its
            ' own. Single quotes in the code are doubled so the value stays a valid SQL literal.
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL BRANCH NAME")
        Else
            ' Head office gets every branch not marked inactive.
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL BRANCH NAME")
        End If
        CboScheme = FillListView(CboScheme, 550, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'", MainCon, "ALL                 SCHEME NAME")
        ' Scrolls each list back to its first entry; the count check avoids indexing an empty
        ' list.
        If CboBranch.Items.Count >= 1 Then CboBranch.TopItem = CboBranch.Items.Item(0)
        If CboScheme.Items.Count >= 1 Then CboScheme.TopItem = CboScheme.Items.Item(0)
        ' For these company codes both check boxes start ticked.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            ChkClosedBranch.Checked = True
            CheckBox1.Checked = True
        End If
        CboScheme.Focus()
    End Sub
    Private Sub CboScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboScheme.KeyDown
        ' Enter moves focus to the branch list. F1 reruns the same scheme query used at load.
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboScheme = FillListView(CboScheme, 550, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'", MainCon, "ALL                 SCHEME NAME")
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
