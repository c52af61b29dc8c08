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
        Dim Out As New SqlCommand("insert into OutStanding(EntryPoint,CusCode,RecIss,Amount,Weight,RefNo,RecIssNo,YearControl,BillNo,InvoiceNo,RDate,BillDate,Branch,CashCounterCode,Node_Id,ProjectCode,upstaff,updated,uptime,edi,de)" &
            " values (@EntryPoint,@Party,@RecIss,0,@Weight,@RefNo,@RecIssNo,@YearControl,@BillNo,@InvoiceNo,@RDate,@BillDate,@Branch,@CashCounter,@Node_Id,4,@UpStaff,@UpDated,@UpTime,@Edi,'N')", Cmd.Connection, Cmd.Transaction)
        Out.Parameters.AddWithValue("@EntryPoint", EntryPoint)
        Out.Parameters.AddWithValue("@Party", Party)
        Out.Parameters.AddWithValue("@RecIss", RecIss)
        Out.Parameters.AddWithValue("@Weight", Math.Round(Weight, 3))
        Out.Parameters.AddWithValue("@RefNo", RefNo)
        Out.Parameters.AddWithValue("@RecIssNo", RecIssNo)
        Out.Parameters.AddWithValue("@YearControl", Trim(YearControl))
        Out.Parameters.AddWithValue("@BillNo", Trim(BillNo))
        Out.Parameters.AddWithValue("@InvoiceNo", UCase(Trim(InvoiceNo)))
        Out.Parameters.AddWithValue("@RDate", RDate.Date)
        Out.Parameters.AddWithValue("@BillDate", BillDate.Date)
        Out.Parameters.AddWithValue("@Branch", Branch)
        Out.Parameters.AddWithValue("@CashCounter", Trim(CashCounter))
        Out.Parameters.AddWithValue("@Node_Id", Trim(Node_ID))
        Out.Parameters.AddWithValue("@UpStaff", CInt(Val(frmSKSUNMAIN.lblusercode.Text)))
        Out.Parameters.AddWithValue("@UpDated", Now.Date)
        Out.Parameters.AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        Out.Parameters.AddWithValue("@Edi", Edi)
        Out.ExecuteNonQuery()
    End Sub
End Module
