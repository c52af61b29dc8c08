' Builds the stock inward report tables in the report database for the date range chosen on the
' form. StockInward first gathers received tagged, non-tagged, stone and diamond rows into a
' per-node work table. It can add a second pass over tables whose names carry the StrEstimate
' prefix. It then rolls these rows up per tag, branch, subproduct and maker, with looked-up names,
' into a second per-node table. A final grouping, by product group or by party depending on
' ChkSummary, fills the print table. Each stage reads the table the previous stage wrote, so the
' steps must run in this order.
Partial Public Class FrmMainReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when both later SELECT INTO steps report success. Any failed create shows
    ''' a message and leaves the result False. The date range comes from DtpFrDate and DtpToDate,
    ''' not from PrintDates, which is only copied as text into every print row.
    ''' </summary>
    Private Function StockInward(ByVal PrintDates As String)
        StockInward = False
        Dim StRateField As String = ""
        ' Column name spliced into the tagged and non-tagged selects, cast to Decimal(15,2) and
        ' output as RateId.
        StRateField = "RateID"
        Dim TraTable As String = ""
        Dim StrTables As String = ""
        Dim BackUpBranch As String = ""
        Dim LocSno As Integer = 0
        ' Holds the table-name prefix for each pass; only slots 0 and 1 are filled.
        Dim BackTrans(100) As String
        Dim frombackup As Integer = 0
        Dim SelectTrans As String = ""
        Dim priSno1 As Integer = 0
        Dim SubRepTitle As String = ""
        Dim OrderRepairSelect As String = ""
        Dim Rateid As String = ""
        Dim ALLOrget As String = ""
        Dim Back_Office As String = ""
        Dim ComhoCondition As String = ""
        Dim MagFixCondition As String = ""
        Dim strGroupField As String = ""
        Dim strOrderRepairNoG As String = ""
        Dim strOrderRepairNoS As String = ""
        Dim stockissue As String = ""

        Dim BackUpGrp As String = ""
        Dim BACKUPSEL As String = ""
        Dim PICTPATH_SEL As String = ""
        Dim STRKEYNO As String = ""

        Dim Join_Maker As String = ""
        Dim Join_Pro As String = ""

        Dim frombackup1 As Integer = 0
        Dim BackUpGrpStone As String = ""

        LocSno = 0
        ' A nonblank StrEstimate sets LocSno to 1, which adds a second pass reading the same
        ' tables with StrEstimate prefixed to their names.
        If Trim(StrEstimate) <> "" Then LocSno = 1
        TraTable = ""

        Dim priSno As Integer = 0
        Dim TraTable_R As String = ""
        Dim TraTable_S As String = ""
        Dim TraTable_SR As String = ""
        Dim OpenClose_Stock_Period As String = ""

        Dim TraWHERE_Condt_SELECT As String

        ' Pass 0 reads the unprefixed tables and pass 1 the prefixed ones. Both passes append to
        ' one UNION ALL string, so a single statement fills the work table.
        For frombackup = 0 To LocSno

            ' Pass 0 leaves the prefix empty, so names like Taged resolve in the connection's own
            ' database.
            BackTrans(frombackup) = ""
            If frombackup = 1 Then BackTrans(frombackup) = StrEstimate

            ' Joins the second pass's selects onto the first; TraTable is still empty on pass 0,
            ' so no leading UNION is written.
            If Trim(TraTable) <> "" Then TraTable = TraTable + " union all "

            ' Only the first select of pass 0 carries INTO, and SQL Server's SELECT INTO then
            ' creates the table from the whole UNION ALL. Tagged rows qualify with Flag STKI, or
            ' with Flag PYSR when BRecdCompCode is set; rows with De='Y' are left out. Stone and
            ' diamond columns are 0 here, so later sums keep metal weights and stones apart.
            TraTable = TraTable + " Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,ILRNo LRNo,ITransPort TransPort,ILRDate LRDate,INo_Bags No_Bags,IFormType FormType,IFormNo FormNo,CompCode,BRecdCompCode,Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,cast(" & Trim(StRateField) & " as Decimal(15,2)) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(frombackup = 0, " into " & RepTranDB & ".Dbo.SKTagInWard" & Trim(Node_ID) & " ", "") & " from " & BackTrans(frombackup) & "Taged T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and (isnull(T.Flag,'')='STKI' or (isnull(T.Flag,'') in('PYSR') and isnull(BRecdCompCode,'')<>'')) "
            ' Non-tagged rows keep the rate per piece as tagged rows do, as Amount multiplies it by
            ' Pieces. Rows marked BckUp='Y' are excluded only on the estimate pass.
            TraTable = TraTable & " union all Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,ILRNo LRNo,ITransPort TransPort,ILRDate LRDate,INo_Bags No_Bags,IFormType FormType,IFormNo FormNo,CompCode,BRecdCompCode,Null Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,cast(isnull(" & Trim(StRateField) & ",0) as decimal(15,2)) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & BackTrans(frombackup) & "NonTaged T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(frombackup > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R'  and isnull(T.Flag,'')='STKI' "

            ' Stone rows (DiaStone 'T') from TagStone, summed per tag. Pieces and weights are
            ' forced to 0 and RateId to 0.00, so these rows add to the stone totals but never to
            ' Amount. Their piece count goes to StonePcs instead.
            TraTable = TraTable & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,ILRNo LRNo,ITransPort TransPort,ILRDate LRDate,INo_Bags No_Bags,IFormType FormType,IFormNo FormNo,CompCode,BRecdCompCode,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0.00 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & BackTrans(frombackup) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and isnull(T.Flag,'')='STKI' "
            ' Keeps one row per tag and its receipt details. Remarks must be listed because the
            ' select outputs it unaggregated.
            TraTable = TraTable & " group by T.Maker,ILRNo,ITransPort,ILRDate,INo_Bags,IFormType,IFormNo,CompCode,BRecdCompCode,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"

            ' Diamond counterpart (DiaStone 'D'): the sums land in the Dia columns and DiamondPcs,
            ' while the stone columns stay 0.
            TraTable = TraTable & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,ILRNo LRNo,ITransPort TransPort,ILRDate LRDate,INo_Bags No_Bags,IFormType FormType,IFormNo FormNo,CompCode,BRecdCompCode,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0.00 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & BackTrans(frombackup) & "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and isnull(T.Flag,'')='STKI' "
            TraTable = TraTable & " group by T.Maker,ILRNo,ITransPort,ILRDate,INo_Bags,IFormType,IFormNo,CompCode,BRecdCompCode,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"

            ' Non-tagged stone rows use the NonTaged filters: RecIss 'R', Flag STKI, and the BckUp
            ' exclusion on the estimate pass. Remarks is a NULL literal here, so it is absent from
            ' the grouping.
            TraTable = TraTable & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,ILRNo LRNo,ITransPort TransPort,ILRDate LRDate,INo_Bags No_Bags,IFormType FormType,IFormNo FormNo,CompCode,BRecdCompCode,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0.00 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & BackTrans(frombackup) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(frombackup > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R'  and isnull(T.Flag,'')='STKI' "
            TraTable = TraTable & " group by T.Maker,ILRNo,ITransPort,ILRDate,INo_Bags,IFormType,IFormNo,CompCode,BRecdCompCode,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Diamond counterpart of the non-tagged stone select, with the same RecIss, Flag and
            ' BckUp filters.
            TraTable = TraTable & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,ILRNo LRNo,ITransPort TransPort,ILRDate LRDate,INo_Bags No_Bags,IFormType FormType,IFormNo FormNo,CompCode,BRecdCompCode,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0.00 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & BackTrans(frombackup) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(frombackup > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='R'  and isnull(T.Flag,'')='STKI' "
            TraTable = TraTable & " group by T.Maker,ILRNo,ITransPort,ILRDate,INo_Bags,IFormType,IFormNo,CompCode,BRecdCompCode,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

        Next

        ' SELECT INTO fails when its target already exists, so the node's work table is cleared
        ' before the union runs. Node_ID in the name keeps each node's work apart. The clear goes
        ' through RepTranCon, while the create runs on TranCon using the database-qualified name.
        Call SKCLEAR("SKTagInWard" & Trim(Node_ID), RepTranCon)
        Call SKCREATE(TraTable, TranCon)

        Dim cuscode As String = ""

        StrTables = "Select 0 Sno,P.ProName,S.SubProName,Null PlusDate,Null TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,sum(T.RateID) RateID,(select Top 1 branch from " & MAINDB & ".Dbo.Branch where CompCode=T.CompCode) Branch,(select Top 1 branch from " & MAINDB & ".Dbo.Branch where CompCode=T.BRecdCompCode) FromBranch,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,Null SizeCode,Null Branch,Null PictPath,0 TagNo,Null Remarks,T.LRNo,(select top 1 cusname from " & MAINDB & ".dbo.Customer where cuscode=T.TransPort) TransPort,T.LRDate,T.No_Bags,T.FormType,T.FormNo" & _
                    " from " & RepTranDB & ".Dbo.SKTagInWard" & Trim(Node_ID) & " T inner join " & _
                    "" & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        StrTables = StrTables & " group by T.LRNo,TransPort,T.LRDate,T.No_Bags,T.FormType,T.FormNo,compcode,BRecdCompCode,proname,subproname,t.procode,t.subcode "

        StrTables = StrTables & " union all Select 1 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),sum(T.RateID),(select Top 1 branch from " & MAINDB & ".Dbo.Branch where CompCode=T.CompCode) Branch,(select Top 1 branch from " & MAINDB & ".Dbo.Branch where CompCode=T.BRecdCompCode) FromBranch,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks,Null LRNo,Null TransPort,Null LRDate,Null No_Bags,Null FormType,Null FormNo" & _
                        " from " & RepTranDB & ".Dbo.SKTagInWard" & Trim(Node_ID) & " T inner join " & _
                        "" & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        StrTables = StrTables & " group by compcode,BRecdCompCode "
        StrTables = StrTables & " Order By Sno"

        Dim RepTitle As String = ""
        Dim InsertQry As String = ""
        Call SKCLEAR("SKTagInWardRep" & Trim(Node_ID), RepTranCon)

        ' Second stage: one row per received-from company, date, tag, branch, subproduct and
        ' maker. Names are found through SubCode: SubProduct gives ProCode, Product gives
        ' ProductGroupCode and Metal, and those give the group and metal names. Maker gives Party
        ' from Customer.
        InsertQry = "select BRecdCompCode,RDate,TagId,"
        InsertQry = InsertQry & "(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
        InsertQry = InsertQry & "(Select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,"
        InsertQry = InsertQry & "(Select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) ProName,"
        InsertQry = InsertQry & "(select top 1 ProductGroup from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
        InsertQry = InsertQry & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where ProCode="
        InsertQry = InsertQry & "(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) ProductGroup,"
        InsertQry = InsertQry & "(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) Party,"
        InsertQry = InsertQry & "(Select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=(select top 1 Metal from " & MAINDB & ".dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode))) Metal,"
        ' Amount is Pieces times the per-piece rate, with nulls as 0. For example, a tag with 2
        ' pieces at RateId 1500.00 adds 3000.00, and its stone rows add 0 because their Pieces is
        ' 0. MAX over the wastage and making-charge columns ignores the NULLs carried by stone
        ' rows, so each group keeps its tag or non-tag value.
        InsertQry = InsertQry & "sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,sum(Netweight) Netweight,sum(DiamondPcs) DiamondPcs,sum(DiaWtCt) DiaWtCt,max(WasPer) WasPer,max(WasGm) WasGm,max(McGm) McGm,max(McFix) McFix,Sum(isnull(Pieces,0)*isnull(RateID,0)) Amount,Branch,subcode,Maker into " & RepTranDB & ".Dbo.SKTagInWardRep" & Trim(Node_ID) & " "
        InsertQry = InsertQry & " from " & RepTranDB & ".Dbo.SKTagInWard" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' "

        ' Grouping by TagId merges a tag's own row with its stone and diamond rows, giving one
        ' line with both metal weight and DiaWtCt.
        InsertQry = InsertQry & " group by BRecdCompCode,RDate,TagId,Branch,SubCode,Maker "
        InsertQry = InsertQry & RepTitle


        ' On failure the print table is never built and the function returns False.
        If SKCREATE(InsertQry, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
            Exit Function
        End If


        ' The print table has one fixed name, not suffixed with Node_ID like the two work tables.
        Call SKCLEAR("SKTagInWardRepPrint", RepTranCon)
        If ChkSummary.Checked = False Then
            ' Detail layout: rows are grouped per party, branch, metal and product group, with
            ' ProductGroup placed in ProName and RepV set to 0. Apostrophes in PrintDates are
            ' doubled so the text stays one SQL literal; for example, a'b becomes 'a''b'.
            ' FromBranch names the branch whose CompCode matches BRecdCompCode.
            InsertQry = "select '" & Replace(Trim(PrintDates), "'", "''") & "' PrintDates,Metal,BranchName,Null SubProName,ProductGroup ProName,Party,SUM(Pieces) Pieces,SUM(GrsWeight) GrsWeight,SUM(NetWeight) NetWeight,SUM(DiamondPcs) DiamondPcs,SUM(DiaWtCt) DiaWtCt,SUM(Amount) Amount,Branch,0 SubCode,Maker,ProductGroup,0 RepV,(select Top 1 branch from " & MAINDB & ".Dbo.Branch where CompCode=D.BRecdCompCode) FromBranch into SKTagInWardRepPrint from SKTagInWardRep" & Trim(Node_ID) & " D "
            InsertQry = InsertQry & " group by BranchName,Branch,Metal,ProductGroup,Maker,Party,BRecdCompCode"
            InsertQry = InsertQry & " Order by Party,BranchName,ProductGroup "
        Else
            ' Summary layout drops the product group. Party fills both ProName and ProductGroup
            ' and RepV is 1, so each party, branch and source company collapses to one row per
            ' metal.
            InsertQry = "select '" & Replace(Trim(PrintDates), "'", "''") & "' PrintDates,Metal,BranchName,Null SubProName,Party ProName,Party,SUM(Pieces) Pieces,SUM(GrsWeight) GrsWeight,SUM(NetWeight) NetWeight,SUM(DiamondPcs) DiamondPcs,SUM(DiaWtCt) DiaWtCt,SUM(Amount) Amount,Branch,0 SubCode,Maker,Party ProductGroup,1 RepV,(select Top 1 branch from " & MAINDB & ".Dbo.Branch where CompCode=D.BRecdCompCode) FromBranch into SKTagInWardRepPrint from SKTagInWardRep" & Trim(Node_ID) & " D "
            InsertQry = InsertQry & " group by BranchName,Branch,Metal,Maker,Party,BRecdCompCode"
            InsertQry = InsertQry & " Order by Party,BranchName,ProductGroup "
        End If


        ' Table names here are unqualified, so this step depends on RepTranCon pointing at the
        ' database that holds this node's SKTagInWardRep table.
        If SKCREATE(InsertQry, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
            Exit Function
        End If

        ' Reached only when both creates succeeded.
        StockInward = True

    End Function

End Class
