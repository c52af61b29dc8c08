''' <summary>Order booking report (MnuOrderBookingReport): the orders booked in a period at a branch, with the advance held.</summary>
Public Class FrmOrderBookingReport

    Private Sub FrmOrderBookingReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' order by BranchCode", MainCon, "ALL")
        ' Items(0) is selected as the default branch entry.
        CboBranch.Text = CboBranch.Items(0)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        If DtpFrDate.Value.Date > DtpToDate.Value.Date Then MsgBox("Invalid Date") : Exit Sub
        ' The branch code is the text after the backquote, and Val gives 0 for an entry without
        ' one. This report passes False to OrderList and the delivered report passes True, which
        ' is the only difference between their calls.
        Msf.DataSource = OrderList(False, DtpFrDate.Value, DtpToDate.Value, Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Close()
    End Sub
End Class
