' Builds an inward stock report for the chosen date range and filters, then shows it in the Msf
' grid. SplReport first copies matching metal lines from InWardTrans and stone lines from
' InWardTransStone into a staging table named SKSalsInPrint1 plus Node_ID and ComputerID.
' Customer, branch, product and tax details are looked up in MAINDB during that copy. A second
' table, SKSalsInPrint with the same suffix, is then built from the staging table, either as a
' grouped summary or as receipt rows plus grouped issue rows, depending on ChkSummary. Last, the
' Sno=0 rows of that table and an appended TOTAL row are bound to the grid, numbered and
' highlighted, so each step depends on the table written by the one before.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmStockInWardReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every filter straight from the form's controls and relies on MAINDB, RepTranDB,
    ''' Node_ID, ComputerID, TranCon, RepTranCon and RepTranStr. If a table cannot be created it
    ''' shows a message and returns before the grid is rebound.
    ''' </summary>
    Private Sub SplReport()
        ' sno is the grid row index in the numbering loop near the end, and i is reused as a
        ' column index for hiding and styling.
        Dim sno As Integer
        Dim i As Integer
        Dim StrSql As String
        ' First half of a UNION ALL giving one row per InWardTrans line. This list fixes the name
        ' and position of every staging-table column, so the stone half below must list the same
        ' columns in the same order with compatible types.
        StrSql = "select DiamondPcs,YearControl,RefNo,Branch,TransBranch"
        StrSql = StrSql & ",(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=C.Branch) FromBranch"
        StrSql = StrSql & ",(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=C.TransBranch) ToBranch"
        ' Style 103 turns LRDate into dd/mm/yyyy text, and missing LR, vehicle and PO numbers
        ' become empty strings.
        StrSql = StrSql & ",isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo,isnull(PONO,'') PONO,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,"
        ' These constant columns have no source data. They exist so that the later SELECTs, which
        ' name them and group on them, find them in the staging table.
        StrSql = StrSql & "cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,"
        StrSql = StrSql & "(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,"
        ' For receipts (RecIss='R') ProCode is used directly as a stock type code. Other lines
        ' walk from SubCode through SubProduct, Product, ProductGroup and Stockgroup to StockType,
        ' taking Top 1 at each level, so a missing link anywhere yields NULL.
        StrSql = StrSql & "(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode))))) end) StockType,"
        ' KaratName follows the same SubCode chain but ends at StockType.Karat_Code and reads the
        ' name from Karat.
        StrSql = StrSql & "(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,"
        ' PSWt is the tag gross weight minus the line weight, with NULLs counted as 0. SalesSHName
        ' is filled only for issue lines, while SalesMans further on looks up the same operator
        ' for every line.
        StrSql = StrSql & "isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,"
        ' Sno 0 marks metal lines and the stone half uses 1. Only Sno=0 rows reach the grid at the
        ' end. StoneCalc and DiaStone are NULL because InWardTrans supplies none.
        StrSql = StrSql & "0 Sno,Null StoneCalc,Null DiaStone,serno,"
        ' Receipts other than bill type SR are named by their stock type, and every other line by
        ' its sub-product name, forced to a case- and accent-insensitive collation.
        StrSql = StrSql & "(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) COLLATE Latin1_General_CI_AI end) ItemName,"
        ' HSNCode is the product's ShName found through SubProduct, and it is empty for the same
        ' non-SR receipts that take a stock type as ItemName.
        StrSql = StrSql & "(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,"
        ' Rate is cast to two decimals here, while the other amounts keep their stored precision.
        StrSql = StrSql & "TagId,Pieces,Weight,NetWeight,cast(Rate as decimal(15,2)) Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,DiamondTax,StoneTax,BillType,Purity,Wastage,"
        StrSql = StrSql & "LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,"
        StrSql = StrSql & "HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime"
        ' ValueAdd is computed only for issue lines with non-zero Rate and NetWeight, and is 0
        ' otherwise. Example: Total 60000, MakCharge 2000, HM 0, NetWeight 10, Rate 5000 gives
        ' 58000/10 = 5800, and 5800-5000 = 800. For metal 'G' that becomes 800/5000*100 = 16.00
        ' percent, while other metals keep the per-unit 800.
        StrSql = StrSql & ",cast((Case when RecIss='I' and isnull(Rate,0)<>0 and isnull(NetWeight,0)<>0 then "
        StrSql = StrSql & "(case when isnull(Metal,'')='G' then "
        StrSql = StrSql & "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))/isnull(Rate,0))*100 "
        StrSql = StrSql & " else "
        StrSql = StrSql & "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))) "
        StrSql = StrSql & " end)  else 0 end) as decimal(15,2))"
        StrSql = StrSql & " ValueAdd "
        ' Every customer column is a separate Top 1 lookup on TCusCode, so a line with no matching
        ' customer gets NULLs here.
        StrSql = StrSql & ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Salutation,"
        ' A salutation "Dr" gives "Dr.Name", and an empty salutation gives "Mr/Ms.Name".
        StrSql = StrSql & "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PartyName,"
        StrSql = StrSql & "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) DoorNo,"
        ' The Add1 column holds the joined address, not the raw Add1 field. Each non-empty part is
        ' followed by a comma, so DoorNo "A", Add1 "B" and nothing else gives "A, B,".
        StrSql = StrSql & "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add1,"
        StrSql = StrSql & "(Select Top 1 Add2 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add2,"
        StrSql = StrSql & "(Select Top 1 Add3 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add3,"
        StrSql = StrSql & "(Select Top 1 Area from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Area,"
        ' City gets " - " and the pin code appended only when a pin code exists.
        StrSql = StrSql & "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) City,"
        StrSql = StrSql & "(Select Top 1 PinCode from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PinCode,"
        ' Yields "GSTIN : g | PAN : p" when both are present, "GSTIN : g" or "PAN : p" when only
        ' one is present, and an empty string when neither is.
        StrSql = StrSql & "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) GstNos,"
        StrSql = StrSql & "(Select Top 1 PanNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PanNo,"
        StrSql = StrSql & "(Select Top 1 Phone from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Phone,"
        ' Phone and cell are joined as "Ph : p  Cell : c", and either part is dropped when empty.
        StrSql = StrSql & "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Cell, "
        ' TcsPer and Tcs are zero placeholders. OTHERSTATE lines put the whole Tax in IGST and
        ' leave CGST and SGST NULL; any other tax type splits Tax evenly, so Tax 300 gives CGST
        ' 150 and SGST 150.
        StrSql = StrSql & "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
        ' SELECT INTO creates the staging table in RepTranDB. Rows flagged de='Y' are left out,
        ' while NULL de is kept. BETWEEN includes both the from date and the to date, passed as
        ' dd/MMM/yyyy text.
        StrSql = StrSql & " into " & RepTranDB & ".Dbo.SKSalsInPrint1" & Trim(Node_ID) & Trim(ComputerID) & " from InWardTrans C where isnull(de,'')<>'Y' and rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' Single quotes in the node id are doubled so the value stays inside its SQL string
        ' literal.
        If Trim(TxtNode_Id.Text) <> "" Then StrSql = StrSql & " and isnull(C.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "

        ' An empty or "ALL" metal selection adds no filter.
        If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
            ' The metal code is the text after the backtick, and a selection without a backtick
            ' adds no filter.
            If InStr(Trim(cboMetal.Text), "`") > 0 Then
                ' Sub-products with Active='N' are excluded, and a NULL Active counts as active.
                StrSql = StrSql & " and C.Subcode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))"
            End If
        End If
        ' The numeric code after the backtick selects the stock group, so "Name`3" filters
        ' StockGroupCode=3. Val gives 0 for non-numeric text.
        If Trim(CboStockGroup.Text) <> "" Then
            If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                StrSql = StrSql & " and C.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
            End If
        End If
        ' Same pattern as the stock group, but it matches ProductGroupCode directly.
        If Trim(CboProductGroup.Text) <> "" Then
            If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                StrSql = StrSql & " and C.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & ")) "
            End If
        End If
        ' No backtick check is made here. InStr then returns 0 and Mid reads the whole text, which
        ' Val turns into 0 unless it starts with digits, so the filter is skipped. "Chain`25"
        ' filters ProCode 25.
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and C.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
            End If
        End If
        ' Same parsing as the product name, applied to SubCode.
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and C.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            End If
        End If

        ' The branch filter compares against TransBranch, and a NULL TransBranch counts as 0, so
        ' it never matches a positive code.
        If Trim(CboBranch.Text) <> "" Then
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and isnull(C.TransBranch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
            End If
        End If
        ' The party code is compared as text. When there is no backtick, the whole combo text
        ' becomes the CompCode value.
        If Trim(CmbParty.Text) <> "" Then
            If Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) <> "" Then
                StrSql = StrSql & " and isnull(C.CompCode,'')='" & Replace(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)), "'", "''") & "' "
            End If
        End If
        ' The tag number must match exactly, with a NULL TAGID treated as empty.
        If Trim(TxtTagNo.Text) <> "" Then
            StrSql = StrSql & " and isnull(C.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
        End If
        ' Second half: one row per InWardTransStone line, aligned column by column with the first
        ' half.
        StrSql = StrSql & " union all "
        StrSql = StrSql & " select DiamondPcs,YearControl,RefNo,Branch,TransBranch"
        StrSql = StrSql & ",(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=C.Branch) FromBranch"
        StrSql = StrSql & ",(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=C.TransBranch) ToBranch"
        StrSql = StrSql & ",isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo,isnull(PONO,'') PONO,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,"
        ' MetalName uses the line's DiaStone code when present and falls back to Metal.
        StrSql = StrSql & "(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=isnull(C.DiaStone,C.Metal)) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,"
        ' Stock type, karat, item name and HSN code are resolved through StoneSubcode instead of
        ' SubCode.
        StrSql = StrSql & "(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubcode))))) end) StockType,"
        StrSql = StrSql & "(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,"
        StrSql = StrSql & "isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,"
        ' Sno 1 keeps stone lines apart from metal lines in grouping and out of the final grid
        ' query.
        StrSql = StrSql & "1 Sno,StoneCalc,DiaStone,serno,"
        StrSql = StrSql & "(case when reciss='R'  and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode) COLLATE Latin1_General_CI_AI end) ItemName,"
        StrSql = StrSql & "(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,"
        ' The stone weight columns map onto the shared names: DiaStnWtCt becomes DiaWtCt and
        ' GrsWeight becomes StnWt. Diamond and stone taxes are 0.
        StrSql = StrSql & "TagId,Pieces,Weight,NetWeight,cast(Rate as decimal(15,2)) Rate,Amount,Tax,Total,DiaStnWtCt DiaWtCt,GrsWeight StnWt,DiamondAmt,StoneAmt,0 DiamondTax,0 StoneTax,"
        StrSql = StrSql & "BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,"
        ' Stone lines carry no value-addition figure.
        StrSql = StrSql & "HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime,0 ValueAdd "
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
        ' No INTO appears here, because the UNION ALL result goes into the table named in the
        ' first half.
        StrSql = StrSql & " from InWardTransStone C where isnull(de,'')<>'Y' and rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

        ' Each half has its own WHERE clause, so every filter above is repeated here, and a change
        ' to one must be made to both.
        If Trim(TxtNode_Id.Text) <> "" Then StrSql = StrSql & " and isnull(C.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "


        If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
            If InStr(Trim(cboMetal.Text), "`") > 0 Then
                StrSql = StrSql & " and C.Subcode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))"
            End If
        End If
        If Trim(CboStockGroup.Text) <> "" Then
            If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                StrSql = StrSql & " and C.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
            End If
        End If
        If Trim(CboProductGroup.Text) <> "" Then
            If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                StrSql = StrSql & " and C.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & ")) "
            End If
        End If
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and C.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and C.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            End If
        End If

        If Trim(CboBranch.Text) <> "" Then
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and isnull(C.TransBranch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CmbParty.Text) <> "" Then
            If Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) <> "" Then
                StrSql = StrSql & " and isnull(C.CompCode,'')='" & Replace(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)), "'", "''") & "' "
            End If
        End If
        If Trim(TxtTagNo.Text) <> "" Then
            StrSql = StrSql & " and isnull(C.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
        End If
        ' This ORDER BY applies to the combined UNION ALL result.
        StrSql = StrSql & " Order by C.RecIss,StoneLine,Sno "
        ' InWardTrans and InWardTransStone are named without a database, so the create runs on
        ' TranCon, while the target is qualified with RepTranDB. The staging name is cleared first
        ' because SELECT INTO needs a free name.
        Call SKCLEAR("SKSalsInPrint1" & Trim(Node_ID) & Trim(ComputerID) & "", RepTranCon)
        ' SKCREATE returning False stops the report here, so neither the second table nor the grid
        ' is refreshed.
        If SKCREATE(StrSql, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "T.Ramesh")
            Exit Sub
        End If
        ' The final table name is cleared before either branch below writes it with SELECT INTO.
        Call SKCLEAR("SKSalsInPrint" & Trim(Node_ID) & Trim(ComputerID) & "", RepTranCon)
        ' Summary mode drops receipts entirely and groups issue lines by stock type. Detail mode
        ' keeps receipt rows as they are and groups issue lines by item.
        If ChkSummary.Checked = True Then
            StrSql = " Select DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            ' Stoneline is fixed at 999999999, and ItemName takes StockType, which is also a group
            ' key, so each summary row covers one stock type.
            StrSql = StrSql & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,StockType ItemName,"
            ' Rate is averaged across the grouped lines; every other quantity and amount is
            ' summed.
            StrSql = StrSql & "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,Avg(Rate) Rate,"
            StrSql = StrSql & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
            StrSql = StrSql & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
            StrSql = StrSql & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            ' SubCode 1520 keeps its value and every other code becomes 0. Because the same
            ' expression is in the GROUP BY, lines with code 1520 form their own rows.
            StrSql = StrSql & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end) SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            StrSql = StrSql & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
            ' Both tables are unqualified here, so this runs on RepTranCon. Receipt lines are
            ' excluded.
            StrSql = StrSql & " into SKSalsInPrint" & Trim(Node_ID) & Trim(ComputerID) & " from SKSalsInPrint1" & Trim(Node_ID) & Trim(ComputerID) & " C where isnull(reciss,'')<>'R' "
            ' Voucher fields (RefNo, RecIssNo, RDate, YearControl) and Sno are group keys, so each
            ' voucher gets separate metal and stone totals.
            StrSql = StrSql & " group by DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,HSNCode,Sno,MetalName,StockType,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            StrSql = StrSql & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end)"
            StrSql = StrSql & " Order by C.RecIss,Sno "
            If SKCREATE(StrSql, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "T.Ramesh")
                Exit Sub
            End If
        Else
            ' Receipt rows are copied unchanged with SELECT *. This works only while the staging
            ' table's column order matches the column list of the grouped SELECT that follows.
            StrSql = "Select * into SKSalsInPrint" & Trim(Node_ID) & Trim(ComputerID) & " from SKSalsInPrint1" & Trim(Node_ID) & Trim(ComputerID) & " C  where isnull(reciss,'')='R' "
            StrSql = StrSql & " union all"
            StrSql = StrSql & " Select DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            ' Issue lines are grouped by ItemName, so each voucher gets one row per item name.
            StrSql = StrSql & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,ItemName,"
            ' Unlike the summary, which averages Rate, grouped detail rows show a Rate of 0.
            StrSql = StrSql & "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
            StrSql = StrSql & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
            StrSql = StrSql & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
            StrSql = StrSql & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            StrSql = StrSql & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            StrSql = StrSql & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
            StrSql = StrSql & " from SKSalsInPrint1" & Trim(Node_ID) & Trim(ComputerID) & " C where isnull(reciss,'')<>'R' "
            StrSql = StrSql & " group by DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,HSNCode,Sno,MetalName,ItemName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            StrSql = StrSql & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName"
            ' Ordering by Stoneline places grouped issue rows, at 999999999, after receipt rows
            ' within the same RecIss and Sno.
            StrSql = StrSql & " Order by C.RecIss,StoneLine,Sno "
            If SKCREATE(StrSql, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "T.Ramesh")
                Exit Sub
            End If
        End If
        ' The report query reads from the database reached through RepTranStr, and Fill opens and
        ' closes this connection itself.
        Dim RepCon As New SqlConnection
        RepCon.ConnectionString = RepTranStr
        ' Only Sno=0 (metal) rows are shown. Columns are renamed for display, and the trailing key
        ' columns are duplicated under BRecd names. Rno 0 sorts them ahead of the total.
        StrSql = "select 0 Sno,Convert(varchar,RDate,103) Dates,RecIssNo VoucherNo,FromBranch,ToBranch,isnull(ItemName,'') +  ' ' + isnull(TagTypeName,'') Particulars,Pieces,Weight GrsWeight,NetWeight,LessWeight,StnWt,DiamondPcs DiaPcs,DiaWtCt DiaCt,cast(Rate as decimal(15,2)) Rate,Total,StoneAmt,DiamondAmt,Branch,TransBranch,RDate,YearControl,RecIssNo,RefNo,YearControl BRecdYearControl,RefNo BRecdRefNo,RDate LRDate,RecISsNo BRecdRecIssNo,0 Rno from SKSalsInPrint" & Trim(Node_ID) & Trim(ComputerID) & " where Sno=0 "
        StrSql = StrSql & " Union all "
        ' An aggregate with no GROUP BY returns one row even when nothing matches, so the TOTAL
        ' row is present every time, holding NULL sums when there are no rows.
        StrSql = StrSql & " select Null Sno,Null Dates,Null VoucherNo,Null FromBranch,Null ToBranch,'TOTAL' Particulars,sum(Pieces) Pieces,sum(Weight) GrsWeight,sum(NetWeight) NetWeight,sum(LessWeight) LessWeight,sum(StnWt) StnWt,sum(DiamondPcs) DiaPcs,sum(DiaWtCt) DiaCt,Null Rate,sum(Total) Total,sum(StoneAmt) StoneAmt,sum(DiamondAmt) DiamondAmt,Null Branch,Null TransBranch,Null RDate,Null YearControl,Null RecIssNo,Null RefNo,Null BRecdYearControl,Null BRecdRefNo,Null LRDate,Null BRecdRecIssNo,999 Rno from SKSalsInPrint" & Trim(Node_ID) & Trim(ComputerID) & " where Sno=0 "
        ' Rno 999 puts the TOTAL row last, and data rows follow date and then voucher number.
        StrSql = StrSql & " Order by Rno,RDate,RecIssNo"
        Dim da As New SqlDataAdapter(StrSql, RepCon)
        Dim DsRep As New DataSet
        ' The DataSet table name carries Node_ID, and the same name is used to fetch it for
        ' binding.
        da.Fill(DsRep, "SKInwardRepSpl" & Node_ID)
        With Msf
            ' The previous binding is cleared before the new table is attached.
            .DataSource = Nothing
            .DataSource = DsRep.Tables("SKInwardRepSpl" & Node_ID)
            StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
            ' Every grid column from index 17 onward is hidden, leaving the leading display
            ' columns visible.
            For i = 17 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next
            ' Rows 1 to Count-2 get serial numbers in column 0, skipping header row 0 and the
            ' TOTAL row. Five data rows give Count 7 and numbers 1 to 5. With no data rows Count
            ' is 2, and the loop does not run.
            For sno = 1 To .Rows.Count - 2
                .Item(sno, 0) = sno
            Next
            Dim stl As CellStyle
            stl = Nothing
            ' Adds a named style to the grid with a yellow background, which is applied to the
            ' total row below.
            stl = .Styles.Add("Yellow")
            stl.BackColor = Color.Yellow

            Dim sty As CellStyle
            sty = Nothing
            sty = .Styles.Add("Green")
            sty.BackColor = Color.Green

            Dim CBG As CellStyle
            CBG = Nothing
            CBG = .Styles.Add("cyan")
            CBG.BackColor = Color.Cyan


            ' Applies the yellow style to every column of the last row, the TOTAL row.
            For i = 0 To .Cols.Count - 1
                .SetCellStyle(.Rows.Count - 1, i, stl)
            Next
        End With

    End Sub

End Class
