' Turns the per-node SKTAGPLUSS rows into a sorted, coloured tag report in the Msf grid, using two
' SQL Server passes. The first pass folds the rows into the per-node SKTAGRep table with a SELECT
' INTO. The second pass picks one UNION ALL query from the form's check boxes and up to two Yes/No
' prompts, then reads it into a DataSet. Every part of that query carries an Sno code, which sets
' both the row's place in the ORDER BY and the colour the grid loop gives it later. Grid columns
' are then hidden and sized mostly by position, so the layout depends on which SELECT ran, and
' SKTAGPLUSS must be refilled before each run.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmTagedReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the per-node SKTAGRep table from the node's SKTAGPLUSS rows, runs one of several
    ''' listing or summary queries over it, and shows the result in Msf with coloured heading and
    ''' total rows. StrFilt is appended as-is after the GROUP BY list of the SELECT INTO, so it must
    ''' be empty or text that is valid at that point, such as a HAVING clause that starts with a
    ''' space.
    ''' </summary>
    Public Sub ViewsSRRA4(ByVal StrFilt As String)
        Dim JJ As Integer = 0
        ' The connection is never opened in this method. SqlDataAdapter.Fill opens a closed
        ' connection for its query and closes it again afterwards.
        Dim dbConn As New SqlConnection
        Dim CmdAdap As SqlDataAdapter
        Dim dsDToreg As DataSet
        Dim dbName As String = conset.TRANDB & ".Dbo."
        ' TranStr is the connection the display query runs on. Every table in the queries is named
        ' with its database, so the result does not depend on that connection's default database.
        dbConn.ConnectionString = conset.TranStr
        ' TempBl takes the answer of whichever Yes/No prompt is shown, and is read only right
        ' after that prompt.
        Dim TempBl As Boolean
        ' TempStr is reused. It first holds the SELECT INTO that builds SKTAGRep, then, after
        ' being emptied, the query whose rows are shown.
        Dim TempStr As String = ""
        ' AnaFlg is True only for the age-wise listing. Besides choosing that query, it decides
        ' whether the SubProName column is shown in the grid.
        Dim AnaFlg As Boolean
        ' SELECT INTO cannot create a table that already exists, so any SKTAGRep left for this
        ' node is cleared before it is rebuilt. The trimmed Node_ID suffix gives each node its own
        ' table names.
        conset.SKCLEAR("SKTAGRep" & Trim(conset.Node_ID), conset.RepTranCon)

        ' Grouping folds duplicate source rows per tag into one row. Dates take the earliest
        ' value, ages the largest, weights and counts are summed, and the wastage and making
        ' figures take the largest.
        TempStr = "select OrderRepairNo,min(StockDate) StockDate,min(PlusDate) PlusDate,max(StkAge) StkAge,max(PluAge) PluAge,RDate,TagId,DealerTagId HUID,"
        ' With ChkPCDetails ticked, the P columns are copied and also join the GROUP BY, so tags
        ' that differ in any of them stay separate rows. Without it the same names are filled with
        ' NULL, so SKTAGRep has these columns either way and later SELECTs can name them.
        If ChkPCDetails.Checked = True Then TempStr = TempStr & "PWastage,PWas,PMaking,PMC,PHallmark,PHM,PC,PPurity,PRate,Prg,PurRate," _
        Else TempStr = TempStr & "Null PWastage,Null PWas,Null PMaking,Null PMC,Null PHallmark,Null PHM,Null PC,Null PPurity,Null PRate,Null PRG,Null PurRate,"
        ' AgeDays is added to the select list and to the GROUP BY under the same check box. The
        ' two must change together, because a plain column in a grouped select list has to appear
        ' in the GROUP BY.
        If DtpAgeAnalize.Checked = True Then TempStr = TempStr & "AgeDays,"

        ' These name lookups are scalar subqueries run for each group. SizeCode is compared
        ' through isnull(...,0), the same expression used in the GROUP BY, so a NULL code looks up
        ' size 0. A code with no matching master row gives NULL.
        TempStr = TempStr & "(Select top 1 SizeName from " & conset.MAINDB & ".Dbo.SizeMaster with (nolock) where SizeCode=isnull(D.SizeCode,0)) SizeName,"
        ' The display queries use SizeValue, with NULL read as 0, as a sort key and to group size
        ' lines.
        TempStr = TempStr & "(Select top 1 SizeValue from " & conset.MAINDB & ".Dbo.SizeMaster with (nolock) where SizeCode=isnull(D.SizeCode,0)) SizeValue,"
        ' The style lookup becomes the Seal column of the reports. The summaries use it only when
        ' ChkSeal is ticked.
        TempStr = TempStr & "(Select top 1 StyleName from " & conset.MAINDB & ".Dbo.StyleMaster with (nolock) where StyleCode=isnull(D.StyleCode,0)) SealStyle,"
        ' BranchName is looked up from the Branch code, which is also kept as a grouping key, so
        ' the later queries can build branch headings and totals by name.
        TempStr = TempStr & "(Select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch with (nolock) where BranchCode=D.Branch) BranchName,"
        TempStr = TempStr & "(Select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) SubProName,"
        ' The product name is reached through the sub-product's ProCode, so it comes back NULL
        ' when SubCode has no SubProduct row.
        TempStr = TempStr & "(Select top 1 ProName from " & conset.MAINDB & ".Dbo.Product with (nolock) where ProCode=(Select top 1 ProCode from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode)) ProName,"

        ' Party is the customer name for the row's Maker code. The summaries use it for the split
        ' that ChkDesigner turns on.
        TempStr = TempStr & "(Select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer with (nolock) where CusCode=D.Maker) Party,"
        ' Amount multiplies Pieces by RateID row by row, with NULL read as 0, and then sums.
        ' Example: source rows of 1 and 2 pieces at RateID 500 give 1*500 + 2*500 = 1500. Branch,
        ' subcode, Maker and PictPath are kept as raw keys for later grouping and sorting. The
        ' INTO clause after the select list makes SQL Server create the table from these columns.
        TempStr = TempStr & "sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,sum(Netweight) Netweight,sum(DiamondPcs) DiamondPcs,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(StoneAmt) StoneAmt,max(WasPer) WasPer,max(WasGm) WasGm,max(McGm) McGm,max(McFix) McFix,Sum(isnull(Pieces,0)*isnull(RateID,0)) Amount,Branch,subcode,Maker,PictPath into " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " "

        ' Rows flagged de='Y' are left out. A NULL flag counts as not flagged.
        TempStr = TempStr & " from " & conset.RepTranDB & ".Dbo.SKTAGPLUSS" & Trim(conset.Node_ID) & " D with (nolock) where isnull(de,'')<>'Y' "
        ' TagId and DealerTagId are grouping keys, so two source rows merge only when every key
        ' here matches.
        TempStr = TempStr & " group by isnull(SizeCode,0),isnull(StyleCode,0),DealerTagId,RDate,TagId,Branch,SubCode,Maker,PictPath,OrderRepairNo "
        ' The P columns are grouped as they are, not through isnull, so rows with NULL in one of
        ' them form a group of their own.
        If ChkPCDetails.Checked = True Then TempStr = TempStr & ",PWastage,PWas,PMaking,PMC,PHallmark,PHM,PC,PPurity,PRate,Prg,PurRate"
        If DtpAgeAnalize.Checked = True Then TempStr = TempStr & ",AgeDays"

        TempStr = TempStr & StrFilt
        ' If the table cannot be built, the user is told and the grid keeps its previous contents.
        If conset.SKCREATE(TempStr, conset.TranCon) = False Then
            ' The message box is application-modal. Neither per-node table is cleared on this
            ' exit, so SKTAGPLUSS still holds its rows for another try.
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal + MsgBoxStyle.DefaultButton1, "J.Doe")
            Exit Sub
        End If

        ' Each branch below builds the display query from an empty string.
        TempStr = ""
        ' AnaFlg is reset on every call, so an earlier age-wise answer never carries over.
        AnaFlg = False
        If DtpAgeAnalize.Checked = True Then
            ' The prompt defaults to No, so pressing Enter gives the listing with headings and
            ' totals rather than the age-wise one.
            TempBl = MsgBox("Age Wise", MsgBoxStyle.ApplicationModal + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes
            If TempBl = True Then AnaFlg = True
        End If

        ' With ChkSummary clear, each SKTAGRep row becomes a tag line, mixed with heading and
        ' total rows. With it ticked, only aggregate rows come back, in one of six layouts chosen
        ' by ChkSizeWise, ChkDesigner, ChkProductWiseSummary and a prompt.
        If ChkSummary.Checked = False Then
            If AnaFlg = True Then
                ' Tag lines carry Sno 10. Each CASE turns a zero into NULL, so the grid shows a
                ' blank instead of 0. Style 103 gives dd/mm/yyyy text, which does not sort by
                ' date, so every ORDER BY uses RDate rather than Dates.
                TempStr = " Select 10 Sno,Convert(varchar,RDate,103) Dates,AgeDays,TagId,HUID,SizeName,isnull(SizeValue,0) SizeValue,isnull(SealStyle,'') Seal,BranchName,SubProName,Party,cast((Case when isnull(Pieces,0)<>0 then Pieces end) as int) Pieces,(Case when isnull(GrsWeight,0)<>0 then GrsWeight end) GrsWeight,(Case when isnull(NetWeight,0)<>0 then NetWeight end) NetWeight,(Case when isnull(DiamondPcs,0)<>0 then DiamondPcs end) DiaPcs,"
                ' WasPer, WasGm, McGm and McFix hold the largest value per tag. A blank here means
                ' every merged source row had zero or NULL.
                TempStr = TempStr & " (Case when isnull(DiaWtCt,0)<>0 then DiaWtCt end) DiaWtCt,(Case when isnull(WasPer,0)<>0 then WasPer end) WasPer,(Case when isnull(WasGm,0)<>0 then WasGm end) WasGm,(Case when isnull(McGm,0)<>0 then McGm end) McGm,(Case when isnull(McFix,0)<>0 then McFix end) McFix,(Case when isnull(Amount,0)<>0 then Amount end) Amount,RDate,Branch,subCode,Maker,"
                ' StockDate and PlusDate also become dd/mm/yyyy text, while StkAge and PluAge pass
                ' through as numbers. This SELECT lists no P columns, so the positions after
                ' OrderRepairNo differ from those of the other listing.
                TempStr = TempStr & " ProName,SubProName SName,PictPath,OrderRepairNo,convert(varchar,StockDate,103) StockDate,StkAge,convert(varchar,PlusDate,103) PlusDate,PluAge,(Case when isnull(StnWt,0)<>0 then StnWt end) StnWt,(Case when isnull(StoneAmt,0)<>0 then StoneAmt end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
                ' The age-wise listing has no heading or total rows. AgeDays exists in SKTAGRep
                ' only when DtpAgeAnalize was ticked, and AnaFlg can only be True in that case.
                TempStr = TempStr & " Order by ProName,SName,Sno,RDate,BranchName,Party"

            Else
                ' Every SELECT in this UNION ALL has to give the same number of columns in the
                ' same order. Column names come from the first SELECT only, and later aliases are
                ' ignored. The grid code below hides and sizes columns by position, so adding or
                ' moving a column in any one SELECT shifts every index after it.
                TempStr = " Select 10 Sno,Convert(varchar,RDate,103) Dates," & IIf(DtpAgeAnalize.Checked = True, "AgeDays", "Null") & " AgeDays,TagId,HUID,SizeName,isnull(SizeValue,0) SizeValue,isnull(SealStyle,'') Seal,BranchName,SubProName,Party,cast((Case when isnull(Pieces,0)<>0 then Pieces end) as int) Pieces,(Case when isnull(GrsWeight,0)<>0 then GrsWeight end) GrsWeight,(Case when isnull(NetWeight,0)<>0 then NetWeight end) NetWeight,(Case when isnull(DiamondPcs,0)<>0 then DiamondPcs end) DiaPcs,"
                ' In the line just above, the AgeDays slot is filled with Null when DtpAgeAnalize
                ' is clear. SKTAGRep then has no AgeDays column, but the slot must still exist so
                ' every part keeps the same column count.
                TempStr = TempStr & " (Case when isnull(DiaWtCt,0)<>0 then DiaWtCt end) DiaWtCt,(Case when isnull(WasPer,0)<>0 then WasPer end) WasPer,(Case when isnull(WasGm,0)<>0 then WasGm end) WasGm,(Case when isnull(McGm,0)<>0 then McGm end) McGm,(Case when isnull(McFix,0)<>0 then McFix end) McFix,(Case when isnull(Amount,0)<>0 then Amount end) Amount,RDate,Branch,subCode,Maker,"
                ' SubProName is repeated under the alias SName. SName is the sort key that the
                ' heading and total rows fill with NULL, a real name or a Z string.
                TempStr = TempStr & " ProName,SubProName SName,PictPath,OrderRepairNo"
                ' Only the values differ between the two arms. Both give eleven columns in the
                ' same order, which the UNION needs.
                If ChkPCDetails.Checked = True Then TempStr = TempStr & ",PWastage,PWas,PMaking,PMC,PHallmark,PHM,PC,PPurity,PRate,Prg,PurRate" _
                Else TempStr = TempStr & ",Null PWastage,Null PWas,Null PMaking,Null PMC,Null PHallmark,Null PHM,Null PC,Null PPurity,Null PRate,Null PRG,Null PurRate"
                ' Tag lines are not grouped again here. Each SKTAGRep row, already one per tag
                ' key, becomes one line.
                TempStr = TempStr & ",convert(varchar,StockDate,103) StockDate,StkAge,convert(varchar,PlusDate,103) PlusDate,PluAge,(Case when isnull(StnWt,0)<>0 then StnWt end) StnWt,(Case when isnull(StoneAmt,0)<>0 then StoneAmt end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
                ' UNION ALL appends each part's rows as they are, without removing duplicates.
                TempStr = TempStr & " union all"
                ' Sno drives both the sort and the row colour. 0 is a product heading, 1 a
                ' sub-product heading, 10 a tag line, 99 a sub-product total, 999 a product total
                ' and 9999 the grand total. Under ORDER BY ProName,SName,Sno the heading's NULL
                ' SName sorts ahead of every sub-product, because SQL Server puts NULL first in
                ' ascending order. The product name goes into TagId so it appears in a visible
                ' column.
                TempStr = TempStr & " Select 0 Sno,Null Dates,Null AgeDays,ProName TagId,Null HUID,Null SizeName,Null SizeValue,Null Seal," & IIf(ChkBranchWise.Checked = True, "BranchName", "Null") & " BranchName,Null SubProName,Null Party,"
                ' Heading rows carry no measures. Every other slot is NULL so their column list
                ' lines up with the tag SELECT.
                TempStr = TempStr & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                TempStr = TempStr & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
                TempStr = TempStr & " ProName,Null SName,Null PictPath,Null OrderRepairNo"
                TempStr = TempStr & ",Null PWastage,Null PWas,Null PMaking,Null PMC,Null PHallmark,Null PHM,Null PC,Null PPurity,Null PRate,Null Prg,Null PurRate"
                TempStr = TempStr & ",Null StockDate,Null StkAge,Null PluDate,Null PluAge,Null StnWt,Null StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
                ' With ChkBranchWise, a product heading is repeated for each branch that holds the
                ' product, and it carries BranchName so it sorts inside that branch.
                TempStr = TempStr & " group by ProName" & IIf(ChkBranchWise.Checked = True, ",BranchName", "")
                TempStr = TempStr & " union all"
                ' A sub-product heading shares ProName and SName with its own tag lines, so only
                ' Sno 1 against 10 keeps it above them. Example: product RING with sub-products
                ' BAND and STONE gives RING heading, BAND heading, BAND tags, BAND total (99),
                ' STONE heading, STONE tags, STONE total, RING total (999).
                TempStr = TempStr & " Select 1 Sno,Null Dates,Null AgeDays,SubProName TagId,Null HUID,Null SizeName,Null SizeValue,Null Seal," & IIf(ChkBranchWise.Checked = True, "BranchName", "Null") & " BranchName,Null SubProName,Null Party,"
                TempStr = TempStr & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                TempStr = TempStr & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
                TempStr = TempStr & " ProName,SubProName SName,Null PictPath,Null OrderRepairNo"
                TempStr = TempStr & ",Null PWastage,Null PWas,Null PMaking,Null PMC,Null PHallmark,Null PHM,Null PC,Null PPurity,Null PRate,Null Prg,Null PurRate"
                TempStr = TempStr & ",Null StockDate,Null StkAge,Null PluDate,Null PluAge,Null StnWt,Null StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
                ' Grouping on subCode as well as the name gives a separate heading for each
                ' sub-product code, even when two codes share a name.
                TempStr = TempStr & " group by SubProName,subCode,ProName" & IIf(ChkBranchWise.Checked = True, ",BranchName", "")
                TempStr = TempStr & " union all"
                ' The sub-product total puts the sub-product name in the SubProName slot and sums
                ' the measures of all tag lines of that sub-product.
                TempStr = TempStr & " Select 99 Sno,Null Dates,Null AgeDays,Null TagId,Null HUID,Null SizeName,Null SizeValue,Null Seal," & IIf(ChkBranchWise.Checked = True, "BranchName", "Null") & " BranchName,SubProName,Null Party,"
                ' A total that adds up to zero is shown blank, as on the tag lines. Example: if no
                ' tag of a sub-product has diamonds, sum(DiamondPcs) is 0 and DiaPcs comes back
                ' NULL.
                TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                ' Wastage and making stay NULL in totals, because they are per-tag maxima and are
                ' not added up.
                TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,"
                TempStr = TempStr & " ProName,SubProName SName,Null PictPath,Null OrderRepairNo"
                TempStr = TempStr & ",Null PWastage,Null PWas,Null PMaking,Null PMC,Null PHallmark,Null PHM,Null PC,Null PPurity,Null PRate,Null Prg,Null PurRate"
                TempStr = TempStr & ",Null StockDate,Null StkAge,Null PluDate,Null PluAge,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
                ' These keys match the sub-product heading's GROUP BY, branch included when
                ' branch-wise, so each heading has exactly one total with the same ProName and
                ' SName.
                TempStr = TempStr & " group by SubProName,D.SubCode,D.ProName" & IIf(ChkBranchWise.Checked = True, ",BranchName", "")
                TempStr = TempStr & " union all"
                ' isnull keeps the label when ProName is NULL. Under SQL Server's default setting,
                ' adding text to NULL with + gives NULL, so a missing product name would otherwise
                ' blank the whole label.
                TempStr = TempStr & " Select 999 Sno,Null Dates,Null AgeDays,Null TagId,Null HUID,Null SizeName,Null SizeValue,Null Seal," & IIf(ChkBranchWise.Checked = True, "BranchName", "Null") & " BranchName,isnull(ProName,'') + ' ( TOTAL )' " & " SubProName,Null Party,"
                TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                ' The run of Z's in SName puts the product total after all of that product's
                ' sub-products. Real sub-product names must sort below this string, or they land
                ' after the total.
                TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,Null OrderRepairNo"
                TempStr = TempStr & ",Null PWastage,Null PWas,Null PMaking,Null PMC,Null PHallmark,Null PHM,Null PC,Null PPurity,Null PRate,Null Prg,Null PurRate"
                TempStr = TempStr & ",Null StockDate,Null StkAge,Null PluDate,Null PluAge,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                ' Grouping by ProName, plus BranchName when branch-wise, gives one product total
                ' for each product heading.
                TempStr = TempStr & " group by ProName" & IIf(ChkBranchWise.Checked = True, ",BranchName", "")
                TempStr = TempStr & " union all"
                ' When grouped by branch, BranchName is also set to Z's, because BranchName is
                ' then the first sort key and the grand total has to follow every branch.
                TempStr = TempStr & " Select 9999 Sno,Null Dates,Null AgeDays,Null TagId,Null HUID,Null SizeName,Null SizeValue,Null Seal," & IIf(ChkBranchWise.Checked = True, "'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'", "Null") & " BranchName,'GRAND TOTAL'  SubProName,Null Party,"
                TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                ' ProName and SName set to Z's put the grand total after every product. It has no
                ' GROUP BY, so it is a single row over the whole table. On an empty table it still
                ' returns one row with all sums NULL.
                TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,Null OrderRepairNo"
                TempStr = TempStr & ",Null PWastage,Null PWas,Null PMaking,Null PMC,Null PHallmark,Null PHM,Null PC,Null PPurity,Null PRate,Null Prg,Null PurRate"
                TempStr = TempStr & ",Null StockDate,Null StkAge,Null PluDate,Null PluAge,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                TempStr = TempStr & " "
                ' Branch-wise adds a branch heading (Sno -1) and a branch total (9998), and sorts
                ' by BranchName first. The heading's NULL ProName and SName put it at the top of
                ' its branch. The total's Z ProName puts it after that branch's products and ahead
                ' of the next branch.
                If ChkBranchWise.Checked = True Then
                    TempStr = TempStr & " union all"
                    ' The branch heading puts the branch name in TagId, the wide visible column.
                    ' It carries no measures.
                    TempStr = TempStr & " Select -1 Sno,Null Dates,Null AgeDays,BranchName TagId,Null HUID,Null SizeName,Null SizeValue,Null Seal,BranchName,Null SubProName,Null Party,"
                    TempStr = TempStr & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                    TempStr = TempStr & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
                    TempStr = TempStr & " Null ProName,Null SName,Null PictPath,Null OrderRepairNo,Null PWastage,Null PWas,Null PMaking,Null PMC,Null PHallmark,Null PHM,Null PC,Null PPurity,Null PRate,Null Prg,Null PurRate,Null StockDate,Null StkAge,Null PluDate,Null PluAge,Null StnWt,Null StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & " D with (nolock) "
                    ' There is one heading per distinct BranchName. Tags whose branch lookup gave
                    ' NULL share a NULL heading, which sorts before every named branch.
                    TempStr = TempStr & " group by BranchName"
                    TempStr = TempStr & " union all"
                    ' The branch total shows 'TOTAL' in TagId and 'GRAND TOTAL' in SubProName.
                    ' Grouping by BranchName gives one such row per branch.
                    TempStr = TempStr & " Select 9998 Sno,Null Dates,Null AgeDays,'TOTAL' TagId,Null HUID,Null SizeName,Null SizeValue,Null Seal," & IIf(ChkBranchWise.Checked = True, "BranchName", "Null") & " BranchName,'GRAND TOTAL'  SubProName,Null Party,"
                    TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                    TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                    TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,Null OrderRepairNo,Null PWastage,Null PWas,Null PMaking,Null PMC,Null PHallmark,Null PHM,Null PC,Null PPurity,Null PRate,Null Prg,Null PurRate,Null StockDate,Null StkAge,Null PluDate,Null PluAge,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                    TempStr = TempStr & " group by BranchName "
                    ' GrsWeight is the last tie-break. Tag lines with the same branch, product,
                    ' sub-product, Sno, date and party follow weight order.
                    TempStr = TempStr & " Order by BranchName,ProName,SName,Sno,RDate,Party,GrsWeight "
                Else
                    ' Without branches, lines that tie on product, sub-product, Sno, date, branch
                    ' and party fall back to the numeric size value, with NULL read as 0.
                    TempStr = TempStr & " Order by ProName,SName,Sno,RDate,BranchName,Party,isnull(SizeValue,0)"
                End If
            End If
        Else
            ' Size-wise summary. Party holds the product name and is the first sort key. Sno 0 is
            ' a product heading, 10 a size line per sub-product (plus seal if ChkSeal is ticked),
            ' 11 the same split by maker, 998 a sub-product total, 999 a product total and 9999
            ' the grand total.
            If ChkSizeWise.Checked = True Then
                TempStr = ""
                ' In this summary PartyName, the merged heading column, carries the sub-product
                ' name beside its size lines.
                TempStr = TempStr & " Select 10 Sno,Null Dates,isnull(SubProName,'') PartyName,Null BranchName,isnull(SizeName,'') SizeName,isnull(SizeValue,0) SizeValue," & IIf(ChkSeal.Checked = True, "isnull(SealStyle,'')", "Null") & " Seal,isnull(ProName,'') Party,"
                TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                ' This summary has no OrderRepairNo or P columns. Its column positions therefore
                ' differ from the listing's, and the grid code's summary branch follows this
                ' layout.
                TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,isnull(SubProName,'') SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                ' Each distinct size value, size name and sub-product within a product gives one
                ' line. Example: sub-product BAND with tags in sizes 12, 12 and 14 gives two
                ' lines, with the two size-12 tags summed into one.
                TempStr = TempStr & " group by isnull(SizeValue,0),ProName,isnull(SizeName,''),isnull(SubProName,'')" & IIf(ChkSeal.Checked = True, ",isnull(SealStyle,'')", "") & ""
                If ChkDesigner.Checked = True Then
                    TempStr = TempStr & " union all"
                    ' The maker rows repeat the size lines split by Party. The maker name goes
                    ' into PartyName, and the size name still fills the fifth slot.
                    TempStr = TempStr & " Select 11 Sno,Null Dates,isnull(Party,'') PartyName,Null BranchName,isnull(SizeName,'') SubProName,isnull(SizeValue,0) SizeValue," & IIf(ChkSeal.Checked = True, "isnull(SealStyle,'')", "Null") & " Seal,isnull(ProName,'') Party,"
                    TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                    TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                    TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,isnull(SubProName,'') SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                    ' Adding isnull(Party,'') to the keys splits each size line by maker. Tags
                    ' with no maker name fall into one '' group.
                    TempStr = TempStr & " group by isnull(SizeValue,0),isnull(Party,'') ,ProName,isnull(SizeName,''),isnull(SubProName,'')" & IIf(ChkSeal.Checked = True, ",isnull(SealStyle,'')", "") & ""
                End If
                TempStr = TempStr & " union all"
                ' The product heading shows the product name in PartyName. Its NULL ProName and
                ' SName put it first among rows with the same Party value.
                TempStr = TempStr & " Select 0 Sno,Null Dates,isnull(ProName,'') PartyName,Null BranchName,Null SubProName,Null SizeValue,Null Seal,isnull(ProName,'') Party,"
                TempStr = TempStr & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                TempStr = TempStr & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,"
                TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,Null SName,Null PictPath,Null StnWt,Null StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                TempStr = TempStr & " group by isnull(ProName,'')"
                TempStr = TempStr & " union all"
                ' The sub-product total keeps the real SName, so it sorts after that sub-product's
                ' 10 and 11 lines and ahead of the next sub-product.
                TempStr = TempStr & " Select 998 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,Null SizeValue,Null Seal,isnull(ProName,'') Party,"
                TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,isnull(ProName,'') ProName,isnull(SubProName,'') SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                TempStr = TempStr & " group by isnull(ProName,''),isnull(SubProName,'')"
                TempStr = TempStr & " union all"
                ' The product total keeps the product in Party but sets ProName and SName to Z
                ' strings, so it follows every sub-product line and sub-product total of that
                ' product.
                TempStr = TempStr & " Select 999 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,Null SizeValue,Null Seal,isnull(ProName,'') Party,"
                TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                TempStr = TempStr & " group by isnull(ProName,'')"
                TempStr = TempStr & " union all"
                ' This Z string in Party is longer than the one in ProName and SName. Only its
                ' sort position matters: it follows every product name.
                TempStr = TempStr & " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,Null SizeValue,Null Seal,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
                TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                TempStr = TempStr & " "
                ' Party, the product name, is the first key, so each product's rows stay together.
                ' Within a sub-product, RDate and BranchName are NULL on every line, so SizeValue
                ' orders the size lines in ascending order.
                TempStr = TempStr & " Order by Party,ProName,SName,Sno,RDate,BranchName,SizeValue"
                ' For company code SRRC9 the size-wise summary ends here. The query is never run,
                ' the grid keeps its previous contents, DataFind is not set, and neither per-node
                ' table is cleared until the next call clears SKTAGRep.
                If UCase(Trim(conset.compcode)) = "SRRC9" Then
                    Exit Sub
                End If
            Else
                ' This prompt has no default-button flag, so Yes is the default answer here,
                ' unlike the age-wise prompt.
                If ChkDesigner.Checked = True Then
                    TempBl = MsgBox("SubProduct Wise", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes
                    If TempBl = True Then
                        ' Maker totals within each sub-product. The maker name goes into
                        ' SubProName and the sub-product into ProName, so the sort is product,
                        ' then sub-product, then Sno. Sno 0 is the product heading (NULL ProName
                        ' sorts first). Sno 1 is the sub-product heading (NULL SName sorts first).
                        ' Sno 10 are maker lines, 99 the sub-product total and 999 the product
                        ' total.
                        TempStr = "Select 10 Sno,Null Dates,Null PartyName,Null BranchName,isnull(Party,'') SubProName,Null SizeValue,Null Seal,isnull(ProName,'') Party, cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,"
                        TempStr = TempStr & " (Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,"
                        TempStr = TempStr & " (Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs, (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,"
                        TempStr = TempStr & " (Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount, Null RDate,Null Branch,Null subCode,Null Maker,SubProName ProName,"
                        ' The grouping keys are SubProName, ProName and Party, so there is one
                        ' maker line per maker in each sub-product. A maker with tags in two
                        ' sub-products appears under both.
                        TempStr = TempStr & " 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) group by SubProName,ProName,Party "
                        TempStr = TempStr & " union all "
                        TempStr = TempStr & " Select 0 Sno,Null Dates,ProName PartyName,Null BranchName,Null SubProName,Null SizeValue,Null Seal,ProName Party, Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs, Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,"
                        ' One product heading per ProName. Its NULL ProName and SName place it
                        ' first in its product.
                        TempStr = TempStr & " Null McFix,Null Amount, Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,Null SName,Null PictPath,Null StnWt,Null StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock)  group by ProName "
                        TempStr = TempStr & " union all "
                        ' The '.' appended to the sub-product name keeps this heading from
                        ' matching the product heading above it. PartyName cells merge freely in
                        ' the grid, so equal neighbouring values would join into one cell.
                        TempStr = TempStr & " Select 1 Sno,Null Dates,isnull(SubProName,'') + '.' PartyName,Null BranchName,Null SubProName,Null SizeValue,Null Seal,ProName Party, Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs, Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,"
                        ' Grouping by SubProName and ProName gives one sub-product heading per
                        ' name within each product.
                        TempStr = TempStr & " Null McFix,Null Amount, Null RDate,Null Branch,Null subCode,Null Maker,SubProName ProName,Null SName,Null PictPath,Null StnWt,Null StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock)  group by SubProName ,ProName"
                        TempStr = TempStr & " union all "
                        TempStr = TempStr & " Select 99 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,Null SizeValue,Null Seal,ProName Party, cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,"
                        TempStr = TempStr & " (Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,"
                        TempStr = TempStr & " (Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs, (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,"
                        TempStr = TempStr & " (Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount, Null RDate,Null Branch,subCode,Null Maker,SubProName ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'"
                        ' This total also groups by subcode and outputs it. Two sub-product codes
                        ' that share a name therefore produce two total rows under that name.
                        TempStr = TempStr & " SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock)  group by ProName,subcode,SubProName "
                        TempStr = TempStr & " union all "
                        TempStr = TempStr & " Select 999 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,Null SizeValue,Null Seal,ProName Party, cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,"
                        TempStr = TempStr & " (Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,"
                        TempStr = TempStr & " (Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs, (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,"
                        TempStr = TempStr & " (Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount, Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'"
                        TempStr = TempStr & " SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock)  group by ProName "
                        TempStr = TempStr & " union all "
                        TempStr = TempStr & " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,Null SizeValue,Null Seal,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party, "
                        TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,"
                        TempStr = TempStr & " (Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs, "
                        TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        ' In the maker, heading and total rows Party holds the product name, so
                        ' each product's block stays together. The grand total's Z string sorts
                        ' after all of them.
                        TempStr = TempStr & " Order by Party,ProName,SName,Sno,RDate,BranchName"
                    Else
                        ' Product totals per maker. Party holds the maker. Sno 0 is the maker
                        ' heading, 10 a product line, 999 the maker total and 9999 the grand
                        ' total.
                        If ChkProductWiseSummary.Checked = True Then
                            TempStr = ""
                            TempStr = TempStr & " Select 10 Sno,Null Dates,Null PartyName,Null BranchName,isnull(ProName,'') SubProName,Null SizeValue," & IIf(ChkSeal.Checked = True, "isnull(SealStyle,'')", "Null") & " Seal,Party,"
                            TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                            TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                            TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            ' One line per product per maker, split further by seal style when
                            ' ChkSeal is ticked.
                            TempStr = TempStr & " group by ProName,Party" & IIf(ChkSeal.Checked = True, ",isnull(SealStyle,'')", "")
                            TempStr = TempStr & " union all"
                            ' The maker heading puts the maker name in PartyName. Its NULL ProName
                            ' places it ahead of that maker's product lines.
                            TempStr = TempStr & " Select 0 Sno,Null Dates,Party PartyName,Null BranchName,Null SubProName,Null SizeValue,Null Seal,Party,"
                            TempStr = TempStr & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                            TempStr = TempStr & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,"
                            TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,Null SName,Null PictPath,Null StnWt,Null StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            ' Tags whose maker lookup gave NULL are grouped into a NULL Party,
                            ' which sorts ahead of every named maker.
                            TempStr = TempStr & " group by Party"
                            TempStr = TempStr & " union all"
                            TempStr = TempStr & " Select 999 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,Null SizeValue,Null Seal,Party,"
                            TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                            TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                            TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            TempStr = TempStr & " group by Party"
                            TempStr = TempStr & " union all"
                            TempStr = TempStr & " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,Null SizeValue,Null Seal,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
                            TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                            TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                            TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            TempStr = TempStr & " "
                            TempStr = TempStr & " Order by Party,ProName,SName,Sno,RDate,BranchName"
                        Else
                            ' Like the product-wise case, but each product line (Sno 1) is
                            ' followed by its sub-product lines (Sno 10). Both carry the same
                            ' ProName and a Z SName, so Sno alone orders them.
                            TempStr = ""
                            ' The product line sums all of that product's sub-products for the
                            ' maker, and with ChkSeal clear the sub-product lines that follow add
                            ' up to it. Example: a maker's RING tags of 3 BAND and 2 STONE pieces
                            ' give RING 5, then BAND 3 and STONE 2.
                            TempStr = TempStr & " Select 1 Sno,Null Dates,Null PartyName,Null BranchName,isnull(ProName,'') SubProName,Null SizeValue," & IIf(ChkSeal.Checked = True, "isnull(SealStyle,'')", "Null") & " Seal,Party,"
                            TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                            TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                            TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            TempStr = TempStr & " group by ProName,Party" & IIf(ChkSeal.Checked = True, ",isnull(SealStyle,'')", "")
                            TempStr = TempStr & " union all"
                            TempStr = TempStr & " Select 10 Sno,Null Dates,Null PartyName,Null BranchName,isnull(SubProName,'') SubProName,Null SizeValue," & IIf(ChkSeal.Checked = True, "isnull(SealStyle,'')", "Null") & " Seal,Party,"
                            TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                            TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                            TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            ' SubProName is added to the product line's keys, so each sub-product
                            ' of a product gets its own line for that maker.
                            TempStr = TempStr & " group by ProName,SubProName,Party" & IIf(ChkSeal.Checked = True, ",isnull(SealStyle,'')", "")
                            TempStr = TempStr & " union all"
                            TempStr = TempStr & " Select 0 Sno,Null Dates,Party PartyName,Null BranchName,Null SubProName,Null SizeValue,Null Seal,Party,"
                            TempStr = TempStr & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                            TempStr = TempStr & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,"
                            TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,Null SName,Null PictPath,Null StnWt,Null StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            TempStr = TempStr & " group by Party"
                            TempStr = TempStr & " union all"
                            TempStr = TempStr & " Select 999 Sno,Null Dates,Null PartyName,Null BranchName,'TOTAL'  SubProName,Null SizeValue,Null Seal,Party,"
                            TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                            TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                            TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            TempStr = TempStr & " group by Party"
                            TempStr = TempStr & " union all"
                            TempStr = TempStr & " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,Null SizeValue,Null Seal,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
                            TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                            TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                            TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            TempStr = TempStr & " "
                            TempStr = TempStr & " Order by Party,ProName,SName,Sno,RDate,BranchName"
                        End If
                    End If
                Else
                    ' Product totals with no maker split. Sno 10 is a product line and 999 a
                    ' total. When branch-wise, a branch heading (0) and per-branch totals are
                    ' added.
                    If ChkProductWiseSummary.Checked = True Then
                        TempStr = ""
                        ' Without ChkDesigner there is no maker split. Party is NULL on every row
                        ' except the Z totals, so the sort falls through to branch or product.
                        TempStr = TempStr & " Select 10 Sno,Null Dates,Null PartyName," & IIf(ChkBranchWise.Checked = True, "BranchName", "Null") & " BranchName,isnull(ProName,'') SubProName,Null SizeValue,Null Seal,Null Party,"
                        TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        ' One line per product, or per product and branch when branch-wise.
                        TempStr = TempStr & " group by ProName" & IIf(ChkBranchWise.Checked = True, ",BranchName", "")

                        If ChkBranchWise.Checked = True Then
                            TempStr = TempStr & " union all"
                            ' The branch heading copies the branch name into SubProName, position
                            ' 4. That column stays visible in summaries, while BranchName is
                            ' hidden.
                            TempStr = TempStr & " Select 0 Sno,Null Dates,Null PartyName,BranchName BranchName,BranchName  SubProName,Null SizeValue,Null Seal,Null Party,"
                            TempStr = TempStr & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                            TempStr = TempStr & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,"
                            TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,Null SName,Null PictPath,Null StnWt,Null StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            TempStr = TempStr & " group by BranchName"
                        End If

                        TempStr = TempStr & " union all"
                        ' The Z Party puts this total after the product lines, whose Party is
                        ' NULL. Without branch-wise it covers the same rows as the grand total
                        ' below, so both rows carry the same sums.
                        TempStr = TempStr & " Select 999 Sno,Null Dates,Null PartyName," & IIf(ChkBranchWise.Checked = True, "BranchName", "Null") & " BranchName,'TOTAL'  SubProName,Null SizeValue,Null Seal,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
                        TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        ' Without branch-wise this total has no GROUP BY and returns one row over
                        ' the whole table, even when the table is empty.
                        TempStr = TempStr & IIf(ChkBranchWise.Checked = True, " group by BranchName", "")
                        TempStr = TempStr & " union all"
                        ' The grand total has Z in BranchName and in Party and no GROUP BY. It is
                        ' therefore one row, placed last under either ORDER BY below.
                        TempStr = TempStr & " Select 9999 Sno,Null Dates,Null PartyName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' BranchName,'GRAND TOTAL'  SubProName,Null SizeValue,Null Seal,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
                        TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        TempStr = TempStr & " "
                        If ChkBranchWise.Checked = True Then
                            ' BranchName comes first so each branch's heading, products and total
                            ' stay together. The grand total's Z BranchName puts it last.
                            TempStr = TempStr & " Order by BranchName,Party,ProName,SName,Sno,RDate"
                        Else
                            ' Party comes first. Product lines have NULL Party and come first, in
                            ' product order. The total and grand total tie on their Z keys until
                            ' Sno puts 999 before 9999.
                            TempStr = TempStr & " Order by Party,ProName,SName,Sno,RDate,BranchName"
                        End If
                    Else
                        ' Sub-product summary. Sno 1 is a product heading, 10 a sub-product line
                        ' and 999 the product total. All three share ProName and the Z SName, so
                        ' Sno sets their order inside a product.
                        TempStr = ""
                        ' The product total comes first in the query text, but the ORDER BY alone
                        ' sets the row order, so its position in the UNION does not matter.
                        TempStr = TempStr & " Select 999 Sno,Null Dates,Null PartyName," & IIf(ChkBranchWise.Checked = True, "BranchName", "Null") & " BranchName,'TOTAL' SubProName,Null SizeValue,Null Seal,Null Party,"
                        TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        TempStr = TempStr & " group by ProName" & IIf(ChkBranchWise.Checked = True, ",BranchName", "")
                        TempStr = TempStr & " union all"
                        ' The product heading shows the product name in the SubProName slot and
                        ' carries no measures.
                        TempStr = TempStr & " Select 1 Sno,Null Dates,Null PartyName," & IIf(ChkBranchWise.Checked = True, "BranchName", "Null") & " BranchName,isnull(ProName,'') SubProName,Null SizeValue,Null Seal,Null Party,"
                        TempStr = TempStr & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                        TempStr = TempStr & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,"
                        TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,Null StnWt,Null StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        TempStr = TempStr & " group by ProName" & IIf(ChkBranchWise.Checked = True, ",BranchName", "")
                        TempStr = TempStr & " union all"
                        ' Sub-product lines show SubProName and, with ChkSeal, the seal style. A
                        ' NULL SubProName is not replaced here, so such a line shows a blank name.
                        TempStr = TempStr & " Select 10 Sno,Null Dates,Null PartyName," & IIf(ChkBranchWise.Checked = True, "BranchName", "Null") & " BranchName,SubProName,Null SizeValue," & IIf(ChkSeal.Checked = True, "isnull(SealStyle,'')", "Null") & " Seal,Null Party,"
                        TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "

                        ' The keys include subCode, so two sub-product codes with the same name
                        ' give separate lines. ChkSeal and ChkBranchWise each add one more key.
                        TempStr = TempStr & " group by SubProName,subCode,ProName" & IIf(ChkSeal.Checked = True, ",isnull(SealStyle,'')", "") & IIf(ChkBranchWise.Checked = True, ",BranchName", "")

                        TempStr = TempStr & " union all"
                        ' The grand total's BranchName stays NULL here, so the Z in Party, which
                        ' is the first sort key in both ORDER BYs below, is what puts it last.
                        TempStr = TempStr & " Select 9999 Sno,Null Dates,Null PartyName,Null BranchName,'GRAND TOTAL'  SubProName,Null SizeValue,Null Seal,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Party,"
                        TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                        TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                        TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                        TempStr = TempStr & " "
                        ' Branch-wise adds a heading (0) and a total (999) per branch. Their NULL
                        ' and Z ProName values place them around that branch's products.
                        If ChkBranchWise.Checked = True Then
                            TempStr = TempStr & " union all"
                            ' The branch heading shows the branch name in SubProName, the visible
                            ' name slot in summaries.
                            TempStr = TempStr & " Select 0 Sno,Null Dates,Null PartyName,BranchName BranchName,BranchName SubProName,Null SizeValue,Null Seal,Null Party,"
                            TempStr = TempStr & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
                            TempStr = TempStr & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,"
                            TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,Null ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            TempStr = TempStr & " group by BranchName"

                            TempStr = TempStr & " union all"
                            TempStr = TempStr & " Select 999 Sno,Null Dates,Null PartyName,BranchName,BranchName  SubProName,Null SizeValue,Null Seal,Null Party,"
                            TempStr = TempStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
                            TempStr = TempStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
                            TempStr = TempStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName,Null PictPath,(Case when isnull(sum(StnWt),0)<>0 then sum(StnWt) end) StnWt,(Case when isnull(sum(StoneAmt),0)<>0 then sum(StoneAmt) end) StoneAmt from " & conset.RepTranDB & ".Dbo.SKTAGRep" & Trim(conset.Node_ID) & "  with (nolock) "
                            ' Grouping by the Branch code as well as its name gives one total per
                            ' code. The branch total uses Sno 999, so it gets the same colour as a
                            ' product total.
                            TempStr = TempStr & "  group by Branch,BranchName "
                            ' Party is NULL on every row except the grand total, so BranchName is
                            ' the real first key, and the grand total with its Z Party ends the
                            ' list.
                            TempStr = TempStr & " Order by Party,BranchName,ProName,SName,Sno,RDate "
                        Else
                            TempStr = TempStr & " Order by Party,ProName,SName,Sno,RDate,BranchName"
                        End If
                    End If
                End If
            End If
        End If

        ' The whole UNION runs as one statement. The rows are copied into the DataSet, so the grid
        ' does not need SKTAGRep once Fill returns.
        Dim TmpAdap As New SqlDataAdapter(TempStr, dbConn)
        ' A new DataSet is made on each call, so the grid never sees rows from an earlier run.
        dsDToreg = New DataSet
        ' Fill runs the query and loads the rows into the table named SKTagsV. Nothing here
        ' catches a SQL error, so one would leave the method before the grid changes and before
        ' the per-node tables are cleared.
        TmpAdap.Fill(dsDToreg, "SKTagsV")

        With Msf
            .Visible = True
            ' Times New Roman 10 bold is set a few lines later and is the font that stays on the
            ' grid.
            .Font = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
            ' The previous table is unbound first, and then the new one is bound.
            .DataSource = Nothing
            .DataSource = dsDToreg.Tables("SKTagsV")
            ' The numeric indexes below follow the column order of the chosen SELECT.
            .Cols(0).Visible = False
            .Font = New Font("Times New Roman", 10, FontStyle.Bold)
            ' Rows.DefaultSize sets the default row height used for the rebound rows.
            .Rows.DefaultSize = 20
            ' In the summary SELECTs, position 2 is PartyName (the merged heading column) and 4 is
            ' SubProName. Positions 13 to 16 are the rate columns, which are always NULL in
            ' summaries, and 18 to 24 are sort and key columns the user does not need.
            If ChkSummary.Checked = True Then
                ' Dates is NULL in every summary SELECT, so the column is hidden.
                .Cols(1).Visible = False
                ' Free merging joins neighbouring cells with equal text, so a heading name
                ' repeated down several rows shows once.
                .Cols(2).Width = 200 : .AllowMerging = AllowMergingEnum.Free : .Cols(2).AllowMerging = True : .Cols(2).TextAlign = TextAlignEnum.LeftTop
                ' BranchName is hidden in summaries. Branch headings repeat the name in
                ' SubProName, which stays visible.
                .Cols(3).Visible = False
                .Cols(4).Width = 200
                ' In the size-wise summary the first SELECT names position 4 SizeName and shows
                ' the size there. SizeValue is only a sort key, so it is hidden.
                .Cols(5).Visible = False
                ' Party holds a sort value, so it is hidden: the product or maker name, or a Z
                ' string on the last totals.
                .Cols(7).Visible = False
                ' Positions 8 to 12 are Pieces, GrsWeight, NetWeight, DiaPcs and DiaWtCt.
                .Cols(8).Width = 75
                .Cols(9).Width = 90
                .Cols(10).Width = 90
                .Cols(11).Width = 50
                .Cols(12).Width = 75
                .Cols(13).Visible = False
                .Cols(14).Visible = False
                .Cols(15).Visible = False
                .Cols(16).Visible = False
                ' Position 17 is Amount.
                .Cols(17).Width = 100
                .Cols(18).Visible = False
                .Cols(19).Visible = False
                .Cols(20).Visible = False
                .Cols(21).Visible = False
                .Cols(22).Visible = False
                .Cols(23).Visible = False
                .Cols(24).Visible = False


                ' For company code SRRC9 the PartyName column shows only when ChkDesigner is
                ' ticked. Net weight, diamond counts and Amount are hidden.
                If UCase(Trim(conset.compcode)) = "SRRC9" Then
                    ' The size-wise summary for SRRC9 returns before its query runs, so these
                    ' settings only meet the other summary layouts.
                    If ChkDesigner.Checked = True Then
                        .Cols(2).Visible = True
                    Else
                        .Cols(2).Visible = False
                    End If
                    .Cols(10).Visible = False
                    .Cols(11).Visible = False
                    .Cols(12).Visible = False
                    .Cols(17).Visible = False
                End If
                ' The stone columns are addressed by name because their position differs between
                ' the summary and the listing SELECTs.
                .Cols("StnWt").Visible = True : .Cols("StoneAmt").Visible = True
            Else
                ' Position 1 is Dates, the date as dd/mm/yyyy text.
                .Cols(1).Width = 75
                ' Position 2 is AgeDays. It holds data only when DtpAgeAnalize was ticked and is
                ' NULL otherwise.
                If DtpAgeAnalize.Checked = True Then
                    .Cols(2).Width = 75
                Else
                    .Cols(2).Visible = False
                End If
                ' TagId is wide because heading rows also put product, sub-product or branch names
                ' in it.
                .Cols(3).Width = 200
                ' AutoSizeCol then fits HUID to its contents, so the 100 is only a starting width.
                .Cols(4).Width = 100 : .AutoSizeCol(4)
                .Cols(5).Width = 100 : .AutoSizeCol(5)
                ' Position 6 is SizeValue. The listing uses it only for sorting.
                .Cols(6).Visible = False
                .Cols(7).Width = 100 : .AutoSizeCol(7)
                .Cols(8).Width = 100
                ' Position 9 is SubProName. Only the age-wise listing has no sub-product heading
                ' rows, so only there does the name need its own column.
                If DtpAgeAnalize.Checked = True And AnaFlg = True Then
                    .Cols(9).Width = 200
                Else
                    .Cols(9).Visible = False
                End If


                ' Position 10 is Party, the customer name looked up from the maker code.
                .Cols(10).Width = 200
                .AllowMerging = AllowMergingEnum.Free
                ' The merged, top-aligned Dates column shows a date once for a run of tags that
                ' share it.
                .Cols(1).AllowMerging = True : .Cols(1).TextAlign = TextAlignEnum.CenterTop
                ' Positions 11 and 12 are Pieces and GrsWeight.
                .Cols(11).Width = 75
                .Cols(12).Width = 90
                ' For company code SRRC9 the listing hides HUID, branch and maker, and everything
                ' from NetWeight on.
                If UCase(Trim(conset.compcode)) = "SRRC9" Then
                    .Cols(4).Visible = False : .Cols(8).Visible = False : .Cols(10).Visible = False
                    ' The loop runs to the last column, so it also hides OrderRepairNo, any P
                    ' columns and the date and age columns at the end.
                    For i As Integer = 13 To .Cols.Count - 1
                        .Cols(i).Visible = False
                    Next
                Else
                    ' Positions 13 to 20 are NetWeight, DiaPcs, DiaWtCt, WasPer, WasGm, McGm,
                    ' McFix and Amount.
                    .Cols(13).Width = 90
                    .Cols(14).Width = 50
                    .Cols(15).Width = 75
                    .Cols(16).Width = 50
                    .Cols(17).Width = 50
                    .Cols(18).Width = 50
                    .Cols(19).Width = 50
                    .Cols(20).Width = 100
                End If
                ' In the listing SELECTs, positions 21 to 27 are RDate, Branch, subCode, Maker,
                ' ProName, SName and PictPath. They exist for sorting and keys, not for display.
                .Cols(21).Visible = False
                .Cols(22).Visible = False
                .Cols(23).Visible = False
                .Cols(24).Visible = False
                .Cols(25).Visible = False
                .Cols(26).Visible = False
                .Cols(27).Visible = False
                ' These settings run after the SRRC9 loop, which hid every column from 13 on, so
                ' stone weight and amount show for every company. Columns after PictPath otherwise
                ' keep the visibility the grid gave them.
                .Cols("StnWt").Visible = True : .Cols("StoneAmt").Visible = True
            End If

            Dim CellColor1 As Integer = 0
            Dim SubC As Integer = 0
            Dim SName As CellStyle
            Dim SNameColor2 As CellStyle
            Dim SNameColor3 As CellStyle
            Dim SNameColor4 As CellStyle
            Dim SNameColor5 As CellStyle
            Dim SNameColor6 As CellStyle
            Dim SNameColor7 As CellStyle
            Dim SNameColor8 As CellStyle
            Dim SNameColor9 As CellStyle
            Dim SNameColor10 As CellStyle
            ' The loop below maps each Sno code to a style: 0 Green, 1 and 998 Rose, 99 and 9998
            ' Gray, 999 Yellow, 9999 Cyan and -1 Orange. Rows with Sno 10 or 11 get no style and
            ' keep the grid's default look.
            SNameColor10 = .Styles.Add("Yellow")
            SNameColor10.BackColor = Color.Yellow

            SNameColor2 = .Styles.Add("Cyan")
            SNameColor2.BackColor = Color.Cyan

            SNameColor9 = .Styles.Add("White")
            SNameColor9.BackColor = Color.White

            SName = .Styles.Add("Blue")
            SName.BackColor = Color.MediumPurple

            SNameColor4 = .Styles.Add("Green")
            SNameColor4.BackColor = Color.LightGreen

            SNameColor5 = .Styles.Add("Rose")
            SNameColor5.BackColor = Color.LightPink

            SNameColor3 = .Styles.Add("Gray")
            SNameColor3.BackColor = Color.LightGray

            SNameColor6 = .Styles.Add("Orange")
            SNameColor6.BackColor = Color.Orange

            SNameColor8 = .Styles.Add("Red")
            SNameColor8.BackColor = Color.LightPink


            Dim Sno As Integer = 0
            ' Styling starts at row 1, so row 0 is never given a style.
            For K As Integer = 1 To .Rows.Count - 1
                ' Val reads the Sno cell's text as a number. Every SELECT fills Sno, so each data
                ' row has a code to compare.
                If Val(.Item(K, "Sno") & "") = 0 Then
                    For SubC = 0 To .Cols.Count - 1
                        ' The style is set cell by cell across all columns, hidden ones included,
                        ' so the whole row is coloured.
                        .SetCellStyle(K, SubC, SNameColor4)
                    Next
                ElseIf Val(.Item(K, "Sno") & "") = 1 Then
                    For SubC = 0 To .Cols.Count - 1
                        .SetCellStyle(K, SubC, SNameColor5)
                    Next
                ElseIf Val(.Item(K, "Sno") & "") = 99 Then
                    For SubC = 0 To .Cols.Count - 1
                        .SetCellStyle(K, SubC, SNameColor3)
                    Next
                ElseIf Val(.Item(K, "Sno") & "") = 998 Then
                    For SubC = 0 To .Cols.Count - 1
                        .SetCellStyle(K, SubC, SNameColor5)
                    Next
                ElseIf Val(.Item(K, "Sno") & "") = 999 Then
                    For SubC = 0 To .Cols.Count - 1
                        .SetCellStyle(K, SubC, SNameColor10)
                    Next
                ElseIf Val(.Item(K, "Sno") & "") = 9999 Then
                    For SubC = 0 To .Cols.Count - 1
                        .SetCellStyle(K, SubC, SNameColor2)
                    Next
                ElseIf Val(.Item(K, "Sno") & "") = -1 Then
                    For SubC = 0 To .Cols.Count - 1
                        .SetCellStyle(K, SubC, SNameColor6)
                    Next
                ElseIf Val(.Item(K, "Sno") & "") = 9998 Then
                    For SubC = 0 To .Cols.Count - 1
                        .SetCellStyle(K, SubC, SNameColor3)
                    Next
                End If
            Next
            .Cols.Count = .Cols.Count + 1
            ' Refresh repaints the grid with the new styles and column settings, and Focus moves
            ' the keyboard to it.
            .Refresh()
            .Focus()
            ' DataFind is set only after the grid has been bound and painted. The early exits
            ' above leave it as it was.
            DataFind = True
        End With
        ' Both per-node tables are cleared once the data sits in the DataSet. The source table is
        ' cleared as well, so SKTAGPLUSS has to be filled again before the next call.
        conset.SKCLEAR("SKTAGPLUSS" & Trim(conset.Node_ID), conset.RepTranCon)
        ' SKTAGRep is cleared here and again at the start of the next call, so each run builds it
        ' anew.
        conset.SKCLEAR("SKTAGRep" & Trim(conset.Node_ID), conset.RepTranCon)

    End Sub
End Class
