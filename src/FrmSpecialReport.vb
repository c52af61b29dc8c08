''' <summary>
''' The sales of the branch in the period day by day: bills, pieces, weights, amount, discount and total, with the total.
''' </summary>
Public Class FrmSpecialReport

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The form opens as an MDI child of MainForm, and MainForm is shown so the child has a
        ' visible parent.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmSpecialReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SKReportStart(CboBranch, DtpFrDate, DtpToDate)
    End Sub

    Private Sub FrmSpecialReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, so a resize or maximise is undone whenever the form comes back
        ' to the front.
        Me.Width = 1250 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub FrmSpecialReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        SKReportKeys(Msf, e, "SPECIAL REPORT")
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' An empty branch stops the run before any query and sends focus back to the branch box.
        If Trim(CboBranch.Text) = "" Then MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical) : CboBranch.Focus() : Exit Sub
        ' Grouping by S.RDate gives one row per day, ordered by the date itself rather than the
        ' dd/mm/yyyy text. Only issue rows (RecIss 'I') that are not flagged de='Y' are counted. A
        ' branch value of 0 takes every branch.
        SKReportGrid(Msf, "select convert(varchar,S.RDate,103) Dates,count(distinct S.BillNo) Bills,sum(S.Pieces) Pieces,sum(S.Weight) Weight,sum(S.NetWeight) NetWeight,sum(S.Amount) Amount,sum(S.Discount) Discount,sum(S.Total) Total " &
            "from Sales S with (nolock) where isnull(S.de,'')<>'Y' and S.RecIss='I' and (@Branch=0 or S.Branch=@Branch) and S.RDate between @FrDate and @ToDate group by S.RDate order by S.RDate", CboBranch.Text, DtpFrDate.Value, DtpToDate.Value)
        Msf.Focus()
    End Sub
End Class
