' Sizes this report form to fill the main MDI window, and each time it is activated it minimizes
' every other open form except the main form and forms sharing this form's name. On load it fills
' the filter controls from database lookups, sets both date pickers to the server date, paints the
' buttons with gradients and starts the timer. Closing hands control back to MainForm.ViewSet.
Imports System.Net.Mail
Partial Public Class FrmSalesReportWithStockT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fields shared across the partial class; the mail message is created once for each form
    ''' instance.
    ''' </summary>
    Dim StrStr As String = ""
    Dim mail As MailMessage = New MailMessage
    ''' <summary>
    ''' Size is recomputed from MainForm on every activation, so the form follows changes to the
    ''' main window; a 1000x700 main window gives 980x615.
    ''' </summary>
    Private Sub FrmSalesReportWithStockT_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Me.WindowState = FormWindowState.Normal
        Me.Left = 0
        Me.Top = 0
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        For Each frm As Form In System.Windows.Forms.Application.OpenForms
            ' Trim turns a Nothing Tag or Name into "", so untagged forms are minimized rather
            ' than throwing; the Name test also keeps other instances of this form visible.
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then frm.WindowState = FormWindowState.Minimized
        Next
    End Sub
    Private Sub FrmSalesReportWithStockT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub
    Private Sub FrmSalesReportWithStockT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Me.Left = 0
        Me.Top = 0
        ButtonColors()
        ' The grid is emptied to zero rows and columns so no earlier report shows before a new one
        ' is viewed.
        MsfReport.Clear()
        MsfReport.Cols.Count = 0
        MsfReport.Rows.Count = 0
        FrameHUID.Refresh()
        emp()
        StrToolTip.SetToolTip(MsfReport, "F4 --> Excel Posting")
        ' Formatting through dd/MMM/yyyy and back into Value drops the time of day from
        ' ServerDate.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        LstMetal.Focus()
        ' The timer is enabled last, after every lookup control has been filled.
        SkTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Paints a vertical gradient into a bitmap the size of the button and sets it as the
    ''' background. Pattern 1 gives white to blue with white text; any other value gives white to
    ''' light blue with blue text. The starting colors are always overwritten.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Str As Button, ByVal Pattern As Integer)
        With Str
            Dim bmp As New Bitmap(.Width, .Height, Imaging.PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(bmp)
            Dim color1 As Color = Color.FromArgb(0, 155, 255)
            Dim color2 As Color = Color.FromArgb(0, 155, 255)
            If Pattern = 1 Then
                color1 = Color.FromArgb(255, 255, 255)
                color2 = Color.FromArgb(0, 0, 255)
                .ForeColor = Color.White
            Else
                color1 = Color.FromArgb(255, 255, 255)
                color2 = Color.FromArgb(0, 155, 255)
                .ForeColor = Color.Blue
            End If
            Dim br As New Drawing2D.LinearGradientBrush(.DisplayRectangle, color1, _
                color2, Drawing2D.LinearGradientMode.Vertical)
            g.FillRectangle(br, .DisplayRectangle)
            ' The brush and Graphics are disposed, but the bitmap stays alive as the button's
            ' background.
            br.Dispose()
            g.Dispose()
            .BackgroundImage = bmp
            .Image = Nothing
        End With
    End Sub
    Private Sub ButtonColors()
        DrawcolorButton(CmdView, 0) : DrawcolorButton(CmdExit, 0)
    End Sub
    Public Sub New()
        InitializeComponent()
        ' The parent is set after InitializeComponent, and MainForm is shown so the child has a
        ' visible container.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub emp()
        ' Only categories of customers whose CusCode is also in the transaction database's
        ' AcHeadMaster are listed, and neither row may be flagged de = 'Y'.
        CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        LstMetal = FillListView(LstMetal, 550, "select MetalName Name,MetalCode Code from Metal where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        ' Company codes in this list get branches from the MULTYBRANCHCODE parameter. Other
        ' non-head-office logins get only their own branch, and a head office gets every active
        ' branch.
        If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" _
            Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
            ' A parameter of "1,3" produces "BranchCode in(1,3)", while an empty one falls back to
            ' DefaultBranch. IIf evaluates both arguments, so Val(DefaultBranch) runs either way.
            CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")
        ElseIf Not HeadOffice Then
            ' Single quotes in compcode are doubled so the value stays inside the SQL string
            ' literal.
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
        Else
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
        End If
        CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "ALL", 1)
        CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL", 1)
    End Sub
End Class
