''' <summary>
''' The users' signing in and out (OperatorLog, which the start and the logout write) in the
''' period, of one user or all: each time, node and remark.
''' </summary>
Public Class FrmInOut

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The parent is set before the form is shown, so the screen opens inside the main window.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmInOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillComboBox(CboOperator, "select OperName Name,Oper_Code Code from Operator with (nolock) order by OperName", MainCon, "ALL")
        CboOperator.Text = "ALL"
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy") : DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
    End Sub

    Private Sub FrmInOut_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub FrmInOut_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        SKReportKeys(Msf, e, "IN OUT TRANSACTIONS")
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        If Trim(CboOperator.Text) = "" Then MsgBox("Invalid User Selection", MsgBoxStyle.Critical) : CboOperator.Focus() : Exit Sub
        ' The user picker stands where the reports' branch picker stands: @Branch is its code.
        SKReportGrid(Msf, "select L.OperName,(case L.INOUT when 'I' then 'IN' when 'O' then 'OUT' else L.INOUT end) InOut,convert(varchar,L.ServerDate,103) Dates,L.UpTime,L.Node_ID,L.Remarks from " & MAINDB & ".Dbo.OperatorLog L with (nolock)" &
                     " where L.ServerDate between @FrDate and @ToDate and (@Branch=0 or L.Oper_Code=@Branch) order by L.ServerDate,L.UpTime", CboOperator.Text, DtpFrDate.Value, DtpToDate.Value, False)
        Msf.Focus()
    End Sub
End Class
