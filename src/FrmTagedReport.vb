' A report form that fills most of the main window and minimises the other open forms whenever it
' is activated. On load it seeds the filter lists with a checked "ALL" row and shows or enables
' the HUID frame from user rights. For certain company codes it builds a product-exclusion SQL
' fragment. It then fills the master lists through emp and sets default dates and paths. The
' Enter-key handlers move focus through a fixed field order, look up lot totals and round weights
' to two decimals, shown with three places.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Partial Public Class FrmTagedReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents ChkSeal As System.Windows.Forms.CheckBox
    Friend WithEvents Frame1 As System.Windows.Forms.Panel
    Friend WithEvents Label51 As System.Windows.Forms.Label
    ''' <summary>
    ''' These three list views are filled from the PCounter, StyleMaster and Branch tables in emp.
    ''' CboStockBranchTo is a ListView despite its prefix.
    ''' </summary>
    Friend WithEvents LstPCounter As System.Windows.Forms.ListView
    Friend WithEvents LstStyle As System.Windows.Forms.ListView
    Friend WithEvents CboStockBranchTo As System.Windows.Forms.ListView
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents ChkProductWiseSummary As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBranchWise As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' The size is re-applied on every activation, so the form follows the current main window
    ''' size. For example, a 1280x800 main window gives a 1260x715 form.
    ''' </summary>
    Private Sub FrmTagedReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = Mainform.Width - 20
        Me.Height = Mainform.Height - 85
        ' The window state is set to Normal before the position is set, so the explicit size and
        ' the top-left placement apply to a restored window.
        Me.WindowState = FormWindowState.Normal
        Me.Left = 0
        Me.Top = 0
        KeyPreview = True
        VisibleSep()
    End Sub

    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            ' Trim turns a Nothing Tag into "", so untagged forms are minimised. Any form whose
            ' Name equals this form's is skipped, including a second instance of this form.
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' The form becomes an MDI child of Mainform, and the parent is shown so the child has a
    ''' visible container.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MdiParent = Mainform
        Mainform.Show()
    End Sub
    Dim SearchStr As String = ""
    ''' <summary>
    ''' Loaded from the PICTPATHSUBPRODUCT parameter in Load.
    ''' </summary>
    Dim SubProductPictPath As String = ""
    ''' <summary>
    ''' The three product filters stay empty unless Load matches a listed company code, so appending
    ''' them to a query changes nothing by default.
    ''' </summary>
    Dim Productfilter As String = ""
    Dim ProductfilterP As String = ""
    Dim ProductfilterD As String = ""
    Dim StrStr As String = ""
    Dim r As Integer = 0

    Private Sub FrmTagedReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub FrmTagedReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = Mainform.Width - 20
        Me.Height = Mainform.Height - 85
        ButtonColors()
        Me.Left = 0
        Me.Top = 0
        KeyPreview = True
        ' Each filter list gets one column and an "ALL" row only when it is empty. If nothing is
        ' checked, the first row is checked, so the default selection is the first row.
        With LstMetal
            If .Items.Count <= 0 Then
                .Columns.Add("", 125, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        With LstStockGroup
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        With LstProductGroup
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        With LstProName
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        With LstSubProName
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        ' Visibility and enabled state are decided by two separate checks. If either fails,
        ' RadioHUIDAll is forced on, so a hidden or locked frame cannot keep a narrower choice.
        ' Val gives 0 when the user code text is not numeric.
        If SKVisible("REPHUIDSHOW", Val(frmSKSUNMAIN.lblusercode.Text)) = True Then
            FrameHUID.Visible = True
        Else
            FrameHUID.Visible = False
            RadioHUIDAll.Checked = True
        End If
        If SKAccess("REPHUIDSHOW", Val(frmSKSUNMAIN.lblusercode.Text)) = True Then
            FrameHUID.Enabled = True
        Else
            FrameHUID.Enabled = False
            RadioHUIDAll.Checked = True
        End If
        FrameHUID.Refresh()

        ' The three fragments differ only in column prefix (none, P., D.), so the same exclusion
        ' can be appended to queries that use different table aliases. They exclude ProCodes
        ' listed in LinkProduct whose Active is not 'N' and whose ProjectCode is not 4. A null
        ' ProCode or ProjectCode is compared as 0.
        If (UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0") Then
            Productfilter = " and isnull(ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct with (nolock) where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterP = " and isnull(P.ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct with (nolock) where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterD = " and isnull(D.ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct with (nolock) where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"

        End If
        ' For this code, many option controls are hidden, including FrameHUID, whatever the rights
        ' check above decided. For any other code, only Frame1 is set visible and the other
        ' controls keep their designer settings.
        If (UCase(Trim(compcode)) = "SRRC9") Then
            Frame1.Visible = False
            ChkPCDetails.Visible = False
            Panel2.Visible = False
            ChkRange.Visible = False
            TxtRange.Visible = False
            MsfRange.Visible = False
            Panel3.Visible = False
            FrameHUID.Visible = False
            Label54.Visible = False
            DtpAgeAnalize.Visible = False
            Label31.Visible = False
            TxtAge.Visible = False
            ChkHome.Visible = False
        Else
            Frame1.Visible = True
        End If
        ' The lists are filled after the seeding above, so LstMetal is reassigned from
        ' FillListView even though it already holds an "ALL" row.
        emp()
        StrToolTip.SetToolTip(CboLot, "F1 --> Search Lot No")
        StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        ' The date strings are converted implicitly. The to-date is the server date, not the local
        ' clock.
        DtpFrDate.Value = "31/Dec/2000"
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        SubProductPictPath = SKPARAMCONTROL("PICTPATHSUBPRODUCT", "PARAMTEXT")
        ' The range grid is reset to only its header row.
        MsfRange.Clear()
        MsfRange.Rows.Count = 1
        MsfRange(0, 0) = "RANGE VALUE"
        ' The timer starts last, after every default is in place.
        SkTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Paints a vertical gradient into a bitmap the size of the button and uses it as the
    ''' background image. Pattern 1 runs white to deep blue with white text, and any other value
    ''' runs white to light blue with blue text. The starting C1 and c2 values are always
    ''' overwritten. The bitmap is sized once, so a later resize does not repaint it. Clearing Image
    ''' leaves only the gradient visible.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Str As Button, ByVal Pattern As Integer)
        With Str
            Dim Bmp As New Bitmap(.Width, .Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim gr As Graphics = Graphics.FromImage(Bmp)
            Dim C1 As Color = Color.FromArgb(0, 155, 255)
            Dim c2 As Color = Color.FromArgb(0, 155, 255)
            If Pattern = 1 Then
                C1 = Color.FromArgb(255, 255, 255)
                c2 = Color.FromArgb(0, 0, 255)
                .ForeColor = Color.White
            Else
                C1 = Color.FromArgb(255, 255, 255)
                c2 = Color.FromArgb(0, 155, 255)
                .ForeColor = Color.Blue
            End If
            Dim Brush As New LinearGradientBrush(.DisplayRectangle, C1, c2, LinearGradientMode.Vertical)
            gr.FillRectangle(Brush, .DisplayRectangle)
            Brush.Dispose()
            gr.Dispose()
            .BackgroundImage = Bmp
            .Image = Nothing
        End With
    End Sub

    ''' <summary>
    ''' Both buttons use pattern 0, white to light blue with blue text.
    ''' </summary>
    Private Sub ButtonColors()
        DrawcolorButton(CmdView, 0)
        DrawcolorButton(CmdExit, 0)
    End Sub

    Private Sub emp()
        LstMetal = (FillListView(LstMetal, 125, "select MetalName Name,MetalCode Code from Metal with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "ALL"))
        ' When DEFAULTBRANCHCODE is 0 or not numeric, branches are listed by name. Otherwise a
        ' union tags the default branch with Rno 1 and the rest with Rno 2, and orders by Rno, so
        ' the default comes first. For example, with a value of 3, branch 3 is listed first and
        ' the others follow in no guaranteed order. The branch lists pass "" where the other lists
        ' pass "ALL".
        CboBranch = (FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, ""))

        CboStockBranchTo = (FillListView(CboStockBranchTo, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, ""))
        CboTagType = (FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType with (nolock) where isnull(active,'')<>'N' order by Type", MainCon, ""))
        CboSize = (FillComboBox(CboSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where isnull(active,'')<>'N' order by SizeName", MainCon, ""))
        LstStyle = (FillListView(LstStyle, 220, "select StyleName Name,StyleCode Code from StyleMaster with (nolock) where isnull(active,'')<>'N' order by StyleName", MainCon, "ALL"))
        LstPCounter = (FillListView(LstPCounter, 220, "select counter Name,CounterCode Code from PCounter with (nolock) where isnull(active,'')<>'N' order by Counter", MainCon, "ALL"))
    End Sub

#Region "ColorEvents"
    Private Sub CboLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Enter
        ' Every field's Enter handler calls BackColorSk with 1 when the field gains focus.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        ' Key code 13 is Enter.
        If e.KeyCode = 13 Then
            Dim Rs As SqlDataReader
            ' The six total boxes are cleared first, so values from an earlier lot do not remain
            ' when the lot number is zero, negative or not numeric.
            TxtLotPcs.Text = ""
            TxtLotWt.Text = ""
            TxtPlusPcs.Text = ""
            TxtPlusWt.Text = ""
            TxtBalPcs.Text = ""
            TxtBalWt.Text = ""
            If Val(CboLot.Text) > 0 Then
                ' Every SUM is wrapped in isnull, so the aggregate returns one row of zeros even
                ' when no matching Lot row exists. Rows flagged de = 'Y' are left out.
                Rs = SKDATA("select isnull(sum(isnull(Piece,0)),0) Piece,isnull(sum(isnull(GrsWeight,0)),0) GrsWeight,isnull(sum(isnull(NetWeight,0)),0) NetWeight,isnull(sum(isnull(Amount,0)),0)Amount,isnull(sum(isnull(CPiece,0)),0)CPiece,isnull(sum(isnull(CGrsWeight,0)),0)CGrsWeight,isnull(sum(isnull(CNetWeight,0)),0)CNetWeight,isnull(sum(isnull(CAmount,0)),0)CAmount from Lot L where lotno=" & Val(CboLot.Text) & " and isnull(de,'')<>'Y' ", TranCon)
                If Rs.Read Then
                    TxtLotPcs.Text = Rs("Piece")
                    TxtLotWt.Text = Rs("GrsWeight")
                    TxtPlusPcs.Text = Rs("CPiece")
                    TxtPlusWt.Text = Rs("CGrsWeight")
                    ' The balance is the lot total minus the C columns. For example, 10 pieces
                    ' with CPiece 4 gives a balance of 6.
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                End If
                Rs.Close()
            End If
            ' Focus moves on whether or not a lot was found.
            TxtNode_Id.Focus()
        End If
    End Sub

    Private Sub TxtPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPcs.KeyDown
        If e.KeyCode = 13 Then
            ' Enter moves focus in a fixed chain: TxtPcs, TxtOrdRepNo, TxtRateId, TxtGrsWt,
            ' TxtLessWt, TxtNetWt, TxtRate, TxtTotStWt.
            TxtOrdRepNo.Focus()
        End If
    End Sub

    Private Sub TxtOrdRepNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOrdRepNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrdRepNo.KeyDown
        If e.KeyCode = 13 Then
            TxtRateId.Focus()
        End If
    End Sub

    Private Sub TxtRateId_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRateId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateId.KeyDown
        If e.KeyCode = 13 Then
            TxtGrsWt.Focus()
        End If
    End Sub

    Private Sub TxtGrsWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtGrsWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGrsWt.KeyDown
        If e.KeyCode = 13 Then
            ' A zero or non-numeric weight is blanked, not shown as 0.000.
            If Val(TxtGrsWt.Text) = 0 Then
                TxtGrsWt.Text = ""
            Else
                ' The value is rounded to two decimals first and then shown with three places. For
                ' example, 12.3456 becomes "12.35" and then "12.350".
                TxtGrsWt.Text = Format(Val(Format(Val(TxtGrsWt.Text), "0.00")), "0.000")
            End If
            TxtLessWt.Focus()
        End If
    End Sub

    Private Sub TxtLessWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLessWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLessWt.KeyDown
        If e.KeyCode = 13 Then
            If Val(TxtLessWt.Text) = 0 Then
                TxtLessWt.Text = ""
            Else
                TxtLessWt.Text = Format(Val(Format(Val(TxtLessWt.Text), "0.00")), "0.000")
            End If
            ' Net weight is recomputed only when Enter is pressed here, using the same two-decimal
            ' rounding. For example, gross 12.35 less 1.2 gives "11.150", and blank fields count
            ' as 0. A later edit to the gross weight does not update it.
            TxtNetWt.Text = Format(Val(Format(Val(Val(TxtGrsWt.Text) - Val(TxtLessWt.Text)), "0.00")), "0.000")
            TxtNetWt.Focus()
        End If
    End Sub

    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtNetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNetWt.KeyDown
        If e.KeyCode = 13 Then
            TxtRate.Focus()
        End If
    End Sub

    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = 13 Then
            ' The tag type combo passes focus on to the size combo.
            CboSize.Focus()
        End If
    End Sub

    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = 13 Then
            TxtTotStWt.Focus()
        End If
    End Sub
#End Region

End Class
