''' <summary>
''' The section-wise stock summary in pieces alone: per section and stock group the opening,
''' receipts, issues and closing pieces of the branch's tags in the period, from the shared view
''' that FrmSectionWiseStockSummary shows with weights and values.
''' </summary>
Public Class FrmSectionWiseStockQtySummary

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The parent is set before the form is shown, so the screen opens inside the main window.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmSectionWiseStockQtySummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SKReportStart(CboBranch, DtpFrDate, DtpToDate)
        CboSectionName = FillComboBoxNormal(CboSectionName, "select SectionName Name from SectionMaster where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        CboSectionName.Text = "ALL"
    End Sub

    Private Sub FrmSectionWiseStockQtySummary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub FrmSectionWiseStockQtySummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        SKReportKeys(Msf, e, "SECTION WISE STOCK QTY SUMMARY")
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        If Trim(CboBranch.Text) = "" Then MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical) : CboBranch.Focus() : Exit Sub
        Dim Branch As String = SKPickCode(CboBranch.Text)
        Dim Section As String = IIf(UCase(Trim(CboSectionName.Text)) = "ALL", "", Trim(CboSectionName.Text))
        SKStockSummaryGrid(Msf, "SECTION", "STOCKGROUP", IIf(Branch = "", "", Val(Branch)), "", Section, DtpFrDate.Value, DtpToDate.Value, "GRSWEIGHT", ChkNil.Checked)
        ' Pieces only: the weight and value columns stay out of sight.
        For Each Col As String In {"OpWt", "OpAmt", "RWt", "RAmt", "IWt", "IAmt", "BalWt", "BalAmt"}
            Msf.Cols(Col).Visible = False
        Next
        Msf.Focus()
    End Sub
End Class
