' Reads the form's date pickers, branch list, counter box and check boxes, turns them into SQL
' text, stores the combined rows in a scratch table and paints the read-back rows into MsfReport.
' Control stays inside the one click handler. Filter fragments are built first. One or two passes
' over the local and estimate databases then append union branches to Sqlstr. The table is rebuilt
' through TranCon and read through RepTranCon, and a reader loop writes the grid rows. ChkSummary
' picks both the build shape and the read-back, so the two always agree, while
' ChkCashCounterSummary picks only the read-back. Values such as compcode, MAINDB, TRANDB,
' RepTranDB, Node_ID, SavCode and the totals CAmt, CWt, DAmt and DWt are used here without being
' declared in this method.
Imports System.Data.SqlClient
Partial Public Class FrmCashCounterSummary
    Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Builds and runs the cash counter report for the chosen dates, branches and counter. The first
   ''' stage writes every source into a scratch table named SKSavDays plus Node_ID, using one SELECT
   ''' INTO over a long UNION ALL. A second query then shapes that table for the grid. There are two
   ''' shapes. The detail view lists per-category credits and debits with cash balance lines. The
   ''' summary view gives one line per counter with opening, credit, debit and balance.
   ''' </summary>
   Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Sqlstr collects the whole build statement across both passes. After the build has run,
        ' it is overwritten with the read-back query, so the same variable holds two unrelated
        ' statements in turn. Nothing reaches the server until a pass loop has finished appending.
        Dim Sqlstr, StatusChk As String
        ' CashCode and SavCode are concatenated into the SQL as bare numbers, so they need no
        ' quotes. A parameter of 105 appears in the text as isnull(D.CusCode,0)=105, and in the
        ' exclusion lists as not in(105,SavCode).
        Dim CashCode As Double
        Dim I As Integer
        ' i1 first holds the last pass index. After the pass loop it is reused as the column
        ' counter in the loops that style whole grid rows.
        Dim i1 As Integer
        ' K walks the items of CboBranch when the branch list is gathered.
        Dim K As Integer
        ' Project ends up holding both the project filter and the branch filter. StrCashCounter
        ' holds the counter filter on D.CashCounterCode. Both are plain SQL fragments that start
        ' with ' and ', so they can follow any where clause that already has one condition, in any
        ' order.
        Dim Project, StrBranch1, StrCashCounter As String
        ' EstimateCode becomes a prefix ending in .Dbo. that is placed in front of table names on
        ' the second pass, or it stays blank when no estimate database is configured.
        Dim EstimateCode As String
        ' DBname holds the table prefix used on each pass. It is the only thing that makes the two
        ' passes read different databases.
        Dim DBname() As String
        ' These three hold the prefix for the loan tables in three places: the detail period
        ' branches, the detail opening branches and the summary branches.
        Dim OrdDBName, ReDbName, ReAgDbName As String
        Dim strBname As Boolean
        ' These running figures, and the ones declared on the next lines, are all set to zero
        ' again just before the grid is filled, so the values given here do not reach the report.
        Dim ClosingDamount, ClosingAmount, ClosingDWeight, GrandClosingDWeight As Double
        Dim CDamount, CAmount, ClosingWeight, GrandClosingWeight, GrandClosingDamount, GrandClosingAmount As Double
        Dim Damount, Dweight, Cweight, Gtcash, Gtcredit, GtDebit, GtBalance As Double
        Dim CnettAmount, CnettWeight, VatVal, DnettWeight, DnettAmount, TotAmount, TotWeight As Double
        ' CurrentName holds the upper-cased counter code of the group being written, so the read
        ' loop can tell when a new counter or the marker rows start.
        Dim BType, Newbilldates, CurrBill, CurrentName As String
        ' Each style is added by name to MsfReport's style collection further down and then
        ' applied cell by cell to heading, counter and total rows.
        Dim Style1, LeftAlign, CenterAlign, RightAlign, Yellow, Cyan, White, Blue, Green, Rose, Grey, orange As C1.Win.C1FlexGrid.CellStyle
        Sqlstr = ""
        StatusChk = ""
        ClosingDamount = 0
        ClosingAmount = 0
        ClosingDWeight = 0
        GrandClosingDWeight = 0
        Sqlstr = ""
        strBname = False
        ' StrCashCounter starts blank, so with no counter chosen it adds nothing to any where
        ' clause it is appended to.
        StrCashCounter = ""
        ' Project starts blank. The company-code test below may replace it with the project
        ' filter, and the branch list is appended to it afterwards.
        Project = ""
        I = 0
        '------------Project------------------
        If Not Trim(Project) = "" Then
            If Mid(Trim(Project), Len(Trim(Project)), 1) = "," Then
                Project = Mid(Trim(Project), 1, Len(Trim(Project)) - 1)
            End If
            Project = " and isnull(d.projectcode,0) in (" & Trim(Project) & ") "
        End If
        '-------------------------------------'
        If UCase(Trim(compcode)) = "SRRG0" _
                Or UCase(Trim(compcode)) = "NNNNN" _
                Or UCase(Trim(compcode)) = "SRRQ0" _
                Or UCase(Trim(compcode)) = "AEJ12" Then
            ' For these company codes, every query is limited to project code 4, replacing
            ' whatever Project held before. The branch filter is appended after it.
            Project = " and isnull(d.projectcode,0) in (4) "
        End If

        ' Val turns a blank or non-numeric parameter into 0. The equality filters on
        ' isnull(CusCode,0) would then match rows that have no customer code, and the not in lists
        ' would exclude them.
        CashCode = Val(SKPARAMCONTROL("CASHCODE", "PARAMLONG"))
        ' SavCode is not declared in this method. It is assigned here on every click, before any
        ' query text uses it.
        SavCode = Val(SKPARAMCONTROL("SAVINGSCODE", "PARAMLONG"))
        '-------Branchcode----------------------------------
        StrBranch1 = ""
        StrBranch1 = ""
        ' Only ticked items of CboBranch contribute a code. Unticked items are ignored whatever
        ' their text says.
        With CboBranch
            ' Item indexes run from 0 to Count - 1. An empty list skips the loop and leaves
            ' StrBranch1 blank, which means no branch filter.
            For K = 0 To .Items.Count - 1
                ' Items whose first ten characters trim to ALL add nothing. Ticking only ALL, or
                ' nothing at all, leaves the branch filter off, and every branch is reported.
                If .Items(K).Checked = True Then
                    '-------Branchcode----------------------------------
                    If Not Trim(Mid(Trim(.Items(K).Text), 1, 10)) = "ALL" Then
                        ' The branch code is the number after the backtick in the item text;
                        ' 'MAIN`12' gives 12. Val stops at the first non-digit. Without a backtick
                        ' the whole text is parsed, and text starting with letters gives 0.
                        StrBranch1 = StrBranch1 & Val(Trim(Mid(.Items(K).Text, InStr(Trim(.Items(K).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        ' Nothing is wrapped when no branch was picked, so Project keeps only the project filter
        ' and rows from every branch are read.
        If Not (Trim(StrBranch1) = "") Then
            ' A non-empty list always ends in a comma, because each code is appended together with
            ' one. A single branch coded 0 reads '0,', which still passes these tests and gives '
            ' and D.branch in(0) '.
            If Not Trim(StrBranch1) = "0" Then
                If Mid(Trim(StrBranch1), Len(Trim(StrBranch1)), 1) = "," Then
                    ' The trailing comma is stripped before wrapping, so '12,15,' becomes ' and
                    ' D.branch in(12,15) '.
                    StrBranch1 = Mid(RTrim(StrBranch1), 1, Len(RTrim(StrBranch1)) - 1)
                    ' Every branch of the union aliases its table as D, so this one fragment fits
                    ' each table it is appended to.
                    StrBranch1 = " and D.branch in(" & StrBranch1 & ") "
                End If
            End If
        End If
        ' The branch filter is carried inside Project. Every block that appends Project is
        ' therefore limited to the chosen branches, including the CollTran blocks that do not
        ' append StrCashCounter.
        Project = Project & StrBranch1
        '============END==============
        strBname = True
        ' A blank counter box adds no counter filter, so every counter in the chosen branches is
        ' reported, each under its own code.
        If Not Trim(CboCashCounter.Text) = "" Then
            ' The counter is looked up by name with top 1 and no order. If two counters share a
            ' name, which one is used is not fixed. Quotes in the name are doubled so they stay
            ' inside the literal.
            StrCashCounter = StrCashCounter & " and D.CashCounterCode=(Select top 1 CashCounterCode from " & MAINDB & ".Dbo.CashCounter where CashcounterName='" & Replace(Trim(CboCashCounter.Text), "'", "''") & "') "
        End If
        ' EstimateCode starts blank, so a click with no estimate settings runs a single pass over
        ' the local database.
        EstimateCode = ""
        EstimateCode = ""
        ' The estimate database is used only when both ESTIMATESERVER and ESTIMATECODE are set.
        ' Otherwise EstimateCode stays blank and the loop below runs once.
        If Not Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) = "" Then
            ' The estimate code is read only when a server name is set. A code configured without
            ' a server is ignored.
            EstimateCode = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            ' A server with a blank code also leaves EstimateCode blank, so the second pass is
            ' skipped and no estimate rows are added.
            If Not Trim(EstimateCode) = "" Then
                ' For this company code, the estimate database code is replaced by a fixed one
                ' before the prefix is built.
                If UCase(Trim(compcode)) = "SRRE0" Then EstimateCode = "SRRB4"
                ' The server name is wrapped in square brackets, so a name containing dots or
                ' dashes still parses as one identifier at the front of the qualified name.
                EstimateCode = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & EstimateCode
                ' The prefix is [server].code, then the last four characters of TRANDB, then .Dbo.
                ' For example, code AB1 with a TRANDB ending in 1234 gives [server].AB11234.Dbo.
                EstimateCode = EstimateCode & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        i1 = 0
        ' Only slots 0 and 1 are ever filled.
        ReDim DBname(100)
        i1 = 0
        ' The loop runs once for the local database, and a second time for the estimate database
        ' only when a prefix was built.
        If Not Trim(EstimateCode) = "" Then i1 = 1
        Sqlstr = ""
        ' The detail grid stays hidden. Results go to MsfReport.
        Me.MsfDetail.Visible = False
        ' Nothing is sent to the server inside this loop. The statement runs only after both
        ' passes have appended their branches.
        For I = 0 To i1
            ' The slot is cleared first, so pass 0 gets a blank prefix even though the array was
            ' only just allocated.
            DBname(I) = ""
            ' Pass 0 leaves the prefix empty, so table names resolve in the connection's current
            ' database. Pass 1 prefixes them with the estimate server and database.
            If I = 1 Then DBname(I) = EstimateCode
            ' The detail build below and the summary build in the Else branch give the scratch
            ' table different columns. The read-back query further down is therefore chosen by the
            ' same check box, and the two must stay in step.
            If ChkSummary.Checked = False Then
                ' On pass 1 the estimate selects are joined to pass 0 with union all. They go into
                ' the same SELECT INTO and add to the same totals rather than replacing them.
                If Not Trim(Sqlstr) = "" Then Sqlstr = Sqlstr & " union all "
                ' This first select carries the INTO, and only on pass 0. SQL Server accepts INTO
                ' only on the first select of a union, so the whole UNION ALL goes into the
                ' scratch table in one statement. That includes every branch appended below and
                ' the estimate branches of pass 1. No branch may be moved ahead of this one. Every
                ' branch must return these same 32 columns in this order. Rno is the flag's rank
                ' plus 999: 'S' gives 999, 'CC' gives 1003.1 and 'C' gives 1999. A null or
                ' unlisted flag also gives 999. Rows with Rno 1999 are the ones the balance lines
                ' later select.
                Sqlstr = Sqlstr & " select  " _
                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                         & "CashCounterCode," _
                         & "(case when isnull(Flag,'')='S' then 0 when isnull(Flag,'')='T' then 1 when isnull(Flag,'')='P' then 2 when isnull(Flag,'')='CH' then 3 when isnull(Flag,'')='R' then 4 when isnull(Flag,'')='CC' then 4.1 when isnull(Flag,'')='CR' then 5 when isnull(Flag,'')='RE' then 6 when isnull(Flag,'')='PA' then 7 when isnull(Flag,'')='OR' then 8 when isnull(Flag,'')='OD' then 9 when isnull(Flag,'')='JR' then 10  when isnull(Flag,'')='RD' then 11  when isnull(Flag,'')='TB' then 12  when isnull(Flag,'')='LS' then 13 when isnull(Flag,'')='RO' then 14  when isnull(Flag,'')='C' then 1000  else 0 end) + 999 Rno," _
                         & "999 Sno," _
                         & "0 Rno1," _
                         & "Null ProductName," _
                         & "Null SHName," _
                         & "(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=d.Flag) BillDates," _
                         & "Null SalBillNo," _
                         & "Null Metal," _
                         & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                         & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                         & "Null CGST," _
                         & "Null SGST," _
                         & "Null Tax," _
                         & "Null Total," _
                         & "Null Cash," _
                         & "Null Card," _
                         & "Null Cheque," _
                         & "Null Chit," _
                         & "Null Purchase," _
                         & "Null Credit," _
                         & "Null ToBe," _
                         & "MAX(RDate) RDate," _
                         & "Null De," _
                         & "Null BillNo," _
                         & "Null YearControl," _
                         & "Null Branch," _
                         & "Null RefNo," _
                         & "Null RecIssNo," _
                         & "Null TCusCode," _
                         & "Null CusName " _
                         & IIf(I = 0, " into " & RepTranDB & ".Dbo.SKSavDays" & Trim(Node_ID) & " ", "") & " from " & DBname(I) & "Collection D  "
                ' SR bill types are left out here and picked up by the next select. That select
                ' groups them by BillType as well, so each SR line keeps its own label. Every
                ' Collection row falls into exactly one of the two selects.
                Sqlstr = Sqlstr & " where isnull(de,'')<>'Y'  and ISNULL(billtype,'') not in ('SR') "
                ' Dates are sent as dd/MMM/yyyy text. Month names come from the current culture,
                ' so the server's language setting must be able to read them. Between includes
                ' both the from date and the to date.
                Sqlstr = Sqlstr & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                ' Project and StrCashCounter each begin with ' and ', so they can follow the date
                ' test directly without a joining word.
                Sqlstr = Sqlstr & Project & StrCashCounter
                Sqlstr = Sqlstr & " group by CashCounterCode,Flag having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                ' Every branch of this build splits its net the same way. When issues minus
                ' receipts is negative, its size goes to Weight; when it is positive, it goes to
                ' Amount; the other column is null. Receipts of 800 against issues of 300 give
                ' Weight 500. Issues of 800 against receipts of 300 give Amount 500.
                Sqlstr = Sqlstr & " union all "
                ' This select repeats the one above but takes SR bills only. BillDates becomes the
                ' bill type followed by the flag detail in brackets. Flags T and P rank at
                ' 1001.0002 and 1001.0001, so within SR the P line sorts just ahead of T. In the
                ' main ranking T sorts first.
                Sqlstr = Sqlstr & " select  " _
                                 & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                 & "CashCounterCode," _
                                 & "(case when isnull(Flag,'')='S' then 0 when isnull(Flag,'')='T' then 2.0002 when isnull(Flag,'')='P' then 2.0001 when isnull(Flag,'')='CH' then 3 when isnull(Flag,'')='R' then 4 when isnull(Flag,'')='CC' then 4.1 when isnull(Flag,'')='CR' then 5 when isnull(Flag,'')='RE' then 6 when isnull(Flag,'')='PA' then 7 when isnull(Flag,'')='OR' then 8 when isnull(Flag,'')='OD' then 9 when isnull(Flag,'')='JR' then 10  when isnull(Flag,'')='RD' then 11  when isnull(Flag,'')='TB' then 12  when isnull(Flag,'')='LS' then 13 when isnull(Flag,'')='RO' then 14  when isnull(Flag,'')='C' then 1000  else 0 end) + 999 Rno," _
                                 & "999 Sno," _
                                 & "0 Rno1," _
                                 & "Null ProductName," _
                                 & "Null SHName," _
                                 & "isnull(BillType,'') + ' [ ' + (select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=d.Flag) +' ] ' BillDates," _
                                 & "Null SalBillNo," _
                                 & "Null Metal," _
                                 & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                 & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                 & "Null CGST," _
                                 & "Null SGST," _
                                 & "Null Tax," _
                                 & "Null Total," _
                                 & "Null Cash," _
                                 & "Null Card," _
                                 & "Null Cheque," _
                                 & "Null Chit," _
                                 & "Null Purchase," _
                                 & "Null Credit," _
                                 & "Null ToBe," _
                                 & "MAX(RDate) RDate," _
                                 & "Null De," _
                                 & "Null BillNo," _
                                 & "Null YearControl," _
                                 & "Null Branch," _
                                 & "Null RefNo," _
                                 & "Null RecIssNo," _
                                 & "Null TCusCode," _
                                 & "Null CusName " _
                                 & "from " & DBname(I) & "Collection D  "
                ' Together with the not in ('SR') test of the first select, this divides
                ' Collection by bill type without overlap. A null bill type reads as '' and
                ' therefore goes to the first select.
                Sqlstr = Sqlstr & " where isnull(de,'')<>'Y'  and ISNULL(billtype,'') in ('SR') "
                ' Here the filters come before the date test, the reverse of the first select. The
                ' order of and-conditions does not change which rows are returned.
                Sqlstr = Sqlstr & Project & StrCashCounter
                Sqlstr = Sqlstr & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                ' BillType is added to the grouping, but only SR rows reach this select, so each
                ' counter and flag still yields at most one row here.
                Sqlstr = Sqlstr & " group by CashCounterCode,Flag,BillType having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                '------'
                Sqlstr = Sqlstr & " union all "
                ' DPurchase rows use the same 32-column shape and flag ranking as Collection. A
                ' purchase and a collection with the same flag get the same Rno and BillDates.
                ' They are stored as separate rows, and the read-back grouping then merges them
                ' into one line.
                Sqlstr = Sqlstr & " select " _
                                 & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                 & "CashCounterCode," _
                                 & "(case when isnull(Flag,'')='S' then 0 when isnull(Flag,'')='T' then 1 when isnull(Flag,'')='P' then 2 when isnull(Flag,'')='CH' then 3 when isnull(Flag,'')='R' then 4 when isnull(Flag,'')='CC' then 4.1 when isnull(Flag,'')='CR' then 5 when isnull(Flag,'')='RE' then 6 when isnull(Flag,'')='PA' then 7 when isnull(Flag,'')='OR' then 8 when isnull(Flag,'')='OD' then 9 when isnull(Flag,'')='JR' then 10  when isnull(Flag,'')='RD' then 11  when isnull(Flag,'')='TB' then 12  when isnull(Flag,'')='LS' then 13 when isnull(Flag,'')='RO' then 14  when isnull(Flag,'')='C' then 1000  else 0 end) + 999 Rno," _
                                 & "999 Sno," _
                                 & "0 Rno1," _
                                 & "Null ProductName," _
                                 & "Null SHName," _
                                 & "(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=d.Flag) BillDates," _
                                 & "Null SalBillNo," _
                                 & "Null Metal," _
                                 & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                 & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                 & "Null CGST," _
                                 & "Null SGST," _
                                 & "Null Tax," _
                                 & "Null Total," _
                                 & "Null Cash," _
                                 & "Null Card," _
                                 & "Null Cheque," _
                                 & "Null Chit," _
                                 & "Null Purchase," _
                                 & "Null Credit," _
                                 & "Null ToBe," _
                                 & "MAX(RDate) RDate," _
                                 & "Null De," _
                                 & "Null BillNo," _
                                 & "Null YearControl," _
                                 & "Null Branch," _
                                 & "Null RefNo," _
                                 & "Null RecIssNo," _
                                 & "Null TCusCode," _
                                 & "Null CusName " _
                                 & "from " & DBname(I) & "DPurchase D  "
                ' Purchases with AdjFlag 'A' are left out both here and in the opening rows
                ' further down, so period and opening figures cover the same purchases.
                Sqlstr = Sqlstr & " where isnull(de,'')<>'Y'  and isnull(D.AdjFlag,'')<>'A' "
                Sqlstr = Sqlstr & Project & StrCashCounter
                ' The date range is inclusive at both ends, as in the Collection selects, so a
                ' purchase dated on the to date is counted.
                Sqlstr = Sqlstr & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                ' One row per counter and flag, the same keys as the Collection branches, so both
                ' feed the same report lines.
                Sqlstr = Sqlstr & " group by CashCounterCode,Flag having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                'For pawn Purpose
                Sqlstr = Sqlstr & " Union All "
                ' This branch and the SavTranL one after it keep the flag ranking. The later
                ' savings branches fix Rno at 999 or 1999 instead.
                Sqlstr = Sqlstr & " select  " _
                                 & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                 & "CashCounterCode," _
                                 & "(case when isnull(Flag,'')='S' then 0 when isnull(Flag,'')='T' then 1 when isnull(Flag,'')='P' then 2 when isnull(Flag,'')='CH' then 3 when isnull(Flag,'')='R' then 4 when isnull(Flag,'')='CC' then 4.1 when isnull(Flag,'')='CR' then 5 when isnull(Flag,'')='RE' then 6 when isnull(Flag,'')='PA' then 7 when isnull(Flag,'')='OR' then 8 when isnull(Flag,'')='OD' then 9 when isnull(Flag,'')='JR' then 10  when isnull(Flag,'')='RD' then 11  when isnull(Flag,'')='TB' then 12  when isnull(Flag,'')='LS' then 13 when isnull(Flag,'')='RO' then 14  when isnull(Flag,'')='C' then 1000  else 0 end) + 999 Rno," _
                                 & "999 Sno," _
                                 & "0 Rno1," _
                                 & "Null ProductName," _
                                 & "Null SHName," _
                                 & "(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=d.Flag) BillDates," _
                                 & "Null SalBillNo," _
                                 & "Null Metal," _
                                 & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                 & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                 & "Null CGST," _
                                 & "Null SGST," _
                                 & "Null Tax," _
                                 & "Null Total," _
                                 & "Null Cash," _
                                 & "Null Card," _
                                 & "Null Cheque," _
                                 & "Null Chit," _
                                 & "Null Purchase," _
                                 & "Null Credit," _
                                 & "Null ToBe," _
                                 & "MAX(RecDate) RDate," _
                                 & "Null De," _
                                 & "Null BillNo," _
                                 & "Null YearControl," _
                                 & "Null Branch," _
                                 & "Null RefNo," _
                                 & "Null RecIssNo," _
                                 & "Null TCusCode," _
                                 & "Null CusName "
                ' NOLOCK reads uncommitted data. Figures can include entries still being saved or
                ' later rolled back.
                Sqlstr = Sqlstr & " from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                ' Savings rows with AdjtFlag 'T' are left out here and in every SavTran and
                ' SavTranL period branch of this build.
                Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') "
                ' The filters are added once before the 1=2 condition and once again after the
                ' cutoff, so both copies land in the same where clause.
                Sqlstr = Sqlstr & Project & StrCashCounter
                ' The 1=2 condition means this select returns no rows, whatever the company cutoff
                ' below adds. It must still keep the same column list as the first select so the
                ' union runs.
                Sqlstr = Sqlstr & " and 1=2 "
                ' The cutoff depends only on compcode. Codes outside the three lists add no
                ' cutoff, and each list adds a single strictly-later-than test on RecDate.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                    Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
                    Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" _
                    Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRA4" _
                    Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" _
                    Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" _
                    Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
                    Sqlstr = Sqlstr & " and RecDate>'22/Aug/2019' "
                ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" _
                    Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" _
                    Or UCase(Trim(compcode)) = "SRRE0" Then
                    Sqlstr = Sqlstr & " and RecDate>'19/Oct/2020' "
                End If
                ' Project and StrCashCounter appear a second time here. Repeating an and-condition
                ' does not change the result.
                Sqlstr = Sqlstr & Project & StrCashCounter & "  and isnull(D.CusCode,0)=" & CashCode
                ' Grouping is by counter and flag, the same keys as the Collection and purchase
                ' branches.
                Sqlstr = Sqlstr & " group by CashCounterCode,Flag having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                Sqlstr = Sqlstr & " Union All "
                ' SavTranL is read with the same columns, flags and filters as SavTran above. The
                ' two tables feed one result set through the union, so their rows are summed
                ' together in the read-back.
                Sqlstr = Sqlstr & " select  " _
                                 & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                 & "CashCounterCode," _
                                 & "(case when isnull(Flag,'')='S' then 0 when isnull(Flag,'')='T' then 1 when isnull(Flag,'')='P' then 2 when isnull(Flag,'')='CH' then 3 when isnull(Flag,'')='R' then 4 when isnull(Flag,'')='CC' then 4.1 when isnull(Flag,'')='CR' then 5 when isnull(Flag,'')='RE' then 6 when isnull(Flag,'')='PA' then 7 when isnull(Flag,'')='OR' then 8 when isnull(Flag,'')='OD' then 9 when isnull(Flag,'')='JR' then 10  when isnull(Flag,'')='RD' then 11  when isnull(Flag,'')='TB' then 12  when isnull(Flag,'')='LS' then 13 when isnull(Flag,'')='RO' then 14  when isnull(Flag,'')='C' then 1000  else 0 end) + 999 Rno," _
                                 & "999 Sno," _
                                 & "0 Rno1," _
                                 & "Null ProductName," _
                                 & "Null SHName," _
                                 & "(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=d.Flag) BillDates," _
                                 & "Null SalBillNo," _
                                 & "Null Metal," _
                                 & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                 & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                 & "Null CGST," _
                                 & "Null SGST," _
                                 & "Null Tax," _
                                 & "Null Total," _
                                 & "Null Cash," _
                                 & "Null Card," _
                                 & "Null Cheque," _
                                 & "Null Chit," _
                                 & "Null Purchase," _
                                 & "Null Credit," _
                                 & "Null ToBe," _
                                 & "MAX(RecDate) RDate," _
                                 & "Null De," _
                                 & "Null BillNo," _
                                 & "Null YearControl," _
                                 & "Null Branch," _
                                 & "Null RefNo," _
                                 & "Null RecIssNo," _
                                 & "Null TCusCode," _
                                 & "Null CusName "
                Sqlstr = Sqlstr & " from " & DBname(I) & "SavTranL D  WITH (NOLOCK) "
                ' SavTranL rows follow the same deleted-row and AdjtFlag tests as SavTran.
                Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') "
                ' Branch, project and counter filters apply to SavTranL through the same D alias.
                Sqlstr = Sqlstr & Project & StrCashCounter
                Sqlstr = Sqlstr & " and 1=2 "
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                    Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
                    Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" _
                    Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRA4" _
                    Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" _
                    Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" _
                    Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
                    Sqlstr = Sqlstr & " and RecDate>'22/Aug/2019' "
                ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" _
                    Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" _
                    Or UCase(Trim(compcode)) = "SRRE0" Then
                    Sqlstr = Sqlstr & " and RecDate>'19/Oct/2020' "
                End If
                Sqlstr = Sqlstr & Project & StrCashCounter & "  and isnull(D.CusCode,0)=" & CashCode
                Sqlstr = Sqlstr & " group by CashCounterCode,Flag having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                Sqlstr = Sqlstr & " Union All "
                'For SavingCustomer
                '--------------Customer------------------------
                Sqlstr = Sqlstr & " select  " _
                                  & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                  & "CashCounterCode," _
                                  & "999 Rno," _
                                  & "999 Sno," _
                                  & "0 Rno1," _
                                  & "Null ProductName," _
                                  & "Null SHName," _
                                  & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=d.CusCode) BillDates," _
                                  & "Null SalBillNo," _
                                  & "Null Metal," _
                                  & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                  & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                  & "Null CGST," _
                                  & "Null SGST," _
                                  & "Null Tax," _
                                  & "Null Total," _
                                  & "Null Cash," _
                                  & "Null Card," _
                                  & "Null Cheque," _
                                  & "Null Chit," _
                                  & "Null Purchase," _
                                  & "Null Credit," _
                                  & "Null ToBe," _
                                  & "MAX(RecDate) RDate," _
                                  & "Null De," _
                                  & "Null BillNo," _
                                  & "Null YearControl," _
                                  & "Null Branch," _
                                  & "Null RefNo," _
                                  & "Null RecIssNo," _
                                  & "Null TCusCode," _
                                  & "Null CusName "
                ' The six SavTran branches that follow divide the period's rows twice: first by
                ' RecIss, issues before receipts, and then by customer into others, the cash code
                ' and the savings code. A row belongs to exactly one of the six, unless its
                ' AdjtFlag or deleted mark excludes it.
                Sqlstr = Sqlstr & " from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                ' Only issues are taken, so each group's net is positive and lands in Amount. A
                ' group of issues totalling 250 gives Amount 250 and a null Weight.
                Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' Customers other than the cash and savings codes are listed as one row per
                ' counter and customer, labelled with the customer name. With Rno 999, these rows
                ' show in the report but stay out of BALANCE CASH and TOTAL CASH.
                Sqlstr = Sqlstr & Project & StrCashCounter & " and isnull(D.CusCode,0) not in(" & CashCode & "," & SavCode & ")"
                ' Grouping by counter and customer gives one line per customer on each counter,
                ' labelled with that customer's name.
                Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                Sqlstr = Sqlstr & " Union All "
                'income
                Sqlstr = Sqlstr & " select  " _
                             & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                             & "CashCounterCode," _
                             & "1999 Rno," _
                             & "999 Sno," _
                             & "0 Rno1," _
                             & "Null ProductName," _
                             & "Null SHName," _
                             & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=d.CusCode) BillDates," _
                             & "Null SalBillNo," _
                             & "Null Metal," _
                             & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                             & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                             & "Null CGST," _
                             & "Null SGST," _
                             & "Null Tax," _
                             & "Null Total," _
                             & "Null Cash," _
                             & "Null Card," _
                             & "Null Cheque," _
                             & "Null Chit," _
                             & "Null Purchase," _
                             & "Null Credit," _
                             & "Null ToBe," _
                             & "MAX(RecDate) RDate," _
                             & "Null De," _
                             & "Null BillNo," _
                             & "Null YearControl," _
                             & "Null Branch," _
                             & "Null RefNo," _
                             & "Null RecIssNo," _
                             & "Null TCusCode," _
                             & "Null CusName "
                Sqlstr = Sqlstr & " from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                ' The same issue rows as the select above are read, but only those on the cash
                ' code.
                Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' Issues booked to the cash customer code get Rno 1999. That is the value the
                ' balance lines select, so these rows count toward BALANCE CASH and TOTAL CASH.
                Sqlstr = Sqlstr & Project & StrCashCounter & " and isnull(D.CusCode,0)=" & CashCode
                ' CusCode is fixed by the where clause, so this yields one row per counter.
                Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                Sqlstr = Sqlstr & " Union All "
                'CHIT CLOSING
                Sqlstr = Sqlstr & " select  " _
                     & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                     & "CashCounterCode," _
                     & "999 Rno," _
                     & "999 Sno," _
                     & "0 Rno1," _
                     & "Null ProductName," _
                     & "Null SHName," _
                     & "'CHIT CLOSING' BillDates," _
                     & "Null SalBillNo," _
                     & "Null Metal," _
                     & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                     & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                     & "Null CGST," _
                     & "Null SGST," _
                     & "Null Tax," _
                     & "Null Total," _
                     & "Null Cash," _
                     & "Null Card," _
                     & "Null Cheque," _
                     & "Null Chit," _
                     & "Null Purchase," _
                     & "Null Credit," _
                     & "Null ToBe," _
                     & "MAX(RecDate) RDate," _
                     & "Null De," _
                     & "Null BillNo," _
                     & "Null YearControl," _
                     & "Null Branch," _
                     & "Null RefNo," _
                     & "Null RecIssNo," _
                     & "Null TCusCode," _
                     & "Null CusName "
                Sqlstr = Sqlstr & " from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                ' The issue side of the savings code is read with the same deleted-row, AdjtFlag
                ' and date tests as the two selects before it.
                Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' Issues booked to the savings code become one CHIT CLOSING line per counter.
                ' Their Rno of 999 keeps them out of the balance lines.
                Sqlstr = Sqlstr & Project & StrCashCounter & " and isnull(D.CusCode,0)=" & SavCode
                ' One CHIT CLOSING row is produced per counter, because CusCode is fixed to
                ' SavCode by the where clause.
                Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                Sqlstr = Sqlstr & " Union All "
                '---------------------------
                Sqlstr = Sqlstr & " select  " _
                             & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                             & "CashCounterCode," _
                             & "999 Rno," _
                             & "999 Sno," _
                             & "0 Rno1," _
                             & "Null ProductName," _
                             & "Null SHName," _
                             & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=d.CusCode) BillDates," _
                             & "Null SalBillNo," _
                             & "Null Metal," _
                             & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                             & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                             & "Null CGST," _
                             & "Null SGST," _
                             & "Null Tax," _
                             & "Null Total," _
                             & "Null Cash," _
                             & "Null Card," _
                             & "Null Cheque," _
                             & "Null Chit," _
                             & "Null Purchase," _
                             & "Null Credit," _
                             & "Null ToBe," _
                             & "MAX(RecDate) RDate," _
                             & "Null De," _
                             & "Null BillNo," _
                             & "Null YearControl," _
                             & "Null Branch," _
                             & "Null RefNo," _
                             & "Null RecIssNo," _
                             & "Null TCusCode," _
                             & "Null CusName "
                Sqlstr = Sqlstr & "  from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                ' Receipts mirror the issue branches. With RecIss 'R', each group nets negative
                ' and lands in Weight, so 400 received shows as Weight 400 with a null Amount.
                Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' The receipt side repeats the three customer splits with RecIss 'R': other
                ' customers by name, the cash code with Rno 1999, and the savings code as CHIT
                ' COLLECTION.
                Sqlstr = Sqlstr & Project & StrCashCounter & " and isnull(D.CusCode,0) not in(" & CashCode & "," & SavCode & ")"

                ' One line per customer on each counter, labelled with the customer name, the same
                ' as on the issue side.
                Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                Sqlstr = Sqlstr & " Union All "
                'Others
                Sqlstr = Sqlstr & " select  " _
                                  & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                  & "CashCounterCode," _
                                  & "1999 Rno," _
                                  & "999 Sno," _
                                  & "0 Rno1," _
                                  & "Null ProductName," _
                                  & "Null SHName," _
                                  & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=d.CusCode) BillDates," _
                                  & "Null SalBillNo," _
                                  & "Null Metal," _
                                  & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                  & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                  & "Null CGST," _
                                  & "Null SGST," _
                                  & "Null Tax," _
                                  & "Null Total," _
                                  & "Null Cash," _
                                  & "Null Card," _
                                  & "Null Cheque," _
                                  & "Null Chit," _
                                  & "Null Purchase," _
                                  & "Null Credit," _
                                  & "Null ToBe," _
                                  & "MAX(RecDate) RDate," _
                                  & "Null De," _
                                  & "Null BillNo," _
                                  & "Null YearControl," _
                                  & "Null Branch," _
                                  & "Null RefNo," _
                                  & "Null RecIssNo," _
                                  & "Null TCusCode," _
                                  & "Null CusName "
                Sqlstr = Sqlstr & "  from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                ' Cash-code receipts in the period, read with the same tests as the issue side.
                Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' Cash-code receipts also get Rno 1999, so the balance lines net them against the
                ' cash-code issues. If 1000 is issued and 600 received on one counter, the two
                ' rows hold Amount 1000 and Weight 600, and BALANCE CASH nets them to 400 under
                ' Amount.
                Sqlstr = Sqlstr & Project & StrCashCounter & " and isnull(D.CusCode,0)=" & CashCode
                Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                Sqlstr = Sqlstr & " Union All "
                Sqlstr = Sqlstr & " select  " _
                             & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                             & "CashCounterCode," _
                             & "999 Rno," _
                             & "999 Sno," _
                             & "0 Rno1," _
                             & "Null ProductName," _
                             & "Null SHName," _
                             & "'CHIT COLLECTION' BillDates," _
                             & "Null SalBillNo," _
                             & "Null Metal," _
                             & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                             & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                             & "Null CGST," _
                             & "Null SGST," _
                             & "Null Tax," _
                             & "Null Total," _
                             & "Null Cash," _
                             & "Null Card," _
                             & "Null Cheque," _
                             & "Null Chit," _
                             & "Null Purchase," _
                             & "Null Credit," _
                             & "Null ToBe," _
                             & "MAX(RecDate) RDate," _
                             & "Null De," _
                             & "Null BillNo," _
                             & "Null YearControl," _
                             & "Null Branch," _
                             & "Null RefNo," _
                             & "Null RecIssNo," _
                             & "Null TCusCode," _
                             & "Null CusName "
                Sqlstr = Sqlstr & "  from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                ' Savings-code receipts in the period, with the same tests as the other receipt
                ' selects.
                Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' Savings-code receipts become one CHIT COLLECTION row per counter, labelled with
                ' the fixed text rather than the customer name.
                Sqlstr = Sqlstr & Project & StrCashCounter & " and isnull(D.CusCode,0)=" & SavCode
                Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                '--------------Loan----
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                    Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    ' Loan rows are appended only for these four company codes.
                    Sqlstr = Sqlstr & " Union All "
                    ' These loan branches label every row PAWN BROKING with Rno 999, so they
                    ' appear as a report line but stay out of BALANCE CASH and TOTAL CASH.
                    Sqlstr = Sqlstr & " select  " _
                                     & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                     & "CashCounterCode," _
                                     & "999 Rno," _
                                     & "999 Sno," _
                                     & "0 Rno1," _
                                     & "Null ProductName," _
                                     & "Null SHName," _
                                     & "'PAWN BROKING' BillDates," _
                                     & "Null SalBillNo," _
                                     & "Null Metal," _
                                     & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                     & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                     & "Null CGST," _
                                     & "Null SGST," _
                                     & "Null Tax," _
                                     & "Null Total," _
                                     & "Null Cash," _
                                     & "Null Card," _
                                     & "Null Cheque," _
                                     & "Null Chit," _
                                     & "Null Purchase," _
                                     & "Null Credit," _
                                     & "Null ToBe," _
                                     & "MAX(RecDate) RDate," _
                                     & "Null De," _
                                     & "Null BillNo," _
                                     & "Null YearControl," _
                                     & "Null Branch," _
                                     & "Null RefNo," _
                                     & "Null RecIssNo," _
                                     & "Null TCusCode," _
                                     & "Null CusName "
                    Sqlstr = Sqlstr & " from " & DBname(I) & "LoanTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                    Sqlstr = Sqlstr & " and 1=2 "
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                         Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                    End If
                    ' The customer filter here uses d.cuscode without isnull. Rows with a null
                    ' customer code therefore never match, even when CashCode is 0.
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  " _
                                    & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                    & "CashCounterCode," _
                                    & "999 Rno," _
                                    & "999 Sno," _
                                    & "0 Rno1," _
                                    & "Null ProductName," _
                                    & "Null SHName," _
                                    & "'PAWN BROKING' BillDates," _
                                    & "Null SalBillNo," _
                                    & "Null Metal," _
                                    & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                    & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                    & "Null CGST," _
                                    & "Null SGST," _
                                    & "Null Tax," _
                                    & "Null Total," _
                                    & "Null Cash," _
                                    & "Null Card," _
                                    & "Null Cheque," _
                                    & "Null Chit," _
                                    & "Null Purchase," _
                                    & "Null Credit," _
                                    & "Null ToBe," _
                                    & "MAX(RecDate) RDate," _
                                    & "Null De," _
                                    & "Null BillNo," _
                                    & "Null YearControl," _
                                    & "Null Branch," _
                                    & "Null RefNo," _
                                    & "Null RecIssNo," _
                                    & "Null TCusCode," _
                                    & "Null CusName "
                    ' LoanTranL is read in the same 32-column shape as LoanTran, so it can sit in
                    ' the same union.
                    Sqlstr = Sqlstr & " from " & DBname(I) & "LoanTranL D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                    Sqlstr = Sqlstr & " and 1=2 "
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                         Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                    End If
                    Sqlstr = Sqlstr & " " & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  " _
                                    & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                    & "CashCounterCode," _
                                    & "999 Rno," _
                                    & "999 Sno," _
                                    & "0 Rno1," _
                                    & "Null ProductName," _
                                    & "Null SHName," _
                                    & "'PAWN BROKING' BillDates," _
                                    & "Null SalBillNo," _
                                    & "Null Metal," _
                                    & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                    & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                    & "Null CGST," _
                                    & "Null SGST," _
                                    & "Null Tax," _
                                    & "Null Total," _
                                    & "Null Cash," _
                                    & "Null Card," _
                                    & "Null Cheque," _
                                    & "Null Chit," _
                                    & "Null Purchase," _
                                    & "Null Credit," _
                                    & "Null ToBe," _
                                    & "MAX(RecDate) RDate," _
                                    & "Null De," _
                                    & "Null BillNo," _
                                    & "Null YearControl," _
                                    & "Null Branch," _
                                    & "Null RefNo," _
                                    & "Null RecIssNo," _
                                    & "Null TCusCode," _
                                    & "Null CusName "
                    ' Period issues on the cash code, one row per counter. Here the RecIss test
                    ' and the date range take the place of the 1=2 condition used in the branches
                    ' above.
                    Sqlstr = Sqlstr & " from " & DBname(I) & "LoanTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  " _
                                    & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                    & "CashCounterCode," _
                                    & "999 Rno," _
                                    & "999 Sno," _
                                    & "0 Rno1," _
                                    & "Null ProductName," _
                                    & "Null SHName," _
                                    & "'PAWN BROKING' BillDates," _
                                    & "Null SalBillNo," _
                                    & "Null Metal," _
                                    & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                    & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                    & "Null CGST," _
                                    & "Null SGST," _
                                    & "Null Tax," _
                                    & "Null Total," _
                                    & "Null Cash," _
                                    & "Null Card," _
                                    & "Null Cheque," _
                                    & "Null Chit," _
                                    & "Null Purchase," _
                                    & "Null Credit," _
                                    & "Null ToBe," _
                                    & "MAX(RecDate) RDate," _
                                    & "Null De," _
                                    & "Null BillNo," _
                                    & "Null YearControl," _
                                    & "Null Branch," _
                                    & "Null RefNo," _
                                    & "Null RecIssNo," _
                                    & "Null TCusCode," _
                                    & "Null CusName "
                    Sqlstr = Sqlstr & " from " & DBname(I) & "LoanTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    Sqlstr = Sqlstr & " Group By RecDate,RecIss,LoanNo,TCusCode,Installment "
                    Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                End If
                ' For these company codes, loan figures are read in the same shape and with the
                ' same customer splits as the savings blocks above.
                If UCase(Trim(compcode)) = "SRRG0" _
               Or UCase(Trim(compcode)) = "NNNNN" _
               Or UCase(Trim(compcode)) = "SRRQ0" _
               Or UCase(Trim(compcode)) = "AEJ12" Then
                    OrdDBName = ""
                    If UCase(Trim(compcode)) = "SRR69" Then
                        OrdDBName = "SRRAX" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2)) & ".Dbo."
                    ElseIf UCase(Trim(compcode)) = "SRR87" Then
                        OrdDBName = "SRRAY" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2)) & ".Dbo."
                    Else
                        ' DBname(I) is blank on pass 0 and the estimate prefix on pass 1, so these
                        ' loan selects read the same database as the rest of the pass.
                        OrdDBName = DBname(I)
                    End If
                    ' These loan branches mirror the SavTran and SavTranL period branches above,
                    ' branch for branch. They read LoanTran and LoanTranL under OrdDBName.
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  " _
                                    & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                    & "CashCounterCode," _
                                    & "(case when isnull(Flag,'')='S' then 0 when isnull(Flag,'')='T' then 1 when isnull(Flag,'')='P' then 2 when isnull(Flag,'')='CH' then 3 when isnull(Flag,'')='R' then 4 when isnull(Flag,'')='CC' then 4.1 when isnull(Flag,'')='CR' then 5 when isnull(Flag,'')='RE' then 6 when isnull(Flag,'')='PA' then 7 when isnull(Flag,'')='OR' then 8 when isnull(Flag,'')='OD' then 9 when isnull(Flag,'')='JR' then 10  when isnull(Flag,'')='RD' then 11  when isnull(Flag,'')='TB' then 12  when isnull(Flag,'')='LS' then 13 when isnull(Flag,'')='RO' then 14  when isnull(Flag,'')='C' then 1000  else 0 end) + 999 Rno," _
                                    & "999 Sno," _
                                    & "0 Rno1," _
                                    & "Null ProductName," _
                                    & "Null SHName," _
                                    & "(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=d.Flag) BillDates," _
                                    & "Null SalBillNo," _
                                    & "Null Metal," _
                                    & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                    & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                    & "Null CGST," _
                                    & "Null SGST," _
                                    & "Null Tax," _
                                    & "Null Total," _
                                    & "Null Cash," _
                                    & "Null Card," _
                                    & "Null Cheque," _
                                    & "Null Chit," _
                                    & "Null Purchase," _
                                    & "Null Credit," _
                                    & "Null ToBe," _
                                    & "MAX(RecDate) RDate," _
                                    & "Null De," _
                                    & "Null BillNo," _
                                    & "Null YearControl," _
                                    & "Null Branch," _
                                    & "Null RefNo," _
                                    & "Null RecIssNo," _
                                    & "Null TCusCode," _
                                    & "Null CusName "
                    Sqlstr = Sqlstr & " from " & OrdDBName & "LoanTran D  WITH (NOLOCK) "
                    ' Only the deleted-row test is applied here. Loan rows have no AdjtFlag test,
                    ' unlike the savings branches.
                    Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                    Sqlstr = Sqlstr & Project & StrCashCounter
                    Sqlstr = Sqlstr & " and 1=2 "
                    ' This cutoff list differs from the savings one. The codes of the savings
                    ' third list, except SRRE0, join the second list here and take its middle
                    ' cutoff. SRRE0 gets no cutoff on loans.
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                         Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                    ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
                        Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" _
                        Or UCase(Trim(compcode)) = "SRRA0" _
                        Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" _
                        Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" _
                        Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" _
                        Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
                        Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" _
                        Or UCase(Trim(compcode)) = "SRRA7" Then
                        Sqlstr = Sqlstr & " and RecDate>'22/Aug/2019' "
                    End If
                    Sqlstr = Sqlstr & Project & StrCashCounter & "  and isnull(D.CusCode,0)=" & CashCode
                    ' Grouped by counter and flag, matching the flag-ranked savings branch.
                    Sqlstr = Sqlstr & " group by CashCounterCode,Flag having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  " _
                                     & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                     & "CashCounterCode," _
                                     & "(case when isnull(Flag,'')='S' then 0 when isnull(Flag,'')='T' then 1 when isnull(Flag,'')='P' then 2 when isnull(Flag,'')='CH' then 3 when isnull(Flag,'')='R' then 4 when isnull(Flag,'')='CC' then 4.1 when isnull(Flag,'')='CR' then 5 when isnull(Flag,'')='RE' then 6 when isnull(Flag,'')='PA' then 7 when isnull(Flag,'')='OR' then 8 when isnull(Flag,'')='OD' then 9 when isnull(Flag,'')='JR' then 10  when isnull(Flag,'')='RD' then 11  when isnull(Flag,'')='TB' then 12  when isnull(Flag,'')='LS' then 13 when isnull(Flag,'')='RO' then 14  when isnull(Flag,'')='C' then 1000  else 0 end) + 999 Rno," _
                                     & "999 Sno," _
                                     & "0 Rno1," _
                                     & "Null ProductName," _
                                     & "Null SHName," _
                                     & "(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=d.Flag) BillDates," _
                                     & "Null SalBillNo," _
                                     & "Null Metal," _
                                     & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                     & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                     & "Null CGST," _
                                     & "Null SGST," _
                                     & "Null Tax," _
                                     & "Null Total," _
                                     & "Null Cash," _
                                     & "Null Card," _
                                     & "Null Cheque," _
                                     & "Null Chit," _
                                     & "Null Purchase," _
                                     & "Null Credit," _
                                     & "Null ToBe," _
                                     & "MAX(RecDate) RDate," _
                                     & "Null De," _
                                     & "Null BillNo," _
                                     & "Null YearControl," _
                                     & "Null Branch," _
                                     & "Null RefNo," _
                                     & "Null RecIssNo," _
                                     & "Null TCusCode," _
                                     & "Null CusName "
                    Sqlstr = Sqlstr & " from " & OrdDBName & "LoanTranL D  WITH (NOLOCK) "
                    ' The LoanTranL branch applies the same filters as the LoanTran branch above.
                    Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                    Sqlstr = Sqlstr & Project & StrCashCounter
                    Sqlstr = Sqlstr & " and 1=2 "
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                         Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                    ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
                        Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" _
                        Or UCase(Trim(compcode)) = "SRRA0" _
                        Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" _
                        Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" _
                        Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" _
                        Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
                        Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" _
                        Or UCase(Trim(compcode)) = "SRRA7" Then
                        Sqlstr = Sqlstr & " and RecDate>'22/Aug/2019' "
                    End If
                    ' Only rows on the cash customer are kept, with isnull so that a null code
                    ' matches a CashCode of 0.
                    Sqlstr = Sqlstr & Project & StrCashCounter & "  and isnull(D.CusCode,0)=" & CashCode
                    Sqlstr = Sqlstr & " group by CashCounterCode,Flag having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  " _
                                     & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                     & "CashCounterCode," _
                                     & "999 Rno," _
                                     & "999 Sno," _
                                     & "0 Rno1," _
                                     & "Null ProductName," _
                                     & "Null SHName," _
                                     & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=d.CusCode) BillDates," _
                                     & "Null SalBillNo," _
                                     & "Null Metal," _
                                     & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                     & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                     & "Null CGST," _
                                     & "Null SGST," _
                                     & "Null Tax," _
                                     & "Null Total," _
                                     & "Null Cash," _
                                     & "Null Card," _
                                     & "Null Cheque," _
                                     & "Null Chit," _
                                     & "Null Purchase," _
                                     & "Null Credit," _
                                     & "Null ToBe," _
                                     & "MAX(RecDate) RDate," _
                                     & "Null De," _
                                     & "Null BillNo," _
                                     & "Null YearControl," _
                                     & "Null Branch," _
                                     & "Null RefNo," _
                                     & "Null RecIssNo," _
                                     & "Null TCusCode," _
                                     & "Null CusName "
                    Sqlstr = Sqlstr & " from " & OrdDBName & "LoanTran D  WITH (NOLOCK) "
                    ' Period issues on customers other than the cash and savings codes.
                    Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    ' Loan rows are split like savings: other customers by name, the cash code
                    ' with Rno 1999, and the savings code as CHIT CLOSING.
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and isnull(D.CusCode,0) not in(" & CashCode & "," & SavCode & ")"
                    Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    'income
                    Sqlstr = Sqlstr & " select  " _
                                 & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                 & "CashCounterCode," _
                                 & "1999 Rno," _
                                 & "999 Sno," _
                                 & "0 Rno1," _
                                 & "Null ProductName," _
                                 & "Null SHName," _
                                 & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=d.CusCode) BillDates," _
                                 & "Null SalBillNo," _
                                 & "Null Metal," _
                                 & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                 & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                 & "Null CGST," _
                                 & "Null SGST," _
                                 & "Null Tax," _
                                 & "Null Total," _
                                 & "Null Cash," _
                                 & "Null Card," _
                                 & "Null Cheque," _
                                 & "Null Chit," _
                                 & "Null Purchase," _
                                 & "Null Credit," _
                                 & "Null ToBe," _
                                 & "MAX(RecDate) RDate," _
                                 & "Null De," _
                                 & "Null BillNo," _
                                 & "Null YearControl," _
                                 & "Null Branch," _
                                 & "Null RefNo," _
                                 & "Null RecIssNo," _
                                 & "Null TCusCode," _
                                 & "Null CusName "
                    Sqlstr = Sqlstr & " from " & OrdDBName & "LoanTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    ' Cash-code loan issues get Rno 1999, so they enter BALANCE CASH and TOTAL
                    ' CASH together with the savings cash rows.
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and isnull(D.CusCode,0)=" & CashCode
                    Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    'CHIT CLOSING
                    Sqlstr = Sqlstr & " select  " _
                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                         & "CashCounterCode," _
                         & "999 Rno," _
                         & "999 Sno," _
                         & "0 Rno1," _
                         & "Null ProductName," _
                         & "Null SHName," _
                         & "'CHIT CLOSING' BillDates," _
                         & "Null SalBillNo," _
                         & "Null Metal," _
                         & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                         & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                         & "Null CGST," _
                         & "Null SGST," _
                         & "Null Tax," _
                         & "Null Total," _
                         & "Null Cash," _
                         & "Null Card," _
                         & "Null Cheque," _
                         & "Null Chit," _
                         & "Null Purchase," _
                         & "Null Credit," _
                         & "Null ToBe," _
                         & "MAX(RecDate) RDate," _
                         & "Null De," _
                         & "Null BillNo," _
                         & "Null YearControl," _
                         & "Null Branch," _
                         & "Null RefNo," _
                         & "Null RecIssNo," _
                         & "Null TCusCode," _
                         & "Null CusName "
                    Sqlstr = Sqlstr & " from " & OrdDBName & "LoanTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    ' Savings-code loan issues are labelled CHIT CLOSING as well. In the read-back
                    ' they merge with the savings CHIT CLOSING line of the same counter, because
                    ' the two share Rno, Sno, Rno1 and BillDates.
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and isnull(D.CusCode,0)=" & SavCode
                    Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    '---------------------------
                    Sqlstr = Sqlstr & " select  " _
                                 & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                 & "CashCounterCode," _
                                 & "999 Rno," _
                                 & "999 Sno," _
                                 & "0 Rno1," _
                                 & "Null ProductName," _
                                 & "Null SHName," _
                                 & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=d.CusCode) BillDates," _
                                 & "Null SalBillNo," _
                                 & "Null Metal," _
                                 & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                 & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                 & "Null CGST," _
                                 & "Null SGST," _
                                 & "Null Tax," _
                                 & "Null Total," _
                                 & "Null Cash," _
                                 & "Null Card," _
                                 & "Null Cheque," _
                                 & "Null Chit," _
                                 & "Null Purchase," _
                                 & "Null Credit," _
                                 & "Null ToBe," _
                                 & "MAX(RecDate) RDate," _
                                 & "Null De," _
                                 & "Null BillNo," _
                                 & "Null YearControl," _
                                 & "Null Branch," _
                                 & "Null RefNo," _
                                 & "Null RecIssNo," _
                                 & "Null TCusCode," _
                                 & "Null CusName "
                    Sqlstr = Sqlstr & "  from " & OrdDBName & "LoanTran D  WITH (NOLOCK) "
                    ' Period receipts on loans, starting with customers other than the two special
                    ' codes.
                    Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    ' One receipt line per counter and customer, labelled with the customer name.
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and isnull(D.CusCode,0) not in(" & CashCode & "," & SavCode & ")"

                    Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    'Others
                    Sqlstr = Sqlstr & " select  " _
                                      & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                      & "CashCounterCode," _
                                      & "1999 Rno," _
                                      & "999 Sno," _
                                      & "0 Rno1," _
                                      & "Null ProductName," _
                                      & "Null SHName," _
                                      & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=d.CusCode) BillDates," _
                                      & "Null SalBillNo," _
                                      & "Null Metal," _
                                      & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                      & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                      & "Null CGST," _
                                      & "Null SGST," _
                                      & "Null Tax," _
                                      & "Null Total," _
                                      & "Null Cash," _
                                      & "Null Card," _
                                      & "Null Cheque," _
                                      & "Null Chit," _
                                      & "Null Purchase," _
                                      & "Null Credit," _
                                      & "Null ToBe," _
                                      & "MAX(RecDate) RDate," _
                                      & "Null De," _
                                      & "Null BillNo," _
                                      & "Null YearControl," _
                                      & "Null Branch," _
                                      & "Null RefNo," _
                                      & "Null RecIssNo," _
                                      & "Null TCusCode," _
                                      & "Null CusName "
                    Sqlstr = Sqlstr & "  from " & OrdDBName & "LoanTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    ' Cash-code loan receipts, with Rno 1999 like the savings cash receipts.
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and isnull(D.CusCode,0)=" & CashCode
                    Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  " _
                                      & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                      & "CashCounterCode," _
                                      & "999 Rno," _
                                      & "999 Sno," _
                                      & "0 Rno1," _
                                      & "Null ProductName," _
                                      & "Null SHName," _
                                      & "'CHIT COLLECTION' BillDates," _
                                      & "Null SalBillNo," _
                                      & "Null Metal," _
                                      & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)<0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end)*-1 Weight," _
                                      & "(case when isnull(SUM(case when RecIss='I' then Amount else -Amount end),0)>0 then isnull(SUM(case when RecIss='I' then Amount else -Amount end),0) end) Amount," _
                                      & "Null CGST," _
                                      & "Null SGST," _
                                      & "Null Tax," _
                                      & "Null Total," _
                                      & "Null Cash," _
                                      & "Null Card," _
                                      & "Null Cheque," _
                                      & "Null Chit," _
                                      & "Null Purchase," _
                                      & "Null Credit," _
                                      & "Null ToBe," _
                                      & "MAX(RecDate) RDate," _
                                      & "Null De," _
                                      & "Null BillNo," _
                                      & "Null YearControl," _
                                      & "Null Branch," _
                                      & "Null RefNo," _
                                      & "Null RecIssNo," _
                                      & "Null TCusCode," _
                                      & "Null CusName "
                    Sqlstr = Sqlstr & "  from " & OrdDBName & "LoanTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    ' Savings-code loan receipts merge in the read-back with the savings CHIT
                    ' COLLECTION line of the same counter, for the same reason as the closing
                    ' lines.
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and isnull(D.CusCode,0)=" & SavCode
                    Sqlstr = Sqlstr & " group by CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                End If
                '--------------Opening----
                If ChkOpening.Checked = True Then
                    ' The joiner is added only when text exists. At this point the detail branches
                    ' above have always added text, so the opening rows join the same statement.
                    If Not Trim(Sqlstr) = "" Then Sqlstr = Sqlstr & " union all "
                    ' Opening rows fix Weight at 0 and put the signed net in Amount, unlike the
                    ' period rows, which split the net between the two columns. An opening net of
                    ' -300 therefore stays as Amount -300.
                    Sqlstr = Sqlstr & " select  " _
                             & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                             & "cashcountercode,1.1333 Rno,1.1333 Sno,0 Rno1,Null ProductName,Null SHName,'Opening' BillDates,Null SalBillNo,Null Metal,0 Weight," _
                             & "SUM(Case when RecIss='I' then Amount Else -Amount end) Amount," _
                             & "Null CGST,Null SGST,Null Tax,Null Total,Null Cash,Null Card,Null Cheque,Null Chit,Null Purchase,Null Credit,Null ToBe," _
                             & "MAX(RDate) RDate," _
                             & "Null De,Null BillNo,Null YearControl,Null Branch,Null RefNo,Null RecIssNo,Null TCusCode,Null CusName " _
                             & "from " & DBname(I) & "collection D "
                    ' Opening rows come only from flag 'C' entries dated before the from date.
                    ' Entries on the from date itself belong to the period. These rows carry Rno
                    ' and Sno 1.1333, which the read-back queries use to pick them out.
                    Sqlstr = Sqlstr & " where ISNULL(de,'')<>'Y' and flag='C' "
                    ' The comparison is strict. With a from date on the 1st, the opening takes
                    ' entries up to the last day before it.
                    Sqlstr = Sqlstr & " and Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'"
                    Sqlstr = Sqlstr & Project & StrCashCounter
                    ' Grouping by RDate gives one opening row per counter per day. The read-back
                    ' queries add these up.
                    Sqlstr = Sqlstr & " group by cashcountercode,RDate"
                    Sqlstr = Sqlstr & " union all"
                    Sqlstr = Sqlstr & " select  " _
                             & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                             & "cashcountercode,1.1333 Rno,1.1333 Sno,0 Rno1,Null ProductName,Null SHName,'Opening' BillDates,Null SalBillNo,Null Metal,0 Weight," _
                             & "SUM(Case when RecIss='I' then Amount Else -Amount end) Amount," _
                             & "Null CGST,Null SGST,Null Tax,Null Total,Null Cash,Null Card,Null Cheque,Null Chit,Null Purchase,Null Credit,Null ToBe," _
                             & "MAX(RDate) RDate," _
                             & "Null De,Null BillNo,Null YearControl,Null Branch,Null RefNo,Null RecIssNo,Null TCusCode,Null CusName " _
                             & "from " & DBname(I) & "DPurchase D "
                    ' Purchase openings apply the same flag 'C' and AdjFlag tests as the purchase
                    ' period rows, and the same date cut as the Collection openings.
                    Sqlstr = Sqlstr & " where ISNULL(de,'')<>'Y' and flag='C'  and isnull(D.AdjFlag,'')<>'A' "
                    Sqlstr = Sqlstr & " and Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'"
                    Sqlstr = Sqlstr & Project & StrCashCounter
                    Sqlstr = Sqlstr & " group by cashcountercode,RDate"
                    Sqlstr = Sqlstr & " union all"
                    ' The receiving counter of a transfer is output as cashcountercode, so the
                    ' amount counts toward the counter it was sent to.
                    Sqlstr = Sqlstr & " select  " _
                             & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCodeTo) CounterName," _
                             & "CashCounterCodeTo cashcountercode,1.1333 Rno,1.1333 Sno,0 Rno1,Null ProductName,Null SHName,'Opening' BillDates,Null SalBillNo,Null Metal,0 Weight," _
                             & "SUM(Case when RecIss='I' then Amount Else -Amount end) Amount," _
                             & "Null CGST,Null SGST,Null Tax,Null Total,Null Cash,Null Card,Null Cheque,Null Chit,Null Purchase,Null Credit,Null ToBe," _
                             & "MAX(RDate) RDate," _
                             & "Null De,Null BillNo,Null YearControl,Null Branch,Null RefNo,Null RecIssNo,Null TCusCode,Null CusName " _
                             & "from " & DBname(I) & "CollTran D "
                    ' Rows without a receiving counter are skipped, so such a CollTran entry only
                    ' affects the sending side in the next select.
                    Sqlstr = Sqlstr & " where isnull(CashCounterCodeTo,'') <>''  and ISNULL(de,'')<>'Y' and flag='C' "
                    Sqlstr = Sqlstr & " and Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'"
                    ' Project still limits rows by branch and project on D, which is the transfer
                    ' row itself, not either counter.
                    Sqlstr = Sqlstr & Project
                    ' StrCashCounter filters D.CashCounterCode, so it is not appended here. The
                    ' chosen counter is matched on cashcountercodeto instead.
                    If Not Trim(CboCashCounter.Text) = "" Then
                        Sqlstr = Sqlstr & " and cashcountercodeto=(Select top 1 CashCounterCode from " & MAINDB & ".Dbo.CashCounter where CashcounterName='" & Replace(Trim(CboCashCounter.Text), "'", "''") & "')  "
                    End If
                    ' Grouping by the receiving counter and day gives one opening row per
                    ' receiving counter per day.
                    Sqlstr = Sqlstr & " group by CashCounterCodeTo,RDate"
                    Sqlstr = Sqlstr & " union all"
                    ' The sending side nets R minus I, the reverse of the receiving side. A
                    ' transfer of 500 booked with RecIss 'I' adds 500 to the receiving counter's
                    ' opening and takes 500 from the sending counter's.
                    Sqlstr = Sqlstr & " select  " _
                             & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                             & "cashcountercode,1.1333 Rno,1.1333 Sno,0 Rno1,Null ProductName,Null SHName,'Opening' BillDates,Null SalBillNo,Null Metal,0 Weight," _
                             & "SUM(Case when RecIss='R' then Amount Else -Amount end) Amount," _
                             & "Null CGST,Null SGST,Null Tax,Null Total,Null Cash,Null Card,Null Cheque,Null Chit,Null Purchase,Null Credit,Null ToBe," _
                             & "MAX(RDate) RDate," _
                             & "Null De,Null BillNo,Null YearControl,Null Branch,Null RefNo,Null RecIssNo,Null TCusCode,Null CusName " _
                             & "from " & DBname(I) & "CollTran D "
                    ' This is the sending side of the same transfers, netted R minus I, so it
                    ' mirrors the receiving side above.
                    Sqlstr = Sqlstr & " where isnull(CashCounterCode,'') <>''  and ISNULL(de,'')<>'Y' and flag='C' "
                    Sqlstr = Sqlstr & " and Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'"
                    Sqlstr = Sqlstr & Project
                    If Not Trim(CboCashCounter.Text) = "" Then
                        Sqlstr = Sqlstr & " and cashcountercode=(Select top 1 CashCounterCode from " & MAINDB & ".Dbo.CashCounter where CashcounterName='" & Replace(Trim(CboCashCounter.Text), "'", "''") & "')  "
                    End If
                    Sqlstr = Sqlstr & " group by cashcountercode,RDate"
                    Sqlstr = Sqlstr & " Union All "
                    ' Savings openings read SavTran on the cash customer only, with the same
                    ' company cutoffs as the period branches.
                    Sqlstr = Sqlstr & " select  " _
                             & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                             & "cashcountercode,1.1333 Rno,1.1333 Sno,0 Rno1,Null ProductName,Null SHName,'Opening' BillDates,Null SalBillNo,Null Metal,0 Weight," _
                             & "SUM(Case when RecIss='I' then Amount Else -Amount end) Amount," _
                             & "Null CGST,Null SGST,Null Tax,Null Total,Null Cash,Null Card,Null Cheque,Null Chit,Null Purchase,Null Credit,Null ToBe," _
                             & "MAX(RecDate) RDate," _
                             & "Null De,Null BillNo,Null YearControl,Null Branch,Null RefNo,Null RecIssNo,Null TCusCode,Null CusName "
                    Sqlstr = Sqlstr & " from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                    ' Savings rows on the cash customer dated before the from date become the
                    ' savings part of the opening balance.
                    Sqlstr = Sqlstr & " and Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                        Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        ' For the listed company codes, savings history up to a fixed cutoff is
                        ' excluded, so their opening balance counts only later entries.
                        Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                    ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
                        Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" _
                        Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRA4" _
                        Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" _
                        Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" _
                        Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
                        Sqlstr = Sqlstr & " and RecDate>'22/Aug/2019' "
                    ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" _
                        Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" _
                        Or UCase(Trim(compcode)) = "SRRE0" Then
                        Sqlstr = Sqlstr & " and RecDate>'19/Oct/2020' "
                    End If
                    ' d.cuscode is compared without isnull, so rows with a null customer code are
                    ' left out of the opening even when CashCode is 0.
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    ' Grouping by counter alone gives one savings opening row per counter, unlike
                    ' the Collection openings, which are split by day.
                    Sqlstr = Sqlstr & " group by CashCounterCode "
                    Sqlstr = Sqlstr & " Union All "
                    ' This SavTranL opening select has the same column order as the SavTran one
                    ' above, which the union needs.
                    Sqlstr = Sqlstr & " select  " _
                             & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                             & "cashcountercode,1.1333 Rno,1.1333 Sno,0 Rno1,Null ProductName,Null SHName,'Opening' BillDates,Null SalBillNo,Null Metal,0 Weight," _
                             & "SUM(Case when RecIss='I' then Amount Else -Amount end) Amount," _
                             & "Null CGST,Null SGST,Null Tax,Null Total,Null Cash,Null Card,Null Cheque,Null Chit,Null Purchase,Null Credit,Null ToBe," _
                             & "MAX(RecDate) RDate," _
                             & "Null De,Null BillNo,Null YearControl,Null Branch,Null RefNo,Null RecIssNo,Null TCusCode,Null CusName "
                    Sqlstr = Sqlstr & " from " & DBname(I) & "SavTranL D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                    Sqlstr = Sqlstr & " and 1=2 "
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                        Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                    ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
                        Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" _
                        Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRA4" _
                        Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" _
                        Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" _
                        Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
                        Sqlstr = Sqlstr & " and RecDate>'22/Aug/2019' "
                    ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" _
                        Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" _
                        Or UCase(Trim(compcode)) = "SRRE0" Then
                        Sqlstr = Sqlstr & " and RecDate>'19/Oct/2020' "
                    End If
                    Sqlstr = Sqlstr & " " & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    ' One row per counter, the same grouping as the SavTran opening.
                    Sqlstr = Sqlstr & " group by CashCounterCode "
                    Sqlstr = Sqlstr & " Union All "
                    ' This select and the next read period savings rows under the opening labels.
                    ' Both carry 1=2 and return nothing, but they keep the opening column list.
                    Sqlstr = Sqlstr & " select  " _
                             & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                             & "cashcountercode,1.1333 Rno,1.1333 Sno,0 Rno1,Null ProductName,Null SHName,'Opening' BillDates,Null SalBillNo,Null Metal,0 Weight," _
                             & "SUM(Case when RecIss='I' then Amount Else -Amount end) Amount," _
                             & "Null CGST,Null SGST,Null Tax,Null Total,Null Cash,Null Card,Null Cheque,Null Chit,Null Purchase,Null Credit,Null ToBe," _
                             & "MAX(RecDate) RDate," _
                             & "Null De,Null BillNo,Null YearControl,Null Branch,Null RefNo,Null RecIssNo,Null TCusCode,Null CusName "
                    Sqlstr = Sqlstr & " from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    Sqlstr = Sqlstr & " and 1=2 "
                    Sqlstr = Sqlstr & " Group By RecDate,CashCounterCode "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  " _
                             & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                             & "cashcountercode,1.1333 Rno,1.1333 Sno,0 Rno1,Null ProductName,Null SHName,'Opening' BillDates,Null SalBillNo,Null Metal,0 Weight," _
                             & "SUM(Case when RecIss='I' then Amount Else -Amount end) Amount," _
                             & "Null CGST,Null SGST,Null Tax,Null Total,Null Cash,Null Card,Null Cheque,Null Chit,Null Purchase,Null Credit,Null ToBe," _
                             & "MAX(RecDate) RDate," _
                             & "Null De,Null BillNo,Null YearControl,Null Branch,Null RefNo,Null RecIssNo,Null TCusCode,Null CusName "
                    Sqlstr = Sqlstr & "  from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode & " "
                    Sqlstr = Sqlstr & " and 1=2 "
                    Sqlstr = Sqlstr & " Group By RecDate,CashCounterCode "
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                        Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        Sqlstr = Sqlstr & " Union All "
                        Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                         & "CashCounterCode," _
                                         & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                        Sqlstr = Sqlstr & " from " & DBname(I) & "LoanTran D  WITH (NOLOCK) "
                        Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                        If ChkOpening.Checked = True Then
                            Sqlstr = Sqlstr & " and Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
                        Else
                            Sqlstr = Sqlstr & " and 1=2 "
                        End If
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                            Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                        End If
                        Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                        Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                        Sqlstr = Sqlstr & " Union All "
                        Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                         & "CashCounterCode," _
                                         & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                        Sqlstr = Sqlstr & " from " & DBname(I) & "LoanTranL D  WITH (NOLOCK) "
                        Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                        Sqlstr = Sqlstr & " and 1=2 "
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                            Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                        End If
                        Sqlstr = Sqlstr & " " & Project & StrCashCounter & " and d.cuscode=" & CashCode
                        Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                        Sqlstr = Sqlstr & " Union All "
                        Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                         & "CashCounterCode," _
                                         & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                        Sqlstr = Sqlstr & " from " & DBname(I) & "LoanTran D  WITH (NOLOCK) "
                        Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                        Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                        Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                        Sqlstr = Sqlstr & " Union All "
                        Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                         & "CashCounterCode," _
                                         & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                        Sqlstr = Sqlstr & " from " & DBname(I) & "LoanTran D  WITH (NOLOCK) "
                        Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                        Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                        Sqlstr = Sqlstr & " Group By RecDate,RecIss,LoanNo,TCusCode,Installment "
                        Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    End If
                    If UCase(Trim(compcode)) = "SRRG0" _
                 Or UCase(Trim(compcode)) = "NNNNN" _
                 Or UCase(Trim(compcode)) = "SRRQ0" _
                 Or UCase(Trim(compcode)) = "AEJ12" Then
                        ReDbName = ""
                        If UCase(Trim(compcode)) = "SRR69" Then
                            ReDbName = "SRRAX" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2)) & ".Dbo."
                        ElseIf UCase(Trim(compcode)) = "SRR87" Then
                            ReDbName = "SRRAY" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2)) & ".Dbo."
                        Else
                            ReDbName = DBname(I)
                        End If
                        Sqlstr = Sqlstr & " Union All "
                        Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                        & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                        & "CashCounterCode," _
                                        & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                        Sqlstr = Sqlstr & " from " & ReDbName & "LoanTran D  WITH (NOLOCK) "
                        Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                        If ChkOpening.Checked = True Then
                            Sqlstr = Sqlstr & " and Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
                        Else
                            Sqlstr = Sqlstr & " and 1=2 "
                        End If
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                            Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                        End If
                        Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                        Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                        Sqlstr = Sqlstr & " Union All "
                        Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                         & "CashCounterCode," _
                                         & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                        Sqlstr = Sqlstr & " from " & ReDbName & "LoanTranL D  WITH (NOLOCK) "
                        Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                        Sqlstr = Sqlstr & " and 1=2 "
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                          Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                        End If
                        Sqlstr = Sqlstr & " " & Project & StrCashCounter & " and d.cuscode=" & CashCode
                        Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                        Sqlstr = Sqlstr & " Union All "
                        Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                         & "CashCounterCode," _
                                         & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                        Sqlstr = Sqlstr & " from " & ReDbName & "LoanTran D  WITH (NOLOCK) "
                        Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                        Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                        Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                        Sqlstr = Sqlstr & " Union All "
                        Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                         & "CashCounterCode," _
                                         & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                        Sqlstr = Sqlstr & " from " & ReDbName & "LoanTran D  WITH (NOLOCK) "
                        Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                        Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode & " "
                        Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    End If
                End If

            Else
                ' On pass 1 the estimate selects are joined to the pass 0 statement rather than
                ' starting a new one.
                If Not Trim(Sqlstr) = "" Then Sqlstr = Sqlstr & " union all "
                ' The summary build keeps five columns: BillType, RDate, CounterName,
                ' CashCounterCode and Amount. Every later summary branch lists them in that order,
                ' and only this first one carries INTO on pass 0. BillType falls back to BType,
                ' and then to '' when both are null.
                Sqlstr = Sqlstr _
                         & " select isnull(D.BillType,isnull(BType,'')) BillType,RDate," _
                        & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                        & "cashcountercode," _
                        & "SUM(Case when RecIss='I' then Amount Else -Amount end) Amount " _
                        & IIf(I = 0, " into " & RepTranDB & ".Dbo.SKSavDays" & Trim(Node_ID) & " ", "") & " from " & DBname(I) & "collection D "
                Sqlstr = Sqlstr & " where ISNULL(de,'')<>'Y' and flag='C' "
                ' With opening balances on, everything up to the to date is read, and the final
                ' query splits it on the from date. With them off, only the period is read and the
                ' Opening column stays 0. For example, with a range of the 1st to the 10th, an
                ' entry from the previous month lands in Opening and one from the 5th lands in
                ' Credit or Debit.
                If ChkOpening.Checked = True Then
                    ' The date test is inclusive of the to date, so the whole range up to and
                    ' including it is read.
                    Sqlstr = Sqlstr & " and Rdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                Else
                    Sqlstr = Sqlstr & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                End If
                Sqlstr = Sqlstr & Project & StrCashCounter
                ' Each row nets one bill type on one counter on one day. The read-back can then
                ' place it in Opening or in the period by its own RDate.
                Sqlstr = Sqlstr & " group by isnull(D.BillType,isnull(BType,'')),cashcountercode,RDate"
                Sqlstr = Sqlstr & " union all"
                Sqlstr = Sqlstr _
                        & " select isnull(D.BillType,isnull(BType,'')) BillType,RDate," _
                        & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                        & "cashcountercode," _
                        & "SUM(Case when RecIss='I' then Amount Else -Amount end) Amount from " & DBname(I) & "DPurchase D"
                ' Like the detail path, the summary path leaves out purchases with AdjFlag 'A'.
                ' Unlike it, the summary reads only flag 'C' entries from Collection and
                ' DPurchase.
                Sqlstr = Sqlstr & " where ISNULL(de,'')<>'Y' and flag='C' " & " and isnull(D.AdjFlag,'')<>'A' "
                If ChkOpening.Checked = True Then
                    ' Purchases follow the same ChkOpening switch as Collection, so the two always
                    ' cover the same dates.
                    Sqlstr = Sqlstr & " and Rdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                Else
                    Sqlstr = Sqlstr & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                End If
                Sqlstr = Sqlstr & Project & StrCashCounter
                Sqlstr = Sqlstr & " group by isnull(D.BillType,isnull(BType,'')),cashcountercode,RDate"
                Sqlstr = Sqlstr & " union all"
                ' The receiving side of a transfer is listed under CashCounterCodeTo. The stored
                ' column takes its name from the first select of the union, so it is read back as
                ' CashCounterCode.
                Sqlstr = Sqlstr _
                        & " select isnull(D.BillType,isnull(BType,'')) BillType,RDate," _
                        & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCodeTo) CounterName," _
                        & "CashCounterCodeTo," _
                        & "SUM(Case when RecIss='I' then Amount Else -Amount end) Amount from " & DBname(I) & "CollTran D"
                Sqlstr = Sqlstr & " where isnull(CashCounterCodeTo,'') <>''  and ISNULL(de,'')<>'Y' and flag='C' "
                If ChkOpening.Checked = True Then
                    Sqlstr = Sqlstr & " and Rdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                Else
                    Sqlstr = Sqlstr & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                End If
                ' Only the branch filter is appended here, because StrCashCounter names the other
                ' counter column.
                Sqlstr = Sqlstr & Project
                '-------------branch---------------------
                If Not Trim(CboCashCounter.Text) = "" Then
                    ' The chosen counter is matched as the receiving one, the same lookup by name
                    ' with top 1 as the main counter filter.
                    Sqlstr = Sqlstr & " and cashcountercodeto=(Select top 1 CashCounterCode from " & MAINDB & ".Dbo.CashCounter where CashcounterName='" & Replace(Trim(CboCashCounter.Text), "'", "''") & "')  "
                End If
                '----------End----------------------------
                Sqlstr = Sqlstr & " group by isnull(D.BillType,isnull(BType,'')) ,CashCounterCodeTo,RDate"
                Sqlstr = Sqlstr & " union all"
                ' The sending side nets R minus I. A transfer therefore moves its amount from one
                ' counter to the other, and when both counters are in the report the two rows
                ' cancel in the column total.
                Sqlstr = Sqlstr _
                         & " select isnull(D.BillType,isnull(BType,'')) BillType,RDate," _
                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                         & "CashCounterCode," _
                         & "SUM(Case when RecIss='R' then Amount Else -Amount end) Amount from " & DBname(I) & "CollTran D"
                Sqlstr = Sqlstr & " where isnull(CashCounterCode,'') <>''  and ISNULL(de,'')<>'Y' and flag='C' "
                If ChkOpening.Checked = True Then
                    Sqlstr = Sqlstr & " and Rdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                Else
                    Sqlstr = Sqlstr & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                End If
                Sqlstr = Sqlstr & Project
                '-------------branch---------------------
                If Not Trim(CboCashCounter.Text) = "" Then
                    ' Here the chosen counter is matched as the sending one.
                    Sqlstr = Sqlstr & " and cashcountercode=(Select top 1 CashCounterCode from " & MAINDB & ".Dbo.CashCounter where CashcounterName='" & Replace(Trim(CboCashCounter.Text), "'", "''") & "')  "
                End If
                '----------End--------------------------
                Sqlstr = Sqlstr & " group by isnull(D.BillType,isnull(BType,'')) ,cashcountercode,RDate"
                '--------------------------
                Sqlstr = Sqlstr & " Union All "
                ' Savings rows on the cash customer before the from date collapse to one row per
                ' counter. Max(RecDate) falls before the from date, so the final query counts the
                ' whole row as Opening.
                Sqlstr = Sqlstr & " select  Null BillType,Max(RecDate) Rdate," _
                        & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                        & "CashCounterCode," _
                        & "sum(case when RecIss='I' then Amount else -Amount end) Amount"
                Sqlstr = Sqlstr & " from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                If ChkOpening.Checked = True Then
                    Sqlstr = Sqlstr & " and Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
                Else
                    ' With opening balances off, this select returns nothing, because all of its
                    ' rows lie before the period.
                    Sqlstr = Sqlstr & " and 1=2 "
                End If
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
               Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
                    Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" _
                    Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRA4" _
                    Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" _
                    Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" _
                    Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
                    Sqlstr = Sqlstr & " and RecDate>'22/Aug/2019' "
                ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" _
                    Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" _
                    Or UCase(Trim(compcode)) = "SRRE0" Then
                    Sqlstr = Sqlstr & " and RecDate>'19/Oct/2020' "
                End If
                ' The opening is limited to the cash customer, compared without isnull.
                Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                ' One row per counter. With no savings history before the from date, the counter
                ' gets no row here rather than a zero row.
                Sqlstr = Sqlstr & " group by CashCounterCode "
                Sqlstr = Sqlstr & " Union All "
                Sqlstr = Sqlstr & " select  Null BillType,Max(RecDate) Rdate," _
                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                         & "CashCounterCode," _
                         & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                ' SavTranL opening rows have the same five columns as the SavTran ones. With 1=2
                ' they add nothing.
                Sqlstr = Sqlstr & " from " & DBname(I) & "SavTranL D  WITH (NOLOCK) "
                Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                Sqlstr = Sqlstr & " and 1=2 "
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
              Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
                    Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" _
                    Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRA4" _
                    Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" _
                    Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" _
                    Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
                    Sqlstr = Sqlstr & " and RecDate>'22/Aug/2019' "
                ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" _
                    Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" _
                    Or UCase(Trim(compcode)) = "SRRE0" Then
                    Sqlstr = Sqlstr & " and RecDate>'19/Oct/2020' "
                End If
                Sqlstr = Sqlstr & " " & Project & StrCashCounter & " and d.cuscode=" & CashCode
                Sqlstr = Sqlstr & " group by CashCounterCode "
                Sqlstr = Sqlstr & " Union All "
                ' Chit issues on the cash customer within the period, one row per counter and day.
                ' They net positive and land in Credit.
                Sqlstr = Sqlstr & " select  'CHIT' BillType,Recdate Rdate," _
                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                         & "CashCounterCode," _
                         & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                Sqlstr = Sqlstr & " from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                ' Only issues are read here, so each day's sum is positive.
                Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                ' Rows are grouped by day and counter. The date test keeps them inside the range,
                ' so the read-back counts them in Credit or Debit and not in Opening.
                Sqlstr = Sqlstr & " Group By RecDate,CashCounterCode "
                Sqlstr = Sqlstr & " Union All "
                Sqlstr = Sqlstr & " select  'CHIT' BillType,Recdate Rdate," _
                         & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                         & "CashCounterCode," _
                         & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                Sqlstr = Sqlstr & "  from " & DBname(I) & "SavTran D  WITH (NOLOCK) "
                ' Receipts on the cash customer net negative, so each day's receipts land in
                ' Debit. 300 received on one day adds 300 to that counter's Debit.
                Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                Sqlstr = Sqlstr & " Group By RecDate,CashCounterCode "
                ' PAWN BROKING rows are added for these four company codes only, in the same
                ' five-column shape.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                    Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                     & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                     & "CashCounterCode," _
                                     & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                    Sqlstr = Sqlstr & " from " & DBname(I) & "LoanTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                    ' The opening part of the loan rows follows ChkOpening, as the savings opening
                    ' above does.
                    If ChkOpening.Checked = True Then
                        Sqlstr = Sqlstr & " and Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
                    Else
                        Sqlstr = Sqlstr & " and 1=2 "
                    End If
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                        Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                    End If
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                     & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                     & "CashCounterCode," _
                                     & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                    Sqlstr = Sqlstr & " from " & DBname(I) & "LoanTranL D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                    Sqlstr = Sqlstr & " and 1=2 "
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                     Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                    End If
                    Sqlstr = Sqlstr & " " & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                     & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                     & "CashCounterCode," _
                                     & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                    Sqlstr = Sqlstr & " from " & DBname(I) & "LoanTran D  WITH (NOLOCK) "
                    ' Period loan issues on the cash code, one row per day and counter.
                    Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                     & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                     & "CashCounterCode," _
                                     & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                    Sqlstr = Sqlstr & " from " & DBname(I) & "LoanTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    Sqlstr = Sqlstr & " Group By RecDate,RecIss,LoanNo,TCusCode,Installment "
                    Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                End If
                If UCase(Trim(compcode)) = "SRRG0" _
             Or UCase(Trim(compcode)) = "NNNNN" _
             Or UCase(Trim(compcode)) = "SRRQ0" _
             Or UCase(Trim(compcode)) = "AEJ12" Then
                    ReAgDbName = ""
                    If UCase(Trim(compcode)) = "SRR69" Then
                        ReAgDbName = "SRRAX" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2)) & ".Dbo."
                    ElseIf UCase(Trim(compcode)) = "SRR87" Then
                        ReAgDbName = "SRRAY" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2)) & ".Dbo."
                    Else
                        ReAgDbName = DBname(I)
                    End If
                    ' These loan branches repeat the four-code PAWN BROKING branches above in the
                    ' same five-column shape, but read their tables under ReAgDbName.
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                    & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                    & "CashCounterCode," _
                                    & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                    Sqlstr = Sqlstr & " from " & ReAgDbName & "LoanTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                    If ChkOpening.Checked = True Then
                        Sqlstr = Sqlstr & " and Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
                    Else
                        Sqlstr = Sqlstr & " and 1=2 "
                    End If
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                        Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then

                        Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                    End If
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                     & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                     & "CashCounterCode," _
                                     & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                    Sqlstr = Sqlstr & " from " & ReAgDbName & "LoanTranL D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where isnull(d.de,'')<>'Y' "
                    Sqlstr = Sqlstr & " and 1=2 "
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" _
                      Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        Sqlstr = Sqlstr & " and RecDate>'09/Oct/2017' "
                    End If
                    Sqlstr = Sqlstr & " " & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                     & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                     & "CashCounterCode," _
                                     & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                    Sqlstr = Sqlstr & " from " & ReAgDbName & "LoanTran D  WITH (NOLOCK) "
                    ' Rows are grouped by day, so each one lands in Credit or Debit by its own
                    ' date.
                    Sqlstr = Sqlstr & " where RecIss='I' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode
                    Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                    Sqlstr = Sqlstr & " Union All "
                    Sqlstr = Sqlstr & " select  'PAWN BROKING' BillType,Recdate Rdate," _
                                     & "(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName," _
                                     & "CashCounterCode," _
                                     & "sum(case when RecIss='I' then Amount else -Amount end) Amount "
                    Sqlstr = Sqlstr & " from " & ReAgDbName & "LoanTran D  WITH (NOLOCK) "
                    Sqlstr = Sqlstr & " where RecIss='R' and isnull(d.de,'')<>'Y' and Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    Sqlstr = Sqlstr & Project & StrCashCounter & " and d.cuscode=" & CashCode & " "
                    Sqlstr = Sqlstr & " group by RecDate,CashCounterCode,CusCode having ISNULL(SUM(case when RecIss='R' then Amount else -Amount end),0)<>0 "
                End If
            End If
        Next
        ' The detail read-back is picked by the same check box that chose the detail build, so its
        ' column names exist in the table.
        If ChkSummary.Checked = False Then
            ' Ordering the SELECT INTO does not fix the order of rows stored in the table. The
            ' read-back queries sort again on their own.
            Sqlstr = Sqlstr & " order by Sno,Metal,Rno,RDate,RecIssNo,Rno1"
            ' SELECT INTO fails when its target table already exists, so the scratch table is
            ' cleared before the build. The table name carries Node_ID, so runs with different
            ' Node_ID values keep separate tables.
            SKCLEAR("SKSavDays" & Node_ID, RepTranCon)
            ' SKCREATE runs on TranCon, but the INTO target is qualified with RepTranDB. The table
            ' therefore lands in the database that RepTranCon reads afterwards. If the build
            ' fails, the message shows and the grid keeps its previous content.
            If Not SKCREATE(Sqlstr, TranCon) Then
                ' Only a generic message is shown. The statement text is not displayed.
                Call MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
                ' Exit Sub here leaves MsfReport as it was, because the grid is cleared only
                ' further down.
                Exit Sub
            End If
            ' ChkCashCounterSummary picks between the merged view and the per-counter view. Both
            ' read the table that the detail build has just made.
            If ChkCashCounterSummary.Checked = False Then
                ' Without the per-counter view, all counters merge. The counter columns are null
                ' and rows group by Rno, Sno, Rno1 and BillDates. Opening rows (Rno 1.1333) are
                ' left out of these lines and reach the report only through OPENING CASH and
                ' BALANCE CASH.
                Sqlstr = "select Null CounterName,Null CashCounterCode,Rno,Sno,Rno1,BillDates,"
                ' Each category is netted again from its own Weight and Amount. Weight 300 and
                ' Amount 500 give Weight minus Amount of -200, which shows as 200 under Weight.
                ' Weight 500 and Amount 300 show 200 under Amount.
                Sqlstr = Sqlstr & " (case when sum(isnull(Weight,0)-isnull(Amount,0)) <0 then isnull(sum(isnull(Weight,0)-isnull(Amount,0)),0)*-1 end) Weight,"
                ' The table name is unqualified here, so it resolves in RepTranCon's current
                ' database. The per-counter branch below names RepTranDB explicitly, and both must
                ' point at the same table.
                Sqlstr = Sqlstr & " (case when sum(isnull(Weight,0)-isnull(Amount,0)) >0 then sum(isnull(Weight,0)-isnull(Amount,0)) end) Amount " _
                & " from " _
                & " SKSavDays" & Trim(Node_ID) & " d" _
                & " where rno not in(1.1333)" _
                & " group by Rno,Sno,Rno1,BillDates  "
                Sqlstr = Sqlstr & " union all "
                ' This marker code must match, ignoring case, the string the grid loop tests for.
                ' The loop upper-cases the code it reads, so the trailing lower-case x still
                ' matches.
                Sqlstr = Sqlstr & " select 'BALANCE CASH' CounterName,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXx' CashCounterCode,1 Rno,0 Sno,0 Rno1,'BALANCE CASH' BillDates,"
                ' BALANCE CASH nets only the opening rows and the Rno 1999 rows. Its sign rule is
                ' the reverse of the category lines above. Weight 800 and Amount 300 give 500
                ' under Weight. Weight 300 and Amount 800 give 500 under Amount.
                Sqlstr = Sqlstr & " (case when sum(isnull(Weight,0)-isnull(Amount,0)) >0 then isnull(sum(isnull(Weight,0)-isnull(Amount,0)),0) end) Weight,"
                Sqlstr = Sqlstr & " (case when sum(isnull(Weight,0)-isnull(Amount,0)) <0 then isnull(sum(isnull(Weight,0)-isnull(Amount,0)),0)*-1 end) Amount "
                ' A worked trace: an opening row of Amount 1000, cash issues of Amount 400 and
                ' cash receipts of Weight 1500 give 0 - 1000 - 400 + 1500 = 100, which goes under
                ' Weight.
                Sqlstr = Sqlstr & " from " _
                & " SKSavDays" & Trim(Node_ID) & " d" _
                & " where Rno in(1999,1.1333)  "

                Sqlstr = Sqlstr & " union all "
                ' OPENING CASH has Sno 0, so it sorts ahead of the merged category lines, which
                ' carry Sno 999.
                Sqlstr = Sqlstr & " select Null CounterName,Null CashCounterCode,0 Rno,0 Sno,0 Rno1,'OPENING CASH' BillDates,"
                ' Opening rows keep their signed net in Amount, so SUM(Amount) gives the opening
                ' balance directly. It is shown under Weight, the Credit column, even when it is
                ' negative.
                Sqlstr = Sqlstr & " SUM(Amount) Weight,"
                Sqlstr = Sqlstr & " Null Amount "
                Sqlstr = Sqlstr & " from " _
                & " SKSavDays" & Trim(Node_ID) & " d" _
                & " where Rno in(1999,1.1333) and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
                Sqlstr = Sqlstr & " union all "
                ' TOTAL CASH adds Weight and Amount of the same rows as BALANCE CASH but does not
                ' net them, so both sides show side by side.
                Sqlstr = Sqlstr & " select 'TOTAL CASH' CounterName,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXx' CashCounterCode,0 Rno,0 Sno,0 Rno1,'TOTAL CASH' BillDates,"
                ' The unnamed sum columns still line up by position with Weight and Amount of the
                ' first select, so the reader finds them under those names.
                Sqlstr = Sqlstr & " sum(Weight),sum(Amount) " _
                & " from " _
                & " SKSavDays" & Trim(Node_ID) & " d" _
                & " where Rno in(1999,1.1333) "
                ' SQL Server sorts nulls first in ascending order. The merged category lines and
                ' OPENING CASH, which have a null code, therefore come before the two marker rows.
                ' Within the marker code, TOTAL CASH (Rno 0) comes before BALANCE CASH (Rno 1).
                Sqlstr = Sqlstr & " Order by CashCounterCode,Sno,Rno,Rno1"
            Else
                ' In the per-counter view, rows are also grouped by counter, and opening rows stay
                ' in as their own line per counter. BALANCE CASH and TOTAL CASH use only Rno 1999
                ' here, so opening rows do not enter them in this view.
                Sqlstr = "select CounterName,CashCounterCode,Rno,Sno,Rno1,BillDates,(case when sum(isnull(Weight,0)-isnull(Amount,0)) <0 then isnull(sum(isnull(Weight,0)-isnull(Amount,0)),0)*-1 end) Weight,(case when sum(isnull(Weight,0)-isnull(Amount,0)) >0 then sum(isnull(Weight,0)-isnull(Amount,0)) end) Amount  from  " & RepTranDB & ".Dbo.SKSavDays" & Node_ID & " d group by CounterName,CashCounterCode,Rno,Sno,Rno1,BillDates "
                ' BALANCE CASH here is one row over all counters, because the marker select has no
                ' grouping.
                Sqlstr = Sqlstr & " union all select 'BALANCE CASH' CounterName,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXx' CashCounterCode,1 Rno,0 Sno,0 Rno1,'BALANCE CASH' BillDates,(case when sum(isnull(Weight,0)-isnull(Amount,0)) >0 then isnull(sum(isnull(Weight,0)-isnull(Amount,0)),0) end) Weight,(case when sum(isnull(Weight,0)-isnull(Amount,0)) <0 then isnull(sum(isnull(Weight,0)-isnull(Amount,0)),0)*-1 end) Amount  from  " & RepTranDB & ".Dbo.SKSavDays" & Node_ID & " d where Rno=1999 "
                ' The ORDER BY applies to the whole union. Counter rows sort by code and then Sno,
                ' so each counter's Opening line (Sno 1.1333) comes before its category lines (Sno
                ' 999).
                Sqlstr = Sqlstr & " union all select 'TOTAL CASH' CounterName,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXx' CashCounterCode,0 Rno,0 Sno,0 Rno1,'TOTAL CASH' BillDates,sum(Weight),sum(Amount)  from  " & RepTranDB & ".Dbo.SKSavDays" & Node_ID & " d where Rno=1999 Order by CashCounterCode,Sno,Rno,Rno1"

            End If

        Else
            ' The summary build clears and creates the same scratch table. It gets the five-column
            ' shape instead of the detail shape.
            SKCLEAR("SKSavDays" & Node_ID, RepTranCon)
            If Not SKCREATE(Sqlstr, TranCon) Then
                Call MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
                Exit Sub
            End If

            ' The read-back sums the five-column rows per counter. BillType is not carried over
            ' and is returned as null.
            Sqlstr = "Select Null BillType, CounterName,CashCounterCode,"
            ' Opening takes rows dated before the from date, and those exist only when opening
            ' balances were read. Credit and Debit split the period rows by sign. Each row is
            ' already a net per bill type, counter and day. A day with 1000 in and 400 out
            ' therefore adds 600 to Credit and nothing to Debit. Balance is the plain sum of every
            ' row, and every row is dated either before the from date or inside the range. So
            ' Balance always equals Opening plus Credit minus Debit.
            Sqlstr = Sqlstr & " SUM(case when  RDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then Amount else 0 end) Opening,"
            ' A zero-net row adds to neither Credit nor Debit. The isnull makes a null Amount fail
            ' both sign tests, so it counts as zero.
            Sqlstr = Sqlstr & " SUM(case when isnull(Amount,0)>0 AND RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then Amount else 0 end) Credit,"
            Sqlstr = Sqlstr & " SUM(case when isnull(Amount,0)<0  AND RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then Amount*-1 else 0 end) Debit,"
            ' Balance sums every row without a date test. SUM ignores nulls, so a null Amount adds
            ' nothing.
            Sqlstr = Sqlstr & " SUM(Amount) Balance from  " _
                             & RepTranDB & ".Dbo.SKSavDays" & Node_ID & " "
            ' One row per counter name and code, ordered by name. Two counters with the same name
            ' stay apart, because the code is also grouped.
            Sqlstr = Sqlstr & " group by CounterName,CashCounterCode Order by CounterName "
        End If
        ' These figures are set to zero on every click before the grid is filled.
        BType = ""
        Newbilldates = ""
        CurrBill = ""
        r = 0
        ClosingDamount = 0
        ClosingAmount = 0
        ClosingDWeight = 0
        GrandClosingDWeight = 0
        CDamount = 0
        CAmount = 0
        ClosingWeight = 0
        GrandClosingWeight = 0
        GrandClosingDamount = 0
        GrandClosingAmount = 0
        Damount = 0
        Dweight = 0
        Cweight = 0
        Gtcash = 0
        Gtcredit = 0
        GtDebit = 0
        GtBalance = 0
        CnettAmount = 0
        CnettWeight = 0
        VatVal = 0
        DnettWeight = 0
        DnettAmount = 0
        TotAmount = 0
        TotWeight = 0
        BType = ""
        ' CAmt, DAmt, CWt and DWt are not declared in this method. Resetting them here keeps an
        ' earlier run's totals out of the TOTAL row.
        CAmt = 0
        DAmt = 0
        CWt = 0
        DWt = 0
        CDamount = 0
        CAmount = 0
        ' Starting value for the group check in the read loop. Any row whose code differs from it,
        ' ignoring case, is treated as a change of group.
        CurrentName = "xxxxxxxxxxxxx"
        ' All formatting and filling below works on MsfReport through this With block.
        With MsfReport
            Dim stylefont As C1.Win.C1FlexGrid.CellStyle
            stylefont = Nothing
            ' The styles take their fonts and colours from labels and a date picker on the form,
            ' so changing those controls changes the report's look.
            stylefont = .Styles.Add("SmallFont")
            stylefont.Font = Label4.Font
            stylefont.ForeColor = Label4.ForeColor
            Style1 = Nothing
            ' bigFont, from Label1, is the style of the company title row.
            Style1 = .Styles.Add("bigFont")
            Style1.Font = Label1.Font
            Style1.ForeColor = Label1.ForeColor

            LeftAlign = Nothing
            LeftAlign = .Styles.Add("CLeft")
            LeftAlign.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            CenterAlign = Nothing
            CenterAlign = .Styles.Add("CCenter")
            CenterAlign.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            RightAlign = Nothing
            RightAlign = .Styles.Add("CRight")
            RightAlign.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter


            Yellow = Nothing
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow

            Cyan = Nothing
            Cyan = .Styles.Add("Cyan")
            Cyan.BackColor = Color.Cyan

            White = Nothing
            White = .Styles.Add("White")
            White.BackColor = Color.White

            Blue = Nothing
            Blue = .Styles.Add("Blue")
            Blue.BackColor = Color.MediumPurple

            ' Green marks counter titles, OPENING CASH and BALANCE CASH. Its font comes from
            ' DtpToDate.
            Green = Nothing
            Green = .Styles.Add("Green")
            Green.BackColor = Color.LimeGreen
            Green.Font = DtpToDate.Font

            ' Rose marks the marker rows and the summary TOTAL row.
            Rose = Nothing
            Rose = .Styles.Add("Rose")
            Rose.BackColor = Color.LightPink


            Grey = Nothing
            Grey = .Styles.Add("Gray")
            Grey.BackColor = Color.LightGray

            orange = Nothing
            orange = .Styles.Add("Orange")
            orange.BackColor = Color.Red

            ' The grid is rebuilt on each click with 14 columns. Only columns 3 to 7 stay visible:
            ' Counter, Opening, Credit, Debit and Balance.
            .Clear()
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            ' Columns 0 to 2 and 8 to 13 are created but hidden below, so the figures always sit
            ' in columns 3 to 7.
            .Cols.Count = 14

            ' Rows 0 to 2 repeat the same text across columns 0 to 7. Free merging then shows each
            ' as one centred heading: company, then address, then counter and date range.
            .Item(.Row, 0) = COM
            .Item(.Row, 1) = COM
            .Item(.Row, 2) = COM
            .Item(.Row, 3) = COM
            .Item(.Row, 4) = COM
            .Item(.Row, 5) = COM
            .Item(.Row, 6) = COM
            .Item(.Row, 7) = COM
            .SetCellStyle(.Row, 0, Style1)
            .SetCellStyle(.Row, 1, Style1)
            .SetCellStyle(.Row, 2, Style1)
            .SetCellStyle(.Row, 3, Style1)
            .SetCellStyle(.Row, 4, Style1)
            .SetCellStyle(.Row, 5, Style1)
            .SetCellStyle(.Row, 6, Style1)
            .SetCellStyle(.Row, 7, Style1)
            ' Free merging joins adjacent cells with equal text. That is why each heading repeats
            ' its text in every column up to 7.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            ' Only the company row is made taller.
            .Rows(.Row).HeightDisplay = 30

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' Row 1 joins the four address parts with single spaces. A blank part leaves two
            ' spaces next to each other.
            .Item(.Row, 0) = Trim(add1) & " " & Trim(add2) & " " & Trim(area) & " " & Trim(city)
            .Item(.Row, 1) = Trim(add1) & " " & Trim(add2) & " " & Trim(area) & " " & Trim(city)
            .Item(.Row, 2) = Trim(add1) & " " & Trim(add2) & " " & Trim(area) & " " & Trim(city)
            .Item(.Row, 3) = Trim(add1) & " " & Trim(add2) & " " & Trim(area) & " " & Trim(city)
            .Item(.Row, 4) = Trim(add1) & " " & Trim(add2) & " " & Trim(area) & " " & Trim(city)
            .Item(.Row, 5) = Trim(add1) & " " & Trim(add2) & " " & Trim(area) & " " & Trim(city)
            .Item(.Row, 6) = Trim(add1) & " " & Trim(add2) & " " & Trim(area) & " " & Trim(city)
            .Item(.Row, 7) = Trim(add1) & " " & Trim(add2) & " " & Trim(area) & " " & Trim(city)
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            '''---------------
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' The heading shows dates as dd/MM/yyyy. The queries send dates as dd/MMM/yyyy.
            .Item(.Row, 0) = Trim(CboCashCounter.Text) & " From " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MM/yyyy")
            .Item(.Row, 1) = Trim(CboCashCounter.Text) & " From " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MM/yyyy")
            .Item(.Row, 2) = Trim(CboCashCounter.Text) & " From " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MM/yyyy")
            .Item(.Row, 3) = Trim(CboCashCounter.Text) & " From " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MM/yyyy")
            .Item(.Row, 4) = Trim(CboCashCounter.Text) & " From " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MM/yyyy")
            .Item(.Row, 5) = Trim(CboCashCounter.Text) & " From " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MM/yyyy")
            .Item(.Row, 6) = Trim(CboCashCounter.Text) & " From " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MM/yyyy")
            .Item(.Row, 7) = Trim(CboCashCounter.Text) & " From " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MM/yyyy")
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True

            Dim Stylerep As C1.Win.C1FlexGrid.CellStyle
            Stylerep = MsfReport.Styles.Add("test")

            ' Style b draws a thin black horizontal border. It is applied to the date row and to
            ' the column heading row.
            Stylerep = MsfReport.Styles.Add("b")
            Stylerep.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Flat
            Stylerep.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
            Stylerep.Border.Color = Color.Black
            Stylerep.Border.Width = 1

            .Rows(.Row).Style = Stylerep
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            ' Row 3 holds the column headings. Figures start on the rows after it.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNO"
            .Cols(0).Visible = False
            .Item(.Row, 1) = "DATE"
            .Cols(1).Visible = False
            .Item(.Row, 2) = "TYPE"
            .Cols(2).Visible = False
            .Item(.Row, 3) = "Counter"
            .Cols(3).Width = 200
            .Item(.Row, 4) = "Opening"
            .Cols(4).Width = 125
            .Item(.Row, 5) = "Credit"
            .Cols(5).Width = 125
            .Item(.Row, 6) = "Debit"
            .Cols(6).Width = 125
            .Item(.Row, 7) = "Balance"
            .Cols(7).Width = 125
            ' Only the Balance column is right-aligned. The other figure columns keep the grid's
            ' default alignment.
            .Cols(7).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Rows(.Row).Style = Stylerep
            Dim RSr As SqlDataReader
            ' The report is read through RepTranCon, the connection whose database holds the
            ' scratch table.
            RSr = SKDATA(Sqlstr, RepTranCon)

            ' Each reader row first adds one grid row. The branches below may leave that row blank
            ' while adding more rows under it.
            While RSr.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1


                ' This test uses the same check box that picked the build and the read-back, so it
                ' matches the columns the reader returns: Weight and Amount in the detail view,
                ' Opening to Balance in the summary view.
                If ChkSummary.Checked = False Then
                    ' A new group starts whenever the counter code changes. Merged category lines
                    ' have a null code, which reads as an empty string and opens no group.
                    If Not UCase(Trim(CurrentName)) = UCase(Trim(RSr("CashCounterCode") & "")) Then
                        ' The marker code identifies BALANCE CASH and TOTAL CASH. A marker row
                        ' other than TOTAL CASH gets two blank rows above it. The row is styled
                        ' Rose, and the lines below then write the same values into it again.
                        If UCase(Trim(RSr("CashCounterCode") & "")) = "XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX" Then

                            If Trim(RSr("BillDates") & "") = "TOTAL CASH" Then
                            Else
                                .Rows.Count = .Rows.Count + 2
                            End If
                            ' For TOTAL CASH no row is added here, so it lands on the row added at
                            ' the top of the loop.
                            .Row = .Rows.Count - 1
                            .Item(.Row, 3) = Trim(RSr("CounterName") & "")
                            ' CurrentName takes the marker code, so a BALANCE CASH row that
                            ' follows TOTAL CASH does not pass the group test a second time.
                            CurrentName = UCase(Trim(RSr("CashCounterCode") & ""))
                            For i1 = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, i1, Rose)
                            Next
                            .Item(.Row, 3) = Trim(RSr("BillDates") & "")
                            ' A null Weight or Amount reads as an empty string, and Val turns that
                            ' into 0, so a missing side shows as 0.00.
                            .Item(.Row, 5) = Format(Val(RSr("Weight") & ""), "0.00")
                            .Item(.Row, 6) = Format(Val(RSr("Amount") & ""), "0.00")


                        ElseIf Not UCase(Trim(RSr("CashCounterCode") & "")) = "" Then
                            ' A real counter gets a green title row with its name, then a fresh
                            ' row for its first figures.
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 3) = Trim(RSr("CounterName") & "")
                            CurrentName = UCase(Trim(RSr("CashCounterCode") & ""))

                            For i1 = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, i1, Green)
                            Next
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1

                        End If
                    End If
                    ' BALANCE CASH moves to a row of its own below what was written for the group.
                    If Trim(RSr("BillDates") & "") = "BALANCE CASH" Then
                        ' After TOTAL CASH, BALANCE CASH shares the marker code, so it reaches
                        ' this point on the row added at the top of the loop. One more row is
                        ' added here, which leaves a blank row between the two.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                    End If

                    ' BillDates is the line label. It holds a flag description, a customer name, a
                    ' fixed text or 'Opening'.
                    .Item(.Row, 3) = Trim(RSr("BillDates") & "")

                    ' In the detail view, Weight (the net receipts side) is shown under the Credit
                    ' heading and Amount (the net issues side) under Debit. The Opening and
                    ' Balance columns stay empty.
                    .Item(.Row, 5) = Format(Val(RSr("Weight") & ""), "0.00")
                    .Item(.Row, 6) = Format(Val(RSr("Amount") & ""), "0.00")
                    ' In the detail view these totals are gathered, but only the summary view
                    ' prints them.
                    CAmt = CAmt + Val(.Item(.Row, 4) & "")
                    CWt = CWt + Val(.Item(.Row, 5) & "")
                    DAmt = DAmt + Val(.Item(.Row, 6) & "")
                    DWt = DWt + Val(.Item(.Row, 7) & "")
                    ' OPENING CASH and BALANCE CASH are highlighted green and followed by a blank
                    ' row.
                    If Trim(RSr("BillDates") & "") = "OPENING CASH" Or Trim(RSr("BillDates") & "") = "BALANCE CASH" Then
                        For i1 = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, i1, Green)
                        Next
                        ' The extra row is added without moving .Row. The next reader row adds
                        ' another row and moves to it, so one blank row separates the highlighted
                        ' line from what follows.
                        .Rows.Count = .Rows.Count + 1
                    End If
                Else
                    ' In the summary view each reader row fills one grid row for one counter.
                    .Item(.Row, 3) = Trim(RSr("CounterName") & "")
                    .Item(.Row, 4) = Format(Val(RSr("Opening") & ""), "0.00")
                    .Item(.Row, 5) = Format(Val(RSr("Credit") & ""), "0.00")
                    .Item(.Row, 6) = Format(Val(RSr("Debit") & ""), "0.00")
                    .Item(.Row, 7) = Format(Val(RSr("Balance") & ""), "0.00")
                    ' The totals follow the grid columns, not the variable names. CAmt totals
                    ' Opening, CWt totals Credit, DAmt totals Debit and DWt totals Balance.
                    CAmt = CAmt + Val(.Item(.Row, 4) & "")
                    CWt = CWt + Val(.Item(.Row, 5) & "")
                    DAmt = DAmt + Val(.Item(.Row, 6) & "")
                    DWt = DWt + Val(.Item(.Row, 7) & "")

                End If
            End While
            ' The TOTAL row exists only in the summary view. The detail view prints no TOTAL row.
            If ChkSummary.Checked = True Then
                ' The TOTAL row is skipped when all four column totals are zero, for example when
                ' no counter returned any rows.
                If Not (Val(CAmt) = 0 And Val(DAmt) = 0 And Val(CWt) = 0 And Val(DWt) = 0) Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 3) = "TOTAL"
                    ' A zero total shows as blank rather than 0.00.
                    .Item(.Row, 6) = IIf(Val(DAmt) = 0, "", Format(Val(DAmt), "0.00"))
                    .Item(.Row, 4) = IIf(Val(CAmt) = 0, "", Format(Val(CAmt), "0.00"))
                    .Item(.Row, 7) = IIf(Val(DWt) = 0, "", Format(Val(DWt), "0.00"))
                    .Item(.Row, 5) = IIf(Val(CWt) = 0, "", Format(Val(CWt), "0.00"))
                    ' Rose highlighting covers every column of the TOTAL row, hidden ones
                    ' included.
                    For i1 = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i1, Rose)
                    Next
                End If
            End If
            ' Focus moves to the grid once it has been filled.
            .Focus()
        End With
    End Sub


End Class
