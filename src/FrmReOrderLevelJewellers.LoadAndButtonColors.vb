Imports System.Data.SqlClient
Partial Public Class FrmReOrderLevelJewellers
    Inherits System.Windows.Forms.Form

    Dim r As Integer = 0
    Dim cmd1 As New SqlCommandBuilder
    Dim ada1 As New SqlDataAdapter
    Dim rsd As New DataTable
    ''' <summary>
    ''' Paints a vertical gradient into a new bitmap the size of the button and makes it the
    ''' button's background. Pattern 1 runs from white to pure blue with white text. Any other value
    ''' runs from white to light blue (0,155,255) with blue text, so the first two colour
    ''' assignments are always overwritten.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Str As Button, ByVal Pattern As Integer)
        With Str
            Dim bm As Bitmap = New Bitmap(.Width, .Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim G As Graphics = Graphics.FromImage(bm)
            Dim C1 As Color = Color.FromArgb(0, 155, 255)
            Dim C2 As Color = Color.FromArgb(0, 155, 255)
            If Pattern = 1 Then
                C1 = Color.FromArgb(255, 255, 255)
                C2 = Color.FromArgb(0, 0, 255)
                .ForeColor = Color.White
            Else
                C1 = Color.FromArgb(255, 255, 255)
                C2 = Color.FromArgb(0, 155, 255)
                .ForeColor = Color.Blue
            End If
            Dim Brush As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(.DisplayRectangle, C1, C2, Drawing2D.LinearGradientMode.Vertical)
            G.FillRectangle(Brush, .DisplayRectangle)
            Brush.Dispose()
            G.Dispose()
            ' The old background is held until the new bitmap is assigned, so the button never
            ' points at a disposed image while it is replaced.
            Dim OldImage As Image = .BackgroundImage
            .BackgroundImage = bm
            If OldImage IsNot Nothing Then OldImage.Dispose()
            .Image = Nothing
        End With
    End Sub
    Private Sub ButtonColors()
    End Sub
    Private Sub FrmReOrderLevelJewellers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sizes the form from MainForm and pins it to the top-left corner; a 1024x768 MainForm
        ' gives a 1004x683 form.
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Me.Left = 0
        Me.Top = 0
        ButtonColors()
        SkTimer.Enabled = True
        Dim tip As New ToolTip
        ' Branch and stock-group lists load with "ALL", designer and size lists with "NO". The
        ' branch, stock-group and size queries skip rows whose active flag is 'N'.
        LstBranch = conset.FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", MainCon, "ALL")
        LstStockGroup = conset.FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        ' Designers are customers not flagged de='Y' whose category contains SMITH, VENDOR or
        ' DEALER.
        LstDesigner = conset.FillListView(LstDesigner, 550, "select CusName Name,cuscode Code from Customer with (nolock) where isnull(de,'')<>'Y' and (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%VENDOR%' or isnull(Category,'') like '%DEALER%') order by cusname", MainCon, "NO")
        LstSize = conset.FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster with (nolock) where isnull(active,'')<>'N' order by SizeName", MainCon, "NO")

        ' The company code is trimmed and upper-cased before comparison. Any of these six codes
        ' presets the four report options to checked.
        If UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            ChkMaxPcs.Checked = True
            ChkStock.Checked = True
            ChkOrder.Checked = True
            ChkNewFormat.Checked = True
        End If
    End Sub
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub LstAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.Click
        ' Passes CmdAdd as the sender, so both controls run the same add routine.
        CmdAdd_Click(CmdAdd, e)
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        MsfReport.Visible = False
        EntMode = 1
        ' Clears the form and refills its data before the branch and tag-type lists are reloaded.
        cls()
        FillDatas(True)
        LstBranch = conset.FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", MainCon, "ALL")
        LstTagType = conset.FillCheckedListBox(LstTagType, "select Type Name,TagTypecode Code from TagType with (nolock) where isnull(active,'')<>'N' order by Type", MainCon, "ALL")
        LstStockGroup.Focus()

    End Sub
End Class
