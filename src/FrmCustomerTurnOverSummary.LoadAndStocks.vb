' Builds per-node stock snapshot tables for the customer turnover form, after the form's Load
' fills its product, metal and branch pickers. Stocks unions tagged, non-tagged and stone rows
' received between a fixed start date and the given date into SKCTOSRLUSS<node>. It then sums them
' per product, sub-product, tag type, size, branch and tag into SKCTOSRLUSS1<node>, adding a
' stock-group (or product) name and a metal name. Each call replaces both tables, so a caller must
' read SKCTOSRLUSS1 before calling Stocks again for another date. StrFilter is appended to every
' branch and to the summary query, so it must begin with " and" and use alias T.
Imports System.Data.SqlClient

Partial Public Class FrmCustomerTurnOverSummary
    Inherits System.Windows.Forms.Form

    Private Sub FrmCustomerTurnOverSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' The product list gets an extra "ALL PRODUCT" entry; the view code treats item 0 as
        ' select-all and skips it when collecting codes.
        CboProduct = FillListView(CboProduct, 550, "select StockGroup Name,StockgroupCode Code from StockGroup where isnull(Active,'')<>'N' ", MainCon, "ALL PRODUCT")
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        ' Val turns a blank or non-numeric DEFAULTBRANCHCODE into 0, which lists all active
        ' branches by name. Otherwise the default branch gets Rno 1 and the others Rno 2, so the
        ' default branch is listed first. For example, a value of 5 puts branch 5 at the top.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        ' Selecting the first metal means the view starts with a metal filter on, because any
        ' non-blank metal text adds one.
        If CboMetal.Items.Count > 0 Then CboMetal.Text = CboMetal.Items(0)
    End Sub
    Private Sub Stocks(ByVal StrFilter As String, ByVal StrDate As String)
        Dim StrSql As String = "", StrSql1 As String = ""
        Dim dt1 As Date, TotCnt As Integer
        Dim btypes() As String
        Dim ObjTranCon As SqlConnection, ST As String
        Dim RateId As Boolean = False, dtRev As Date, EstBr As String = ""
        ' Every RDate range starts at this fixed date, so the stock is cumulative from here up to
        ' dt1 and not limited to the report period.
        dtRev = "31/Dec/2000"
        ' The summary table is cleared here and again before it is rebuilt, so a failure in
        ' between leaves no stale rows from an earlier date.
        SKCLEAR("SKCTOSRLUSS1" & Trim(Node_ID), RepTranCon)
        ' StrDate arrives as "dd/MMM/yyyy" text from the callers and is reformatted the same way
        ' in every WHERE clause below.
        dt1 = CDate(StrDate)
        ' ST is the column name spliced into isnull(ST,0)*Pieces. Each row's RateId is therefore
        ' rate times pieces, and the summary later divides the summed RateId by the summed pieces
        ' to get an average rate.
        ST = "RateID"
        ' Product.Metal is refreshed through the ProductGroup, StockGroup, StockType and Metal
        ' chain so that the MetalName lookup in the summary reads current values. This runs on
        ' every call, including each pass of the per-date loops.
        SKCREATE("update Product set Metal=B.MetalName from Product A,(select ProCode,(select top 1 MetalCode from Metal where Metal_code=(select top 1 Metal_Code from StockType where StockTypeCode=(select top 1 StockTypeCode from StockGroup where StockGroupcode=(select top 1 StockgroupCode from ProductGroup where ProductGroupCode=D.ProductGroupCode)))) MetalName from Product D) B where A.ProCode=B.ProCode", MainCon)
        '***************** Estimate Code Refering Here ********************
        EstBr = ""
        ' EstBr stays empty unless both ESTIMATESERVER and ESTIMATECODE are set. An empty EstBr
        ' means a single pass over the local tables.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            EstBr = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(EstBr) <> "" Then
                If Trim(UCase(compcode)) = "SRRE0" Then
                    ' For this one company code, the estimate code is replaced by a fixed code.
                    EstBr = "SRRB4"
                End If
                EstBr = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & EstBr
                ' Mid from Len-3 takes the last four characters of TRANDB. For example,
                ' "TRANDATA12" contributes "TA12", which gives the prefix "server.codeTA12.Dbo.".
                EstBr = EstBr & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        '********************************************************************************************
        ObjTranCon = New SqlConnection
        StrSql = ""
        ObjTranCon.ConnectionString = TranStr
        ObjTranCon.Open()
        TotCnt = 0
        ' Only slots 0 and 1 are ever filled: slot 0 is an empty prefix for the local tables, and
        ' slot 1 is the estimate prefix.
        ReDim btypes(100)
        TotCnt = 0
        ' TotCnt 1 adds a second pass that reads the same table names through the estimate-server
        ' prefix.
        If Trim(EstBr) <> "" Then
            TotCnt = 1
        End If
        StrSql = ""
        ' Each pass appends eight SELECTs: tagged items, non-tagged receipts and issues, tag
        ' stones and diamonds, and non-tagged stones and diamonds, each split into receipts and
        ' issues.
        For CNT As Integer = 0 To TotCnt
            btypes(CNT) = ""
            If CNT = 1 Then btypes(CNT) = EstBr
            ' Passes are joined with UNION ALL, so duplicate rows from the two sources are both
            ' kept.
            If Trim(StrSql) <> "" Then StrSql = StrSql & " union all "
            ' The INTO clause appears only in the first SELECT of pass 0, as a union needs it
            ' there to create the table. A tagged item counts while its IDate is blank or later
            ' than dt1, that is, while it was still unissued on that day.
            StrSql = StrSql & " Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(ST) & ",0)*isnull(Pieces,0) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(CNT = 0, " into " & RepTranDB & ".Dbo.SKCTOSRLUSS" & Trim(Node_ID) & " ", "") & " from " & btypes(CNT) & "Taged T where Rdate Between '" & Format(dtRev, "dd/MMM/yyyy") & "' and '" & Format(dt1, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(dt1, "dd/MMM/yyyy") & "') "
            ' StrFilter is placed before any GROUP BY that follows, so it filters rows and never
            ' groups.
            StrSql = StrSql & StrFilter
            ' The BckUp condition is added only on the estimate pass (CNT > 0).
            StrSql = StrSql & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(ST) & ",0)*isnull(Pieces,0) RateID,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & btypes(CNT) & "NonTaged T where Rdate Between '" & Format(dtRev, "dd/MMM/yyyy") & "' and '" & Format(dt1, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(CNT > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & " and RecIss='R' "
            StrSql = StrSql & StrFilter
            ' Issue rows are negated so that the sums net to a balance. For example, 10 pieces
            ' received and 4 issued leave 6.
            StrSql = StrSql & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight,isnull(LessWeight,0)*-1 LessWeight,(isnull(Pieces,0)*isnull(" & Trim(ST) & ",0))*-1 RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & btypes(CNT) & "NonTaged T where Rdate Between '" & Format(dtRev, "dd/MMM/yyyy") & "' and '" & Format(dt1, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(CNT > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            StrSql = StrSql & StrFilter
            ' DiaStone 'T' rows fill only the stone columns and 'D' rows only the diamond columns,
            ' so the two never mix in the summed totals.
            StrSql = StrSql & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & btypes(CNT) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(dtRev, "dd/MMM/yyyy") & "' and '" & Format(dt1, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(dt1, "dd/MMM/yyyy") & "') "
            StrSql = StrSql & StrFilter
            ' Remarks is a real column in the tag-stone branches, so it joins the grouping; the
            ' non-tagged branches select Null and leave it out.
            StrSql = StrSql & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            StrSql = StrSql & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & btypes(CNT) & "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(dtRev, "dd/MMM/yyyy") & "' and '" & Format(dt1, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(dt1, "dd/MMM/yyyy") & "') "
            StrSql = StrSql & StrFilter
            StrSql = StrSql & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            StrSql = StrSql & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & btypes(CNT) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(dtRev, "dd/MMM/yyyy") & "' and '" & Format(dt1, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(CNT > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            StrSql = StrSql & StrFilter
            StrSql = StrSql & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' This is the issue counterpart of the branch above, with every stone measure negated.
            StrSql = StrSql & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0))*-1 StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0))*-1 StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0))*-1 StonePcs,0 DiamondPcs,sum(isnull(Amount,0))*-1 StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0))*-1 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & btypes(CNT) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(dtRev, "dd/MMM/yyyy") & "' and '" & Format(dt1, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(CNT > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            StrSql = StrSql & StrFilter
            StrSql = StrSql & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            StrSql = StrSql & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & btypes(CNT) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(dtRev, "dd/MMM/yyyy") & "' and '" & Format(dt1, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(CNT > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            StrSql = StrSql & StrFilter
            StrSql = StrSql & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            StrSql = StrSql & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0))*-1 DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0))*-1 DiaWtGm,0 StonePcs,sum(isnull(Pieces,0))*-1 DiamondPcs,0 StoneAmt,sum(isnull(Amount,0))*-1 DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0))*-1 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & btypes(CNT) & "NonTagStone T where isnull(DiaStone,'')='D'  and  Rdate Between '" & Format(dtRev, "dd/MMM/yyyy") & "' and '" & Format(dt1, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(CNT > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I' "
            StrSql = StrSql & StrFilter
            StrSql = StrSql & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next

        ' The detail table is cleared before the SELECT INTO recreates it; otherwise the create
        ' would fail on an existing table.
        SKCLEAR("SKCTOSRLUSS" & Trim(Node_ID), RepTranCon)
        '*******************
        SKCREATE(StrSql, TranCon)
        '*******************
        RateId = True
        ' In the product view the StockGroup column holds the product name, so callers that match
        ' on StockGroup get per-product stock.
        If RadioProduct.Checked = True Then
            StrSql1 = "Select (Select Top 1 ProName from " & MAINDB & ".Dbo.Product where Procode=(select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.Subcode)) StockGroup,"
        Else
            StrSql1 = "Select (select top 1 StockGroup from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode=(Select Top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.Subcode)))) StockGroup,"
        End If
        ' The metal name is looked up through Product.Metal, which the update at the start of this
        ' method has just refreshed.
        StrSql1 = StrSql1 & "(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=(Select Top 1 Metal from " & MAINDB & ".Dbo.Product where Procode=(select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.Subcode))) MetalName,"
        ' Grouping includes TagId, so each tag stays a separate row. Remarks carries the average
        ' rate: for example, rate 100 on 2 pieces and rate 130 on 1 piece give 330/3 = 110.00. The
        ' CASE yields Null when the pieces sum to 0. The inner join on Product drops rows whose
        ' ProCode has no product, while the left join keeps rows without a sub-product.
        StrSql1 = StrSql1 & "0 maker,0 DesignCode,0 StyleCode,0 ColourCode,0 Sno,P.ProName,S.SubProName,Null PlusDate," & IIf(RateId = True, " T.TagId", " Null") & " TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,Null PictPath,0 TagNo," & IIf(RateId = True, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into " & RepTranDB & ".Dbo.SKCTOSRLUSS1" & Trim(Node_ID) & " from " & RepTranDB & ".Dbo.SKCTOSRLUSS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(dtRev, "dd/MMM/yyyy") & "' and '" & Format(dt1, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "
        ' The same filter is applied again on the detail table, which also uses alias T.
        StrSql1 = StrSql1 & StrFilter
        StrSql1 = StrSql1 & " group by T.TagType,T.SizeCode,T.branch,proname,subproname,t.procode,t.subcode " & IIf(RateId = True, ",T.TagId", "") & ""
        SKCLEAR("SKCTOSRLUSS1" & Trim(Node_ID), RepTranCon)

        SKCREATE(StrSql1, TranCon)
        ' This closes the connection opened at the start of this method.
        ObjTranCon.Close()
    End Sub
End Class
