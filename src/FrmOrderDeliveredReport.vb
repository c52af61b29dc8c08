''' <summary>Order delivered report (MnuOrderDeliveredReport): the orders delivered in a period at a branch, with their bills.</summary>
Public Class FrmOrderDeliveredReport

    Private Sub FrmOrderDeliveredReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' order by BranchCode", MainCon, "ALL")
        ' Items(0) is selected as the default branch entry.
        CboBranch.Text = CboBranch.Items(0)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        If DtpFrDate.Value.Date > DtpToDate.Value.Date Then MsgBox("Invalid Date") : Exit Sub
        ' This is the same call as the booking report's, but with True as the first argument; a
        ' reversed date range stops before OrderList runs, and an entry without a backquote passes
        ' branch 0.
        Msf.DataSource = OrderList(True, DtpFrDate.Value, DtpToDate.Value, Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Close()
    End Sub
End Class
