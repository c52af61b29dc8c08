' Runs a sales-with-stock report form and manages its window. On load it sizes the form, fills the
' metal, branch, counter and tag-type pickers through conset helpers, and sets both date pickers
' to the server date. Each activation restores the size and minimizes other open forms, except
' those tagged "mainform" or sharing this form's Name. Exit only minimizes the form and hands
' control back to MainForm through ViewSet; closing the form also calls ViewSet.
Partial Public Class FrmSalesReportWithStock
    Inherits System.Windows.Forms.Form

    Private Sub FrmSalesReportWithStock_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated repeats the size from Load and forces Normal state, so a form minimized by
        ' Exit comes back full size when reactivated.
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        ' Runs on every activation, not only the first, so forms opened in the meantime are
        ' minimized again.
        VisibleSep()
    End Sub

    Private Sub VisibleSep()
        For Each Frm As Form In Application.OpenForms
            ' Both Tag and Name are trimmed before comparing, so padded values still match and
            ' those forms stay open.
            If Trim(Frm.Tag) <> "mainform" And Trim(Frm.Name) <> Me.Name Then
                Frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' Minimizing keeps the instance and its filled pickers, but FormClosed does not fire, so
        ' ViewSet is called here explicitly.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSalesReportWithStock_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSalesReportWithStock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True

        Call emp()
        ' Format yields a string that is converted back to a date on assignment; both pickers
        ' start on the server's day rather than the client clock.
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        cboMetal.Focus()
    End Sub

    Private Sub emp()
        ' Each fill helper returns the control it fills, and the result is assigned back to the
        ' same field.
        cboMetal = conset.FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", conset.MainCon, "ALL")

        ' For the listed company codes, the IN list comes from the MULTYBRANCHCODE parameter text;
        ' when that text is blank the default branch is used as a number, e.g. DefaultBranch "3"
        ' gives "in(3)".
        If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Or UCase(Trim(conset.compcode)) = "SRR99" Or UCase(Trim(conset.compcode)) = "SRRAA" Or UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Or UCase(Trim(conset.compcode)) = "SRRAT" Then
            CboBranch = conset.FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(conset.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(conset.DefaultBranch), Trim(conset.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", conset.MainCon, "")
        ElseIf UCase(Trim(conset.compcode)) = "SRR18" Then
            CboBranch = conset.FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(conset.compcode), "'", "''") & "')", conset.MainCon, "")
        Else
            ' A non-head-office install sees only the active branch whose compcode matches its
            ' own, with quotes doubled; the head office sees every active branch.
            If conset.HeadOffice = False Then

                CboBranch = conset.FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(conset.compcode), "'", "''") & "')", conset.MainCon, "")
            Else
                CboBranch = conset.FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", conset.MainCon, "")
            End If
        End If

        CboPCounter = conset.FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", conset.MainCon, "ALL", 1)

        CboTagType = conset.FillComboBox1(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "ALL", 1)
    End Sub

    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSize.Focus()
            ' After focus moves to CboSize, F4 is sent so its drop-down list opens.
            System.Windows.Forms.SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 re-runs the same query as emp, refreshing the tag types without reopening the
            ' form.
            CboTagType = conset.FillComboBox1(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "ALL", 1)
        End If
    End Sub
End Class
