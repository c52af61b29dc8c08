''' <summary>
''' The home (non-tagged) items sold by the branch in the period, per sub-product: pieces, weights and amount, with the total.
''' </summary>
Public Class FrmHomeSalesReport

    ''' <summary>
    ''' Each new screen becomes a child of MainForm, which is shown so that the screen has a visible
    ''' parent.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmHomeSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SKReportStart(CboBranch, DtpFrDate, DtpToDate)
    End Sub

    Private Sub FrmHomeSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' This runs on every activation, so the screen returns to 1250 by 650 and Normal state
        ' whenever it regains focus, even after being resized.
        Me.Width = 1250 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub FrmHomeSalesReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        SKReportKeys(Msf, e, "HOME MINUS REPORT")
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' A blank branch stops here, before any query runs. In the query, a branch code of 0 means
        ' all branches.
        If Trim(CboBranch.Text) = "" Then MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical) : CboBranch.Focus() : Exit Sub
        ' Only issue rows (RecIss 'I') that are not deleted and have no TagId count as home items.
        ' Grouping is by SubCode, so sale rows of 2 and 3 pieces for one code give a single row of
        ' 5.
        SKReportGrid(Msf, "select (select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=S.SubCode) SubProduct,sum(S.Pieces) Pieces,sum(S.Weight) Weight,sum(S.NetWeight) NetWeight,sum(S.Amount) Amount " &
            "from Sales S with (nolock) where isnull(S.de,'')<>'Y' and S.RecIss='I' and (@Branch=0 or S.Branch=@Branch) and S.RDate between @FrDate and @ToDate and isnull(S.TagId,'')='' group by S.SubCode order by SubProduct", CboBranch.Text, DtpFrDate.Value, DtpToDate.Value)
        ' The grid takes focus so that its keys reach SKReportKeys right away.
        Msf.Focus()
    End Sub
End Class
