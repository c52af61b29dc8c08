' Builds a tag stock report in two SQL passes and shows it in the Msf grid. The first pass groups
' the per-node table SKTAGMINUS<Node_ID> into SKTAGRep<Node_ID> with SELECT INTO, optionally
' filtered by stock or plus age. AgeCompareOperator lets only listed comparison operators into
' that filter. The second pass reads SKTAGRep back as a union of header, detail and total rows
' whose layout follows the summary, size-wise, designer and product-wise checkboxes. Sno tags each
' row's kind, and 'ZZZ…' sort keys push totals after the groups they close. The grid hides, sizes
' and colours by position and Sno, and both work tables are cleared at the end.
Imports System.Data.SqlClient
Partial Public Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form

    Dim EntMode As Integer
    Dim SkCon As String

    ''' <summary>
    ''' StrFilt is appended right after the GROUP BY of the first pass, so it must be text that can
    ''' follow a GROUP BY there, such as a HAVING condition, or be empty. It goes into the SQL as
    ''' is.
    ''' </summary>
    Public Sub ViewsSRRA4(ByVal StrFilt As String)
        ' This screen has no branch-wise option (the minus report's ChkBranchWise): the report is not split by branch.
        Dim BranchWise As Boolean = False
        Dim CN2 As New SqlConnection
        Dim da2 As SqlDataAdapter
        Dim ds2 As DataSet
        Dim strSql As String = ""
        Dim TRANDB As String = conset.TRANDB & ".Dbo."
        ' The report is read back over TranStr. The table is created through TranCon and cleared
        ' through RepTranCon, and every work table is named with RepTranDB.Dbo.
        CN2.ConnectionString = conset.TranStr

        strSql = ""
        ' SELECT INTO below creates SKTAGRep<Node_ID>, and SQL Server refuses to create a table
        ' that already exists, so this clear runs first. The Node_ID suffix gives each node its
        ' own work table.
        conset.SKCLEAR("SKTAGRep" & Trim(conset.Node_ID), conset.RepTranCon)
        ' Each result row is one tag group. It carries the earliest stock and plus dates and the
        ' largest ages in the group, with size, branch, salesman, sub-product, product and maker
        ' names looked up by code in MAINDB.
        strSql = "select OrderRepairNo,min(StockDate) StockDate,min(PlusDate) PlusDate,max(StkAge) StkAge,max(PluAge) PluAge,RDate,TagId,DealerTagId HUID,"
        strSql = strSql & "(Select top 1 SizeName from " & conset.MAINDB & ".Dbo.SizeMaster with (nolock) where SizeCode=isnull(D.SizeCode,0)) SizeName,"
        strSql = strSql & "(Select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch with (nolock) where BranchCode=D.Branch) BranchName,"
        strSql = strSql & "(Select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=D.SalesMan) SalesManName,"
        ' IDate joins the day as dd/mm/yyyy (style 103) with the time of the earliest IUpTime.
        ' Style 100 ends in a time such as " 2:05PM"; Right 7 takes that part and LTrim drops the
        ' pad space.
        strSql = strSql & "CONVERT(varchar,idate,103) + ' ' + LTrim(Right(CONVERT(Varchar(40), min(IUpTime), 100),7)) IDate,"
        strSql = strSql & "(Select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) SubProName,"
        strSql = strSql & "(Select top 1 ProName from " & conset.MAINDB & ".Dbo.Product with (nolock) where ProCode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode)) ProName,"
        strSql = strSql & "(Select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer with (nolock) where CusCode=D.Maker) Party,"
        ' Amount is the sum of pieces times RateID. Example: 2 pieces at 1500 and 1 at 800 give
        ' 3800. A NULL on either side counts as 0.
        strSql = strSql & "sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,sum(Netweight) Netweight,sum(DiamondPcs) DiamondPcs,sum(DiaWtCt) DiaWtCt,max(WasPer) WasPer,max(WasGm) WasGm,max(McGm) McGm,max(McFix) McFix,Sum(isnull(Pieces,0)*isnull(RateID,0)) Amount,Branch,subcode,Maker,PictPath into " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " "
        ' Rows flagged de = 'Y' are left out; a NULL de counts as not flagged.
        strSql = strSql & " from " & conset.RepTranDB & ".Dbo.SKTAGMINUS" & Trim(conset.Node_ID) & " D where isnull(de,'')<>'Y' "
        ' The age filter is added only when TxtAge holds a non-zero number and CboAge holds an
        ' allowed operator, so an age of 0 or non-numeric text turns it off. Example: ">=" and 30
        ' with RadioStockDate add " and isnull(StkAge,0)>=30"; otherwise PluAge is compared. The
        ' condition sits in WHERE, so it drops source rows before they are grouped.
        Dim AgeOp As String = AgeCompareOperator(Trim(CboAge.Text))
        If Val(TxtAge.Text) <> 0 AndAlso AgeOp <> "" Then
            If RadioStockDate.Checked = True Then
                strSql = strSql & " and isnull(StkAge,0)" & AgeOp & Val(TxtAge.Text)
            Else
                strSql = strSql & " and isnull(PluAge,0)" & AgeOp & Val(TxtAge.Text)
            End If
        End If
        ' Grouping keeps tags apart by size, HUID, issue time, salesman, dates, tag, branch,
        ' sub-product, maker, picture and order number, so one tag split over several source rows
        ' is summed into one line.
        strSql = strSql & " group by isnull(SizeCode,0),DealerTagId,IDate,IUpTime,SalesMan,RDate,TagId,Branch,SubCode,Maker,PictPath,OrderRepairNo "
        strSql = strSql & StrFilt
        ' A failed create shows the retry message and leaves at once, without reading the report
        ' or clearing either work table.
        If conset.SKCREATE(strSql, conset.TranCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Manohar") : Exit Sub : End If
        strSql = ""
        ' Detail layout: one Sno 10 row per grouped tag, plus header and total rows built from the
        ' same table. Sno 0 heads a product, 1 heads a sub-product, 99 totals a sub-product, 999
        ' totals a product and 9999 totals the report. The grid colours rows by these numbers.
        If Chksummary.Checked = False Then
            ' Each CASE has no ELSE, so a zero becomes NULL and shows as a blank cell; pieces are
            ' also cast to int.
            strSql = " Select 10 Sno,Convert(varchar,RDate,103) Dates,TagId,HUID,SizeName,BranchName,SubProName,Party,cast((Case when isnull(Pieces,0)<>0 then Pieces end) as int) Pieces,(Case when isnull(GrsWeight,0)<>0 then GrsWeight end) GrsWeight,(Case when isnull(NetWeight,0)<>0 then NetWeight end) NetWeight,(Case when isnull(DiamondPcs,0)<>0 then DiamondPcs end) DiaPcs,"
            strSql = strSql & " (Case when isnull(DiaWtCt,0)<>0 then DiaWtCt end) DiaWtCt,(Case when isnull(WasPer,0)<>0 then WasPer end) WasPer,(Case when isnull(WasGm,0)<>0 then WasGm end) WasGm,(Case when isnull(McGm,0)<>0 then McGm end) McGm,(Case when isnull(McFix,0)<>0 then McFix end) McFix,(Case when isnull(Amount,0)<>0 then Amount end) Amount,RDate,Branch,subCode,Maker,"
            strSql = strSql & " ProName,SubProName SName,PictPath,IDate,SalesmanName,convert(varchar,StockDate,103) StockDate,StkAge,convert(varchar,PlusDate,103) PlusDate,PluAge,OrderRepairNo from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
            ' Every SELECT in the union lists the same columns in the same order. Column names
            ' come from the first SELECT, so ORDER BY refers to Dates, TagId, HUID and the rest as
            ' named there.
            strSql = strSql & " union all"
            ' The product header puts the product name in the TagId column. Its SName is NULL,
            ' which SQL Server sorts before any text, so it comes ahead of that product's
            ' sub-product rows.
            strSql = strSql & " Select 0 Sno,Null Dates,ProName TagId,Null HUID,Null SizeName,"
            strSql = strSql & IIf(BranchWise = True, "BranchName", "Null")
            strSql = strSql & " BranchName,Null SubProName,Null Party,"
            strSql = strSql & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
            strSql = strSql & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
            strSql = strSql & " ProName,Null SName,Null PictPath,Null IDate,Null SalesmanName,Null StockDate,Null StkAge,Null PluDate,Null PluAge,Null OrderRepairNo from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
            strSql = strSql & " group by ProName" & IIf(BranchWise = True, ",BranchName", "")
            strSql = strSql & " union all"
            ' The sub-product header has the same SName as that sub-product's tags, and its Sno of
            ' 1 sorts it before their Sno 10 rows and the Sno 99 total.
            strSql = strSql & " Select 1 Sno,Null Dates,SubProName TagId,Null HUID,Null SizeName,"
            strSql = strSql & IIf(BranchWise = True, "BranchName", "Null")
            strSql = strSql & " BranchName,Null SubProName,Null Party,"
            strSql = strSql & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
            strSql = strSql & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
            strSql = strSql & " ProName,SubProName SName,Null PictPath,Null IDate,Null SalesmanName,Null StockDate,Null StkAge,Null PluDate,Null PluAge,Null OrderRepairNo from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
            strSql = strSql & " group by SubProName,subCode,ProName" & IIf(BranchWise = True, ",BranchName", "")
            strSql = strSql & " union all"
            ' The sub-product total puts the name in SubProName and sums only the weights, pieces,
            ' diamonds and amount. Wastage and making-charge columns stay NULL on every total row.
            strSql = strSql & " Select 99 Sno,Null Dates,Null TagId,Null HUID,Null SizeName,"
            strSql = strSql & IIf(BranchWise = True, "BranchName", "Null")
            strSql = strSql & " BranchName,SubProName,Null Party,"
            strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
            strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
            strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,"
            strSql = strSql & " ProName,SubProName SName,Null PictPath,Null IDate,Null SalesmanName,Null StockDate,Null StkAge,Null PluDate,Null PluAge,Null OrderRepairNo from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
            strSql = strSql & " group by SubProName,D.SubCode,D.ProName" & IIf(BranchWise = True, ",BranchName", "")
            strSql = strSql & " union all"
            ' SName 'ZZZ…' sorts the product total after every sub-product name of that product.
            ' For RING with BAND and CHAIN, its Sno 999 row follows both of their groups.
            strSql = strSql & " Select 999 Sno,Null Dates,Null TagId,Null HUID,Null SizeName,"
            strSql = strSql & IIf(BranchWise = True, "BranchName", "Null")
            strSql = strSql & " BranchName,isnull(ProName,'') + ' ( TOTAL )'  SubProName,Null Party,"
            strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
            strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
            strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,Null IDate,Null SalesmanName,Null StockDate,Null StkAge,Null PluDate,Null PluAge,Null OrderRepairNo from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
            strSql = strSql & " group by ProName" & IIf(BranchWise = True, ",BranchName", "")
            strSql = strSql & " union all"
            ' ProName and SName 'ZZZ…' put the grand total after every product. The row sums the
            ' whole table, with no GROUP BY.
            strSql = strSql & " Select 9999 Sno,Null Dates,Null TagId,Null HUID,Null SizeName,"
            strSql = strSql & IIf(BranchWise = True, "'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'", "Null")
            strSql = strSql & " BranchName,'GRAND TOTAL'  SubProName,Null Party,"
            strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
            strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
            strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,Null IDate,Null SalesmanName,Null StockDate,Null StkAge,Null PluDate,Null PluAge,Null OrderRepairNo from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
            strSql = strSql & " "
            If BranchWise = True Then
                strSql = strSql & " union all"
                strSql = strSql & " Select -1 Sno,Null Dates,BranchName TagId,Null HUID,Null SizeName,BranchName,Null SubProName,Null Party,"
                strSql = strSql & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                strSql = strSql & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
                strSql = strSql & " Null ProName,Null SName,Null PictPath,Null IDate,Null SalesmanName,Null StockDate,Null StkAge,Null PluDate,Null PluAge,Null OrderRepairNo from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
                strSql = strSql & " group by BranchName"
                strSql = strSql & " union all"
                strSql = strSql & " Select 9998 Sno,Null Dates,'TOTAL' TagId,Null HUID,Null SizeName,"
                strSql = strSql & IIf(BranchWise = True, "BranchName", "Null")
                strSql = strSql & " BranchName,'GRAND TOTAL'  SubProName,Null Party,"
                strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,Null IDate,Null SalesmanName,Null StockDate,Null StkAge,Null PluDate,Null PluAge,Null OrderRepairNo from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                strSql = strSql & " group by BranchName "
                strSql = strSql & " Order by BranchName,ProName,SName,Sno,RDate,Party,GrsWeight "
            Else
                ' BranchWise is False here, so this ordering is used: product, SName and Sno place
                ' the headers and totals, then date, branch, maker and weight order the tags
                ' within a sub-product.
                strSql = strSql & " Order by ProName,SName,Sno,RDate,BranchName,Party,GrsWeight"
            End If
        ElseIf ChkSizeWise.Checked = True Then
            strSql = ""
            strSql = strSql & " Select 10 Sno,Null Dates,isnull(SubProName,'') PartyName,Null BranchName,isnull(SizeName,'') SubProName,isnull(ProName,'') Party,"
            strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
            strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
            strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,isnull(SubProName,'') SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
            strSql = strSql & " group by ProName,isnull(SizeName,''),isnull(SubProName,'')"
            ' With ChkDesigner also ticked, a Sno 11 row per maker is added under each size. It
            ' has the maker name in PartyName and the same sort keys as the Sno 10 row, so it
            ' follows it.
            If ChkDesigner.Checked = True Then
                strSql = strSql & " union all"
                strSql = strSql & " Select 11 Sno,Null Dates,isnull(Party,'') PartyName,Null BranchName,isnull(SizeName,'') SubProName,isnull(ProName,'') Party,"
                strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,isnull(SubProName,'') SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                strSql = strSql & " group by isnull(Party,'') ,ProName,isnull(SizeName,''),isnull(SubProName,'')"
            End If
            strSql = strSql & " union all"
            ' Sno 0 heads each product. Party holds the product name for the sort and ProName is
            ' NULL, so the header sorts before that product's rows.
            strSql = strSql & " Select 0 Sno,Null Dates,isnull(ProName,'') PartyName,Null BranchName,Null SubProName,isnull(ProName,'') Party,"
            strSql = strSql & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
            strSql = strSql & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,"
            strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,Null SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
            strSql = strSql & " group by isnull(ProName,'')"
            strSql = strSql & " union all"
            ' Sno 998 totals each sub-product. It has the same Party, ProName and SName as that
            ' sub-product's Sno 10 and 11 rows and a higher Sno, so it comes right after them.
            strSql = strSql & " Select 998 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,isnull(ProName,'') Party,"
            strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
            strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
            strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,isnull(ProName,'') ProName,isnull(SubProName,'') SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
            strSql = strSql & " group by isnull(ProName,''),isnull(SubProName,'')"

            strSql = strSql & " union all"
            ' Sno 999 closes each product; its 'ZZZ…' ProName sorts it after all of that product's
            ' sub-product rows.
            strSql = strSql & " Select 999 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,isnull(ProName,'') Party,"
            strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
            strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
            strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
            strSql = strSql & " group by isnull(ProName,'')"
            strSql = strSql & " union all"
            ' The grand total's Party is a longer run of Z than any product name in the report is
            ' expected to reach, so it sorts last.
            strSql = strSql & " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
            strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
            strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
            strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
            strSql = strSql & " "
            strSql = strSql & " Order by Party,ProName,SName,Sno,RDate,BranchName"
        ElseIf ChkDesigner.Checked = True Then
            strSql = ""
            ' The user chooses the designer layout while the report is being built: Yes gives
            ' makers per sub-product, No gives a product and maker summary.
            If MsgBox("SubProduct Wise", vbQuestion + vbYesNo, "R.Manohar") = vbYes Then
                ' Sno 10 puts the maker in SubProName, the product in Party and the sub-product in
                ' ProName. The sort therefore runs product, then sub-product, then maker rows, all
                ' with SName 'ZZZ…'.
                strSql = "Select 10 Sno,Null Dates,Null PartyName,Null BranchName,isnull(Party,'') SubProName,isnull(ProName,'') Party, cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,"
                strSql = strSql & " (Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,"
                strSql = strSql & " (Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs, (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,"
                strSql = strSql & " (Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount, Null RDate,Null Branch,Null subCode,Null Maker,SubProName ProName,"
                strSql = strSql & " 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " group by SubProName,ProName,Party "
                strSql = strSql & " union all "
                strSql = strSql & " Select 0 Sno,Null Dates,ProName PartyName,Null BranchName,Null SubProName,ProName Party, Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs, Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,"
                strSql = strSql & " Null McFix,Null Amount, Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,Null SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  group by ProName "
                strSql = strSql & " union all "
                ' The sub-product header appends '.' to its name in PartyName. Its NULL SName
                ' sorts it before the maker rows and the Sno 99 total of the same sub-product.
                strSql = strSql & " Select 1 Sno,Null Dates,isnull(SubProName,'') + '.' PartyName,Null BranchName,Null SubProName,ProName Party, Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs, Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,"
                strSql = strSql & " Null McFix,Null Amount, Null RDate,Null Branch,Null subCode,Null Maker,SubProName ProName,Null SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  group by SubProName ,ProName"
                strSql = strSql & " union all "
                ' Sno 99 totals a sub-product under its makers. Its ProName and SName match the
                ' maker rows, and Sno 99 sorts after their 10.
                strSql = strSql & " Select 99 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,ProName Party, cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,"
                strSql = strSql & " (Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,"
                strSql = strSql & " (Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs, (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,"
                strSql = strSql & " (Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount, Null RDate,Null Branch,subCode,Null Maker,SubProName ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'"
                strSql = strSql & " SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  group by ProName,subcode,SubProName "
                strSql = strSql & " union all "
                ' Sno 999 totals each product with ProName 'ZZZ…', after all of its sub-products.
                strSql = strSql & " Select 999 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,ProName Party, cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,"
                strSql = strSql & " (Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,"
                strSql = strSql & " (Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs, (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,"
                strSql = strSql & " (Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount, Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'"
                strSql = strSql & " SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  group by ProName "
                strSql = strSql & " union all "
                strSql = strSql & " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party, "
                strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,"
                strSql = strSql & " (Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs, "
                strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                strSql = strSql & " Order by Party,ProName,SName,Sno,RDate,BranchName"
            Else
                strSql = strSql & " Select 10 Sno,Null Dates,Null PartyName,Null BranchName,"
                ' ChkProductWiseSummary flips the nesting. Checked, makers are listed under
                ' products and Party holds the product. Unchecked, products are listed under
                ' makers and Party holds the maker.
                If ChkProductWiseSummary.Checked = True Then
                    strSql = strSql & "isnull(Party,'') SubProName,isnull(ProName,'') Party,"
                Else
                    strSql = strSql & "isnull(ProName,'') SubProName,Party,"
                End If
                strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                ' The line's ProName mirrors that choice, holding the maker when checked and the
                ' product otherwise. The query still groups by both.
                strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker," & IIf(ChkProductWiseSummary.Checked = True, "Party", "ProName") & " ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                strSql = strSql & " group by ProName,Party"
                strSql = strSql & " union all"
                ' Sno 0 heads each group: the product when checked, else the maker. Its NULL
                ' ProName sorts it before the group's rows.
                strSql = strSql & " Select 0 Sno,Null Dates,"
                If ChkProductWiseSummary.Checked = True Then
                    strSql = strSql & "ProName PartyName,Null BranchName,Null SubProName,ProName Party,"
                Else
                    strSql = strSql & "Party PartyName,Null BranchName,Null SubProName,Party,"
                End If
                strSql = strSql & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                strSql = strSql & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,"
                strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,Null SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                If ChkProductWiseSummary.Checked = True Then
                    strSql = strSql & " group by ProName"
                Else
                    strSql = strSql & " group by Party"
                End If
                strSql = strSql & " union all"
                ' Sno 999 totals each group. Its 'ZZZ…' ProName places it after the group's rows,
                ' and Party keeps it in the same group.
                strSql = strSql & " Select 999 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,"
                If ChkProductWiseSummary.Checked = True Then
                    strSql = strSql & "ProName Party,"
                Else
                    strSql = strSql & "Party,"
                End If
                strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                If ChkProductWiseSummary.Checked = True Then
                    strSql = strSql & " group by ProName"
                Else
                    strSql = strSql & " group by Party"
                End If
                strSql = strSql & " union all"
                ' The grand total sums the whole table, with the long Z Party so it sorts last.
                strSql = strSql & " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
                strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                strSql = strSql & " "
                strSql = strSql & " Order by Party,ProName,SName,Sno,RDate,BranchName"
            End If
        Else
            ' Plain summary: a Sno 1 row per product, and, unless ChkProductWiseSummary is
            ' checked, a Sno 10 row per sub-product under it. Party is NULL on both and SName is
            ' 'ZZZ…', so within a product the order falls to Sno: the product line first, then its
            ' sub-products.
            strSql = ""
            strSql = strSql & " Select 1 Sno,Null Dates,Null PartyName,"
            strSql = strSql & IIf(BranchWise = True, "BranchName", "Null")
            strSql = strSql & " BranchName,isnull(ProName,'') SubProName,Null Party,"
            strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
            strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
            strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
            strSql = strSql & " group by ProName" & IIf(BranchWise = True, ",BranchName", "")
            If ChkProductWiseSummary.Checked = False Then
                strSql = strSql & " union all"
                strSql = strSql & " Select 10 Sno,Null Dates,Null PartyName,"
                strSql = strSql & IIf(BranchWise = True, "BranchName", "Null")
                strSql = strSql & " BranchName,SubProName,Null Party,"
                strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                strSql = strSql & " group by SubProName,subCode,ProName" & IIf(BranchWise = True, ",BranchName", "")
            End If
            strSql = strSql & " union all"
            ' Only the grand total has a Party set; ORDER BY starts with Party and NULLs sort
            ' first, so it falls after every other row.
            strSql = strSql & " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
            strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
            strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
            strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
            strSql = strSql & " "
            If BranchWise = True Then
                strSql = strSql & " union all"
                strSql = strSql & " Select 0 Sno,Null Dates,Null PartyName,BranchName BranchName,BranchName SubProName,Null Party,"
                strSql = strSql & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                strSql = strSql & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,"
                strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                strSql = strSql & " group by BranchName"
                strSql = strSql & " union all"
                strSql = strSql & " Select 999 Sno,Null Dates,Null PartyName,BranchName,BranchName  SubProName,Null Party,"
                strSql = strSql & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                strSql = strSql & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                strSql = strSql & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                strSql = strSql & "  group by Branch,BranchName "
                strSql = strSql & " Order by Party,BranchName,ProName,SName,Sno,RDate "
            Else
                strSql = strSql & " Order by Party,ProName,SName,Sno,RDate,BranchName"
            End If
        End If


        ' CN2 is handed over closed, so the adapter opens it for the fill and closes it again.
        da2 = New SqlDataAdapter(strSql, CN2)
        ds2 = New DataSet
        da2.Fill(ds2, "SKTagsV")

        With Msf
            .Visible = True
            Dim S As New Font("BebasNeue-Bold", 11, FontStyle.Regular)
            .Font = S
            .DataSource = Nothing
            .DataSource = ds2.Tables("SKTagsV")
            ' The column indexes below are positional and follow the column order of the chosen
            ' SELECT. Adding or moving a column in any query above shifts which column each width
            ' or hide applies to.
            .Cols(0).Visible = False
            Dim Ft1 As New Font("Times New Roman", 10, FontStyle.Bold)
            .Font = Ft1
            .Rows.DefaultSize = 20
            ' Chksummary covers the size-wise, designer and plain layouts. All of them return the
            ' same 23 columns in the same order, so one set of indexes serves them; the detail
            ' layout returns more columns and has its own set.
            If Chksummary.Checked = True Then
                .Cols(1).Visible = False
                .Cols(2).Width = 200
                ' Free merging joins adjacent cells with equal text in the columns allowed to
                ' merge, so a value repeated down consecutive rows shows once.
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Cols(2).AllowMerging = True
                .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop
                .Cols(3).Visible = False
                .Cols(4).Width = 200
                .Cols(5).Visible = False
                .Cols(6).Width = 75
                .Cols(7).Width = 90
                .Cols(8).Width = 90
                .Cols(9).Width = 50
                .Cols(10).Width = 75
                .Cols(11).Visible = False
                .Cols(12).Visible = False
                .Cols(13).Visible = False
                .Cols(14).Visible = False
                .Cols(15).Width = 100
                .Cols(16).Visible = False
                .Cols(17).Visible = False
                .Cols(18).Visible = False
                .Cols(19).Visible = False
                .Cols(20).Visible = False
                .Cols(21).Visible = False
                .Cols(22).Visible = False
            Else
                .Cols(1).Width = 75
                .Cols(2).Width = 200
                .Cols(3).Width = 100
                ' AutoSizeCol widens the column to fit its content, overriding the width of 100
                ' set just before.
                .AutoSizeCol(3)
                .Cols(4).Width = 100
                .AutoSizeCol(4)
                .Cols(5).Width = 100
                .Cols(6).Visible = False
                .Cols(7).Width = 200
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Cols(1).AllowMerging = True
                .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
                .Cols(8).Width = 75
                .Cols(9).Width = 90
                .Cols(10).Width = 90
                .Cols(11).Width = 50
                .Cols(12).Width = 75
                .Cols(13).Width = 50
                .Cols(14).Width = 50
                .Cols(15).Width = 50
                .Cols(16).Width = 50
                .Cols(17).Width = 100
                .Cols(18).Visible = False
                .Cols(19).Visible = False
                .Cols(20).Visible = False
                .Cols(21).Visible = False
                .Cols(22).Visible = False
                .Cols(23).Visible = False
                .Cols(24).Visible = False
            End If
            Dim S9 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim l As Integer = 0
            ' Named styles are added on each call; their colours are applied row by row below.
            S9 = Msf.Styles.Add("Yellow")
            S9.BackColor = Color.Yellow
            Dim s10 As C1.Win.C1FlexGrid.CellStyle = Nothing
            s10 = Msf.Styles.Add("Cyan")
            s10.BackColor = Color.Cyan
            Dim s16 As C1.Win.C1FlexGrid.CellStyle = Nothing
            s16 = Msf.Styles.Add("White")
            s16.BackColor = Color.White
            Dim s11 As C1.Win.C1FlexGrid.CellStyle = Nothing
            s11 = Msf.Styles.Add("Blue")
            s11.BackColor = Color.MediumPurple
            Dim s12 As C1.Win.C1FlexGrid.CellStyle = Nothing
            s12 = Msf.Styles.Add("Green")
            s12.BackColor = Color.LightGreen
            Dim s13 As C1.Win.C1FlexGrid.CellStyle = Nothing
            s13 = Msf.Styles.Add("Rose")
            s13.BackColor = Color.LightPink
            Dim s14 As C1.Win.C1FlexGrid.CellStyle = Nothing
            s14 = Msf.Styles.Add("Gray")
            s14.BackColor = Color.LightGray
            Dim s15 As C1.Win.C1FlexGrid.CellStyle = Nothing
            s15 = Msf.Styles.Add("Orange")
            s15.BackColor = Color.Orange
            Dim s17 As C1.Win.C1FlexGrid.CellStyle = Nothing
            s17 = Msf.Styles.Add("Red")
            s17.BackColor = Color.LightPink
            ' Each data row is coloured across its full width by Sno: 0 light green, 1 and 998
            ' light pink, 99 and 9998 light gray, 999 yellow, 9999 cyan and -1 orange. Sno 10 and
            ' 11 rows keep the default style.
            Dim O As Integer = 0
            ' The loop starts at row 1, leaving row 0 alone. Sno is read by column name, so the
            ' colouring does not depend on column position.
            For L = 1 To .Rows.Count - 1
                If Val(.Item(L, "Sno") & "") = 0 Then
                    For i = 0 To .Cols.Count - 1
                        Msf.SetCellStyle(L, i, s12)
                    Next
                ElseIf Val(.Item(L, "Sno") & "") = 1 Then
                    For i = 0 To .Cols.Count - 1
                        Msf.SetCellStyle(L, i, s13)
                    Next
                ElseIf Val(.Item(L, "Sno") & "") = 99 Then
                    For i = 0 To .Cols.Count - 1
                        Msf.SetCellStyle(L, i, s14)
                    Next
                ElseIf Val(.Item(L, "Sno") & "") = 998 Then
                    For i = 0 To .Cols.Count - 1
                        Msf.SetCellStyle(L, i, s13)
                    Next
                ElseIf Val(.Item(L, "Sno") & "") = 999 Then
                    For i = 0 To .Cols.Count - 1
                        Msf.SetCellStyle(L, i, S9)
                    Next
                ElseIf Val(.Item(L, "Sno") & "") = 9999 Then
                    For i = 0 To .Cols.Count - 1
                        Msf.SetCellStyle(L, i, s10)
                    Next
                ElseIf Val(.Item(L, "Sno") & "") = -1 Then
                    For i = 0 To .Cols.Count - 1
                        Msf.SetCellStyle(L, i, s15)
                    Next
                ElseIf (Val(.Item(L, "Sno") & "")) = 9998 Then
                    For i = 0 To .Cols.Count - 1
                        Msf.SetCellStyle(L, i, s14)
                    Next
                End If
            Next
            ' One empty column is added after the data columns once binding and styling are done.
            .Cols.Count = .Cols.Count + 1
            .Refresh()
            DataFind = True
        End With
        ' Both work tables are cleared once the data sits in the DataSet, and the grid keeps
        ' showing it. SKTAGMINUS<Node_ID> has to be filled again before the next call.
        conset.SKCLEAR("SKTAGMINUS" & Trim(conset.Node_ID), conset.RepTranCon)
        conset.SKCLEAR("SKTAGRep" & Trim(conset.Node_ID), conset.RepTranCon)
    End Sub

    ''' <summary>
    ''' Returns the operator unchanged only when it is one of the nine listed SQL comparisons,
    ''' !&lt;, !&gt; and != included. Anything else, such as "=&gt;" or an empty box, gives "" and
    ''' the caller drops the age filter.
    ''' </summary>
    Private Function AgeCompareOperator(ByVal Op As String) As String
        Select Case Op
            Case "=", "<", ">", "<=", ">=", "<>", "!=", "!<", "!>"
                Return Op
        End Select
        Return ""
    End Function
End Class
