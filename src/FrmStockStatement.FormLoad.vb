' Sets up the stock statement form when it loads. It sizes the window, empties the Msf grid and
' sets the HUID frame from the current user's rights. It presets several check boxes from the
' company code and fills the metal and branch lists through emp. It then sets the weight choice,
' tooltips, dates and picture path, and finally starts SkTimer.
Partial Public Class FrmStockStatement
    Inherits System.Windows.Forms.Form

    Private Sub FrmStockStatement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650

        ' With KeyPreview on, form-level key events see keystrokes before the focused control.
        Me.KeyPreview = True
        Msf.Clear()
        Msf.Cols.Count = 0
        Msf.Rows.Count = 0

        Dim cmb As ComboBox
        Dim VIS As Boolean
        VIS = conset.SKVisible("REPHUIDSHOW", Val(frmSKSUNMAIN.lblusercode.Text))
        ' In a single-line If, the statement after the colon belongs to the Else branch, so
        ' RadioHUIDAll is checked only when the frame is hidden; the HUID choice then falls back
        ' to All.
        If VIS = True Then FrameHUID.Visible = True Else FrameHUID.Visible = False : RadioHUIDAll.Checked = True

        VIS = conset.SKAccess("REPHUIDSHOW", Val(frmSKSUNMAIN.lblusercode.Text))
        ' Same pattern for access: a disabled frame also forces the All option.
        If VIS = True Then FrameHUID.Enabled = True Else FrameHUID.Enabled = False : RadioHUIDAll.Checked = True
        FrameHUID.Refresh()


        ' Each comparison trims and uppercases the code, so " srr83" matches "SRR83". Listed codes
        ' start with amounts unchecked; any other code keeps the designer setting.
        VIS = UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR86"
        If VIS = True Then ChkAmount.Checked = False

        VIS = UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0"
        If VIS = True Then ChkProductGroup.Checked = True


        VIS = UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83"
        ' Both assignments sit in the Then branch, so the refresh runs only for the listed codes.
        If VIS = True Then ChkBrBi.Checked = True : ChkBrBi.Refresh()

        Call emp()

        cmb = CboWeight
        cmb.Items.Clear()
        cmb.Items.Add("GRSWEIGHT")
        cmb.Items.Add("NETWEIGHT")
        cmb.Text = cmb.Items(0)
        ' cmb refers to CboWeight, so this overrides the line above and NETWEIGHT is the final
        ' selection.
        CboWeight.Text = CboWeight.Items(1)
        cmb = Nothing

        StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")

        ' Both pickers start on the server's date rather than the local clock.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        TxtPictPath.Text = conset.SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        SkTimer.Enabled = True
    End Sub

    Private Sub emp()
        ' A metal counts as active unless Active is exactly 'N'; a null Active is read as '' and
        ' so kept.
        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal where isnull(Active,'')<>'N'", MainCon, "ALL")
        ' IIf evaluates both queries before choosing one. If DEFAULTBRANCHCODE is 0 or blank,
        ' branches are sorted by name. If it is 5, branch 5 gets Rno 1 and is listed before all
        ' others.
        CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub

End Class
