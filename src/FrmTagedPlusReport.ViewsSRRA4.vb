' Builds a tag stock report from the node's SKTAGPLUS working table and shows it in the Msf grid.
' The flow has three steps. First, one SELECT ... INTO rolls the working rows up per tag into a
' node-named SKTAGRep table, looking up names from MAINDB masters. Next, a UNION ALL query is read
' from SKTAGRep: detail or summary, as the form's check boxes choose, with header and total rows
' mixed in and told apart by the Sno column. Last, the grid is bound, sized and coloured by Sno,
' and both node tables are cleared.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmTagedPlusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrFilt is appended straight after the GROUP BY of the roll-up query, so it must be empty or
    ''' SQL that is valid in that position. The resulting grid layout depends on Chksummary,
    ''' ChkBranchWise, ChkSizeWise, ChkDesigner and ChkProductWiseSummary, read while the SQL is
    ''' being built.
    ''' </summary>
    Public Sub ViewsSRRA4(ByVal StrFilt As String)
        ' Despite its name this is a connection object; it is only handed to the data adapter,
        ' which opens and closes it around Fill.
        Dim ConnectionString As New SqlConnection
        Dim TagAdp As SqlDataAdapter
        Dim TagSet As DataSet

        Dim ts As String
        ts = conset.TRANDB & ".Dbo."
        ' The report query runs on TranStr. The roll-up is executed through conset.TranCon, and
        ' the cleanup calls go through RepTranCon. All tables are named with RepTranDB, so each of
        ' those connections must be able to reach that database.
        ConnectionString.ConnectionString = conset.TranStr
        Dim selectstring As String = ""
        ' SELECT ... INTO in SQL Server needs the target table not to exist. The node's SKTAGRep
        ' table is therefore handed to SKCLEAR before it is recreated below. Suffixing every
        ' working table with Node_ID gives each node its own table names.
        conset.SKCLEAR("SKTAGRep" & Trim(conset.Node_ID), conset.RepTranCon)

        ' Each group is one tag line: quantities are summed, dates take their earliest value and
        ' ages their largest. RDate, TagId, DealerTagId and OrderRepairNo come from the group
        ' keys; DealerTagId is renamed HUID.
        selectstring = "select OrderRepairNo,min(StockDate) StockDate,min(PlusDate) PlusDate,max(StkAge) StkAge,max(PluAge) PluAge,RDate,TagId,DealerTagId HUID,"
        ' The lookup uses isnull(D.SizeCode,0), the same expression as in the GROUP BY. A grouped
        ' query can only reference that exact expression, so the two must be changed together. A
        ' missing size code looks up SizeCode 0.
        selectstring += "(Select top 1 SizeName from " & conset.MAINDB & ".Dbo.SizeMaster with (nolock) where SizeCode=isnull(D.SizeCode,0)) SizeName,"
        selectstring += "(Select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch with (nolock) where BranchCode=D.Branch) BranchName,"
        selectstring += "(Select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) SubProName,"
        ' The product name is reached in two hops: from the sub-product's ProCode to Product. TOP
        ' 1 keeps every lookup scalar even if a master table holds duplicate codes.
        selectstring += "(Select top 1 ProName from " & conset.MAINDB & ".Dbo.Product with (nolock) where ProCode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode)) ProName,"
        ' The product group goes one hop further than ProName: sub-product to product to product
        ' group. This is the column the summary uses instead of ProName for the company codes
        ' listed further down.
        selectstring += "(Select top 1 ProductGroup from " & conset.MAINDB & ".Dbo.ProductGroup with (nolock) where ProductGroupCode =(Select top 1 ProductGroupCode from " & conset.MAINDB & ".Dbo.Product with (nolock) where ProCode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode))) ProductGroup,"
        selectstring += "(Select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer with (nolock) where CusCode=D.Maker) Party,"
        ' Amount is the sum of Pieces times RateID, with missing values taken as 0. For example,
        ' two rows of 2 pieces at 1500 and 1 piece at 800 give 3000 + 800 = 3800. Branch, subcode,
        ' Maker and PictPath are carried through as group keys.
        selectstring += "sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,sum(Netweight) Netweight,sum(DiamondPcs) DiamondPcs,sum(DiaWtCt) DiaWtCt,max(WasPer) WasPer,max(WasGm) WasGm,max(McGm) McGm,max(McFix) McFix,Sum(isnull(Pieces,0)*isnull(RateID,0)) Amount,Branch,subcode,Maker,PictPath"

        ' PWas, PMak and PHM each take the first non-blank value stored for the same TagId in the
        ' working table. The matching Max(PWastage), Max(PMaking) and Max(PHallmark) columns are
        ' aggregated normally.
        selectstring += ",Max(PWastage) PWastage,(Select Top 1 PWas from " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " where TagId=D.TagID and isnull(PWas,'')<>'') PWas,"
        selectstring += "Max(PMaking) PMaking,(Select Top 1 PMak from " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " where TagId=D.TagID and isnull(PMak,'')<>'') PMak,"
        selectstring += "Max(PHallmark) PHallmark,(Select Top 1 PHM from " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " where TagId=D.TagID and isnull(PHM,'')<>'') PHM"

        ' The roll-up is materialised into the node's SKTAGRep table, so every report query below
        ' reads the same pre-grouped data.
        selectstring &= " into " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " "
        ' Rows whose de flag is 'Y' are left out; a NULL flag counts as not 'Y' because of the
        ' isnull.
        selectstring &= " from " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " D where isnull(de,'')<>'Y' "

        ' isnull(SizeCode,0) merges a NULL size code with code 0 into one group.
        selectstring &= " group by isnull(SizeCode,0),DealerTagId,RDate,TagId,Branch,SubCode,Maker,PictPath,OrderRepairNo "
        selectstring &= StrFilt
        ' SKCREATE reports failure as False. The method then stops before any grid work, which
        ' also means the clean-up calls at the end do not run.
        If conset.SKCREATE(selectstring, conset.TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Smith")
            Exit Sub
        End If
        selectstring = ""
        ' The detail branch lists every tag with product and sub-product headers and totals. The
        ' summary branch only returns grouped totals. The two branches return different column
        ' sets, which the grid formatting further down mirrors.
        If Chksummary.Checked = False Then
            ' Every quantity is wrapped in CASE WHEN isnull(x,0)<>0 THEN x END, so a zero or NULL
            ' comes out as NULL and shows as an empty cell; for example, 0 pieces displays blank.
            ' Style 103 formats the date as dd/mm/yyyy.
            selectstring = " Select 10 Sno,Convert(varchar,RDate,103) Dates,TagId,HUID,SizeName,BranchName,SubProName,Party,cast((Case when isnull(Pieces,0)<>0 then Pieces end) as int) Pieces,(Case when isnull(GrsWeight,0)<>0 then GrsWeight end) GrsWeight,(Case when isnull(NetWeight,0)<>0 then NetWeight end) NetWeight,(Case when isnull(DiamondPcs,0)<>0 then DiamondPcs end) DiaPcs,"
            selectstring &= " (Case when isnull(DiaWtCt,0)<>0 then DiaWtCt end) DiaWtCt,(Case when isnull(WasPer,0)<>0 then WasPer end) WasPer,(Case when isnull(WasGm,0)<>0 then WasGm end) WasGm,(Case when isnull(McGm,0)<>0 then McGm end) McGm,(Case when isnull(McFix,0)<>0 then McFix end) McFix,(Case when isnull(Amount,0)<>0 then Amount end) Amount,RDate,Branch,subCode,Maker,"
            ' RDate is returned raw as well as formatted. Ordering uses it, because text in
            ' dd/mm/yyyy form does not sort in date order.
            selectstring = selectstring & " ProName,SubProName SName,PictPath,PWastage,PWas,PMaking,PMak,PHallmark,PHM,OrderRepairNo,convert(varchar,StockDate,103) StockDate,StkAge,convert(varchar,PlusDate,103) PlusDate,PluAge from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
            ' UNION ALL matches columns by position and takes column names from the first SELECT.
            ' Every branch below must therefore list the same number of columns in the same order,
            ' whatever aliases it uses.
            selectstring &= " union all"
            ' Sno 0 is the product header row. The product name sits in the TagId column so it
            ' shows in the wide tag column, and ProName is repeated so the row sorts with its
            ' product. When ChkBranchWise is checked, one header is made per product and branch.
            selectstring &= " Select 0 Sno,Null Dates,ProName TagId,Null HUID,Null SizeName," & IIf(ChkBranchWise.Checked, "BranchName", "Null") & " BranchName,Null SubProName,Null Party,"
            selectstring &= " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
            selectstring &= " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
            selectstring = selectstring & " ProName,Null SName,Null PictPath,Null PWastage,Null PWas,Null PMaking,Null PMak,Null PHallmark,Null PHM,Null OrderRepairNo,Null StockDate,Null StkAge,Null PluDate,Null PluAge from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
            selectstring = selectstring & " group by ProName" & IIf(ChkBranchWise.Checked, ",BranchName", "")
            selectstring &= " union all"
            ' Sno 1 is the sub-product header. Its SName equals the sub-product name, so it sorts
            ' just before that sub-product's Sno 10 tag rows.
            selectstring &= " Select 1 Sno,Null Dates,SubProName TagId,Null HUID,Null SizeName," & IIf(ChkBranchWise.Checked, "BranchName", "Null") & " BranchName,Null SubProName,Null Party,"
            selectstring &= " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
            selectstring &= " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
            selectstring = selectstring & " ProName,SubProName SName,Null PictPath,Null PWastage,Null PWas,Null PMaking,Null PMak,Null PHallmark,Null PHM,Null OrderRepairNo,Null StockDate,Null StkAge,Null PluDate,Null PluAge from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
            selectstring = selectstring & " group by SubProName,subCode,ProName" & IIf(ChkBranchWise.Checked, "," + "BranchName", "")
            selectstring &= " union all"
            ' Sno 99 is the sub-product total, summing only quantities and Amount. It shares the
            ' ProName and SName of its tag rows and, having the higher Sno, follows them.
            selectstring &= " Select 99 Sno,Null Dates,Null TagId,Null HUID,Null SizeName," & IIf(ChkBranchWise.Checked, "BranchName", "Null") & " BranchName,SubProName,Null Party,"
            selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
            selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
            selectstring &= " Null RDate,Null Branch,Null subCode,Null Maker,"
            selectstring = selectstring & " ProName,SubProName SName,Null PictPath,Null PWastage,Null PWas,Null PMaking,Null PMak,Null PHallmark,Null PHM,Null OrderRepairNo,Null StockDate,Null StkAge,Null PluDate,Null PluAge from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
            selectstring = selectstring & " group by SubProName,D.SubCode,D.ProName" & IIf(ChkBranchWise.Checked, "," + "BranchName", "")
            selectstring &= " union all"
            ' Sno 999 is the product total, labelled with the product name plus ' ( TOTAL )'. Its
            ' SName of Z characters sorts after every real sub-product name of the same product.
            selectstring &= " Select 999 Sno,Null Dates,Null TagId,Null HUID,Null SizeName," & IIf(ChkBranchWise.Checked, "BranchName", "Null") & " BranchName,isnull(ProName,'') + ' ( TOTAL )'  SubProName,Null Party,"
            selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
            selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
            selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,Null PWastage,Null PWas,Null PMaking,Null PMak,Null PHallmark,Null PHM,Null OrderRepairNo,Null StockDate,Null StkAge,Null PluDate,Null PluAge from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
            selectstring = selectstring & " group by ProName" & IIf(ChkBranchWise.Checked, "," + "BranchName", "")
            selectstring &= " union all"
            ' Sno 9999 is the grand total over the whole table. Putting Z characters in ProName
            ' and SName, and in BranchName when branch-wise, sends it to the end under the ORDER
            ' BY.
            selectstring &= " Select 9999 Sno,Null Dates,Null TagId,Null HUID,Null SizeName," & IIf(ChkBranchWise.Checked, "'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'", "Null") & " BranchName,'GRAND TOTAL'  SubProName,Null Party,"
            selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
            selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
            selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,Null PWastage,Null PWas,Null PMaking,Null PMak,Null PHallmark,Null PHM,Null OrderRepairNo,Null StockDate,Null StkAge,Null PluDate,Null PluAge from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
            selectstring &= " "
            ' Branch-wise detail adds two row types: a Sno -1 header per branch and a Sno 9998
            ' total per branch. Both are ordered by BranchName first.
            If ChkBranchWise.Checked Then
                selectstring &= " union all"
                ' The branch header has a NULL ProName. SQL Server sorts NULLs first in ascending
                ' order, so it heads its branch before any product rows.
                selectstring &= " Select -1 Sno,Null Dates,BranchName TagId,Null HUID,Null SizeName,BranchName,Null SubProName,Null Party,"
                selectstring &= " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                selectstring &= " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
                selectstring = selectstring & " Null ProName,Null SName,Null PictPath,Null PWastage,Null PWas,Null PMaking,Null PMak,Null PHallmark,Null PHM,Null OrderRepairNo,Null StockDate,Null StkAge,Null PluDate,Null PluAge from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
                selectstring &= " group by BranchName"
                selectstring &= " union all"
                ' Inside this branch ChkBranchWise is already checked, so the IIf always yields
                ' BranchName. Each branch's 9998 total carries Z characters in ProName, which
                ' places it last within its branch.
                selectstring &= " Select 9998 Sno,Null Dates,'TOTAL' TagId,Null HUID,Null SizeName," & IIf(ChkBranchWise.Checked, "BranchName", "Null") & " BranchName,'GRAND TOTAL'  SubProName,Null Party,"
                selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,Null PWastage,Null PWas,Null PMaking,Null PMak,Null PHallmark,Null PHM,Null OrderRepairNo,Null StockDate,Null StkAge,Null PluDate,Null PluAge from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                selectstring &= " group by BranchName "
                ' Example order for branch B with product RING and sub-product BAND: (B, NULL,
                ' -1), (B, RING, NULL, 0), (B, RING, BAND, 1), the BAND tag rows at 10, (B, RING,
                ' BAND, 99), (B, RING, Z…, 999), then (B, Z…, 9998). The grand total follows after
                ' all branches.
                selectstring &= " Order by BranchName,ProName,SName,Sno,RDate,Party,GrsWeight "
            Else

            ' Without branches the product is the outer key. A product's NULL-SName header comes
            ' first, each sub-product follows as header, tags and total (Sno 1, 10, 99), and the
            ' Z-named product total closes the product.
            selectstring &= " Order by ProName,SName,Sno,RDate,BranchName,Party,GrsWeight"
            End If
        Else
            Dim str As String
            ' str names the column the product-level summary groups and labels by.
            str = "ProName"
            ' For these five company codes the summary groups by ProductGroup instead of ProName.
            ' Company codes are compared after trimming and upper-casing.
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" _
            Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                str = "ProductGroup"
            End If
            ' The summary layout has 23 positional columns, from Sno through PictPath. Every
            ' SELECT in the summary branches must keep that count and order.
            If ChkSizeWise.Checked = True Then
                selectstring = ""
                ' Size-wise rows reuse the summary columns: PartyName holds the sub-product,
                ' SubProName holds the size and Party holds the product. Party is the first ORDER
                ' BY key, so each product's rows stay together.
                selectstring &= " Select 10 Sno,Null Dates,isnull(SubProName,'') PartyName,Null BranchName,isnull(SizeName,'') SubProName,isnull(ProName,'') Party,"
                selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,isnull(SubProName,'') SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                selectstring &= " group by ProName,isnull(SizeName,''),isnull(SubProName,'')"

                ' With ChkDesigner checked, size-wise also gets Sno 11 rows split further by Party
                ' (the maker name looked up earlier). These rows show the maker in PartyName.
                If ChkDesigner.Checked Then
                    selectstring &= " union all"
                    selectstring &= " Select 11 Sno,Null Dates,isnull(Party,'') PartyName,Null BranchName,isnull(SizeName,'') SubProName,isnull(ProName,'') Party,"
                    selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                    selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                    selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,isnull(SubProName,'') SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                    selectstring &= " group by isnull(Party,'') ,ProName,isnull(SizeName,''),isnull(SubProName,'')"
                End If

                selectstring &= " union all"
                ' The Sno 0 product header has a NULL ProName, so it sorts first among the rows
                ' whose Party equals the product.
                selectstring &= " Select 0 Sno,Null Dates,isnull(ProName,'') PartyName,Null BranchName,Null SubProName,isnull(ProName,'') Party,"
                selectstring &= " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                selectstring &= " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,"
                selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,Null SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                selectstring &= " group by isnull(ProName,'')"
                selectstring &= " union all"
                ' Sno 998 totals one sub-product within a product. It shares ProName and SName
                ' with the Sno 10/11 rows and sorts after them by Sno.
                selectstring &= " Select 998 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,isnull(ProName,'') Party,"
                selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,isnull(ProName,'') ProName,isnull(SubProName,'') SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                selectstring &= " group by isnull(ProName,''),isnull(SubProName,'')"
                selectstring &= " union all"
                ' Sno 999 is the product total. Z characters in ProName push it below every
                ' sub-product of that product.
                selectstring &= " Select 999 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,isnull(ProName,'') Party,"
                selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                selectstring &= " group by isnull(ProName,'')"
                selectstring &= " union all"
                ' The grand total's Party holds a longer run of Z characters than any other row,
                ' so it sorts last of all under ORDER BY Party.
                selectstring &= " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
                selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                selectstring &= " "
                ' Example: product RING with sub-products BAND and SOLITAIRE comes out as the RING
                ' header (0), the BAND size rows (10/11), the BAND total (998), the same for
                ' SOLITAIRE, the RING total (999), and finally the grand total (9999).
                selectstring &= " Order by Party,ProName,SName,Sno,RDate,BranchName"
            Else

                If ChkDesigner.Checked Then
                    selectstring = ""
                    ' The user is asked during query building. Yes gives a product, then
                    ' sub-product, then maker breakdown; No falls through to the single-level
                    ' maker or product layout.
                    If MsgBox("SubProduct Wise", MsgBoxStyle.Question + vbYesNo, "J.Smith") = MsgBoxResult.Yes Then
                        ' Sno 10 here is one row per product, sub-product and maker. The maker
                        ' goes in SubProName, the product in Party and the sub-product in ProName,
                        ' so ORDER BY Party, ProName nests makers under sub-products under
                        ' products.
                        selectstring = "Select 10 Sno,Null Dates,Null PartyName,Null BranchName,isnull(Party,'') SubProName,isnull(ProName,'') Party, cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,"
                        selectstring &= " (Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,"
                        selectstring &= " (Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs, (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,"
                        selectstring &= " (Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount, Null RDate,Null Branch,Null subCode,Null Maker,SubProName ProName,"
                        selectstring = selectstring & " 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " group by SubProName,ProName,Party "
                        selectstring = selectstring & " union all "
                        selectstring = selectstring & " Select 0 Sno,Null Dates,ProName PartyName,Null BranchName,Null SubProName,ProName Party, Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs, Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,"
                        selectstring = selectstring & " Null McFix,Null Amount, Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,Null SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  group by ProName "
                        selectstring = selectstring & " union all "
                        ' Sno 1 is the sub-product header, shown in PartyName with a trailing '.'.
                        ' Its NULL SName puts it ahead of that sub-product's Sno 10 rows, which
                        ' carry Z characters in SName.
                        selectstring = selectstring & " Select 1 Sno,Null Dates,isnull(SubProName,'') + '.' PartyName,Null BranchName,Null SubProName,ProName Party, Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs, Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,"
                        selectstring = selectstring & " Null McFix,Null Amount, Null RDate,Null Branch,Null subCode,Null Maker,SubProName ProName,Null SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  group by SubProName ,ProName"
                        selectstring = selectstring & " union all "
                        ' Sno 99 totals one sub-product. It has the same ProName and SName as the
                        ' Sno 10 rows and follows them by Sno.
                        selectstring = selectstring & " Select 99 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,ProName Party, cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,"
                        selectstring &= " (Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,"
                        selectstring &= " (Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs, (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,"
                        selectstring &= " (Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount, Null RDate,Null Branch,subCode,Null Maker,SubProName ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'"
                        selectstring = selectstring & " SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  group by ProName,subcode,SubProName "
                        selectstring = selectstring & " union all "
                        selectstring = selectstring & " Select 999 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,ProName Party, cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,"
                        selectstring &= " (Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,"
                        selectstring &= " (Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs, (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,"
                        selectstring &= " (Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount, Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'"
                        selectstring = selectstring & " SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  group by ProName "
                        selectstring = selectstring & " union all "
                        selectstring = selectstring & " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party, "
                        selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,"
                        selectstring &= " (Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs, "
                        selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        selectstring &= " Order by Party,ProName,SName,Sno,RDate,BranchName"
                    Else ''sub product no
                        ' This uses += onto the empty string set above, so it starts a fresh query
                        ' just like the other branches.
                        selectstring += " Select 10 Sno,Null Dates,Null PartyName,Null BranchName,"
                        ' With product-wise checked, each row is a maker under a product. Without
                        ' it, each row is a str value (product or product group) under a maker,
                        ' with the header and total rows grouped by that maker.
                        If ChkProductWiseSummary.Checked = True Then
                            selectstring = selectstring & "isnull(Party,'') SubProName,isnull(ProName,'') Party,"
                        Else
                            selectstring = selectstring & "isnull(" + str + ",'') SubProName,Party,"
                        End If
                        selectstring = selectstring & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker," + str + " ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        selectstring &= " group by " + str + ",Party"
                        selectstring &= " union all"
                        ' The Sno 0 header takes the same outer key as the Sno 10 rows: ProName
                        ' when product-wise, otherwise Party. This lets it sort to the top of that
                        ' group.
                        selectstring &= " Select 0 Sno,Null Dates,"
                        If ChkProductWiseSummary.Checked = True Then
                            selectstring &= "ProName PartyName,Null BranchName,Null SubProName,ProName Party,"
                        Else
                            selectstring &= "Party PartyName,Null BranchName,Null SubProName,Party,"
                        End If

                        selectstring &= " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                        selectstring &= " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,"
                        selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,Null SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        If ChkProductWiseSummary.Checked = True Then
                            selectstring &= " group by ProName"
                        Else
                            selectstring &= " group by Party"
                        End If
                        selectstring &= " union all"
                        selectstring &= " Select 999 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,"
                        If ChkProductWiseSummary.Checked = True Then
                            selectstring &= "ProName Party,"
                        Else
                            selectstring &= "Party,"
                        End If

                        selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        If ChkProductWiseSummary.Checked = True Then
                            selectstring &= " group by ProName"
                        Else
                            selectstring &= " group by Party"
                        End If
                        selectstring &= " union all"
                        selectstring &= " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
                        selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        selectstring &= " "
                        selectstring &= " Order by Party,ProName,SName,Sno,RDate,BranchName"
                    End If
                Else
                    ' Without ChkDesigner, product-wise summary gives one Sno 10 line per str
                    ' value plus the grand total. Their Party is NULL, so only the grand total's
                    ' Z-filled Party moves it below them.
                    If ChkProductWiseSummary.Checked = True Then
                        selectstring = ""
                        ' The product or product-group name goes in SubProName, the column sized
                        ' as the main label in the summary grid.
                        selectstring = selectstring & " Select 10 Sno,Null Dates,Null PartyName,Null BranchName,isnull(" + str + ",'') SubProName,Null Party,"
                        selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker," + str + " ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        selectstring = selectstring & " group by " + str + ""
                        selectstring &= " union all"
                        selectstring &= " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
                        selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        selectstring &= " "
                        selectstring &= " Order by Party,ProName,SName,Sno,RDate,BranchName"
                    Else
                        selectstring = ""
                        ' Here Sno 1 lines are per product (str) and, when branch-wise, per branch
                        ' too. They share SName with the sub-product Sno 10 lines and, with a
                        ' lower Sno, precede them within the same product.
                        selectstring = selectstring & " Select 1 Sno,Null Dates,Null PartyName," & IIf(ChkBranchWise.Checked, "BranchName", "Null") & " BranchName,isnull(" & str & ",'') SubProName,Null Party,"
                        selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker," + str + " ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        selectstring = selectstring & " group by " + str + "" & IIf(ChkBranchWise.Checked, ",BranchName", "")
                        selectstring &= " union all"
                        selectstring &= " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
                        selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        selectstring &= " "
                        selectstring &= " union all"
                        ' Sno 10 lines are per sub-product and sort under their product's Sno 1
                        ' line, because ProName matches when str is ProName.
                        selectstring &= " Select 10 Sno,Null Dates,Null PartyName," & IIf(ChkBranchWise.Checked, "BranchName", "Null") & " BranchName,SubProName,Null Party,"
                        selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        selectstring = selectstring & " group by SubProName,subCode,ProName" & IIf(ChkBranchWise.Checked, "," + "BranchName", "")
                        ' Branch-wise adds a Sno 0 branch header and a Sno 999 branch total.
                        ' BranchName is the second ORDER BY key, after the mostly NULL Party, so
                        ' rows group by branch.
                        If ChkBranchWise.Checked = True Then
                            selectstring &= " union all"
                            ' The branch header has a NULL ProName, which sorts before every
                            ' product inside its branch.
                            selectstring &= " Select 0 Sno,Null Dates,Null PartyName,BranchName BranchName,BranchName SubProName,Null Party,"
                            selectstring &= " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                            selectstring &= " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,"
                            selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            selectstring &= " group by BranchName"
                            selectstring &= " union all"
                            ' The Z characters in ProName put the branch total after that branch's
                            ' product lines.
                            selectstring &= " Select 999 Sno,Null Dates,Null PartyName,BranchName,BranchName  SubProName,Null Party,"
                            selectstring &= " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                            selectstring &= " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                            selectstring = selectstring & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            selectstring = selectstring & "  group by Branch,BranchName "
                            ' The grand total's BranchName is NULL, but its Z-filled Party still
                            ' places it after every branch.
                            selectstring &= " Order by Party,BranchName,ProName,SName,Sno,RDate "
                        Else
                            selectstring &= " Order by Party,ProName,SName,Sno,RDate,BranchName"
                        End If
                    End If
                End If
            End If
        End If

        ' Fill opens the closed connection for the query and closes it again afterwards. The rows
        ' are copied into the disconnected DataSet under the table name SKTags.
        TagAdp = New SqlDataAdapter(selectstring, ConnectionString)
        TagSet = New DataSet()
        TagAdp.Fill(TagSet, "SKTags")

        With Msf
            .Visible = True
            ' The grid is unbound before being rebound, because the detail and summary queries
            ' produce different column sets.
            .DataSource = Nothing
            .DataSource = TagSet.Tables("SKTags")
            ' The grid is set up by column index, not name, so any change to a query's column list
            ' shifts which column each width or visibility setting hits. Counting Sno as index 0
            ' and hidden here, the summary indexes below map onto the 23 summary columns and the
            ' detail indexes onto the longer detail list.
            .Cols(0).Visible = False
            Dim fnt1 As New System.Drawing.Font("Times New Roman", 10, FontStyle.Bold)
            .Font = fnt1
            .Rows.DefaultSize = 30
            ' Summary: PartyName (index 2) merges equal adjacent cells so one header value spans
            ' its group. SubProName, the quantities and Amount stay visible, while Dates,
            ' BranchName, Party, the wastage and making columns, and the trailing key columns are
            ' hidden.
            If Chksummary.Checked = True Then
                .Cols(1).Visible = False
                .Cols(2).Width = 200
                .AllowMerging = AllowMergingEnum.Free
                .Cols(2).AllowMerging = True
                .Cols(2).TextAlign = TextAlignEnum.LeftTop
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
                ' Detail: the formatted date column (index 1) merges repeated dates, tag, HUID,
                ' size and branch are auto-sized, and index 6, SubProName, is hidden. Indexes
                ' 18–24, from RDate to PictPath, are sort and key columns kept out of view.
                .Cols(1).Width = 75
                .Cols(2).Width = 200
                .Cols(3).Width = 100
                .AutoSizeCol(3)
                .Cols(4).Width = 100
                .AutoSizeCol(4)
                .Cols(5).Width = 100
                .Cols(6).Visible = False
                .Cols(7).Width = 200
                .AllowMerging = AllowMergingEnum.Free
                .Cols(1).AllowMerging = True
                .Cols(1).TextAlign = TextAlignEnum.CenterTop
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

                ' Only these two company codes keep the six columns from PWastage to PHM (indexes
                ' 25–30) visible. For all other codes they are hidden, while the later order and
                ' age columns stay shown.
                If UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "DDDDD" Then

                Else
                    .Cols(25).Visible = False
                    .Cols(26).Visible = False
                    .Cols(27).Visible = False
                    .Cols(28).Visible = False
                    .Cols(29).Visible = False
                    .Cols(30).Visible = False
                End If
            End If

            Dim i As Integer
            i = 0
            ' Named styles for row colouring. They are added to the grid's style collection each
            ' time the report runs.
            Dim stYellow As CellStyle = Nothing
            stYellow = .Styles.Add("Yellow")
            stYellow.BackColor = System.Drawing.Color.Yellow

            Dim stCyan As CellStyle = Nothing
            stCyan = .Styles.Add("Cyan")
            stCyan.BackColor = System.Drawing.Color.Cyan

            Dim stWhite As CellStyle = Nothing
            stWhite = .Styles.Add("White")
            stWhite.BackColor = System.Drawing.Color.White

            Dim stBlue As CellStyle = Nothing
            stBlue = .Styles.Add("Blue")
            stBlue.BackColor = System.Drawing.Color.MediumPurple

            Dim stGreen As CellStyle = Nothing
            stGreen = .Styles.Add("Green")
            stGreen.BackColor = System.Drawing.Color.LightGreen

            Dim stRose As CellStyle = Nothing
            stRose = .Styles.Add("Rose")
            stRose.BackColor = System.Drawing.Color.LightPink

            Dim stGray As CellStyle = Nothing
            stGray = .Styles.Add("Gray")
            stGray.BackColor = System.Drawing.Color.LightGray

            Dim stOrange As CellStyle = Nothing
            stOrange = .Styles.Add("Orange")
            stOrange.BackColor = System.Drawing.Color.Orange
            Dim stRed As CellStyle = Nothing
            stRed = .Styles.Add("Red")
            stRed.BackColor = System.Drawing.Color.LightPink

            Dim c As Integer = 0
            Dim j As Integer
            ' Row 0 is the header row, so data rows start at 1. Each Sno code paints its whole
            ' row: product headers green, sub-product headers and 998 totals pink, 99 and 9998
            ' totals grey, 999 totals yellow, grand totals cyan and branch headers orange.
            For i = 1 To .Rows.Count - 1
                ' Val of a NULL Sno joined with "" gives 0, so a row without Sno would also be
                ' painted as a header. Sno 10 and 11 tag rows match no case and keep the default
                ' style.
                If Val(.Item(i, "Sno") & "") = 0 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, stGreen)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 1 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, stRose)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 99 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, stGray)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 998 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, stRose)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 999 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, stYellow)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 9999 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, stCyan)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = -1 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, stOrange)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 9998 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, stGray)
                    Next
                End If
            Next
            ' One empty column is added after the bound columns once styling is done.
            .Cols.Count = .Cols.Count + 1
            .Refresh()
            ' DataFind is a form-level flag set here once the grid holds the report.
            DataFind = True

        End With

        ' The grid keeps its rows in the in-memory DataSet, so both node working tables can be
        ' handed to SKCLEAR here. SKTAGPLUS is the table this method read from.
        conset.SKCLEAR("SKTAGPLUS" & Trim(conset.Node_ID), conset.RepTranCon)
        conset.SKCLEAR("SKTAGRep" & Trim(conset.Node_ID), conset.RepTranCon)
    End Sub

End Class
