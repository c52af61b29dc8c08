''' <summary>
''' The day's figures of the branch: per metal the bills, pieces, weight and amount sold, with the total, and the amounts on the chart.
''' </summary>
Public Class FrmDashBoard

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The parent is set before the form is shown, so the screen opens inside the main window.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmDashBoard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SKReportStart(CboBranch, DtpToDate)
    End Sub

    Private Sub FrmDashBoard_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub FrmDashBoard_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        SKReportKeys(Msf, e, "DASH BOARD")
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        If Trim(CboBranch.Text) = "" Then MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical) : CboBranch.Focus() : Exit Sub
        SKReportGrid(Msf, "select isnull((select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=S.Metal),S.Metal) Metal,count(distinct S.BillNo) Bills,sum(S.Pieces) Pieces,sum(S.Weight) Weight,sum(S.Amount) Amount " &
            "from Sales S with (nolock) where isnull(S.de,'')<>'Y' and S.RecIss='I' and (@Branch=0 or S.Branch=@Branch) and S.RDate between @FrDate and @ToDate group by S.Metal order by Metal", CboBranch.Text, DtpToDate.Value, DtpToDate.Value)
        ' The day's amount of each metal on the chart.
        Chart1.Series.Clear()
        Dim Amounts = Chart1.Series.Add("SALES")
        For R As Integer = 1 To Msf.Rows.Count - 2
            Amounts.Points.AddXY(Msf.Item(R, "Metal"), Val(Msf.Item(R, "Amount") & ""))
        Next
        Msf.Focus()
    End Sub
End Class
