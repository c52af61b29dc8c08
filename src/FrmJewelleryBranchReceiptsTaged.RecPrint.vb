' Prints one inward bill whose reference is read from a small text file. It copies the bill's
' collection lines, item lines and stone lines into report tables named per workstation, shows
' them in grids, then writes header flags and payment slots onto the print table before starting a
' print route. Control runs straight down: read the file, build the collection table, build the
' item table, run an optional summarising pass, bind the grids, derive the flags, update the
' tables, then print. It works through class-level fields (the Prn* values and flags such as
' SALES, PURCHASE, SR, Exchange and Pur), clearing them at the start and setting them as rows are
' scanned. Whenever an SKCREATE call returns False, the method shows a message and ends, so none
' of the later steps run.
Imports System.Data.SqlClient
Partial Public Class FrmJewelleryBranchReceiptsTaged
    Inherits System.Windows.Forms.Form
    Private Sub RecPrint()
        ' The flags start cleared so that values from an earlier bill do not carry over. Each one
        ' is set again only when a matching row is found further down.
        LazerPrint = False
        BillRem = ""
        SALES = False
        SalesP = False
        PURCHASE = False
        PurchaseP = False
        SR = False
        SRRef = ""
        Pur = False
        Exchange = False
        ' LazerPrint is forced to True here, so the print block near the end runs on every call
        ' that gets that far.
        LazerPrint = True
        Dim RefNo, RecIssNo, sum As Double
        Dim RDate As Date
        Dim YearControl, BillType As String
        Dim SelCom As SqlConnection
        Dim SelCmd, SelCmd1, SelCmd2, SelCmd3, SelCmd4 As SqlDataAdapter
        Dim SelDs, SelDs1, SelDs2, SelDs3, SelDs4 As DataSet
        Dim i As Integer
        Dim Myreader As SqlDataReader
        Dim StrSql, Estno, strTable As String
        Dim Dia, Deduct, Wt, Amt, Namount As Double
        ' RecIssArr holds eleven strings, but only index 6 (the description) and index 7 (the
        ' amount) carry data in the slot loop below.
        Dim RecIssArr(10) As String
        Dim AdAmount As Double = 0
        sum = 0
        Namount = 0
        Wt = 0
        Amt = 0
        Dia = 0
        Deduct = 0
        AdAmount = 0
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        i = 0
        YearControl = ""
        SALES = False
        PURCHASE = False
        Do While Not EOF(1)
            i = i + 1
            ap = LineInput(1)
            If i = 1 Then 'RefNo
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
                PrnRefNo = RefNo
            ElseIf i = 2 Then 'RecIssNo
                RecIssNo = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillNo = RecIssNo
            ElseIf i = 3 Then 'billtype
                BillType = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillType = BillType
            ElseIf i = 4 Then 'YearControl
                YearControl = Mid(ap, InStr(1, ap, ":") + 1)
                PrnYearControl = YearControl
                ' PrnYearControl keeps the value as read. The local copy has its single quotes
                ' doubled because it is pasted into SQL string literals below.
                YearControl = Replace(YearControl, "'", "''")
            ElseIf i = 5 Then 'RDate
                ' The text after the colon is converted to a Date. Text that cannot be read as a
                ' date raises a conversion error here.
                Dim dtt As Date = Mid(ap, InStr(1, ap, ":") + 1)
                ' Every query below formats RDate again as dd/MMM/yyyy, so only the day part ever
                ' reaches the SQL.
                RDate = dtt.ToString("dd/MMM/yyyy")
                PrnBillDate = dtt.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)
        ' Adding "Stone" to this name gives the companion table for stone lines, which is queried
        ' alongside it below.
        strTable = " InWardTrans"
        ' Each report table name ends with Node_ID and ComputerID, so every workstation gets its
        ' own copies. The SELECT INTO statements below create these tables, and SQL Server will
        ' not SELECT INTO a table that already exists, so each name is passed to SKCLEAR first.
        SKCLEAR("SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID), RepTranCon)
        SKCLEAR("SKSalsPrint1" & Trim(Node_ID) & Trim(ComputerID), RepTranCon)
        SKCLEAR("SKColsPrint" & Trim(Node_ID) & Trim(ComputerID), RepTranCon)
        ' Groups the bill's collection lines into SKColsPrint through four UNION ALL branches. Sno
        ' sets the display order: CH 0, R 1, Q 2, O 3, any other flag 998, C 999 and CR 1000. With
        ' ORDER BY Sno, Details, a CH line therefore always comes before a C line. The INTO in
        ' this first branch creates the table from the whole union.
        StrSql = "select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details"
        StrSql = StrSql & " into " & RepTranDB & ".Dbo.SKColsPrint" & Trim(Node_ID) & Trim(ComputerID) & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' "
        ' This branch takes every flag except the excluded codes and those handled by the later
        ' branches. It gives one row per RecIss and flag, labelled with the flag's description
        ' from the Flag table.
        StrSql = StrSql & " and flag not in('RO','S','T','LS','P','SA','SR','CH','R','O','Q') "
        StrSql = StrSql & " group By RecIss,Flag  "
        StrSql = StrSql & " Union All "
        ' CH lines are kept apart per SavNo, with the SavNo appended to the description, so two CH
        ' entries with different SavNo values give two rows.
        StrSql = StrSql & " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) + '-' + isnull(SavNo,'')  COLLATE Latin1_General_CI_AI Details "
        StrSql = StrSql & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' "
        StrSql = StrSql & " and flag in('CH') "
        StrSql = StrSql & " group By RecIss,Flag,isnull(SavNo,'') "
        StrSql = StrSql & " Union All "
        ' Q lines are grouped per cheque number and remark, and are described as "CHEQUE
        ' <remarks>-<number>".
        StrSql = StrSql & " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CHEQUE' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
        StrSql = StrSql & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' "
        StrSql = StrSql & " and flag in('Q') "
        StrSql = StrSql & " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
        StrSql = StrSql & " Union All "
        ' R and O lines are grouped per number and remark. R lines get a "CARD" prefix and O lines
        ' get none, so an O row with remark X and number 77 becomes " X-77".
        StrSql = StrSql & " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CARD' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
        StrSql = StrSql & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' "
        StrSql = StrSql & " and flag in('R','O') "
        StrSql = StrSql & " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
        StrSql = StrSql & " Order by sno,Details "
        ' The statement runs on TranCon but writes into RepTranDB through the three-part name. If
        ' creation fails, the method stops before any grid is filled.
        If SKCREATE(StrSql, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Kannan")
            Exit Sub
        End If
        StrSql = "Select * from SKColsPrint" & Trim(Node_ID) & Trim(ComputerID) & "  Order by sno,Details"
        SelCom = New SqlConnection
        SelCom.ConnectionString = RepTranStr
        SelCom.Open()
        ' Both grids stay hidden while they are rebound.
        DataSalView.Visible = False
        DataColl.Visible = False
        SelCmd = New SqlDataAdapter(StrSql, SelCom)
        SelDs = New DataSet
        ' The table name inside the DataSet also carries the workstation suffix, and the binding
        ' below looks the table up by that exact name.
        SelCmd.Fill(SelDs, "SKOnlColView" & Trim(Node_ID) & Trim(ComputerID))
        ' The header and cell fonts are rebuilt at 10 points bold, keeping the grid's existing
        ' font family and style.
        With DataColl.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataColl.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataColl
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = SelDs.Tables("SKOnlColView" & Trim(Node_ID) & Trim(ComputerID))
            .Refresh()
            ' Column positions follow the select order of SKColsPrint: Sno, Amounts, RecIss,
            ' Flags, Details. RecIss is hidden, and the grid then scrolls to its last row.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' MsfC gets its own DataSet over the same rows. The slot-filling loop near the end reads
        ' its collection lines from MsfC, not from DataColl.
        StrSql = "Select * from SKColsPrint" & Trim(Node_ID) & Trim(ComputerID) & "  Order by sno,Details"
        SelCmd = New SqlDataAdapter(StrSql, SelCom)
        SelDs = New DataSet
        SelCmd.Fill(SelDs, "SKOnlColView0" & Trim(Node_ID) & Trim(ComputerID))
        With MsfC
            .DataSource = Nothing
            .DataSource = SelDs.Tables("SKOnlColView0" & Trim(Node_ID) & Trim(ComputerID))
            .Refresh()
        End With
        SelCom.Close()
        Estno = ""
        ' Collects the distinct non-zero SEstNo values of the item and stone lines into a
        ' comma-separated list in ascending order. UNION removes duplicates and the Val test drops
        ' blanks and zeros, so values 0, 12, 12 and 15 give "12,15".
        StrSql = "select SEstNo from " & strTable & " C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' "
        StrSql = StrSql & " union "
        StrSql = StrSql & " select SEstNo from " & strTable & "Stone C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' "
        StrSql = StrSql & " Order by SEstNo "
        Myreader = SKDATA(StrSql, TranCon)
        Do While Myreader.Read
            If Val(Trim(Myreader!SEstNo & "")) <> 0 Then
                If Trim(Estno) <> "" Then
                    Estno = Estno & ","
                End If
                Estno = Estno & Val(Trim(Myreader!SEstNo & ""))
            End If
        Loop
        ' Builds SKSalsPrint1 from one row per item line in the main table (Sno 0) plus one row
        ' per stone line in the stone table (Sno 1). PrnHead, SR, Ex, Sal, Pur, PrnDiscount and
        ' RndOff are created as blank or zero placeholders for the UPDATE near the end to fill.
        ' StockType and KaratName are found by walking SubProduct, Product, ProductGroup,
        ' Stockgroup and StockType in turn, except that receipt lines read StockType straight from
        ' ProCode. Receipt lines whose bill type is not SR use the stock type as ItemName and
        ' leave HSNCode blank.
        StrSql = "select isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo,isnull(PONO,'') PONO,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode))))) end) StockType,(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,0 Sno,Null StoneCalc,Null DiaStone,serno,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,DiamondTax,StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime"
        ' ValueAdd is worked out only for issue lines with a non-zero Rate and NetWeight, which
        ' also keeps both divisions off zero. For metal G it is a percentage over the rate; for
        ' other metals it is an amount per unit of weight. Example: Total 11000, MakCharge 500, HM
        ' 0, NetWeight 2 and Rate 5000 give 10500/2 = 5250, minus 5000 = 250. Gold then gives
        ' 250/5000*100 = 5.00, and other metals give 250.00.
        StrSql = StrSql & ",cast((Case when RecIss='I' and isnull(Rate,0)<>0 and isnull(NetWeight,0)<>0 then "
        StrSql = StrSql & "(case when isnull(Metal,'')='G' then "
        StrSql = StrSql & "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))/isnull(Rate,0))*100 "
        StrSql = StrSql & " else "
        StrSql = StrSql & "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))) "
        StrSql = StrSql & " end)  else 0 end) as decimal(15,2))"
        StrSql = StrSql & " ValueAdd "
        ' Customer details are looked up by TCusCode, with one subquery per column. PartyName uses
        ' "Mr/Ms." as the salutation when none is stored. Add1 joins the door number, address
        ' lines and area, adding each separator only when that part is present.
        StrSql = StrSql & ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Salutation,"
        StrSql = StrSql & "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PartyName,"
        StrSql = StrSql & "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) DoorNo,"
        StrSql = StrSql & "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add1,"
        StrSql = StrSql & "(Select Top 1 Add2 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add2,"
        StrSql = StrSql & "(Select Top 1 Add3 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add3,"
        StrSql = StrSql & "(Select Top 1 Area from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Area,"
        ' City carries the pin code as " - <pin>" only when a pin code exists.
        StrSql = StrSql & "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) City,"
        StrSql = StrSql & "(Select Top 1 PinCode from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PinCode,"
        ' GstNos gives "GSTIN : g | PAN : p" when both values exist, "GSTIN : g" or "PAN : p" when
        ' only one does, and an empty string when neither does.
        StrSql = StrSql & "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) GstNos,"
        StrSql = StrSql & "(Select Top 1 PanNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PanNo,"
        StrSql = StrSql & "(Select Top 1 Phone from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Phone,"
        ' Cell joins "Ph : <phone>" and "Cell : <cell>", leaving out whichever part is empty.
        StrSql = StrSql & "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Cell, "
        ' Tax is split by TaxType. OTHERSTATE puts the whole tax in IGST and leaves CGST and SGST
        ' null. Any other type leaves IGST null and halves the tax, so Tax 300 gives CGST 150 and
        ' SGST 150. TcsPer and Tcs start at zero.
        StrSql = StrSql & "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
        StrSql = StrSql & " into " & RepTranDB & ".Dbo.SKSalsPrint1" & Trim(Node_ID) & Trim(ComputerID) & " from " & strTable & " C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "'"
        StrSql = StrSql & " union all "
        ' For UNION ALL, the stone branch must give the same columns in the same order as the item
        ' branch. It takes the metal name from DiaStone when set, otherwise from Metal. It maps
        ' DiaStnWtCt and GrsWeight onto DiaWtCt and StnWt, and sets the diamond tax, stone tax and
        ' ValueAdd to zero. Item names and HSN codes come from StoneSubCode.
        StrSql = StrSql & " select isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo,isnull(PONO,'') PONO,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=isnull(C.DiaStone,C.Metal)) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubcode))))) end) StockType,(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,1 Sno,StoneCalc,DiaStone,serno,(case when reciss='R'  and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaStnWtCt DiaWtCt,GrsWeight StnWt,DiamondAmt,StoneAmt,0 DiamondTax,0 StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime,0 ValueAdd "
        StrSql = StrSql & ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Salutation,"
        StrSql = StrSql & "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PartyName,"
        StrSql = StrSql & "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) DoorNo,"
        StrSql = StrSql & "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add1,"
        StrSql = StrSql & "(Select Top 1 Add2 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add2,"
        StrSql = StrSql & "(Select Top 1 Add3 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add3,"
        StrSql = StrSql & "(Select Top 1 Area from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Area,"
        StrSql = StrSql & "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) City,"
        StrSql = StrSql & "(Select Top 1 PinCode from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PinCode,"
        StrSql = StrSql & "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) GstNos,"
        StrSql = StrSql & "(Select Top 1 PanNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PanNo,"
        StrSql = StrSql & "(Select Top 1 Phone from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Phone,"
        StrSql = StrSql & "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Cell, "
        StrSql = StrSql & "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
        StrSql = StrSql & " from " & strTable & "Stone C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' "
        ' Sorting by RecIss, StoneLine and Sno places the Sno 0 rows before the Sno 1 rows that
        ' share a StoneLine. Every later read of these tables sorts again.
        StrSql = StrSql & " Order by C.RecIss,StoneLine,Sno "
        ' A failure here stops the method after SKColsPrint has been built but before the sales
        ' grid is filled.
        If SKCREATE(StrSql, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Kannan")
            Exit Sub
        End If

        ' For these company codes, issue lines stay in full detail and receipt lines are folded
        ' into one summary row per grouping key, with StoneLine 999999999 and SubCode 0. The key
        ' includes DiaStone and SerNo among other columns, so receipts that differ in those stay
        ' on separate rows.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
            StrSql = "Select * into SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " from SKSalsPrint1" & Trim(Node_ID) & Trim(ComputerID) & " C  where isnull(reciss,'')<>'R' "
            StrSql = StrSql & " union all"
            ' The column list must match the column order of SKSalsPrint1 for UNION ALL. Name-like
            ' fields become Null, and the rate and per-charge breakdowns become 0 on a summed row.
            ' Example: two receipt rows with weights 10.000 and 5.500 and the same key give one
            ' row with Weight 15.500.
            StrSql = StrSql & " Select LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            StrSql = StrSql & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,0 Sno,Null StoneCalc,DiaStone,serno,Null ItemName,"
            StrSql = StrSql & "Null HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
            StrSql = StrSql & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
            StrSql = StrSql & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
            StrSql = StrSql & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            StrSql = StrSql & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            StrSql = StrSql & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
            StrSql = StrSql & " from SKSalsPrint1" & Trim(Node_ID) & Trim(ComputerID) & " C where isnull(reciss,'')='R' "
            StrSql = StrSql & " group by MetalName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            StrSql = StrSql & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName"
            StrSql = StrSql & " Order by C.RecIss,StoneLine,Sno "
            ' The summarising statements run on RepTranCon and name the tables without a database
            ' prefix, so they act on that connection's database.
            If SKCREATE(StrSql, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Kannan")
                Exit Sub
            End If
            ' ItemName is added to the sort so that rows tied on the earlier keys still come out
            ' in a fixed order.
            StrSql = "Select * from SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " C Order by C.RecIss,StoneLine,Sno,ItemName "
        Else
            ' Answering Yes keeps only non-receipt lines, summed per stock type, HSN code, Sno and
            ' the other key columns. In this case no receipt lines are copied into the print
            ' table.
            If MsgBox("Summary", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.Kannan") = MsgBoxResult.Yes Then
                StrSql = " Select LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
                StrSql = StrSql & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,StockType ItemName,"
                ' Rate here is the plain average of the grouped rates, not weighted by weight:
                ' rates 5000 and 5200 give 5100 whatever the weights are.
                StrSql = StrSql & "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,Avg(Rate) Rate,"
                StrSql = StrSql & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
                StrSql = StrSql & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
                StrSql = StrSql & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
                ' SubCode is kept only when it equals 1520, and every other sub code becomes 0 so
                ' it does not split the groups. SQL Server requires the same expression to be
                ' repeated in GROUP BY because it is a computed column that is not aggregated.
                StrSql = StrSql & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end) SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
                StrSql = StrSql & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
                StrSql = StrSql & " into SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " from SKSalsPrint1" & Trim(Node_ID) & Trim(ComputerID) & " C where isnull(reciss,'')<>'R' "
                StrSql = StrSql & " group by HSNCode,Sno,MetalName,StockType,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
                StrSql = StrSql & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end)"
                StrSql = StrSql & " Order by C.RecIss,Sno "
                If SKCREATE(StrSql, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Kannan")
                    Exit Sub
                End If
                StrSql = "Select * from SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " C Order by C.RecIss,StoneLine,Sno,ItemName "
            Else
                ' Answering No keeps receipt lines in detail and folds non-receipt lines into one
                ' row per item name and key, with Rate 0 and StoneLine 999999999.
                StrSql = "Select * into SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " from SKSalsPrint1" & Trim(Node_ID) & Trim(ComputerID) & " C  where isnull(reciss,'')='R' "
                StrSql = StrSql & " union all"
                StrSql = StrSql & " Select LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
                StrSql = StrSql & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,ItemName,"
                StrSql = StrSql & "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
                StrSql = StrSql & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
                StrSql = StrSql & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
                StrSql = StrSql & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
                StrSql = StrSql & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
                StrSql = StrSql & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
                StrSql = StrSql & " from SKSalsPrint1" & Trim(Node_ID) & Trim(ComputerID) & " C where isnull(reciss,'')<>'R' "
                StrSql = StrSql & " group by HSNCode,Sno,MetalName,ItemName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
                StrSql = StrSql & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName"
                StrSql = StrSql & " Order by C.RecIss,StoneLine,Sno "
                If SKCREATE(StrSql, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Kannan")
                    Exit Sub
                End If
                StrSql = "Select * from SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " C Order by C.RecIss,StoneLine,Sno,ItemName "
            End If
        End If
        ' A new connection to the report database is opened here. It stays open for the MsfS and
        ' MsfP fills below and is closed after them.
        SelCom = New SqlConnection
        SelCom.ConnectionString = RepTranStr
        SelCom.Open()
        SelCmd1 = New SqlDataAdapter(StrSql, SelCom)
        SelDs1 = New DataSet
        SelCmd1.Fill(SelDs1, "SKOnlSalView" & Trim(Node_ID) & Trim(ComputerID))
        With DataSalView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataSalView.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataSalView
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = SelDs1.Tables("SKOnlSalView" & Trim(Node_ID) & Trim(ComputerID))
            .Refresh()
            .Columns(0).Width = 250
            ' Column 0 is LRNo in the print table's column order. After binding, the grid scrolls
            ' to its last row.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            Dim RBill As String
            RBill = ""
            ' Scans the rows up to Rows.Count - 2, which leaves out the grid's last row. Bill type
            ' SR sets SR and collects remarks into SRRef. EX, EXR and EXP set Exchange, and PUR
            ' and PU set Pur. Any other bill type changes nothing.
            For i = 0 To .Rows.Count - 2
                If UCase(Trim(.Item("BillType", i).Value & "")) = "SR" Then
                    SR = True
                    If Trim(.Item("Remarks", i).Value & "") <> "" Then
                        ' A remark is added only when it differs from the one added just before,
                        ' so only adjacent repeats are dropped: remarks A, A, B, A give "SR.Ref :
                        ' A, B, A". The "SR.Ref : " prefix is written once, before the first
                        ' remark.
                        If RBill <> Trim(.Item("Remarks", i).Value & "") Then
                            RBill = Trim(.Item("Remarks", i).Value & "")
                            If Trim(SRRef) <> "" Then
                                SRRef = SRRef & ", "
                            End If
                            If Trim(SRRef) = "" Then
                                SRRef = "SR.Ref : "
                            End If
                            SRRef = SRRef & RBill
                        End If
                    End If

                ElseIf UCase(Trim(.Item("BillType", i).Value & "")) = "EX" Then
                    Exchange = True
                ElseIf UCase(Trim(.Item("BillType", i).Value & "")) = "EXR" Then
                    Exchange = True
                ElseIf UCase(Trim(.Item("BillType", i).Value & "")) = "EXP" Then
                    Exchange = True
                ElseIf UCase(Trim(.Item("BillType", i).Value & "")) = "PUR" Then
                    Pur = True
                ElseIf UCase(Trim(.Item("BillType", i).Value & "")) = "PU" Then
                    Pur = True
                End If
            Next
        End With
        With MsfSales
            .DataSource = Nothing
            .DataSource = SelDs1.Tables("SKOnlSalView" & Trim(Node_ID) & Trim(ComputerID))
            .Refresh()
        End With
        ' Reads the first row of the same sorted query. A positive SerNo there replaces the bill
        ' number read from the file, while zero or blank leaves that number as it was.
        Myreader = SKDATA(StrSql, RepTranCon)
        If Myreader.Read Then
            If Val(Myreader!SerNo & "") > 0 Then
                PrnBillNo = Val(Myreader!SerNo & "")
            End If
        End If
        ' MsfS holds only non-receipt lines and MsfP only receipt lines. Their row counts decide
        ' PrintSales and PrintPurchase further down.
        StrSql = "Select * from SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " C where isnull(RecIss,'')<>'R' Order by C.RecIss,StoneLine,Sno "
        SelCmd2 = New SqlDataAdapter(StrSql, SelCom)
        SelDs2 = New DataSet
        SelCmd2.Fill(SelDs2, "SKOnlSalViewS" & Trim(Node_ID) & Trim(ComputerID))
        With MsfS
            .DataSource = Nothing
            .DataSource = SelDs2.Tables("SKOnlSalViewS" & Trim(Node_ID) & Trim(ComputerID))
            .Refresh()
        End With
        StrSql = "Select * from SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " C where isnull(RecIss,'')='R' Order by C.RecIss,StoneLine,Sno "
        SelCmd3 = New SqlDataAdapter(StrSql, SelCom)
        SelDs3 = New DataSet
        SelCmd3.Fill(SelDs3, "SKOnlSalViewP" & Trim(Node_ID) & Trim(ComputerID))
        SelCom.Close()
        With MsfP
            .DataSource = Nothing
            .DataSource = SelDs3.Tables("SKOnlSalViewP" & Trim(Node_ID) & Trim(ComputerID))
            .Refresh()
        End With

        ' The print totals for the sale and purchase sections start at zero on every call.
        PrnAmount = 0
        PrnTax = 0
        PrnTotal = 0
        PrnDiscount = 0
        PrnRndOff = 0

        PrnPAmount = 0
        PrnPTax = 0
        PrnPTotal = 0

        PrnSGrsWt = 0
        PrnSNetWt = 0
        PrnSLessWt = 0
        PrnSQty = 0

        PrnPGrsWt = 0
        PrnPNetWt = 0
        PrnPLessWt = 0
        PrnPQty = 0

        ' PrintHead defaults to INWARD and becomes CREDIT SALES when the bill has at least one CR
        ' collection line. Only the existence of such a line is checked, not its amount.
        PrintHead = "INWARD"
        StrSql = "select * from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' and flag in('CR') "
        Myreader = SKDATA(StrSql, TranCon)
        If Myreader.Read Then
            PrintHead = "CREDIT SALES"
        End If

        ' LS and RO collection lines are left out of SKColsPrint and read here instead. A row with
        ' RecIss R keeps its amount and any other row is negated, so a non-R LS row of 50 sets
        ' PrnDiscount to -50.
        StrSql = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "
        Myreader = SKDATA(StrSql, TranCon)
        Do While Myreader.Read
            If UCase(Trim(Myreader!flags & "")) = "LS" Then
                If UCase(Trim(Myreader!RecIss & "")) = "R" Then
                    PrnDiscount = Val(Myreader!amounts & "")
                Else
                    PrnDiscount = Val(Myreader!amounts & "") * (-1)
                End If
            ElseIf UCase(Trim(Myreader!flags & "")) = "RO" Then
                If UCase(Trim(Myreader!RecIss & "")) = "R" Then
                    PrnRndOff = Val(Myreader!amounts & "")
                Else
                    PrnRndOff = Val(Myreader!amounts & "") * (-1)
                End If
            End If
        Loop
        StrSql = "select refno from " & strTable & " C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' "
        StrSql = StrSql & " and reciss='I' "
        StrSql = StrSql & " UNION ALL select refno from " & strTable & " C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' "
        StrSql = StrSql & " and reciss='I' "
        TotSalesAmount = 0
        TotPurchaseAmount = 0
        ' LazerPrint was set to True at the top of the method, so this block runs whenever the
        ' earlier steps succeed.
        If LazerPrint = True Then
            StartLine = 0
            RollNo = 0
            PRollNo = 0
            ' BillRem takes the first non-empty BillRemarks. Any non-R row sets SALES and SalesP,
            ' and any R row sets PURCHASE and PurchaseP, so a mixed bill sets both pairs.
            For i = StartLine To DataSalView.RowCount - 2
                If Trim(BillRem) = "" Then
                    BillRem = Trim(DataSalView.Item("BillRemarks", i).Value & "")
                End If
                If UCase(Trim(DataSalView.Item("RecIss", i).Value & "")) <> "R" Then
                    SALES = True
                    SalesP = True
                Else
                    PURCHASE = True
                    PurchaseP = True
                End If
            Next
            StartLine = 0
            RollNo = 0
            PRollNo = 0
            ' The gold and silver rates start from the first row's GRate and SRate, formatted to
            ' two decimal places. The loop then sets IGST if any row is OTHERSTATE. While a rate
            ' is still zero, it takes the Rate of the first issue row with metal G or S. Example:
            ' GRate 0 and a first G issue row with Rate 6250 give PrnGRate "6250.00".
            PrnGRate = Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")
            PrnSRate = Format(Val(DataSalView.Item("SRate", 0).Value & ""), "0.00")
            IGST = False
            For i = 0 To DataSalView.Rows.Count - 1
                If Trim(BillRem) = "" Then
                    BillRem = Trim(DataSalView.Item("BillRemarks", i).Value & "")
                End If
                If UCase(Trim(DataSalView.Item("TaxType", i).Value & "")) = "OTHERSTATE" Then
                    IGST = True
                End If
                If UCase(Trim(DataSalView.Item("Metal", i).Value & "")) = "G" And UCase(Trim(DataSalView.Item("RecIss", i).Value & "")) = "I" Then
                    If Val(PrnGRate) = 0 Then
                        PrnGRate = Format(Val(DataSalView.Item("Rate", i).Value & ""), "0.00")
                    End If
                ElseIf UCase(Trim(DataSalView.Item("Metal", i).Value & "")) = "S" And UCase(Trim(DataSalView.Item("RecIss", i).Value & "")) = "I" Then
                    If Val(PrnSRate) = 0 Then
                        PrnSRate = Format(Val(DataSalView.Item("Rate", i).Value & ""), "0.00")
                    End If
                End If
            Next
            ' Writes the header values onto every row of the print table. IIf turns each flag into
            ' 1 or 0, so SR True and Pur False are written as SR=1 and Pur=0.
            If SKCREATE("UpDate SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " Set PrnHead='" & PrintHead & "',SR=" & IIf(SR = True, 1, 0) & ",Pur=" & IIf(Pur = True, 1, 0) & ",Ex=" & IIf(Exchange = True, 1, 0) & ",Sal=" & IIf(SALES = True, 1, 0) & ",PrnDiscount=" & PrnDiscount & ",RndOff=" & PrnRndOff, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Kannan")
                Exit Sub
            End If
            ' At least ten slots of RecIss, Details and Amt are added, and more when the bill has
            ' more collection lines. The loop below writes collection row i into slot i+1 on every
            ' row of the print table.
            For i = 1 To Math.Max(10, MsfC.RowCount - 1)
                ' Each slot adds three columns: RecIss up to 20 characters, Details as text and
                ' Amt as decimal(15,2). With 14 rows in MsfC, 13 slots ColPr1 to ColPr13 are
                ' added; with 5 rows, 10 slots are still added.
                If SKCREATE("Alter Table SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " Add ColPr" & i & "RecIss Varchar(20),ColPr" & i & "Details Text,ColPr" & i & "Amt Decimal(15,2)", RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Kannan")
                    Exit Sub
                End If
            Next
            ' For rows with RecIss R, the amount is negated and a CASH description becomes TO PAY.
            ' On every other row, CASH becomes CASH RECEIVED and the amount is kept. Example: an R
            ' row of CASH 2500 gives Details "TO PAY" and Amt -2500.00.
            For i = 0 To MsfC.RowCount - 2
                RecIssArr(0) = ""
                RecIssArr(1) = ""
                RecIssArr(2) = ""
                RecIssArr(3) = ""
                RecIssArr(4) = ""
                RecIssArr(5) = ""
                StrSql = Trim(MsfC.Item(0, 0).Value & "")
                RecIssArr(6) = Trim(MsfC.Item("Details", i).Value & "")
                If UCase(Trim(MsfC.Item("RecIss", i).Value & "")) = "R" Then
                    If UCase(Trim(RecIssArr(6))) = "CASH" Then
                        RecIssArr(6) = "TO PAY"
                        RecIssArr(7) = Format(Val(Trim(MsfC.Item("Amounts", i).Value & "")) * (-1), "0.00")
                    Else
                        RecIssArr(7) = Format(Val(Trim(MsfC.Item("Amounts", i).Value & "")) * (-1), "0.00")
                    End If
                Else
                    If UCase(Trim(RecIssArr(6))) = "CASH" Then
                        RecIssArr(6) = "CASH RECEIVED"
                    End If
                    RecIssArr(7) = Trim(MsfC.Item("Amounts", i).Value & "")
                End If
                ' The description has its single quotes doubled because it is pasted into a SQL
                ' literal. The UPDATE has no WHERE clause, so every print row carries the same
                ' payment slots.
                If SKCREATE("UpDate SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " Set ColPr" & i + 1 & "RecIss='" & Trim(MsfC.Item("RecIss", i).Value & "") & "',ColPr" & i + 1 & "Details='" & Replace(Trim(RecIssArr(6)), "'", "''") & "',ColPr" & i + 1 & "Amt=" & Format(Val(RecIssArr(7)), "0.00") & "", RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Kannan")
                    Exit Sub
                End If
            Next

            ' The print route is chosen by company code. The first list is tested first, so a code
            ' that appears in both lists goes to RecPrint1, and codes in neither list go to
            ' SKPrint.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                RecPrint1()
            ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then

                Dim copy As Integer = 1
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                    copy = 2
                End If
                ' The default is 2 copies for two of the codes and 1 otherwise. The entry goes
                ' through Val, so blank or non-numeric input gives 0 and then 1 copy, while "3"
                ' gives 3.
                copy = Val(InputBox("Enter The Copys", "R.Kannan", copy))
                If copy <= 0 Then
                    copy = 1
                End If
                ' Cancelling the printer dialog ends the method after the report tables have
                ' already been filled and updated.
                If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                PTaxPer = 0
                PrnSalDisc = 0
                PrnPurDisc = 0
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                PrnPAmount = 0
                PrnPTax = 0
                PrnPTotal = 0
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
                ' A subset of the codes prints through SKSalPrint and the rest through SKPrint2.
                ' Both take the printer chosen in the dialog and the entered copy count.
                If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                    SKSalPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKSalPrint.PrinterSettings.Copies = copy
                    SKSalPrint.Print()
                Else
                    SKPrint2.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKPrint2.PrinterSettings.Copies = copy
                    SKPrint2.Print()
                End If
            Else
                ' With MultyPrint False, the user picks a printer and one copy is printed. With it
                ' True, SKPrint prints straight away with the settings it already holds.
                If MultyPrint = False Then
                    If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKPrint.PrinterSettings.Copies = 1
                End If
                SKPrint.Print()
            End If
        End If

    End Sub

End Class
