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
        SKExecute("insert into OutStanding(EntryPoint,BillNo,InvoiceNo,RefNo,RecIssNo,YearControl,Branch,RDate,BillDate,DueDate,CashCounterCode,Node_Id,Flag,BType,ProjectCode,CusCode,AgainstCusCode,Amount,RecIss,Remarks,updated,uptime,upstaff,edi,de)" &
            " select top 1 EntryPoint,case when @BillNo='' then BillNo else @BillNo end,BillNo,RefNo,RecIssNo,YearControl,Branch,RDate,RDate,RDate,CashCounterCode,Node_Id,@Flag,@EntryPoint,ProjectCode,@Party,@Against,@Amount,@RecIss,@Remarks,updated,uptime,upstaff,'N','N'" &
            " from Collection where EntryPoint=@EntryPoint and RecIssNo=@RecIssNo and IntLine=9999 and isnull(de,'')<>'Y' order by RefNo desc", TranStr,
            "@EntryPoint", EntryPoint, "@RecIssNo", RecIssNo, "@BillNo", Trim(BillNo), "@Party", Party, "@Against", Against,
            "@Amount", Math.Round(Amount, 2), "@RecIss", RecIss, "@Flag", Flag, "@Remarks", Trim(Remarks))
    End Sub

    ''' <summary>
    ''' Deletes the accounts voucher of a Show list row (RefNo, BillNo, BillNos, YearControl,
    ''' Branch), as SaveAccountsVoucher replaces one: its Collection and OutStanding rows are
    ''' marked deleted (DelReason DELETE) with the user and the time.
    ''' </summary>
    Public Function DeleteAccountsVoucher(ByVal EntryPoint As String, ByVal ShowRow As C1.Win.C1FlexGrid.C1FlexGrid) As Boolean
        Dim r As Integer = ShowRow.Row
        If r < 1 OrElse Trim(ShowRow.Item(r, "BillNos") & "") = "" Then Return False
        Using Con As New SqlConnection(TranStr)
            Con.Open()
            Dim Cmd As New SqlCommand("", Con)
            Cmd.Parameters.AddWithValue("@RefNo", Val(ShowRow.Item(r, "RefNo") & ""))
            Cmd.Parameters.AddWithValue("@BillNo", Trim(ShowRow.Item(r, "BillNos") & ""))
            Cmd.Parameters.AddWithValue("@YearControl", Trim(ShowRow.Item(r, "YearControl") & ""))
            Cmd.Parameters.AddWithValue("@Branch", CInt(Val(ShowRow.Item(r, "Branch") & "")))
            Cmd.Parameters.AddWithValue("@RecIssNo", CLng(Val(ShowRow.Item(r, "BillNo") & "")))
            Cmd.Parameters.AddWithValue("@EntryPoint", EntryPoint)
            Cmd.Parameters.AddWithValue("@DeStaff", CInt(Val(frmSKSUNMAIN.lblusercode.Text)))
            Cmd.Parameters.AddWithValue("@Today", Now.Date)
            Cmd.Parameters.AddWithValue("@Time", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            For Each T As String In New String() {"Collection", "OutStanding"}
                Cmd.CommandText = "update " & T & " set de='Y',DelReason='DELETE',Transfered='',DeStaff=@DeStaff,DeDated=@Today,DeTime=@Time where isnull(de,'')<>'Y' and EntryPoint=@EntryPoint and RefNo=@RefNo and BillNo=@BillNo and isnull(YearControl,'')=@YearControl and Branch=@Branch and RecIssNo=@RecIssNo"
                Cmd.ExecuteNonQuery()
            Next
        End Using
        Return True
    End Function
End Module
