' Turns the form's filter boxes into SQL text and runs the report in a fixed order. The branch
' filter and the optional customer list are built first, then one statement fills SKLed<Node_ID>
' from purchases, opening balances and collections, and compcode-specific deletes and updates
' reshape that table. Only then is the display query assembled, as one UNION ALL whose shape
' depends on compcode and on the transaction, gross-weight, closing, nil and category-wise boxes.
' SKLed<Node_ID>, the SKLeds<Node_ID> view and SmithSRR<Node_ID> are RepTranDB objects keyed by
' Node_ID and rebuilt on every click. The grid reads the sorted result through its own connection,
' and each row's Sno sets both its place and its colour.
Imports System.Data.SqlClient

Partial Public Class FrmDailyTransactionReport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Builds the daily transaction report in two stages. The first stage gathers opening and
    ''' period rows for the chosen branches, dates and filters into SKLed&lt;Node_ID&gt; in
    ''' RepTranDB, from local tables and, when configured, the estimate database. The second stage
    ''' builds one UNION ALL query over that table producing customer, heading, total and spacer
    ''' rows. It copies the customer rows into SmithSRR&lt;Node_ID&gt;, binds the sorted result to
    ''' Msf and colours each row by its Sno.
    ''' </summary>
    Private Sub CmdSpecial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSpecial.Click
        ' cnt is first the database pass index while the work table is built, then the grid row
        ' index in the colouring loop. cnt2 first holds the last database pass, 0 or 1. It is
        ' later reset and reused as the column index when rows are coloured, and as a Short it
        ' easily covers the grid's column count.
        Dim cnt As Integer, Da As SqlDataAdapter, Ds As DataSet
        ' Dwd holds three different SQL texts in turn: the transaction customer query, the
        ' work-table build and finally the display query. Each stage must finish with the earlier
        ' text before it is overwritten. Dws is the branch condition appended to every transaction
        ' select, so its text has to be a complete condition starting with ' and '.
        Dim cnt1 As Integer, cnt2 As Short, Dws As String, Dwd As String = ""
        Dim Std As String, strCusCode As String
        ' Repcon is used only for the final display fill and is closed on every path after it is
        ' opened. DR reads the customer list of the transaction filter and is closed before
        ' TranCon runs anything else.
        Dim Repcon As SqlConnection, TransferACode As Double, DR As SqlDataReader, strView As String

        ' At least one branch must be checked; the run stops here otherwise.
        If CboBranch.CheckedItems.Count < 1 Then MsgBox("Invalid Branch Selection") : CboBranch.Focus() : Exit Sub
        ' The gross-weight layout is chosen only when the transaction option is also set, so
        ' ticking gross weight turns the transaction option on.
        If ChkGrsWt.Checked = True Then ChkTransaction.Checked = True
        Dim PROCODE As String = ""
        cnt = 0
        ' The grid stays hidden and imgFish stays shown while the work table is built. The grid
        ' becomes visible again once SKLed<Node_ID> is ready.
        Msf.Visible = False : imgFish.Visible = True : imgFish.Refresh()
        TransferACode = Val(SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong"))
        ' strCusCode is appended verbatim to the WHERE clause of every build select. It must
        ' therefore be either empty or a complete ' and D.Cuscode in(...)' condition by the time
        ' the build starts.
        strCusCode = ""
        ' The old category-wise report takes a separate path and returns before any filter or work
        ' table is built here.
        If ChkCategoryWiseOld.Checked = True Then
            CategoryWiseReportOld() : Exit Sub
        End If
        ' Both filters are rebuilt from scratch on each click because the loop below only ever
        ' appends to them.
        Dws = "" : Std = ""
        If CboBranch.CheckedItems.Count = 0 Then
            For cnt1 = 0 To CboBranch.Items.Count - 1
                CboBranch.Items(cnt1).Checked = True
            Next
        End If
        ' Branches are added in the ListView's item order, not in the order they were ticked. Two
        ' items carrying the same number put that number into the list twice, which SQL Server
        ' accepts inside an IN list.
        For cnt1 = 0 To CboBranch.Items.Count - 1
            ' Unchecked items are skipped even when they carry a valid branch number.
            If CboBranch.Items(cnt1).Checked = True Then
                ' Each branch item carries its number after a backtick. For "Main Branch`12",
                ' InStr returns 12 and Mid from 13 gives "12". An item with no backtick is parsed
                ' whole, and items whose number parses to 0 are left out of the filter.
                If Val(Trim(Mid(CboBranch.Items(cnt1).Text, InStr(Trim(CboBranch.Items(cnt1).Text), "`") + 1))) > 0 Then
                    ' The first qualifying branch opens the list; the closing parenthesis is added
                    ' only after the loop.
                    If Trim(Dws) = "" Then
                        ' Dws and Std build the same IN list. Dws is qualified with the D alias
                        ' used by the transaction queries, and Std has no alias.
                        Dws = " and D.branch in(" & Val(Trim(Mid(CboBranch.Items(cnt1).Text, InStr(Trim(CboBranch.Items(cnt1).Text), "`") + 1)))
                        ' Std receives the same numbers in the same order as Dws, only without the
                        ' table alias.
                        Std = " and branch in(" & Val(Trim(Mid(CboBranch.Items(cnt1).Text, InStr(Trim(CboBranch.Items(cnt1).Text), "`") + 1)))
                    Else
                        ' Later branches follow a comma. With 'Main`3' and 'City`7' both ticked,
                        ' Dws reads ' and D.branch in(3,7' at this point and receives its closing
                        ' parenthesis after the loop.
                        Dws = Dws & "," & Val(Trim(Mid(CboBranch.Items(cnt1).Text, InStr(Trim(CboBranch.Items(cnt1).Text), "`") + 1)))
                        Std = Std & "," & Val(Trim(Mid(CboBranch.Items(cnt1).Text, InStr(Trim(CboBranch.Items(cnt1).Text), "`") + 1)))
                    End If
                End If
            End If
        Next
        If Trim(Dws) = "" Then
            ' When no checked item yields a branch number, the filter falls back to one fixed
            ' value. This keeps the SQL valid, since SQL Server rejects an empty IN list.
            Dws = " and D.Branch=99999999999999 " : Std = " and Branch=99999999999999 "
        Else
            ' Closing both lists here keeps them balanced however many branches were added. Every
            ' fragment built from Dws relies on it starting with ' and ' and ending with a space,
            ' so it can follow any other condition directly.
            Dws = Dws & ") " : Std = Std & ") "
        End If
        Dim strEstPath As String = ""
        ' An empty strEstPath means every query below reads only tables in the database TranCon
        ' points to. Each later step tests it with Trim, so spaces alone count as empty.
        strEstPath = ""
        ' The estimate database is reached through a server-qualified name,
        ' "[ESTIMATESERVER].ESTIMATECODE plus the last four characters of TRANDB.Dbo.", with table
        ' names appended after it. If either parameter is blank, strEstPath stays empty and only
        ' local tables are read.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ' ESTIMATECODE is read only once the server parameter is known to be set, and is
            ' itself tested before the prefix is assembled.
            strEstPath = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(strEstPath) <> "" Then
                ' Square brackets make the server name one delimited identifier, so a name
                ' containing dots or other special characters is still read as a single
                ' linked-server name.
                strEstPath = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & strEstPath
                ' Mid from Len - 3 takes the last four characters: for a TRANDB of "ABCD0001", Mid
                ' starts at 5 and gives "0001". With ESTIMATECODE "EST", DPurchase then resolves
                ' as [server].EST0001.Dbo.DPurchase.
                strEstPath = strEstPath & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        ' When exactly one branch is checked and it is the default branch, the estimate database
        ' is skipped.
        If CboBranch.CheckedItems.Count = 1 Then
            ' The loop still visits every item because the single checked item can sit anywhere in
            ' the list.
            For cnt1 = 0 To CboBranch.Items.Count - 1
                If CboBranch.Items(cnt1).Checked = True Then
                    ' An item whose number parses to 0 is never treated as the default branch, so
                    ' it cannot clear the estimate path.
                    If Val(Trim(Mid(CboBranch.Items(cnt1).Text, InStr(Trim(CboBranch.Items(cnt1).Text), "`") + 1))) > 0 Then
                        ' Example: with DefaultBranch '3' and only 'Main`3' ticked, strEstPath is
                        ' cleared and the build makes one local pass. Ticking only 'City`7', or
                        ' any two branches, keeps the estimate pass.
                        If Val(Trim(Mid(CboBranch.Items(cnt1).Text, InStr(Trim(CboBranch.Items(cnt1).Text), "`") + 1))) = Val(DefaultBranch) Then
                            ' Clearing the path here overrides the parameter checks above, so the
                            ' two parameters alone do not decide whether the estimate database is
                            ' read.
                            strEstPath = ""
                        End If
                    End If
                End If
            Next
        End If
        ' BRANCHDB(0) is always the empty prefix for local tables, and BRANCHDB(1) is the estimate
        ' prefix. cnt2 is the last index used, 0 or 1, so each query loop runs once per database.
        Dim BRANCHDB(100) As String
        cnt2 = 0
        ' The second pass therefore runs only when both estimate parameters are set and the
        ' single-default-branch test did not clear the path.
        If Trim(strEstPath) <> "" Then cnt2 = 1
        ' With the transaction filter on, the report is limited to customers with a purchase in
        ' the date range in either database, honouring the branch and metal filters. Opening rows
        ' of every other customer are dropped.
        If ChkTransaction.Checked = True Then
            ' Dwd starts empty so the first select is not preceded by 'union all'.
            Dwd = ""
            ' One DISTINCT select per database pass: pass 0 reads the local DPurchase and pass 1
            ' the estimate copy through strEstPath. DISTINCT works within each pass only, so a
            ' customer with purchases in both databases is returned twice.
            For cnt = 0 To cnt2
                BRANCHDB(cnt) = ""
                ' The estimate prefix ends in '.Dbo.', so the table name is attached directly
                ' after it. Pass 0 keeps an empty prefix, so its bare table names resolve in the
                ' database TranCon points to.
                If cnt = 1 Then BRANCHDB(cnt) = strEstPath
                ' The separator goes in only between passes, so a single pass yields one plain
                ' select.
                If Trim(Dwd) <> "" Then Dwd = Dwd & " union all "
                ' The dd/MMM/yyyy form writes the month as a name, so SQL Server cannot read day
                ' and month the wrong way round. The name must be one the server's language
                ' setting recognises.
                Dwd = Dwd & " Select distinct Cuscode from " & BRANCHDB(cnt) & "DPurchase D where isnull(cuscode,0)<>0 and isnull(de,'')<>'Y' " & Dws & " and rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & IIf(Trim(CboMetal.Text) <> "", " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') ", "")
            Next
            ' Codes from both databases are joined into one comma list. A customer found in both
            ' appears twice, which an IN list accepts.
            DR = SKDATA(Dwd, TranCon)
            ' Each returned code is read in turn. Rows with a zero or empty code were already
            ' excluded by the query's own isnull(cuscode,0)<>0 test.
            Do While DR.Read
                If Trim(strCusCode) <> "" Then strCusCode = strCusCode & ","
                ' Val keeps the decimal part of a customer code, so fractional codes match
                ' exactly. Rows whose code parses to 0 add nothing.
                If Val(Trim(DR("Cuscode") & "")) <> 0 Then strCusCode = strCusCode & Val(Trim(DR("Cuscode") & ""))
            Loop
            ' Closing the reader here matters because TranCon runs further commands below, and a
            ' SqlConnection without multiple active result sets allows only one open reader at a
            ' time.
            DR.Close()
            ' When no customer is found, a fixed code is put in the list so the IN clause stays
            ' valid SQL.
            If Trim(strCusCode) = "" Then strCusCode = "999.9999"
            If Trim(strCusCode) <> "" Then
                ' Example: codes 12 and 15.5 give ' and D.Cuscode in(12,15.5)', which each of the
                ' five build selects appends to its WHERE clause. Opening rows of customers
                ' outside that list therefore drop out as well as their period rows.
                strCusCode = " and D.Cuscode in(" & Trim(strCusCode) & ")"
            End If
        End If
        ' Dwd is reused for the main build; the customer-list query above has already run.
        Dwd = ""
        ' Each pass appends five selects, in this order: purchase opening, opening balances,
        ' collection opening, purchase period and collection period. Two passes therefore give ten
        ' branches in one statement.
        For cnt = 0 To cnt2
            ' BRANCHDB is filled again here because the transaction loop above runs only when that
            ' option is ticked.
            BRANCHDB(cnt) = "" : If cnt = 1 Then BRANCHDB(cnt) = strEstPath
            ' This separator joins the last branch of pass 0 to the first of pass 1. Inside a
            ' pass, the separators are written explicitly after each GROUP BY.
            If Trim(Dwd) <> "" Then Dwd = Dwd & " union all "
            ' First branch: purchases dated before the from date, summed per category code,
            ' TranType, metal and customer, form part of the opening balance. Sno 0 marks opening
            ' rows and Sno 1 marks rows inside the date range. Every later query separates opening
            ' from period figures on this column.
            Dwd = Dwd & " select isnull(CategoryCode,'') CategoryCode,isnull(TranType,'') TranType,isnull(D.Metal,'') Metal,'Opening Balance' Remarks,(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,'' IssBranch,'' ProName,'Opening Balance' SubProName,'' CString,"
            ' Sign rule for all five branches: RecIss 'R' is added and anything else is
            ' subtracted, so a customer's net position is the plain sum of the rows. GrsWeight
            ' counts only rows whose ConvertString is 'WC', 'WR' or 'CW'; any other code adds 0.
            Dwd = Dwd & " sum(Case when isnull(RecIss,'')='R' then D.Pieces else -D.pieces end) Pcs, Sum(case isnull(ConvertString,'') "
            ' Example for one group: a 'WC' receipt of Weight 10.500 adds 10.500 and a 'CW' issue
            ' of 4.000 adds -4.000, giving GrsWeight 6.500. A purchase with an empty ConvertString
            ' adds nothing to GrsWeight, whatever its weight.
            Dwd = Dwd & " when 'WC' then (case when RecIss='R' then isnull(Weight,0) else - isnull(Weight,0) "
            Dwd = Dwd & " end) when 'WR' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) "
            Dwd = Dwd & " end) when 'CW' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) END) else 0 End) GrsWeight,"
            ' Amount counts rows with an empty ConvertString plus the 'WR' and 'WC' rows; 'CW'
            ' rows add no amount. For 'WR' the sign is reversed: an issue adds the amount and a
            ' receipt subtracts it.
            Dwd = Dwd & " sum(case isnull(ConvertString,'') when '' "
            ' Example: an empty-code receipt of Amount 1000 adds 1000 and an empty-code issue of
            ' 400 adds -400. A 'WR' issue of 250 adds +250 and a 'WR' receipt of 250 adds -250,
            ' the reverse of every other code.
            Dwd = Dwd & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
            Dwd = Dwd & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
            Dwd = Dwd & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
            Dwd = Dwd & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
            ' Pure weight on issues is grossed up by the account's purity and rounded to 3
            ' decimals. With a decimal purity of 91.6, a Pureweight of 9.160 gives 9.160 / 0.916 =
            ' 10.000. A NULL purity counts as 100 and leaves the value unchanged. A purity that
            ' comes out as 0 after the division by 100 makes the whole statement fail with a
            ' divide-by-zero error. Receipts keep the stored PureWeight.
            Dwd = Dwd & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            ' Rounding happens on each row before summing. Three issues of 1.000 pure weight at
            ' purity 91.6 each add -1.092 (1 / 0.916 = 1.09170), summing to -3.276. Grossing up
            ' the total once would give 3 / 0.916 = 3.27511, rounded to -3.275.
            Dwd = Dwd & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            ' 'WR' and 'CW' issues use the same purity gross-up as 'WC'. A purchase row with an
            ' empty or any other ConvertString adds 0 to Weight in this branch.
            Dwd = Dwd & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight "
            ' INTO is added only to the first SELECT of the local-database pass. In SQL Server a
            ' SELECT ... INTO in the first branch of a UNION ALL creates the table from the whole
            ' union. The estimate-database branches appended later in the same string therefore
            ' land in SKLed<Node_ID> too. Putting INTO in any other branch, or adding it again on
            ' the second pass, makes the statement fail.
            Dwd = Dwd & IIf(cnt = 0, " into  " & RepTranDB & ".Dbo.SKLed" & Node_ID & " ", "") & " from " & BRANCHDB(cnt) & "DPurchase D inner join " & BRANCHDB(cnt) & "acheadmaster a on a.cuscode=d.cuscode "
            ' Rows flagged de = 'Y' are left out of every branch. strCusCode is empty unless the
            ' transaction filter ran; in that case it limits every branch to the customers found
            ' there.
            Dwd = Dwd & " where Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' " & strCusCode
            ' Dws always begins with ' and ' and ends with a space, so it can follow the date and
            ' customer-list conditions directly.
            Dwd = Dwd & Dws
            ' With the type box empty or "ALL", only the four listed customer categories are
            ' included; otherwise only the chosen category is included, with quotes doubled.
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                ' The subquery reads MAINDB while the transaction tables come from the database of
                ' the current pass. An estimate-database row is therefore kept only when its
                ' customer code exists in MAINDB's Customer with one of these four categories.
                Dwd = Dwd & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                ' Example: CboType 'SMITH' gives Category in('SMITH'). A customer whose Customer
                ' row has any other category drops out of every branch.
                Dwd = Dwd & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('" & Replace(Trim(CboType.Text), "'", "''") & "')) "
            End If
            ' Example: 'RAVI`125' adds ' and d.cuscode=125 '. An entry typed without a backtick is
            ' parsed whole by Val; text that does not start with a number gives 0, which matches
            ' no customer.
            If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                ' The customer code is the text after the backtick in the ledger entry. Val keeps
                ' its decimal part.
                Dwd = Dwd & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))) & " "
            End If
            ' A metal name is turned into a code through Metal. TOP 1 takes a single code when
            ' several rows share the name.
            If Trim(CboMetal.Text) <> "" Then
                ' If no Metal row carries that name, the subquery is empty and this branch
                ' contributes no rows at all.
                Dwd = Dwd & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
            End If
            ' A blank TranType box adds no condition. Every transaction type, including approval
            ' 'AP' and repair 'RE', then reaches the work table, and the display queries separate
            ' those two later.
            If Trim(CboTranType.Text) <> "" Then
                ' The TranType code is the text after the backtick, with quotes doubled for the
                ' SQL literal. Without a backtick, InStr returns 0 and Mid takes the whole text.
                Dwd = Dwd & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
            End If
            If Trim(PROCODE) <> "" Then
                Dwd = Dwd & " and d.projectcode in(" & Trim(PROCODE) & ") "
            End If
            ' a.cuscode has to stay in the GROUP BY because the CusName subquery refers to it.
            Dwd = Dwd & " group by isnull(CategoryCode,'') ,isnull(TranType,''),isnull(d.metal,''),a.cuscode,d.cuscode,a.cusname "
            ' UNION ALL pairs columns by position. All selects in both passes must therefore list
            ' the same 21 columns in the same order, and the work table takes its column names
            ' from this first select.
            Dwd = Dwd & " Union All "
            ' Second branch: OpeningBal rows have no date condition and all count as opening. Here
            ' a row with any other ConvertString still adds its signed Weight to GrsWeight and its
            ' signed PureWeight to Weight. Opening entries without a conversion code therefore
            ' carry weight, unlike in the purchase branches.
            Dwd = Dwd & "select isnull(CategoryCode,'') CategoryCode,isnull(TranType,'') TranType,isnull(d.metal,'') Metal,'Opening Balance' Remarks,(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,'' IssBranch,'' ProName,'Opening Balance' SubProName,'' CString,"
            ' Pieces follow the same rule as in the purchase branches: a receipt adds and anything
            ' else subtracts.
            Dwd = Dwd & " sum(Case when isnull(RecIss,'')='R' then D.Pieces else -D.Pieces end) Pcs,Sum(case isnull(ConvertString,'') "
            Dwd = Dwd & " when 'WC' then (case when RecIss='R' then isnull(weight,0) else -  isnull(weight,0) "
            Dwd = Dwd & " end) when 'WR' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) "
            ' Example: an opening entry with an empty ConvertString, RecIss 'I' and Weight 2.000
            ' adds -2.000 to GrsWeight here. A purchase branch would add 0 for the same row.
            Dwd = Dwd & " end) when 'CW' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) END) else (case when RecIss='R' then isnull(weight,0) else -isnull(weight,0)  end)  End) GrsWeight,"
            ' Amount uses exactly the purchase-branch rule, so an opening entry with an unlisted
            ' code still adds no amount even though it now carries weight.
            Dwd = Dwd & " sum(case isnull(ConvertString,'') when '' "
            Dwd = Dwd & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
            Dwd = Dwd & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
            Dwd = Dwd & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
            Dwd = Dwd & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
            Dwd = Dwd & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            Dwd = Dwd & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            ' For unlisted codes PureWeight is taken as stored, with its R/I sign, and is not
            ' grossed up by purity. Example: an unlisted-code issue of PureWeight 9.160 adds
            ' -9.160, where a 'WC' issue at purity 91.6 would add -10.000.
            Dwd = Dwd & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0)  end)  End) Weight from " & BRANCHDB(cnt) & "OpeningBal D inner join " & BRANCHDB(cnt) & "acheadmaster a on a.cuscode=d.cuscode "
            ' OpeningBal rows without a customer code are dropped. With no date test, every
            ' remaining row counts as opening, whatever the from date.
            Dwd = Dwd & " where isnull(d.Cuscode,0)<>0  and isnull(d.de,'')<>'Y' " & strCusCode
            ' The branch filter applies to opening balances as well, so each branch's opening
            ' entries stay with that branch.
            Dwd = Dwd & Dws
            ' The customer-type, ledger, metal and TranType filters repeat those of the purchase
            ' branch, so both sources are narrowed the same way.
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Dwd = Dwd & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Dwd = Dwd & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('" & Replace(Trim(CboType.Text), "'", "''") & "')) "
            End If
            If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                Dwd = Dwd & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))) & " "
            End If
            If Trim(CboMetal.Text) <> "" Then
                Dwd = Dwd & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Dwd = Dwd & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
            End If
            If Trim(PROCODE) <> "" Then
                Dwd = Dwd & " and d.projectcode in(" & Trim(PROCODE) & ") "
            End If
            ' Grouping matches the first branch. Opening balances and earlier purchases for the
            ' same category, TranType, metal and customer therefore stay on separate work-table
            ' rows and are added together only by the display query.
            Dwd = Dwd & " group by isnull(CategoryCode,''),isnull(TranType,''),isnull(d.metal,''),a.cuscode,d.cuscode,a.cusname "
            Dwd = Dwd & " Union All "
            ' Third branch: collections dated before the from date. They are grouped by TranType
            ' and customer only and written with an empty Metal and CategoryCode. All of a
            ' customer's earlier collections therefore form one row per TranType.
            Dwd = Dwd & "select '' CategoryCode,isnull(TranType,'') TranType,'' Metal,'Opening Balance' Remarks,(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,'' IssBranch,'' ProName,'Opening Balance' SubProName,'' CString,"
            ' These formulas match the purchase branches exactly. A collection with an empty or
            ' unlisted ConvertString contributes only its pieces and, for an empty code, its
            ' amount.
            Dwd = Dwd & " sum(Case when isnull(RecIss,'')='R' then D.Pieces else -D.Pieces end) Pcs,Sum(case isnull(ConvertString,'') "
            Dwd = Dwd & " when 'WC' then (case when RecIss='R' then isnull(weight,0) else - isnull(weight,0) "
            Dwd = Dwd & " end) when 'WR' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) "
            Dwd = Dwd & " end) when 'CW' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) END) else 0 End) GrsWeight,"
            Dwd = Dwd & " sum(case isnull(ConvertString,'') when '' "
            Dwd = Dwd & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
            Dwd = Dwd & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
            Dwd = Dwd & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
            Dwd = Dwd & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
            Dwd = Dwd & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            Dwd = Dwd & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            Dwd = Dwd & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight from " & BRANCHDB(cnt) & "Collection D inner join " & BRANCHDB(cnt) & "acheadmaster a on a.cuscode=d.cuscode "
            ' Only collections strictly before the from date count as opening. Those dated on the
            ' from date itself fall into the period branch below.
            Dwd = Dwd & " where Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & strCusCode
            Dwd = Dwd & Dws
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Dwd = Dwd & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Dwd = Dwd & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('" & Replace(Trim(CboType.Text), "'", "''") & "')) "
            End If
            If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                Dwd = Dwd & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))) & " "
            End If
            ' No metal filter is added to the collection branches; their rows are written with an
            ' empty Metal.
            If Trim(CboTranType.Text) <> "" Then
                Dwd = Dwd & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
            End If
            If Trim(PROCODE) <> "" Then
                Dwd = Dwd & " and d.projectcode in(" & Trim(PROCODE) & ") "
            End If
            ' CategoryCode is written as '' for these rows, so they drop out of every later query
            ' that requires a category code, such as the category-wise and 'XAC' summaries.
            Dwd = Dwd & " group by isnull(TranType,''),a.cuscode,d.cuscode,a.cusname "
            Dwd = Dwd & " Union All "
            ' Fourth branch: purchases inside the date range, one row per voucher. Refno,
            ' yearcontrol, RecIssNo, RecIss and ConvertString are all in the GROUP BY, so a
            ' receipt and an issue on the same voucher stay on separate rows with their own signs.
            ' Product is left-joined, so a purchase whose Procode has no Product row is kept with
            ' a NULL ProName.
            Dwd = Dwd & " select isnull(CategoryCode,'') CategoryCode,isnull(TranType,'') TranType,isnull(d.metal,'') Metal,isnull(Remarks,'') Remarks,(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,1 as Sno,Rdate,Refno,isnull(Invoiceno,'') BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,isnull(d.IssBranch,'') IssBranch,P.ProName,'' SubProName,isnull(ConvertString,'') CString,"
            ' Sno 1 marks these as period rows. The display query puts them into receipt or issue
            ' columns by their sign rather than into the opening figures.
            Dwd = Dwd & "sum(Case when isnull(RecIss,'')='R' then D.Pieces else -D.Pieces end) Pcs,Sum(case isnull(ConvertString,'') "
            Dwd = Dwd & " when 'WC' then (case when RecIss='R' then isnull(weight,0) else - isnull(weight,0) "
            Dwd = Dwd & " end) when 'WR' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) "
            Dwd = Dwd & " end) when 'CW' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) END) else 0 End) GrsWeight,"
            Dwd = Dwd & " sum(case isnull(ConvertString,'') when '' "
            Dwd = Dwd & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
            Dwd = Dwd & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
            Dwd = Dwd & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
            Dwd = Dwd & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
            Dwd = Dwd & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            Dwd = Dwd & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            Dwd = Dwd & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight from " & BRANCHDB(cnt) & "DPurchase D inner join " & BRANCHDB(cnt) & "acheadmaster a on a.cuscode=d.cuscode "
            ' Product is read from MAINDB in both passes, so purchases from the estimate database
            ' also take their product names from the main product list.
            Dwd = Dwd & " Left Outer Join " & MAINDB & ".Dbo.Product P on P.Procode=D.Procode"
            ' BETWEEN includes both ends, so purchases dated on the from date are period rows
            ' here. The opening branch uses a strict '<', so the same row is never counted twice.
            Dwd = Dwd & " where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'"
            ' When present, the transaction customer list limits period rows too, so only
            ' customers with a purchase in range appear anywhere in the report.
            Dwd = Dwd & " and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & strCusCode
            ' Rows are kept by D.branch alone; a row's IssBranch plays no part in which rows are
            ' kept.
            Dwd = Dwd & Dws
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Dwd = Dwd & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Dwd = Dwd & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('" & Replace(Trim(CboType.Text), "'", "''") & "')) "
            End If
            If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                Dwd = Dwd & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))) & " "
            End If
            If Trim(CboMetal.Text) <> "" Then
                Dwd = Dwd & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Dwd = Dwd & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
            End If
            If Trim(PROCODE) <> "" Then
                Dwd = Dwd & " and d.projectcode in(" & Trim(PROCODE) & ") "
            End If
            ' Grouping by voucher keys and RecIss keeps each purchase voucher, and each direction
            ' within it, on its own line.
            Dwd = Dwd & " group by isnull(CategoryCode,'') ,isnull(TranType,''),isnull(d.metal,''),Rdate,RecIss,convertString,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),isnull(d.IssBranch,''),P.Proname,Invoiceno,d.cuscode,a.cuscode,a.cusname,isnull(Remarks,'') "
            Dwd = Dwd & " Union All "
            ' Fifth branch: collections inside the date range, one row per voucher as for
            ' purchases. They are written with an empty Metal and CategoryCode, and their billno
            ' becomes BillNo.
            Dwd = Dwd & " select '' CategoryCode,isnull(TranType,'') TranType,'' Metal,isnull(Remarks,'') Remarks,(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,1 as Sno,Rdate,Refno,isnull(billno,'') BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,isnull(d.IssBranch,'') IssBranch,'' ProName,'' SubProName,isnull(ConvertString,'') CString,"
            ' Pieces, weights and amount follow the same sign and ConvertString rules as the
            ' purchase period branch.
            Dwd = Dwd & "sum(Case when isnull(RecIss,'')='R' then D.Pieces else -D.Pieces end) Pcs,Sum(case isnull(ConvertString,'') "
            Dwd = Dwd & " when 'WC' then (case when RecIss='R' then isnull(weight,0) else - isnull(weight,0) "
            Dwd = Dwd & " end) when 'WR' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) "
            Dwd = Dwd & " end) when 'CW' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) END) else 0 End) GrsWeight,"
            Dwd = Dwd & " sum(case isnull(ConvertString,'') when '' "
            Dwd = Dwd & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
            Dwd = Dwd & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
            Dwd = Dwd & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
            Dwd = Dwd & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
            Dwd = Dwd & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            Dwd = Dwd & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            Dwd = Dwd & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight from " & BRANCHDB(cnt) & "Collection D inner join " & BRANCHDB(cnt) & "acheadmaster a on a.cuscode=d.cuscode "
            Dwd = Dwd & " where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'"
            ' Collections use the same inclusive range as purchases. Together with the strict '<'
            ' of the opening branch, every dated collection up to the to date is counted exactly
            ' once.
            Dwd = Dwd & " and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & strCusCode
            Dwd = Dwd & Dws
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
                Dwd = Dwd & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
            Else
                Dwd = Dwd & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('" & Replace(Trim(CboType.Text), "'", "''") & "')) "
            End If
            If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                Dwd = Dwd & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))) & " "
            End If
            If Trim(CboTranType.Text) <> "" Then
                Dwd = Dwd & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
            End If
            If Trim(PROCODE) <> "" Then
                Dwd = Dwd & " and d.projectcode in(" & Trim(PROCODE) & ") "
            End If
            ' Collections are grouped by the same voucher keys, with Billno in place of Invoiceno.
            Dwd = Dwd & " group by isnull(TranType,''),Rdate,RecIss,convertString,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),isnull(d.IssBranch,''),Billno,d.cuscode,a.cuscode,a.cusname,isnull(Remarks,'') "
        Next
        ' SELECT ... INTO fails when the target table already exists, so the previous run's
        ' SKLed<Node_ID> is cleared through RepTranCon first. Node_ID in the table name keeps runs
        ' with different Node_ID values apart.
        SKCLEAR("SKLed" + Node_ID, RepTranCon)
        ' SKCREATE sends the whole union to TranCon as one statement, and the SELECT ... INTO in
        ' its first branch creates SKLed<Node_ID> in RepTranDB. Every later query in this method
        ' reads that table, so this call must come after the clear and before all of them.
        SKCREATE(Dwd, TranCon)
        ' For these four compcode values the work table is adjusted before any report query runs.
        ' Without the category-wise option, rows of customers named 'OPENING' are deleted. With
        ' it, for every company code, every GrsWeight changes sign, so the category-wise query takes
        ' received gross weight from negative GrsWeight and issued gross weight from positive.
        If UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then
            ' Which adjustment runs depends on the category-wise box, so for these codes the
            ' delete and the sign change never both run.
            If ChkCategoryWise.Checked = False Then
                ' Customers are matched by the exact name 'OPENING' in MAINDB's Customer. All of
                ' their rows, opening and period alike, leave the work table.
                SKCREATE("Delete from  " & RepTranDB & ".Dbo.SKLed" & Node_ID & " where CusCode in(select CusCode from " & MAINDB & ".Dbo.Customer where isnull(Cusname,'') in ('OPENING'))", TranCon)
            Else
                ' Example: a receipt stored with GrsWeight 4.000 becomes -4.000, and the
                ' category-wise query then reports 4.000 as received gross weight.
                SKCREATE("Update  " & RepTranDB & ".Dbo.SKLed" & Node_ID & " set Grsweight=isnull(Grsweight,0)*-1 ", TranCon)
            End If
        ElseIf ChkCategoryWise.Checked = True Then
            ' The same flip applies for every other compcode when category-wise is ticked. Without
            ' that option, GrsWeight keeps its stored sign.
            SKCREATE("Update  " & RepTranDB & ".Dbo.SKLed" & Node_ID & " set Grsweight=isnull(Grsweight,0)*-1 ", TranCon)
        End If
        ' Unless metal-wise is chosen, each row's Metal is replaced by the customer's Metals value
        ' from AcHeadMaster, so figures group by the customer's metal rather than the transaction
        ' metal. AcHeadMaster is unqualified here and resolves in the database TranCon points to.
        ' A customer with no AcHeadMaster row keeps its transaction metal, since the join updates
        ' matching rows only.
        If ChkMetalWise.Checked = False Then
            ' A customer whose Metals value is NULL or empty ends up with Metal ''. All such rows
            ' are then grouped together as one metal value in the display.
            SKCREATE("Update  " & RepTranDB & ".Dbo.SKLed" & Node_ID & " set Metal=isnull(B.Metals,'') from " & RepTranDB & ".Dbo.SKLed" & Node_ID & " A,AcHeadMaster B where B.CusCode=A.CusCode ", TranCon)
        End If
        ' The grid is shown before it is rebound. Until the fill below completes, or if a create
        ' step below fails, it still holds the previous run's rows.
        Msf.Visible = True
        ' The display query reads through its own connection opened on TranStr, while the work
        ' tables are written through TranCon.
        Repcon = New SqlClient.SqlConnection : Repcon.ConnectionString = TranStr : Repcon.Open()
        ' These four compcode values get layouts with an RQty column, where opening and closing
        ' are shown with the opposite sign. The Else branch further down serves every other
        ' compcode.
        If UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then
            ' ChkGrsWt also sets ChkTransaction at the start of the run, so ticking gross weight
            ' alone is enough to reach this layout.
            If ChkTransaction.Checked = True AndAlso ChkGrsWt.Checked = True Then
                ' Display rows are told apart only by Sno, which sets both their place within a
                ' metal and their colour later. 0 is a category heading, 1 a metal heading, 2 a
                ' customer, 3 and 4 totals, 5 BALANCE, 6 Total and 10 a spacer. 20 to 23 and 30
                ' form the approval block. 31 to 33, 40 and 50 form the repair block. 41 to 43, 60
                ' and 70 are category-wise rows, and 11 marks single spacers. Changing a value
                ' moves the row and changes its colour.
                Dwd = "Select 2 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Null Category,"
                ' Opening and closing are the stored sums negated with *-1, so a net receipt shows
                ' as negative. The receipt columns sum only positive period rows, and the issue
                ' columns sum negative period rows turned positive. Example: opening sum -2.000
                ' and period rows +5.000 and -1.500 show OP 2.000, R 5.000, I 1.500 and closing
                ' -(-2.000 + 5.000 - 1.500) = -1.500, which equals OP - R + I.
                Dwd = Dwd & "Null EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
                ' Amounts are cast to two decimals and weights to three. A sum such as 0.0004
                ' therefore shows as 0.000 and also counts as zero in the HAVING tests.
                Dwd = Dwd & "cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
                ' RQty counts only positive period Pcs, so issued pieces never show. A customer
                ' with 3 pieces received and 2 issued shows RQty 3.
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,"
                ' Received gross weight sums only positive period GrsWeight values. Example: rows
                ' of +5.000 and -1.500 give R_GrsWt 5.000, and the -1.500 goes to I_GrsWt.
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                ' The split works per work-table row, not per customer. A voucher row with
                ' positive Weight counts as received pure weight even when another row of the same
                ' customer is negative.
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                ' Issued gross weight turns negative rows positive, so received and issued gross
                ' weight are both shown as positive numbers.
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
                ' Issued amount takes the rows with negative Amount. For 'WR' rows these are the
                ' receipts, because that code stores its amount with the reverse sign.
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
                Dwd = Dwd & "cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,"
                ' Example: opening amounts summing to -500.00 and period amounts of +200.00 and
                ' -100.00 give Clo_Amt -(-500 + 200 - 100) = 400.00. This equals OP_Amt 500.00 -
                ' R_Amt 200.00 + I_Amt 100.00.
                Dwd = Dwd & "cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D "
                ' Approval (TranType 'AP') and repair ('RE') rows are kept out of the main body
                ' and reported in their own blocks further down.
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE') group by d.CusName,d.CusCode,Metal "
                If ChkNil.Checked = False Then
                    ' With ChkNil cleared, a customer is listed only when it has pieces or gross
                    ' weight received or issued in the period. An opening-only or pure-weight-only
                    ' balance does not keep the row.
                    Dwd = Dwd & " having (cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int)<>0 or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3))<>0 or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3))<>0)"
                End If
                Dwd = Dwd & " union all "
                ' Sno 1 rows head each metal: CusName shows the metal name and every figure is
                ' NULL. All main-body rows of this layout have a NULL Category, so the final sort
                ' orders them by MetalOrder, Metal and Sno: heading 1, customers 2, BALANCE 5,
                ' spacer 10.
                Dwd = Dwd & " Select 1 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Null Category,"
                Dwd = Dwd & "Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt  "
                Dwd = Dwd & " from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                ' Grouping by Metal alone gives one heading for each metal present in the table,
                ' even when the HAVING above removed all of that metal's customers.
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal"
                Dwd = Dwd & " union all "
                ' BALANCE is grouped by metal over every customer row, before any HAVING. It
                ' therefore also counts customers whose own rows were filtered out.
                Dwd = Dwd & " Select 5 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Null Category,"
                ' Closing figures add up across customers. Example: two customers of one metal
                ' closing at -1.500 and 4.000 give a BALANCE Clo_PureWt of 2.500.
                Dwd = Dwd & "Null EntryDate,'BALANCE' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
                Dwd = Dwd & "cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,"
                Dwd = Dwd & "cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  "
                Dwd = Dwd & " union all "
                ' The 'ZZZZZZZZZZZZZZZ' category makes these per-metal Total rows sort after every
                ' customer category and after the 'XAA' and 'XAB' blocks.
                Dwd = Dwd & " Select 6 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'ZZZZZZZZZZZZZZZ' Category,"
                ' This Total row leaves opening and closing NULL and totals only the period
                ' movement.
                Dwd = Dwd & "Null EntryDate,'Total' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,"
                ' Total is grouped by Metal alone under the fixed 'ZZZZZZZZZZZZZZZ' category. It
                ' therefore adds every customer of that metal into one row in the closing section.
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                ' Issued pure weight and issued amount are also NULL in this Total row. Only
                ' received figures and issued gross weight are summed.
                Dwd = Dwd & "Null I_PureWt,Null I_Amt,"
                Dwd = Dwd & "Null Clo_PureWt,"
                Dwd = Dwd & "Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                ' Approval and repair rows never reach this Total, so it covers only the ordinary
                ' transactions shown in the main body.
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal"
                Dwd = Dwd & " union all "
                ' TOP 1 applies only to this branch of the union. It yields one blank row whose
                ' NULL Category sorts ahead of every other row. It yields no row at all when
                ' SKLed<Node_ID> has no ordinary rows.
                Dwd = Dwd & " Select top 1 0 Sno,0,'',Null Category,"
                Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                ' The blank row takes one source row only so that it appears when ordinary rows
                ' exist; which row is picked does not matter, since every value it selects is a
                ' constant.
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') not in('AP','RE') "
                Dwd = Dwd & " union all "
                ' Sno 10 rows are blank spacers, one per metal, sorting after that metal's BALANCE
                ' (5), so each metal block ends with an empty line.
                Dwd = Dwd & " Select 10 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Null Category,"
                Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal "
                ' Approval and repair blocks are added only when the closing-only layout is off.
                If ChkClosing.Checked = False Then
                    Dwd = Dwd & " union all "
                    ' Prefixing 'XAA' to the customer category moves approval rows (TranType 'AP')
                    ' into their own block, still split by customer category. Repair rows use
                    ' 'XAB' the same way, so approval comes before repair. Both follow the
                    ' ordinary sections as long as ordinary category names sort before 'X'.
                    Dwd = Dwd & " Select 22 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,"
                    ' Approval customer rows use the same opening and closing sign change as the
                    ' main body, so their balances read in the same direction.
                    Dwd = Dwd & "Null EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
                    Dwd = Dwd & "cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    ' Approval customer rows use the same figures as the main body, but only for
                    ' TranType 'AP'.
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by d.CusName,d.CusCode,Metal,Category"
                    Dwd = Dwd & " union all "
                    ' Sno 21 heads each metal within an approval category section and names the
                    ' metal, or 'OTHERS', the same way as the main metal headings.
                    Dwd = Dwd & " Select 21 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,"
                    Dwd = Dwd & "Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal,category"
                    Dwd = Dwd & " union all "
                    ' Sno 23 totals approval rows per metal and category. Unlike the main Total
                    ' row, it includes opening, issued pure weight, issued amount and closing.
                    Dwd = Dwd & " Select 23 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,"
                    Dwd = Dwd & "Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
                    Dwd = Dwd & "cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    ' Grouping by Metal and Category gives one total per metal inside each
                    ' approval category section.
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal  ,Category"
                    Dwd = Dwd & " union all "
                    ' The APPROVAL heading has MetalOrder 0 and an empty Metal, so it leads its
                    ' 'XAA' block even though its Sno is 20. The REPAIR heading (40) and CATEGORY
                    ' WISE heading (60) rely on the same trick.
                    Dwd = Dwd & " Select 20 Sno,0,'','XAA' + Category,"
                    Dwd = Dwd & "Null EntryDate,'APPROVAL' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    ' Grouping by Category alone gives one APPROVAL heading for each customer
                    ' category that has approval rows.
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') in('AP')  group by Category"
                    Dwd = Dwd & " union all "
                    ' Sno 30 is the spacer that closes each metal of the approval block; it sorts
                    ' after that metal's total (23).
                    Dwd = Dwd & " Select 30 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,"
                    Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal  ,Category "
                    Dwd = Dwd & " union all "
                    ' Sno 32 lists repair customers with the same figures as the main body,
                    ' limited to TranType 'RE' and placed under 'XAB' plus the category.
                    Dwd = Dwd & " Select 32 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,"
                    Dwd = Dwd & "Null EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
                    Dwd = Dwd & "cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by d.CusName,d.CusCode,Metal,Category"
                    Dwd = Dwd & " union all "
                    ' Sno 31 is the metal heading inside the repair block, built like the approval
                    ' heading (21).
                    Dwd = Dwd & " Select 31 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,"
                    Dwd = Dwd & "Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal,category"
                    Dwd = Dwd & " union all "
                    ' Sno 33 totals repair rows per metal and category, including opening and
                    ' closing.
                    Dwd = Dwd & " Select 33 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,"
                    Dwd = Dwd & "Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
                    Dwd = Dwd & "cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,"
                    Dwd = Dwd & "cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal  ,Category"
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select 40 Sno,0,'','XAB' + Category,"
                    Dwd = Dwd & "Null EntryDate,'REPAIR' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    ' One REPAIR heading is produced per customer category that has repair rows.
                    ' Like APPROVAL, it has MetalOrder 0 and Metal '' and so sorts first in its
                    ' section.
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') in('RE')  group by Category"
                    Dwd = Dwd & " union all "
                    ' Sno 50 closes each metal of the repair block with a blank row after its
                    ' total (33).
                    Dwd = Dwd & " Select 50 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,"
                    Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal  ,Category "
                    Dwd = Dwd & " union all "
                    ' The 'X1', 'XAP' and 'XAQ' rows are single spacers placed by their Category
                    ' value in the sort. Each appears only when SKLed<Node_ID> holds at least one
                    ' row of its kind: ordinary, approval or repair.
                    Dwd = Dwd & " Select top 1 11 Sno,0,'X1' Metal,'X1' Category,"
                    ' TOP 1 picks a single source row only to decide whether the spacer appears;
                    ' all the values it selects are constants.
                    Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  "
                    Dwd = Dwd & "where isnull(Trantype,'') not in('AP','RE') "
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select top 1 11 Sno,0,'X2' Metal,'XAP'  Category,"
                    Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  "
                    Dwd = Dwd & "where isnull(Trantype,'') in('AP')"
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select top 1 11 Sno,0,'X3' Metal,'XAQ'  Category,"
                    Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  "
                    Dwd = Dwd & "where isnull(Trantype,'') in('RE') "
                End If
            Else
                ' EntryDate is the customer's LastEntryDate from Customer in dd/mm/yyyy form
                ' (style 103), and it appears in the GROUP BY so it can be selected. Category here
                ' is the customer's category from Customer, not the CategoryCode stored in the
                ' work table.
                Dwd = "Select 2 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,convert(varchar,LastEntryDate,103) EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D "
                ' The select shows the formatted date, so the GROUP BY lists the same expression.
                ' A customer whose LastEntryDate is NULL shows an empty EntryDate.
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE') group by convert(varchar,LastEntryDate,103),d.CusName,d.CusCode,Metal,Category"
                ' In the closing layout with ChkNil cleared, customers whose closing weight and
                ' amount are both zero are dropped. Otherwise any non-zero opening, period or
                ' closing figure keeps the row.
                If ChkClosing.Checked = True Then
                    ' In the closing layout only the closing balance decides whether a customer
                    ' appears. Example: a customer with 3.000 received, 3.000 issued and no
                    ' opening closes at 0.000 and 0.00 and is left out.
                    If ChkNil.Checked = False Then
                        Dwd = Dwd & " having ("
                        Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        Dwd = Dwd & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                Else
                    ' Outside the closing layout any single non-zero figure keeps the customer.
                    ' The customer in the example above stays listed, because its receipt and
                    ' issue columns are non-zero.
                    If ChkNil.Checked = False Then
                        Dwd = Dwd & " having ("
                        Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 or"
                        Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) <>0 or"
                        Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) <>0 or"
                        Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                        Dwd = Dwd & " cast(isnull(sum(case  when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                        Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) <>0 or"
                        Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                        Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                        Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) <>0 or"
                        Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        Dwd = Dwd & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                End If
                Dwd = Dwd & " union all "
                ' In this layout headings carry the customer's Category. Each metal heading is
                ' therefore repeated inside every category section that has rows of that metal.
                Dwd = Dwd & " Select 1 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,"
                ' A metal heading shows the metal name, or 'OTHERS' when its code has no Metal
                ' row. Such rows get MetalOrder 999 and sort after metals with a lower MetalOrder.
                Dwd = Dwd & "Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                ' Grouping by Metal and category matches the customer rows, which use the same two
                ' keys plus the customer.
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal,category"
                Dwd = Dwd & " union all "
                ' BALANCE is computed per metal and per category here, so each category section
                ' ends each metal with its own balance.
                Dwd = Dwd & " Select 5 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,"
                Dwd = Dwd & "Null EntryDate,'BALANCE' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
                Dwd = Dwd & "cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,"
                Dwd = Dwd & "cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  ,Category"
                Dwd = Dwd & " union all "
                ' This Total is grouped by Metal alone under the 'ZZZZZZZZZZZZZZZ' category, so
                ' every category's period figures for a metal add into one row of the closing
                ' section. Unlike the gross-weight Total, it includes issued pure weight and
                ' issued amount.
                Dwd = Dwd & " Select 6 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'ZZZZZZZZZZZZZZZ' Category,"
                Dwd = Dwd & "Null EntryDate,'Total' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
                Dwd = Dwd & "cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
                Dwd = Dwd & "Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal"
                ' The main query below reads SKLeds<Node_ID> by name, so the view must exist
                ' first. CREATE VIEW has to be the only statement in its batch, so it is cleared
                ' and created on its own. It holds one row per metal, customer category and
                ' customer, with the same figures as the customer rows.
                SKCLEAR("skleds" & Trim(Node_ID) & "", RepTranCon)
                ' strView is assembled from scratch and sent alone through SKCREATE, which keeps
                ' CREATE VIEW the only statement in its batch.
                strView = ""
                ' The view sits in RepTranDB next to the work table and carries Node_ID in its
                ' name. The clear and this create therefore touch only the view belonging to this
                ' Node_ID.
                strView = "create view  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & " as"
                ' The view's Sno and CusName are constants; the TOTAL and summary rows below set
                ' their own, so only the grouping keys and figures of the view are used.
                strView = strView & " Select 4 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,"
                strView = strView & " '' CusName,0 CusCode,"
                strView = strView & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
                strView = strView & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
                strView = strView & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,"
                strView = strView & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                strView = strView & " cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                strView = strView & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                strView = strView & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                strView = strView & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
                strView = strView & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
                strView = strView & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,"
                strView = strView & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                ' The view applies the same Customer join and AP/RE exclusion as the customer
                ' rows, so its per-customer figures match theirs.
                strView = strView & " inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE') "
                ' Grouping by customer without selecting CusCode gives one row per customer, metal
                ' and category. The debit and credit split below therefore tests each customer's
                ' own sums, not single transactions.
                strView = strView & " group by Metal  ,Category,d.CusCode "
                ' If the view cannot be created, the run stops before the grid is rebound.
                If SKCREATE(strView, TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
                    Repcon.Close()
                    Exit Sub
                End If
                Dwd = Dwd & " union all "
                ' TOTAL DEBIT (Sno 4) and TOTAL CREDIT (Sno 3) split the per-customer values of
                ' the view by sign, column by column. With two customers closing at 5.000 and
                ' -2.000, DEBIT shows 5.000 and CREDIT -2.000. Because each column is split on its
                ' own, one customer can count in DEBIT for one column and in CREDIT for another.
                Dwd = Dwd & " Select 4 Sno,MetalOrder,Metal,Category,Null EntryDate,'TOTAL DEBIT' CusName,0 CusCode,  sum(case when isnull(Op_PureWt,0)>=0 then Op_PureWt else 0 end) Op_PureWt,  sum(case when isnull(Op_Amt,0)>=0 then Op_Amt else 0 end) Op_Amt,  sum(case when isnull(RQty,0)>=0 then RQty else 0 end) RQty,  sum(case when isnull(RQty,0)>=0 then R_GrsWt else 0 end) R_GrsWt,  sum(case when isnull(R_PureWt,0)>=0 then R_PureWt else 0 end) R_PureWt,  sum(case when isnull(R_Amt,0)>=0 then R_Amt else 0 end) R_Amt,  sum(case when isnull(I_GrsWt,0)>=0 then I_GrsWt else 0 end) I_GrsWt,  sum(case when isnull(I_PureWt,0)>=0 then I_PureWt else 0 end) I_PureWt,  sum(case when isnull(I_Amt,0)>=0 then I_Amt else 0 end) I_Amt,  sum(case when isnull(Clo_PureWt,0)>=0 then Clo_PureWt else 0 end) Clo_PureWt,  sum(case when isnull(Clo_Amt,0)>=0 then Clo_Amt else 0 end) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & " group by metalorder,metal,Category"
                ' R_GrsWt is split on the sign of RQty rather than on its own sign, so received
                ' gross weight follows the side where that customer's RQty falls.
                Dwd = Dwd & " union all "
                ' A value of exactly zero falls under DEBIT (>= 0), so CREDIT sums only strictly
                ' negative values. The DEBIT and CREDIT rows together add up to the per-metal
                ' total of each column.
                Dwd = Dwd & " Select 3 Sno,MetalOrder,Metal,Category,Null EntryDate,'TOTAL CREDIT' CusName,0 CusCode,  sum(case when isnull(Op_PureWt,0)<0 then Op_PureWt else 0 end) Op_PureWt,  sum(case when isnull(Op_Amt,0)<0 then Op_Amt else 0 end) Op_Amt,  sum(case when isnull(RQty,0)<0 then RQty else 0 end) RQty,  sum(case when isnull(RQty,0)<0 then R_GrsWt else 0 end) R_GrsWt,  sum(case when isnull(R_PureWt,0)<0 then R_PureWt else 0 end) R_PureWt,  sum(case when isnull(R_Amt,0)<0 then R_Amt else 0 end) R_Amt,  sum(case when isnull(I_GrsWt,0)<0 then I_GrsWt else 0 end) I_GrsWt,  sum(case when isnull(I_PureWt,0)<0 then I_PureWt else 0 end) I_PureWt,  sum(case when isnull(I_Amt,0)<0 then I_Amt else 0 end) I_Amt,  sum(case when isnull(Clo_PureWt,0)<0 then Clo_PureWt else 0 end) Clo_PureWt,  sum(case when isnull(Clo_Amt,0)<0 then Clo_Amt else 0 end) Clo_Amt from  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & "  group by metalorder,metal,Category"
                Dwd = Dwd & " union all "
                ' One heading row per customer category; MetalOrder 0 and an empty Metal put it
                ' first in its category.
                Dwd = Dwd & " Select 0 Sno,0,'',Category,"
                ' Sno 0 category headings show the category name as CusName. MetalOrder 0 and an
                ' empty Metal put them first inside their category.
                Dwd = Dwd & "Null EntryDate,Category CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                ' Grouping by Category alone gives one heading per category that has ordinary
                ' rows, whatever the metal.
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Category"
                Dwd = Dwd & " union all "
                ' Sno 10 spaces each metal within a category, after its TOTAL CREDIT (3), TOTAL
                ' DEBIT (4) and BALANCE (5).
                Dwd = Dwd & " Select 10 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,"
                Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal  ,Category "
                ' The approval, repair and spacer rows below match the gross-weight layout's
                ' blocks, except that approval and repair customer rows also carry EntryDate.
                If ChkClosing.Checked = False Then
                    Dwd = Dwd & " union all "
                    ' Approval customer rows keep the same 18-column shape as the first select of
                    ' this query, including EntryDate and RQty, because UNION ALL pairs columns by
                    ' position.
                    Dwd = Dwd & " Select 22 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,convert(varchar,LastEntryDate,103) EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by convert(varchar,LastEntryDate,103),d.CusName,d.CusCode,Metal,Category"
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select 21 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,"
                    Dwd = Dwd & "Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal,category"
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select 23 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,"
                    Dwd = Dwd & "Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal  ,Category"
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select 20 Sno,0,'','XAA' + Category,"
                    Dwd = Dwd & "Null EntryDate,'APPROVAL' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') in('AP')  group by Category"
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select 30 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,"
                    Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal  ,Category "
                    Dwd = Dwd & " union all "
                    ' Repair customer rows also carry EntryDate and are grouped by the formatted
                    ' date, so each customer stays on one row per metal and category.
                    Dwd = Dwd & " Select 32 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,convert(varchar,LastEntryDate,103) EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by convert(varchar,LastEntryDate,103),d.CusName,d.CusCode,Metal,Category"
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select 31 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,"
                    Dwd = Dwd & "Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal,category"
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select 33 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,"
                    Dwd = Dwd & "Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal  ,Category"
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select 40 Sno,0,'','XAB' + Category,"
                    Dwd = Dwd & "Null EntryDate,'REPAIR' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') in('RE')  group by Category"
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select 50 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,"
                    Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                    Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal  ,Category "
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select top 1 11 Sno,0,'X1' Metal,'X1' Category,"
                    Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  "
                    Dwd = Dwd & "where isnull(Trantype,'') not in('AP','RE') "
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select top 1 11 Sno,0,'X2' Metal,'XAP'  Category,"
                    Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  "
                    Dwd = Dwd & "where isnull(Trantype,'') in('AP')"
                    Dwd = Dwd & " union all "
                    Dwd = Dwd & " Select top 1 11 Sno,0,'X3' Metal,'XAQ'  Category,"
                    Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  "
                    Dwd = Dwd & "where isnull(Trantype,'') in('RE') "
                End If
            End If
        Else
            ' For other compcode values the layout has no RQty column, and opening and closing
            ' keep the stored sign without *-1. The HAVING tests below still multiply by -1, which
            ' does not change whether a value is zero.
            Dwd = "Select 2 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,convert(varchar,LastEntryDate,103) EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D "
            ' Customer, metal heading, total, category heading and spacer rows of this layout are
            ' each followed by the same HAVING, chosen from ChkClosing, ChkNil and
            ' ChkClosingPureWT.
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by convert(varchar,LastEntryDate,103),d.CusName,d.CusCode,Metal,Category"
            If ChkClosing.Checked = True Then
                If ChkNil.Checked = False Then
                    ' ChkClosingPureWT narrows the closing filter to pure weight alone, so a
                    ' customer with only an amount balance is dropped.
                    If ChkClosingPureWT.Checked = True Then
                        ' Example: a customer closing at 0.000 pure weight but 150.00 in amount is
                        ' dropped when ChkClosingPureWT is ticked, and kept when it is not.
                        Dwd = Dwd & " having ("
                        Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0) "
                    Else
                        Dwd = Dwd & " having ("
                        Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        Dwd = Dwd & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                End If
            Else
                ' With ChkNil ticked no HAVING is added at all, so customers whose every figure is
                ' zero appear as well.
                If ChkNil.Checked = False Then
                    Dwd = Dwd & " having ("
                    Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case  when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                    Dwd = Dwd & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                End If
            End If
            Dwd = Dwd & " union all "
            ' The metal heading is grouped by Metal and category, so it repeats in every category
            ' section where that metal occurs.
            Dwd = Dwd & " Select 1 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,"
            Dwd = Dwd & "Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal,category"
            ' The same HAVING is attached to heading, total and spacer rows. A metal or category
            ' whose figures are all zero then shows no heading or spacer either.
            If ChkClosing.Checked = True Then
                If ChkNil.Checked = False Then
                    If ChkClosingPureWT.Checked = True Then
                        Dwd = Dwd & " having ("
                        Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0) "
                    Else
                        Dwd = Dwd & " having ("
                        Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        Dwd = Dwd & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                End If
            Else
                If ChkNil.Checked = False Then
                    Dwd = Dwd & " having ("
                    Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case  when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                    Dwd = Dwd & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                End If
            End If
            Dwd = Dwd & " union all "
            ' The Sno 3 Total sums each metal and category with the stored signs. Its opening and
            ' closing therefore read in the same direction as the customer rows above it.
            Dwd = Dwd & " Select 3 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,"
            Dwd = Dwd & "Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal  ,Category"
            If ChkClosing.Checked = True Then
                If ChkNil.Checked = False Then
                    If ChkClosingPureWT.Checked = True Then
                        Dwd = Dwd & " having ("
                        Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0) "
                    Else
                        Dwd = Dwd & " having ("
                        Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        Dwd = Dwd & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                End If
            Else
                If ChkNil.Checked = False Then
                    Dwd = Dwd & " having ("
                    Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case  when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                    Dwd = Dwd & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                End If
            End If
            Dwd = Dwd & " union all "
            ' Sno 0 category headings name the category. With the HAVING below, a category whose
            ' figures are all zero gets no heading.
            Dwd = Dwd & " Select 0 Sno,0,'',Category,"
            Dwd = Dwd & "Null EntryDate,Category CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Category"
            If ChkClosing.Checked = True Then
                If ChkNil.Checked = False Then
                    If ChkClosingPureWT.Checked = True Then
                        Dwd = Dwd & " having ("
                        Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0) "
                    Else
                        Dwd = Dwd & " having ("
                        Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        Dwd = Dwd & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                End If
            Else
                If ChkNil.Checked = False Then
                    Dwd = Dwd & " having ("
                    Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case  when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                    Dwd = Dwd & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                End If
            End If
            Dwd = Dwd & " union all "
            ' The Sno 10 spacer per metal and category ends each metal inside a category section.
            Dwd = Dwd & " Select 10 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,"
            Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal  ,Category "
            If ChkClosing.Checked = True Then
                If ChkNil.Checked = False Then
                    If ChkClosingPureWT.Checked = True Then
                        Dwd = Dwd & " having ("
                        Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0) "
                    Else
                        Dwd = Dwd & " having ("
                        Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        Dwd = Dwd & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                End If
            Else
                If ChkNil.Checked = False Then
                    Dwd = Dwd & " having ("
                    Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case  when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) <>0 or"
                    Dwd = Dwd & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                    Dwd = Dwd & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                End If
            End If
            ' For other compcode values, approval and repair blocks are followed by the category
            ' summary ('XAC'), all only outside the closing layout.
            If ChkClosing.Checked = False Then
                Dwd = Dwd & " union all "
                ' Approval customer rows here keep the stored sign for opening and closing, like
                ' this layout's main body. They have no HAVING, so an approval customer whose
                ' figures are all zero is still listed.
                Dwd = Dwd & " Select 22 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,"
                Dwd = Dwd & "Null EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by d.CusName,d.CusCode,Metal,Category"
                Dwd = Dwd & " union all "
                ' Sno 21 heads each metal inside an approval category section.
                Dwd = Dwd & " Select 21 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,"
                Dwd = Dwd & "Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal,category"
                Dwd = Dwd & " union all "
                ' Sno 23 totals approval rows per metal and category with the stored signs.
                Dwd = Dwd & " Select 23 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,"
                Dwd = Dwd & "Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal  ,Category"
                Dwd = Dwd & " union all "
                Dwd = Dwd & " Select 20 Sno,0,'','XAA' + Category,"
                Dwd = Dwd & "Null EntryDate,'APPROVAL' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                ' One APPROVAL heading is produced per category that has approval rows.
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') in('AP')  group by Category"
                Dwd = Dwd & " union all "
                ' Sno 30 spaces each metal of the approval block after its total.
                Dwd = Dwd & " Select 30 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,"
                Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal  ,Category "
                Dwd = Dwd & " union all "
                ' Sno 32 lists repair customers under 'XAB' plus the category, with the same
                ' figures and no HAVING.
                Dwd = Dwd & " Select 32 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,"
                Dwd = Dwd & "Null EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by d.CusName,d.CusCode,Metal,Category"
                Dwd = Dwd & " union all "
                Dwd = Dwd & " Select 31 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,"
                Dwd = Dwd & "Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal,category"
                Dwd = Dwd & " union all "
                Dwd = Dwd & " Select 33 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,"
                Dwd = Dwd & "Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal  ,Category"
                Dwd = Dwd & " union all "
                ' The REPAIR heading has MetalOrder 0 and Metal '', so it leads each 'XAB'
                ' category section.
                Dwd = Dwd & " Select 40 Sno,0,'','XAB' + Category,"
                Dwd = Dwd & "Null EntryDate,'REPAIR' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') in('RE')  group by Category"
                Dwd = Dwd & " union all "
                Dwd = Dwd & " Select 50 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,"
                Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal  ,Category "
                Dwd = Dwd & " union all "
                ' Unlike the other spacers, the 'X1' row is not joined to Customer. It appears
                ' whenever the work table holds any ordinary row.
                Dwd = Dwd & " Select top 1 11 Sno,0,'X1' Metal,'X1' Category,"
                Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  "
                Dwd = Dwd & "where isnull(Trantype,'') not in('AP','RE') "
                Dwd = Dwd & " union all "
                Dwd = Dwd & " Select top 1 11 Sno,0,'X2' Metal,'XAP'  Category,"
                Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  "
                Dwd = Dwd & "where isnull(Trantype,'') in('AP')"
                Dwd = Dwd & " union all "
                Dwd = Dwd & " Select top 1 11 Sno,0,'X3' Metal,'XAQ'  Category,"
                Dwd = Dwd & "Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  "
                Dwd = Dwd & "where isnull(Trantype,'') in('RE') "
                Dwd = Dwd & " union all "
                ' Category summary rows (Sno 42) join the stored CategoryCode to the Category
                ' master. Rows with an empty CategoryCode, including every collection row, are
                ' left out.
                Dwd = Dwd & " Select 42 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,Null EntryDate,CategoryName CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                ' Grouping by code, name and Metal gives one summary row per category and metal,
                ' with CusName taken from the Category master. A CategoryCode with no master row
                ' drops out of the inner join.
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.Category c on c.categorycode=d.categorycode where isnull(Trantype,'') not in('AP','RE') and isnull(d.categorycode,'')<>'' group by d.categorycode,categoryname,Metal"
                Dwd = Dwd & " union all "
                ' Sno 41 heads each metal in the category summary. It joins Customer rather than
                ' Category, so it also appears for a metal whose category codes are missing from
                ' the Category master.
                Dwd = Dwd & " Select 41 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'')  not in('AP','RE')  and isnull(d.categorycode,'')<>''  group by Metal"
                Dwd = Dwd & " union all "
                ' Sno 43 totals per metal. It joins Customer, not Category, so it also counts rows
                ' whose category code has no master row, which the 42 rows above leave out.
                Dwd = Dwd & " Select 43 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'')  not in('AP','RE')  and isnull(d.categorycode,'')<>''  group by Metal"
                Dwd = Dwd & " union all "
                ' A single CATEGORY WISE heading leads the 'XAC' section. TOP 1 keeps it to one
                ' row, and it does not appear when no ordinary row has a category code.
                Dwd = Dwd & " Select top 1 60 Sno,0,'','XAC' ,Null EntryDate,'CATEGORY WISE' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'')  not in('AP','RE')  and isnull(d.categorycode,'')<>'' "
                Dwd = Dwd & " union all "
                ' Sno 70 closes each metal of the category summary with a blank row.
                Dwd = Dwd & " Select 70 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'')  not in('AP','RE')  and isnull(d.categorycode,'')<>''  group by Metal"
            End If
        End If
        ' The category-wise option replaces every query built above with its own. Only period rows
        ' (sno = 1) of ordinary transactions count. The 'GST3P' category and rows with an empty
        ' category code are left out, which includes all collection rows. Received gross weight
        ' comes from negative GrsWeight and issued from positive, matching the sign change applied
        ' earlier to the work table.
        If ChkCategoryWise.Checked = True Then
            ' Clearing Dwd discards the layout built above, so only the category-wise rows reach
            ' SmithSRR<Node_ID> and the grid.
            Dwd = ""
            ' The title row has Category '' and MetalOrder 0, so it sorts ahead of every named
            ' category section. It also names every column, which the derived table in the
            ' SmithSRR copy needs.
            Dwd = Dwd & " Select top 1 1 Sno,0 MetalOrder,'' Metal,'' Category,'CATEGORY WISE DETAILS' CusName,"
            Dwd = Dwd & " 0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt"
            ' The title row reads the work table only so that it appears when the table has at
            ' least one row.
            Dwd = Dwd & " from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D "

            Dwd = Dwd & " union all"
            ' Sno 4 rows name each category per metal and carry no figures; they sort between the
            ' heading (1) and the customer rows (42).
            Dwd = Dwd & " Select 4 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,categoryname Category,categoryname CusName,"
            Dwd = Dwd & " 0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt"
            Dwd = Dwd & " from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
            ' Joining Category drops any row whose code has no master entry. The category's name
            ' becomes both Category and CusName, so each category forms its own section, sorted by
            ' name.
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.Category c on c.categorycode=d.categorycode where isnull(Trantype,'') not in('AP','RE')"
            Dwd = Dwd & " and isnull(d.categorycode,'') not in('GST3P','') and sno=1 group by d.categorycode,categoryname,Metal"
            ' A category and metal is kept only if at least one of its figures is non-zero after
            ' rounding to three decimals.
            Dwd = Dwd & " having (cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 "
            Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
            Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 "
            Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 "
            Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
            Dwd = Dwd & " or cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) <>0)"
            Dwd = Dwd & " union all "
            ' Inside each category section the order is name row (4), customer rows (42), then
            ' TOTAL (43). These rows share Category and MetalOrder and differ only in Sno.
            Dwd = Dwd & " Select 43 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,categoryname Category,'TOTAL' CusName,"
            Dwd = Dwd & " 0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
            ' Example: a receipt stored as GrsWeight +3.000 was flipped to -3.000 earlier, so it
            ' shows here as R_GrsWt 3.000. Pure weight was not flipped, so positive Weight still
            ' counts as received.
            Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) R_GrsWt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) I_GrsWt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
            ' In the category-wise rows, closing pure weight is built from GrsWeight, not from the
            ' pure Weight column.
            Dwd = Dwd & " cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt"
            Dwd = Dwd & " from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.Category c on c.categorycode=d.categorycode where isnull(Trantype,'') not in('AP','RE')"
            Dwd = Dwd & " and isnull(d.categorycode,'') not in('GST3P','')  and sno=1 group by d.categorycode,categoryname,Metal "
            Dwd = Dwd & " having (cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 "
            Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
            Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 "
            Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 "
            Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
            Dwd = Dwd & " or cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) <>0)"

            Dwd = Dwd & " union all"
            ' MAINDB..Customer uses the database's default schema.
            Dwd = Dwd & " Select 42 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,CategoryName Category,(select top 1 cusname from " & MAINDB & "..Customer where Cuscode=d.cuscode) CusName,"
            ' These customer rows use the same formulas as the TOTAL row, with one row per
            ' customer within each category and metal.
            Dwd = Dwd & " d.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) R_GrsWt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) I_GrsWt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
            Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
            Dwd = Dwd & " cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt"
            Dwd = Dwd & " from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
            ' The inner join to Category drops rows whose code is unmatched, and sno = 1 keeps
            ' period rows only.
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.Category c on c.categorycode=d.categorycode where isnull(Trantype,'') not in('AP','RE')  and sno=1 "
            Dwd = Dwd & " and isnull(d.categorycode,'') not in('GST3P','')"
            ' For SRR84 and SRR85 one customer code is taken out of the per-customer rows. It is
            ' then listed again below, one row per RefNo and only for its negative GrsWeight rows,
            ' so each of its vouchers appears separately.
            If UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Then
                ' The code is compared as a numeric literal against the stored CusCode; only this
                ' exact value is excluded.
                Dwd = Dwd & " and isnull(d.CusCode,0) not in(69.00002)"

                ' Grouping by customer within category and metal gives one row per customer. The
                ' HAVING drops customers whose figures all round to zero.
                Dwd = Dwd & " group by d.categorycode,categoryname,Metal ,d.cuscode "
                Dwd = Dwd & " having (cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) <>0)"
                Dwd = Dwd & " union all"
                ' The columns and formulas match the general customer rows, so the listed vouchers
                ' line up with the rows above them.
                Dwd = Dwd & " Select 42 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,CategoryName Category,(select top 1 cusname from " & MAINDB & "..Customer where Cuscode=d.cuscode) CusName,"
                Dwd = Dwd & " d.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
                Dwd = Dwd & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
                Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
                Dwd = Dwd & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
                Dwd = Dwd & " cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt"
                Dwd = Dwd & " from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.Category c on c.categorycode=d.categorycode where isnull(Trantype,'') not in('AP','RE')  and sno=1 "
                Dwd = Dwd & " and isnull(d.categorycode,'') not in('GST3P','')"
                ' After the earlier sign flip, negative GrsWeight rows are those stored as
                ' receipts. Only this customer's received gross weight is therefore listed here.
                Dwd = Dwd & " and isnull(d.CusCode,0) in(69.00002) and isnull(Grsweight,0)<0 "
                ' Adding d.refno to the grouping splits the customer's figures into one row per
                ' voucher, all showing the same CusName and CusCode.
                Dwd = Dwd & " group by d.categorycode,categoryname,Metal ,d.cuscode,d.refno "
                Dwd = Dwd & " having (cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) <>0)"
            Else
                ' For other codes, every customer is summed into a single row per category and
                ' metal.
                Dwd = Dwd & " group by d.categorycode,categoryname,Metal ,d.cuscode "
                Dwd = Dwd & " having (cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
                Dwd = Dwd & " or cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) <>0)"
            End If
            Dwd = Dwd & " union all "
            ' Sno 42 'XAC' rows repeat each category's closing per metal in one summary section,
            ' and every other figure column is NULL.
            Dwd = Dwd & " Select 42 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,CategoryName CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
            ' The 'XAC' summary also leaves out 'CASHP', 'SMSMS' and 'SMSLO', and it fills only
            ' the closing columns.
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.Category c on c.categorycode=d.categorycode where isnull(Trantype,'') not in('AP','RE') and isnull(d.categorycode,'') not in('CASHP','','GST3P') and isnull(D.Categorycode,'')  not in('SMSMS','SMSLO')  and sno=1 group by d.categorycode,categoryname,Metal"
            Dwd = Dwd & " union all "
            ' Sno 41 heads each metal of this summary. It joins Customer, so it uses the same
            ' exclusion list but does not need a Category master row.
            Dwd = Dwd & " Select 41 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'')  not in('AP','RE') and isnull(d.categorycode,'') not in('CASHP','','GST3P')  and isnull(D.Categorycode,'')  not in('SMSMS','SMSLO')  and sno=1 group by Metal"
            Dwd = Dwd & " union all "
            ' Sno 43 gives the per-metal closing total of the summary, again built from GrsWeight.
            Dwd = Dwd & " Select 43 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,'Total' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'')  not in('AP','RE')  and isnull(d.categorycode,'') not in('CASHP','','GST3P')  and isnull(D.Categorycode,'')  not in('SMSMS','SMSLO') and sno=1  group by Metal"
            Dwd = Dwd & " union all "
            ' TOP 1 limits the CATEGORY WISE heading to one row for the whole summary section.
            Dwd = Dwd & " Select top 1 60 Sno,0,'','XAC' ,'CATEGORY WISE' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'')  not in('AP','RE')  and isnull(d.categorycode,'') not in('CASHP','','GST3P')  and isnull(D.Categorycode,'')  not in('SMSMS','SMSLO')  and sno=1  "
            Dwd = Dwd & " union all "
            ' Sno 70 closes each metal of the summary with a blank row.
            Dwd = Dwd & " Select 70 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
            Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'')  not in('AP','RE') and isnull(d.categorycode,'') not in('CASHP','','GST3P')   and isnull(D.Categorycode,'')  not in('SMSMS','SMSLO')  and sno=1  group by Metal"
        End If
        ' For SRRAL and SRRAM in the closing layout, a summary block is appended per metal under a
        ' category prefixed with 'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX', so it sorts after the customer
        ' sections. The two 298 rows are blank, and 299 is the heading. Every summary row carries
        ' its figure in Clo_PureWt and Clo_Amt. Those figures are opening credit (300), opening
        ' debit (400), opening balance (500), receipts (501), issues (502) and closing balance
        ' (503). Rows 300, 400, 501 and 502 read the SKLeds view, which is created only in the
        ' non-gross-weight branch for the four compcode values.
        If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
            ' Outside the closing layout these two codes add no summary block.
            If ChkClosing.Checked = True Then
                Dwd = Dwd & " union all  "
                ' These rows repeat the 18-column shape of the non-gross-weight query for these
                ' codes, with EntryDate and RQty, because UNION ALL pairs columns by position.
                ' UNION ALL keeps duplicates, so the two identical 298 rows give two blank lines
                ' per metal and category.
                Dwd = Dwd & " Select 298 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category category,Null EntryDate,'' CusName,0 CusCode,0 OP_PureWt,0 OP_Amt,0 RQty,0 R_GrsWt,0 R_PureWt,0 R_Amt,0 I_GrsWt,0 I_PureWt,0 I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  ,Category "
                Dwd = Dwd & " union all  "
                Dwd = Dwd & " Select 298 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category category,Null EntryDate,'' CusName,0 CusCode,0 OP_PureWt,0 OP_Amt,0 RQty,0 R_GrsWt,0 R_PureWt,0 R_Amt,0 I_GrsWt,0 I_PureWt,0 I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  ,Category "
                Dwd = Dwd & " union all  "
                ' Sno 299 is the section heading and shows the customer category as its name. The
                ' colouring loop makes it green and tall.
                Dwd = Dwd & " Select 299 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category category,Null EntryDate,Category CusName,0 CusCode,0 OP_PureWt,0 OP_Amt,0 RQty,0 R_GrsWt,0 R_PureWt,0 R_Amt,0 I_GrsWt,0 I_PureWt,0 I_Amt,Null Clo_PureWt,Null Clo_Amt from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  ,Category "
                Dwd = Dwd & " union all  "
                ' Example: opening rows summing to -2.000 pure weight give OPENING BALANCE 2.000
                ' in Clo_PureWt. The receipt and issue columns of this row also carry period
                ' figures, though the closing layout hides them.
                Dwd = Dwd & " Select 500 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category,Null EntryDate,'OPENING BALANCE' CusName,0 CusCode,cast(0 as Decimal(20,3)) OP_PureWt,cast(0 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                ' The Customer join and AP/RE exclusion match the customer rows, so this opening
                ' covers the same customers as the section above it.
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  ,Category "
                Dwd = Dwd & " union all "
                ' Example: view rows with I_PureWt 1.500 and 2.000 give ISSUE a Clo_PureWt of
                ' 3.500. The view's own MetalOrder and Metal are reused, so these rows group with
                ' the other summary rows of the same metal.
                Dwd = Dwd & " Select 502 Sno,MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category,Null EntryDate,'ISSUE' CusName,0 CusCode,  0 Op_PureWt,  0 Op_Amt,  sum(case when isnull(RQty,0)>=0 then RQty else 0 end) RQty,  sum(case when isnull(RQty,0)>=0 then R_GrsWt else 0 end) R_GrsWt,  sum(case when isnull(R_PureWt,0)>=0 then R_PureWt else 0 end) R_PureWt,  sum(case when isnull(R_Amt,0)>=0 then R_Amt else 0 end) R_Amt,  sum(case when isnull(I_GrsWt,0)>=0 then I_GrsWt else 0 end) I_GrsWt,  sum(case when isnull(I_PureWt,0)>=0 then I_PureWt else 0 end) I_PureWt,  sum(case when isnull(I_Amt,0)>=0 then I_Amt else 0 end) I_Amt, sum(isnull(I_PureWt,0)) Clo_PureWt , sum(isnull(I_Amt,0)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & " group by metalorder,metal,Category "
                Dwd = Dwd & " union all  "
                ' RECEIPT mirrors ISSUE: its closing columns hold the summed R_PureWt and R_Amt of
                ' every customer in the view.
                Dwd = Dwd & " Select 501 Sno,MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category,Null EntryDate,'RECEIPT' CusName,0 CusCode,  0 Op_PureWt,  0 Op_Amt,  sum(case when isnull(RQty,0)<0 then RQty else 0 end) RQty,  sum(case when isnull(RQty,0)<0 then R_GrsWt else 0 end) R_GrsWt,  sum(case when isnull(R_PureWt,0)<0 then R_PureWt else 0 end) R_PureWt,  sum(case when isnull(R_Amt,0)<0 then R_Amt else 0 end) R_Amt,  sum(case when isnull(I_GrsWt,0)<0 then I_GrsWt else 0 end) I_GrsWt,  sum(case when isnull(I_PureWt,0)<0 then I_PureWt else 0 end) I_PureWt,  sum(case when isnull(I_Amt,0)<0 then I_Amt else 0 end) I_Amt, sum(isnull(R_PureWt,0)) Clo_PureWt, sum(isnull(R_Amt,0)) Clo_Amt from  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & "  group by metalorder,metal,Category "
                Dwd = Dwd & " union all  "
                ' CLOSING BALANCE uses the customer-row closing formula per metal and category.
                ' With OPENING BALANCE 2.000, RECEIPT 5.000 and ISSUE 1.500, it shows 2.000 -
                ' 5.000 + 1.500 = -1.500.
                Dwd = Dwd & " Select 503 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category,Null EntryDate,'CLOSING BALANCE' CusName,0 CusCode,cast(0 as Decimal(20,3)) OP_PureWt,cast(0 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                Dwd = Dwd & "inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  ,Category "
                Dwd = Dwd & " union all "
                ' OPENING DEBIT sums the customers whose opening, after the sign change, is zero
                ' or positive. OPENING CREDIT below takes the negative ones, so the two add up to
                ' OPENING BALANCE.
                Dwd = Dwd & " Select 400 Sno,MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category,Null EntryDate,'OPENING DEBIT' CusName,0 CusCode,  0 Op_PureWt,  0 Op_Amt,  sum(case when isnull(RQty,0)>=0 then RQty else 0 end) RQty,  sum(case when isnull(RQty,0)>=0 then R_GrsWt else 0 end) R_GrsWt,  sum(case when isnull(R_PureWt,0)>=0 then R_PureWt else 0 end) R_PureWt,  sum(case when isnull(R_Amt,0)>=0 then R_Amt else 0 end) R_Amt,  sum(case when isnull(I_GrsWt,0)>=0 then I_GrsWt else 0 end) I_GrsWt,  sum(case when isnull(I_PureWt,0)>=0 then I_PureWt else 0 end) I_PureWt,  sum(case when isnull(I_Amt,0)>=0 then I_Amt else 0 end) I_Amt, sum(case when isnull(Op_PureWt,0)>=0 then Op_PureWt else 0 end) Clo_PureWt , sum(case when isnull(Op_Amt,0)>=0 then Op_Amt else 0 end) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & " group by metalorder,metal,Category "
                Dwd = Dwd & " union all  "
                ' Example: customers opening at 4.000 and -1.000 give OPENING DEBIT 4.000 and
                ' OPENING CREDIT -1.000. Their sum, 3.000, is the OPENING BALANCE of the same
                ' metal and category.
                Dwd = Dwd & " Select 300 Sno,MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category,Null EntryDate,'OPENING CREDIT' CusName,0 CusCode,  0 Op_PureWt,  0 Op_Amt,  sum(case when isnull(RQty,0)<0 then RQty else 0 end) RQty,  sum(case when isnull(RQty,0)<0 then R_GrsWt else 0 end) R_GrsWt,  sum(case when isnull(R_PureWt,0)<0 then R_PureWt else 0 end) R_PureWt,  sum(case when isnull(R_Amt,0)<0 then R_Amt else 0 end) R_Amt,  sum(case when isnull(I_GrsWt,0)<0 then I_GrsWt else 0 end) I_GrsWt,  sum(case when isnull(I_PureWt,0)<0 then I_PureWt else 0 end) I_PureWt,  sum(case when isnull(I_Amt,0)<0 then I_Amt else 0 end) I_Amt, sum(case when isnull(Op_PureWt,0)<0 then Op_PureWt else 0 end) Clo_PureWt, sum(case when isnull(Op_Amt,0)<0 then Op_Amt else 0 end) Clo_Amt from  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & "  group by metalorder,metal,Category "
            End If
        End If
        ' SmithSRR<Node_ID> receives a copy of only those report rows that belong to a customer
        ' (CusCode not 0). Heading, total and spacer rows all carry CusCode 0 and are left out. It
        ' is cleared first because SELECT ... INTO needs a new table.
        SKCLEAR("SmithSRR" & Trim(Node_ID), RepTranCon)
        ' If the copy fails, the run stops before the grid is rebound.
        If SKCREATE("Select * into " & RepTranDB & ".Dbo.SmithSRR" & Trim(Node_ID) & " from (" & Dwd & ") as b where ISNULL(cuscode,0)<>0 ", TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
            ' Repcon was opened before the layout was built, so this exit closes it.
            Repcon.Close()
            Exit Sub
        End If
        ' ORDER BY is appended only after the copy into SmithSRR<Node_ID>, because SQL Server
        ' rejects ORDER BY inside a derived table that has no TOP. This sort drives the whole
        ' layout. Category separates the sections, MetalOrder and Metal group the metals inside
        ' them, and Sno places heading, customer, total and spacer rows within each metal.
        Dwd = Dwd & " Order by category,MetalOrder,Metal,sno,CusName "
        ' The adapter runs the final text on Repcon. Its new command keeps SqlCommand's default
        ' 30-second timeout, so a report that runs longer raises an exception from Fill.
        Da = New SqlClient.SqlDataAdapter(Dwd, Repcon)
        Ds = New DataSet
        ' The DataTable is named after Node_ID, and the binding below looks it up by the same
        ' name.
        Da.Fill(Ds, "SKLedView" + Node_ID)
        ' The DataSet holds its own copy of the rows, so the connection can be closed before
        ' binding.
        Repcon.Close()
        ' Clearing the source first detaches the previous run's table before the new one, whose
        ' columns may differ, is bound.
        Msf.DataSource = Nothing
        Msf.DataSource = Ds.Tables("SKLedView" + Node_ID)
        ' Columns are addressed by position, and positions follow the SELECT list of the query
        ' that ran. They differ between options: the category-wise query has no EntryDate, and the
        ' RQty column exists only for the four compcode values. Adding or moving a selected column
        ' changes which column each statement below hides or sizes.
        If ChkClosing.Checked = False Then
            ' Columns 0 to 3 (Sno, MetalOrder, Metal and Category in every query) only drive
            ' sorting and colouring and are hidden in every layout.
            Msf.Cols(0).Visible = False : Msf.Cols(1).Visible = False : Msf.Cols(2).Visible = False : Msf.Cols(3).Visible = False
            Msf.Cols(4).Width = 80 : Msf.Cols(5).Width = 200 : Msf.Cols(6).Visible = False
            If ChkCategoryWise.Checked = True Then
                Msf.Cols(7).Visible = False : Msf.Cols(8).Visible = False : Msf.Cols(9).Width = 70 : Msf.Cols(10).Visible = False
                Msf.Cols(11).Visible = False : Msf.Cols(12).Width = 70 : Msf.Cols(13).Width = 70 : Msf.Cols(14).Visible = False
                Msf.Cols(15).Width = 80 : Msf.Cols(16).Visible = False
            Else
                If ChkTransaction.Checked = True Then
                    ' Opening pure weight and amount, columns 7 and 8 in the queries that have
                    ' EntryDate, are hidden whenever the transaction option is on.
                    Msf.Cols(7).Visible = False
                    Msf.Cols(8).Visible = False
                    ' These four codes produce the query with RQty, which moves every later column
                    ' one place to the right compared with other codes.
                    If UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then
                        If ChkGrsWt.Checked = False Then
                            ' Without gross weight this shows received pieces (9), received pure
                            ' weight and amount (11, 12) and issued pure weight and amount (14,
                            ' 15). The gross-weight columns 10 and 13 and the closing columns 16
                            ' and 17 are hidden.
                            Msf.Cols(9).Width = 70 : Msf.Cols(10).Visible = False : Msf.Cols(11).Width = 100 : Msf.Cols(12).Width = 100 : Msf.Cols(13).Visible = False
                            Msf.Cols(14).Width = 100 : Msf.Cols(15).Width = 100 : Msf.Cols(16).Visible = False : Msf.Cols(17).Visible = False
                        Else
                            ' The gross-weight query shows received pieces (9), received gross
                            ' weight (10) and issued gross weight (13). The pure weight, amount
                            ' and closing columns are hidden.
                            Msf.Cols(9).Width = 70 : Msf.Cols(10).Width = 100 : Msf.Cols(11).Visible = False : Msf.Cols(12).Visible = False : Msf.Cols(13).Width = 100 : Msf.Cols(14).Visible = False
                            Msf.Cols(15).Visible = False : Msf.Cols(16).Visible = False : Msf.Cols(17).Visible = False
                        End If
                    Else
                        ' Without RQty, column 9 is received gross weight and 12 issued gross
                        ' weight, both hidden. Received and issued pure weight and amount (10, 11,
                        ' 13, 14) show, and closing (15, 16) is hidden.
                        Msf.Cols(9).Visible = False : Msf.Cols(10).Width = 70 : Msf.Cols(11).Width = 70 : Msf.Cols(12).Visible = False
                        Msf.Cols(13).Width = 70 : Msf.Cols(14).Width = 70 : Msf.Cols(15).Visible = False : Msf.Cols(16).Visible = False
                    End If
                Else
                    ' Without the transaction option every figure column from opening to closing
                    ' is shown at a fixed width.
                    Msf.Cols(7).Width = 80 : Msf.Cols(8).Width = 90 : Msf.Cols(9).Width = 70 : Msf.Cols(10).Width = 70
                    Msf.Cols(11).Width = 70 : Msf.Cols(12).Width = 70 : Msf.Cols(13).Width = 70 : Msf.Cols(14).Width = 70
                    Msf.Cols(15).Width = 80 : Msf.Cols(16).Width = 90
                End If
            End If
        Else
            ' The closing layout hides every column except the name and the closing figures.
            Msf.Cols(0).Visible = False : Msf.Cols(1).Visible = False : Msf.Cols(2).Visible = False : Msf.Cols(3).Visible = False
            ' In the layout without RQty, columns 15 and 16 are Clo_PureWt and Clo_Amt, the two
            ' figures widened to 150.
            Msf.Cols(4).Width = 80 : Msf.Cols(5).Width = 500 : Msf.Cols(6).Visible = False : Msf.Cols(7).Visible = False : Msf.Cols(8).Visible = False : Msf.Cols(9).Visible = False : Msf.Cols(10).Visible = False : Msf.Cols(11).Visible = False
            Msf.Cols(12).Visible = False : Msf.Cols(13).Visible = False : Msf.Cols(14).Visible = False : Msf.Cols(15).Width = 150 : Msf.Cols(16).Width = 150
            ' SRRAL and SRRAM hide two more columns and let the grid size the rest to their
            ' content.
            If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
                ' Column 4 is EntryDate. AutoSizeCols then sizes the remaining columns to their
                ' content, replacing the widths set just above.
                Msf.Cols(4).Visible = False : Msf.Cols(15).Visible = False
                Msf.AutoSizeCols()
            End If
        End If
        Msf.Refresh() : Msf.Focus()
        Dim pdStyle As C1.Win.C1FlexGrid.CellStyle
        ' Each style is registered on the grid by name and then given its back colour; the loop
        ' below applies them cell by cell.
        pdStyle = Msf.Styles.Add("Yellow")
        pdStyle.BackColor = Color.FromArgb(255, 255, 192)

        Dim odStyle As C1.Win.C1FlexGrid.CellStyle
        odStyle = Msf.Styles.Add("Cyan")
        odStyle.BackColor = Color.FromArgb(192, 255, 255)

        Dim wdStyle As C1.Win.C1FlexGrid.CellStyle
        wdStyle = Msf.Styles.Add("White")
        ' White is used for customer rows and for every Sno that the loop does not list.
        wdStyle.BackColor = Color.White

        Dim bdStyle As C1.Win.C1FlexGrid.CellStyle
        bdStyle = Msf.Styles.Add("Blue")
        bdStyle.BackColor = Color.LightBlue

        Dim greenStyle As C1.Win.C1FlexGrid.CellStyle
        greenStyle = Msf.Styles.Add("Green")
        greenStyle.BackColor = Color.FromArgb(192, 255, 192)
        ' The 12 pt bold font is attached to the green style only, which is why heading rows are
        ' made taller.
        Dim M As New Font("MS Sans Serif", 12, FontStyle.Bold)
        greenStyle.Font = M

        Dim roseStyle As C1.Win.C1FlexGrid.CellStyle
        roseStyle = Msf.Styles.Add("Rose")
        roseStyle.BackColor = Color.MistyRose

        Dim grdStyle As C1.Win.C1FlexGrid.CellStyle
        grdStyle = Msf.Styles.Add("Gray")
        grdStyle.BackColor = Color.LightGray

        Dim Orange As C1.Win.C1FlexGrid.CellStyle
        Orange = Msf.Styles.Add("Orange")
        Orange.BackColor = Color.FromArgb(255, 224, 192)
        ' cnt2 is reset before being reused as the column index of the colouring loop.
        cnt2 = 0
        ' Row colour comes from the Sno read in column 0 of each data row; row 0 is the header.
        ' Green, with a 12 pt bold font and a taller row, marks headings (0, 20, 40, 60, 299).
        ' White marks customer rows (2), yellow marks metal headings (1, 21, 31, 41), and cyan
        ' marks totals (3, 6, 23, 33, 43, 503). Orange is used for 4, rose for 5 and 500, light
        ' blue for 7 and grey for 9999; anything else is white. A new Sno value must be added here
        ' to get its own colour.
        For cnt = 1 To Msf.Rows.Count - 1
            ' Val reads the Sno text in column 0, so a row is judged by that number alone. The
            ' test for 0 also covers the blank top row of the gross-weight layout.
            If Val(Msf(cnt, 0)) = 0 Or Val(Msf(cnt, 0)) = 40 Or Val(Msf(cnt, 0)) = 20 Or Val(Msf(cnt, 0)) = 60 Or Val(Msf(cnt, 0)) = 299 Then
                For cnt2 = 0 To Msf.Cols.Count - 1
                    ' The style is set on every column, hidden ones included, so a column shown
                    ' later keeps the row colour.
                    Msf.SetCellStyle(cnt, cnt2, greenStyle)
                Next
                ' A height of 30 leaves room for the 12 pt bold heading font.
                Msf.Rows(cnt).Height = 30
            ElseIf Val(Msf(cnt, 0)) = 2 Then
                ' Customer rows (Sno 2) are painted white across every column.
                For cnt2 = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, cnt2, wdStyle)
                Next
            ElseIf Val(Msf(cnt, 0)) = 1 Or Val(Msf(cnt, 0)) = 21 Or Val(Msf(cnt, 0)) = 31 Or Val(Msf(cnt, 0)) = 41 Then
                ' Metal headings of the main, approval, repair and category blocks all get the
                ' yellow style.
                For cnt2 = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, cnt2, pdStyle)
                Next
            ElseIf Val(Msf(cnt, 0)) = 3 Or Val(Msf(cnt, 0)) = 23 Or Val(Msf(cnt, 0)) = 33 Or Val(Msf(cnt, 0)) = 43 Or Val(Msf(cnt, 0)) = 503 Then
                ' The totals of the other-compcode layout (3), approval (23), repair (33) and
                ' category summary (43), and the CLOSING BALANCE row (503), are cyan.
                For cnt2 = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, cnt2, odStyle)
                Next
            ElseIf Val(Msf(cnt, 0)) = 4 Then
                ' Sno 4 covers TOTAL DEBIT and the category-name rows of the category-wise query.
                For cnt2 = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, cnt2, Orange)
                Next
            ElseIf Val(Msf(cnt, 0)) = 5 Or Val(Msf(cnt, 0)) = 500 Then
                ' BALANCE (5) and OPENING BALANCE (500) share the rose style.
                For cnt2 = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, cnt2, roseStyle)
                Next
            ElseIf Val(Msf(cnt, 0)) = 6 Then
                ' The 'ZZZZZZZZZZZZZZZ' Total rows (6) are cyan like the other totals.
                For cnt2 = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, cnt2, odStyle)
                Next
            ElseIf Val(Msf(cnt, 0)) = 7 Then
                For cnt2 = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, cnt2, bdStyle)
                Next
            ElseIf Val(Msf(cnt, 0)) = 9999 Then
                For cnt2 = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, cnt2, grdStyle)
                Next
            Else
                ' Every other Sno falls through to white. This includes spacers 10, 11, 30, 50 and
                ' 70, approval and repair customers 22 and 32, category rows 42, and summary rows
                ' 298, 300, 400, 501 and 502.
                For cnt2 = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, cnt2, wdStyle)
                Next
            End If
        Next
        ' Free merging lets adjacent cells with equal text merge, in the rows and columns where
        ' merging is allowed.
        Msf.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

        ' FileClose with no argument closes every file opened through FileOpen. Reopening
        ' InteropError.txt for Output then truncates it, leaving only the single empty line
        ' printed below.
        FileClose()
        ' The message appears only after the grid is bound, sized and coloured.
        MsgBox("Process Finished")
        ' Output mode creates InteropError.txt in SKCurDir when it is missing.
        FileOpen(1, SKCurDir & "\InteropError.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        PrintLine(1, "")
        ' FileClose(1) releases file number 1, so a later FileOpen with that number does not find
        ' it still in use.
        FileClose(1)
    End Sub
End Class
