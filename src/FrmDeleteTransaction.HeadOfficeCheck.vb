' Reopens the head-office main and transaction connections with their stored connection strings
' and records in HoCon whether both opened; the bill-date change handler is empty.
Partial Public Class FrmDeleteTransaction
    Inherits System.Windows.Forms.Form

    Private Sub HoConChk()
        On Error GoTo ERR1
        ' HoCon is set True only after both connections open; any error jumps to ERR1, which only
        ' shows the error text and leaves HoCon False.
        HoCon = False
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        If HeadTranCon.State <> ConnectionState.Closed Then HeadTranCon.Close()
        HeadTranCon.ConnectionString = HeadTranStr
        HeadTranCon.Open()
        HoCon = True
        Exit Sub
ERR1:
        MsgBox(Err.Description)
    End Sub

    Private Sub DtpBillDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpBillDate.ValueChanged

    End Sub
End Class
