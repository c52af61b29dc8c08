''' <summary>
''' The tags of the branch in stock on the date, for checking the stock piece by piece: each tag's product, sub-product, pieces and weights, with the total.
''' </summary>
Public Class CheckList

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The parent is set before the form is shown, so the screen opens inside the main window.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CheckList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SKReportStart(CboBranch, DtpToDate)
    End Sub

    Private Sub CheckList_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub CheckList_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        SKReportKeys(Msf, e, "CHECK LIST")
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        If Trim(CboBranch.Text) = "" Then MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical) : CboBranch.Focus() : Exit Sub
        SKReportGrid(Msf, "select T.TagId,(select top 1 ProName from " & MAINDB & ".Dbo.Product where Procode=T.Procode) Product,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) SubProduct," &
            "T.Pieces,T.GrsWeight,T.NetWeight from Taged T with (nolock) where isnull(T.de,'')<>'Y' and (@Branch=0 or T.Branch=@Branch) and T.RDate<=@ToDate and (T.IDate is null or T.IDate>@ToDate) order by Product,SubProduct,T.TagId", CboBranch.Text, DtpToDate.Value, DtpToDate.Value)
        Msf.Focus()
    End Sub
End Class
