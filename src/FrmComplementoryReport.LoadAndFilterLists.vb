' Sets up the complementary report form when it opens. The load handler sizes the form, empties
' the grid and fills the metal and branch lists through emp. It picks amount and weight defaults
' from the company code, then sets dates, tooltips and the picture path. It starts SkTimer only at
' the very end, after every control holds its initial value.
Partial Public Class FrmComplementoryReport
    Inherits System.Windows.Forms.Form

    Private Sub FrmComplementoryReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        ' KeyPreview lets form-level key handling see keystrokes before the focused control, which
        ' the F1 and F4 shortcuts in the tooltips below depend on.
        Me.KeyPreview = True
        Msf.Clear()

        ' Zero columns and rows leave the grid empty until a report fills it.
        Msf.Cols.Count = 0
        Msf.Rows.Count = 0

        Dim ProdPack As Boolean

        ' The code is trimmed and upper-cased before comparing, so " srr83 " matches "SRR83". Or
        ' does not short-circuit, so every comparison is evaluated.
        ProdPack = UCase(Trim(compcode)) = "SRR83" Or _
                    UCase(Trim(compcode)) = "SRRL0" Or _
                    UCase(Trim(compcode)) = "SRRG0" Or _
                     UCase(Trim(compcode)) = "MMMMM" Or _
                     UCase(Trim(compcode)) = "IIIII" Or _
                     UCase(Trim(compcode)) = "RRRRR" Or _
                     UCase(Trim(compcode)) = "JJJJJ" Or _
                     UCase(Trim(compcode)) = "NNNNN" Or _
                     UCase(Trim(compcode)) = "SRRQ0" Or _
                     UCase(Trim(compcode)) = "SRRE0" Or _
                     UCase(Trim(compcode)) = "DDDDD" Or _
                     UCase(Trim(compcode)) = "KKKKK" Or _
                     UCase(Trim(compcode)) = "SRRV0" Or _
                     UCase(Trim(compcode)) = "SRR11" Or _
                     UCase(Trim(compcode)) = "SRRAQ" Or _
                     UCase(Trim(compcode)) = "SRRAR" Or _
                     UCase(Trim(compcode)) = "SRRA0" Or _
                     UCase(Trim(compcode)) = "SRRD0" Or _
                     UCase(Trim(compcode)) = "SRRB4" Or _
                     UCase(Trim(compcode)) = "SRRB5" Or _
                     UCase(Trim(compcode)) = "SRRR0" Or _
                     UCase(Trim(compcode)) = "SRRA4" Or _
                     UCase(Trim(compcode)) = "SRRE8" Or _
                     UCase(Trim(compcode)) = "SRRH0" Or _
                     UCase(Trim(compcode)) = "SRRI0" Or _
                     UCase(Trim(compcode)) = "SRRC8" Or _
                     UCase(Trim(compcode)) = "AEJ12" Or _
                     UCase(Trim(compcode)) = "SRRA7" Or _
                     UCase(Trim(compcode)) = "SRR86"

        If ProdPack Then
            ' Only listed company codes get the amount box unchecked; for others it keeps its
            ' designer value.
            ChkAmount.Checked = False
        End If
        emp()
        'temp funcition
        With CboWeight
            .Items.Clear()
            .Items.Add("GRSWEIGHT")
            .Items.Add("NETWEIGHT")
            .Text = .Items.Item(0)
        End With

        ProdPack = UCase(Trim(compcode)) = "SRR83" Or _
                    UCase(Trim(compcode)) = "SRRL0" Or _
                    UCase(Trim(compcode)) = "SRRG0" Or _
                     UCase(Trim(compcode)) = "MMMMM" Or _
                     UCase(Trim(compcode)) = "IIIII" Or _
                     UCase(Trim(compcode)) = "RRRRR" Or _
                     UCase(Trim(compcode)) = "JJJJJ" Or _
                     UCase(Trim(compcode)) = "NNNNN" Or _
                     UCase(Trim(compcode)) = "SRRQ0" Or _
                     UCase(Trim(compcode)) = "SRRE0" Or _
                     UCase(Trim(compcode)) = "DDDDD" Or _
                     UCase(Trim(compcode)) = "KKKKK" Or _
                     UCase(Trim(compcode)) = "SRRV0" Or _
                     UCase(Trim(compcode)) = "SRR11" Or _
                     UCase(Trim(compcode)) = "SRRAQ" Or _
                     UCase(Trim(compcode)) = "SRRAR" Or _
                     UCase(Trim(compcode)) = "SRRA0" Or _
                     UCase(Trim(compcode)) = "SRRD0" Or _
                     UCase(Trim(compcode)) = "SRRB4" Or _
                     UCase(Trim(compcode)) = "SRRB5" Or _
                     UCase(Trim(compcode)) = "SRRR0" Or _
                     UCase(Trim(compcode)) = "SRRA4" Or _
                     UCase(Trim(compcode)) = "SRRE8" Or _
                     UCase(Trim(compcode)) = "SRRH0" Or _
                     UCase(Trim(compcode)) = "SRRI0" Or _
                     UCase(Trim(compcode)) = "SRRC8" Or _
                     UCase(Trim(compcode)) = "AEJ12" Or _
                     UCase(Trim(compcode)) = "SRRA7" Or _
                     UCase(Trim(compcode)) = "SRR86"

        If ProdPack Then
            ' For listed company codes the default switches from GRSWEIGHT to NETWEIGHT.
            CboWeight.Text = CboWeight.Items(1)
        End If

        StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")

        ' ServerDate is formatted as text and converted back to a date on assignment, so both
        ' pickers start on the same server day.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        ' The timer starts last so its ticks see the lists and dates already filled.
        SkTimer.Enabled = True
    End Sub
    Private Sub emp()
        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal where MEtalCode='Y'", MainCon, "")
        ' The first metal is selected only when the query returned rows, so an empty list does not
        ' raise an error.
        If cboMetal.Items.Count > 0 Then cboMetal.Text = cboMetal.Items(0)
        ' Val turns a blank or non-numeric DEFAULTBRANCHCODE into 0, and 0 lists all active
        ' branches by name. For "5", branch 5 gets Rno 1 and the others Rno 2, so the default
        ' branch is listed first. Inactive means active = 'N'; a null active still counts as
        ' active.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub
End Class
