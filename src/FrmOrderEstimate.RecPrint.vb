' Reprints a saved estimate or order bill whose reference number, bill number, bill type, year
' control and date come from the first five lines of SupSalPrint.txt. RecPrint queries the
' estimate or order tables, the collection table and lookups in MAINDB for that one bill. It
' rebuilds per-node scratch tables in RepTranDB with SELECT ... INTO and binds them to the
' DataColl, MsfC, DataSalView, MsfS and MsfP grids. It then works out advance, discount,
' round-off, rate and tax fields on the form and ends in one of several print paths chosen by
' LazerPrint, compcode and whether matching rows exist. Every text value spliced into the SQL goes
' through QuoteSqlText, while reference and bill numbers go in through Val.
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every bill query below filters by refno, RecIssNo, yearcontrol and rdate together with
    ''' isnull(de,'')&lt;&gt;'Y', so rows whose de is 'Y' are never shown or printed. Reference and
    ''' bill numbers are passed through Val, so text after the leading digits is dropped and
    ''' non-numeric text becomes 0. For example, "12AB" becomes 12.
    ''' </summary>
    Private Sub RecPrint()
        ' Cleared on entry. The print path chosen near the end of the method branches on this
        ' flag.
        LazerPrint = False
        Dim cnt As Integer
        Dim cnStock As SqlClient.SqlConnection
        Dim cnSales As SqlClient.SqlConnection
        Dim daStock As SqlClient.SqlDataAdapter
        Dim daSales As SqlClient.SqlDataAdapter
        Dim daCollection As SqlClient.SqlDataAdapter
        Dim daSalesS As SqlClient.SqlDataAdapter
        Dim daPurchaseP As SqlClient.SqlDataAdapter
        Dim dsStock As DataSet
        Dim dsSales As DataSet
        Dim dsCollection As DataSet
        Dim dsSalesS As DataSet
        Dim dsPurchaseP As DataSet
        Dim RecCnt As Integer
        Dim dbrSales As SqlClient.SqlDataReader
        Dim CurBalWt As Double
        Dim CurBalAmt As Double
        Dim BString() As String
        Dim RGrsWt As Double
        Dim RNetWt As Double
        Dim RLessWt As Double
        Dim RQty As Double
        Dim CompareStr As String = ""
        ReDim BString(10)
        CurBalWt = 0
        RQty = 0
        RLessWt = 0
        RGrsWt = 0
        CurBalAmt = 0
        CurBalWt = 0
        RQty = 0
        RLessWt = 0
        RGrsWt = 0
        RNetWt = 0
        ' File number 1 is opened for input. Each line's value is the text after its first colon.
        ' A line with no colon is taken whole, because InStr returns 0 and Mid then starts at
        ' position 1.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        RecCnt = 0
        StrYearControl = ""
        SALES = False
        PURCHASE = False
        Do While EOF(1) = False
            RecCnt = RecCnt + 1
            ap = LineInput(1)
            Select Case RecCnt
                Case 1
                    StrRefNo = Mid(ap, InStr(1, ap, ":") + 1)
                    PrnRefNo = StrRefNo
                Case 2
                    StrBillNo = Mid(ap, InStr(1, ap, ":") + 1)
                    PrnBillNo = StrBillNo
                Case 3
                    StrBillType = Mid(ap, InStr(1, ap, ":") + 1)
                    PrnBillType = StrBillType
                Case 4
                    StrYearControl = Mid(ap, InStr(1, ap, ":") + 1)
                    PrnYearControl = StrYearControl
                Case 5
                    ' The fifth line must parse with CDate, otherwise an exception leaves the
                    ' method before any query runs. The reformatted text is what every rdate
                    ' filter below compares against.
                    StrBillDate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
                    PrnBillDate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
            End Select
        Loop
        ' File number 1 must be closed here because the printing paths at the end reopen number 1
        ' for SKBill.txt.
        FileClose(1)
        ' Order or repair bookings read JewelOrderEst, everything else reads EstSales. The leading
        ' space keeps the name apart from "from" when it is concatenated. The name plus "Stone"
        ' also gives the stone table that the item query joins in below.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            StrTable = " JewelOrderEst"
        Else
            StrTable = " EstSales"
        End If
        ' Fetches each distinct YearControl and Branch pair on this bill together with that
        ' branch's CompanyPreFix from MAINDB. The prefix is then stamped onto every scratch row in
        ' the non-order queries.
        CompareStr = "select distinct YearControl,Branch,(Select Top 1 CompanyPreFix from " & MAINDB & ".Dbo.Branch where Branchcode=C.Branch) CompPreFix from " & StrTable & " C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' "
        Dim Strint As String = ""
        dbrSales = SKDATA(CompareStr, TranCon)
        cnt = 0
        ' With several rows, the last row read overwrites both values. The count taken here
        ' decides whether they are kept.
        Do While dbrSales.Read
            cnt = cnt + 1
            StrCompanyPrefix = UCase(Trim(dbrSales.Item("CompPreFix") & ""))
            Strint = UCase(Trim(dbrSales.Item("YearControl") & ""))
        Loop
        ' The prefix is kept only when the bill has exactly one year-control and branch pair. No
        ' rows or several distinct pairs leave it blank, so no prefix is printed.
        If Not cnt = 1 Then
            StrCompanyPrefix = ""
        End If
        If Not Trim(StrCompanyPrefix) = "" Then
            ' Characters 3 and 4 of the year control are taken, followed by a dash and that number
            ' plus one. For example, "2023" gives "23-24", so a prefix "AB" becomes "AB/23-24/".
            ' The "##" format drops leading zeros, so "2008" gives "08-9". Text that is not
            ' numeric gives 0 + 1, which is "1".
            Strint = Mid(Trim(Strint), 3, 2) & "-" & Format(Val(Mid(Trim(Strint), 3, 2)) + 1, "##")
            StrCompanyPrefix = StrCompanyPrefix & "/" & Strint & "/"
        End If
        '-----------Collection Detail-----------------------------------
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            CompareStr = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' and flag not in('RO','LS','S','T') group By RecIss,Flag Order by Details "
        Else
            CompareStr = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "'  and flag not in('RO','S','T','LS','P','SA','SR')  group By RecIss,Flag Order by Details "
        End If
        ' Runs on both per-node report tables before the SELECT ... INTO statements below build
        ' them again. In SQL Server, SELECT ... INTO fails if the target table already exists. The
        ' Node_ID suffix gives each workstation its own copy of these tables.
        SKCLEAR("SKOrdSPrint" & Trim(Node_ID), RepTranCon)
        SKCLEAR("SKOrdCPrint" & Trim(Node_ID), RepTranCon)
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            ' Order or repair booking: collection rows other than RO, LS, S and T are summed per
            ' RecIss and flag into SKOrdCPrint<Node>. Sno sets the print order: CH 0, R 1, Q 2, O
            ' 3, unknown flags 998, C 999. Cash therefore prints last, after the other payment
            ' kinds.
            CompareStr = "select (case when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details  into " & RepTranDB & ".Dbo.SKOrdCPrint" & Trim(Node_ID) & " from collection C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' and flag not in('RO','LS','S','T') group By RecIss,Flag Order by sno,Details "
        Else
            ' Other bills: a UNION ALL of five parts, where only this first SELECT carries the
            ' INTO, as SQL Server requires. This first part takes the flags that the later parts
            ' do not handle (RO, S, T, LS, P, SA, SR, CH, R, O, Q and OR are excluded). CR gets
            ' Sno 1000, so it sorts after C (999). Each part also carries the company prefix
            ' worked out above.
            CompareStr = "select '" & StrCompanyPrefix & "' StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details  into " & RepTranDB & ".Dbo.SKOrdCPrint" & Trim(Node_ID) & " from collection C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "'  and flag not in('RO','S','T','LS','P','SA','SR','CH','R','O','Q','OR')  group By RecIss,Flag  "
            CompareStr = CompareStr & " Union All "
            ' CH rows are split by SavNo, and the number is appended to the flag description, so
            ' each one prints on its own line, for example "<detail>-<SavNo>".
            CompareStr = CompareStr & " select '" & StrCompanyPrefix & "' StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) + '-' + isnull(SavNo,'')  COLLATE Latin1_General_CI_AI Details from collection C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "'  and flag in('CH')  group By RecIss,Flag,isnull(SavNo,'') "
            CompareStr = CompareStr & " Union All "
            ' OR rows are split by OrderNo. The description gets " NO : " followed by the RecIssNo
            ' and the dd/mm/yyyy date (style 103) of the first matching JewelOrderEst row. When no
            ' such row exists, the description ends at " NO : ".
            CompareStr = CompareStr & " select '" & StrCompanyPrefix & "' StrCompanyPrefix,(case when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) + ' NO : ' +  isnull((select Top 1 cast(isnull(RecIssNo,0) as varchar(50)) + ' DT : ' + convert(varchar,RDate,103) from JewelOrderEst where OrderNo=isnull(C.OrderNo,'') and isnull(de,'')<>'Y'),'') Details from collection C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "'  and flag in('OR')  group By RecIss,Flag,isnull(OrderNo,'') "
            CompareStr = CompareStr & " Union All "
            ' Q rows are grouped by cheque number and remarks. The description is "CHEQUE
            ' <remarks>-<ChqNo>", so two cheques with different numbers print as separate lines.
            CompareStr = CompareStr & " select '" & StrCompanyPrefix & "' StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CHEQUE' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details from collection C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "'  and flag in('Q')  group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
            CompareStr = CompareStr & " Union All "
            ' R and O rows are grouped the same way. R is labelled "CARD", and O gets an empty
            ' label, so its description starts with a space.
            CompareStr = CompareStr & " select '" & StrCompanyPrefix & "' StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CARD' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details from collection C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "'  and flag in('R','O')  group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
            ' This ORDER BY applies to the whole union, so all five parts are interleaved by Sno
            ' and then by description.
            CompareStr = CompareStr & " Order by sno,Details "
        End If
        ' SKCREATE runs on TranCon, but the target is qualified with RepTranDB, so the table lands
        ' in the report database. On failure, the user is told and the method ends before any grid
        ' is bound or anything is printed.
        If SKCREATE(CompareStr, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
            Exit Sub
        End If
        ' The name here is unqualified and is read through RepTranStr. The table is found only if
        ' that connection's default database is RepTranDB, where it was just created.
        CompareStr = "Select * from SKOrdCPrint" & Trim(Node_ID) & "  Order by sno,Details"
        ' This connection stays open and is reused for the MsfC fill below.
        cnStock = New SqlClient.SqlConnection
        cnStock.ConnectionString = RepTranStr
        cnStock.Open()
        DataSalView.Visible = True
        DataColl.Visible = True
        daStock = New SqlClient.SqlDataAdapter(CompareStr, cnStock)
        dsStock = New DataSet
        daStock.Fill(dsStock, "SKOnlColView" & Node_ID)
        Dim dsca As DataGridViewCellStyle
        dsca = DataColl.ColumnHeadersDefaultCellStyle
        dsca.Alignment = DataGridViewContentAlignment.TopLeft
        ' These are the grid's own style objects, changed in place: headers and cells become bold
        ' at 10 points in their current font family. Setting the local variable to Nothing only
        ' drops the reference and does not undo anything.
        dsca.Font = New System.Drawing.Font(dsca.Font.FontFamily, 10, dsca.Font.Style Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        dsca = Nothing
        dsca = DataColl.DefaultCellStyle()
        dsca.Font = New System.Drawing.Font(dsca.Font.FontFamily, 10, dsca.Font.Style Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        dsca = Nothing
        With DataColl
            ' Clearing DataSource first makes the grid regenerate its columns for the new table
            ' instead of keeping the previous layout.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = dsStock.Tables("SKOnlColView" & Node_ID)
            .Refresh()
            ' Widths and visibility are set by position, so their meaning depends on which
            ' collection query built the table. In the non-order layout, column 0 is the company
            ' prefix and column 2 is Amounts. Any change to the SELECT column order shifts which
            ' column is hidden.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            ' Scrolls to the last row so the final collection lines are in view.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' The same rows are filled into a separate DataSet so that MsfC and DataColl do not share
        ' one DataTable instance.
        CompareStr = "Select * from SKOrdCPrint" & Trim(Node_ID) & "  Order by sno,Details"
        daCollection = New SqlClient.SqlDataAdapter(CompareStr, cnStock)
        dsCollection = New DataSet
        daCollection.Fill(dsCollection, "SKOnlColView" & Node_ID)
        With MsfC
            .DataSource = Nothing
            .DataSource = dsCollection.Tables("SKOnlColView" & Node_ID)
            .Refresh()
        End With
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            CompareStr = "select (case when reciss='I' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans from " & StrTable & " C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "
        Else
            CompareStr = "select (case when reciss='R' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans from " & StrTable & " C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "'  Order by RecIss,StoneLine "
        End If
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            CompareStr = "select Stoneline,C.RecIss,0 Sno,Null StoneCalc,Null DiaStone,serno,(case when reciss='I' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime from " & StrTable & " C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "
        Else
            ' Other bills: builds SKOrdSPrint<Node> from the bill's main lines with Sno 0.
            ' StockDays counts days from StockDate, falling back to PlusDate and then EstDate, up
            ' to EstDate, so a line with neither date gets 0. PSWt is the tag gross weight minus
            ' the line weight. For receipts that are not SR, the item name is the stock type and
            ' HSNCode is blank; other lines use the sub-product name and its product's ShName.
            CompareStr = "select DealerTagId,StockDate,PlusDate,DATEDIFF(d,isnull(StockDate,isnull(PlusDate,EstDate)),EstDate) StockDays,DATEDIFF(d,isnull(PlusDate,EstDate),EstDate) PlusDays,'" & StrCompanyPrefix & "' StrCompanyPrefix,(select top 1 RecISsNo from JewelOrderEst where OrderNo=C.BillNo and isnull(de,'')<>'Y' and DeliveryRefNo=C.RefNo ) OrderNos,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode))))) end) StockType,(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,0 Sno,Null StoneCalc,Null DiaStone,serno,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,DiamondTax,StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime"
            ' ValueAdd is computed only for issue lines with a non-zero Rate and NetWeight, and is
            ' 0 otherwise. Gold: ((Total−(MakCharge+HM))/NetWeight−Rate)/Rate×100. Other metals:
            ' the same difference without dividing by Rate. For example, Total 66000, MakCharge
            ' 5000, HM 1000, NetWeight 10 and Rate 5000 give 6000−5000 = 1000 per unit, so
            ' ValueAdd is 20.00 for gold and 1000.00 otherwise.
            CompareStr = CompareStr & ",cast((Case when RecIss='I' and isnull(Rate,0)<>0 and isnull(NetWeight,0)<>0 then "
            CompareStr = CompareStr & "(case when isnull(Metal,'')='G' then "
            CompareStr = CompareStr & "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))/isnull(Rate,0))*100 "
            CompareStr = CompareStr & " else "
            CompareStr = CompareStr & "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))) "
            CompareStr = CompareStr & " end)  else 0 end) as decimal(15,2))"
            CompareStr = CompareStr & " ValueAdd "
            CompareStr = CompareStr & ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Salutation,"
            ' PartyName puts the customer's salutation and a dot before the name, and uses
            ' "Mr/Ms." when the salutation is blank.
            CompareStr = CompareStr & "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PartyName,"
            CompareStr = CompareStr & "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) DoorNo,"
            ' Despite its name, Add1 holds the whole address line. DoorNo, Add1, Add2, Add3 and
            ' Area are joined with a separator after each non-blank part, and blank parts are
            ' skipped. Add2, Add3 and Area are also kept as raw columns.
            CompareStr = CompareStr & "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add1,"
            CompareStr = CompareStr & "(Select Top 1 Add2 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add2,"
            CompareStr = CompareStr & "(Select Top 1 Add3 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add3,"
            CompareStr = CompareStr & "(Select Top 1 Area from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Area,"
            CompareStr = CompareStr & "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) City,"
            CompareStr = CompareStr & "(Select Top 1 PinCode from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PinCode,"
            ' Gives "GSTIN : g | PAN : p" when both are present, "GSTIN : g" or "PAN : p" when
            ' only one is, and an empty string when neither is.
            CompareStr = CompareStr & "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) GstNos,"
            CompareStr = CompareStr & "(Select Top 1 PanNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PanNo,"
            CompareStr = CompareStr & "(Select Top 1 Phone from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Phone,"
            CompareStr = CompareStr & "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Cell, "
            ' OTHERSTATE lines put the whole Tax in IGST and leave CGST and SGST null. All other
            ' lines split it in half, so Tax 300 gives CGST 150 and SGST 150. The INTO in this
            ' first part of the union creates the scratch table from the combined result.
            CompareStr = CompareStr & "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST" & " into " & RepTranDB & ".Dbo.SKOrdSPrint" & Trim(Node_ID) & " from " & StrTable & " C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "'"
            CompareStr = CompareStr & " union all "
            ' Stone rows from the stone table join in with Sno 1. Here the name and HSN come from
            ' StoneSubCode, DiaStnWtCt is returned as DiaWtCt and GrsWeight as StnWt, and the
            ' stone taxes and ValueAdd are 0. The columns must stay in the same order and count as
            ' the first part, because UNION ALL matches them by position.
            CompareStr = CompareStr & " select DealerTagId,StockDate,PlusDate,DATEDIFF(d,isnull(StockDate,isnull(PlusDate,EstDate)),EstDate) StockDays,DATEDIFF(d,isnull(PlusDate,EstDate),EstDate) PlusDays,'" & StrCompanyPrefix & "' StrCompanyPrefix,(select top 1 RecISsNo from JewelOrderEst where OrderNo=C.BillNo and isnull(de,'')<>'Y' and DeliveryRefNo=C.RefNo ) OrderNos,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode))))) end) StockType,(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,1 Sno,StoneCalc,DiaStone,serno,(case when reciss='R'  and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaStnWtCt DiaWtCt,GrsWeight StnWt,DiamondAmt,StoneAmt,0 DiamondTax,0 StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime,0 ValueAdd "
            CompareStr = CompareStr & ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Salutation,"
            CompareStr = CompareStr & "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PartyName,"
            CompareStr = CompareStr & "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) DoorNo,"
            CompareStr = CompareStr & "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add1,"
            CompareStr = CompareStr & "(Select Top 1 Add2 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add2,"
            CompareStr = CompareStr & "(Select Top 1 Add3 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add3,"
            CompareStr = CompareStr & "(Select Top 1 Area from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Area,"
            CompareStr = CompareStr & "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) City,"
            CompareStr = CompareStr & "(Select Top 1 PinCode from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PinCode,"
            CompareStr = CompareStr & "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) GstNos,"
            CompareStr = CompareStr & "(Select Top 1 PanNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PanNo,"
            CompareStr = CompareStr & "(Select Top 1 Phone from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Phone,"
            CompareStr = CompareStr & "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Cell, "
            CompareStr = CompareStr & "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST" & " from " & StrTable & "Stone C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' "
            ' Ordering by RecIss, StoneLine and then Sno places a line's Sno 0 row before any Sno
            ' 1 stone rows that share its StoneLine.
            CompareStr = CompareStr & " Order by C.RecIss,StoneLine,Sno "
        End If
        ' Same failure rule as the collection table: the method stops here if the item table
        ' cannot be created.
        If SKCREATE(CompareStr, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
            Exit Sub
        End If

        '*********************************************Group By
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
            CompareStr = "Select * from SKOrdSPrint" & Trim(Node_ID) & " C  where isnull(reciss,'')<>'R' "

            CompareStr = CompareStr & " union all"

            ' This column list has to match the columns of SKOrdSPrint<Node> in order and count,
            ' since it is UNION ALLed with a SELECT * of the same table. A column added to the
            ' item query above must be added here in the same position.
            CompareStr = CompareStr & " Select DealerTagId,StockDate,PlusDate,StockDays,PlusDays,'" & StrCompanyPrefix & "' StrCompanyPrefix,OrderNos,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            CompareStr = CompareStr & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,0 Sno,Null StoneCalc,DiaStone,serno,Null ItemName,"
            CompareStr = CompareStr & "Null HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
            CompareStr = CompareStr & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
            CompareStr = CompareStr & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
            CompareStr = CompareStr & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            CompareStr = CompareStr & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            CompareStr = CompareStr & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
            CompareStr = CompareStr & " from SKOrdSPrint" & Trim(Node_ID) & " C where isnull(reciss,'')='R' "
            CompareStr = CompareStr & " group by OrderNos,MetalName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            CompareStr = CompareStr & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff"
            CompareStr = CompareStr & " Order by C.RecIss,StoneLine,Sno "
        Else
            ' For every other company code, the grid shows all rows ungrouped.
            CompareStr = "Select * from SKOrdSPrint" & Trim(Node_ID) & " C Order by C.RecIss,StoneLine,Sno "
        End If
        ' A second report connection, which is reused by the MsfS and MsfP fills below.
        cnSales = New SqlClient.SqlConnection
        cnSales.ConnectionString = RepTranStr
        cnSales.Open()
        daSales = New SqlClient.SqlDataAdapter(CompareStr, cnSales)
        dsSales = New DataSet
        daSales.Fill(dsSales, "SKOnlSalView" & Node_ID)
        Dim dsca1 As DataGridViewCellStyle
        dsca1 = DataSalView.ColumnHeadersDefaultCellStyle
        dsca1.Alignment = DataGridViewContentAlignment.TopLeft
        dsca1.Font = New System.Drawing.Font(dsca1.Font.FontFamily, 10, dsca1.Font.Style Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        dsca1 = Nothing
        dsca1 = DataSalView.DefaultCellStyle()
        dsca1.Font = New System.Drawing.Font(dsca1.Font.FontFamily, 10, dsca1.Font.Style Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        dsca1 = Nothing
        With DataSalView
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            ' DataSource is cleared a second time after the row colours are set, so the
            ' regenerated columns pick up the new styles.
            .DataSource = Nothing
            .DataSource = dsSales.Tables("SKOnlSalView" & Node_ID)
            .Refresh()
            ' Only the first column is widened: the DealerTagId column in the non-order layout, or
            ' any column that sorts first.
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' MsfS gets every row whose RecIss is not 'R', including rows where RecIss is null,
        ' because of the isnull.
        CompareStr = "Select * from SKOrdSPrint" & Trim(Node_ID) & " C where isnull(RecIss,'')<>'R' Order by C.RecIss,StoneLine,Sno "
        daSalesS = New SqlClient.SqlDataAdapter(CompareStr, cnSales)
        dsSalesS = New DataSet
        daSalesS.Fill(dsSalesS, "SKOnlSalViewS" & Node_ID)
        With MsfS
            .DataSource = Nothing
            .DataSource = dsSalesS.Tables("SKOnlSalViewS" & Node_ID)
            .Refresh()
        End With

        ' MsfP gets only the 'R' rows, ungrouped even for the company codes grouped above. Its row
        ' count later decides whether a purchase section is printed.
        CompareStr = "Select * from SKOrdSPrint" & Trim(Node_ID) & " C where isnull(RecIss,'')='R' Order by C.RecIss,StoneLine,Sno "
        daPurchaseP = New SqlClient.SqlDataAdapter(CompareStr, cnSales)
        dsPurchaseP = New DataSet
        daPurchaseP.Fill(dsPurchaseP, "SKOnlSalViewP" & Node_ID)
        With MsfP
            .DataSource = Nothing
            .DataSource = dsPurchaseP.Tables("SKOnlSalViewP" & Node_ID)
            .Refresh()
        End With


        ' The print totals and weight counters are reset for each bill, so values from an earlier
        ' print do not carry over.
        PrnAmount = 0
        PrnTax = 0
        PrnTotal = 0
        PrnDiscount = 0
        PrnRndOff = 0
        PrnSGrsWt = 0
        PrnSNetWt = 0
        PrnSLessWt = 0
        PrnSQty = 0
        PrnPGrsWt = 0
        PrnPNetWt = 0
        PrnPLessWt = 0
        PrnPQty = 0
        PrintHead = "ORDER DELIVERY"
        '-------------------Advance
        AdvWt = 0
        AdvAmt = 0
        ' The advance weight is the signed sum over Outstanding, where receipts count plus and
        ' other rows count minus. It covers every bill number linked to the order that this
        ' delivery closes. SUM returns a single row, and when nothing matches, Wt is null and Val
        ' turns it into 0.
        CompareStr = "select sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt from Outstanding S where isnull(de,'')<>'Y'  "
        ' OrderNo = ( ... ) needs the inner union to give at most one order number. If the
        ' delivery rows in JewelOrderEst and JewelOrderEstStone name two different orders, SQL
        ' Server raises an error here.
        CompareStr = CompareStr & " and BillNo in(Select Distinct BillNo from OutStanding where isnull(de,'')<>'Y' and OrderNo =("
        CompareStr = CompareStr & "select distinct OrderNo from JewelOrderEst C where Deliveryrefno=" & Val(StrRefNo) & " and DeliveryNo=" & Val(StrBillNo) & " and Deliveryyearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and Deliverydate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' "
        CompareStr = CompareStr & " union select Distinct OrderNo from JewelOrderEstStone C where Deliveryrefno=" & Val(StrRefNo) & " and DeliveryNo=" & Val(StrBillNo) & " and Deliveryyearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and Deliverydate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' "
        CompareStr = CompareStr & ")) "
        dbrSales = SKDATA(CompareStr, TranCon)
        Do While dbrSales.Read
            AdvWt = Val(AdvWt) + Val(dbrSales.Item("Wt") & "")
        Loop

        ' Each table contributes its own MAX(Advance), and UNION removes duplicates, so up to two
        ' rows come back. The last non-zero row read becomes AdvAmt. For example, rows 5000 and 0
        ' give 5000.
        CompareStr = "select Max(Advance) Amount from JewelOrderEst C where Deliveryrefno=" & Val(StrRefNo) & " and DeliveryNo=" & Val(StrBillNo) & " and Deliveryyearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and Deliverydate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' "
        CompareStr = CompareStr & " union select Max(Advance) Amount from JewelOrderEstStone C where Deliveryrefno=" & Val(StrRefNo) & " and DeliveryNo=" & Val(StrBillNo) & " and Deliveryyearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and Deliverydate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' "
        dbrSales = SKDATA(CompareStr, TranCon)
        Do While dbrSales.Read
            If Not Val(dbrSales.Item("Amount") & "") = 0 Then
                AdvAmt = Val(dbrSales.Item("Amount") & "")
            End If
        Loop
        ' LS rows set PrnDiscount and RO rows set PrnRndOff. Receipts keep their sign and issues
        ' are negated, so an issue LS of 250 gives −250. A later row with the same flag overwrites
        ' the value instead of adding to it.
        CompareStr = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "
        dbrSales = SKDATA(CompareStr, TranCon)
        Do While dbrSales.Read
            If UCase(Trim(dbrSales.Item("flags") & "")) = "LS" Then
                If UCase(Trim(dbrSales.Item("RecIss") & "")) = "R" Then
                    PrnDiscount = Val(dbrSales.Item("amounts") & "")
                Else
                    PrnDiscount = Val(dbrSales.Item("amounts") & "") * -1
                End If
            ElseIf UCase(Trim(dbrSales.Item("flags") & "")) = "RO" Then
                If UCase(Trim(dbrSales.Item("RecIss") & "")) = "R" Then
                    PrnRndOff = Val(dbrSales.Item("amounts") & "")
                Else
                    PrnRndOff = Val(dbrSales.Item("amounts") & "") * -1
                End If
            End If
        Loop
        ' Checks whether the bill has issue rows, or receipt rows when the view type is ORDER
        ' BOOKING. Only CboViewType is tested here, so a repair booking shown under another view
        ' type looks for issue rows. The query is run only in the final Else branch.
        CompareStr = "select refno from " & StrTable & " C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' "
        If Not Trim(CboViewType.Text) = "ORDER BOOKING" Then
            CompareStr = CompareStr & " and reciss='I' "
        Else
            CompareStr = CompareStr & " and reciss='R' "
        End If
        CompareStr = CompareStr & " UNION ALL select refno from " & StrTable & " C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' "
        If Not Trim(CboViewType.Text) = "ORDER BOOKING" Then
            CompareStr = CompareStr & " and reciss='I' "
        Else
            CompareStr = CompareStr & " and reciss='R' "
        End If
        TotSalesAmount = 0
        TotPurchaseAmount = 0
        ' Laser path: print flags and rates are taken from the filled grids and not from the
        ' database, so the grids must already be bound at this point.
        If LazerPrint = True Then
            StartLine = 0
            With DataSalView
                ' The loop stops at RowCount − 2, so the last grid row is never counted as a sale
                ' or a purchase.
                For i As Integer = StartLine To .RowCount - 2
                    If Not UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                        SALES = True
                        SalesP = True
                    Else
                        PURCHASE = True
                        PurchaseP = True
                    End If
                Next
            End With
            ' The first row's GRate and SRate are the defaults. Each issue line of metal G or S
            ' then overwrites them with its own Rate, so the last such line in the grid wins.
            PrnGRate = Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")
            PrnSRate = Format(Val(DataSalView.Item("SRate", 0).Value & ""), "0.00")
            IGST = False
            With DataSalView
                For i As Integer = 0 To .Rows.Count - 1
                    If UCase(Trim(.Item("TaxType", i).Value & "")) = "OTHERSTATE" Then
                        IGST = True
                    End If
                    If UCase(Trim(.Item("Metal", i).Value & "")) = "G" And UCase(Trim(.Item("RecIss", i).Value & "")) = "I" Then
                        PrnGRate = Format(Val(DataSalView.Item("Rate", i).Value & ""), "0.00")
                    ElseIf UCase(Trim(.Item("Metal", i).Value & "")) = "S" And UCase(Trim(.Item("RecIss", i).Value & "")) = "I" Then
                        PrnSRate = Format(Val(DataSalView.Item("Rate", i).Value & ""), "0.00")
                    End If
                Next
            End With
            ' Index 0 receives a header line, and each distinct TaxPer on the bill fills the next
            ' slot from 1 upward, so these six entries are cleared first.
            TaxArray(0) = ""
            TaxArray(1) = ""
            TaxArray(2) = ""
            TaxArray(3) = ""
            TaxArray(4) = ""
            TaxArray(5) = ""
            ' Amount and Tax are summed per tax percent, with a null TaxPer grouped as 0.
            CompareStr = "select Sum(Tax) Tax,Sum(Amount) Amount,isnull(TaxPer,0) TaxPer from " & StrTable & " S  with (nolock) where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' group by isnull(TaxPer,0)  "
            dbrSales = SKDATA(CompareStr, TranCon)
            cnt = 0
            If Not IGST Then
                ' Whether the layout is CGST and SGST or IGST is decided by the IGST flag, which
                ' any single OTHERSTATE row in the grid sets.
                TaxArray(cnt) = LSet("TAX  %", 6) & " " & RSet("AMOUNT", 13) & " " & RSet("TAX", 11) & " " & RSet("CGST %", 6) & " " & RSet("CGST AMT", 11) & " " & RSet("SGST %", 6) & " " & RSet("SGST AMT", 11)
            Else
                TaxArray(cnt) = LSet("TAX  %", 6) & " " & RSet("AMOUNT", 13) & " " & RSet("TAX", 11) & " " & RSet("IGST %", 6) & " " & RSet("IGST AMT", 11)
            End If
            Do While dbrSales.Read
                cnt = cnt + 1
                If Not IGST Then
                    ' Each half rate and half amount is printed twice. For example, TaxPer 3,
                    ' Amount 10000 and Tax 300 give "3    %" followed by 10000.00 and 300.00, then
                    ' "1.5 %" with 150.00 for CGST and again for SGST. RSet right-aligns each
                    ' value within its fixed width.
                    TaxArray(cnt) = LSet(Val(dbrSales.Item("TaxPer") & ""), 4) & " % " & RSet(Format(Val(dbrSales.Item("Amount") & ""), "0.00"), 13) & " " & RSet(Format(Val(dbrSales.Item("Tax") & ""), "0.00"), 11) & " " & RSet(Format(Val(dbrSales.Item("TaxPer") & "") / 2, "") & " %", 6) & " " & RSet(Format(Val(dbrSales.Item("Tax") & "") / 2, "0.00"), 11) & " " & RSet(Format(Val(dbrSales.Item("TaxPer") & "") / 2, "") & " %", 6) & " " & RSet(Format(Val(dbrSales.Item("Tax") & "") / 2, "0.00"), 11)
                Else
                    TaxArray(cnt) = LSet(Val(dbrSales.Item("TaxPer") & ""), 4) & " % " & RSet(Format(Val(dbrSales.Item("Amount") & ""), "0.00"), 13) & " " & RSet(Format(Val(dbrSales.Item("Tax") & ""), "0.00"), 11) & " " & RSet(Format(Val(dbrSales.Item("TaxPer") & ""), "") & " %", 6) & " " & RSet(Format(Val(dbrSales.Item("Tax") & ""), "0.00"), 11)
                End If
            Loop
            ' These company codes get a copy count and a choice between two laser documents. Every
            ' other code prints SKPrint once, on the printer picked in the dialog.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRA7" Then
                StartLine = 0
                ' Blank, non-numeric or non-positive input becomes 1 copy.
                Dim Copys As Integer = CInt(Val(InputBox("Enter The Copys", "S.Solsatro", "1")))
                If Copys <= 0 Then
                    Copys = 1
                End If
                ' The dialog's result is not checked, so printing goes ahead even after Cancel,
                ' using the printer name the dialog holds.
                SKPrintDialog.ShowDialog()
                PrintSales = False
                PrintPurchase = False
                PrintCollection = False
                ' A section is printed only when its grid has more than one row.
                If MsfS.Rows.Count > 1 Then
                    PrintSales = True
                End If
                If MsfP.Rows.Count > 1 Then
                    PrintPurchase = True
                End If
                If MsfC.Rows.Count > 1 Then
                    PrintCollection = True
                End If
                PrintSalesAmount = False
                ' These five codes print SKSalPrint and the others print SKPrint2. Both use the
                ' chosen printer and copy count.
                If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                    SKSalPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKSalPrint.PrinterSettings.Copies = CShort(Copys)
                    SKSalPrint.Print()
                Else
                    SKPrint2.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKPrint2.PrinterSettings.Copies = CShort(Copys)
                    SKPrint2.Print()
                End If
            Else
                StartLine = 0
                SKPrintDialog.ShowDialog()
                SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                SKPrint.PrinterSettings.Copies = 1
                SKPrint.Print()
            End If
        Else
            ' Non-laser path: the issue or receipt query built above decides whether the sales
            ' print runs at all.
            dbrSales = SKDATA(CompareStr, TranCon)
            If dbrSales.Read Then
                SALES = True
                StartLine = 0
                If LazerPrint = False Then
                    ' These company codes are handed to RecPrintSRR83, and the method ends without
                    ' the text-file print.
                    If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                        RecPrintSRR83("")
                        Exit Sub
                    End If
                    ' File 1 is opened for writing SKBill.txt, and the method returns right after
                    ' printing. Because of this, the purchase block below runs only when the sales
                    ' query found no rows.
                    FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    CompanyHead()
                    DetailsPrint()
                    Exit Sub
                Else
                    StartLine = 0
                    SKPrintDialog.ShowDialog()
                    SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKPrint.PrinterSettings.Copies = 1
                    SKPrint.Print()
                End If
            Else
                SALES = False
            End If
            ' This check always reads EstSales, whatever StrTable is, and looks only for receipt
            ' rows.
            CompareStr = "select refno from EstSales C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol='" & QuoteSqlText(Trim(StrYearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "'  and reciss='R' "
            dbrSales = SKDATA(CompareStr, TranCon)
            If dbrSales.Read Then
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                PURCHASE = True
                PrnTax = 0
                ' PrnDiscount and PrnRndOff are cleared only when a sales print already used them,
                ' so they are not applied to the purchase print a second time.
                If SALES = True Then
                    PrnDiscount = 0
                    PrnRndOff = 0
                End If
                StartLine = 0
                If LazerPrint = False Then
                    ' The user must confirm this message before SKBill.txt is opened again and the
                    ' purchase section is written.
                    MsgBox("Purchase Print Wait", MsgBoxStyle.OkOnly, Nothing)
                    FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    CompanyHead()
                    DetailsPrint()
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Doubles every single quote so that the value can sit inside a '...' SQL literal. For
    ''' example, a'b becomes a''b.
    ''' </summary>
    Private Shared Function QuoteSqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

End Class
