' Builds a special outward stock report in two SQL stages and shows it in the grid Msf. The first
' stage unions item rows from OutWardTrans (Sno 0) with stone rows from OutWardTransStone (Sno 1),
' applies the same screen filters to both, and writes them into a work table SKSalsOutPrint1 keyed
' by Node_ID and ComputerID. The second stage rebuilds SKSalsOutPrint from that table, either as a
' summary of non-receipt rows only or as receipt rows copied as they are plus grouped non-receipt
' rows, depending on ChkSummary. A final query reads only the Sno 0 rows plus a TOTAL row into a
' DataSet, binds it to the grid, numbers the rows and colours the total row yellow.
Partial Public Class FrmStockOutWardReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every SELECT INTO target is suffixed with Node_ID and ComputerID, so each workstation builds
    ''' and reads its own pair of work tables. Both stages must succeed in order, because the second
    ''' stage and the grid query read only the tables created before them.
    ''' </summary>
    Private Sub SplReport()
        Dim StrSql As String
        ' The item half and the stone half of the union must list the same columns in the same
        ' order, since UNION ALL matches them by position and the second stage relies on that
        ' layout.
        StrSql = "select DiamondPcs,YearControl,RefNo,Branch,TransBranch"
        ' Branch names are looked up from the master database for both the sending branch and the
        ' receiving branch; Top 1 keeps a duplicate code from making the subquery fail.
        StrSql = StrSql & ",(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=C.Branch) FromBranch"
        StrSql = StrSql & ",(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=C.TransBranch) ToBranch"

        '****************20/08/2022
        StrSql = StrSql & ",isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo"
        ' Literal columns such as cast('' as varchar(100)) PrnHead and 0.00 PrnDiscount only give
        ' SELECT INTO a typed column to create, with PrnHead wide enough for 100 characters. For
        ' receipts (RecIss 'R') StockType is read directly with ProCode used as the stock type
        ' code; any other row walks SubProduct, Product, ProductGroup and StockGroup to reach its
        ' StockType.
        StrSql = StrSql & ",isnull(PONO,'') PONO,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode)"
        StrSql = StrSql & " else (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode))))) end) StockType"
        ' Follows the same SubCode chain as StockType but stops at StockType's Karat_Code to fetch
        ' the karat name, so a break anywhere in the chain yields NULL.
        StrSql = StrSql & ",(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.Subcode)))))) KaratName"
        ' PSWt is the tag gross weight minus the transaction weight, with NULLs taken as 0; Sno is
        ' fixed at 0 here to mark item rows, while stone rows get 1.
        StrSql = StrSql & ",(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,0 Sno,Null StoneCalc,Null DiaStone,serno"
        ' A receipt that is not an SR bill shows its stock type as the item name, and every other
        ' row shows the sub-product name. The COLLATE clause gives both CASE branches one
        ' collation so the result and later concatenation do not hit a collation conflict.
        StrSql = StrSql & ",(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode)"
        StrSql = StrSql & " else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) COLLATE Latin1_General_CI_AI end) ItemName"
        ' The HSN code comes from Product.ShName via the sub-product, and is blank for the same
        ' non-SR receipts that take a stock type as their name.
        StrSql = StrSql & ",(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode)) COLLATE Latin1_General_CI_AI end) HSNCode"
        StrSql = StrSql & ",TagId,Pieces,Weight,NetWeight,cast(Rate as decimal(15,2)) Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,DiamondTax,StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime"
        ' ValueAdd is computed only for issue rows with a non-zero Rate and NetWeight, which also
        ' keeps the division from hitting zero. All other rows get 0.
        StrSql = StrSql & ",cast((Case when RecIss='I' and isnull(Rate,0)<>0 and isnull(NetWeight,0)<>0 then "
        StrSql = StrSql & "(case when isnull(Metal,'')='G' then "
        ' Gold (Metal 'G') gives a percentage over rate: Total 110000, MakCharge 5000, HM 0,
        ' NetWeight 20 and Rate 5000 give (105000/20 - 5000)/5000*100 = 5.00.
        StrSql = StrSql & "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))/isnull(Rate,0))*100 "
        StrSql = StrSql & " else "
        ' Other metals keep the same per-weight difference without the percentage step, so the
        ' example above would give 5250 - 5000 = 250.00.
        StrSql = StrSql & "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))) "
        StrSql = StrSql & " end)  else 0 end) as decimal(15,2))"
        StrSql = StrSql & " ValueAdd "

        ' Customer columns are read by TCusCode one subquery at a time, and several of them are
        ' pre-formatted for printing.
        StrSql = StrSql & ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Salutation,"
        ' A blank salutation becomes 'Mr/Ms.', and a set one gets a trailing dot before the
        ' customer name.
        StrSql = StrSql & "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PartyName,"
        StrSql = StrSql & "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) DoorNo,"
        ' Add1 holds the whole address line: door number with ', ', then Add1, Add2, Add3 and
        ' Area, each followed by a comma. Blank parts are skipped, so an address with only Add1
        ' and Area reads "Add1,Area,".
        StrSql = StrSql & "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add1,"
        StrSql = StrSql & "(Select Top 1 Add2 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add2,"
        StrSql = StrSql & "(Select Top 1 Add3 from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Add3,"
        StrSql = StrSql & "(Select Top 1 Area from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Area,"
        ' City gets ' - ' and the pin code appended only when a pin code is present.
        StrSql = StrSql & "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) City,"
        StrSql = StrSql & "(Select Top 1 PinCode from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PinCode,"
        ' GstNos produces "GSTIN : g | PAN : p" when both values exist, "GSTIN : g" with no PAN,
        ' "PAN : p" with no GSTIN, and an empty string when neither exists.
        StrSql = StrSql & "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) GstNos,"
        StrSql = StrSql & "(Select Top 1 PanNo from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) PanNo,"
        StrSql = StrSql & "(Select Top 1 Phone from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Phone,"
        ' The Cell column combines phone and mobile as "Ph : x  Cell : y", and drops either part
        ' when it is blank.
        StrSql = StrSql & "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.Customer where CusCode=C.TCusCode) Cell, "

        ' TCS columns are zero placeholders. Tax goes wholly to IGST when TaxType is OTHERSTATE,
        ' and otherwise is halved into CGST and SGST, so Tax 300 gives 150 and 150 with IGST NULL.
        StrSql = StrSql & "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
        ' The work table is created in RepTranDB, while the source rows are read through TranCon
        ' in the next lines.
        StrSql = StrSql & " into " & RepTranDB & ".Dbo.SKSalsOutPrint1" & Trim(Node_ID) & Trim(ComputerID)
        ' Rows marked de = 'Y' are left out, and both dates are sent as dd/MMM/yyyy text, so
        ' BETWEEN includes the rows on the from date and on the to date.
        StrSql = StrSql & " from OutWardTrans C where isnull(de,'')<>'Y' and rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

        ' Every filter below is added only when its control has text, and quotes in free text are
        ' doubled before being placed inside string literals.
        If Trim(TxtNode_Id.Text) <> "" Then
            StrSql = StrSql & " and isnull(C.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
        End If
        ' The metal filter applies only when a backtick-coded entry is picked and the text is not
        ' ALL. The code after the backtick is matched to Product.Metal, and only active
        ' sub-products count.
        If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
            If InStr(Trim(cboMetal.Text), "`") > 0 Then
                StrSql = StrSql & " and C.Subcode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))"
            End If
        End If

        ' Combo entries carry their code after a backtick, so "Name`12" yields 12 through Mid and
        ' Val. The stock group and product group filters are skipped when no backtick is present.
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
        ' With no backtick, InStr returns 0 and Mid takes the whole text, so a plain name gives
        ' Val 0 and the filter is skipped. The same pattern serves the sub-product and branch
        ' filters below.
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
                StrSql = StrSql & " and isnull(C.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            End If
        End If
        ' The party code is compared as text against TransCompCode, so it is quoted instead of
        ' passed through Val.
        If Trim(CmbParty.Text) <> "" Then
            If Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) <> "" Then
                StrSql = StrSql & " and isnull(C.TransCompCode,'')='" & Replace(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)), "'", "''") & "' "
            End If
        End If
        If Trim(TxtTagNo.Text) <> "" Then
            StrSql = StrSql & " and isnull(C.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
        End If

        ' The stone half repeats every column and filter of the item half, so a change to either
        ' half must be mirrored in the other.
        StrSql = StrSql & " union all "

        StrSql = StrSql & " select DiamondPcs,YearControl,RefNo,Branch,TransBranch"
        StrSql = StrSql & ",(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=C.Branch) FromBranch"
        StrSql = StrSql & ",(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=C.TransBranch) ToBranch"
        '****************20/08/2022
        StrSql = StrSql & ",isnull(LRNO,'') LRNo,convert(varchar,LRDate,103) LRDate,isnull(VehicleNo,'') VehicleNo"
        ' A stone row's metal name uses DiaStone when set and falls back to Metal.
        StrSql = StrSql & ",isnull(PONO,'') PONO,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=C.Transport) TransportName,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,0.00 RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=isnull(C.DiaStone,C.Metal)) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode)"
        ' Stone rows resolve StockType, KaratName, ItemName and HSNCode through StoneSubcode
        ' instead of SubCode.
        StrSql = StrSql & " else (select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubcode))))) end) StockType"
        StrSql = StrSql & ",(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.Stockgroup where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubcode)))))) KaratName"
        ' Sno 1 marks stone rows, and StoneCalc and DiaStone carry real values here, where the
        ' item half has NULL.
        StrSql = StrSql & ",(select Top 1 Type from " & MAINDB & ".Dbo.TagType where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,1 Sno,StoneCalc,DiaStone,serno"
        StrSql = StrSql & ",(case when reciss='R'  and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType where StockTypeCode=C.ProCode)"
        StrSql = StrSql & " else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode) COLLATE Latin1_General_CI_AI end) ItemName"
        StrSql = StrSql & ",(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=C.StoneSubCode)) COLLATE Latin1_General_CI_AI end) HSNCode"
        ' The stone table's DiaStnWtCt and GrsWeight are mapped onto the DiaWtCt and StnWt
        ' positions. Stone tax columns and ValueAdd are fixed at 0.
        StrSql = StrSql & ",TagId,Pieces,Weight,NetWeight,cast(Rate as decimal(15,2)) Rate,Amount,Tax,Total,DiaStnWtCt DiaWtCt,GrsWeight StnWt,DiamondAmt,StoneAmt,0 DiamondTax,0 StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime,0 ValueAdd "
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
        ' The filters that follow still test C.SubCode, so stone rows are narrowed by the same
        ' selections as item rows.
        StrSql = StrSql & " from OutWardTransStone C where isnull(de,'')<>'Y' and rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

        If Trim(TxtNode_Id.Text) <> "" Then
            StrSql = StrSql & " and isnull(C.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
        End If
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
                StrSql = StrSql & " and isnull(C.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            End If
        End If
        If Trim(CmbParty.Text) <> "" Then
            If Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) <> "" Then
                StrSql = StrSql & " and isnull(C.TransCompCode,'')='" & Replace(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)), "'", "''") & "' "
            End If
        End If
        If Trim(TxtTagNo.Text) <> "" Then
            StrSql = StrSql & " and isnull(C.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
        End If
        ' Sorts the stage-one rows by receipt or issue, then stone line, then Sno.
        StrSql = StrSql & " Order by C.RecIss,StoneLine,Sno "
        ' SKCLEAR is called with the stage-one table name before the SELECT INTO that creates it.
        SKCLEAR("SKSalsOutPrint1" & Trim(Node_ID) & Trim(ComputerID) & "", RepTranCon)
        ' SKCREATE returns False on failure, and the routine stops before building the second
        ' stage from a missing table.
        If SKCREATE(StrSql, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "T.Ravi")
            Exit Sub
        End If

        ' Clears the stage-two table name the same way before either branch creates it.
        SKCLEAR("SKSalsOutPrint" & Trim(Node_ID) & Trim(ComputerID) & "", RepTranCon)

        ' Summary mode keeps only non-receipt rows and groups them by stock type, using StockType
        ' as ItemName. The Rate column becomes the average of the grouped rates.
        If ChkSummary.Checked = True Then
            StrSql = " Select DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            ' Grouped rows get Stoneline 999999999 and NULL in per-row columns such as TagId and
            ' SalesSHName. Sno is in the GROUP BY, so item and stone rows stay in separate groups.
            StrSql = StrSql & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,StockType ItemName,"
            StrSql = StrSql & "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,Avg(Rate) Rate,"
            StrSql = StrSql & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
            StrSql = StrSql & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
            StrSql = StrSql & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            ' Only SubCode 1520 keeps its own value and so forms its own groups, while every other
            ' sub-code is folded to 0. The same expression repeats in the GROUP BY and must stay
            ' identical to it.
            StrSql = StrSql & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end) SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            StrSql = StrSql & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
            ' This table name has no database prefix, so it resolves in whatever database
            ' RepTranCon is connected to, which must be the database named by RepTranDB.
            StrSql = StrSql & " into SKSalsOutPrint" & Trim(Node_ID) & Trim(ComputerID)
            StrSql = StrSql & " from SKSalsOutPrint1" & Trim(Node_ID) & Trim(ComputerID) & " C where isnull(reciss,'')<>'R' "
            StrSql = StrSql & " group by DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,HSNCode,Sno,MetalName,StockType,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            StrSql = StrSql & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName,(Case when isnull(C.SubCode,0) in(1520) then C.SubCode else 0 end)"

            StrSql = StrSql & " Order by C.RecIss,Sno "
            ' Any failure here aborts the routine before the grid is refilled.
            If SKCREATE(StrSql, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "T.Ravi")
                Exit Sub
            End If
        Else
            ' Detail mode copies receipt rows one for one with SELECT *, then appends non-receipt
            ' rows grouped by ItemName. The grouped select must follow the stage-one column order
            ' exactly for the union to line up.
            StrSql = "Select * into SKSalsOutPrint" & Trim(Node_ID) & Trim(ComputerID)
            StrSql = StrSql & " from SKSalsOutPrint1" & Trim(Node_ID) & Trim(ComputerID) & " C  where isnull(reciss,'')='R' "
            StrSql = StrSql & " union all"
            StrSql = StrSql & " Select DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,LRNo,LRDate,VehicleNo,PONo,TransportName,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
            StrSql = StrSql & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,Sno,Null StoneCalc,DiaStone,serno,ItemName,"
            ' Rate is fixed at 0 for grouped rows, because one group can mix rows with different
            ' rates.
            StrSql = StrSql & "HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
            StrSql = StrSql & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
            StrSql = StrSql & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
            StrSql = StrSql & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
            StrSql = StrSql & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
            StrSql = StrSql & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
            StrSql = StrSql & " from SKSalsOutPrint1" & Trim(Node_ID) & Trim(ComputerID) & " C where isnull(reciss,'')<>'R' "
            ' ItemName takes the place of StockType in this grouping, so each sub-product name
            ' gets its own total row.
            StrSql = StrSql & " group by DiamondPcs,YearControl,RefNo,Branch,TransBranch,FromBranch,ToBranch,HSNCode,Sno,MetalName,ItemName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
            StrSql = StrSql & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,LRNo,LRDate,VehicleNo,PONo,TransportName"
            ' Order by Stoneline puts grouped rows after copied rows within the same RecIss,
            ' because grouped rows carry 999999999.
            StrSql = StrSql & " Order by C.RecIss,StoneLine,Sno "
            If SKCREATE(StrSql, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "T.Ravi")
                Exit Sub
            End If
        End If


        Dim RepCnt As SqlClient.SqlConnection
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        Dim Cnt As Integer
        ' The adapter opens and closes this connection itself during Fill.
        RepCnt = New SqlClient.SqlConnection
        RepCnt.ConnectionString = RepTranStr

        ' Only Sno 0 (item) rows are listed, with Rno 0. RDate, RecIssNo and RefNo are also
        ' exposed under the LRDate and BRecd names as extra columns.
        StrSql = "select 0 Sno,Convert(varchar,RDate,103) Dates,RecIssNo VoucherNo,FromBranch,ToBranch,isnull(ItemName,'') COLLATE DATABASE_DEFAULT +  ' ' + isnull(TagTypeName,'') COLLATE DATABASE_DEFAULT Particulars,Pieces,Weight GrsWeight,NetWeight,LessWeight,StnWt,DiamondPcs DiaPcs,DiaWtCt DiaCt,cast(Rate as decimal(15,2)) Rate,Total,StoneAmt,DiamondAmt,Branch,TransBranch,RDate,YearControl,RecIssNo,RefNo,YearControl BRecdYearControl,RefNo BRecdRefNo,RDate LRDate,RecISsNo BRecdRecIssNo,0 Rno from SKSalsOutPrint" & Trim(Node_ID) & Trim(ComputerID) & " where Sno=0 "
        StrSql = StrSql & " Union all "
        ' Aggregates without GROUP BY always return one row, so the TOTAL row appears even when no
        ' rows match; Rno 999 sorts it after every detail row.
        StrSql = StrSql & " select Null Sno,Null Dates,Null VoucherNo,Null FromBranch,Null ToBranch,'TOTAL' Particulars,sum(Pieces) Pieces,sum(Weight) GrsWeight,sum(NetWeight) NetWeight,sum(LessWeight) LessWeight,sum(StnWt) StnWt,sum(DiamondPcs) DiaPcs,sum(DiaWtCt) DiaCt,Null Rate,sum(Total) Total,sum(StoneAmt) StoneAmt,sum(DiamondAmt) DiamondAmt,Null Branch,Null TransBranch,Null RDate,Null YearControl,Null RecIssNo,Null RefNo,Null BRecdYearControl,Null BRecdRefNo,Null LRDate,Null BRecdRecIssNo,999 Rno from SKSalsOutPrint" & Trim(Node_ID) & Trim(ComputerID) & " where Sno=0 "
        StrSql = StrSql & " Order by Rno,RDate,RecIssNo"
        da = New SqlClient.SqlDataAdapter(StrSql, RepCnt)
        ds = New DataSet
        ' The DataSet table name is keyed on Node_ID, and the grid binding below looks it up by
        ' that same name.
        da.Fill(ds, "SKOutwardRepSpl" & Node_ID)

        With Msf
            ' Setting DataSource to Nothing first drops the previous binding, so the new table's
            ' columns replace the old ones.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKOutwardRepSpl" & Node_ID)

            ' The tooltip tells the user that F4 on the grid posts the report to Excel.
            StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")

            ' Every grid column from index 17 to the end is hidden. The data table still holds
            ' those columns.
            For Cnt = 17 To .Cols.Count - 1
                .Cols(Cnt).Visible = False
            Next
            ' Row 0 is the header and the last row is TOTAL, so numbering runs over the rows in
            ' between. With no detail rows the range 1 to 0 is empty and nothing is numbered.
            For Cnt = 1 To .Rows.Count - 2
                .Item(Cnt, 0) = Cnt
            Next
            Dim Yellow, Green, Cyan As C1.Win.C1FlexGrid.CellStyle
            Yellow = Nothing
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow
            Green = Nothing
            Green = .Styles.Add("Green")
            Green.BackColor = Color.Green
            Cyan = Nothing
            Cyan = .Styles.Add("cyan")
            Cyan.BackColor = Color.Cyan

            ' Applies the yellow style to each cell of the last row, which is the TOTAL row
            ' because of its Rno ordering.
            For Cnt = 0 To .Cols.Count - 1
                .SetCellStyle(.Rows.Count - 1, Cnt, Yellow)
            Next
        End With
    End Sub
End Class
