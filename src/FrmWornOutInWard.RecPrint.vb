' Loads one inward bill for printing. The bill's key comes from a small text file, and the bill is
' copied into per-workstation report tables in the report database. The order of work is fixed:
' first a collection summary (SKColsPrint), then metal and stone lines (SKSalsPrint1), then the
' print table (SKSalsPrint) in one of three layouts. Each table is bound to the form's grids, and
' the grids then set header flags, rates, discount and round-off in form-level variables. Those
' values, plus one column group per payment line, are written back into SKSalsPrint. A print path
' is then picked by company code. Each step reads tables or grids filled by the step before it.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Data.OleDb
Partial Public Class FrmWornOutInWard
    Inherits Form

    ''' <summary>
    ''' Builds and prints the current bill in one pass. It needs SupSalPrint.txt in the working
    ''' directory and at least one line row for the rate lookup below. A failed table statement
    ''' shows a message and returns at once, leaving the later tables unbuilt.
    ''' </summary>
    Private Sub RecPrint()
        Dim RecRefNo As Double
        Dim RecBillNo As Double
        Dim Prnflag As String

        ' Resets the form-level print state that the grid scans fill below. LazerPrint ends True,
        ' so the printing block further down runs on every call.
        LazerPrint = False
        BillRem = ""
        SALES = False : SalesP = False
        PURCHASE = False : PurchaseP = False
        ' SRRef is rebuilt from scratch by the BillType scan over DataSalView.
        SR = False : SRRef = ""
        Pur = False : Exchange = False
        LazerPrint = True


        Dim SKDa, SKDa1, SKdap, SKdas, SKdap1 As SqlDataAdapter
        Dim Ds1, Ds2, Ds3, Ds4 As DataSet
        Dim j As Integer
        Dim SKDr As SqlDataReader
        Dim RecBillDate As Date
        Dim RecBillType As String
        Dim SqlStr As String = ""
        Dim DBechead1() As String

        ' Sized 0 to 10. Only slots 6 and 7 (detail text and amount) reach the ColPr update.
        ReDim DBechead1(10)
        FileOpen(1, (conset.SKCurDir + "\SupSalPrint.txt"), OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        j = 0
        Dim PrnPYear As String = ""
        SALES = False : PURCHASE = False
        ' Every line is read, but lines after the fifth match no branch and are ignored.
        While Not EOF(1)
            j = j + 1
            conset.ap = LineInput(1)
            If j = 1 Then
                ' Takes the text after the first colon. When a line has no colon, InStr returns 0
                ' and Mid starts at 1, so the whole line is used; "Ref:1045" gives 1045. Text that
                ' is not numeric fails the conversion to Double.
                RecRefNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                PrnRefNo = RecRefNo
            ElseIf j = 2 Then
                RecBillNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                PrnBillNo = RecBillNo
            ElseIf j = 3 Then
                RecBillType = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                PrnBillType = RecBillType
            ElseIf j = 4 Then
                PrnPYear = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                PrnYearControl = PrnPYear
            ElseIf j = 5 Then
                ' CDate parses the text, which is then formatted as dd/MMM/yyyy and converted back
                ' into a Date. Every query below formats it again as a dd/MMM/yyyy literal for
                ' rdate.
                RecBillDate = CDate(Mid(conset.ap, InStr(1, conset.ap, ":") + 1)).ToString("dd/MMM/yyyy")
                PrnBillDate = CDate(Mid(conset.ap, InStr(1, conset.ap, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        End While


        FileClose(1)

        ' Doubles any apostrophe so the year stays a single SQL string literal in every
        ' yearcontrol filter.
        Dim PrnYearSql As String = Replace(Trim(PrnPYear), "'", "''")

        Dim TranFile As String
        ' The leading space lets the name follow "from" directly. Appending "Stone" later gives
        ' the stone-line table name InWardTransStone.
        TranFile = " InWardTrans"
        ' Each table name ends with Node_ID plus ComputerID, so each workstation has its own
        ' copies. These run first because the SELECT ... INTO statements below create the tables
        ' and fail if they already exist.
        conset.SKCLEAR("SKSalsPrint" + Trim(conset.Node_ID) + Trim(conset.ComputerID), conset.RepTranCon)
        conset.SKCLEAR("SKSalsPrint1" + Trim(conset.Node_ID) + Trim(conset.ComputerID), conset.RepTranCon)
        conset.SKCLEAR("SKColsPrint" + Trim(conset.Node_ID) + Trim(conset.ComputerID), conset.RepTranCon)


        ' Sno fixes the print order of payment lines: CH 0, R 1, Q 2, O 3, other flags 998, C 999,
        ' CR 1000. A bill paid by cheque (Q) and cash (C) therefore lists the cheque first.
        SqlStr = "select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & conset.MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details"
        ' This branch takes the remaining flags. LS and RO are left out because they become
        ' discount and round-off below. CH, R, O and Q are left out because the later branches add
        ' them with more detail, so no amount is counted twice.
        SqlStr = SqlStr + " into " & conset.RepTranDB & ".Dbo.SKColsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " from collection C where refno=" & Val(RecRefNo) & " and RecIssNo=" & Val(RecBillNo) & " and yearcontrol='" & PrnYearSql & "' and isnull(de,'')<>'Y' and rdate='" & RecBillDate.ToString("dd/MMM/yyyy") & "' " _
        & " and flag not in('RO','S','T','LS','P','SA','SR','CH','R','O','Q') " _
               & " group By RecIss,Flag  "
        SqlStr = SqlStr + " Union All "
        ' CH rows are split by SavNo, and the detail gets "-SavNo" appended to the flag text.
        SqlStr = SqlStr + " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & conset.MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) + '-' + isnull(SavNo,'')  COLLATE Latin1_General_CI_AI Details "
        SqlStr = SqlStr + " from collection C where refno=" & Val(RecRefNo) & " and RecIssNo=" & Val(RecBillNo) & " and yearcontrol='" & PrnYearSql & "' and isnull(de,'')<>'Y' and rdate='" & RecBillDate.ToString("dd/MMM/yyyy") & "' " _
               & " and flag in('CH') " _
               & " group By RecIss,Flag,isnull(SavNo,'') "

        SqlStr = SqlStr + " Union All "
        ' Q rows are grouped per cheque number and remark, and the detail reads "CHEQUE
        ' remark-chqno".
        SqlStr = SqlStr + " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CHEQUE' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
        SqlStr = SqlStr + " from collection C where refno=" & Val(RecRefNo) & " and RecIssNo=" & Val(RecBillNo) & " and yearcontrol='" & PrnYearSql & "' and isnull(de,'')<>'Y' and rdate='" & RecBillDate.ToString("dd/MMM/yyyy") & "' " _
               & " and flag in('Q') " _
               & " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "

        SqlStr = SqlStr + " Union All "
        ' R rows read "CARD remark-chqno". For O the word is blank, so the detail starts with a
        ' space.
        SqlStr = SqlStr + " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CARD' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
        SqlStr = SqlStr + " from collection C where refno=" & Val(RecRefNo) & " and RecIssNo=" & Val(RecBillNo) & " and yearcontrol='" & PrnYearSql & "' and isnull(de,'')<>'Y' and rdate='" & RecBillDate.ToString("dd/MMM/yyyy") & "' " _
               & " and flag in('R','O') " _
               & " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "

        ' This ORDER BY applies to the whole UNION ALL result.
        SqlStr = SqlStr + " Order by sno,Details "

        ' Runs on TranCon because the collection table is in the transaction database. The target
        ' is qualified with RepTranDB.
        If conset.SKCREATE(SqlStr, conset.TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
            Exit Sub
        End If

        ' The table name is not qualified, so this read depends on the RepTranStr connection
        ' opening in the RepTranDB database.
        SqlStr = "Select * from SKColsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & "  Order by sno,Details"
        Dim SKcn1 As New SqlConnection
        SKcn1.ConnectionString = conset.RepTranStr
        ' Both grids stay hidden while they are rebound.
        DataSalView.Visible = False : DataColl.Visible = False
        SKDa = New SqlDataAdapter(SqlStr, SKcn1)
        Ds1 = New DataSet()
        SKDa.Fill(Ds1, ("SKOnlColView" + Trim(conset.Node_ID) + Trim(conset.ComputerID)))
        ' Header and cell fonts become 10 point bold and keep the grid's current font family.
        With Me.DataColl
            Dim style1 As System.Windows.Forms.DataGridViewCellStyle = Me.DataColl.ColumnHeadersDefaultCellStyle
            style1.Alignment = DataGridViewContentAlignment.TopLeft
            style1.Font = New Font(style1.Font.FontFamily, 10, style1.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            style1 = Nothing

            Dim style5 As System.Windows.Forms.DataGridViewCellStyle = Me.DataColl.DefaultCellStyle
            style5.Font = New Font(style5.Font.FontFamily, 10, style5.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            style5 = Nothing
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Ds1.Tables("SKOnlColView" + Trim(conset.Node_ID) + Trim(conset.ComputerID))
            .Refresh()
            ' These indexes follow the SELECT order: Sno, Amounts, RecIss (hidden), Flags. Details
            ' keeps its default width.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            ' Scrolls to the last row of the grid.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1


        End With

        ' MsfC gets its own DataSet over the same rows. The ColPr loop and the PrintCollection
        ' flag read MsfC, not DataColl.
        SqlStr = "Select * from SKColsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & "  Order by sno,Details"
        SKdap = New SqlDataAdapter(SqlStr, SKcn1)
        Ds2 = New DataSet()
        SKdap.Fill(Ds2, ("SKOnlColView0" + Trim(conset.Node_ID) + Trim(conset.ComputerID)))
        With Me.MsfC
            .DataSource = Nothing
            .DataSource = Ds2.Tables("SKOnlColView0" + Trim(conset.Node_ID) + Trim(conset.ComputerID))
            .Refresh()

        End With

        Dim EstNo1 As String = ""
        ' UNION, not UNION ALL, merges estimate numbers that appear in both the main and stone
        ' tables. Rows where SEstNo is null or zero are skipped.
        SqlStr = "select SEstNo from " & TranFile & " C where refno=" & Val(RecRefNo) & " and RecIssNo=" & Val(RecBillNo) & " and yearcontrol='" & PrnYearSql & "' and isnull(de,'')<>'Y' and rdate='" & RecBillDate.ToString("dd/MMM/yyyy") & "' and isnull(SEstNo,0)<>0 "
        SqlStr = SqlStr + " union "
        SqlStr = SqlStr + " select SEstNo from " & TranFile & "Stone C where refno=" & Val(RecRefNo) & " and RecIssNo=" & Val(RecBillNo) & " and yearcontrol='" & PrnYearSql & "' and isnull(de,'')<>'Y' and rdate='" & RecBillDate.ToString("dd/MMM/yyyy") & "' and isnull(SEstNo,0)<>0 "
        SqlStr = SqlStr + " Order by SEstNo "
        SKDr = conset.SKDATA(SqlStr, conset.TranCon)
        ' Builds a comma list in ascending order. Estimates 12 and 15 give "12,15".
        While SKDr.Read
            If Val(Trim(SKDr("SEstNo") & "")) <> 0 Then
                If Trim(EstNo1) <> "" Then
                    EstNo1 = EstNo1 + ","
                End If
                EstNo1 = EstNo1 & Val(Trim(SKDr("SEstNo") & ""))
            End If
        End While


        ' The first branch copies metal lines with Sno 0. PrnHead, SR, Ex, Sal, Pur, PrnDiscount
        ' and RndOff start empty and are set later by one UPDATE. For receipts, StockType comes
        ' straight from ProCode. For other rows it is reached through SubProduct, Product,
        ' ProductGroup, Stockgroup and StockType, and KaratName follows the same chain.
        SqlStr = "select isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo,isnull(PONO,'') PONO,(Select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & conset.MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate," _
                               & "(case when C.RecIss='R' then (Select top 1 StockType from " & conset.MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode)" _
                               & " else (select top 1 StockType from " & conset.MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & conset.MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode))))) end) StockType," _
                               & "(Select Top 1 KaratName from " & conset.MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & conset.MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & conset.MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode)))))) KaratName," _
                               & "(select Top 1 Type from " & conset.MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,0 Sno,Null StoneCalc,Null DiaStone,serno,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & conset.MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & conset.MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,DiamondTax,StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime"
        ' Computed only for issue rows with a non-zero rate and net weight, so it never divides by
        ' zero. Example: Total 62000, MakCharge 1500, HM 500 and NetWeight 10 give 6000 per gram.
        ' At Rate 5000 that is 1000 over the rate, which is 20.00 for gold and 1000.00 for other
        ' metals.
        SqlStr = SqlStr + ",cast((Case when RecIss='I' and isnull(Rate,0)<>0 and isnull(NetWeight,0)<>0 then "
        SqlStr = SqlStr + "(case when isnull(Metal,'')='G' then "
        SqlStr = SqlStr + "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))/isnull(Rate,0))*100 "
        SqlStr = SqlStr + " else "
        SqlStr = SqlStr + "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))) "
        SqlStr = SqlStr + " end)  else 0 end) as decimal(15,2))"
        SqlStr = SqlStr + " ValueAdd "

        ' All customer columns are separate Top 1 lookups on TCusCode.
        SqlStr = SqlStr + ",(Select Top 1 Salutation from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Salutation,"
        ' Uses "Mr/Ms." when the customer has no salutation.
        SqlStr = SqlStr + "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PartyName,"
        SqlStr = SqlStr + "(Select Top 1 DoorNo from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) DoorNo,"
        ' Add1 is replaced by the full address line (door number, Add1 to Add3 and area), with
        ' each filled part followed by a comma. The separate parts are still returned raw as Add2,
        ' Add3 and Area.
        SqlStr = SqlStr + "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add1,"
        SqlStr = SqlStr + "(Select Top 1 Add2 from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add2,"
        SqlStr = SqlStr + "(Select Top 1 Add3 from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add3,"
        SqlStr = SqlStr + "(Select Top 1 Area from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Area,"
        SqlStr = SqlStr + "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) City,"
        SqlStr = SqlStr + "(Select Top 1 PinCode from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PinCode,"
        ' GST and PAN both present gives "GSTIN : g | PAN : p". Only PAN gives "PAN : p". Neither
        ' gives an empty string.
        SqlStr = SqlStr + "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) GstNos,"
        SqlStr = SqlStr + "(Select Top 1 PanNo from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PanNo,"
        SqlStr = SqlStr + "(Select Top 1 Phone from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Phone,"
        SqlStr = SqlStr + "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Cell, "
        ' OTHERSTATE rows put all tax in IGST and leave CGST and SGST null. Other rows split it
        ' evenly, so tax 300 gives CGST 150 and SGST 150, with IGST null.
        SqlStr = SqlStr + "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"

        ' The same key filter is used on every table: refno, RecIssNo, yearcontrol, rdate, and de
        ' not equal to 'Y'.
        SqlStr = SqlStr + " into " & conset.RepTranDB & ".Dbo.SKSalsPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " from " & TranFile & " C where refno=" & Val(RecRefNo) & " and RecIssNo=" & Val(RecBillNo) & " and yearcontrol='" & PrnYearSql & "' and isnull(de,'')<>'Y' and rdate='" & RecBillDate.ToString("dd/MMM/yyyy") & "'" _
               & " union all "

        ' The stone branch gives Sno 1 and takes MetalName from DiaStone, falling back to Metal.
        ' Lookups use StoneSubcode, DiaStnWtCt and GrsWeight stand in for DiaWtCt and StnWt, and
        ' stone taxes and ValueAdd are zero. UNION ALL takes column names and positions from the
        ' first branch, so both lists must keep the same order and count.
        SqlStr = SqlStr + " select isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo,isnull(PONO,'') PONO,(Select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & conset.MAINDB & ".Dbo.Metal where MetalCode=isnull(C.DiaStone,C.Metal)) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & conset.MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select top 1 StockType from " & conset.MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & conset.MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubcode))))) end) StockType,(Select Top 1 KaratName from " & conset.MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & conset.MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & conset.MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubcode)))))) KaratName,(select Top 1 Type from " & conset.MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,1 Sno,StoneCalc,DiaStone,serno,(case when reciss='R'  and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & conset.MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & conset.MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaStnWtCt DiaWtCt,GrsWeight StnWt,DiamondAmt,StoneAmt,0 DiamondTax,0 StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime,0 ValueAdd "
        SqlStr = SqlStr + ",(Select Top 1 Salutation from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Salutation,"
        SqlStr = SqlStr + "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PartyName,"
        SqlStr = SqlStr + "(Select Top 1 DoorNo from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) DoorNo,"
        SqlStr = SqlStr + "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add1,"
        SqlStr = SqlStr + "(Select Top 1 Add2 from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add2,"
        SqlStr = SqlStr + "(Select Top 1 Add3 from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add3,"
        SqlStr = SqlStr + "(Select Top 1 Area from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Area,"
        SqlStr = SqlStr + "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) City,"
        SqlStr = SqlStr + "(Select Top 1 PinCode from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PinCode,"
        SqlStr = SqlStr + "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) GstNos,"
        SqlStr = SqlStr + "(Select Top 1 PanNo from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PanNo,"
        SqlStr = SqlStr + "(Select Top 1 Phone from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Phone,"
        SqlStr = SqlStr + "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Cell, "
        SqlStr = SqlStr + "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
        SqlStr = SqlStr + " from " & TranFile & "Stone C where refno=" & Val(RecRefNo) & " and RecIssNo=" & Val(RecBillNo) & " and yearcontrol='" & PrnYearSql & "' and isnull(de,'')<>'Y' and rdate='" & RecBillDate.ToString("dd/MMM/yyyy") & "' "
        ' Within one RecIss and StoneLine, the metal row (Sno 0) comes before its stone rows (Sno
        ' 1).
        SqlStr = SqlStr + " Order by C.RecIss,StoneLine,Sno "


        ' SKSalsPrint1 must exist before any of the three builds of SKSalsPrint below.
        If conset.SKCREATE(SqlStr, conset.TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
            Exit Sub
        End If
        ' For these company codes, issue rows are copied as they are. Receipt rows are collapsed
        ' into one row per distinct metal, karat, serial, rate and party grouping.
        If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
            SqlStr = "Select * into SKSalsPrint" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " from SKSalsPrint1" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " C  where isnull(reciss,'')<>'R' "
            SqlStr = SqlStr + " union all"
            ' The explicit column list must match the column order of SKSalsPrint1, because it is
            ' joined by UNION ALL to SELECT *. StoneLine 999999999 and zeroed rate and make
            ' columns mark the collapsed rows.
            SqlStr = SqlStr + " Select LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            SqlStr = SqlStr + "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,0 Sno,Null StoneCalc,DiaStone,serno,Null ItemName,"
            SqlStr = SqlStr + "Null HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
            SqlStr = SqlStr + "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
            SqlStr = SqlStr + "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
            SqlStr = SqlStr + "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            SqlStr = SqlStr + "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            SqlStr = SqlStr + ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
            SqlStr = SqlStr + " from SKSalsPrint1" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " C where isnull(reciss,'')='R' "
            SqlStr = SqlStr + " group by MetalName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            SqlStr = SqlStr + ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName"
            SqlStr = SqlStr + " Order by C.RecIss,StoneLine,Sno "
        ElseIf MsgBox("Summary", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.Mohan") = MsgBoxResult.Yes Then
            ' Summary keeps issue rows only; receipt rows are dropped from SKSalsPrint. Lines are
            ' grouped by HSN code, Sno and stock type, and the stock type becomes the item name.
            ' Rate is averaged, and SubCode survives only when it is 1520.
            SqlStr = " Select LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName," _
                   & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,StockType ItemName," _
                   & "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,Avg(Rate) Rate," _
                   & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt," _
                   & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge," _
                   & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate," _
                   & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end) SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            SqlStr = SqlStr + ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
            SqlStr = SqlStr + " into SKSalsPrint" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " from SKSalsPrint1" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " C where isnull(reciss,'')<>'R' "
            SqlStr = SqlStr + " group by HSNCode,Sno,MetalName,StockType,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            SqlStr = SqlStr + ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end)"
            SqlStr = SqlStr + " Order by C.RecIss,Sno "
        Else
            ' Without the summary, receipt rows are copied as they are. Issue rows with the same
            ' item name, HSN code and other grouping keys merge into one row with summed weights
            ' and amounts and a rate of 0.
            SqlStr = "Select * into SKSalsPrint" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " from SKSalsPrint1" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " C  where isnull(reciss,'')='R' "
            SqlStr = SqlStr + " union all"
            SqlStr = SqlStr + " Select LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            SqlStr = SqlStr + "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,ItemName,"
            SqlStr = SqlStr + "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
            SqlStr = SqlStr + "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
            SqlStr = SqlStr + "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
            SqlStr = SqlStr + "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            SqlStr = SqlStr + "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            SqlStr = SqlStr + ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
            SqlStr = SqlStr + " from SKSalsPrint1" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " C where isnull(reciss,'')<>'R' "
            SqlStr = SqlStr + " group by HSNCode,Sno,MetalName,ItemName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            SqlStr = SqlStr + ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName"
            SqlStr = SqlStr + " Order by C.RecIss,StoneLine,Sno "
        End If
        ' Each choice above builds SKSalsPrint from SKSalsPrint1; the view reads it back sorted.
        If conset.SKCREATE(SqlStr, conset.RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
            Exit Sub
        End If
        ' This sort adds ItemName. The same text in SqlStr is reused for the reader below.
        SqlStr = "Select * from SKSalsPrint" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " C Order by C.RecIss,StoneLine,Sno,ItemName "


        Dim SKcn As New SqlConnection
        SKcn.ConnectionString = conset.RepTranStr
        SKDa1 = New SqlDataAdapter(SqlStr, SKcn)
        Ds3 = New DataSet()
        SKDa1.Fill(Ds3, ("SKOnlSalView" + Trim(conset.Node_ID) + Trim(conset.ComputerID)))

        With Me.DataSalView
            Dim style3 As System.Windows.Forms.DataGridViewCellStyle = Me.DataSalView.ColumnHeadersDefaultCellStyle
            style3.Alignment = DataGridViewContentAlignment.TopLeft
            style3.Font = New Font(style3.Font.FontFamily, 10, style3.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            style3 = Nothing

            Dim style7 As System.Windows.Forms.DataGridViewCellStyle = Me.DataSalView.DefaultCellStyle
            style7.Font = New Font(style7.Font.FontFamily, 10, style7.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            style7 = Nothing
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = Ds3.Tables("SKOnlSalView" + Trim(conset.Node_ID) + Trim(conset.ComputerID))
            .Refresh()
            ' Column 0 is LRNo, the first column of the table.
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            Dim DBechead3 As String = ""
            ' The loop stops at Rows.Count - 2, so the grid's final row is not scanned.
            For k As Integer = 0 To .Rows.Count - 2
                ' Each SR row sets SR, and its remark is added to SRRef when it differs from the
                ' last remark added. Remarks A, A, B give "SR.Ref : A, B", but a later repeat of A
                ' would be added again.
                If UCase(Trim(.Item("BillType", k).Value & "")) = "SR" Then
                    SR = True
                    If Trim(.Item("Remarks", k).Value & "") <> "" Then
                        If DBechead3 <> Trim(.Item("Remarks", k).Value & "") Then
                            DBechead3 = Trim(.Item("Remarks", k).Value & "")
                            If Trim(SRRef) <> "" Then
                                SRRef = SRRef + ", "
                            End If
                            If Trim(SRRef) = "" Then
                                SRRef = "SR.Ref : "
                            End If
                            SRRef = SRRef + DBechead3
                        End If
                    End If
                ElseIf UCase(Trim(.Item("BillType", k).Value & "")) = "EX" Then
                    Exchange = True
                ElseIf UCase(Trim(.Item("BillType", k).Value & "")) = "EXR" Then
                    Exchange = True
                ElseIf UCase(Trim(.Item("BillType", k).Value & "")) = "EXP" Then
                    Exchange = True
                ElseIf UCase(Trim(.Item("BillType", k).Value & "")) = "PUR" Then
                    Pur = True
                ElseIf UCase(Trim(.Item("BillType", k).Value & "")) = "PU" Then
                    Pur = True
                End If
            Next
        End With
        ' MsfSales shares the same DataTable as DataSalView.
        With Me.MsfSales
            .DataSource = Nothing
            .DataSource = Ds3.Tables("SKOnlSalView" + Trim(conset.Node_ID) + Trim(conset.ComputerID))
            .Refresh()
        End With


        ' SqlStr still holds the sorted query set before the grid fill, so this reads the first
        ' sorted row. A positive SerNo there replaces the bill number read from the file.
        SKDr = conset.SKDATA(SqlStr, conset.RepTranCon)
        If SKDr.Read Then
            If Val(SKDr("SerNo") & "") > 0 Then
                PrnBillNo = Val(SKDr("SerNo") & "")
            End If
        End If
        ' MsfS gets issue rows only. Its row count later decides PrintSales.
        SqlStr = "Select * from SKSalsPrint" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " C where isnull(RecIss,'')<>'R' Order by C.RecIss,StoneLine,Sno "

        SKdap1 = New SqlDataAdapter(SqlStr, SKcn)

        Ds4 = New DataSet()
        SKdap1.Fill(Ds4, ("SKOnlSalViewS" + Trim(conset.Node_ID) + Trim(conset.ComputerID)))

        With Me.MsfS
            .DataSource = Nothing
            .DataSource = Ds4.Tables("SKOnlSalViewS" + Trim(conset.Node_ID) + Trim(conset.ComputerID))
            .Refresh()
        End With


        ' MsfP gets receipt rows only. Ds2 now points to a new DataSet, while MsfC stays bound to
        ' the table it already holds.
        SqlStr = "Select * from SKSalsPrint" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " C where isnull(RecIss,'')='R' Order by C.RecIss,StoneLine,Sno "
        SKdas = New SqlDataAdapter(SqlStr, SKcn)

        Ds2 = New DataSet()
        SKdas.Fill(Ds2, ("SKOnlSalViewP" + Trim(conset.Node_ID) + Trim(conset.ComputerID)))

        With Me.MsfP
            .DataSource = Nothing

            .DataSource = Ds2.Tables("SKOnlSalViewP" + Trim(conset.Node_ID) + Trim(conset.ComputerID))
            .Refresh()
        End With
        ' Sale and purchase totals and weights start at zero on every call.
        PrnAmount = 0.0
        PrnTax = 0.0
        PrnTotal = 0.0
        PrnDiscount = 0.0
        PrnRndOff = 0.0
        PrnPAmount = 0.0
        PrnPTax = 0.0
        PrnPTotal = 0.0

        PrnSGrsWt = 0.0
        PrnSNetWt = 0.0
        PrnSLessWt = 0.0
        PrnSQty = 0.0


        PrnPGrsWt = 0.0
        PrnPNetWt = 0.0
        PrnPLessWt = 0.0
        PrnPQty = 0.0

        ' The heading is INWARD unless the bill has any CR collection row.
        PrintHead = "INWARD"

        SqlStr = "select * from collection C where refno=" & Val(RecRefNo) & " and RecIssNo=" & Val(RecBillNo) & " and yearcontrol='" & PrnYearSql & "' and isnull(de,'')<>'Y' and rdate='" & RecBillDate.ToString("dd/MMM/yyyy") & "' and flag in('CR') "
        SKDr = conset.SKDATA(SqlStr, conset.TranCon)
        If SKDr.Read Then
            PrintHead = "CREDIT SALES"
        End If
        ' LS gives the discount and RO the round-off. Rows with RecIss R keep their sign, and
        ' other rows are negated.
        SqlStr = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & conset.MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(RecRefNo) & " and RecIssNo=" & Val(RecBillNo) & " and yearcontrol='" & PrnYearSql & "' and isnull(de,'')<>'Y' and rdate='" & RecBillDate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "
        SKDr = conset.SKDATA(SqlStr, conset.TranCon)
        While SKDr.Read
            If UCase(Trim(SKDr("flags") & "")) = "LS" Then
                If UCase(Trim(SKDr("RecIss") & "")) = "R" Then
                    PrnDiscount = Val(SKDr("amounts") & "")
                Else
                    PrnDiscount = Val(SKDr("amounts") & "") * -1
                End If
            ElseIf UCase(Trim(SKDr("flags") & "")) = "RO" Then
                If UCase(Trim(SKDr("RecIss") & "")) = "R" Then
                    PrnRndOff = Val(SKDr("amounts") & "")
                Else
                    PrnRndOff = Val(SKDr("amounts") & "") * -1
                End If
            End If
        End While

        SqlStr = "select refno from " & TranFile & " C where refno=" & Val(RecRefNo) & " and RecIssNo=" & Val(RecBillNo) & " and yearcontrol='" & PrnYearSql & "' and isnull(de,'')<>'Y' and rdate='" & RecBillDate.ToString("dd/MMM/yyyy") & "' "
        SqlStr = SqlStr + " and reciss='I' "
        SqlStr = SqlStr + " UNION ALL select refno from " & TranFile & " C where refno=" & Val(RecRefNo) & " and RecIssNo=" & Val(RecBillNo) & " and yearcontrol='" & PrnYearSql & "' and isnull(de,'')<>'Y' and rdate='" & RecBillDate.ToString("dd/MMM/yyyy") & "' "
        SqlStr = SqlStr + " and reciss='I' "
        TotSalesAmount = 0.0
        TotPurchaseAmount = 0.0

        ' LazerPrint was set True at the start, so this block always runs.
        If LazerPrint = True Then
            StartLine = 0
            RollNo = 0 : PRollNo = 0
            With DataSalView
                ' BillRem takes the first non-empty BillRemarks. A non-R row sets the sales flags,
                ' and an R row sets the purchase flags.
                For k As Integer = StartLine To .RowCount - 2
                    If Trim(BillRem) = "" Then
                        BillRem = Trim(.Item("BillRemarks", k).Value & "")
                    End If
                    If UCase(Trim(.Item("RecIss", k).Value & "")) <> "R" Then
                        SALES = True : SalesP = True
                    Else
                        PURCHASE = True : PurchaseP = True
                    End If
                Next
            End With


            StartLine = 0
            RollNo = 0 : PRollNo = 0
            ' The first row's GRate and SRate, rounded to two decimals, are the starting rates.
            ' This line needs DataSalView to have at least one row.
            PrnGRate = CDbl(Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00"))
            PrnSRate = CDbl(Format(Val(DataSalView.Item("SRate", 0).Value & ""), "0.00"))
            IGST = False
            With DataSalView
                ' Any OTHERSTATE row sets IGST. A gold or silver rate that is still zero takes the
                ' Rate of the first issue row for that metal.
                For k As Integer = 0 To .Rows.Count - 1
                    If Trim(BillRem) = "" Then
                        BillRem = Trim(.Item("BillRemarks", k).Value & "")
                    End If

                    If UCase(Trim(.Item("TaxType", k).Value & "")) = "OTHERSTATE" Then
                        IGST = True
                    End If
                    If UCase(Trim(.Item("Metal", k).Value & "")) = "G" And UCase(Trim(.Item("RecIss", k).Value & "")) = "I" Then
                        If Val(PrnGRate) = 0 Then
                            PrnGRate = CDbl(Format(Val(DataSalView.Item("Rate", k).Value & ""), "0.00"))
                        End If
                    ElseIf UCase(Trim(.Item("Metal", k).Value & "")) = "S" And UCase(Trim(.Item("RecIss", k).Value & "")) = "I" Then
                        If Val(PrnSRate) = 0 Then
                            PrnSRate = CDbl(Format(Val(DataSalView.Item("Rate", k).Value & ""), "0.00"))
                        End If
                    End If
                Next
            End With


            ' The UPDATE has no WHERE, so every print row gets the same heading, bill-type flags
            ' (True stored as 1), discount and round-off.
            If conset.SKCREATE("UpDate SKSalsPrint" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " Set PrnHead='" + PrintHead + "',SR=" & IIf(SR, 1, 0) & ",Pur=" & IIf(Pur, 1, 0) & ",Ex=" & IIf(Exchange, 1, 0) & ",Sal=" & IIf(SALES, 1, 0) & ",PrnDiscount=" & PrnDiscount & ",RndOff=" & PrnRndOff, conset.RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                Exit Sub
            End If
            ' At least ten groups of ColPr columns (RecIss, Details, Amt) are added, and more when
            ' the bill has more payment lines, so the report can show each payment line on each
            ' row. The table is rebuilt on every run, so the columns never exist beforehand.
            For j = 1 To Math.Max(10, MsfC.RowCount - 1)
                If conset.SKCREATE("Alter Table SKSalsPrint" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " Add ColPr" & j & "RecIss Varchar(20),ColPr" & j & "Details Text,ColPr" & j & "Amt Decimal(15,2)", conset.RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    Exit Sub
                End If
            Next
            ' Payment row k is written to column group k+1 on every print row. k+1 reaches at most
            ' RowCount - 1, which the column loop above always creates.
            With MsfC
                For k As Integer = 0 To .RowCount - 2
                    DBechead1(0) = ""
                    DBechead1(1) = ""
                    DBechead1(2) = ""
                    DBechead1(3) = ""
                    DBechead1(4) = ""
                    DBechead1(5) = ""
                    Prnflag = Trim(.Item(0, 0).Value & "")
                    DBechead1(6) = Trim(.Item("Details", k).Value & "")
                    ' Receipt rows are negated, and CASH is shown as TO PAY; a 1200 cash receipt
                    ' becomes "TO PAY" with -1200.00. Issue rows keep their sign, and CASH becomes
                    ' CASH RECEIVED.
                    If UCase(Trim(.Item("RecIss", k).Value & "")) = "R" Then
                        If UCase(Trim(DBechead1(6))) = "CASH" Then
                            DBechead1(6) = "TO PAY"
                            DBechead1(7) = Format(Val(Trim(.Item("Amounts", k).Value & "")) * -1, "0.00")

                        Else
                            DBechead1(7) = Format(Val(Trim(.Item("Amounts", k).Value & "")) * -1, "0.00")
                        End If
                    Else
                        If UCase(Trim(DBechead1(6))) = "CASH" Then
                            DBechead1(6) = "CASH RECEIVED"
                        End If
                        DBechead1(7) = (Trim(.Item("Amounts", k).Value & ""))

                    End If

                    ' Apostrophes in RecIss and detail text are doubled, and the amount is written
                    ' with two decimals.
                    If conset.SKCREATE("UpDate SKSalsPrint" + Trim(conset.Node_ID) + Trim(conset.ComputerID) + " Set ColPr" & k + 1 & "RecIss='" & Replace(Trim(.Item("RecIss", k).Value & ""), "'", "''") & "',ColPr" & k + 1 & "Details='" & Replace(Trim(DBechead1(6)), "'", "''") & "',ColPr" & k + 1 & "Amt=" & Format(Val(DBechead1(7)), "0.00") & "", conset.RepTranCon) = False Then
                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                        Exit Sub
                    End If
                Next
            End With

            ' These codes hand printing to RecPrint1 and return through the Exit Sub after this
            ' If. Codes also listed in the next condition still take this branch, because it is
            ' tested first.
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" _
                Or UCase(Trim(conset.compcode)) = "SRRC8" _
                Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Then
                RecPrint1()



            ElseIf UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRA7" Then
                ' Defaults to one copy, or two for the first two codes, and offers that default in
                ' the input box.
                Dim Cop As Integer = 1
                If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then
                    Cop = 2
                End If
                ' Val turns text that is not a number into 0, and any value at or below 0 becomes
                ' 1. Entering "abc" prints one copy; entering "3" prints three.
                Cop = CInt(Val(InputBox("Enter The Copys", "R.Mohan", Cop)))
                If Cop <= 0 Then
                    Cop = 1
                End If
                ' Cancelling the printer dialog returns without printing anything.
                If Me.SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

                ' These totals are zeroed right before Print(), after every grid has been filled.
                PTaxPer = 0.0
                PrnSalDisc = 0.0
                PrnPurDisc = 0.0
                PrnAmount = 0.0
                PrnTax = 0.0
                PrnTotal = 0.0

                PrnPAmount = 0.0
                PrnPTax = 0.0
                PrnPTotal = 0.0

                PrintSales = False
                PrintPurchase = False
                PrintCollection = False
                ' Each section is printed only when its grid holds more than one row.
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
                ' This subset prints with SKSalPrint, and every other code in the list uses
                ' SKPrint2. Both use the chosen printer and the copy count.
                If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                    SKSalPrint.PrinterSettings.PrinterName = Me.SKPrintDialog.PrinterSettings.PrinterName
                    SKSalPrint.PrinterSettings.Copies = Cop
                    SKSalPrint.Print()
                Else
                    SKPrint2.PrinterSettings.PrinterName = Me.SKPrintDialog.PrinterSettings.PrinterName
                    SKPrint2.PrinterSettings.Copies = Cop
                    SKPrint2.Print()
                    Exit Sub
                End If

            Else
                ' With MultyPrint set, no dialog is shown and SKPrint keeps its current printer
                ' and copy settings.
                If MultyPrint = False Then
                    If Me.SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    SKPrint.PrinterSettings.PrinterName = Me.SKPrintDialog.PrinterSettings.PrinterName
                    SKPrint.PrinterSettings.Copies = 1
                End If
                SKPrint.Print()
            End If
            ' Returns right after printing, whichever print path ran.
            Exit Sub

        End If



    End Sub
End Class
