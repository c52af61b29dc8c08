' Opens the sales report form as an MDI child of MainForm and keeps it at a fixed size, minimizing
' the other open forms whenever it is activated. On load it clears the grid Msf, shows and enables
' the HUID frame according to the user's rights, and pre-ticks the purchase and SR options for
' certain company codes. It then fills the branch list and sets both dates to the server date
' before starting SkTimer. Closing the form hands control back through MainForm.ViewSet.
Partial Public Class FrmSalesReports
    Inherits System.Windows.Forms.Form

    Dim r As Integer = 0
    Private Sub FrmSalesReports_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Height = 650
        Me.Width = 1250
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub
    Private Sub VisibleSep()
        Dim Fm As Form
        For Each Fm In Application.OpenForms
            ' Forms tagged "mainform" and this form itself keep their state; every other open form
            ' is minimized.
            If Trim(Fm.Tag) <> "mainform" And Trim(Fm.Name) <> Me.Name Then
                Fm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    Private Sub FrmSalesReports_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call MainForm.ViewSet()
    End Sub
    Private Sub FrmSalesReports_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Msf.Clear()
        Msf.Cols.Count = 0
        Msf.Rows.Count = 0
        ' Visibility and access are checked separately, and failing either forces RadioHUIDAll on,
        ' so the report never depends on a HUID choice the user cannot see or change.
        If conset.SKVisible("REPHUIDSHOW", Val(frmSKSUNMAIN.lblusercode.Text)) = True Then
            Me.FrameHUID.Visible = True
        Else
            Me.FrameHUID.Visible = False
            Me.RadioHUIDAll.Checked = True
        End If

        If conset.SKAccess("REPHUIDSHOW", Val(frmSKSUNMAIN.lblusercode.Text)) = True Then
            Me.FrameHUID.Enabled = True
        Else
            Me.FrameHUID.Enabled = False
            Me.RadioHUIDAll.Checked = True
        End If
        Me.FrameHUID.Refresh()

        If (UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0") Then
            ChkPurchase.Checked = True : ChkSR.Checked = True
            ChkSR.Refresh() : ChkPurchase.Refresh()
        End If
        Call emp()
        conset.StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        ' Formatting to a day-month-year string drops the time of day, so both pickers start at
        ' the server's date only.
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        SkTimer.Enabled = True
    End Sub
    Private Sub emp()
        ' When DEFAULTBRANCHCODE reads as zero or non-numeric, every active branch is listed by
        ' name; otherwise only that code is listed, for example 12 gives branchcode in(12).
        CboBranch = conset.FillListView(CboBranch, 550, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "")
        ' With exactly one branch listed, it is checked automatically so the user need not pick
        ' it.
        If CboBranch.Items.Count = 1 Then CboBranch.Items(0).Checked = True
    End Sub
End Class
