' Runs the report screen inside the main window and restores the main window when it closes. The
' constructor attaches the form to MainForm as an MDI child. Load sizes the form to fit MainForm
' and makes sure each product filter list has a checked entry. It shows or locks the HUID filter
' according to the user's rights, then fills the metal list and the branch, counter, tag type and
' size pickers from MainCon. It sets both dates to the server date and starts SkTimer. The close
' handler shows MainForm's picture again and calls ViewSet.
Partial Public Class FrmTagedPlusReport
    Inherits System.Windows.Forms.Form

    ' The entry mode the screen sets before it reads its rows (1 = view), as the sibling screens keep it.
    Dim EntMode As Integer

    ' The screen's start, as the stock minus and stock detail screens start: inside the main
    ' window, the pickers filled (product levels on ALL, branches, tag types, sizes, counters),
    ' the period today, and the licence timer running.
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmTagedPlusReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is kept 20 pixels narrower and 85 pixels shorter than MainForm and pinned to
        ' the top-left corner of the MDI area.
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Me.Left = 0
        Me.Top = 0
        ' KeyPreview lets the form see key presses before the focused control does.
        Me.KeyPreview = True
        ' Each list that is still empty gets one column (125 wide for the metal list, 220 for the
        ' others) and an ALL row. If nothing is checked, the first row is checked, so every filter
        ' starts with at least one checked entry.
        For Each Lst As ListView In New ListView() {LstMetal, LstStockGroup, LstProductGroup, LstProName, LstSubProName}
            If Lst.Items.Count <= 0 Then
                Lst.Columns.Add("", IIf(Lst Is LstMetal, 125, 220), HorizontalAlignment.Left)
                Lst.Items.Add("ALL")
            End If
            If Lst.CheckedItems.Count <= 0 Then Lst.Items(0).Checked = True
        Next
        ' When the HUID frame is hidden or disabled, RadioHUIDAll is forced on. A user without the
        ' right therefore always gets the unfiltered HUID option. Val turns a blank user code into
        ' 0.
        If conset.SKVisible("REPHUIDSHOW", Val(frmSKSUNMAIN.lblusercode.Text)) = True Then
            FrameHUID.Visible = True
        Else
            FrameHUID.Visible = False
            RadioHUIDAll.Checked = True
        End If
        If conset.SKAccess("REPHUIDSHOW", Val(frmSKSUNMAIN.lblusercode.Text)) = True Then
            FrameHUID.Enabled = True
        Else
            FrameHUID.Enabled = False
            RadioHUIDAll.Checked = True
        End If
        Dim DefBranch As Double = Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG")))
        ' A DefBranch of 0 lists active branches by name. Any other value gives that branch Rno 1
        ' and the rest Rno 2, so a value of 12 puts branch 12 first. The value reaches the query
        ' as the @DefBranch argument passed to SKFillList below.
        Dim BranchSql As String = IIf(DefBranch = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(@DefBranch) union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(@DefBranch) order by rno")
        LstMetal = conset.FillListView(LstMetal, 125, "select MetalName Name,MetalCode Code from Metal with (nolock) where isnull(active,'')<>'N' order by Name", conset.MainCon, "ALL")
        CboBranch = conset.SKFillList(CboBranch, 550, BranchSql, conset.MainCon, "", "@DefBranch", DefBranch)
        CboBranchFrom = conset.SKFillList(CboBranchFrom, 550, BranchSql, conset.MainCon, "", "@DefBranch", DefBranch)
        CboStockBranchTo = conset.SKFillList(CboStockBranchTo, 550, BranchSql, conset.MainCon, "", "@DefBranch", DefBranch)
        CboPCounter = conset.FillComboBox(CboPCounter, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' order by StockGroup", conset.MainCon, "")
        CboTagType = conset.FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType with (nolock) where isnull(active,'')<>'N' order by Type", conset.MainCon, "")
        CboSize = conset.FillComboBox(CboSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where isnull(active,'')<>'N' order by SizeName", conset.MainCon, "")
        conset.StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        conset.StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        ' The server date is formatted to text and assigned back to Value, which drops the time of
        ' day.
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        TxtPictPath.Text = conset.SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        SkTimer.Enabled = True
    End Sub

    Private Sub FrmTagedPlusReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    Private Sub CboLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
