''' <summary>
''' The sales bills of the branch in the period: each bill's date, customer, pieces, weights, amount, tax and total, with the total.
''' </summary>
Public Class FrmSalesRep

    ''' <summary>
    ''' Makes the report an MDI child of MainForm and shows MainForm, so the report opens inside it.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmSalesRep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Prepares the branch list and the two date pickers that the View handler reads.
        SKReportStart(CboBranch, DtpFrDate, DtpToDate)
    End Sub

    Private Sub FrmSalesRep_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Each activation restores the fixed size and the normal window state.
        Me.Width = 1250 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub FrmSalesRep_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Shows MainForm's picture again once the report is gone.
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Grid keys go to SKReportKeys under this report's title.
        SKReportKeys(Msf, e, "SALES REPORT")
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' A blank branch stops before any query runs.
        If Trim(CboBranch.Text) = "" Then MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical) : CboBranch.Focus() : Exit Sub
        ' One row per bill, built from issue rows (RecIss 'I') not flagged de='Y', with the date
        ' shown as dd/mm/yyyy by style 103. A @Branch of 0 lets every branch through, and the
        ' customer name is the first match in the main database.
        SKReportGrid(Msf, "select S.BillNo,convert(varchar,S.RDate,103) BillDate,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.TCusCode) Customer,sum(S.Pieces) Pieces,sum(S.Weight) Weight,sum(S.NetWeight) NetWeight,sum(S.Amount) Amount,sum(S.Tax) Tax,sum(S.Total) Total " &
            "from Sales S with (nolock) where isnull(S.de,'')<>'Y' and S.RecIss='I' and (@Branch=0 or S.Branch=@Branch) and S.RDate between @FrDate and @ToDate group by S.BillNo,S.RDate,S.TCusCode order by S.RDate,S.BillNo", CboBranch.Text, DtpFrDate.Value, DtpToDate.Value)
        Msf.Focus()
    End Sub
End Class
