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
        Dim Adv As Object() = {"@AdvOrderNo", OrderNo, "@AdvEntryPoint", EntryPoint, "@AdvCusCode", CusCode, "@AdvCode", CusCode, "@AdvAmount", CDec(Format(Amount, "0.00")), "@AdvRefNo", RefNo, "@AdvRecIssNo", RecIssNo, "@AdvBranch", Branch,
                               "@AdvStaff", Val(frmSKSUNMAIN.lblusercode.Text), "@AdvDated", Now.Date, "@AdvTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second}
        SKParams(Cmd, Adv)
        Dim Cols As String = ",CusCode,Amount,BillNo,OrderNo,RDate,YearControl,Node_Id,CashCounterCode,RefNo,RecIssNo,Branch,upStaff,updated,uptime,edi,de,EntryPoint"
        Dim Vals As String = ",@AdvCode,@AdvAmount,(select top 1 BillNo from JewelOrder where OrderNo=@AdvOrderNo),@AdvOrderNo,@RDate,@YearControl,@Node_Id,@CashCounterCode,@AdvRefNo,@AdvRecIssNo,@AdvBranch," &
                             "@AdvStaff,@AdvDated,@AdvTime,'N','N',@AdvEntryPoint"
        Cmd.CommandText = "insert into OutStanding(RecIss,Weight" & Cols & ") select 'R',0" & Vals
        Cmd.ExecuteNonQuery()
        Cmd.CommandText = "insert into Collection(RecIss,Flag,TCusCode" & Cols & ") select 'R','CR',@AdvCusCode" & Vals
        Cmd.ExecuteNonQuery()
        ' The cash taken goes on the cash account.
        Cmd.Parameters("@AdvCode").Value = CashCode
        Cmd.CommandText = "insert into Collection(RecIss,Flag,TCusCode" & Cols & ") select 'I','C',@AdvCusCode" & Vals
        Cmd.ExecuteNonQuery()
        For i As Integer = 0 To Adv.Length - 2 Step 2
            Cmd.Parameters.RemoveAt(CStr(Adv(i)))
        Next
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

    ''' <summary>
    ''' The lines of the bill chosen in a repair or order screen's Show list (its BillNos, RefNo and
    ''' RDate) from JewelRepairSmith, back into the screen's item grid in the columns the repair
    ''' screens share (product, weights, work, repair and order numbers, wastage, added weight, the
    ''' two charge columns named by Charges, rate, amount, discount). Returns the bill's party.
    ''' </summary>
    Public Function ShowRepairSmithBill(ByVal View As C1.Win.C1FlexGrid.C1FlexGrid, ByVal Grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal Charges As String) As Double
        Dim Da As New SqlDataAdapter("select (select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=E.SubCode) SubShName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=E.SubCode) SubProName," &
                                     "(select top 1 RecIssNo from JewelOrder where OrderNo=E.OrderNo) RepairNo," & Charges & ",E.* from JewelRepairSmith E where isnull(de,'')<>'Y' and BillNo=@BillNo and isnull(RefNo,0)=@RefNo and RDate=@RDate order by IntlineSet", TranStr)
        Da.SelectCommand.Parameters.AddWithValue("@BillNo", View.Item(View.Row, "BillNos") & "")
        Da.SelectCommand.Parameters.AddWithValue("@RefNo", Val(View.Item(View.Row, "RefNo") & ""))
        Da.SelectCommand.Parameters.AddWithValue("@RDate", CDate(View.Item(View.Row, "RDate")).Date)
        Dim Dt As New DataTable
        Da.Fill(Dt)
        Dim Party As Double = 0
        Grid.Rows.Count = 1
        For Each R As DataRow In Dt.Rows
            Grid.Rows.Count += 1
            Dim I As Integer = Grid.Rows.Count - 1
            Dim Cells() As Object = {I, R("SubShName") & "", R("SubProName") & "", Val(R("Pieces") & ""), Format(Val(R("Weight") & ""), "0.000"), Format(Val(R("LessWeight") & ""), "0.000"), Format(Val(R("NetWeight") & ""), "0.000"),
                                     R("Remarks") & "", Val(R("RepairNo") & ""), R("DueDate"), Val(R("ProCode") & ""), Val(R("SubCode") & ""), R("Metal") & "", R("Categorycode") & "", R("OrderNo") & "", Val(R("StoneLine") & "")}
            For C As Integer = 0 To Cells.Length - 1
                Grid.Item(I, C) = Cells(C)
            Next
            Grid.Item(I, 21) = Format(Val(R("Wastage") & ""), "0.000") : Grid.Item(I, 22) = Format(Val(R("TagGrsWeight") & ""), "0.000")
            Grid.Item(I, 23) = Format(Val(R("Wastage") & "") + Val(R("TagGrsWeight") & ""), "0.000")
            Grid.Item(I, 24) = Format(Val(R(3) & ""), "0.00") : Grid.Item(I, 25) = Format(Val(R(4) & ""), "0.00")
            Grid.Item(I, 26) = Format(Val(R("Rate") & ""), "0.00") : Grid.Item(I, 27) = Format(Val(R("Amount") & "") + Val(R("Discount") & ""), "0.00")
            If Grid.Cols.Count > 28 And Grid.Item(0, 28) & "" = "Discount" Then Grid.Item(I, 28) = Format(Val(R("Discount") & ""), "0.00")
            Party = Val(R("CusCode") & "")
        Next
        Return Party
    End Function

    ''' <summary>
    ''' The payments of a bill into Collection, as the bill screens' Show, print and delete read
    ''' them: the tenders of LstCollection (account, amount, flag, receipt/issue), the cards and
    ''' cheques (account, amount, flag, receipt/issue, number, bank) and the savings chits ('CH',
    ''' their SavMaster marked adjusted to this bill), then Extra (account, amount, flag,
    ''' receipt/issue). Cols and Vals are the rest of each row (bill, date, numbers, branch...);
    ''' Cmd is the caller's open command and carries @Updated, @YearControl and @Node_Id.
    ''' </summary>
    Public Sub SaveBillPayments(ByVal Cmd As SqlCommand, ByVal LstCollection As ListView, ByVal LstCreditCard As ListView, ByVal LstBank As ListView, ByVal LstChit As ListView, ByVal Extra As List(Of Object()),
                                ByVal BillType As String, ByVal Cols As String, ByVal Vals As String, ByVal Branch As Double, ByVal RecIssNo As Double, ByVal RefNo As Double)
        Dim Pays As New List(Of Object())
        For Each It As ListViewItem In LstCollection.Items
            Pays.Add({It.SubItems(1).Text, It.SubItems(2).Text, It.SubItems(3).Text, It.SubItems(4).Text, "", "", ""})
        Next
        For Each Lst As ListView In {LstCreditCard, LstBank}
            For Each It As ListViewItem In Lst.Items
                Pays.Add({It.SubItems(8).Text, It.SubItems(2).Text, It.SubItems(10).Text, It.SubItems(3).Text, It.SubItems(4).Text, It.SubItems(1).Text, ""})
            Next
        Next
        For Each P As String In {"@PayFlag", "@PayRecIss", "@PayChqNo", "@PayBank", "@PaySavNo"}
            Cmd.Parameters.AddWithValue(P, "")
        Next
        SKParams(Cmd, "@PayBranch", Branch, "@PayRecIssNo", RecIssNo, "@PayRefNo", RefNo, "@PayBillType", BillType, "@PayCusCode", 0.0, "@PayAmount", 0D)
        For Each It As ListViewItem In LstChit.Items
            Pays.Add({It.SubItems(8).Text, It.SubItems(2).Text, "CH", It.SubItems(3).Text, "", It.SubItems(6).Text, It.SubItems(1).Text})
            Cmd.Parameters("@PaySavNo").Value = Trim(It.SubItems(1).Text)
            Cmd.CommandText = "update SavMaster set Transfered='',OnLineAdjt='Y',OnBranch=@PayBranch,OnRecIssNo=@PayRecIssNo,OnRefNo=@PayRefNo,OnUpDated=@Updated,OnYearControl=@YearControl,OnNode_Id=@Node_Id where isnull(de,'')<>'Y' and isnull(OnRefNo,0)=0 and SavNo=@PaySavNo"
            Cmd.ExecuteNonQuery()
        Next
        For Each Pay As Object() In Extra
            Pays.Add({Pay(0), Pay(1), Pay(2), Pay(3), "", "", ""})
        Next
        For Each Pay As Object() In Pays
            If Val(Pay(1)) = 0 Then Continue For
            Cmd.Parameters("@PayFlag").Value = Trim(Pay(2))
            Cmd.Parameters("@PayRecIss").Value = Trim(Pay(3))
            Cmd.Parameters("@PayChqNo").Value = Trim(Pay(4))
            Cmd.Parameters("@PayBank").Value = Trim(Pay(5))
            Cmd.Parameters("@PaySavNo").Value = Trim(Pay(6))
            Cmd.Parameters("@PayCusCode").Value = Val(Pay(0))
            Cmd.Parameters("@PayAmount").Value = CDec(Format(Val(Pay(1)), "0.00"))
            Cmd.CommandText = "insert into Collection(CusCode,Amount,Flag,RecIss,ChqNo,Remarks1,SavNo,BillType" & Cols & ") values (@PayCusCode,@PayAmount,@PayFlag,@PayRecIss,@PayChqNo,@PayBank,@PaySavNo,@PayBillType" & Vals & ")"
            Cmd.ExecuteNonQuery()
        Next
        For Each P As String In {"@PayFlag", "@PayRecIss", "@PayChqNo", "@PayBank", "@PaySavNo", "@PayBranch", "@PayRecIssNo", "@PayRefNo", "@PayBillType", "@PayCusCode", "@PayAmount"}
            Cmd.Parameters.RemoveAt(P)
        Next
    End Sub

End Module
