Partial Public Class FrmSavTrialBalance
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ChkTransaction As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblHelp As System.Windows.Forms.Label

    ''' <summary>
    ''' The savings, deposit and loan ledgers join the trial balance when their modules are used;
    ''' their account codes come from ParamControl (SAVINGSCODE, DEPOSITCODE) when they do.
    ''' </summary>
    Dim SavingsAllow As Boolean, DepositAllow As Boolean, LoanAllow As Boolean
    Dim SavCode As Double, DepositCode As Double

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' The screen opens on the financial year up to the server date, with every branch and the
    ''' projects listed (all checked).
    ''' </summary>
    Private Sub FrmSavTrialBalance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.KeyPreview = True
        CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", MainCon, "")
        CboProject = FillListView(CboProject, 550, "select ProjectName Name,ProjectCode Code from Project with (nolock) where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
        For Each it As ListViewItem In CboBranch.Items : it.Checked = True : Next
        For Each it As ListViewItem In CboProject.Items : it.Checked = True : Next
        DtpFrDate.Value = MainForm.DtpFinancialYearFrDate.Value.Date
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        SkTimer.Enabled = False
    End Sub

    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.Close()
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOk.Focus()
    End Sub
End Class
