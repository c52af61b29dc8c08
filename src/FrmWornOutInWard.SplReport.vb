' Builds the special worn-out inward report shown in the Msf grid, in three stages that must run
' in order. A first query copies matching DPurchase rows into a scratch table for this
' workstation, filling in branch names, customer details, stock type, karat and the tax split by
' lookups into the main database. A second scratch table is then built from the first: in summary
' mode every line is grouped, otherwise receipt rows are kept one by one and other rows are
' grouped. The second table and a total row are then read into a DataSet and bound to the grid,
' which numbers the rows and highlights the total. Both scratch table names end with the node and
' computer identifiers, so each workstation works on its own copies.
Imports System.Security.Cryptography
Imports System.Management
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Management.Instrumentation
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports Excel = Microsoft.Office.Interop.Excel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Data.OleDb

Partial Public Class FrmWornOutInWard
    Inherits System.Windows.Forms.Form
#Region "CLASS VARIABLE"
#Region "Report"

    ''' <summary>
    ''' Rebuilds both scratch tables and rebinds the grid on every call, taking the date range,
    ''' check boxes, combos and text boxes on the form as filters; any failed create shows a message
    ''' and stops before the grid is touched.
    ''' </summary>
    Private Sub SplReport()
        Dim SSQL As String = ""
        ' DealerSeal joins the destination and source branch codes, e.g. TransBranch 3 and Branch
        ' 1 give 'BI3-1'. The Null and zero columns here and below are placeholders, so the later
        ' stages find every column they select from.
        SSQL = "select 'BI' + cast(TransBranch as varchar(50)) + '-' + cast(Branch as varchar(50)) DealerSeal,Null DiamondPcs,YearControl,RefNo,Branch,TransBranch"
        SSQL = SSQL & ",(Select Top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=C.Branch) FromBranch"
        SSQL = SSQL & ",(Select Top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=C.TransBranch) ToBranch"
        ' For receipts ('R') StockType is read with ProCode used directly as a StockTypeCode;
        ' other rows walk SubProduct, Product, ProductGroup, Stockgroup to StockType, and
        ' KaratName follows the same chain to Karat. ItemName is the stock type name for receipts
        ' whose BillType is not 'SR' and the sub-product name otherwise; the COLLATE gives both
        ' CASE branches one collation.
        SSQL = SSQL & ",isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo,isnull(PONO,'') PONO,(Select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & conset.MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,Null BillRemarks,RecIssNo,Null Amtbeforedisc,Null taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & conset.MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select top 1 StockType from " & conset.MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & conset.MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode))))) end) StockType,(Select Top 1 KaratName from " & conset.MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & conset.MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & conset.MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & conset.MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode)))))) KaratName,'' TagTypeName,Null PSWt,(Select Top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,0 Sno,Null StoneCalc,Null DiaStone,serno,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & conset.MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & conset.MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,Null TagId,Pieces,Weight,NetWeight,cast(Rate as decimal(15,2)) Rate,Amount,Tax,TotalAmt Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,DiamondTax,StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,Null OpenCloseSet,CusCode TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime"
        SSQL = SSQL & ",Null ValueAdd "
        SSQL = SSQL & ",(Select Top 1 Salutation from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) Salutation,"
        ' A blank salutation falls back to 'Mr/Ms.', so a customer with no salutation still gets a
        ' prefix before the name.
        SSQL = SSQL & "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) PartyName,"
        SSQL = SSQL & "(Select Top 1 DoorNo from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) DoorNo,"
        ' Add1 holds the whole address line: each non-blank part is followed by a comma and blank
        ' parts are dropped, e.g. DoorNo '12', Add1 'Main Rd', everything else blank gives '12,
        ' Main Rd,'.
        SSQL = SSQL & "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) Add1,"
        SSQL = SSQL & "(Select Top 1 Add2 from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) Add2,"
        SSQL = SSQL & "(Select Top 1 Add3 from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) Add3,"
        SSQL = SSQL & "(Select Top 1 Area from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) Area,"
        ' The pin code is added only when present, e.g. City 'X' and PinCode '123456' give 'X -
        ' 123456', and a blank pin leaves just 'X'.
        SSQL = SSQL & "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) City,"
        SSQL = SSQL & "(Select Top 1 PinCode from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) PinCode,"
        ' GstNos becomes a printable label: with a GST number it reads 'GSTIN : …' plus ' | PAN :
        ' …' if a PAN exists; without one it holds only the PAN label, or '' if neither is set.
        SSQL = SSQL & "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) GstNos,"
        SSQL = SSQL & "(Select Top 1 PanNo from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) PanNo,"
        SSQL = SSQL & "(Select Top 1 Phone from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) Phone,"
        ' Phone and cell are joined into one label, each part only when non-blank.
        SSQL = SSQL & "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & conset.MAINDB & ".Dbo.Customer where CusCode=C.CusCode) Cell, "
        ' Tax is split by TaxType: 'OTHERSTATE' puts all of it in IGST, any other type halves it
        ' into CGST and SGST. E.g. Tax 180 on a local row gives CGST 90, SGST 90 and a Null IGST.
        SSQL = SSQL & "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
        ' SELECT INTO creates the first scratch table inside RepTranDB. Rows flagged de='Y' are
        ' skipped, and RDate must fall between the two picker dates, inclusive, sent as
        ' dd/MMM/yyyy literals.
        SSQL = SSQL & " into " & conset.RepTranDB & ".Dbo.SKWOInPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " from DPurchase C where isnull(de,'')<>'Y' and rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' Special mode takes purchase-details rows whose BRecdRefNo is still zero; otherwise only
        ' worn-out inward rows are taken. Both require flag 'D'.
        If ChkSpecial.Checked = True Then
            SSQL = SSQL & " and isnull(Entrypoint,'') in('PURCHASE DETAILS') and flag='D' and isnull(BRecdRefNo,0)=0 "
        Else
            SSQL = SSQL & " and isnull(Entrypoint,'') in('WORNOUT INWARD') and flag='D' "
        End If

        ' Single quotes are doubled so the node id stays inside its string literal.
        If Trim(TxtNode_Id.Text) <> "" Then
            SSQL = SSQL & " and isnull(C.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
        End If

        ' The metal filter applies only when the combo text contains a backtick. The text after
        ' the backtick is matched as a quoted Metal value on Product, and sub-products marked
        ' Active 'N' are left out.
        If Trim(cboMetal.Text) <> "" And Not Trim(cboMetal.Text) = "ALL" Then
            If InStr(Trim(cboMetal.Text), "`") > 0 Then
                SSQL = SSQL & " and C.Subcode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N' and Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))"
            End If
        End If

        ' The code after the backtick goes through Val, so non-numeric text becomes 0 and selects
        ' stock group 0.
        If Trim(CboStockGroup.Text) <> "" Then
            If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                SSQL = SSQL & " and C.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
            End If
        End If

        ' Same pattern one level down: sub-products are restricted to products of the chosen
        ' product group.
        If Trim(CboProductGroup.Text) <> "" Then
            If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                SSQL = SSQL & " and C.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & ")) "
            End If
        End If


        ' If the text has no backtick, InStr returns 0 and Mid starts at 1, so Val reads the whole
        ' text. E.g. 'RING`25' filters ProCode 25, while a plain name gives Val 0 and the filter
        ' is skipped.
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                SSQL = SSQL & " and C.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
            End If
        End If

        ' Same backtick-and-Val rule as the product filter, applied to SubCode.
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                SSQL = SSQL & " and C.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            End If
        End If

        ' The branch combo filters on the destination branch (TransBranch); a missing TransBranch
        ' counts as 0 and never matches a positive code.
        If Trim(CboBranch.Text) <> "" Then
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                SSQL = SSQL & " and isnull(C.TransBranch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            End If
        End If

        ' The party code after the backtick is compared as text with CompCode, quotes doubled; an
        ' empty code adds no filter.
        If Trim(CmbParty.Text) <> "" Then
            If Not Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) = "" Then
                SSQL = SSQL & " and isnull(C.CompCode,'')='" & Replace(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)), "'", "''") & "' "
            End If
        End If

        ' The tag number must match TAGID exactly.
        If Trim(TxtTagNo.Text) <> "" Then
            SSQL = SSQL & " and isnull(C.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
        End If
        ' Sno is the constant 0 at this stage, so the order comes from RecIss and StoneLine.
        SSQL = SSQL & " Order by C.RecIss,StoneLine,Sno "

        ' SELECT INTO needs its target table to be absent, so the workstation's first scratch
        ' table is cleared before it is created again.
        conset.SKCLEAR("SKWOInPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & "", conset.RepTranCon)
        ' Runs on TranCon because DPurchase is not qualified with a database name and must resolve
        ' in the transaction database; the destination is qualified with RepTranDB.
        If conset.SKCREATE(SSQL, conset.TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
            Exit Sub
        End If

        ' The second table is created without a database prefix, so both branches below run their
        ' create on RepTranCon.
        conset.SKCLEAR("SKWOInPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & "", conset.RepTranCon)
        ' Summary mode: each line is grouped, and StockType stands in as ItemName, so all items of
        ' one stock type merge into one line.
        If ChkSummary.Checked = True Then
            SSQL = " Select DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            SSQL = SSQL & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,StockType ItemName,"
            ' Rate is averaged across the grouped rows instead of summed; the detail branch sets
            ' it to 0.
            SSQL = SSQL & "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,Avg(Rate) Rate,"
            SSQL = SSQL & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
            SSQL = SSQL & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
            SSQL = SSQL & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            ' SubCode survives only for one listed code; all others become 0, so rows that differ
            ' only by sub-product still merge.
            SSQL = SSQL & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end) SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            SSQL = SSQL & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST,Null DealerSeal,Null Sele"
            SSQL = SSQL & " into SKWOInPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " from SKWOInPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " C where  "
            ' Special mode drops receipt rows and keeps the rest; normal mode drops issue rows
            ' ('I').
            If ChkSpecial.Checked = True Then
                SSQL = SSQL & " isnull(RecIss,'')<>'R' "
            Else
                SSQL = SSQL & " isnull(RecIss,'')<>'I' "
            End If
            ' The SubCode CASE is repeated in the GROUP BY because it is selected without an
            ' aggregate.
            SSQL = SSQL & " group by DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,HSNCode,Sno,MetalName,StockType,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            SSQL = SSQL & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end)"
            SSQL = SSQL & " Order by C.RecIss,Sno "

            If conset.SKCREATE(SSQL, conset.RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                Exit Sub
            End If
        Else
            ' Detail mode: receipt rows are copied one per line, and the non-receipt rows in the
            ' UNION below are grouped per item name.
            SSQL = " Select DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,Amtbeforedisc Amtbeforedisc,taxbeforedisc taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            SSQL = SSQL & "PSWt PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,ItemName,"
            SSQL = SSQL & "HSNCode,Null TagId,Pieces Pieces,Weight Weight,NetWeight NetWeight,0 Rate,"
            SSQL = SSQL & "Amount Amount,Tax Tax,Total Total,DiaWtCt DiaWtCt,StnWt StnWt,DiamondAmt DiamondAmt,StoneAmt StoneAmt,"
            SSQL = SSQL & "DiamondTax DiamondTax,StoneTax StoneTax,Null BillType,Null Purity,Wastage Wastage,LessWeight LessWeight,MakCharge MakCharge,"
            SSQL = SSQL & "HM HM,Others Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            SSQL = SSQL & "Null OpenCloseSet,TCusCode,Null Remarks,Discount Discount,Metal,Null SalesMans,0 SubCode,UpTime UpTime,ValueAdd ValueAdd"
            ' Sele is 'Y' in special mode and '' otherwise; the summary branch leaves it Null.
            SSQL = SSQL & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,TCSPer TCSPer,TCS TCS,TaxPer,IGST IGST,CGST CGST,SGST SGST,DealerSeal,'" & IIf(ChkSpecial.Checked = True, "Y", "") & "' Sele"
            ' With UNION ALL, the INTO in the first SELECT creates the table from the combined
            ' result of both halves.
            SSQL = SSQL & " into SKWOInPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " from SKWOInPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " C  where isnull(reciss,'')='R' "
            SSQL = SSQL & " union all"
            SSQL = SSQL & " Select DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            SSQL = SSQL & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,ItemName,"
            SSQL = SSQL & "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
            SSQL = SSQL & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
            SSQL = SSQL & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
            SSQL = SSQL & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            SSQL = SSQL & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            SSQL = SSQL & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST,DealerSeal,'" & IIf(ChkSpecial.Checked = True, "Y", "") & "' Sele"
            SSQL = SSQL & " from SKWOInPrint1" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " C where isnull(reciss,'')<>'R' "
            ' DealerSeal is grouped here, so non-receipt rows from different branch pairs stay on
            ' separate lines.
            SSQL = SSQL & " group by DealerSeal,DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,HSNCode,Sno,MetalName,ItemName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            SSQL = SSQL & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName"
            ' StoneLine is the constant 999999999 in this table, so sorting by it does not reorder
            ' rows.
            SSQL = SSQL & " Order by C.RecIss,StoneLine,Sno "
            If conset.SKCREATE(SSQL, conset.RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                Exit Sub
            End If

        End If
        ' RepCon is not opened here: the adapter's Fill opens it and closes it again.
        Dim RepCon As SqlConnection
        Dim MyCommand As SqlClient.SqlDataAdapter
        Dim MyDataSet As DataSet
        RepCon = New SqlConnection
        RepCon.ConnectionString = conset.RepTranStr
        ' Sno is 0 on every row from the first stage, so Sno=0 selects every scratch row. Rno 0
        ' marks data rows, and the BRecd columns repeat the voucher's own year, ref no and issue
        ' number under other names.
        SSQL = "select 0 Sno,Convert(varchar,RDate,103) Dates,RecIssNo VoucherNo,FromBranch,ToBranch,isnull(ItemName,'') +  ' ' + isnull(TagTypeName,'') COLLATE SQL_Latin1_General_CP1_CI_AS Particulars,Pieces,Weight GrsWeight,NetWeight,LessWeight,StnWt,DiamondPcs DiaPcs,DiaWtCt DiaCt,cast(Rate as decimal(15,2)) Rate,Total,StoneAmt,DiamondAmt,Branch,TransBranch,RDate,YearControl,RecIssNo,RefNo,YearControl BRecdYearControl,RefNo BRecdRefNo,RDate LRDate,RecISsNo BRecdRecIssNo,0 Rno,Sele,DealerSeal from SKWOInPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " where Sno=0 "
        SSQL = SSQL & " Union all "
        ' A grand total row: Rno 999 with ORDER BY Rno first puts it after every data row. An
        ' aggregate without GROUP BY returns one row even when nothing matched, so the grid always
        ' ends with this row.
        SSQL = SSQL & " select Null Sno,Null Dates,Null VoucherNo,Null FromBranch,Null ToBranch,'TOTAL' Particulars,sum(Pieces) Pieces,sum(Weight) GrsWeight,sum(NetWeight) NetWeight,sum(LessWeight) LessWeight,sum(StnWt) StnWt,sum(DiamondPcs) DiaPcs,sum(DiaWtCt) DiaCt,Null Rate,sum(Total) Total,sum(StoneAmt) StoneAmt,sum(DiamondAmt) DiamondAmt,Null Branch,Null TransBranch,Null RDate,Null YearControl,Null RecIssNo,Null RefNo,Null BRecdYearControl,Null BRecdRefNo,Null LRDate,Null BRecdRecIssNo,999 Rno,Null Sele,Null DealerSeal from SKWOInPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID) & " where Sno=0 "
        SSQL = SSQL & " Order by Rno,RDate,RecIssNo"
        MyCommand = New SqlClient.SqlDataAdapter(SSQL, RepCon)
        MyDataSet = New DataSet
        ' The DataSet table name carries the node id; the grid binding below looks it up under the
        ' same name.
        MyCommand.Fill(MyDataSet, "SKInwardRepSpl" & conset.Node_ID)

        With Msf
            ' The source is cleared first so the grid drops the old binding before taking the new
            ' table.
            .DataSource = Nothing
            .DataSource = MyDataSet.Tables("SKInwardRepSpl" & conset.Node_ID)
            conset.StrToolTip.SetToolTip(Me.Msf, "F4 --> Excel Posting")
            ' These indexes count grid columns and depend on the column order of the select above;
            ' adding or moving a column shifts which ones are hidden.
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False

            ' Every column from index 17 to the end is hidden, including the branch, year and
            ' reference columns at the end of the select.
            For i As Integer = 17 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next

            ' Numbering skips row 0 and the last row (the total). E.g. 5 data rows give 7 grid
            ' rows, and rows 1 to 5 get 1 to 5 in column 0; with no data rows the loop does not
            ' run.
            For CNT As Integer = 1 To .Rows.Count - 2
                .Item(CNT, 0) = CNT
            Next

            Dim Tot_Line As Integer
            ' The last row is always the total row, because of the Rno ordering above.
            Tot_Line = .Rows.Count - 1
            Dim S As CellStyle = Nothing
            Dim f_style As CellStyle = Nothing
            Dim m_style As CellStyle = Nothing
            S = .Styles.Add("Yellow")
            S.BackColor = Color.Yellow

            f_style = .Styles.Add("Green")
            f_style.BackColor = Color.Green

            m_style = .Styles.Add("cyan")
            m_style.BackColor = Color.Cyan

            ' The yellow style is applied to every cell of the total row, fixed columns included.
            For b As Integer = 0 To .Cols.Count - 1
                .SetCellStyle(Tot_Line, b, S)
            Next

        End With
    End Sub
#End Region
#End Region
End Class
