''' <summary>
''' Per supplier (the tag's maker) the tags of the branch received in the period (plus), issued in it (minus) and held at its end, in pieces and gross weight, with the total.
''' </summary>
Public Class FrmStocks

    ''' <summary>
    ''' Runs the designer's layout, then makes the screen a child of MainForm and shows MainForm, so
    ''' the report opens inside the main window.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmStocks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hands the branch box and both period pickers to SKReportStart; these are the same three
        ' controls that CmdView_Click reads.
        SKReportStart(CboBranch, DtpFrDate, DtpToDate)
    End Sub

    Private Sub FrmStocks_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, so each return to the screen resets it to 1250 by 650 and
        ' undoes any maximise or minimise.
        Me.Width = 1250 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub FrmStocks_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closing the report shows MainForm.Picture1 again.
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Grid keys go to the shared SKReportKeys handler under the name "PURCHASE PLUS MINUS".
        SKReportKeys(Msf, e, "PURCHASE PLUS MINUS")
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' A blank branch is refused before any query runs.
        If Trim(CboBranch.Text) = "" Then MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical) : CboBranch.Focus() : Exit Sub
        ' A tag is read when it was received by the period's end and not issued before its start.
        ' Plus counts tags received in the period, Minus counts tags issued in it, and Stock
        ' counts tags still held after ToDate. For example, a tag received before FrDate and
        ' issued inside the period adds to Minus only. @Branch=0 takes every branch. Rows are
        ' grouped per Maker, and Supplier is blank when no customer has that code.
        SKReportGrid(Msf, "select isnull((select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=T.Maker),'') Supplier," &
            "sum(case when T.RDate between @FrDate and @ToDate then T.Pieces else 0 end) PlusPcs,sum(case when T.RDate between @FrDate and @ToDate then T.GrsWeight else 0 end) PlusWeight," &
            "sum(case when T.IDate between @FrDate and @ToDate then T.Pieces else 0 end) MinusPcs,sum(case when T.IDate between @FrDate and @ToDate then T.GrsWeight else 0 end) MinusWeight," &
            "sum(case when T.IDate is null or T.IDate>@ToDate then T.Pieces else 0 end) StockPcs,sum(case when T.IDate is null or T.IDate>@ToDate then T.GrsWeight else 0 end) StockWeight" &
            " from Taged T with (nolock) where isnull(T.de,'')<>'Y' and (@Branch=0 or T.Branch=@Branch) and T.RDate<=@ToDate and (T.IDate is null or T.IDate>=@FrDate) group by T.Maker order by Supplier", CboBranch.Text, DtpFrDate.Value, DtpToDate.Value)
        Msf.Focus()
    End Sub
End Class
