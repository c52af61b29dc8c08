Imports System.Data.SqlClient
Partial Module conset

    ''' <summary>
    ''' The party's OutStanding row of a dealer voucher (FrmDeaSales, FrmDeaPurchase), written in
    ''' the save's transaction (Cmd's connection and transaction): the weight of its lines (grid
    ''' column 10; the vouchers carry no amount), under the RefNo, RecIssNo, YearControl and RDate
    ''' by which the screens' delete and edit mark it deleted.
    ''' </summary>
    Public Sub SaveDealerOutstanding(ByVal Cmd As SqlCommand, ByVal EntryPoint As String, ByVal Party As Double, ByVal RecIss As String, ByVal Lines As C1.Win.C1FlexGrid.C1FlexGrid,
                                     ByVal RefNo As Double, ByVal RecIssNo As Double, ByVal YearControl As String, ByVal BillNo As String, ByVal InvoiceNo As String,
                                     ByVal RDate As Date, ByVal BillDate As Date, ByVal Branch As Integer, ByVal CashCounter As String, ByVal Edi As String)
        Dim Weight As Double = 0
        For i As Integer = 1 To Lines.Rows.Count - 1
            Weight += Val(Lines.Item(i, 10) & "")
        Next
        SKInsertRow(New SqlCommand("", Cmd.Connection, Cmd.Transaction), "OutStanding", New Dictionary(Of String, Object) From {
            {"EntryPoint", EntryPoint}, {"CusCode", Party}, {"RecIss", RecIss}, {"Amount", 0}, {"Weight", Math.Round(Weight, 3)}, {"RefNo", RefNo},
            {"RecIssNo", RecIssNo}, {"YearControl", Trim(YearControl)}, {"BillNo", Trim(BillNo)}, {"InvoiceNo", UCase(Trim(InvoiceNo))},
            {"RDate", RDate.Date}, {"BillDate", BillDate.Date}, {"Branch", Branch}, {"CashCounterCode", Trim(CashCounter)}, {"Node_Id", Trim(Node_ID)},
            {"ProjectCode", 4}, {"upstaff", CInt(Val(frmSKSUNMAIN.lblusercode.Text))}, {"updated", Now.Date},
            {"uptime", Now.Hour & ":" & Now.Minute & ":" & Now.Second}, {"edi", Edi}, {"de", "N"}})
    End Sub
End Module
