' Builds and prints one outward voucher from keys left in a text file in the working folder. The
' voucher's collection lines go into one per-workstation scratch table, and its item and stone
' lines into another. A third table is derived from the item table, either in detail or
' summarized. The steps run in a fixed order: each table is filled before the grids bound to it
' are loaded, and those grids then supply the header flags, the rates and the collection columns
' that are written back into the print table. Finally the table goes to one of several print
' documents, or to RecPrint1, chosen by company code; any failed SQL step shows a message and
' stops the procedure.
Imports System.Data.SqlClient
Partial Public Class FrmStockOutWardReport
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each step depends on the one before it. The key file sets the Prn* header values, the
    ''' scratch tables feed the grids, and the grids set the shared flags (SR, Pur, Exchange, SALES,
    ''' PURCHASE, IGST) and the rates that the print routines read afterward.
    ''' </summary>
    Private Sub RecPrint()
        Dim billDte As Date
        Dim PSAmt As Double

        ' Clears the flags and text shared with the print routines so nothing from the previous
        ' voucher carries over. LazerPrint is set back to True a few lines down, so the print
        ' block near the end always runs.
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
        LazerPrint = True
        Dim SqlStr As String
        Dim cn As SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim xprint As Integer
        Dim DtRe As SqlDataReader
        Dim Fld1 As String
        Dim RefNo, BillNo As Double
        Dim BillType As String
        Dim Chkstr() As String
        ' Holds eleven slots (0 to 10). The collection loop uses slots 0 to 7: slot 6 holds a
        ' line's text and slot 7 its amount.
        Chkstr = New String(10) {}
        PSAmt = 0
        ' Opens the key file as file number 1 for reading. FileClose(1) below must release that
        ' number before any other code opens file 1 again.
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        xprint = 0
        Dim Recno As String = ""
        SALES = False
        PURCHASE = False

        ' Only the first five lines are used, and they are read by position: ref no, bill no, bill
        ' type, year control, date. Any extra lines are read and ignored. A missing line leaves
        ' its variable at its default, and a value that cannot be converted raises an error on
        ' assignment.
        While Not EOF(1)
            xprint = xprint + 1
            conset.ap = LineInput(1)
            If xprint = 1 Then
                ' Keeps the text after the first colon. For "RefNo:125", InStr returns 6 and Mid
                ' starts at 7, giving "125". With no colon, InStr returns 0 and the whole line is
                ' kept.
                RefNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                PrnRefNo = RefNo
            ElseIf xprint = 2 Then
                BillNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                PrnBillNo = BillNo
            ElseIf xprint = 3 Then
                BillType = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                PrnBillType = BillType
            ElseIf xprint = 4 Then
                Recno = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                PrnYearControl = Recno
            ElseIf xprint = 5 Then
                ' The date text is turned into a DateTime and then formatted as dd/MMM/yyyy. Every
                ' query below matches rdate against that same text.
                Dim Jour As DateTime = (Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
                billDte = Jour.ToString("dd/MMM/yyyy")
                PrnBillDate = Jour.ToString("dd/MMM/yyyy")
            End If
        End While
        FileClose(1)
        ' Doubles any single quote, because Recno is placed inside the yearcontrol='...' literal
        ' in every query that follows.
        Recno = Replace(Recno, "'", "''")

        ' Table name for the item lines. Appending "Stone" gives the name of the matching
        ' stone-line table.
        Fld1 = " OutWardTrans"
        ' Each scratch table name ends with Node_ID and ComputerID, so each workstation gets its
        ' own set. SELECT INTO cannot create a table whose name already exists, which is why these
        ' names are handed to SKCLEAR first.
        SKCLEAR("SKSalsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID), RepTranCon)
        SKCLEAR("SKSalsPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID), RepTranCon)
        SKCLEAR("SKColsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID), RepTranCon)


        ' First of four branches over the collection table. Sno sets the print order: CH 0, R 1, Q
        ' 2, O 3, other flags 998, C 999, CR 1000. This branch makes one row per RecIss and flag,
        ' using the flag's description from the Flag table. It leaves out CH, R, O and Q, which
        ' have their own branches, and it also leaves out LS and RO, which are read further down
        ' as discount and round-off.
        SqlStr = ("select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details") & " into " & RepTranDB & ".Dbo.SKColsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(Recno) & "' and isnull(de,'')<>'Y' and rdate='" & billDte.ToString("dd/MMM/yyyy") & "' " & " and flag not in('RO','S','T','LS','P','SA','SR','CH','R','O','Q') " & " group By RecIss,Flag " & " "
        SqlStr = SqlStr & " Union All "
        ' CH rows are split further by SavNo, and SavNo is added to the description after a dash.
        SqlStr = SqlStr & " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) + '-' + isnull(SavNo,'')  COLLATE Latin1_General_CI_AI Details "
        SqlStr = SqlStr & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(Recno) & "' and isnull(de,'')<>'Y' and rdate='" & billDte.ToString("dd/MMM/yyyy") & "' " & " and flag in('CH') " & " group By RecIss,Flag,isnull(SavNo,'') "
        SqlStr = SqlStr & " Union All "
        ' Q rows are grouped by cheque number and remarks and are shown as "CHEQUE remarks-chqno".
        SqlStr = SqlStr & " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CHEQUE' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
        SqlStr = SqlStr & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(Recno) & "' and isnull(de,'')<>'Y' and rdate='" & billDte.ToString("dd/MMM/yyyy") & "' " & " and flag in('Q') " & " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
        SqlStr = SqlStr & " Union All "
        ' R and O rows are grouped by ChqNo and remarks. R rows get the "CARD" prefix; O rows get
        ' no prefix, only the remarks and the number.
        SqlStr = SqlStr & " select (case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CARD' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
        SqlStr = SqlStr & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(Recno) & "' and isnull(de,'')<>'Y' and rdate='" & billDte.ToString("dd/MMM/yyyy") & "' " & " and flag in('R','O') " & " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
        ' For example, a card line of 2000 (Sno 1) and a cash line of 5000 (Sno 999) are listed
        ' card first and cash after. Lines with the same Sno are ordered by their description.
        SqlStr = SqlStr & " Order by sno,Details "


        ' The query runs on TranCon but creates the table inside RepTranDB. That is why the reads
        ' below use RepTranStr and the bare table name.
        If SKCREATE(SqlStr, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
            Exit Sub
        End If
        ' The connection is never opened here. SqlDataAdapter.Fill opens a closed connection
        ' itself and closes it again when it is done.
        SqlStr = "Select * from SKColsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & "  Order by sno,Details"
        cn = New SqlConnection
        cn.ConnectionString = RepTranStr

        ' The grids stay hidden while their data source and styles are replaced.
        DataSalView.Visible = False
        DataColl.Visible = False
        da = New SqlDataAdapter(SqlStr, cn)
        ds = New DataSet
        da.Fill(ds, "SKOnlColView" & Trim(conset.Node_ID) & Trim(conset.ComputerID))
        With DataColl.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataColl.DefaultCellStyle
            .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataColl
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = ds.Tables("SKOnlColView" & Trim(conset.Node_ID) & Trim(conset.ComputerID))
            .Refresh()

            ' Column positions follow the select list: 0 is Sno, 1 is Amounts, 2 is RecIss
            ' (hidden) and 3 is Flags. Details keeps its default width.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            ' Scrolls the grid so its last row is in view.
            .FirstDisplayedScrollingRowIndex = (.RowCount - 1)
        End With
        SqlStr = "Select * from SKColsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & "  Order by sno,Details"
        Dim da1 As SqlDataAdapter
        da1 = New SqlDataAdapter(SqlStr, cn)
        Dim ds1 As DataSet
        ds1 = New DataSet
        da1.Fill(ds1, "SKOnlColView0" & Trim(conset.Node_ID) & Trim(conset.ComputerID))
        ' A second copy of the collection rows. Its rows are turned into the ColPr columns and
        ' decide PrintCollection further down.
        With MsfC
            .DataSource = Nothing
            .DataSource = ds1.Tables("SKOnlColView0" & Trim(conset.Node_ID) & Trim(conset.ComputerID))
            .Refresh()
        End With
        Dim CRSALESEST As String = ""

        ' UNION removes duplicates, so an estimate number that appears in both the item and the
        ' stone tables is listed only once.
        SqlStr = "select SEstNo from " & Fld1 & " C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(Recno) & "' and isnull(de,'')<>'Y' and rdate='" & billDte.ToString("dd/MMM/yyyy") & "' and isnull(SEstNo,0)<>0 "
        SqlStr = SqlStr & " union "
        SqlStr = SqlStr & " select SEstNo from " & Fld1 & "Stone C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(Recno) & "' and isnull(de,'')<>'Y' and rdate='" & billDte.ToString("dd/MMM/yyyy") & "' and isnull(SEstNo,0)<>0 "
        SqlStr = SqlStr & " Order by SEstNo "

        DtRe = SKDATA(SqlStr, TranCon)
        While DtRe.Read
            ' Builds a comma list of the non-zero numbers in ascending order. For estimates 12 and
            ' 15 the list is "12,15".
            If Val(Trim(DtRe("SEstNo") & "")) <> 0 Then
                If Trim(CRSALESEST) <> "" Then
                    CRSALESEST = CRSALESEST & ","
                End If
                CRSALESEST = CRSALESEST & Val(Trim(DtRe("SEstNo") & ""))
            End If
        End While
        DtRe.Close()


        ' Builds SKSalsPrint1 from item lines (Sno 0) and stone lines (Sno 1). PrnHead, SR, Ex,
        ' Sal, Pur, PrnDiscount and RndOff start as blank or zero and are updated later; PrnHead
        ' is cast to varchar(100) so the heading text fits. For R rows, StockType comes straight
        ' from ProCode. For other rows it is found by following SubProduct, Product, ProductGroup,
        ' StockGroup and then StockType; KaratName follows the same chain to Karat. PSWt is
        ' TagGrsWeight minus Weight.
        SqlStr = "select isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo,isnull(PONO,'') PONO,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode))))) end) StockType,(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,0 Sno,Null StoneCalc,Null DiaStone,serno,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,DiamondTax,StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime"
        SqlStr = SqlStr & ",cast((Case when RecIss='I' and isnull(Rate,0)<>0 and isnull(NetWeight,0)<>0 then "
        SqlStr = SqlStr & "(case when isnull(Metal,'')='G' then "
        ' For metal 'G' the result is a percentage. For example, Total 66000, MakCharge 3000, HM
        ' 0, NetWeight 10 and Rate 6000 give (63000/10 − 6000)/6000×100 = 5.00. Other metals stop
        ' before dividing by Rate, which gives 300 for the same numbers.
        SqlStr = SqlStr & "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))/isnull(Rate,0))*100 "
        SqlStr = SqlStr & " else "
        SqlStr = SqlStr & "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))) "
        SqlStr = SqlStr & " end)  else 0 end) as decimal(15,2))"
        SqlStr = SqlStr & " ValueAdd "
        ' Every customer field is looked up separately through TCusCode, using TOP 1 rows of the
        ' Customer table.
        SqlStr = SqlStr & ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Salutation,"
        ' Uses the salutation followed by a dot before the name, or "Mr/Ms." when no salutation is
        ' stored.
        SqlStr = SqlStr & "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PartyName,"
        SqlStr = SqlStr & "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) DoorNo,"
        ' Despite its name, Add1 holds the full address: door number, the three address lines and
        ' the area, each included only when it is not blank and each followed by a comma.
        SqlStr = SqlStr & "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add1,"
        SqlStr = SqlStr & "(Select Top 1 Add2 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add2,"
        SqlStr = SqlStr & "(Select Top 1 Add3 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add3,"
        SqlStr = SqlStr & "(Select Top 1 Area from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Area,"
        SqlStr = SqlStr & "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) City,"
        SqlStr = SqlStr & "(Select Top 1 PinCode from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PinCode,"
        ' With a GST number this gives "GSTIN : x | PAN : y", where the PAN part is added only if
        ' a PAN exists. Without a GST number it gives "PAN : y", or an empty string when there is
        ' no PAN either.
        SqlStr = SqlStr & "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) GstNos,"
        SqlStr = SqlStr & "(Select Top 1 PanNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PanNo,"
        SqlStr = SqlStr & "(Select Top 1 Phone from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Phone,"
        SqlStr = SqlStr & "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Cell, "
        ' OTHERSTATE rows carry the whole tax as IGST. All other rows split it in half: a tax of
        ' 300 gives CGST 150 and SGST 150, and IGST is left null.
        SqlStr = SqlStr & "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
        ' The INTO clause belongs to the first branch of the union and names the table for the
        ' whole statement.
        SqlStr = SqlStr & " into " & RepTranDB & ".Dbo.SKSalsPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " from " & Fld1 & " C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(Recno) & "' and isnull(de,'')<>'Y' and rdate='" & billDte.ToString("dd/MMM/yyyy") & "'"

        SqlStr = SqlStr & " union all "

        ' The stone branch has to list the same columns in the same order as the item branch,
        ' because UNION ALL matches columns by position. It takes the metal from DiaStone when
        ' that is set, otherwise from Metal, and looks up names through StoneSubCode. DiaStnWtCt
        ' and GrsWeight are renamed to DiaWtCt and StnWt, and the stone taxes and ValueAdd are
        ' fixed at 0.
        SqlStr = SqlStr & " select isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo,isnull(PONO,'') PONO,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=isnull(C.DiaStone,C.Metal)) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubcode))))) end) StockType,(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,1 Sno,StoneCalc,DiaStone,serno,(case when reciss='R'  and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaStnWtCt DiaWtCt,GrsWeight StnWt,DiamondAmt,StoneAmt,0 DiamondTax,0 StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime,0 ValueAdd "

        SqlStr = SqlStr & ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Salutation,"
        SqlStr = SqlStr & "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PartyName,"
        SqlStr = SqlStr & "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) DoorNo,"
        SqlStr = SqlStr & "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add1,"
        SqlStr = SqlStr & "(Select Top 1 Add2 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add2,"
        SqlStr = SqlStr & "(Select Top 1 Add3 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add3,"
        SqlStr = SqlStr & "(Select Top 1 Area from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Area,"
        SqlStr = SqlStr & "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) City,"
        SqlStr = SqlStr & "(Select Top 1 PinCode from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PinCode,"
        SqlStr = SqlStr & "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) GstNos,"
        SqlStr = SqlStr & "(Select Top 1 PanNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PanNo,"
        SqlStr = SqlStr & "(Select Top 1 Phone from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Phone,"
        SqlStr = SqlStr & "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Cell, "
        SqlStr = SqlStr & "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"

        SqlStr = SqlStr & " from " & Fld1 & "Stone C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(Recno) & "' and isnull(de,'')<>'Y' and rdate='" & billDte.ToString("dd/MMM/yyyy") & "' "

        ' Orders rows by RecIss and line, with Sno 0 placing each item line before its stone lines
        ' (Sno 1).
        SqlStr = SqlStr & " Order by C.RecIss,StoneLine,Sno "


        If SKCREATE(SqlStr, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
            Exit Sub
        End If
        ' For these company codes, rows that are not R are copied unchanged. R rows are added up
        ' into one row per group, with Stoneline set to 999999999 and Rate, SubCode and the item
        ' text cleared.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
            SqlStr = "Select * into SKSalsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " from SKSalsPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " C  where isnull(reciss,'')<>'R' "
            SqlStr = SqlStr & " union all"
            ' Every branch must produce the same column list as SKSalsPrint1. Any column not in
            ' the GROUP BY is either summed, set to a constant, or taken with MAX (UpTime).
            SqlStr = SqlStr & " Select LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            SqlStr = SqlStr & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,0 Sno,Null StoneCalc,DiaStone,serno,Null ItemName,"
            SqlStr = SqlStr & "Null HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
            SqlStr = SqlStr & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
            SqlStr = SqlStr & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
            SqlStr = SqlStr & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            SqlStr = SqlStr & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            SqlStr = SqlStr & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
            SqlStr = SqlStr & " from SKSalsPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " C where isnull(reciss,'')='R' "
            SqlStr = SqlStr & " group by MetalName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            SqlStr = SqlStr & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName"
            SqlStr = SqlStr & " Order by C.RecIss,StoneLine,Sno "
        Else
            ' The other companies are asked a Yes/No question. Yes keeps only the rows that are
            ' not R, summarized. No keeps R rows in detail and summarizes the rest.
            If MsgBox("Summary", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.Dalrevia") = MsgBoxResult.Yes Then
                SqlStr = " Select LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
                ' In the summary, each stock type becomes one line: StockType is shown as
                ' ItemName, and rows are grouped by HSN code and Sno.
                SqlStr = SqlStr & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,StockType ItemName,"
                SqlStr = SqlStr & "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,Avg(Rate) Rate,"
                SqlStr = SqlStr & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
                SqlStr = SqlStr & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
                SqlStr = SqlStr & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
                ' The summary averages Rate over each group. SubCode is kept only when it is 1520
                ' and is set to 0 otherwise, and the same expression has to appear in the GROUP
                ' BY.
                SqlStr = SqlStr & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end) SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
                SqlStr = SqlStr & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
                SqlStr = SqlStr & " into SKSalsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " from SKSalsPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " C where isnull(reciss,'')<>'R' "
                SqlStr = SqlStr & " group by HSNCode,Sno,MetalName,StockType,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
                SqlStr = SqlStr & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end)"
                SqlStr = SqlStr & " Order by C.RecIss,Sno "
            Else
                ' In the detailed choice, R rows are copied unchanged. The other rows are grouped
                ' by ItemName, HSN code and Sno, and their Rate is set to 0.
                SqlStr = "Select * into SKSalsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " from SKSalsPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " C  where isnull(reciss,'')='R' "
                SqlStr = SqlStr & " union all"
                SqlStr = SqlStr & " Select LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
                SqlStr = SqlStr & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,ItemName,"
                SqlStr = SqlStr & "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
                SqlStr = SqlStr & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
                SqlStr = SqlStr & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
                SqlStr = SqlStr & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
                SqlStr = SqlStr & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
                SqlStr = SqlStr & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
                SqlStr = SqlStr & " from SKSalsPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " C where isnull(reciss,'')<>'R' "
                SqlStr = SqlStr & " group by HSNCode,Sno,MetalName,ItemName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
                SqlStr = SqlStr & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName"
                SqlStr = SqlStr & " Order by C.RecIss,StoneLine,Sno "
            End If



        End If

        ' All three choices create the bare SKSalsPrint name, so this statement runs on
        ' RepTranCon, the report database.
        If SKCREATE(SqlStr, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
            Exit Sub
        End If
        ' ItemName is the last sort key, so rows that tie on RecIss, line and Sno always come out
        ' in the same order.
        SqlStr = "Select * from SKSalsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " C Order by C.RecIss,StoneLine,Sno,ItemName "

        da = New SqlDataAdapter(SqlStr, cn)
        ds = New DataSet
        da.Fill(ds, "SKOnlSalView" & Trim(conset.Node_ID) & Trim(conset.ComputerID))
        With DataSalView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataSalView.DefaultCellStyle
            .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataSalView
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = ds.Tables("SKOnlSalView" & Trim(conset.Node_ID) & Trim(conset.ComputerID))
            .Refresh()
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = (.RowCount - 1)
        End With

        'PRINT REPRINT REMARKS
        Dim PrnRemarks As String = ""

        ' Stops one row short of Rows.Count, so the final grid row is not read. Each remark is
        ' compared only with the one added just before it, so remarks "A", "A", "B" give "SR.Ref :
        ' A, B".
        For Cr = 0 To DataSalView.Rows.Count - 2
            If UCase(Trim(DataSalView.Item("BillType", Cr).Value & "")) = "SR" Then
                SR = True
                If Trim(DataSalView.Item("Remarks", Cr).Value & "") <> "" Then
                    If PrnRemarks <> Trim(DataSalView.Item("Remarks", Cr).Value & "") Then
                        PrnRemarks = Trim(DataSalView.Item("Remarks", Cr).Value & "")
                        If Trim(SRRef) <> "" Then
                            SRRef = SRRef & ", "
                        End If
                        If Trim(SRRef) = "" Then
                            SRRef = "SR.Ref : "
                        End If
                        SRRef = SRRef & PrnRemarks
                    End If
                End If
            ElseIf UCase(Trim(DataSalView.Item("BillType", Cr).Value & "")) = "EX" Then
                ' Any row with bill type EX, EXR or EXP sets the Exchange flag.
                Exchange = True
            ElseIf UCase(Trim(DataSalView.Item("BillType", Cr).Value & "")) = "EXR" Then
                Exchange = True
            ElseIf UCase(Trim(DataSalView.Item("BillType", Cr).Value & "")) = "EXP" Then
                Exchange = True
            ElseIf UCase(Trim(DataSalView.Item("BillType", Cr).Value & "")) = "PUR" Then
                ' Any row with bill type PUR or PU sets Pur.
                Pur = True
            ElseIf UCase(Trim(DataSalView.Item("BillType", Cr).Value & "")) = "PU" Then
                Pur = True
            End If

        Next


        ' Loads the same DataTable into a second grid.
        With MsfSales
            .DataSource = Nothing
            .DataSource = ds.Tables("SKOnlSalView" & Trim(conset.Node_ID) & Trim(conset.ComputerID))
            .Refresh()
        End With

        ' Reads the first row in the sorted order. If its SerNo is positive, it replaces the bill
        ' number taken from the key file.
        DtRe = SKDATA(SqlStr, RepTranCon)
        If DtRe.Read = True Then
            If Val(DtRe("SerNo") & "") > 0 Then
                PrnBillNo = Val(DtRe("SerNo") & "")
            End If
        End If
        DtRe.Close()

        ' MsfS holds only rows that are not R and MsfP only R rows. Their row counts later decide
        ' PrintSales and PrintPurchase.
        SqlStr = "Select * from " & "SKSalsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " C where isnull(RecIss,'')<>'R' Order by C.RecIss,StoneLine,Sno "
        Dim da2 As SqlDataAdapter
        da2 = New SqlDataAdapter(SqlStr, cn)
        Dim ds2 As DataSet
        ds2 = New DataSet
        da2.Fill(ds2, "SKOnlSalViewS" & Trim(conset.Node_ID) & Trim(conset.ComputerID))
        With MsfS
            .DataSource = Nothing
            .DataSource = ds2.Tables("SKOnlSalViewS" & Trim(conset.Node_ID) & Trim(conset.ComputerID))
            .Refresh()
        End With
        SqlStr = "Select * from " & "SKSalsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " C where isnull(RecIss,'')='R' Order by C.RecIss,StoneLine,Sno "
        Dim da3 As SqlDataAdapter
        da3 = New SqlDataAdapter(SqlStr, cn)
        Dim ds3 As DataSet
        ds3 = New DataSet
        da3.Fill(ds3, "SKOnlSalViewP" & Trim(conset.Node_ID) & Trim(conset.ComputerID))
        With MsfP
            .DataSource = Nothing
            .DataSource = ds3.Tables("SKOnlSalViewP" & Trim(conset.Node_ID) & Trim(conset.ComputerID))
            .Refresh()
        End With

        ' Clears the sales and receipt totals that the print routines add up as they print.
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
        ' The heading is "OUTWARD" unless the voucher has a collection row flagged CR, in which
        ' case it is "CREDIT SALES".
        PrintHead = "OUTWARD"
        SqlStr = "select * from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(Recno) & "' and isnull(de,'')<>'Y' and rdate='" & billDte.ToString("dd/MMM/yyyy") & "' and flag in('CR') "
        If GetRecord(SqlStr, TranCon) Then PrintHead = "CREDIT SALES"

        ' LS gives the discount and RO gives the round-off. Their sums are kept positive on the R
        ' side and negated on the other side.
        SqlStr = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(Recno) & "' and isnull(de,'')<>'Y' and rdate='" & billDte.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "

        DtRe = SKDATA(SqlStr, TranCon)
        While DtRe.Read = True
            ' Each row overwrites the value rather than adding to it. If LS rows exist on both
            ' sides, the one read last is kept.
            If UCase(Trim(DtRe("flags") & "")) = "LS" Then
                If UCase(Trim(DtRe("RecIss") & "")) = "R" Then
                    PrnDiscount = Val(DtRe("amounts") & "")
                Else
                    PrnDiscount = (Val(DtRe("amounts") & "") * -1)
                End If
            ElseIf UCase(Trim(DtRe("flags") & "")) = "RO" Then
                If UCase(Trim(DtRe("RecIss") & "")) = "R" Then
                    PrnRndOff = Val(DtRe("amounts") & "")
                Else
                    PrnRndOff = (Val(DtRe("amounts") & "") * -1)
                End If
            End If

        End While
        DtRe.Close()

        SqlStr = "select refno from " & Fld1 & " C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(Recno) & "' and isnull(de,'')<>'Y' and rdate='" & billDte.ToString("dd/MMM/yyyy") & "' "
        SqlStr = SqlStr & " and reciss='I' "
        SqlStr = SqlStr & " UNION ALL select refno from " & Fld1 & " C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(Recno) & "' and isnull(de,'')<>'Y' and rdate='" & billDte.ToString("dd/MMM/yyyy") & "' "
        SqlStr = SqlStr & " and reciss='I' "

        ' Both totals start at zero before the print routines run.
        TotSalesAmount = 0
        TotPurchaseAmount = 0

        If LazerPrint = True Then
            StartLine = 0
            RollNo = 0
            PRollNo = 0
            With DataSalView
                For Na = StartLine To .RowCount - 2
                    If Trim(BillRem) = "" Then
                        BillRem = Trim(DataSalView.Item("BillRemarks", Na).Value & "")
                    End If
                    If UCase(Trim(DataSalView.Item("RecIss", Na).Value & "")) <> "R" Then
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
            ' The rates come from the first row's GRate and SRate and are formatted with two
            ' decimals. The loop below fills in either one that is still zero.
            PrnGRate = Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")
            PrnSRate = Format(Val(DataSalView.Item("SRate", 0).Value & ""), "0.00")
            IGST = False

            With DataSalView
                For Na = 0 To .Rows.Count - 1
                    If Trim(BillRem) = "" Then
                        BillRem = Trim(DataSalView.Item("BillRemarks", Na).Value & "")
                    End If

                    If UCase(Trim(DataSalView.Item("TaxType", Na).Value & "")) = "OTHERSTATE" Then
                        IGST = True
                    End If
                    If UCase(Trim(DataSalView.Item("Metal", Na).Value & "")) = "G" And UCase(Trim(DataSalView.Item("RecIss", Na).Value & "")) = "I" Then
                        If Val(PrnGRate) = 0 Then
                            PrnGRate = Format(Val(DataSalView.Item("Rate", Na).Value & ""), "0.00")
                        End If
                    ElseIf UCase(Trim(DataSalView.Item("Metal", Na).Value & "")) = "S" And UCase(Trim(DataSalView.Item("RecIss", Na).Value & "")) = "I" Then
                        If Val(PrnSRate) = 0 Then
                            PrnSRate = Format(Val(DataSalView.Item("Rate", Na).Value & ""), "0.00")
                        End If
                    End If

                Next

            End With


            ' This UPDATE has no WHERE clause, so every print row gets the same heading, the 1/0
            ' flags, the discount and the round-off.
            If SKCREATE("UpDate SKSalsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " Set PrnHead='" & PrintHead & "',SR=" & IIf(SR = True, 1, 0) & ",Pur=" & IIf(Pur = True, 1, 0) & ",Ex=" & IIf(Exchange = True, 1, 0) & ",Sal=" & IIf(SALES = True, 1, 0) & ",PrnDiscount=" & PrnDiscount & ",RndOff=" & PrnRndOff, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
                Exit Sub
            End If

            ' Line n of the collection grid is written into set n below, so at least ten sets
            ' are added, and more when the voucher has more collection lines.
            For X = 1 To Math.Max(10, MsfC.RowCount - 1)
                ' Each pass adds one numbered set of three columns: ColPrNRecIss, ColPrNDetails
                ' and ColPrNAmt. If any ALTER fails, the procedure stops before printing.
                If SKCREATE("Alter Table SKSalsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " Add ColPr" & X & "RecIss Varchar(20),ColPr" & X & "Details Text,ColPr" & X & "Amt Decimal(15,2)", RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
                    Exit Sub
                End If
            Next

            With MsfC
                ' Collection row n goes into set n+1. The UPDATE has no WHERE clause, so every
                ' print row carries every collection line.
                For Crn = 0 To .RowCount - 2
                    Chkstr(0) = ""
                    Chkstr(1) = ""
                    Chkstr(2) = ""
                    Chkstr(3) = ""
                    Chkstr(4) = ""
                    Chkstr(5) = ""
                    SqlStr = Trim(.Item(0, 0).Value & "")
                    Chkstr(6) = Trim(.Item("Details", Crn).Value & "")
                    ' Amounts on the R side are negated. The CASH line there is renamed "TO PAY",
                    ' so R cash of 500 becomes "TO PAY" and -500.00.
                    If UCase(Trim(.Item("RecIss", Crn).Value & "")) = "R" Then
                        If UCase(Trim(Chkstr(6))) = "CASH" Then
                            Chkstr(6) = "TO PAY"
                            Chkstr(7) = Format((Val(Trim(.Item("Amounts", Crn).Value & "")) * -1), "0.00")
                        Else
                            Chkstr(7) = Format((Val(Trim(.Item("Amounts", Crn).Value & "")) * -1), "0.00")
                        End If
                    Else
                        ' On the other side, the CASH line is renamed "CASH RECEIVED" and its
                        ' amount is kept as it is.
                        If UCase(Trim(Chkstr(6))) = "CASH" Then
                            Chkstr(6) = "CASH RECEIVED"
                        End If
                        Chkstr(7) = Trim(.Item("Amounts", Crn).Value & "")
                    End If

                    ' Quotes in the details text are doubled before the text is placed in the SQL
                    ' literal. The amount is written as a plain number formatted "0.00".
                    If SKCREATE("UpDate SKSalsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " Set ColPr" & Crn + 1 & "RecIss='" & Trim(.Item("RecIss", Crn).Value & "") & "',ColPr" & Crn + 1 & "Details='" & Replace(Trim(Chkstr(6)), "'", "''") & "',ColPr" & Crn + 1 & "Amt=" & Format(Val(Chkstr(7)), "0.00") & "", RepTranCon) = False Then
                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
                        Exit Sub
                    End If


                Next
            End With

            ' The first company list hands printing over to RecPrint1. Only codes that do not
            ' match it are tested against the longer list below.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                RecPrint1()
            ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
                ' The suggested number of copies is 1, or 2 for the two codes checked here.
                Dim ch As Integer = 1
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                    ch = 2
                End If

                ' Val returns 0 for a blank, cancelled or non-numeric entry, and the check below
                ' turns 0 or any negative number into 1.
                ch = Val(InputBox("Enter The Copys", "S.Solsatro", ch))
                If ch <= 0 Then
                    ch = 1
                End If
                ' Cancelling the printer dialog ends the procedure, but the scratch tables already
                ' built are left in place.
                If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                ' Resets the totals and section switches used by the print document before it
                ' starts.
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
                If MsfS.Rows.Count > 1 Then PrintSales = True
                If MsfP.Rows.Count > 1 Then PrintPurchase = True
                If MsfC.Rows.Count > 1 Then PrintCollection = True
                PrintSalesAmount = False

                ' This check uses conset.compcode, not compcode. These codes print through
                ' SKSalPrint and all others through SKPrint2, each with the chosen printer and
                ' number of copies.
                If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                    SKSalPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKSalPrint.PrinterSettings.Copies = ch
                    SKSalPrint.Print()
                Else
                    SKPrint2.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKPrint2.PrinterSettings.Copies = ch
                    SKPrint2.Print()
                End If
            Else
                ' When MultyPrint is True, the printer dialog is skipped and SKPrint prints with
                ' the printer and copy settings it already has.
                If MultyPrint = False Then
                    If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKPrint.PrinterSettings.Copies = 1
                End If
                SKPrint.Print()
            End If

        Else

        End If

    End Sub
End Class
