' Builds one UNION ALL query over the dpurchase table and shows a category-wise report of received
' and issued weights for the chosen date range in the grid Msf, then styles its rows. The company
' code picks one of two query shapes. SRRAL and SRRAM list issues bill by bill, with purity, and
' end with a grand total. Other companies list one row per customer in each category and end with
' a per-category closing-weight summary. In both, the Rno and Sno literal columns exist only so
' that the final ORDER BY puts header, detail and total rows in order, and the grid loop colours
' each row by its Sno.
#Region "Imports"
Imports System.Data.OleDb
#End Region
Imports System.Data.SqlClient
Partial Public Class FrmDailyTransactionReport
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs one query and binds it straight to Msf, replacing any earlier DataSource. The five
    ''' filters are the same in every union part and in both branches: the de and flag checks, the
    ''' excluded categories, the customer category from CboType, the metal from CboMetal and the
    ''' transaction type from CboTranType. A change to one filter has to be repeated in every part,
    ''' or the TOTAL and GRAND TOTAL rows stop matching the detail rows above them.
    ''' </summary>
    Private Sub CategoryWiseReportOld()
        Dim SqlStr As String = ""
        SqlStr = ""

        ' UCase(Trim()) makes the company check ignore case and padding, so " srral" also takes
        ' the bill-level branch.
        If UCase(Trim(conset.compcode)) = "SRRAL" Or UCase(Trim(conset.compcode)) = "SRRAM" Then
            ' The union's column names come from this first SELECT only, so later parts' aliases
            ' (CusName, OpWt, CloWt and so on) are ignored. Details, named here, is what the final
            ' ORDER BY uses. Each part must keep the same 12 columns in the same order.
            SqlStr = SqlStr & " select 0 Rno,1 Sno,RecIssNo BillNo,convert(Varchar,Rdate,103) BillDate,CategoryCode,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) Details,"
            SqlStr = SqlStr & " Null Ope_Weight,"
            ' The dates are built into the SQL as dd/MMM/yyyy text, while the filters further down
            ' go in as parameters. A CASE with no ELSE gives NULL for rows outside the range, and
            ' SUM ignores those NULLs, so a group with no matching rows sums to NULL, not 0.
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) Rec_Weight,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) Iss_Weight,Purity,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) Iss_PureWt,"
            SqlStr = SqlStr & " Null Bal_Weight"
            ' A NULL de counts as not 'Y' through isnull. Blank and NULL categories are dropped,
            ' as are GST3P, SMSMS and SMSLO. SMSMS and SMSLO come back in the second part, which
            ' shows their issues only.
            SqlStr = SqlStr & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','','SMSMS','SMSLO') "
            ' "ALL" or an empty CboType widens the customer filter to the four fixed customer
            ' categories. Any other text goes to @CusCategory.
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                ' A single parameter inside IN matches exactly one value, so only customers whose
                ' Category equals the trimmed CboType text pass.
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in(@CusCategory)) "
            End If

            ' Top 1 takes a single MetalCode for the chosen name. If no metal has that name, the
            ' subquery is empty and the whole part returns no rows.
            If Trim(CboMetal.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & conset.MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            ' @TranType is bound below to the text after the first backtick in CboTranType, so
            ' only one transaction type is matched.
            If Trim(CboTranType.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.TranType,'') in (@TranType) "
            ' Grouping by RecIssNo and RDate gives one row per bill and date. Purity is grouped
            ' too, so a bill with two purities shows as two rows.
            SqlStr = SqlStr & " group by RecIssNo,RDate,Purity,Categorycode,D.CusCode"
            SqlStr = SqlStr & " having ("
            ' NULL <> 0 is not true. A bill with no issue weight in the range, including one with
            ' receipts only, is therefore left out.
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0"
            SqlStr = SqlStr & ")"
            'R>I
            SqlStr = SqlStr & " union all select 0 Rno,1 Sno,RecIssNo BillNo,convert(Varchar,Rdate,103) BillDate,CategoryCode,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) Details,"
            ' The SMSMS/SMSLO part returns NULL receipts by design, so these categories show only
            ' issue and issue-pure weights.
            SqlStr = SqlStr & " Null Ope_Weight,"
            SqlStr = SqlStr & " Null Rec_Weight,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) Iss_Weight,Purity,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) Iss_PureWt,"
            SqlStr = SqlStr & " Null Bal_Weight"
            SqlStr = SqlStr & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') in('SMSMS','SMSLO') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in(@CusCategory)) "
            End If

            If Trim(CboMetal.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & conset.MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            If Trim(CboTranType.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.TranType,'') in (@TranType) "
            ' D.Rno is grouped but not selected (the output Rno is the literal 0). Two dpurchase
            ' Rno values under the same bill, purity and customer therefore show as two separate
            ' detail rows.
            SqlStr = SqlStr & " group by RecIssNo,RDate,Purity,Categorycode,D.CusCode,D.Rno "
            SqlStr = SqlStr & " having ("
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0 "
            SqlStr = SqlStr & ")"
            SqlStr = SqlStr & " union all"
            ' This header row has Sno 0, so it sorts above its category's detail rows (Sno 1). It
            ' puts the category name from the Category table into the Details column, and every
            ' weight column is NULL.
            SqlStr = SqlStr & " select 0 Rno,0 Sno,Null BillNo,Null BillDate,CategoryCode,(select top 1 CategoryName from " & conset.MAINDB & ".Dbo.Category where CategoryCode=D.CategoryCode) CusName,"
            SqlStr = SqlStr & " Null OpWt,Null RWt,Null IWt,Null Purity,Null IPureWt,Null CloWt"
            ' The header takes all categories except GST3P and blank, including SMSMS and SMSLO.
            ' So both detail parts get a header.
            SqlStr = SqlStr & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in(@CusCategory)) "
            End If

            If Trim(CboMetal.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & conset.MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            If Trim(CboTranType.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.TranType,'') in (@TranType) "

            SqlStr = SqlStr & " group by Categorycode"
            SqlStr = SqlStr & " having ("
            ' The header appears only when the category has issue weight in the range, which
            ' matches the detail parts' HAVING. A category with receipts only has no header and no
            ' detail rows.
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0) "

            SqlStr = SqlStr & " union all"
            ' This row has Sno 2, so it sorts after the detail rows as the category's TOTAL. It is
            ' grouped by category only, so it adds up every bill of that category.
            SqlStr = SqlStr & " select 0 Rno,2 Sno,Null BillNo,Null BillDate,CategoryCode,'TOTAL' CusName,"
            ' The opening weight counts receipts as +Weight and issues as -Weight for every row
            ' before the from-date. For example, receipts of 10 and 5 and an issue of 4 give 11.
            ' The seven listed categories are left out of opening and closing weights, though
            ' their issues still count in IWt.
            SqlStr = SqlStr & " Sum(case when  RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) OpWt,"
            ' Received weight in the range leaves out SMSMS and SMSLO. This matches their detail
            ' rows, whose Rec_Weight is NULL.
            SqlStr = SqlStr & " Sum(case when  isnull(CategoryCode,'') not in('SMSMS','SMSLO') and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) RWt,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) IWt,Null Purity,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) IssuePureWt,"
            ' The closing weight uses the same signed sum up to and including the to-date. With
            ' the opening of 11 above, plus a receipt of 3 and an issue of 2 in the range, it
            ' comes to 12.
            SqlStr = SqlStr & " Sum(case when  RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) CloWt"
            SqlStr = SqlStr & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in(@CusCategory)) "
            End If

            If Trim(CboMetal.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & conset.MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            If Trim(CboTranType.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.TranType,'') in (@TranType) "

            SqlStr = SqlStr & " group by Categorycode"
            SqlStr = SqlStr & " having ("
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0)"

            '----Grand Total
            SqlStr = SqlStr & " union all"
            ' Rno 1 makes the GRAND TOTAL sort after every category block, all of which use Rno 0.
            ' Its CategoryCode is NULL, and Sno 98 gives it the cyan style in the grid loop.
            SqlStr = SqlStr & " select 1 Rno,98 Sno,Null BillNo,Null BillDate,Null CategoryCode,'GRAND TOTAL' CusName,"
            SqlStr = SqlStr & " Sum(case when  RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) OpWt,"
            SqlStr = SqlStr & " Sum(case when  isnull(CategoryCode,'') not in('SMSMS','SMSLO') and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) RWt,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) IWt,Null Purity,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) IssuePureWt,"
            SqlStr = SqlStr & " Sum(case when  RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) CloWt"
            SqlStr = SqlStr & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in(@CusCategory)) "
            End If

            If Trim(CboMetal.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & conset.MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            If Trim(CboTranType.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.TranType,'') in (@TranType) "

            ' There is no GROUP BY, so HAVING treats all filtered rows as one group. If no issue
            ' weight exists in the range, the GRAND TOTAL row is left out entirely.
            SqlStr = SqlStr & " "
            SqlStr = SqlStr & " having ("
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0)"

        Else
            ' In the other companies' branch, detail rows are per customer, not per bill. BillNo,
            ' BillDate and Purity are NULL, so the grid hides those columns further down.
            SqlStr = SqlStr & " select 0 Rno,1 Sno,Null BillNo,Null BillDate,CategoryCode,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) Details,"
            SqlStr = SqlStr & " Null Ope_Weight,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) Rec_Weight,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) Iss_Weight,Null Purity,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) Iss_PureWt,"
            SqlStr = SqlStr & " Null Bal_Weight"
            ' As in the bill-level branch, SMSMS and SMSLO are excluded here and handled in the
            ' next part, which shows issues only.
            SqlStr = SqlStr & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','','SMSMS','SMSLO') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in(@CusCategory)) "
            End If

            If Trim(CboMetal.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & conset.MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            If Trim(CboTranType.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.TranType,'') in (@TranType) "
            ' Grouping by category and customer puts all of a customer's bills in a category
            ' together on one row.
            SqlStr = SqlStr & " group by Categorycode,D.CusCode"
            SqlStr = SqlStr & " having ("
            ' Unlike the bill-level branch, a customer passes with receipts or issues in the
            ' range. Only customers with neither are dropped.
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) <>0 or"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0 "
            SqlStr = SqlStr & ")"

            ' Same issue-only shape for SMSMS/SMSLO as in the bill-level branch. Because D.Rno is
            ' grouped, one customer can appear here more than once.
            SqlStr = SqlStr & " union all select 0 Rno,1 Sno,Null BillNo,Null BillDate,CategoryCode,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) Details,"
            SqlStr = SqlStr & " Null Ope_Weight,"
            SqlStr = SqlStr & " Null Rec_Weight,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) Iss_Weight,Null Purity,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) Iss_PureWt,"
            SqlStr = SqlStr & " Null Bal_Weight"
            SqlStr = SqlStr & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') in('SMSMS','SMSLO') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in(@CusCategory)) "
            End If

            If Trim(CboMetal.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & conset.MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            If Trim(CboTranType.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.TranType,'') in (@TranType) "
            ' The GROUP BY includes D.Rno, so a customer's SMSMS/SMSLO issues are not added
            ' together into a single row.
            SqlStr = SqlStr & " group by Categorycode,D.CusCode,D.Rno "
            SqlStr = SqlStr & " having ("
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0 "
            SqlStr = SqlStr & ")"

            'Additional Line
            SqlStr = SqlStr & " union all"
            ' The category header (Sno 0) in this branch uses a wider HAVING than the bill-level
            ' one.
            SqlStr = SqlStr & " select 0 Rno,0 Sno,Null BillNo,Null BillDate,CategoryCode,(select top 1 CategoryName from " & conset.MAINDB & ".Dbo.Category where CategoryCode=D.CategoryCode) CusName,"
            SqlStr = SqlStr & " Null OpWt,Null RWt,Null IWt,Null Purity,Null IPureWt,Null CloWt"
            SqlStr = SqlStr & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in(@CusCategory)) "
            End If
            If Trim(CboMetal.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & conset.MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            If Trim(CboTranType.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.TranType,'') in (@TranType) "
            SqlStr = SqlStr & " group by Categorycode"
            ' The header appears if any of opening, receipts, issues or closing is nonzero. These
            ' signed sums cover every category, unlike the TOTAL row, which leaves out the seven
            ' listed categories. A category whose only movement is an opening balance still gets a
            ' header.
            SqlStr = SqlStr & " having (Sum(case when  RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Weight else -Weight end) end)<>0 or"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) <>0 or"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0 or"
            SqlStr = SqlStr & " Sum(case when  RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Weight else -Weight end) end) <>0)"
            'Additional Line
            SqlStr = SqlStr & " union all"
            ' The per-category TOTAL (Sno 2) is computed the same way as in the bill-level branch.
            SqlStr = SqlStr & " select 0 Rno,2 Sno,Null BillNo,Null BillDate,CategoryCode,'TOTAL' CusName,"
            SqlStr = SqlStr & " Sum(case when  RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) OpWt,"
            SqlStr = SqlStr & " Sum(case when  isnull(CategoryCode,'') not in('SMSMS','SMSLO') and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) RWt,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) IWt,Null Purity,"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) IssuePureWt,"
            SqlStr = SqlStr & " Sum(case when  RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) CloWt"
            SqlStr = SqlStr & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in(@CusCategory)) "
            End If
            If Trim(CboMetal.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & conset.MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            If Trim(CboTranType.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.TranType,'') in (@TranType) "
            SqlStr = SqlStr & " group by Categorycode"
            ' The TOTAL's HAVING uses the same exclusion list as its opening and closing columns.
            ' For one of those seven categories, the TOTAL still shows when it has receipts or
            ' issues in the range.
            SqlStr = SqlStr & " having (Sum(case when  RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end)<>0 or"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) <>0 or"
            SqlStr = SqlStr & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0 or"
            SqlStr = SqlStr & " Sum(case when  RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) <>0)"

            '----Category Summary
            SqlStr = SqlStr & " union all "
            ' TOP 1 with GROUP BY Categorycode gives at most one 'CATEGORY SUMMARY' heading,
            ' because its columns are constant apart from the NULLs. If no category passes the
            ' filters, the heading is missing but Sno 99 rows may still follow.
            SqlStr = SqlStr & " select top 1 1 Rno,98 Sno,Null BillNo,Null BillDate,Null CategoryCode,'CATEGORY SUMMARY' CusName,"
            SqlStr = SqlStr & " Null OpWt,"
            SqlStr = SqlStr & " Null RWt,"
            SqlStr = SqlStr & " Null IWt,Null Purity,Null IPureWt,"
            SqlStr = SqlStr & " Null CloWt"
            ' The summary parts use their own category exclusion list, added further down, rather
            ' than the GST3P/blank filter used above.
            SqlStr = SqlStr & " from dpurchase D where isnull(de,'')<>'Y' and flag='D'"
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in(@CusCategory)) "
            End If
            If Trim(CboMetal.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & conset.MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            If Trim(CboTranType.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.TranType,'') in (@TranType) "
            ' The summary leaves out the same seven categories as the opening and closing columns,
            ' plus GST3P and blank.
            SqlStr = SqlStr & " and CategoryCode not in('CASHP','SRTGS','GST3P','','SMSMS','SMSLO','OTHER','ISSUE','SLESS') "
            SqlStr = SqlStr & " group by Categorycode"

            SqlStr = SqlStr & " union all "
            ' Each Sno 99 row holds one category's name and its closing weight. These rows share
            ' Rno 1 with the heading. The heading's NULL CategoryCode sorts before any code, so it
            ' comes first.
            SqlStr = SqlStr & " select 1 Rno,99 Sno,Null BillNo,Null BillDate,CategoryCode,(select top 1 CategoryName from " & conset.MAINDB & ".Dbo.Category where CategoryCode=D.CategoryCode) CusName,"
            SqlStr = SqlStr & " Null OpWt,"
            SqlStr = SqlStr & " Null RWt,"
            SqlStr = SqlStr & " Null IWt,Null Purity,Null IPureWt,"
            ' This closing weight has no HAVING, so a category whose receipts and issues cancel
            ' out still appears with 0.
            SqlStr = SqlStr & " Sum(case when  RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Weight else -Weight end) end) CloWt"
            SqlStr = SqlStr & " from dpurchase D where isnull(de,'')<>'Y' and flag='D'"
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                SqlStr = SqlStr & " and d.cuscode in(select distinct cuscode from " & conset.MAINDB & ".Dbo.Customer where Category in(@CusCategory)) "
            End If
            If Trim(CboMetal.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & conset.MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            If Trim(CboTranType.Text) <> "" Then SqlStr = SqlStr & " and isnull(D.TranType,'') in (@TranType) "
            ' A NULL CategoryCode makes NOT IN unknown, so those rows are dropped here without an
            ' isnull.
            SqlStr = SqlStr & " and CategoryCode not in('CASHP','SRTGS','GST3P','','SMSMS','SMSLO','OTHER','ISSUE','SLESS') "
            SqlStr = SqlStr & " group by Categorycode"
        End If


        ' Rows sort by Rno (category blocks before the grand total or summary), then category,
        ' then Sno (header 0, details 1, total 2), then customer or category name.
        SqlStr = SqlStr & " order by Rno,categorycode,Sno,Details "
        ' The Using block closes the connection when it ends, even if Fill throws. No exception is
        ' caught here, so a failure skips the grid setup and the message.
        Using Cn As New SqlConnection
        Cn.ConnectionString = conset.TranStr
        Cn.Open()
        Dim da As New SqlDataAdapter(SqlStr, Cn)
        ' All three parameters are always added, even when the matching filter text was not
        ' appended to the SQL.
        da.SelectCommand.Parameters.AddWithValue("@CusCategory", Trim(CboType.Text))
        da.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
        ' InStr returns 0 when there is no backtick, so the whole trimmed text is used. For "A`B"
        ' it returns 2, and Mid from position 3 gives "B".
        da.SelectCommand.Parameters.AddWithValue("@TranType", Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)))
        Dim DsReportView As New DataSet
        ' The DataSet table name has the node id added. The grid binding below must use the same
        ' name.
        da.Fill(DsReportView, "SKCatRepView" & conset.Node_ID)
        With Msf
            .Visible = True
            .DataSource = Nothing
            ' Clearing DataSource first rebinds the grid cleanly. The grid then takes its columns
            ' from the result.
            .DataSource = DsReportView.Tables("SKCatRepView" & conset.Node_ID)
            ' The column indexes below follow the order of the union's first SELECT list. Adding,
            ' removing or reordering a selected column shifts which column each setting affects.
            If UCase(Trim(conset.compcode)) = "SRRAL" Or UCase(Trim(conset.compcode)) = "SRRAM" Then
                .Cols(0).Visible = False
                .Cols(1).Visible = False
                .Cols(2).Width = 75
                .Cols(3).Width = 75
                .Cols(4).Visible = False
                .Cols(5).Width = 250
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(8).Width = 100
                .Cols(9).Width = 100
                .Cols(10).Width = 100
                .Cols(11).Visible = False
            Else
                ' For the customer-level branch, the bill number, bill date and purity columns are
                ' hidden because that query leaves them NULL.
                .Cols(0).Visible = False
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Visible = False
                .Cols(5).Width = 300
                .Cols(6).Width = 100
                .Cols(7).Width = 100
                .Cols(8).Width = 100
                .Cols(9).Visible = False
                .Cols(10).Width = 100
                .Cols(11).Width = 100
            End If
            .Refresh()
            .Focus()
            Dim StyGroup As C1.Win.C1FlexGrid.CellStyle = Nothing

            ' Style names are passed to Styles.Add each time the report runs. Only the Green,
            ' White, Yellow and Cyan styles are applied in the loop below.
            StyGroup = Msf.Styles.Add("Yellow")
            StyGroup.BackColor = Color.FromArgb(255, 255, 192)
            Dim fntGroup As New Font("MS Sans Serif", 10, FontStyle.Bold)
            StyGroup.Font = fntGroup

            Dim sEveryOther As C1.Win.C1FlexGrid.CellStyle = Nothing
            sEveryOther = Msf.Styles.Add("Cyan")
            sEveryOther.BackColor = Color.FromArgb(192, 255, 255)

            Dim sWhite As C1.Win.C1FlexGrid.CellStyle = Nothing
            sWhite = Msf.Styles.Add("White")
            sWhite.BackColor = Color.White

            Dim Sty As C1.Win.C1FlexGrid.CellStyle = Nothing
            Sty = Msf.Styles.Add("Blue")
            Sty.BackColor = Color.LightBlue

            Dim sEveryOther1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            sEveryOther1 = Msf.Styles.Add("Green")
            sEveryOther1.BackColor = Color.FromArgb(192, 255, 192)
            Dim fntGroup1 As New Font("MS Sans Serif", 12, FontStyle.Bold)
            sEveryOther1.Font = fntGroup1

            Dim sEveryOther2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            sEveryOther2 = Msf.Styles.Add("Rose")
            sEveryOther2.BackColor = Color.MistyRose

            Dim sEveryOther3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            sEveryOther3 = Msf.Styles.Add("Gray")
            sEveryOther3.BackColor = Color.LightGray

            Dim sEveryOther4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            sEveryOther4 = Msf.Styles.Add("Orange")
            sEveryOther4.BackColor = Color.Orange
            ' The same counter i is reused by each inner loop, so every cell in a row gets that
            ' row's style.
            Dim i As Integer = 0
            ' The loop starts at 1 to skip the grid's header row. Cells are read by the column
            ' name Sno, so this loop does not depend on column positions.
            For r As Integer = 1 To Msf.Rows.Count - 1
                ' Val turns the Sno cell into a number. Sno 0 marks category headers, which get
                ' the large bold green style and a taller row.
                If Val(Msf.Item(r, "Sno")) = 0 Then
                    For i = 0 To Msf.Cols.Count - 1
                        Msf.SetCellStyle(r, i, sEveryOther1)
                    Next
                    Msf.Rows(r).Height = 30
                ElseIf Val(Msf.Item(r, "Sno")) = 1 Then
                    For i = 0 To Msf.Cols.Count - 1
                        Msf.SetCellStyle(r, i, sWhite)
                    Next
                ElseIf Val(Msf.Item(r, "Sno")) = 2 Then
                    For i = 0 To Msf.Cols.Count - 1
                        Msf.SetCellStyle(r, i, StyGroup)
                    Next
                ElseIf Val(Msf.Item(r, "Sno")) = 98 Then
                    For i = 0 To Msf.Cols.Count - 1
                        Msf.SetCellStyle(r, i, sEveryOther)
                    Next

                End If

            Next
            ' Free merging lets the grid merge neighbouring cells with equal content in the rows
            ' and columns that allow merging. Setting it after styling leaves the per-cell styles
            ' in place.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        End With
        End Using

        ' This message appears only after a query and grid setup with no errors, once the
        ' connection has been released.
        MsgBox("Process Finished")
    End Sub

End Class
