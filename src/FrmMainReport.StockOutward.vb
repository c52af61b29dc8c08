' Builds a branch stock-outward report in three SQL stages, passing generated text to SKCLEAR and
' SKCREATE. StockOutward first unions tagged, untagged, stone and diamond rows issued to branches
' in the form's date range into a per-node work table, SKTagOutWard plus Node_ID, optionally also
' reading the same tables under the StrEstimate prefix. It then sums that table per tag into
' SKTagOutWardRep plus Node_ID, looking up names in MAINDB. Last, it rolls those rows into
' SKTagOutWardRepPrint by product group, or by party when ChkSummary is checked. Each stage reads
' the table the previous one wrote, so the order is fixed.
Imports ADODB
Imports System.Drawing.Image
Imports System.Drawing.Imaging
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class FrmMainReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the per-tag table and the print table are both created. PrintDates is
    ''' copied into every print row as a literal text column.
    ''' </summary>
    Private Function StockOutward(ByVal PrintDates As String)


        Dim MaxNo As Integer
        Dim Field As String

        ' Starts as False so that each Exit Function below reports failure to the caller.
        StockOutward = False
        Field = ""
        ' For tagged and untagged rows alike this column is cast as it is, so it holds the rate
        ' per piece and Amount below multiplies it by Pieces.
        Field = "RateID"

        Dim QurAll As String
        QurAll = ""
        MaxNo = 0
        ' Only indexes 0 and 1 are ever filled: index 0 stays empty and index 1 holds the
        ' StrEstimate prefix.
        Dim Split1(100) As String

        MaxNo = 0

        ' With a blank StrEstimate, MaxNo stays 0 and the loop makes one pass over the unprefixed
        ' tables. Otherwise a second pass reads StrEstimate & "TagedBranch" and the like, and adds
        ' its rows to the same union.
        If Trim(StrEstimate) <> "" Then
            MaxNo = 1
        End If
        QurAll = ""
        Dim ii As Integer

        For ii = 0 To MaxNo
            Split1(ii) = ""
            If ii = 1 Then
                Split1(ii) = StrEstimate
            End If
            ' Joins each pass's selects with union all, so the second pass's rows land in the same
            ' result as the first.
            If Trim(QurAll) <> "" Then
                QurAll = QurAll & " union all "
            End If
            ' Only the first select of pass 0 carries INTO, because SQL Server takes the target
            ' table from the first query of a union. Every later select must keep the same column
            ' count and order, since union all matches columns by position. All branches share the
            ' filters: IDate within the form's dates, De not 'Y', and IType BI or BS.
            QurAll = QurAll & " Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,LRNo,TransPort,LRDate,No_Bags,FormType,FormNo,CompCode,TransCompCode,Remarks,IDate RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,cast(" & Trim(Field) & " as Decimal(15,2)) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(ii = 0, " into " & RepTranDB & ".Dbo.SKTagOutWard" & Trim(Node_ID) & " ", "") & " from " & Split1(ii) & "TagedBranch T where IDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and isnull(T.IType,'') in('BI','BS') "
            ' Untagged rows also need RecIss='I'. On the prefixed pass, rows whose BckUp is 'Y'
            ' are skipped. A null rate becomes 0 here, so the later Pieces*RateId product never
            ' turns null.
            QurAll = QurAll & " union all Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,LRNo,TransPort,LRDate,No_Bags,FormType,FormNo,CompCode,TransCompCode,Null Remarks,IDate RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,cast(isnull(" & Trim(Field) & ",0) as decimal(15,2)) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & Split1(ii) & "NonTagedBranch T where IDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(ii > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I'  and isnull(T.IType,'') in('BI','BS') "

            ' Stone rows (DiaStone 'T') fill only the Stn columns. Pieces, weights and rate are 0,
            ' so summing them later adds nothing to the metal totals.
            QurAll = QurAll & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,LRNo,TransPort,LRDate,No_Bags,FormType,FormNo,CompCode,TransCompCode,Remarks,IDate RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0.00 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & Split1(ii) & "TagStoneBranch T where isnull(DiaStone,'')='T' and IDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and isnull(T.IType,'') in('BI','BS') "
            ' Grouping collapses all stone lines of one tag into a single row of sums.
            QurAll = QurAll & " group by TransCompCode,T.Maker,LRNo,TransPort,LRDate,No_Bags,FormType,FormNo,CompCode,BRecdCompCode,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"

            ' Mirror of the stone branch for DiaStone 'D', filling only the Dia columns.
            QurAll = QurAll & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,LRNo,TransPort,LRDate,No_Bags,FormType,FormNo,CompCode,TransCompCode,Remarks,IDate RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0.00 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & Split1(ii) & "TagStoneBranch T where isnull(DiaStone,'')='D' and  IDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and isnull(T.IType,'') in('BI','BS')"
            QurAll = QurAll & " group by TransCompCode,T.Maker,LRNo,TransPort,LRDate,No_Bags,FormType,FormNo,CompCode,BRecdCompCode,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"

            ' Same stone sums for untagged items, with the RecIss and BckUp filters of the
            ' untagged branch.
            QurAll = QurAll & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,LRNo,TransPort,LRDate,No_Bags,FormType,FormNo,CompCode,TransCompCode,Null Remarks,IDate RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0.00 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & Split1(ii) & "NonTagStoneBranch T where isnull(DiaStone,'')='T' and  IDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(ii > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I'  and isnull(T.IType,'') in('BI','BS') "
            QurAll = QurAll & " group by TransCompCode,T.Maker,LRNo,TransPort,LRDate,No_Bags,FormType,FormNo,CompCode,BRecdCompCode,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Diamond counterpart for untagged items, again with the RecIss and BckUp filters.
            QurAll = QurAll & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,LRNo,TransPort,LRDate,No_Bags,FormType,FormNo,CompCode,TransCompCode,Null Remarks,IDate RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0.00 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & Split1(ii) & "NonTagStoneBranch T where isnull(DiaStone,'')='D' and  IDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(ii > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I'  and isnull(T.IType,'') in('BI','BS') "
            QurAll = QurAll & " group by TransCompCode,T.Maker,LRNo,TransPort,LRDate,No_Bags,FormType,FormNo,CompCode,BRecdCompCode,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next

        ' SELECT INTO fails if the target table already exists, so the table is passed to SKCLEAR
        ' before the union is run. The Node_ID suffix gives each node its own work table.
        SKCLEAR("SKTagOutWard" & Trim(Node_ID), RepTranCon)
        SKCREATE(QurAll, TranCon)


        QurAll = "Select T.TransCompCode," &
            "0 Sno,P.ProName,S.SubProName,Null PlusDate,Null TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight," &
            "sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,sum(T.RateID) RateID," &
            "(select Top 1 branch from " & MAINDB & ".Dbo.Branch where CompCode=T.CompCode) Branch," &
            "(select Top 1 branch from " & MAINDB & ".Dbo.Branch where CompCode=T.BRecdCompCode) FromBranch," &
            "Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs" & ",sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt" & ",Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,Null SizeCode,Null Branch," & "Null PictPath,0 TagNo,Null Remarks,T.LRNo,(select top 1 cusname from " & MAINDB & ".dbo.Customer where cuscode=T.TransPort) TransPort,T.LRDate,T.No_Bags,T.FormType,T.FormNo" & " from " & RepTranDB & ".Dbo.SKTagOutWard" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode" & " left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" & " where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & " and isnull(T.De,'')<>'Y' "
        QurAll = QurAll & " group by T.TransCompCode,T.LRNo,TransPort,T.LRDate,T.No_Bags,T.FormType,T.FormNo,compcode,BRecdCompCode,proname,subproname,t.procode,t.subcode "
        QurAll = QurAll & " union all Select T.TransCompCode,1 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces," &
            "sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),sum(T.RateID),(select Top 1 branch from " & MAINDB & ".Dbo.Branch where CompCode=T.CompCode) Branch,(select Top 1 branch from " & MAINDB & ".Dbo.Branch where CompCode=T.BRecdCompCode) FromBranch" & ",'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs)" & ",sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt" & ",Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch," & "'' PictPath,0 TagNo,'' Remarks,Null LRNo,Null TransPort,Null LRDate,Null No_Bags,Null FormType,Null FormNo" & " from " & RepTranDB & ".Dbo.SKTagOutWard" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode" & " left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" & " where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & " and isnull(T.De,'')<>'Y' "
        QurAll = QurAll & " group by T.TransCompCode,compcode,BRecdCompCode "
        QurAll = QurAll & " Order By Sno"

        Dim Orders As String
        Orders = ""
        Dim QurRep As String
        QurRep = ""
        SKCLEAR("SKTagOutWardRep" & Trim(Node_ID), RepTranCon)
        ' The second stage makes one row per TransCompCode, RDate, TagId, Branch, SubCode and
        ' Maker, which merges a tag's metal, stone and diamond rows.
        QurRep = "select D.TransCompCode,RDate,TagId,"
        QurRep = QurRep & "(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
        QurRep = QurRep & "(Select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,"
        ' Product, product group and metal are reached through nested Top 1 lookups keyed by
        ' SubCode: SubCode to ProCode to the product's group code or metal code.
        QurRep = QurRep & "(Select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=" &
                "(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) ProName,"
        QurRep = QurRep & "(select top 1 ProductGroup from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode=" &
                "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where ProCode=" &
                "(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) ProductGroup,"
        QurRep = QurRep & "(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) Party," &
            "(Select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=" &
            "(select top 1 Metal from " & MAINDB & ".dbo.Product where Procode=" &
            "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode))) Metal,"
        ' For example, a tag row with Pieces 2 and RateID 1500.00 gives Amount 3000.00. Its stone
        ' rows have Pieces 0, so they add nothing. MAX picks the wastage and making values,
        ' because stone rows carry Null there and MAX ignores nulls.
        QurRep = QurRep & "sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,sum(Netweight) Netweight,sum(DiamondPcs) DiamondPcs,sum(DiaWtCt) DiaWtCt," &
            "max(WasPer) WasPer,max(WasGm) WasGm,max(McGm) McGm,max(McFix) McFix," &
            "Sum(isnull(Pieces,0)*isnull(RateID,0)) Amount,Branch,subcode,Maker into " & RepTranDB & ".Dbo.SKTagOutWardRep" & Trim(Node_ID) & " "
        QurRep = QurRep & " from " & RepTranDB & ".Dbo.SKTagOutWard" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' "
        QurRep = QurRep & " group by D.TransCompCode,RDate,TagId,Branch,SubCode,Maker "
        QurRep = QurRep & Orders
        ' If the per-tag table is not created, the user is told and the function ends with False,
        ' so the print table is never built from a missing source.
        If Not SKCREATE(QurRep, TranCon) Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Stock Reports")
            Exit Function
        Else

            ' Unlike the other work tables, the print table has no Node_ID suffix and is named
            ' without a database. It is cleared and created through RepTranCon.
            SKCLEAR("SKTagOutWardRepPrint", RepTranCon)
            ' In detail mode rows are grouped by ProductGroup, which also fills ProName, and RepV
            ' is 0.
            If ChkSummary.Checked = False Then
                ' Single quotes in PrintDates are doubled so the text stays one SQL literal: a
                ' value of Jan's becomes 'Jan''s'.
                QurRep = "select '" & Replace(Trim(PrintDates), "'", "''") & "' PrintDates,Metal,BranchName,Null SubProName,ProductGroup ProName,Party," &
                    "SUM(Pieces) Pieces,SUM(GrsWeight) GrsWeight,SUM(NetWeight) NetWeight," &
                    "SUM(DiamondPcs) DiamondPcs,SUM(DiaWtCt) DiaWtCt," &
                    "SUM(Amount) Amount,Branch,0 SubCode,Maker,ProductGroup,0 RepV," &
                    "(select Top 1 branch from " & MAINDB & ".Dbo.Branch where CompCode=D.TransCompCode) ToBranch" &
                    " into SKTagOutWardRepPrint from SKTagOutWardRep" & Trim(Node_ID) & " D "
                QurRep = QurRep & " group by BranchName,Branch,Metal,ProductGroup,Maker,Party,TransCompCode"
                QurRep = QurRep & " Order by Party,BranchName,ProductGroup "
            Else
                ' In summary mode Party fills both ProName and ProductGroup and RepV is 1, so the
                ' print table keeps the same columns as in detail mode.
                QurRep = "select '" & Replace(Trim(PrintDates), "'", "''") & "' PrintDates,Metal,BranchName,Null SubProName,Party ProName,Party," &
                    "SUM(Pieces) Pieces,SUM(GrsWeight) GrsWeight,SUM(NetWeight) NetWeight," &
                    "SUM(DiamondPcs) DiamondPcs,SUM(DiaWtCt) DiaWtCt," &
                    "SUM(Amount) Amount,Branch,0 SubCode,Maker,Party ProductGroup,1 RepV," &
                    "(select Top 1 branch from " & MAINDB & ".Dbo.Branch where CompCode=D.TransCompCode) ToBranch" &
                    " into SKTagOutWardRepPrint from SKTagOutWardRep" & Trim(Node_ID) & " D "
                ' Without ProductGroup in the grouping, each party's totals per branch, metal and
                ' receiving company come out as one row.
                QurRep = QurRep & " group by BranchName,Branch,Metal,Maker,Party,TransCompCode"
                ' ProductGroup in this ORDER BY is the alias, which here holds Party.
                QurRep = QurRep & " Order by Party,BranchName,ProductGroup "
            End If
            If Not SKCREATE(QurRep, RepTranCon) Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Stock Reports")
                Exit Function
            End If

            ' Reached only after both checked creates have succeeded.
            StockOutward = True
        End If

    End Function

End Class
