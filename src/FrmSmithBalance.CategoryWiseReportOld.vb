' Builds and runs a category-wise weight report over the rows of dpurchase whose flag is 'D' and
' whose de is not 'Y'. It then binds the result to the Msf grid and colours the rows. One SQL
' string is assembled from UNION ALL blocks. Each block's constant Rno and Sno columns drive both
' the final sort and the row styling: Sno 0 is a category heading, 1 a detail row, 2 a category
' total, 98 a grand-total or summary heading and 99 a per-category summary line. The compcode
' value chooses between a bill-level layout and a customer-level layout with a closing-balance
' summary. The customer type, metal and transaction type combos filter every block the same way
' and reach the query as parameters, while the two date pickers are formatted into the text.
Imports System.Data.SqlClient
Partial Public Class FrmSmithBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads DtpFrDate, DtpToDate, CboType, CboMetal, CboTranType, compcode, MAINDB and TranStr,
    ''' and replaces whatever Msf showed before; it returns nothing and ends with a message box
    ''' whether or not any rows came back.
    ''' </summary>
    Private Sub CategoryWiseReportOld()
        Dim Str As String = ""
        Str = ""

        ' The comparison trims and upper-cases compcode, so " srral" also takes the bill-level
        ' layout; any other value falls to the customer-level layout in the Else part.
        If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
            ' Column names of a UNION come from its first select, so the aliases here (Details,
            ' Ope_Weight, Rec_Weight and so on) name the result columns, and later blocks' aliases
            ' such as CusName or OpWt are ignored; the order by clause relies on Details.
            Str = Str & " select 0 Rno,1 Sno,RecIssNo BillNo,convert(Varchar,Rdate,103) BillDate,CategoryCode,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) Details,"
            Str = Str & " Null Ope_Weight,"
            ' A Sum over a CASE with no ELSE returns NULL, not 0, when no row in the group
            ' matches, so a bill with no receipts in range shows an empty Rec_Weight cell.
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) Rec_Weight,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) Iss_Weight,Purity,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) Iss_PureWt,"
            Str = Str & " Null Bal_Weight"
            ' Rows whose categorycode is NULL become '' through isnull and are dropped here; the
            ' two SMSMS and SMSLO codes are left out because the next block reports them
            ' separately.
            Str = Str & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','','SMSMS','SMSLO') "
            ' An "ALL" or blank type limits customers to the four listed categories; any other
            ' text restricts them to that one category through the parameter.
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                ' @CusType carries a single value, so this IN matches only customers whose
                ' Category equals the trimmed combo text exactly.
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in(@CusType)) "
            End If
            If Trim(CboMetal.Text) <> "" Then
                ' Top 1 means only one MetalCode is used even if several metals share the name; if
                ' no metal has that name the subquery is empty and every row is excluded.
                Str = Str & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            End If
            If Trim(CboTranType.Text) <> "" Then
                ' The parameter holds the part of the combo text after the first backtick, so this
                ' matches a single TranType code.
                Str = Str & " and isnull(D.TranType,'') in (@TranType) "
            End If
            ' One detail row per bill, date, purity, category and customer; for example, two issue
            ' lines on the same bill at the same purity weighing 5 and 3 give one row with
            ' Iss_Weight 8.
            Str = Str & " group by RecIssNo,RDate,Purity,Categorycode,D.CusCode"
            Str = Str & " having ("
            ' Only issue weight is tested, so bills with receipts but no issues in the date range
            ' are dropped; a NULL sum makes the test unknown, which also drops the group.
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0"
            Str = Str & ")"

            ' Second detail block, only for the SMSMS and SMSLO codes; it reports issues only, so
            ' Rec_Weight is always Null here.
            Str = Str & " union all select 0 Rno,1 Sno,RecIssNo BillNo,convert(Varchar,Rdate,103) BillDate,CategoryCode,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) Details,"
            Str = Str & " Null Ope_Weight,"
            Str = Str & " Null Rec_Weight,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) Iss_Weight,Purity,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) Iss_PureWt,"
            Str = Str & " Null Bal_Weight"
            Str = Str & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') in('SMSMS','SMSLO') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in(@CusType)) "
            End If
            If Trim(CboMetal.Text) <> "" Then
                Str = Str & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Str = Str & " and isnull(D.TranType,'') in (@TranType) "
            End If
            ' Grouping also by D.Rno splits a bill into one row per Rno value, even though the Rno
            ' column output stays the constant 0.
            Str = Str & " group by RecIssNo,RDate,Purity,Categorycode,D.CusCode,D.Rno "
            Str = Str & " having ("
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0 "
            Str = Str & ")"

            '''Total of Above whole Category
            Str = Str & " union all"
            ' Category heading row: Sno 0 sorts it above that category's Sno 1 details, and the
            ' category name from the Category table lands in the Details column.
            Str = Str & " select 0 Rno,0 Sno,Null BillNo,Null BillDate,CategoryCode,(select top 1 CategoryName from " & MAINDB & ".Dbo.Category where CategoryCode=D.CategoryCode) CusName,"
            Str = Str & " Null OpWt,Null RWt,Null IWt,Null Purity,Null IPureWt,Null CloWt"
            ' Unlike the first detail block, this list keeps SMSMS and SMSLO, so those categories
            ' get headings for their detail rows.
            Str = Str & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in(@CusType)) "
            End If
            If Trim(CboMetal.Text) <> "" Then
                Str = Str & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Str = Str & " and isnull(D.TranType,'') in (@TranType) "
            End If
            Str = Str & " group by Categorycode"
            Str = Str & " having ("
            ' A heading appears only for categories with non-zero issue weight in the range,
            ' matching the detail blocks' condition.
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0) "

            '''SubTotal Above Total Category
            Str = Str & " union all"
            ' Per-category TOTAL row; Sno 2 places it after the category's details under the same
            ' CategoryCode.
            Str = Str & " select 0 Rno,2 Sno,Null BillNo,Null BillDate,CategoryCode,'TOTAL' CusName,"
            ' Opening weight adds receipts and subtracts issues dated before the from date,
            ' ignoring the listed categories; for example, receipts of 10 and an issue of 4 before
            ' the range give OpWt 6.
            Str = Str & " Sum(case when  RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) OpWt,"
            ' Receipts here leave out only SMSMS and SMSLO, so RWt can include categories that
            ' OpWt and CloWt skip.
            Str = Str & " Sum(case when  isnull(CategoryCode,'') not in('SMSMS','SMSLO') and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) RWt,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) IWt,Null Purity,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) IssuePureWt,"
            ' Closing weight uses the same signs up to and including the to date; for a category
            ' outside the list, OpWt 6 plus a receipt of 3 and an issue of 2 in range gives CloWt
            ' 7.
            Str = Str & " Sum(case when  RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) CloWt"
            Str = Str & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in(@CusType)) "
            End If
            If Trim(CboMetal.Text) <> "" Then
                Str = Str & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Str = Str & " and isnull(D.TranType,'') in (@TranType) "
            End If
            Str = Str & " group by Categorycode"
            Str = Str & " having ("
            ' The total row is kept only when the category has non-zero issues in range, the same
            ' test the heading uses, so headings and totals appear together.
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0)"
            ''''GRand Total  
            Str = Str & " union all"
            ' Rno 1 sorts this row after every Rno 0 row. With no group by, the aggregates run
            ' over the whole filtered set and give one row, and the having clause removes it when
            ' there are no issues in range.
            Str = Str & " select 1 Rno,98 Sno,Null BillNo,Null BillDate,Null CategoryCode,'GRAND TOTAL' CusName,"
            Str = Str & " Sum(case when  RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) OpWt,"
            Str = Str & " Sum(case when  isnull(CategoryCode,'') not in('SMSMS','SMSLO') and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) RWt,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) IWt,Null Purity,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) IssuePureWt,"
            Str = Str & " Sum(case when  RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) CloWt"
            Str = Str & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in(@CusType)) "
            End If
            If Trim(CboMetal.Text) <> "" Then
                Str = Str & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Str = Str & " and isnull(D.TranType,'') in (@TranType) "
            End If
            Str = Str & " "
            Str = Str & " having ("
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0)"


        Else

            ' Customer-level layout: details are summed per category and customer, so BillNo,
            ' BillDate and Purity are always Null.
            Str = Str & " select 0 Rno,1 Sno,Null BillNo,Null BillDate,CategoryCode,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) Details,"
            Str = Str & " Null Ope_Weight,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) Rec_Weight,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) Iss_Weight,Null Purity,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) Iss_PureWt,"
            Str = Str & " Null Bal_Weight"
            Str = Str & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','','SMSMS','SMSLO') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in(@CusType)) "
            End If
            If Trim(CboMetal.Text) <> "" Then
                Str = Str & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Str = Str & " and isnull(D.TranType,'') in (@TranType) "
            End If
            ' One row per category and customer, covering all bills of that customer in the
            ' category.
            Str = Str & " group by Categorycode,D.CusCode"
            Str = Str & " having ("
            ' Unlike the bill-level branch, a customer appears if either receipts or issues in
            ' range are non-zero.
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) <>0 or"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0 "
            Str = Str & ")"

            ' SMSMS and SMSLO issues are listed separately and again split by D.Rno, so one
            ' customer can have several rows in these categories.
            Str = Str & " union all select 0 Rno,1 Sno,Null BillNo,Null BillDate,CategoryCode,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) Details,"
            Str = Str & " Null Ope_Weight,"
            Str = Str & " Null Rec_Weight,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) Iss_Weight,Null Purity,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) Iss_PureWt,"
            Str = Str & " Null Bal_Weight"
            Str = Str & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') in('SMSMS','SMSLO') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in(@CusType)) "
            End If
            If Trim(CboMetal.Text) <> "" Then
                Str = Str & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Str = Str & " and isnull(D.TranType,'') in (@TranType) "
            End If
            Str = Str & " group by Categorycode,D.CusCode,D.Rno "
            Str = Str & " having ("
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0 "
            Str = Str & ")"

            '''Total of Above whole Category
            Str = Str & " union all"
            ' Category heading with Sno 0, the same as in the bill-level branch.
            Str = Str & " select 0 Rno,0 Sno,Null BillNo,Null BillDate,CategoryCode,(select top 1 CategoryName from " & MAINDB & ".Dbo.Category where CategoryCode=D.CategoryCode) CusName,"
            Str = Str & " Null OpWt,Null RWt,Null IWt,Null Purity,Null IPureWt,Null CloWt"
            Str = Str & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in(@CusType)) "
            End If
            If Trim(CboMetal.Text) <> "" Then
                Str = Str & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Str = Str & " and isnull(D.TranType,'') in (@TranType) "
            End If
            Str = Str & " group by Categorycode"
            ' The heading test uses opening and closing balances without the category exclusion
            ' list, so a category can get a heading even when its TOTAL row's balances are
            ' filtered out.
            Str = Str & " having (Sum(case when  RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Weight else -Weight end) end)<>0 or"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) <>0 or"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0 or"
            Str = Str & " Sum(case when  RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Weight else -Weight end) end) <>0)"

            '''SubTotal Above Total Category
            Str = Str & " union all"
            ' Per-category TOTAL row, computed in the same way as the bill-level branch's total.
            Str = Str & " select 0 Rno,2 Sno,Null BillNo,Null BillDate,CategoryCode,'TOTAL' CusName,"
            Str = Str & " Sum(case when  RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) OpWt,"
            Str = Str & " Sum(case when  isnull(CategoryCode,'') not in('SMSMS','SMSLO') and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) RWt,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) IWt,Null Purity,"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then PureWeight end) IssuePureWt,"
            Str = Str & " Sum(case when  RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) CloWt"
            Str = Str & " from dpurchase D where isnull(de,'')<>'Y' and flag='D' and isnull(d.categorycode,'') not in('GST3P','') "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in(@CusType)) "
            End If
            If Trim(CboMetal.Text) <> "" Then
                Str = Str & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Str = Str & " and isnull(D.TranType,'') in (@TranType) "
            End If
            Str = Str & " group by Categorycode"
            ' The opening and closing tests here apply the exclusion list, so a category in that
            ' list with no receipts or issues in range gets no TOTAL row.
            Str = Str & " having (Sum(case when  RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end)<>0 or"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) <>0 or"
            Str = Str & " Sum(case when  RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) <>0 or"
            Str = Str & " Sum(case when  RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and CategoryCode not in('CASHP','SRTGS','SMSMS','SMSLO','OTHER','ISSUE','SLESS') then (case when RecIss='R' then Weight else -Weight end) end) <>0)"

            Str = Str & " union all "
            ' Top 1 over the grouped rows yields a single heading; every column is a constant or
            ' Null, so which group supplies it does not matter. With no qualifying rows, the
            ' heading is not shown.
            Str = Str & " select top 1 1 Rno,98 Sno,Null BillNo,Null BillDate,Null CategoryCode,'CATEGORY SUMMARY' CusName,"
            Str = Str & " Null OpWt,"
            Str = Str & " Null RWt,"
            Str = Str & " Null IWt,Null Purity,Null IPureWt,"
            Str = Str & " Null CloWt"
            Str = Str & " from dpurchase D where isnull(de,'')<>'Y' and flag='D'"
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in(@CusType)) "
            End If
            If Trim(CboMetal.Text) <> "" Then
                Str = Str & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Str = Str & " and isnull(D.TranType,'') in (@TranType) "
            End If
            ' NOT IN also drops rows whose CategoryCode is NULL, because a comparison with NULL is
            ' never true; the heading therefore only appears when at least one summary row below
            ' can exist.
            Str = Str & " and CategoryCode not in('CASHP','SRTGS','GST3P','','SMSMS','SMSLO','OTHER','ISSUE','SLESS') "
            Str = Str & " group by Categorycode"
            Str = Str & " union all "
            ' Category summary lines (Rno 1, Sno 99) show only a closing balance per category,
            ' placed after the CATEGORY SUMMARY heading.
            Str = Str & " select 1 Rno,99 Sno,Null BillNo,Null BillDate,CategoryCode,(select top 1 CategoryName from " & MAINDB & ".Dbo.Category where CategoryCode=D.CategoryCode) CusName,"
            Str = Str & " Null OpWt,"
            Str = Str & " Null RWt,"
            Str = Str & " Null IWt,Null Purity,Null IPureWt,"
            ' No exclusion list is needed inside this Sum because the where clause below already
            ' removes those categories.
            Str = Str & " Sum(case when  RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Weight else -Weight end) end) CloWt"
            Str = Str & " from dpurchase D where isnull(de,'')<>'Y' and flag='D'"
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Str = Str & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in(@CusType)) "
            End If
            If Trim(CboMetal.Text) <> "" Then
                Str = Str & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName=@MetalName) "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Str = Str & " and isnull(D.TranType,'') in (@TranType) "
            End If
            Str = Str & " and CategoryCode not in('CASHP','SRTGS','GST3P','','SMSMS','SMSLO','OTHER','ISSUE','SLESS') "
            Str = Str & " group by Categorycode"
        End If

        ' In SQL Server an ascending sort puts NULL first, so within Rno 1 the Null-category grand
        ' total or summary heading comes before the per-category Sno 99 lines; within a category,
        ' Sno then Details orders the heading, then the details by name, then the total.
        Str = Str & " order by Rno,categorycode,Sno,Details "

        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, so no
        ' explicit Open or Close is needed here.
        Dim Cn As New SqlConnection
        Cn.ConnectionString = TranStr
        Dim Da As New SqlDataAdapter(Str, Cn)
        ' All three parameters are always added, even when the matching filter text was not
        ' appended; unused ones have no effect on the result.
        Da.SelectCommand.Parameters.AddWithValue("@CusType", Trim(CboType.Text))
        Da.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
        ' Takes the text after the first backtick, so "Purchase`PU" gives "PU". With no backtick,
        ' InStr returns 0 and Mid starts at 1, so the whole trimmed text is used.
        Da.SelectCommand.Parameters.AddWithValue("@TranType", Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)))
        Dim Ds As New DataSet
        Da.Fill(Ds, "SKCatRepView" & Node_ID)
        With Msf
            .Visible = True
            ' Clearing DataSource first makes the grid rebind and rebuild its columns from the new
            ' table.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKCatRepView" & Node_ID)
            ' The column layout follows the same compcode test as the query, because the two
            ' branches fill different columns; the bill-level one shows BillNo and BillDate, and
            ' the other shows the balance columns.
            If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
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
                ' Customer-level layout: the first five positions are hidden, and position 9
                ' corresponds to Purity, which this branch always returns as Null.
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

            ' Named styles are added to Msf and applied row by row below according to Sno.
            Dim Ys As C1.Win.C1FlexGrid.CellStyle = Nothing
            Ys = Msf.Styles.Add("Yellow")
            Ys.BackColor = Color.FromArgb(255, 255, 192)
            Dim YsFt As New Font("MS Sans Serif", 10, FontStyle.Bold)
            Ys.Font = YsFt

            Dim Cy As C1.Win.C1FlexGrid.CellStyle = Nothing
            Cy = Msf.Styles.Add("Cyan")
            Cy.BackColor = Color.FromArgb(192, 255, 255)

            Dim Wt As C1.Win.C1FlexGrid.CellStyle = Nothing
            Wt = Msf.Styles.Add("White")
            Wt.BackColor = Color.White

            Dim Bl As C1.Win.C1FlexGrid.CellStyle = Nothing
            Bl = Msf.Styles.Add("Blue")
            Bl.BackColor = Color.LightBlue

            Dim Gr As C1.Win.C1FlexGrid.CellStyle = Nothing
            Gr = Msf.Styles.Add("Green")
            Gr.BackColor = Color.FromArgb(192, 255, 192)
            Dim GrFt As New Font("MS Sans Serif", 12, FontStyle.Bold)
            Gr.Font = GrFt

            Dim Ro As C1.Win.C1FlexGrid.CellStyle = Nothing
            Ro = Msf.Styles.Add("Rose")
            Ro.BackColor = Color.MistyRose

            Dim Gy As C1.Win.C1FlexGrid.CellStyle = Nothing
            Gy = Msf.Styles.Add("Gray")
            Gy.BackColor = Color.LightGray

            Dim Or_ As C1.Win.C1FlexGrid.CellStyle = Nothing
            Or_ = Msf.Styles.Add("Orange")
            Or_.BackColor = Color.Orange

            Dim Col, Rw As Integer
            ' Starts at 1 to skip the grid's header row.
            For Rw = 1 To .Rows.Count - 1
                ' Val converts the Sno cell to a number; rows with Sno 99 match no case and keep
                ' the grid's default style.
                If Val(.Item(Rw, "Sno")) = 0 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(Rw, Col, Gr)
                    Next
                    ' Category headings get a taller row to fit the 12-point bold font of the
                    ' Green style.
                    .Rows(Rw).Height = 30
                ElseIf Val(.Item(Rw, "Sno")) = 1 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(Rw, Col, Wt)
                    Next
                ElseIf Val(.Item(Rw, "Sno")) = 2 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(Rw, Col, Ys)
                    Next
                ElseIf Val(.Item(Rw, "Sno")) = 98 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(Rw, Col, Cy)
                    Next
                End If
            Next
            ' Free merging lets adjacent cells with equal content be drawn as one cell, for
            ' example repeated category codes.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        End With

        ' Shown after every run, including one that returned no rows.
        MsgBox("Process Finished")
    End Sub
End Class
