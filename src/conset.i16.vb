Imports System.Data.SqlClient
Partial Module conset

    ''' <summary>
    ''' The party's OutStanding row of a voucher line saved by SaveAccountsVoucher: the voucher's
    ''' bill, numbers, date, branch and counter (from its IntLine 9999 row in Collection) on the
    ''' party's code, against the line's account, with the given RecIss and Flag. BillNo is the
    ''' party's bill that the line settles, or blank for the voucher's own bill.
    ''' </summary>
    Public Sub SaveVoucherOutstanding(ByVal EntryPoint As String, ByVal RecIssNo As Long, ByVal BillNo As String, ByVal Party As Double, ByVal Against As Double,
                                      ByVal Amount As Double, ByVal RecIss As String, ByVal Flag As String, ByVal Remarks As String)
        Using Con As New SqlConnection(TranStr)
            Con.Open()
            Dim Cmd As New SqlCommand("insert into OutStanding(EntryPoint,BillNo,InvoiceNo,RefNo,RecIssNo,YearControl,Branch,RDate,BillDate,DueDate,CashCounterCode,Node_Id,Flag,BType,ProjectCode,CusCode,AgainstCusCode,Amount,RecIss,Remarks,updated,uptime,upstaff,edi,de)" &
                " select top 1 EntryPoint,case when @BillNo='' then BillNo else @BillNo end,BillNo,RefNo,RecIssNo,YearControl,Branch,RDate,RDate,RDate,CashCounterCode,Node_Id,@Flag,@EntryPoint,ProjectCode,@Party,@Against,@Amount,@RecIss,@Remarks,updated,uptime,upstaff,'N','N'" &
                " from Collection where EntryPoint=@EntryPoint and RecIssNo=@RecIssNo and IntLine=9999 and isnull(de,'')<>'Y' order by RefNo desc", Con)
            Cmd.Parameters.AddWithValue("@EntryPoint", EntryPoint)
            Cmd.Parameters.AddWithValue("@RecIssNo", RecIssNo)
            Cmd.Parameters.AddWithValue("@BillNo", Trim(BillNo))
            Cmd.Parameters.AddWithValue("@Party", Party)
            Cmd.Parameters.AddWithValue("@Against", Against)
            Cmd.Parameters.AddWithValue("@Amount", Math.Round(Amount, 2))
            Cmd.Parameters.AddWithValue("@RecIss", RecIss)
            Cmd.Parameters.AddWithValue("@Flag", Flag)
            Cmd.Parameters.AddWithValue("@Remarks", Trim(Remarks))
            Cmd.ExecuteNonQuery()
        End Using
    End Sub
End Module
