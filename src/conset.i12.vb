Imports System.Data.SqlClient
Partial Module conset

    ''' <summary>
    ''' An advance taken against an order (or a repair), in the rows the delivery screens, the
    ''' order reports and the main report read: an OutStanding receipt ('R') on the order's bill
    ''' and order number, which the deliveries net off; the cash taken (Collection 'C', 'I') and
    ''' the amount held for the customer (Collection 'CR', 'R', on the order's bill). Cmd is the
    ''' open command of the caller's transaction and carries @RDate, @YearControl, @Node_Id and
    ''' @CashCounterCode.
    ''' </summary>
    Public Sub SaveOrderAdvance(ByVal Cmd As SqlCommand, ByVal OrderNo As String, ByVal CusCode As Double, ByVal Amount As Double, ByVal RecIssNo As Double, ByVal RefNo As Double, ByVal Branch As Double, ByVal CashCode As Double, ByVal EntryPoint As String)
        Cmd.Parameters.AddWithValue("@AdvOrderNo", OrderNo)
        Cmd.Parameters.AddWithValue("@AdvEntryPoint", EntryPoint)
        Dim Cols As String = ",CusCode,Amount,BillNo,OrderNo,RDate,YearControl,Node_Id,CashCounterCode,RefNo,RecIssNo,Branch,upStaff,updated,uptime,edi,de,EntryPoint"
        Dim Vals As String = "," & CusCode & "," & Format(Amount, "0.00") & ",(select top 1 BillNo from JewelOrder where OrderNo=@AdvOrderNo),@AdvOrderNo,@RDate,@YearControl,@Node_Id,@CashCounterCode," & RefNo & "," & RecIssNo & "," & Branch & "," &
                             Val(frmSKSUNMAIN.lblusercode.Text) & ",'" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','N','N',@AdvEntryPoint"
        Cmd.CommandText = "insert into OutStanding(RecIss,Weight" & Cols & ") select 'R',0" & Vals
        Cmd.ExecuteNonQuery()
        Cmd.CommandText = "insert into Collection(RecIss,Flag,TCusCode" & Cols & ") select 'R','CR'," & CusCode & Vals
        Cmd.ExecuteNonQuery()
        Cmd.CommandText = "insert into Collection(RecIss,Flag,TCusCode" & Cols & ") select 'I','C'," & CusCode & Replace(Vals, "," & CusCode & ",", "," & CashCode & ",", 1, 1)
        Cmd.ExecuteNonQuery()
        Cmd.Parameters.RemoveAt("@AdvOrderNo")
        Cmd.Parameters.RemoveAt("@AdvEntryPoint")
    End Sub

    ''' <summary>
    ''' The orders (JewelOrder, OrderNo JO...) booked, or delivered, from FrDate to ToDate at the
    ''' branch (0: all), one row per order line, with the customer, the advance still held and,
    ''' for deliveries, the bill.
    ''' </summary>
    Public Function OrderList(ByVal Delivered As Boolean, ByVal FrDate As Date, ByVal ToDate As Date, ByVal Branch As Double) As DataTable
        Dim DateCol As String = IIf(Delivered, "DeliveryDate", "RDate")
        Dim Da As New SqlDataAdapter("select RecIssNo OrderNo,convert(varchar,RDate,103) OrderDate,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.TCusCode) CusName," &
                                     "(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=S.SubCode) Item,Pieces,Weight,NetWeight,Remarks,convert(varchar,DueDate,103) DueDate," &
                                     "(select sum(case when RecIss='R' then Amount else -Amount end) from OutStanding where isnull(de,'')<>'Y' and BillNo=S.BillNo and CusCode=S.TCusCode) Advance," &
                                     "convert(varchar,DeliveryDate,103) DeliveryDate,DeliveryNo,Total,OrderNo OrderNos,Branch from JewelOrder S where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JO%' and " &
                                     DateCol & " between @FrDate and @ToDate" & IIf(Branch > 0, " and Branch=@Branch", "") & " order by " & DateCol & ",RecIssNo,StoneLine", TranStr)
        Da.SelectCommand.Parameters.AddWithValue("@FrDate", FrDate.Date)
        Da.SelectCommand.Parameters.AddWithValue("@ToDate", ToDate.Date)
        Da.SelectCommand.Parameters.AddWithValue("@Branch", Branch)
        Dim Dt As New DataTable
        Da.Fill(Dt)
        Return Dt
    End Function

End Module
