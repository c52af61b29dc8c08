' Filter screen opened as a child of the main window, with its combo boxes and branch list filled
' from the database when it loads. Load sizes the form, calls emp to fill the pickers, then sets
' both date pickers to the server date. Activated resizes the form again each time it gains focus.
' Which branches appear depends on the company code and head-office flag held in conset. The exit
' button only minimizes the form, while a real close also clears conset.VFrmSalesReport; both show
' the main picture again and call MainForm.ViewSet.
Partial Public Class FrmSalesReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents CboSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CboSubProName As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CboProName As System.Windows.Forms.ComboBox
    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents CboStockGroup As System.Windows.Forms.ComboBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SKTimer As System.Windows.Forms.Timer
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents ChkInvoiceDetails As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCollDetails As System.Windows.Forms.CheckBox
    Friend WithEvents ChkWholeSales As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Public WithEvents cmdEmail As System.Windows.Forms.Button
    Friend WithEvents TXTEMAIL As System.Windows.Forms.TextBox
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents ChkStock As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDesigner As System.Windows.Forms.CheckBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents CboDesigner As System.Windows.Forms.ComboBox
    Friend WithEvents DtpStockDate As System.Windows.Forms.DateTimePicker

    Public Sub New()
        InitializeComponent()
        ' Opens inside the main window, as the sibling report screens do.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' Activated runs after Load and on every reactivation, so the user sees the 1024 by 768 size
    ''' set here, not the size set in Load.
    ''' </summary>
    Private Sub FrmSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Minimizing keeps the form and its filter choices alive, so conset.VFrmSalesReport stays set;
    ''' only FormClosed clears it.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSalesReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        conset.VFrmSalesReport = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        Me.KeyPreview = True
        Call emp()
        ' Format turns the server date into a string, which is then converted back to a Date, so
        ' the time part is dropped and both pickers start at midnight of the server's day.
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        cboMetal.Focus()
    End Sub
    Private Sub emp()
        cboMetal = conset.FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", conset.MainCon, "ALL")
        ' The listed company codes see a fixed set of branches from the MULTYBRANCHCODE parameter.
        ' For example, "3,5" gives BranchCode in(3,5). A blank parameter falls back to
        ' Val(conset.DefaultBranch), so a default of "7" gives in(7).
        If UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Then
            CboBranch = conset.FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(conset.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(conset.DefaultBranch), Trim(conset.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", conset.MainCon, "")
        ElseIf UCase(Trim(conset.compcode)) = "SRR18" Then
            CboBranch = conset.FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(conset.compcode), "'", "''") & "')", conset.MainCon, "")
        ElseIf conset.HeadOffice = False Then
            CboBranch = conset.FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(conset.compcode), "'", "''") & "')", conset.MainCon, "")
        Else
            ' The head office sees every branch. Here and in the other queries, isnull maps a null
            ' Active flag to an empty string, so rows without a flag count as active.
            CboBranch = conset.FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", conset.MainCon, "")

        End If

        If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
            ' The metal code is the text after the first backtick in the combo text. For example,
            ' "Gold`G1" gives InStr 5 and Mid from 6, so "G1"; with no backtick, InStr is 0 and
            ' the whole text is used. Stock groups are then limited to stock types of that metal.
            CboStockGroup = conset.FillComboBox1(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')) order by StockGroup", conset.MainCon, "ALL", 1)
        Else
            ' A blank or ALL metal lists every active stock group, sorted by name.
            CboStockGroup = conset.FillComboBox1(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by StockGroup", conset.MainCon, "ALL", 1)

        End If
        ' Tag types are loaded whatever the metal, with the same "ALL" and 1 arguments as the
        ' stock group list.
        CboTagType = conset.FillComboBox1(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "ALL", 1)
    End Sub

    Private Sub CboTagType_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        ' In this class, the tag type box is the only control with an Enter handler calling
        ' BackColorSk.
        BackColorSk(sender, 1)
    End Sub
End Class
