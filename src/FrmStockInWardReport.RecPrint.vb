' RecPrint prints one inward bill whose key it reads from the first five lines of SupSalPrint.txt.
' It rebuilds three per-machine work tables, each named with Node_ID and ComputerID: SKColsPrint
' holds the payment lines from collection, SKSalsPrint1 holds item and stone lines from
' InWardTrans and InWardTransStone, and SKSalsPrint is a listed or grouped copy of SKSalsPrint1.
' Those tables are loaded into the grids, and loops over the grids set the form-level flags, rates
' and remark text. The heading, flags, discount, round-off and payment lines are then written back
' into SKSalsPrint, and a company-code test picks the print routine. The order matters: each table
' must exist before it is read, and the ColPr columns must be added before they are filled.
Imports System.Data.SqlClient
Partial Public Class FrmStockInWardReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments: its inputs are SupSalPrint.txt under SKCurDir and form-level values such
    ''' as compcode, Node_ID, ComputerID, MAINDB, RepTranDB and MultyPrint. Whenever SKCREATE
    ''' returns False, the method shows a message and exits, leaving the work tables only as far as
    ''' they were built.
    ''' </summary>
    Private Sub RecPrint()
        ' Resets the flags that the grid loops below set and that printing reads. SRRef and
        ' BillRem are emptied so the appends and first-non-empty checks below start fresh for this
        ' bill.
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
        ' LazerPrint ends this reset as True, so every call that gets past the table building runs
        ' the printing block further down.
        LazerPrint = True

        Dim Str As String = ""
        Dim conSales As SqlConnection
        Dim SAdp, PAdp, CAdp, TAdp, TRAdp As SqlDataAdapter
        ' Each grid gets its own adapter and DataSet. c1ds feeds DataColl, c5ds feeds MsfC, c2ds
        ' feeds both DataSalView and MsfSales, c3ds feeds MsfS and c4ds feeds MsfP.
        Dim c1ds, c2ds, c3ds, c4ds, c5ds As DataSet

        Dim i As Integer
        Dim Data1 As SqlDataReader
        Dim PBillType As String
        Dim PRefNo, PBillNo As Double
        Dim Billdate As Date

        Dim Ar(10) As String
        Dim TTCash As Double = 0.0
        Dim CTAmt As Double = 0.0
        Dim BTaxAmt As Double = 0.0
        Dim BankAmt As Double = 0.0
        Dim CashAmt As Double = 0.0
        TTCash = 0.0
        CTAmt = 0.0
        BTaxAmt = 0.0
        BankAmt = 0.0
        Dim CardAmt As Double = 0.0
        ' The first five lines of the file each hold a label, a colon and a value, and the loop
        ' keeps only the text after the first colon. For a line 'Ref:125', InStr finds the colon
        ' at 4 and Mid from 5 gives '125'. A line with no colon makes InStr return 0, so Mid from
        ' 1 keeps the whole line. Lines after the fifth are read and ignored.
        FileOpen(1, SKCurDir + "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        i = 0
        Dim YCont As String = ""
        SALES = False
        PURCHASE = False
        Do While Not EOF(1)
            i = i + 1
            ap = LineInput(1)
            If i = 1 Then
                ' The text is converted implicitly to Double, so a value that is not numeric
                ' throws here, before any table is touched.
                PRefNo = Mid(ap, InStr(1, ap, ":") + 1)
                PrnRefNo = PRefNo
            ElseIf i = 2 Then
                PBillNo = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillNo = PBillNo
            ElseIf i = 3 Then
                PBillType = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillType = PBillType
            ElseIf i = 4 Then
                YCont = Mid(ap, InStr(1, ap, ":") + 1)
                PrnYearControl = YCont
            ElseIf i = 5 Then
                ' The same text is parsed twice. Billdate is rebuilt from its dd/MMM/yyyy string,
                ' so any time of day is dropped, and every query below compares rdate against that
                ' same text form.
                Dim TDate As Date = Mid(ap, InStr(1, ap, ":") + 1)
                Billdate = TDate.ToString("dd/MMM/yyyy")
                TDate = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillDate = TDate.ToString("dd/MMM/yyyy")
            End If
        Loop
        Dim FF(0) As Integer
        FF(0) = 1
        ' FileClose takes an array of file numbers; this closes only file number 1, the one opened
        ' above.
        FileClose(FF)

        ' The leading space lets the name be pasted straight after 'from'. Appending 'Stone' to it
        ' gives the InWardTransStone table that holds the stone lines.
        Dim CTable As String = " InWardTrans"

        ' These are the names the SELECT INTO statements below create. SELECT INTO fails when its
        ' target table already exists, so the names are handed to SKCLEAR first on RepTranCon.
        SKCLEAR("SKSalsPrint" + Trim(Node_ID) + Trim(ComputerID), RepTranCon)
        SKCLEAR("SKSalsPrint1" + Trim(Node_ID) + Trim(ComputerID), RepTranCon)

        SKCLEAR("SKColsPrint" + Trim(Node_ID) + Trim(ComputerID), RepTranCon)
        ' Sno sets the payment-line order: CH 0, R 1, Q 2, O 3, any other flag 998, C 999 and CR
        ' 1000. The CASE is repeated in every part of the union so all parts sort alike. The first
        ' part takes every flag outside the excluded list, grouped by RecIss and Flag, with the
        ' description from the Flag table.
        Str = "select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details"
        ' In a union, the INTO belongs to the first SELECT but the whole union result goes into
        ' the table. The three-part name puts the table in RepTranDB even though the statement
        ' runs on TranCon. Rows marked 'Y' in de are left out.
        Str = Str & " into " & RepTranDB & ".Dbo.SKColsPrint" & Trim(Node_ID) & Trim(ComputerID) & " from collection C where refno=" & Val(PRefNo) & " and RecIssNo=" & Val(PBillNo) & " and yearcontrol='" & Replace(Trim(YCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Billdate.ToString("dd/MMM/yyyy") & "'  and flag not in('RO','S','T','LS','P','SA','SR','CH','R','O','Q')  group By RecIss,Flag  "
        Str = Str + " Union All "
        ' CH lines are grouped per SavNo as well, so each SavNo gives its own line, with the SavNo
        ' appended to the flag description.
        Str = Str + " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) + '-' + isnull(SavNo,'')  COLLATE Latin1_General_CI_AI Details "
        Str = Str & " from collection C where refno=" & Val(PRefNo) & " and RecIssNo=" & Val(PBillNo) & " and yearcontrol='" & Replace(Trim(YCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Billdate.ToString("dd/MMM/yyyy") & "'  and flag in('CH')  group By RecIss,Flag,isnull(SavNo,'') "
        Str = Str + " Union All "
        ' Q lines are grouped per cheque number and remarks, with the detail text built as 'CHEQUE
        ' <remarks>-<chqno>'.
        Str = Str + " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CHEQUE' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
        Str = Str & " from collection C where refno=" & Val(PRefNo) & " and RecIssNo=" & Val(PBillNo) & " and yearcontrol='" & Replace(Trim(YCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Billdate.ToString("dd/MMM/yyyy") & "'  and flag in('Q')  group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
        Str = Str + " Union All "
        ' R and O lines are grouped per ChqNo and remarks. R rows get the 'CARD' prefix and O rows
        ' get an empty prefix, so an O line reads ' <remarks>-<chqno>'.
        Str = Str + " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CARD' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
        Str = Str & " from collection C where refno=" & Val(PRefNo) & " and RecIssNo=" & Val(PBillNo) & " and yearcontrol='" & Replace(Trim(YCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Billdate.ToString("dd/MMM/yyyy") & "'  and flag in('R','O')  group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
        ' SELECT INTO does not keep this order in the stored table, which is why each read below
        ' repeats 'Order by sno,Details'.
        Str = Str + " Order by sno,Details "


        If SKCREATE(Str, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
            Exit Sub
        End If

        Str = "Select * from SKColsPrint" + Trim(Node_ID) + Trim(ComputerID) + "  Order by sno,Details"
        ' The reads below name the work tables without a database, so they find them only if
        ' RepTranStr's database is the one named by RepTranDB. SqlDataAdapter.Fill opens and
        ' closes this connection itself.
        conSales = New SqlConnection
        conSales.ConnectionString = RepTranStr
        ' Both grids are hidden and this method does not show them again; they serve as row
        ' sources for the loops and the printing below.
        DataSalView.Visible = False
        DataColl.Visible = False

        CAdp = New SqlDataAdapter(Str, conSales)
        c1ds = New DataSet

        CAdp.Fill(c1ds, "SKOnlColView" + Trim(Node_ID) + Trim(ComputerID))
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
            .DataSource = c1ds.Tables("SKOnlColView" + Trim(Node_ID) + Trim(ComputerID))
            .Refresh()
            ' Column indexes follow the select list of SKColsPrint: Sno, Amounts, RecIss (hidden),
            ' Flags, Details.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            ' Scrolls to the last row.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1

        End With

        ' The same rows are loaded into a second DataSet so that MsfC gets its own table, separate
        ' from the one bound to DataColl.
        Str = "Select * from SKColsPrint" + Trim(Node_ID) + Trim(ComputerID) + "  Order by sno,Details"
        TRAdp = New SqlDataAdapter(Str, conSales)
        c5ds = New DataSet
        TRAdp.Fill(c5ds, "SKOnlColView0" + Trim(Node_ID) + Trim(ComputerID))
        With MsfC
            .DataSource = Nothing
            .DataSource = c5ds.Tables("SKOnlColView0" + Trim(Node_ID) + Trim(ComputerID))
            .Refresh()

        End With

        Dim SEstNo As String = ""
        ' UNION, unlike UNION ALL, drops duplicate SEstNo values found in both the item and the
        ' stone tables, and the result is sorted ascending.
        Str = "select SEstNo from " + CTable + " C where refno=" + "" & Val(PRefNo) & " and RecIssNo=" & Val(PBillNo) & " and yearcontrol='" & Replace(Trim(YCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Billdate.ToString("dd/MMM/yyyy") + "' and isnull(SEstNo,0)<>0 "
        Str = Str + " union "
        Str = Str + " select SEstNo from " + CTable + "Stone C where refno=" + "" & Val(PRefNo) & " and RecIssNo=" & Val(PBillNo) & " and yearcontrol='" & Replace(Trim(YCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Billdate.ToString("dd/MMM/yyyy") + "' and isnull(SEstNo,0)<>0 "
        Str = Str & " Order by SEstNo "
        Data1 = SKDATA(Str, TranCon)
        Do While Data1.Read
            ' Numbers whose Val is zero are skipped, and a comma goes before every number after
            ' the first; SEstNo values 12 and 15 give '12,15'.
            If Val(Trim(Data1("SEstNo") & "")) <> 0 Then
                If Trim(SEstNo) <> "" Then SEstNo += ","
                SEstNo &= Val(Trim(Data1("SEstNo") & ""))
            End If
        Loop
        Data1.Close()

        ' Builds SKSalsPrint1 from item rows (Sno 0) and, in the union below, stone rows (Sno 1).
        ' PrnHead, SR, Ex, Sal, Pur, PrnDiscount and RndOff start as constants so the later UPDATE
        ' has columns to fill; the cast sizes PrnHead to 100 characters. For RecIss 'R', StockType
        ' comes straight from ProCode. Otherwise it walks SubProduct, Product, ProductGroup,
        ' Stockgroup, StockType, and KaratName follows the same chain. PSWt is TagGrsWeight minus
        ' Weight.
        Str = "select isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo,isnull(PONO,'') PONO,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode))))) end) StockType,(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,0 Sno,Null StoneCalc,Null DiaStone,serno,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,DiamondTax,StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime"
        ' ValueAdd applies only to issue rows with nonzero Rate and NetWeight, which also keeps
        ' the divisions away from zero. Other rows get 0.
        Str = Str + ",cast((Case when RecIss='I' and isnull(Rate,0)<>0 and isnull(NetWeight,0)<>0 then "
        Str = Str + "(case when isnull(Metal,'')='G' then "
        ' For Metal 'G' the result is a percentage over Rate. With Total 11000, MakCharge 500, HM
        ' 100, NetWeight 2 and Rate 5000: (11000-600)/2 = 5200, minus 5000 is 200, and
        ' 200/5000*100 gives 4.00.
        Str = Str + "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))/isnull(Rate,0))*100 "
        Str = Str + " else "
        ' For any other metal the same per-weight excess is kept as an amount, so the example
        ' above gives 200.00.
        Str = Str + "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))) "
        Str = Str + " end)  else 0 end) as decimal(15,2))"
        Str = Str + " ValueAdd "
        Str = Str + ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Salutation,"
        ' The name is prefixed with the salutation and a dot, or with 'Mr/Ms.' when there is no
        ' salutation.
        Str = Str + "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PartyName,"
        Str = Str + "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) DoorNo,"
        ' Add1 is rebuilt as the whole address line. Each non-empty part among DoorNo, Add1, Add2,
        ' Add3 and Area is followed by a comma, while the raw Add2, Add3 and Area columns are
        ' still returned separately.
        Str = Str + "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add1,"
        Str = Str + "(Select Top 1 Add2 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add2,"
        Str = Str + "(Select Top 1 Add3 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add3,"
        Str = Str + "(Select Top 1 Area from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Area,"
        ' City carries the pin code as ' - <pin>' only when a pin code exists.
        Str = Str + "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) City,"
        Str = Str + "(Select Top 1 PinCode from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PinCode,"
        ' Gives 'GSTIN : g | PAN : p' when both exist, 'GSTIN : g' or 'PAN : p' when only one
        ' exists, and an empty string when neither does.
        Str = Str + "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) GstNos,"
        Str = Str + "(Select Top 1 PanNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PanNo,"
        Str = Str + "(Select Top 1 Phone from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Phone,"
        Str = Str + "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Cell, "
        ' An OTHERSTATE row puts its whole Tax in IGST and leaves CGST and SGST null. Any other
        ' tax type splits Tax in half, so Tax 300 gives CGST 150 and SGST 150 with IGST null.
        ' TcsPer and Tcs are fixed zeros.
        Str = Str + "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
        Str = Str + " into " & RepTranDB & ".Dbo.SKSalsPrint1" & Trim(Node_ID) & Trim(ComputerID) & " from " + CTable + " C where refno=" & Val(PRefNo) & " and RecIssNo=" & Val(PBillNo) & " and yearcontrol='" & Replace(Trim(YCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Billdate.ToString("dd/MMM/yyyy") + "'"
        Str = Str + " union all "
        ' UNION ALL matches columns by position, not by name, so this select list must stay in the
        ' same order as the item part. For that reason, for example, '0 ValueAdd' sits just before
        ' Salutation here. MetalName uses DiaStone when it is set, the lookups use StoneSubcode,
        ' DiaStnWtCt becomes DiaWtCt, GrsWeight becomes StnWt, and the stone taxes are zero.
        Str = Str + " select isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo,isnull(PONO,'') PONO,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=isnull(C.DiaStone,C.Metal)) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubcode))))) end) StockType,(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,1 Sno,StoneCalc,DiaStone,serno,(case when reciss='R'  and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaStnWtCt DiaWtCt,GrsWeight StnWt,DiamondAmt,StoneAmt,0 DiamondTax,0 StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime,0 ValueAdd "
        Str = Str + ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Salutation,"
        Str = Str + "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PartyName,"
        Str = Str + "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) DoorNo,"
        Str = Str + "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add1,"
        Str = Str + "(Select Top 1 Add2 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add2,"
        Str = Str + "(Select Top 1 Add3 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add3,"
        Str = Str + "(Select Top 1 Area from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Area,"
        Str = Str + "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) City,"
        Str = Str + "(Select Top 1 PinCode from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PinCode,"
        Str = Str + "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) GstNos,"
        Str = Str + "(Select Top 1 PanNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PanNo,"
        Str = Str + "(Select Top 1 Phone from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Phone,"
        Str = Str + "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Cell, "
        Str = Str + "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
        Str = Str + " from " + CTable + "Stone C where refno=" & Val(PRefNo) & " and RecIssNo=" & Val(PBillNo) & " and yearcontrol='" & Replace(Trim(YCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Billdate.ToString("dd/MMM/yyyy") + "' "
        Str = Str & " Order by C.RecIss,StoneLine,Sno "

        If SKCREATE(Str, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
            Exit Sub
        End If


        ' For these company codes, issue rows are copied as they are and receipt rows are
        ' collapsed. The receipt rows are grouped on the bill and customer columns, with weights
        ' and amounts summed, Rate 0, SubCode 0 and Stoneline 999999999.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
            Str = "Select * into SKSalsPrint" + Trim(Node_ID) + Trim(ComputerID) + " from SKSalsPrint1" + Trim(Node_ID) + Trim(ComputerID) + " C  where isnull(reciss,'')<>'R' "
            Str = Str + " union all"
            Str = Str + " Select LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            Str = Str + "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,0 Sno,Null StoneCalc,DiaStone,serno,Null ItemName,"
            Str = Str + "Null HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
            Str = Str + "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
            Str = Str + "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
            Str = Str + "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            Str = Str + "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            Str = Str + ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
            Str = Str + " from SKSalsPrint1" + Trim(Node_ID) + Trim(ComputerID) + " C where isnull(reciss,'')='R' "
            Str = Str + " group by MetalName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            Str = Str + ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName"
            Str = Str & " Order by C.RecIss,StoneLine,Sno "
        Else
            ' For every other company the user chooses. Yes builds a summary from the issue rows
            ' only, so SKSalsPrint gets no 'R' rows and the receipt grid below stays empty. No
            ' keeps receipt rows as they are and groups the issue rows.
            If MsgBox("Summary", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.Dalrevia") = MsgBoxResult.Yes Then
                Str = " Select LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
                ' In the summary, ItemName is replaced by StockType and Stoneline is fixed, so the
                ' lines of one stock type, HSN code and Sno merge into one row.
                Str = Str + "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,StockType ItemName,"
                ' Rate is averaged over the merged rows, while the weights and amounts are summed.
                Str = Str + "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,Avg(Rate) Rate,"
                Str = Str + "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
                Str = Str + "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
                Str = Str + "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
                ' SubCode survives the grouping only when it is 1520. Every other code becomes 0,
                ' so those lines group together, and the same expression must appear again in the
                ' GROUP BY.
                Str = Str + "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end) SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
                Str = Str + ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
                Str = Str + " into SKSalsPrint" + Trim(Node_ID) + Trim(ComputerID) + " from SKSalsPrint1" + Trim(Node_ID) + Trim(ComputerID) + " C where isnull(reciss,'')<>'R' "
                Str = Str + " group by HSNCode,Sno,MetalName,StockType,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
                Str = Str + ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end)"
                Str = Str & " Order by C.RecIss,Sno "
            Else
                ' 'Select *' works in this union only because the grouped select below lists its
                ' columns in SKSalsPrint1's own order.
                Str = "Select * into SKSalsPrint" + Trim(Node_ID) + Trim(ComputerID) + " from SKSalsPrint1" + Trim(Node_ID) + Trim(ComputerID) + " C  where isnull(reciss,'')='R' "
                Str = Str + " union all"
                Str = Str + " Select LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
                ' Issue rows keep their ItemName and HSNCode in the grouping, so only lines with
                ' the same item, HSN code, Sno and bill details merge. Stoneline 999999999 and
                ' Rate 0 mark the merged rows.
                Str = Str + "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,ItemName,"
                Str = Str + "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
                Str = Str + "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
                Str = Str + "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
                Str = Str + "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
                Str = Str + "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
                Str = Str + ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
                Str = Str + " from SKSalsPrint1" + Trim(Node_ID) + Trim(ComputerID) + " C where isnull(reciss,'')<>'R' "
                Str = Str + " group by HSNCode,Sno,MetalName,ItemName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
                Str = Str + ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName"
                Str = Str & " Order by C.RecIss,StoneLine,Sno "
            End If
        End If

        ' This statement uses unqualified table names, so it runs on RepTranCon, where
        ' SKSalsPrint1 was created through its RepTranDB name.
        If SKCREATE(Str, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
            Exit Sub
        End If
        ' ItemName is added as a last sort key so rows that tie on RecIss, StoneLine and Sno keep
        ' a stable order.
        Str = "Select * from SKSalsPrint" + Trim(Node_ID) + Trim(ComputerID) + " C Order by C.RecIss,StoneLine,Sno,ItemName "

        SAdp = New SqlDataAdapter(Str, conSales)
        c2ds = New DataSet
        SAdp.Fill(c2ds, "SKOnlSalView" + Trim(Node_ID) + Trim(ComputerID))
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
            .DataSource = c2ds.Tables("SKOnlSalView" + Trim(Node_ID) + Trim(ComputerID))
            .Refresh()
            ' Only the first column gets a set width; the rest keep their default size.
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            Dim PBillRem As String = ""
            ' This loop and the later ones stop at RowCount - 2, leaving out the grid's last row.
            ' An SR row sets SR, EX, EXR and EXP set Exchange, and PUR and PU set Pur.
            For i = 0 To .Rows.Count - 2
                If UCase(Trim(.Rows(i).Cells("BillType").Value & "")) = "SR" Then
                    SR = True
                    If Trim(.Rows(i).Cells("Remarks").Value & "") <> "" Then
                        ' A remark is appended only when it differs from the one kept last.
                        ' Remarks A, A, B give 'SR.Ref : A, B', while A, B, A give 'SR.Ref : A, B,
                        ' A'.
                        If PBillRem <> Trim(.Rows(i).Cells("Remarks").Value & "") Then
                            PBillRem = Trim(.Rows(i).Cells("Remarks").Value & "")
                            If Trim(SRRef) <> "" Then SRRef += ", "
                            If Trim(SRRef) = "" Then SRRef = "SR.Ref : "
                            SRRef += PBillRem
                        End If
                    End If
                ElseIf UCase(Trim(.Rows(i).Cells("BillType").Value & "")) = "EX" Then
                    Exchange = True
                ElseIf UCase(Trim(.Rows(i).Cells("BillType").Value & "")) = "EXR" Then
                    Exchange = True
                ElseIf UCase(Trim(.Rows(i).Cells("BillType").Value & "")) = "EXP" Then
                    Exchange = True
                ElseIf UCase(Trim(.Rows(i).Cells("BillType").Value & "")) = "PUR" Then
                    Pur = True
                ElseIf UCase(Trim(.Rows(i).Cells("BillType").Value & "")) = "PU" Then
                    Pur = True
                End If
            Next
        End With

        ' MsfSales is bound to the same DataTable object as DataSalView, so both grids show the
        ' same rows.
        With MsfSales
            .DataSource = Nothing
            .DataSource = c2ds.Tables("SKOnlSalView" + Trim(Node_ID) + Trim(ComputerID))
            .Refresh()
        End With

        ' Str still holds the ordered SKSalsPrint read. A positive SerNo on its first row replaces
        ' the bill number taken from the file.
        Data1 = SKDATA(Str, RepTranCon)
        If Data1.Read = True Then
            If Val(Data1("SerNo") & "") > 0 Then PrnBillNo = Val(Data1("SerNo") & "")
        End If
        Data1.Close()

        ' MsfS gets only the issue rows and MsfP below gets only the 'R' rows. The row counts of
        ' these two grids later decide PrintSales and PrintPurchase.
        Str = "Select * from SKSalsPrint" + Trim(Node_ID) + Trim(ComputerID) + " C where isnull(RecIss,'')<>'R' Order by C.RecIss,StoneLine,Sno "
        PAdp = New SqlDataAdapter(Str, conSales)
        c3ds = New DataSet

        PAdp.Fill(c3ds, "SKOnlSalViewS" + Trim(Node_ID) + Trim(ComputerID))
        With MsfS
            .DataSource = Nothing
            .DataSource = c3ds.Tables("SKOnlSalViewS" + Trim(Node_ID) + Trim(ComputerID))
            .Refresh()
        End With

        Str = "Select * from SKSalsPrint" + Trim(Node_ID) + Trim(ComputerID) + " C where isnull(RecIss,'')='R' Order by C.RecIss,StoneLine,Sno "
        TAdp = New SqlDataAdapter(Str, conSales)
        c4ds = New DataSet
        TAdp.Fill(c4ds, "SKOnlSalViewP" + Trim(Node_ID) + Trim(ComputerID))
        With MsfP
            .DataSource = Nothing
            .DataSource = c4ds.Tables("SKOnlSalViewP" + Trim(Node_ID) + Trim(ComputerID))
            .Refresh()
        End With

        ' The print totals and weight sums start at zero for this bill.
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

        ' The heading stays INWARD unless the bill has at least one collection row flagged CR.
        PrintHead = "INWARD"
        Str = "select * from collection C where refno=" & Val(PRefNo) & " and RecIssNo=" & Val(PBillNo) & " and yearcontrol='" & Replace(Trim(YCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Billdate.ToString("dd/MMM/yyyy") & "' and flag in('CR') "
        Data1 = SKDATA(Str, TranCon)
        If Data1.Read = True Then
            PrintHead = "CREDIT SALES"
        End If
        Data1.Close()

        Str = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(PRefNo) & " and RecIssNo=" & Val(PBillNo) & " and yearcontrol='" & Replace(Trim(YCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Billdate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "
        Data1 = SKDATA(Str, TranCon)
        Do While Data1.Read = True
            If UCase(Trim(Data1("flags") & "")) = "LS" Then
                If UCase(Trim(Data1("RecIss") & "")) = "R" Then
                    PrnDiscount = Val(Data1("amounts") & "")
                Else
                    PrnDiscount = Val(Data1("amounts") & "") * -1
                End If
            ElseIf UCase(Trim(Data1("flags") & "")) = "RO" Then
                If UCase(Trim(Data1("RecIss") & "")) = "R" Then
                    PrnRndOff = Val(Data1("amounts") & "")
                Else
                    PrnRndOff = Val(Data1("amounts") & "") * -1
                End If
            End If
        Loop
        Data1.Close()

        Str = "select refno from " + CTable + " C where refno=" + "" & Val(PRefNo) & " and RecIssNo=" & Val(PBillNo) & " and yearcontrol='" & Replace(Trim(YCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Billdate.ToString("dd/MMM/yyyy") + "' "
        Str = Str & " and reciss='I' "
        Str = Str + " UNION ALL select refno from " + CTable + " C where refno=" + "" & Val(PRefNo) & " and RecIssNo=" & Val(PBillNo) & " and yearcontrol='" & Replace(Trim(YCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Billdate.ToString("dd/MMM/yyyy") + "' "
        Str = Str & " and reciss='I' "
        ' The bill-level sales and purchase totals start at zero before the printing block.
        TotSalesAmount = 0
        TotPurchaseAmount = 0
        ' LazerPrint was set True at the start of the method, so this block runs on every call
        ' that reaches this point.
        If LazerPrint = True Then
            StartLine = 0
            RollNo = 0
            PRollNo = 0
            With DataSalView
                For i = StartLine To .RowCount - 2
                    ' BillRem takes the first non-empty BillRemarks, and later rows do not change
                    ' it.
                    If Trim(BillRem) = "" Then BillRem = Trim(.Rows(i).Cells("BillRemarks").Value & "")
                    ' Any issue row sets SALES and SalesP, and any receipt row sets PURCHASE and
                    ' PurchaseP; both can be true for one bill.
                    If UCase(Trim(.Rows(i).Cells("RecIss").Value & "")) <> "R" Then
                        SALES = True
                        SalesP = True
                    Else
                        PURCHASE = True
                        PurchaseP = True
                    End If
                Next
            End With
            StartLine = 0
            RollNo = 0
            PRollNo = 0
            ' Both rates start from the first row's GRate and SRate, formatted to two decimals.
            PrnGRate = Format(Val(DataSalView.Rows(0).Cells("GRate").Value & ""), "0.00")
            PrnSRate = Format(Val(DataSalView.Rows(0).Cells("SRate").Value & ""), "0.00")
            IGST = False
            With DataSalView
                ' This loop covers every row up to the last one. Any OTHERSTATE row sets IGST. A
                ' rate still at zero is filled from the Rate of the first issue row of metal 'G'
                ' or 'S'.
                For i = 0 To .Rows.Count - 1
                    If Trim(BillRem) = "" Then BillRem = Trim(.Rows(i).Cells("BillRemarks").Value & "")
                    If UCase(Trim(.Rows(i).Cells("TaxType").Value & "")) = "OTHERSTATE" Then IGST = True
                    If UCase(Trim(.Rows(i).Cells("Metal").Value & "")) = "G" And UCase(Trim(.Rows(i).Cells("RecIss").Value & "")) = "I" Then
                        If Val(PrnGRate) = 0 Then PrnGRate = Format(Val(DataSalView.Rows(i).Cells("Rate").Value & ""), "0.00")
                    ElseIf UCase(Trim(.Rows(i).Cells("Metal").Value & "")) = "S" And UCase(Trim(.Rows(i).Cells("RecIss").Value & "")) = "I" Then
                        If Val(PrnSRate) = 0 Then PrnSRate = Format(Val(DataSalView.Rows(i).Cells("Rate").Value & ""), "0.00")
                    End If
                Next

            End With
            ' The UPDATE has no WHERE clause, so every row of SKSalsPrint carries the heading, the
            ' SR, Pur, Ex and Sal flags as 1 or 0, the discount and the round-off.
            If SKCREATE("UpDate SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " Set PrnHead='" + PrintHead + "',SR=" & IIf(SR = True, 1, 0) & ",Pur=" & IIf(Pur = True, 1, 0) & ",Ex=" & IIf(Exchange = True, 1, 0) & ",Sal=" & IIf(SALES = True, 1, 0) & ",PrnDiscount=" & PrnDiscount & ",RndOff=" & PrnRndOff, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
                Exit Sub
            End If
            ' At least ten sets of ColPr columns are added, one set per collection line, and more
            ' when the bill has more lines. SKSalsPrint is created fresh by SELECT INTO on each
            ' run, so these columns do not exist yet and the ALTER can add them.
            For i = 1 To Math.Max(10, MsfC.RowCount - 1)
                ' Each pass adds one numbered set of columns; for example, i = 3 adds
                ' ColPr3RecIss, ColPr3Details and ColPr3Amt. With 13 rows in MsfC, RowCount - 1
                ' gives 12 sets, one for each collection line that the loop below reads.
                If SKCREATE("Alter Table SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " Add ColPr" & i & "RecIss Varchar(20),ColPr" & i & "Details Text,ColPr" & i & "Amt Decimal(15,2)", RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
                    Exit Sub
                End If
            Next
            With MsfC
                ' Collection row i is written into column set i + 1, so the first payment line
                ' fills ColPr1.
                For i = 0 To .RowCount - 2
                    Ar(0) = ""
                    Ar(1) = ""
                    Ar(2) = ""
                    Ar(3) = ""
                    Ar(4) = ""
                    Ar(5) = ""
                    Str = Trim(.Item(0, 0).Value & "")
                    Ar(6) = Trim(.Item("Details", i).Value & "")
                    ' Receipt lines are negated, so an R line of 500 is stored as -500.00, and
                    ' CASH on a receipt is relabelled TO PAY.
                    If UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                        If UCase(Trim(Ar(6))) = "CASH" Then
                            Ar(6) = "TO PAY"
                            Ar(7) = Format(Val(Trim(.Item("Amounts", i).Value & "")) * -1, "0.00")
                        Else
                            Ar(7) = Format(Val(Trim(.Item("Amounts", i).Value & "")) * -1, "0.00")
                        End If
                    Else
                        ' On issue lines, CASH is relabelled CASH RECEIVED and the amount keeps
                        ' its sign.
                        If UCase(Trim(Ar(6))) = "CASH" Then Ar(6) = "CASH RECEIVED"
                        Ar(7) = Trim(.Item("Amounts", i).Value & "")
                    End If
                    ' Without a WHERE clause, every item row receives every payment line. Quotes
                    ' are doubled so that details containing an apostrophe stay valid SQL text.
                    If SKCREATE("UpDate SKSalsPrint" & Trim(Node_ID) & Trim(ComputerID) & " Set ColPr" & i + 1 & "RecIss='" & Replace(Trim(.Item("RecIss", i).Value & ""), "'", "''") & "',ColPr" & i + 1 & "Details='" & Replace(Trim(Ar(6)), "'", "''") & "',ColPr" & i + 1 & "Amt=" & Format(Val(Ar(7)), "0.00") & "", RepTranCon) = False Then
                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
                        Exit Sub
                    End If
                Next
            End With
            ' The company code picks the print path. The first list goes to RecPrint1, and because
            ' that test comes first, codes that also appear in the second list take it too.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                Call RecPrint1()
            ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
                Dim Copys As Integer = 1
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then Copys = 2
                Copys = Val(InputBox("Enter The Copys", "S.Solsatro", Copys))
                If Copys <= 0 Then Copys = 1
                ' Cancelling the printer dialog ends the method without printing, after the work
                ' tables have already been built and updated.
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

                ' A grid counts as having content only with more than one row, which matches the
                ' loops above that leave out the last row.
                If MsfS.Rows.Count > 1 Then PrintSales = True
                If MsfP.Rows.Count > 1 Then PrintPurchase = True
                If MsfC.Rows.Count > 1 Then PrintCollection = True
                PrintSalesAmount = False

                ' Within this path, these codes print through SKSalPrint and all others through
                ' SKPrint2, each on the printer and copy count chosen above.
                If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                    SKSalPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKSalPrint.PrinterSettings.Copies = Copys
                    SKSalPrint.Print()
                Else
                    SKPrint2.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKPrint2.PrinterSettings.Copies = Copys
                    SKPrint2.Print()
                End If
            Else
                ' When MultyPrint is False, the user picks a printer and one copy is printed. When
                ' it is True, SKPrint prints at once with whatever printer settings it already
                ' has.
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
