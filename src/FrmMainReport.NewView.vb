' Rebuilds two per-node summary tables for a date-range report by running two SELECT ... INTO
' statements. NewView builds StrSqlQuery1 as one long UNION ALL over sales, stone sales, other
' issues, savings transactions, collections, purchases and the pre-summarised ReportsTest table.
' Each branch carries a fixed Sno that sets the row order. It also builds StrSqlQuery2 over tag
' rows flagged 'SR'. Both read the date pickers DtpFrDate and DtpToDate and the shared filter text
' TCuscodeD, and look up names and codes in the MAINDB master tables. The report table is created
' first, then the SR table, and the result is True only when both creates succeed.
#Region "Imports"

Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Smo
Imports Microsoft.SqlServer.Management
Imports Microsoft.SqlServer
Imports Microsoft.VisualBasic.Compatibility
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
#End Region


Partial Public Class FrmMainReport
    Inherits System.Windows.Forms.Form
#Region "Report Complete Code"
#Region "Summary"
    ''' <summary>
    ''' The function has no declared return type, so it returns Object. The value is UpFlg, which
    ''' stays False unless both tables are created, so callers should treat it as a Boolean. The
    ''' query dates come from the two date pickers on the form.
    ''' </summary>
    Private Function NewView(ByVal PrintDates As String)
        Dim UpFlg As Object = False
        Dim CashDBAmount As Double
        Dim StrRepSubProCode As String = ""
        ' Val turns the PARAMLONG setting text into a number and yields 0 when the text does not
        ' start with a number.
        CashDBAmount = Val(SKPARAMCONTROL("SAVINGSCODE", "PARAMLONG"))

        'CASH STRING DECLARE
        Dim iDb As Integer
        ' iDb is the upper bound of the pass loop below. At 0 the queries read one set of tables;
        ' at 1 a second set, with a StrEstimate prefix, is unioned in.
        iDb = 0
        ' Holds the table-name prefix for each pass. Only indices 0 to iDb are filled: index 0
        ' stays empty, so pass 0 reads unqualified table names, and index 1 gets StrEstimate.
        Dim StrArrDataBase(100) As String
        Dim byDb As Integer
        iDb = 0

        '***********CASH - 001***********
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" _
            Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" _
            Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" _
            Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" _
            Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
            ' A second pass happens only when the trimmed, upper-cased compcode is one of the
            ' listed codes and StrEstimate is not blank. For example, compcode " srrg0 " matches
            ' "SRRG0" after UCase and Trim, so with a non-blank StrEstimate the loop runs for byDb
            ' 0 and 1.
            If Trim(StrEstimate) <> "" Then iDb = 1 '**** ESTIMATE ENTRY CODE
        End If
        ' This filter text is appended to most branches but is empty here, so those appends leave
        ' the queries unchanged.
        StrRepSubProCode = ""
        Dim StrRepCode As String = ""

        ' For these four codes every branch gets a projectcode filter through the alias D. Every
        ' source table read by the union must then have a projectcode column, or the whole
        ' statement fails.
        If (UCase(Trim(compcode)) = "SRRG0") Or (UCase(Trim(compcode)) = "NNNNN") Or (UCase(Trim(compcode)) = "SRRQ0") Or (UCase(Trim(compcode)) = "AEJ12") Then StrRepCode = " and isnull(d.projectcode,0) in (4) "
        'Create Old View..............
        Dim StrSqlQuery1 As String = ""
        ' Built in the same loop as StrSqlQuery1 so that both get the same passes and prefixes.
        Dim StrSqlQuery2 As String = ""
        ' Each pass appends a complete set of branches. Only pass 0 carries the INTO clauses, and
        ' in SQL Server an INTO on the first SELECT of a UNION ALL stores the rows of every
        ' unioned branch, so pass 1 rows land in the same new tables.
        For byDb = 0 To iDb
            StrArrDataBase(byDb) = "" '***CASH CODES***
            ' The prefix is joined to table names such as "Sales" with no separator, so
            ' StrEstimate must already end with whatever separator makes a valid qualified name.
            If byDb = 1 Then StrArrDataBase(byDb) = StrEstimate 'ESTAMED
            ' On pass 1 the strings already hold pass 0 text, so " union all " joins the passes.
            ' On pass 0 they are empty and nothing is added, which keeps the statement from
            ' starting with UNION.
            If Trim(StrSqlQuery1) <> "" Then StrSqlQuery1 = StrSqlQuery1 + " union all "
            If Trim(StrSqlQuery2) <> "" Then StrSqlQuery2 = StrSqlQuery2 + " union all "
            ' MetalName walks SubCode to SubProduct.ProCode to Product.Metal to Metal.MetalName.
            ' TOP 1 at each step keeps every lookup to at most one value, giving NULL when any
            ' step finds no row. The INTO target is "SKMAINABSREPSR" plus the trimmed Node_ID, so
            ' each node value gets its own table.
            StrSqlQuery2 = StrSqlQuery2 & " select (select top 1 MetalName from " & MAINDB & ".Dbo.Metal where metalcode=(Select Top 1 Metal from " & MAINDB & ".dbo.Product where Procode=(Select Top 1 ProCode from " & MAINDB & ".dbo.SubProduct where SubCode=D.SubCode))) MetalName,(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,TagId,Pieces,GrsWeight IGrsWt,NetWeight INetWt,RateID,DiaWtCt,StnWt " & IIf(byDb = 0, " into " & RepTranDB & ".Dbo.SKMAINABSREPSR" & VB.Trim(Node_ID) & " ", "") & " from " & StrArrDataBase(byDb) & "Taged D where Flag='SR' and " _
& "isnull(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") _
& "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' TCuscodeD is appended after the date condition and before any GROUP BY, so it must
            ' be empty or text that continues the WHERE clause. The same holds for every branch of
            ' StrSqlQuery1.
            StrSqlQuery2 = StrSqlQuery2 & TCuscodeD

            ' Sno 0 branch: Sales issues (RecIss 'I'). The column names of this first SELECT name
            ' all 13 columns of the union and of the new table, so each later branch must supply
            ' 13 values in the same order with compatible types. The stock type comes from a chain
            ' of TOP 1 lookups: SubCode, SubProduct, Product, ProductGroup, StockGroup, StockType.
            StrSqlQuery1 = StrSqlQuery1 & _
                " Select Branch,Null EntryPoint,Null Remarks,0 Sno,(Select Top 1 StockTypeCode from " & MAINDB & ".Dbo.StockType where StockTypeCode=(Select Top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(Select Top 1 StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            StrSqlQuery1 = StrSqlQuery1 + " (select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            ' Issue weights go to IGrsWt and INetWt and the amount goes to RTotal. RateItems sums
            ' RateID times Pieces with NULL as 0: rows (RateID 2, Pieces 3) and (RateID NULL,
            ' Pieces 5) give 6 + 0 = 6.
            StrSqlQuery1 = StrSqlQuery1 & " (select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)))))) StockType,BillType,sum(Weight) IGrsWt,sum(NetWeight) INetWt,Null RGrsWt,Null RNetWt,Sum(Total) RTotal,Null ITotal,Sum(isnull(RateID,0)*isnull(Pieces,0)) RateItems " & IIf(byDb = 0, " into " & RepTranDB & ".Dbo.SKMAINABSREP" & VB.Trim(Node_ID) & " ", "") & " from " & StrArrDataBase(byDb) & "Sales D where ISNULL(De,'')<>'Y'"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecISs='I'"
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            ' Grouping by SubCode gives one row per sub-product, each mapped to its stock type, so
            ' the same stock type can appear in several rows.
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,SubCode"
            ' Each branch ends with " union all" so the next can follow. The last branch of a pass
            ' has none, so each pass ends on a complete SELECT.
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            '***********

            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,10 Sno,(Select Top 1 StockTypeCode from " & MAINDB & ".Dbo.StockType where StockTypeCode=(Select Top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            StrSqlQuery1 = StrSqlQuery1 + " (select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            StrSqlQuery1 = StrSqlQuery1 & " (select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))))) StockGroupCode,BillType,Null IGrsWt,Null INetWt,sum(Weight) RGrsWt,sum(NetWeight) RNetWt,Null RTotal,Sum(Total) ITotal,Sum(isnull(RateID,0)*isnull(Pieces,0)) RateItems  from " & StrArrDataBase(byDb) & "Sales D where ISNULL(De,'')<>'Y'"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and BillType in('SR')"
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,SubCode"
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            '****************
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,20 Sno,(select Top 1 StockTypeCode from " & MAINDB & ".Dbo.STockType where StockTypeCode=D.ProCode) "
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillType,Null IGrsWt,Null INetWt,sum(Weight) RGrsWt,sum(NetWeight) RNetWt,Null RTotal,Sum(Total) ITotal,Sum(isnull(RateID,0)*isnull(Pieces,0)) RateItems  from " & StrArrDataBase(byDb) & "Sales D where ISNULL(De,'')<>'Y'"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and BillType not in('SR')"
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            ' Grouped by ProCode, so there is one row per code within each branch and bill type.
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,ProCode"
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            '************
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,20 Sno,(select Top 1 StockTypeCode from " & MAINDB & ".Dbo.STockType where StockTypeCode=D.ProCode) "
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillType,Null IGrsWt,Null INetWt,sum(Weight) RGrsWt,sum(NetWeight) RNetWt,Null RTotal,Sum(Total) ITotal,Sum(isnull(RateID,0)*isnull(Pieces,0)) RateItems  from " & StrArrDataBase(byDb) & "SalesStone D where ISNULL(De,'')<>'Y'"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and BillType not in('SR')"
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,ProCode"
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            '*********************
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,20 Sno,StockGroupCode,BillType,Null IGrsWt,Null INetWt,sum(RGrsWt) RGrsWt,sum(RNetWt) RNetWt,Null RTotal,Sum(ITotal) ITotal,Sum(RateItems) RateItems  from " & StrArrDataBase(byDb) & "ReportsTest D where ISNULL(De,'')<>'Y'"
            ' Only stored rows with Sno 20 are taken here; Sno 120 rows are taken by the next
            ' branch.
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Sno=20 "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,StockGroupCode"
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            ' Sno 120 amounts from ReportsTest. This branch does not append StrRepSubProCode.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,120 Sno,StockGroupCode,BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,Sum(RTotal) RTotal,Sum(ITotal) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "ReportsTest D where ISNULL(De,'')<>'Y'"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Sno=120 "
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,StockGroupCode"
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            ' Sno 30 branch: the gap between tag values and sold values on sales, with BillType
            ' forced to 'PS'. For example, TagGrsWeight 10.5 and Weight 10.0 give RGrsWt 0.5.
            ' TagRateID 100, TagPieces 2 against RateID 90, Pieces 2 give RateItems 200 - 180 =
            ' 20. The stock type chain starts at D.ProCode, one lookup shorter than the SubCode
            ' chain.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,30 Sno,(select Top 1 StockTypeCode from " & MAINDB & ".Dbo.STockType where StockTypeCode=(Select Top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            StrSqlQuery1 = StrSqlQuery1 + " (select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            StrSqlQuery1 = StrSqlQuery1 & " D.ProCode)))) StockGroupCode,'PS' BillType,Null IGrsWt,Null INetWt,sum(isnull(TagGrsWeight,0)-isnull(Weight,0)) RGrsWt,sum(isnull(TagNetWeight,0)-isnull(NetWeight,0)) RNetWt,Null RTotal,Null ITotal,Sum((isnull(TagRateID,0)*isnull(TagPieces,0))-(isnull(RateID,0)*isnull(Pieces,0))) RateItems  from " & StrArrDataBase(byDb) & "Sales D where ISNULL(De,'')<>'Y'"
            ' Only SA and OD issue rows are kept where at least one tag figure exceeds the sold
            ' figure. Because isnull turns NULL into 0, a NULL sold value against a positive tag
            ' value qualifies.
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I'  AND ISNULL(D.BILLTYPE,'')  in('SA','OD') and (isnull(tagdiamondamt,0)>isnull(diamondamt,0) or isnull(tagdiawt,0)>isnull(diamondwt,0) or isnull(tagstoneamt,0)>isnull(stoneamt,0) or isnull(tagstnwt,0)>isnull(stonewt,0) or isnull(tagdiamondpcs,0)>isnull(diamondpcs,0) or isnull(tagstonepcs,0)>isnull(stonepcs,0) or isnull(tagrateid,0)>isnull(rateid,0) or isnull(taggrsweight,0)>isnull(weight,0) or isnull(tagnetweight,0)>isnull(netweight,0))"
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            ' Grouping includes BillType, but the output BillType is the constant 'PS', so the
            ' groups for SA and OD show the same label.
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,ProCode"
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            '*************
            StrSqlQuery1 = StrSqlQuery1 & " Select Branch,Null EntryPoint,Null Remarks,98 Sno,(Select Top 1 StockTypeCode from " & MAINDB & ".Dbo.StockType where StockTypeCode=(Select Top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(Select Top 1 StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            StrSqlQuery1 = StrSqlQuery1 + " (select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="

            StrSqlQuery1 = StrSqlQuery1 & " (select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)))))) StockType,BillType,sum(Weight) IGrsWt,sum(NetWeight) INetWt,Null RGrsWt,Null RNetWt,Sum(Total) RTotal,Null ITotal,Sum(isnull(RateID,0)*isnull(Pieces,0)) RateItems from " & StrArrDataBase(byDb) & "OthIssue D where ISNULL(De,'')<>'Y'"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecISs='I'"
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,SubCode"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            ' Sno 60 branch: savings transactions labelled 'CHIT', with the flag's FlagDetail as
            ' the name. Receipts sum into RTotal and issues into ITotal, and each CASE gives 0 for
            ' the other side. This table is filtered on RecDate, not RDate.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,'CHIT' EntryPoint,Null,60 Sno,(Select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,Flag BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "SavTran D where ISNULL(De,'')<>'Y' "
            StrSqlQuery1 = StrSqlQuery1 & " and RecDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,Flag"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            ' Sno 130 branch: collections whose flag has no dedicated branch below. The party is
            ' TCusCode when it is non-zero, else CusCode. For example, TCusCode 0 and CusCode 57
            ' look up customer 57. BillNo fills the BillType column, and the row's own EntryPoint
            ' is kept.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=(case when isnull(D.TCusCode,0)=0 then D.CusCode else D.TCusCode end))"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') not in('C','S','P','T','LS','RO','CR','OR','R','TB','CH','O') "
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            ' OutStandingGeneral rows are excluded here and picked up by the next branch, so each
            ' row with these flags is counted once.
            StrSqlQuery1 = StrSqlQuery1 & " and isnull(D.EntryPoint,'') not in('OutStandingGeneral') "
            ' The grouping repeats the party CASE expression and includes BillNo, so there is one
            ' row per bill and party.
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,(case when isnull(D.TCusCode,0)=0 then D.CusCode else D.TCusCode end),BillNo,Entrypoint,Remarks"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            ' Same flag set as the branch above, but only OutStandingGeneral rows, which are
            ' relabelled 'CREDIT'.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,'CREDIT' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=(case when isnull(D.TCusCode,0)=0 then D.CusCode else D.TCusCode end))"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') not in('C','S','P','T','LS','RO','CR','OR','R','TB','CH','O') "
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " and isnull(D.EntryPoint,'') in('OutStandingGeneral') "
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,(case when isnull(D.TCusCode,0)=0 then D.CusCode else D.TCusCode end),BillNo,Entrypoint,Remarks"
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            ' 'CR' rows whose bill number starts with neither JO nor JR are labelled 'CREDIT'. The
            ' party comes from TCusCode only. This branch and the two 'CR' branches for JO and JR
            ' bills below split 'CR' rows so that each falls into exactly one of them.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,'CREDIT' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('CR') and isnull(BillNo,'') Not Like 'JO%' " & " and isnull(BillNo,'') Not Like 'JR%'"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            ' Flag 'O' rows are labelled 'ONLINE', with the same JO and JR exclusion as the 'CR'
            ' branch.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,'ONLINE' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('O') and isnull(BillNo,'') Not Like 'JO%' " & " and isnull(BillNo,'') Not Like 'JR%'"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            ' Flag 'R' rows are labelled 'CREDIT CARD'.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,'CREDIT CARD' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('R') "
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            ' Flag 'CH' rows are labelled 'CHIT'. Remarks and SavNo are joined with a space after
            ' isnull, so a NULL Remarks gives a leading space. SavNo is added to the grouping
            ' because it appears in the select list.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,'CHIT' EntryPoint,cast(isnull(Remarks,'') as varchar(100))+ ' ' +cast(isnull(SavNo,'') as varchar(50)) ,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('CH') "
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks,SavNo"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            ' Flag 'TB' rows are labelled 'TOBE'.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,'TOBE' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('TB') "
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            ' Flag 'OR' rows are labelled 'ORDER ADVANCE'.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,'ORDER ADVANCE' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('OR') "
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            ' 'CR' rows whose bill starts with JO or JR and whose EntryPoint is not a delivery are
            ' also labelled 'ORDER ADVANCE'.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,'ORDER ADVANCE' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('CR') and (isnull(BillNo,'') Like 'JO%' or isnull(BillNo,'') Like 'JR%') and isnull(EntryPoint,'') not in('ORDER DELIVERY','REPAIR DELIVERY') "
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            ' 'CR' rows whose bill starts with JO or JR and that come from ORDER DELIVERY or
            ' REPAIR DELIVERY are labelled 'CREDIT'.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,'CREDIT' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('CR') and (isnull(BillNo,'') Like 'JO%' or isnull(BillNo,'') Like 'JR%') and isnull(EntryPoint,'') in('ORDER DELIVERY','REPAIR DELIVERY') "
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"

            StrSqlQuery1 = StrSqlQuery1 & " union all"
            ' Flag 'LS' rows are labelled 'DISCOUNT'.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,'DISCOUNT' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('LS') "
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            ' Flag 'RO' gives one 'ROUND OFF' row per branch. Receipts add and every other RecIss
            ' subtracts: R 3.00 and I 1.25 give 1.75.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,'ROUND OFF' EntryPoint,Null Remarks,130 Sno,Null"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,Null BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else -Amount end) RTotal,Null ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('RO') "
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            ' Sno 110 branch: journal entries from DPurchase that are not flag 'C', named by
            ' customer, with RecIssNo cast to text as the bill column. The CASEs have no ELSE, so
            ' a group with only receipts gets a NULL ITotal, not 0.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Remarks,110 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,cast(RecIssNo as varchar(100)) BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when Reciss='R' then Amount End) RTotal,sum(case when Reciss='I' then Amount End) ITotal,Null RateItems  from " & StrArrDataBase(byDb) & "DPurchase D where ISNULL(De,'')<>'Y'"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' AND ISNULL(D.EntryPoint,'')='JOURNAL ENTRY' and ISNULL(Flag,'')<>'C'"
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,BillType,CusCode,RecIssNo,Remarks"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            ' Sno 120 branch: net collection per flag, issues minus receipts. Only positive nets
            ' are kept here, in RTotal; negative nets come from a later branch into ITotal.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,120 Sno,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,Flag BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='I' then Amount else -Amount end) RTotal,Null ITotal,Null RateItems "
            StrSqlQuery1 = StrSqlQuery1 & " from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y'"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,Flag"
            ' For example, I 900 and R 400 give 500, which is kept. A net of exactly 0 fails both
            ' this test and the later < 0 test, so a balanced flag produces no Sno 120 row.
            StrSqlQuery1 = StrSqlQuery1 & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)>0"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            '******** DPurchase ********
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,120 Sno,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,Flag BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='I' then Amount else -Amount end) RTotal,Null ITotal,Null RateItems "
            StrSqlQuery1 = StrSqlQuery1 & " from " & StrArrDataBase(byDb) & "DPurchase D where ISNULL(De,'')<>'Y' "
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,Flag"
            StrSqlQuery1 = StrSqlQuery1 & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)>0"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            ' SavTran nets below zero are negated into RTotal: I 200 and R 500 give -300, shown as
            ' 300. SavTran flags with a positive net produce no Sno 120 row.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,120 Sno,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,Flag BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,isnull(sum(case when RecIss='I' then Amount else -Amount end),0)*-1 RTotal,Null ITotal,Null RateItems "
            StrSqlQuery1 = StrSqlQuery1 & " from " & StrArrDataBase(byDb) & "SavTran D where ISNULL(De,'')<>'Y' "
            StrSqlQuery1 = StrSqlQuery1 & " and RecDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,Flag"
            StrSqlQuery1 = StrSqlQuery1 & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<0"
            StrSqlQuery1 = StrSqlQuery1 & " union all"

            ' Complement of the positive-net Collection branch: negative nets are negated into
            ' ITotal, so I 100 and R 350 show ITotal 250.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,120 Sno,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,Flag BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,Null RTotal,isnull(sum(case when RecIss='I' then Amount else -Amount end),0)*-1 ITotal,Null RateItems "
            StrSqlQuery1 = StrSqlQuery1 & " from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y'"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,Flag"
            StrSqlQuery1 = StrSqlQuery1 & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<0"
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            ' Same negative-net rule as the branch above, applied to DPurchase.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,120 Sno,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,Flag BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,Null RTotal,isnull(sum(case when RecIss='I' then Amount else -Amount end),0)*-1 ITotal,Null RateItems "
            StrSqlQuery1 = StrSqlQuery1 & " from " & StrArrDataBase(byDb) & "DPurchase D where ISNULL(De,'')<>'Y' "
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch,Flag"
            StrSqlQuery1 = StrSqlQuery1 & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<0"
            StrSqlQuery1 = StrSqlQuery1 & " union all"


            ' Sno 999 branch: 'Collection Total' from DPurchase flags C, R, Q, O and CH, net of
            ' issues minus receipts, one row per Branch. A matching branch from Collection
            ' follows, so each branch gets two total rows.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,999 Sno,'Collection Total'"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,Null BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='I' then Amount else -Amount end) RTotal, Null ITotal,Null RateItems "
            StrSqlQuery1 = StrSqlQuery1 & " from " & StrArrDataBase(byDb) & "DPurchase D where ISNULL(De,'')<>'Y' and flag in('C','R','Q','O','CH')"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch"
            StrSqlQuery1 = StrSqlQuery1 & " union all"
            ' Last branch of the pass, with no trailing " union all", so the next pass or the
            ' ORDER BY can follow directly.
            StrSqlQuery1 = StrSqlQuery1 & " select Branch,Null EntryPoint,Null Remarks,999 Sno,'Collection Total'"
            StrSqlQuery1 = StrSqlQuery1 & " StockGroupCode,Null BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='I' then Amount else -Amount end) RTotal,Null ITotal,Null RateItems "
            StrSqlQuery1 = StrSqlQuery1 & " from " & StrArrDataBase(byDb) & "Collection D where ISNULL(De,'')<>'Y' and flag in('C','R','Q','O','CH')"
            StrSqlQuery1 = StrSqlQuery1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSqlQuery1 = StrSqlQuery1 & StrRepSubProCode
            StrSqlQuery1 = StrSqlQuery1 & StrRepCode
            StrSqlQuery1 = StrSqlQuery1 & TCuscodeD
            StrSqlQuery1 = StrSqlQuery1 & " group by Branch"
        Next
        ' Added once after the loop, so it sorts the whole union across both passes. StockType
        ' resolves through the first SELECT's column names, the fifth column. Rows with the same
        ' Sno and StockType have no fixed order.
        StrSqlQuery1 = StrSqlQuery1 & " Order by Sno,StockType"

        ' SELECT ... INTO cannot write into an existing table, so the table name is passed to
        ' SKCLEAR on RepTranCon before the create. The create runs on TranCon and names its target
        ' through RepTranDB.
        SKCLEAR("SKMAINABSREP" & Trim(Node_ID), RepTranCon)
        ' On failure the SR table is left untouched and UpFlg, still False, is returned.
        If Not (SKCREATE(StrSqlQuery1, TranCon)) Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "K.Raman") : Return UpFlg
        End If
        ' Runs only after the main table was created, with the same clear-then-create order for
        ' the SR table.
        SKCLEAR("SKMAINABSREPSR" & Trim(Node_ID), RepTranCon)
        If Not (SKCREATE(StrSqlQuery2, TranCon)) Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "K.Raman") : Return UpFlg
        End If
        ' Reached only when both creates succeed, so True means both tables exist for this
        ' Node_ID.
        UpFlg = True


        Return UpFlg

    End Function
#End Region
#End Region
End Class
