' Sets up a staff turnover summary screen as an MDI child of MainForm and resets its size and
' window state on load and on every activation. Each activation also minimizes every other open
' form except the one tagged "mainform" and forms sharing this form's Name. On load it fills the
' weight and piece selectors, presets the incentive options for two company codes, and loads the
' branch and metal lists from the database through conset. Closing the form shows MainForm's
' picture again and calls its ViewSet.
Partial Public Class FrmStaffTurnOverSummary
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdChart As System.Windows.Forms.Button
    Public WithEvents cmdChartPrint As System.Windows.Forms.Button

    Dim ProSalMan As Boolean = False

    Private Sub FrmStaffTurnOverSummary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires each time the form regains focus, so these settings are reapplied each
        ' time, not only once.
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        For Each ff As Form In Application.OpenForms
            If (Not Trim(ff.Tag) = "mainform") And (Not Trim(ff.Name) = Me.Name) Then ff.WindowState = FormWindowState.Minimized
        Next
    End Sub
    Dim r As Integer = 0
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Assigning MdiParent only succeeds when MainForm is an MDI container.
        MyBase.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    Private Sub FrmStaffTurnOverSummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    Private Sub FrmStaffTurnOverSummary_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub
    Private Sub FrmStaffTurnOverSummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With Me
            .Width = 1250
            .Height = 650
            .KeyPreview = True
            With .CboWeight
                .Items.Clear()
                .Items.Add("GRSWEIGHT")
                .Items.Add("NETWEIGHT")
                .Text = .Items(0)
            End With
            ' This overrides the text set just above, so NETWEIGHT is the default shown.
            .CboWeight.Text = .CboWeight.Items(1)
            With .CboPcs
                .Items.Clear()
                .Items.Add("PCS")
                .Items.Add("BILL")
                .Text = .Items(0)
            End With
            ' The company code is trimmed and upper-cased, so "aej12 " also matches.
            If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRG0" Then
                .ChkSalesIncentive.Checked = True
                .ChkSalesIncentive.Refresh()
                .RadioProduct.Checked = True
                .RadioProduct.Refresh()
            End If
            ' When DEFAULTBRANCHCODE reads as 0, including non-numeric text, branches are sorted
            ' by name; otherwise, for a code of 3, branch 3 gets Rno 1 and is listed before the
            ' others with Rno 2.
            .LstBranch = conset.FillListView(.LstBranch, 550, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "")
            .CboMetal = conset.FillComboBoxNormal(.CboMetal, "Select MetalName Name from Metal with (nolock) where isnull(Active,'')<>'N' Order by Name", conset.MainCon, "")
            ' If the query returns no metals, the combo text is left unchanged.
            If .CboMetal.Items.Count > 0 Then .CboMetal.Text = .CboMetal.Items(0)
        End With
    End Sub
End Class
