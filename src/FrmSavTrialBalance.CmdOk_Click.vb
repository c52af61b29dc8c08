' Builds a trial balance in two phases. First, signed ledger movements from every branch database
' are inserted into a per-node work table named SKSavTri plus Node_ID. Then one UNION ALL query
' reads that table back into the grid. The project, branch, group and subgroup choices become a
' single SQL filter that is pasted into every source statement. For each Branch row, the purchase,
' savings, deposit, loan and collection tables supply opening rows (Sno 0) and period rows (Sno
' 1). Check boxes then choose branch breakup, the opening/period/closing columns and the group and
' subgroup subtotals, and the grid colours each row by its Sno.
Imports System.Data.SqlClient
Partial Public Class FrmSavTrialBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole report on each OK click. Control falls straight through five stages: the
    ''' filters are built, the per-branch inserts run, the work table gets its group columns, the
    ''' final query is built and run, and the grid is styled. It leaves early only when a needed
    ''' ParamControl code reads as zero or when SKCREATE1 returns False. Nothing is kept between
    ''' clicks: the work table is rebuilt and the grid rebound every time. All SQL is assembled as
    ''' text, so dates are written as dd/MMM/yyyy literals inside the statements.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim TranSaccobr As SqlConnection
        Dim SqlConn As SqlConnection
        Dim mysqlcommand As SqlDataAdapter
        Dim mysqlcommand1 As SqlDataAdapter
        Dim Dtt As DataTable
        Dim mChkFlg As Boolean
        Dim mDaySale, mCrSale, mCse As Double
        Dim mincrSalesman As Double
        Dim mSQuery As String = ""
        Dim Mquery2 As String = ""
        mincrSalesman = 0
        mDaySale = 0
        mCrSale = 0
        mCse = 0
        Dim mi, j As Integer
        Dim SqlQuery As String
        Dim sBranchname As String
        Dim ds As DataSet
        ' Rebuilds the list view's columns on every click. The RefNo column is added with width 0,
        ' so it holds its place in the column order but takes no visible space.
        Me.LstReport.Clear()
        Me.LstReport.Columns.Add("RefNo", 0, HorizontalAlignment.Right)
        Me.LstReport.Columns.Add("A/c Name", 330, HorizontalAlignment.Left)
        ' With weight shown, both weight columns get width 90. Otherwise they are still added, but
        ' with width 0. The list view therefore has six columns in both cases, and the positions
        ' of the columns after A/c Name do not depend on the weight box.
        If chkweight.Checked = True Then
            Me.LstReport.Columns.Add("Debit_Amount", 115, HorizontalAlignment.Right)
            Me.LstReport.Columns.Add("Credit_Amount", 115, HorizontalAlignment.Right)
            Me.LstReport.Columns.Add("Credit_Wt", 90, HorizontalAlignment.Right)
            Me.LstReport.Columns.Add("Debit_Wt", 90, HorizontalAlignment.Right)
        Else
            Me.LstReport.Columns.Add("Debit_Amount", 115, HorizontalAlignment.Right)
            Me.LstReport.Columns.Add("Credit_Amount", 115, HorizontalAlignment.Right)
            Me.LstReport.Columns.Add("Debit_Wt", 0, HorizontalAlignment.Right)
            Me.LstReport.Columns.Add("Credit_Wt", 0, HorizontalAlignment.Right)
        End If
        mSQuery = ""


        mChkFlg = False
        Dim mprojectSring As String = ""
        mi = 0
        ' Collects the numeric code of every chosen project. Each item's text is trimmed,
        ' everything after the first backtick is taken and passed through Val, so an item reading
        ' Shop`12 contributes 12 followed by a comma. Text without a backtick makes InStr return
        ' 0, so Mid starts at the first character and Val reads any leading digits. Text that
        ' starts with a letter therefore gives 0.
        For mi = 0 To Me.CboProject.Items.Count - 1
            ' The second test makes the first item act as a select-all switch: while it is
            ' checked, every item adds its code, including the first item itself, whatever the
            ' item's own check state. When nothing is checked the string stays empty and no
            ' project condition is added, which leaves every project in.
            If Me.CboProject.Items(mi).Checked = True Or Me.CboProject.Items(0).Checked = True Then
                mprojectSring = mprojectSring & Val(Trim(Mid(Trim(Me.CboProject.Items(mi).Text), InStr(Trim(Me.CboProject.Items(mi).Text), "`") + 1))) & ","
            End If
        Next
        ' Turns the collected codes into a WHERE fragment. For codes 3 and 12 the string is 3,12,
        ' with a trailing comma. The comma is cut and the result becomes and
        ' isnull(d.projectcode,0) in (3,12). A source row with a null project code is therefore
        ' matched as project 0.
        If Trim(mprojectSring) <> "" Then
            If Mid(Trim(mprojectSring), Len(Trim(mprojectSring)), 1) = "," Then
                mprojectSring = Mid(Trim(mprojectSring), 1, Len(Trim(mprojectSring)) - 1)
            End If
            mprojectSring = " and isnull(d.projectcode,0) in (" & Trim(mprojectSring) & ") "
        End If

        Dim mbranchstring As String
        mbranchstring = ""
        mbranchstring = ""


        ' Builds the branch list the same way as the project list, from the text after the
        ' backtick. Unlike the project list it has no select-all shortcut: only items that are
        ' themselves checked are counted.
        For j = 0 To Me.CboBranch.Items.Count - 1
            If Me.CboBranch.Items(j).Checked = True Then
                ' An item whose first ten characters trim to exactly ALL is skipped. If only that
                ' item is checked, the branch list stays empty and no branch condition is added,
                ' so every branch's rows are read.
                If Trim(Mid(Trim(Me.CboBranch.Items(j).Text), 1, 10)) <> "ALL" Then
                    mbranchstring = mbranchstring & Val(Trim(Mid((Me.CboBranch.Items(j).Text), InStr(Trim(Me.CboBranch.Items(j).Text), "`") + 1))) & ","
                End If
            End If
        Next
        If Trim(mbranchstring) = "" Then
        Else
            If Trim(mbranchstring) = "0" Then GoTo allbranch1
            ' Every appended code ends in a comma, so any non-empty list reaches this step. Codes
            ' 1 and 4 become and D.branch in(1,4) once the comma is cut.
            If Mid(Trim(mbranchstring), Len(Trim(mbranchstring)), 1) = "," Then
                mbranchstring = Mid(RTrim(mbranchstring), 1, Len(RTrim(mbranchstring)) - 1)
                mbranchstring = " and D.branch in(" & mbranchstring & ") "
            End If
        End If
allbranch1:

        ' From here on, mprojectSring holds every filter and is appended unchanged to the WHERE
        ' clause of each source statement in the loop. Each of those statements must therefore
        ' alias its table as D, and that table must carry the columns the chosen clauses name:
        ' projectcode, branch, CusCode and, for the AUDT choice, OthRemrks.
        mprojectSring = mprojectSring & mbranchstring

        ' The group text AUDT is matched regardless of case and is not treated as a group name: it
        ' keeps only rows whose OthRemrks is null or empty. Any other non-blank group text
        ' restricts rows to accounts whose AcSubGroup in the TRANDB account master equals that
        ' text exactly.
        If UCase(Trim(CboGroup.Text)) = "AUDT" Then
            mprojectSring = mprojectSring & " and isnull(D.OthRemrks,'')='' "
        ElseIf Trim(Me.CboGroup.Text) <> "" Then
            ' Single quotes in the group name are doubled, so a name such as Dealer's becomes
            ' Dealer''s and stays one SQL string literal inside the subquery.
            mprojectSring = mprojectSring & " and D.CusCode in(Select Distinct Cuscode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(AcSubGroup,'')='" & Replace(Trim(CboGroup.Text), "'", "''") & "') "
        End If

        ' The subgroup condition is added independently of the group condition. Choosing both
        ' keeps only accounts whose AcSubGroup and AcSubLedGroup both match. The AUDT special case
        ' does not apply to this box.
        If Trim(Me.CboSubGroup.Text) <> "" Then
            mprojectSring = mprojectSring & " and D.CusCode in(Select Distinct Cuscode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(AcSubLedgroup,'')='" & Replace(Trim(CboSubGroup.Text), "'", "''") & "') "
        End If


        ' mChkFlg is True before the first source statement is built, and every block sets it True
        ' again. None of the into clauses below is therefore added, and each source is sent as an
        ' INSERT INTO the table created next.
        mChkFlg = True
        ' The work table name carries Node_ID, so each node gets its own table. SKCLEAR is called
        ' on that name before SKCREATE receives the CREATE TABLE statement. Both calls are given
        ' TranCon, the same connection every insert in the loop is given.
        SKCLEAR("SKSavTri" & Node_ID, TranCon)
        ' The inserts below give no column list, so every source SELECT must return exactly these
        ' sixteen columns in this order, from SavNo to Weight. Sno 0 marks an opening-balance row
        ' dated at the From date, and Sno 1 marks a row dated inside the period; the final query
        ' relies on this to separate opening from period figures. Amount keeps two decimals and
        ' Weight three, so inserted sums are stored at those scales.
        SKCREATE("Create Table SKSavTri" & Node_ID & "(SavNo varchar(40),CusName varchar(100),CusCode Decimal(20,5),Sno BIGINT,Rdate SMALLDATETIME,Refno BIGINT,BillNo varchar(40),yearcontrol VARCHAR(4),RecIssNo BIGINT,Branch INT,IssBranch VARCHAR(5),ProName VARCHAR(100),SubProName VARCHAR(100),CString VARCHAR(5), Amount DECIMAL(17,2),Weight DECIMAL(17,3))", TranCon)
        mSQuery = ""
        SqlConn = New SqlConnection
        SqlQuery = ""
        SqlConn.ConnectionString = MainStr
        mysqlcommand = New SqlDataAdapter
        ' The branch list is read through MainStr. The database part before .dbo is empty, so the
        ' name resolves in that connection's current database, and only branches of the current
        ' compcode are returned. If none come back, the loop inserts nothing and the report shows
        ' only the Total and Difference rows, with empty figures.
        SqlQuery = "Select * from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "'"
        mysqlcommand = New SqlDataAdapter(SqlQuery, SqlConn)
        Dtt = New DataTable
        ' Fill opens SqlConn, which was created closed, reads every branch row into Dtt and closes
        ' the connection again.
        mysqlcommand.Fill(Dtt)
        j = 0
        ' Everything up to the matching Next runs once per branch row and writes that branch's
        ' opening and period movements into the same work table. Rows from different branches are
        ' combined only later, when the final query groups by account.
        For j = 0 To Dtt.Rows.Count - 1
            ' Builds a four-part prefix: the bracketed server name, then the branch's compCode
            ' joined to the last four characters of TRANDB, then .Dbo. For server SRV1, compCode
            ' XYZ and TRANDB TRAN1234 this gives [SRV1].XYZ1234.Dbo., so each branch's tables are
            ' reached through that branch's server name. TRANDB must be at least four characters
            ' long, because Mid rejects a start position below 1.
            sBranchname = "[" & Trim(Dtt.Rows(j).Item("ServerName")) & "]" & "." & Trim(Dtt.Rows(j).Item("compCode")) & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " union all "
            ' Opening balances are built only when the between-dates-only box is clear. When it is
            ' checked, the table holds only rows dated inside the period, so every closing figure
            ' reduces to the period movement alone.
            If chkbetweendateonly.Checked = False Then
                ' Each opening row is a Sno 0 row dated at the From date, with blank voucher
                ' fields and the text Opening Balance. The amount CASE keys on ConvertString. For
                ' a blank value and for WC, a receipt (RecIss R) counts as plus and anything else
                ' as minus. WR reverses this, so an issue (I) counts as plus. Any other value,
                ' such as CW, adds nothing to Amount.
                mSQuery = mSQuery & "select ' ' SavNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,'' IssBranch,'' ProName,'Opening Balance' SubProName,'' CString,sum(case isnull(ConvertString,'') when '' "
                mSQuery = mSQuery & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
                mSQuery = mSQuery & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
                mSQuery = mSQuery & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
                mSQuery = mSQuery & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
                ' Weight counts only for WC, WR and CW rows; a blank ConvertString adds no weight.
                ' A receipt adds PureWeight as it is. Any other row subtracts PureWeight scaled up
                ' by the account's purity and rounded to three places. For PureWeight 4.6 and
                ' purity 92 the row adds -round(4.6/0.92,3), which is -5.000. With no purity on
                ' record, isnull supplies 100 and 4.6 is subtracted unchanged.
                mSQuery = mSQuery & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                mSQuery = mSQuery & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                mSQuery = mSQuery & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight "
                If mChkFlg = False Then
                    mSQuery = mSQuery & " into SKSavTri" & Node_ID
                End If
                ' OpeningBal is read with no date condition, so all of its rows count as opening.
                ' The acheadmaster join has no database prefix, so it resolves in the database of
                ' the connection the statement runs on, not in the branch database that
                ' sBranchname names.
                mSQuery = mSQuery & " from " & sBranchname & "OpeningBal D left join acheadmaster a on a.cuscode=d.cuscode "
                ' Rows with a null or zero account code are dropped in this source only. Rows
                ' whose de flag is Y are left out here, as in every other source.
                mSQuery = mSQuery & " where isnull(d.cuscode,0)<>0  and isnull(d.de,'')<>'Y' " & mprojectSring
                ' Grouping by account and branch collapses all opening entries into one row per
                ' account per branch, whatever their dates or voucher numbers.
                mSQuery = mSQuery & " group by a.cuscode,d.cuscode,d.branch"
                ' The INSERT INTO prefix is added to each source statement, and the statement is
                ' sent on its own through SKCREATE. One branch can therefore produce up to 21
                ' separate inserts rather than one combined statement.
                SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                ' Clearing mSQuery after each insert means every following block starts from an
                ' empty string, so its union all prefix test finds nothing to join.
                mSQuery = ""
                mChkFlg = True


                If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " union all "
                mSQuery = mSQuery & "select ' ' SavNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,'' IssBranch,'' ProName,'Opening Balance' SubProName,'' CString,sum(case isnull(ConvertString,'') when '' "
                mSQuery = mSQuery & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
                mSQuery = mSQuery & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
                mSQuery = mSQuery & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
                mSQuery = mSQuery & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
                mSQuery = mSQuery & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                mSQuery = mSQuery & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                mSQuery = mSQuery & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight "
                If mChkFlg = False Then
                    mSQuery = mSQuery & " into SKSavTri" & Node_ID
                End If
                mSQuery = mSQuery & " from " & sBranchname & "DPurchase D left join acheadmaster a on a.cuscode=d.cuscode "
                ' Purchase entries dated before the From date are folded into the same kind of Sno
                ' 0 opening row. The comparison is strict, so an entry dated on the From date
                ' itself goes to the period block instead.
                mSQuery = mSQuery & " where Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & mprojectSring
                mSQuery = mSQuery & " group by a.cuscode,d.cuscode,d.branch"
                SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                mSQuery = ""
                mChkFlg = True
            End If
            If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " Union All "
            ' Period purchase rows keep their own date, reference, bill, year-control and issue
            ' numbers, with Sno 1. isnull(d.Branch,'') sends an empty string for a missing branch,
            ' which becomes 0 in the INT Branch column.
            mSQuery = mSQuery & " select ' ' SavNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,1 as Sno,Rdate,Refno,isnull(billno,'') BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,isnull(d.IssBranch,'') IssBranch,P.ProName,'' SubProName,isnull(ConvertString,'') CString,sum(case isnull(ConvertString,'') when '' "
            mSQuery = mSQuery & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
            mSQuery = mSQuery & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
            mSQuery = mSQuery & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
            mSQuery = mSQuery & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
            mSQuery = mSQuery & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            mSQuery = mSQuery & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            mSQuery = mSQuery & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight"
            If mChkFlg = False Then
                mSQuery = mSQuery & " into SKSavTri" & Node_ID
            End If
            mSQuery = mSQuery & " from " & sBranchname & "DPurchase D left join acheadmaster a on a.cuscode=d.cuscode "
            ' The product master in MAINDB supplies ProName. The outer join keeps purchase rows
            ' whose product code has no match, with a null product name.
            mSQuery = mSQuery & " Left Outer Join " & MAINDB & ".Dbo.Product P on P.Procode=D.Procode"
            ' BETWEEN includes both ends, so entries dated on the From date and on the To date
            ' both count as period movement.
            mSQuery = mSQuery & " where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & mprojectSring
            ' Grouping by date, RecIss, ConvertString and the voucher fields keeps the receipts
            ' and issues of one voucher as separate rows. The transaction layout later needs this
            ' to show period debits and credits apart rather than netted.
            mSQuery = mSQuery & " group by Rdate,RecIss,convertString,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),isnull(d.IssBranch,''),P.Proname,Billno,d.cuscode,a.cuscode"
            SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
            mSQuery = ""
            mChkFlg = True

            ' The savings control code is looked up inside the branch loop, after this branch's
            ' purchase rows are already inserted; company KGL12 skips the lookup. SavCode is not
            ' declared in this method, and every savings query below reuses its value.
            If SavingsAllow = True Then
                If UCase(Trim(compcode)) <> "KGL12" Then
                    SavCode = Val(SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
                    ' A zero code stops the report with a message. Rows already inserted for
                    ' earlier sources and branches stay in the work table, the list view has
                    ' already been cleared, and the grid keeps whatever it showed before.
                    If Val(SavCode) = 0 Then
                        MsgBox("Please Set SAVINGSCODE in ParamControl")
                        Exit Sub
                    End If
                End If
            End If

            ' Deposits need DEPOSITCODE for every company, with no KGL12 exception, and a zero
            ' value ends the report in the same way.
            If DepositAllow = True Then
                DepositCode = Val(SKPARAMCONTROL("DEPOSITCODE", "ParamLong"))
                If Val(DepositCode) = 0 Then
                    MsgBox("Please Set DEPOSITCODE in ParamControl")
                    Exit Sub
                End If
            End If

            ' For KGL12 this whole savings section is skipped, so neither SavTran nor SavTranL is
            ' read for that company.
            If UCase(Trim(compcode)) <> "KGL12" Then
                If chkbetweendateonly.Checked = False Then
                    If SavingsAllow = True Then
                        If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " union all "
                        ' Savings opening rows for ordinary accounts carry the savings number in
                        ' SavNo, a plain signed amount (receipt plus, anything else minus) and
                        ' zero weight. The control account SavCode is excluded here and handled by
                        ' the next query, which also carries its weight.
                        mSQuery = mSQuery & "select d.SavNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,' ' IssBranch,' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                        mSQuery = mSQuery & " 0 Weight "
                        If mChkFlg = False Then
                            mSQuery = mSQuery & " into SKSavTri" & Node_ID
                        End If
                        ' Savings rows need Projectcode 1 on top of the shared filter. When
                        ' projects are selected, savings rows are therefore kept only if project 1
                        ' is among the chosen codes.
                        mSQuery = mSQuery & " from " & sBranchname & "SavTran D where isnull(D.Projectcode,0)=1 and Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' and cuscode not in(" & Val(SavCode) & ") " & mprojectSring
                        mSQuery = mSQuery & " group by d.cuscode,d.savno,d.branch"
                        SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                        mSQuery = ""
                        mChkFlg = True


                        If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " union all "
                        ' With scheme breakup, the scheme code is appended to the customer name
                        ' with no separator; for example, name ABC and scheme 7 give ABC7. The
                        ' final query groups by name, so each scheme of the control account then
                        ' appears as its own ledger line.
                        If ChkSchemeBreakUp.Checked = True Then
                            mSQuery = mSQuery & "select d.SavNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode)+cast(d.schemecode as varchar(40)) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,' ' IssBranch,' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                        Else
                            mSQuery = mSQuery & "select d.SavNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,' ' IssBranch,' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                        End If
                        ' Unlike ordinary savings rows, the control account's rows carry a signed
                        ' weight, with receipts plus and others minus, and without any purity
                        ' scaling.
                        mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(weight,0) else -isnull(weight,0) end)),0) Weight "
                        ' cuscode in (SavCode) selects only the control account. It mirrors the
                        ' not in used above, so the two queries divide the savings accounts
                        ' between them.
                        mSQuery = mSQuery & " from " & sBranchname & "SavTran D where  isnull(D.Projectcode,0)=1 and Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' and cuscode in(" & Val(SavCode) & ") " & mprojectSring
                        ' The grouping includes schemecode, so the control account yields one
                        ' opening row per scheme, savings number and branch even when scheme
                        ' breakup is off. Without breakup those rows share one name and are merged
                        ' again in the final query.
                        mSQuery = mSQuery & " group by d.cuscode,d.schemecode,d.savno,d.branch"
                        SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                        mSQuery = ""
                        mChkFlg = True
                    End If
                End If

                If SavingsAllow = True Then
                    If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " Union All "
                    ' Period savings rows for ordinary accounts use Recdate as Rdate and, like
                    ' their opening rows, add zero weight.
                    mSQuery = mSQuery & " select d.SavNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,'' BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                    mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                    mSQuery = mSQuery & " 0 Weight "
                    If mChkFlg = False Then
                        mSQuery = mSQuery & " into SKSavTri" & Node_ID
                    End If
                    mSQuery = mSQuery & " from " & sBranchname & "SavTran D where isnull(D.Projectcode,0)=1 and  Recdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' and cuscode not in(" & Val(SavCode) & ") " & mprojectSring
                    mSQuery = mSQuery & " group by Recdate,RecIss,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),d.cuscode,d.savno"
                    SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                    mSQuery = ""
                    mChkFlg = True

                    If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " Union All "
                    ' Period rows for the control account use the same scheme-naming choice as its
                    ' opening rows. The opening and period rows of one scheme therefore share a
                    ' name and end up on one report line.
                    If ChkSchemeBreakUp.Checked = True Then
                        mSQuery = mSQuery & " select d.savno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode)+cast(d.schemecode as varchar(40)) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,'' BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                    Else
                        mSQuery = mSQuery & " select d.savno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,'' BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                    End If


                    mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                    mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(weight,0) else -isnull(weight,0) end)),0) Weight "
                    If mChkFlg = False Then
                        mSQuery = mSQuery & " into SKSavTri" & Node_ID
                    End If
                    mSQuery = mSQuery & " from " & sBranchname & "SavTran D where isnull(D.Projectcode,0)=1 and  Recdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' and cuscode in(" & Val(SavCode) & ") " & mprojectSring
                    mSQuery = mSQuery & " group by Recdate,RecIss,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),d.cuscode,d.schemecode,d.savno"
                    SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                    mSQuery = ""
                    mChkFlg = True


                    ' SavTranL is read only for the control account. Its opening part sits on this
                    ' path; its period part is read whether or not opening balances are included.
                    If chkbetweendateonly.Checked = False Then
                        If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " union all "

                        If ChkSchemeBreakUp.Checked = True Then
                            mSQuery = mSQuery & "select d.savno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode)+cast(d.schemecode as varchar(40)) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,' ' IssBranch,' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                        Else
                            mSQuery = mSQuery & "select d.savno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,' ' IssBranch,' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                        End If
                        mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(weight,0) else -isnull(weight,0) end)),0) Weight "
                        If mChkFlg = False Then
                            mSQuery = mSQuery & " into SKSavTri" & Node_ID
                        End If
                        ' SavTranL opening rows are limited to the account equal to SavCode and to
                        ' dates before the From date. They carry both amount and weight and are
                        ' grouped by scheme, like the SavTran control rows.
                        mSQuery = mSQuery & " from " & sBranchname & "SavTranL D where isnull(D.Projectcode,0)=1 and  Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' and cuscode=" & Val(SavCode) & " " & mprojectSring
                        mSQuery = mSQuery & " group by d.cuscode,d.schemecode,d.savno,d.branch"
                        SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                        mSQuery = ""
                    End If
                        ' mSQuery is empty here, so this period query is built fresh and needs
                        ' no union prefix.
                        If ChkSchemeBreakUp.Checked = True Then
                            mSQuery = mSQuery & " select d.savno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode)+cast(d.schemecode as varchar(40)) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,'' BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                        Else
                            mSQuery = mSQuery & " select d.savno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,'' BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                        End If
                        mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                        mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(weight,0) else -isnull(weight,0) end)),0) Weight from " & sBranchname & "SavTranL D "
                        mSQuery = mSQuery & " where  isnull(D.Projectcode,0)=1 and Recdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(de,'')<>'Y' and cuscode=" & Val(SavCode) & " " & mprojectSring
                        mSQuery = mSQuery & " group by Recdate,RecIss,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),d.cuscode,d.schemecode,d.savno"

                        SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                        mSQuery = ""
                        mChkFlg = True
                End If
            End If


            If chkbetweendateonly.Checked = False Then
                If DepositAllow = True Then
                    If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " union all "
                    ' Deposit opening rows put DepositNo in the SavNo position. Unlike savings
                    ' rows, they have no Projectcode 1 condition, so only the shared project and
                    ' branch filter applies.
                    mSQuery = mSQuery & "select d.DepositNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,' ' IssBranch,' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                    mSQuery = mSQuery & " 0 Weight "
                    If mChkFlg = False Then
                        mSQuery = mSQuery & " into SKSavTri" & Node_ID
                    End If
                    ' Ordinary deposit accounts exclude DepositCode. The control account's rows
                    ' come from the next query, with weight and the optional scheme naming.
                    mSQuery = mSQuery & " from " & sBranchname & "DepositTran D where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' and cuscode not in(" & Val(DepositCode) & ") " & mprojectSring
                    mSQuery = mSQuery & " group by d.cuscode,d.DEPOSITno,d.branch"
                    SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                    mSQuery = ""
                    mChkFlg = True


                    If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " union all "
                    If ChkSchemeBreakUp.Checked = True Then
                        ' The deposit control account gets the same optional name-plus-scheme
                        ' treatment as the savings control account, so with breakup on, each
                        ' scheme's opening balance becomes a separate ledger line.
                        mSQuery = mSQuery & "select d.DEPOSITNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode)+cast(d.schemecode as varchar(40)) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,' ' IssBranch,' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                    Else
                        mSQuery = mSQuery & "select d.DEPOSITNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,' ' IssBranch,' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                    End If
                    mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(weight,0) else -isnull(weight,0) end)),0) Weight "
                    mSQuery = mSQuery & " from " & sBranchname & "DepositTran D where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' and cuscode in(" & Val(DepositCode) & ") " & mprojectSring
                    mSQuery = mSQuery & " group by d.cuscode,d.schemecode,d.DEPOSITno,d.branch"

                    SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                    mSQuery = ""
                    mChkFlg = True

                End If
            End If
            If DepositAllow = True Then
                If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " Union All "
                ' Period deposit rows for ordinary accounts keep their voucher details with Sno 1
                ' and add zero weight.
                mSQuery = mSQuery & " select d.DepositNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,'' BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                mSQuery = mSQuery & " 0 Weight "
                If mChkFlg = False Then
                    mSQuery = mSQuery & " into SKSavTri" & Node_ID
                End If
                mSQuery = mSQuery & " from " & sBranchname & "DepositTran D where Recdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' and cuscode not in(" & Val(DepositCode) & ") " & mprojectSring
                mSQuery = mSQuery & " group by Recdate,RecIss,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),d.cuscode,d.Depositno"
                SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                mSQuery = ""
                mChkFlg = True

                If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " Union All "
                If ChkSchemeBreakUp.Checked = True Then
                    ' The deposit control account's period rows are grouped by scheme as well as
                    ' deposit number, giving one row per scheme per voucher key.
                    mSQuery = mSQuery & " select d.Depositno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode)+cast(d.schemecode as varchar(40)) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,'' BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                Else
                    mSQuery = mSQuery & " select d.Depositno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,'' BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                End If
                mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(weight,0) else -isnull(weight,0) end)),0) Weight "
                If mChkFlg = False Then
                    mSQuery = mSQuery & " into SKSavTri" & Node_ID
                End If
                mSQuery = mSQuery & " from " & sBranchname & "DepositTran D where Recdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' and cuscode in(" & Val(DepositCode) & ") " & mprojectSring
                mSQuery = mSQuery & " group by Recdate,RecIss,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),d.cuscode,d.schemecode,d.Depositno"
                SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                mSQuery = ""
                mChkFlg = True
                ' DepositTranL, like SavTranL, gives its opening rows only when opening balances
                ' are included, and its period rows always.
                If chkbetweendateonly.Checked = False Then
                    If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " union all "
                    If ChkSchemeBreakUp.Checked = True Then
                        mSQuery = mSQuery & "select d.Depositno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode)+cast(d.schemecode as varchar(40)) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,' ' IssBranch,' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                    Else
                        mSQuery = mSQuery & "select d.Depositno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,' ' IssBranch,' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                    End If

                    mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(weight,0) else -isnull(weight,0) end)),0) Weight "
                    If mChkFlg = False Then
                        mSQuery = mSQuery & " into SKSavTri" & Node_ID
                    End If
                    ' DepositTranL opening rows are limited to the deposit control account and to
                    ' dates before the From date, and are grouped by scheme, deposit number and
                    ' branch.
                    mSQuery = mSQuery & " from " & sBranchname & "DepositTranL D where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' and cuscode=" & Val(DepositCode) & " " & mprojectSring

                    mSQuery = mSQuery & " group by d.cuscode,d.schemecode,d.Depositno,d.branch"

                    SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                    mSQuery = ""
                End If
                    If ChkSchemeBreakUp.Checked = True Then
                        ' The DepositTranL period query uses the same naming and grouping as the
                        ' DepositTran control rows, so both sources merge onto one line per scheme
                        ' in the final query.
                        mSQuery = mSQuery & " select d.Depositno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode)+cast(d.schemecode as varchar(40)) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,'' BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                    Else
                        mSQuery = mSQuery & " select d.Depositno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,'' BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                    End If
                    mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                    mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(weight,0) else -isnull(weight,0) end)),0) Weight from " & sBranchname & "DepositTranL D "
                    mSQuery = mSQuery & " where Recdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(de,'')<>'Y' and cuscode=" & Val(DepositCode) & " " & mprojectSring
                    mSQuery = mSQuery & " group by Recdate,RecIss,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),d.cuscode,d.schemecode,d.Depositno"

                    SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                    mSQuery = ""
                    mChkFlg = True
            End If

            ' LOANCODE is read only when loans are enabled. As with the other codes, a zero value
            ' ends the report and leaves the rows already inserted in place.
            If LoanAllow = True Then
                LoanCode = Val(SKPARAMCONTROL("LOANCODE", "ParamLong"))
                If Val(LoanCode) = 0 Then
                    MsgBox("Please Set LOANCODE in ParamControl")
                    Exit Sub
                End If

                If chkbetweendateonly.Checked = False Then

                    If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " union all "
                    ' LoanTran is read for every account, with no exclusion of LoanCode. Loan rows
                    ' add no weight, and the loan number goes into the SavNo position.
                    mSQuery = mSQuery & "select d.LoanNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,' ' IssBranch,' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                    mSQuery = mSQuery & "0 Weight "
                    If mChkFlg = False Then
                        mSQuery = mSQuery & " into SKSavTri" & Node_ID
                    End If
                    mSQuery = mSQuery & " from " & sBranchname & "LoanTran D where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & mprojectSring
                    mSQuery = mSQuery & " group by d.cuscode,d.Loanno,d.branch"
                    SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                    mSQuery = ""
                    mChkFlg = True
                End If

                If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " Union All "
                ' Period loan rows keep their voucher details with Sno 1 and zero weight, and use
                ' the same inclusive date range as the other sources.
                mSQuery = mSQuery & " select d.loanno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,'' BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                mSQuery = mSQuery & "isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,0 Weight "
                If mChkFlg = False Then
                    mSQuery = mSQuery & " into SKSavTri" & Node_ID
                End If
                mSQuery = mSQuery & " from " & sBranchname & "LoanTran D where Recdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & mprojectSring
                mSQuery = mSQuery & " group by Recdate,RecIss,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),d.cuscode,d.loanno"
                SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                mSQuery = ""
                mChkFlg = True
                If chkbetweendateonly.Checked = False Then
                    If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " union all "
                    mSQuery = mSQuery & "select d.loanno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,' ' IssBranch,' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                    mSQuery = mSQuery & "0 Weight "
                    If mChkFlg = False Then
                        mSQuery = mSQuery & " into SKSavTri" & Node_ID
                    End If
                    ' LoanTranL opening rows cover only the loan control account and carry no
                    ' scheme code, so they are grouped by account, loan number and branch alone.
                    mSQuery = mSQuery & " from " & sBranchname & "LoanTranL D where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' and cuscode=" & Val(LoanCode) & " " & mprojectSring


                    mSQuery = mSQuery & " group by d.cuscode,d.loanno,d.branch"
                    SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                    mSQuery = ""
                    mChkFlg = True
                End If

                ' These LoanTranL rows are dated inside the period and are stored as Sno 1 rows on
                ' their own dates. The transaction view therefore counts them under the period
                ' columns, and they are read whether or not opening balances are included.
                If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " Union All "
                mSQuery = mSQuery & " select d.loanno,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,'' BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                mSQuery = mSQuery & "0 Weight "
                If mChkFlg = False Then
                    mSQuery = mSQuery & " into SKSavTri" & Node_ID
                End If
                mSQuery = mSQuery & " from " & sBranchname & "LoanTranL D where Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' and cuscode=" & Val(LoanCode) & " " & mprojectSring
                mSQuery = mSQuery & " group by Recdate,RecIss,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),d.cuscode,d.loanno"
                SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                mSQuery = ""
                mChkFlg = True
            End If
            ' Collection opening rows use the same ConvertString amount rules and purity-scaled
            ' weight as the purchase rows worked through above. They carry no product name.
            If chkbetweendateonly.Checked = False Then
                If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " union all "
                mSQuery = mSQuery & "select ' ' SavNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,d.Branch,'' IssBranch,'' ProName,'Opening Balance' SubProName,'' CString,sum(case isnull(ConvertString,'') when '' "
                mSQuery = mSQuery & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
                mSQuery = mSQuery & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
                mSQuery = mSQuery & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
                mSQuery = mSQuery & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
                mSQuery = mSQuery & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                mSQuery = mSQuery & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                mSQuery = mSQuery & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight "
                If mChkFlg = False Then
                    mSQuery = mSQuery & " into SKSavTri" & Node_ID
                End If
                mSQuery = mSQuery & " from " & sBranchname & "Collection D left join acheadmaster a on a.cuscode=d.cuscode where Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & mprojectSring
                mSQuery = mSQuery & " group by a.cuscode,d.cuscode,d.branch"
                SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
                mSQuery = ""
                mChkFlg = True
            End If

            If Trim(mSQuery) <> "" Then mSQuery = mSQuery & " Union All "
            ' Collection period rows mirror the purchase period rows, but ProName and SubProName
            ' hold a single space instead of a product name. This block runs for every branch,
            ' whichever modules are enabled.
            mSQuery = mSQuery & " select ' ' SavNo,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,1 as Sno,Rdate,Refno,isnull(billno,'') BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,isnull(d.IssBranch,'') IssBranch,' ' ProName,' ' SubProName,isnull(ConvertString,'') CString,sum(case isnull(ConvertString,'') when '' "
            mSQuery = mSQuery & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
            mSQuery = mSQuery & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
            mSQuery = mSQuery & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
            mSQuery = mSQuery & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
            mSQuery = mSQuery & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            mSQuery = mSQuery & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            mSQuery = mSQuery & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight from " & sBranchname & "Collection D left join acheadmaster a on a.cuscode=d.cuscode "
            mSQuery = mSQuery & " where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & mprojectSring
            mSQuery = mSQuery & " group by Rdate,RecIss,convertString,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),isnull(d.IssBranch,''),Billno,d.cuscode,a.cuscode"
            SKCREATE("Insert into SKSavTri" & Node_ID & " " & mSQuery, TranCon)
            mSQuery = ""
            mChkFlg = True
        Next

        ' File number 1 is opened for output, which truncates InteropError.txt in SKCurDir. Every
        ' source block has reset mSQuery, so the line written now is empty. The file stays open
        ' until one of the FileClose calls below, including those on the error exits.
        FileOpen(1, SKCurDir & "\InteropError.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        PrintLine(1, mSQuery)
        ' The two group columns are added only after all inserts, because the inserts name no
        ' columns and would not match a table with eighteen columns. If SKCREATE1 returns False,
        ' file 1 is closed and the report stops with a message.
        If SKCREATE1("Alter Table SKSavTri" & Trim(Node_ID) & " Add AcSubGroup varchar(50),AcSubLedGroup varchar(50)", TranCon) = False Then
            MsgBox("Generate Error Kindly ReTry")
            FileClose(1)
            Exit Sub
        End If
        ' Each work row takes AcSubGroup and AcSubLedGroup from the account-master row with the
        ' same cuscode. Rows whose account has no master row keep null group values and fall under
        ' a null group in the group-wise sections.
        If SKCREATE1("update SKSavTri" & Trim(Node_ID) & " set AcSubGroup=B.AcSubGroup,AcSubLedGroup=B.AcSubLedGroup from SKSavTri" & Trim(Node_ID) & " a, AcHeadMaster b where a.cuscode=b.cuscode", TranCon) = False Then
            MsgBox("Generate Error Kindly ReTry")
            FileClose(1)
            Exit Sub
        End If
        ' The final read uses a new connection built from TranStr. It depends on that connection
        ' reaching the same database in which TranCon created and filled the work table.
        TranSaccobr = New SqlConnection
        TranSaccobr.ConnectionString = TranStr
        ' Branch breakup keeps a Branch value on every row and orders by it first, so each branch
        ' gets a header row, its ledgers and its own total. Without breakup, Branch is null and
        ' each account is netted across all branches.
        If ChkSavBreakUp.Checked = True Then
            ' For these company codes, the account name is followed by a dash and the first
            ' DealerSeal found for the account among master rows not flagged de Y, cast to
            ' varchar(40). A missing seal leaves an empty string after the dash.
            If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
                ' Each account's amounts are summed over all its work rows. A negative net is
                ' shown as a positive DebitAmt, and a zero or positive net as CreditAmt, with the
                ' other side null. Receipts of 500 and issues of 800 net to -300, which gives
                ' DebitAmt 300. Weight is split the same way.
                mSQuery = "select 1 Sno,isnull(cusname,'') + ' - '  + cast(isnull((select top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode and isnull(De,'')<>'Y'),'') as varchar(40)) Account_Name,cuscode,(case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end) DebitAmt,(case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end) CreditAmt,"
                mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end) DebitWt,(case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end) CreditWt,"
                mSQuery = mSQuery & "(select Top 1 AcSubGroup from AcHeadMaster where CusCode=d.cuscode) AcHead,CusName LedName,Branch,(select Top 1 AcSubLedGroup from AcHeadMaster where CusCode=d.cuscode) AcSubHead from SKSavTri" & Trim(Node_ID) & " d "
                ' Accounts whose amount and weight both net to zero are left out. An account with
                ' a zero amount but some weight still appears, with CreditAmt 0.
                mSQuery = mSQuery & " group by Branch,cusname,cuscode HAVING (isnull(sum(isnull(amount,0)),0)<> 0 or isnull(sum(isnull(weight,0)),0)<> 0) "
                mSQuery = mSQuery & " union all "
                ' Adds one header row for each branch present in the work table. The header is
                ' named from the MAINDB branch master and marked with the LedName ..., which the
                ' grid later colours rose. Its AcHead is null, so it sorts ahead of the ledgers of
                ' that branch that have a group.
                mSQuery = mSQuery & " select 1 Sno,(select top 1 Branch from " & MAINDB & ".Dbo.branch where branchcode=d.branch) cusname,Null cuscode,Null DebitAmt,Null CreditAmt,"
                mSQuery = mSQuery & "Null DebitWt,Null CreditWt, Null AcHead,'...' LedName,Branch,Null AcSubHead from SKSavTri" & Trim(Node_ID) & " D group by Branch "
            Else
                ' Same branch-breakup layout as above, without the DealerSeal suffix on account
                ' names.
                mSQuery = "select 1 Sno,cusname Account_Name,cuscode,(case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end) DebitAmt,(case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end) CreditAmt,"
                mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end) DebitWt,(case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end) CreditWt,"
                mSQuery = mSQuery & "(select Top 1 AcSubGroup from AcHeadMaster where CusCode=d.cuscode) AcHead,CusName LedName,Branch,(select Top 1 AcSubLedGroup from AcHeadMaster where CusCode=d.cuscode) AcSubHead from SKSavTri" & Trim(Node_ID) & " d "
                mSQuery = mSQuery & " group by Branch,cusname,cuscode HAVING (isnull(sum(isnull(amount,0)),0)<> 0 or isnull(sum(isnull(weight,0)),0)<> 0) "
                mSQuery = mSQuery & " union all "
                mSQuery = mSQuery & " select 1 Sno,(select top 1 Branch from " & MAINDB & ".Dbo.branch where branchcode=d.branch) cusname,Null cuscode,Null DebitAmt,Null CreditAmt,"
                mSQuery = mSQuery & "Null DebitWt,Null CreditWt, Null AcHead,'...' LedName,Branch,Null AcSubHead from SKSavTri" & Trim(Node_ID) & " D group by Branch "
            End If
        Else
            ' Without branch breakup, these companies again get the DealerSeal suffix, which is
            ' compared here under the Latin1_General_CI_AI collation; Branch is returned as null.
            If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
                mSQuery = "select 1 Sno,isnull(cusname,'') + ' - '  + cast(isnull((select top 1 DealerSeal  COLLATE Latin1_General_CI_AI from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode and isnull(De,'')<>'Y'),'') as varchar(40)) Account_Name,cuscode,(case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end) DebitAmt,(case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end) CreditAmt,"
                mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end) DebitWt,(case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end) CreditWt,"
                mSQuery = mSQuery & "(select Top 1 AcSubGroup from AcHeadMaster where CusCode=d.cuscode) AcHead,CusName LedName,Null Branch,(select Top 1 AcSubLedGroup from AcHeadMaster where CusCode=d.cuscode) AcSubHead from SKSavTri" & Trim(Node_ID) & " d "
                mSQuery = mSQuery & " group by cusname,cuscode,AcSubGroup HAVING (isnull(sum(isnull(amount,0)),0)<> 0 or isnull(sum(isnull(weight,0)),0)<> 0) "


            Else
                ' The transaction layout returns twelve figures per account: opening, period and
                ' closing values, each split into debit and credit for both amount and weight.
                If ChkTransaction.Checked = True Then
                    mSQuery = "select 1 Sno,cusname Account_Name,cuscode,"
                    ' Opening figures sum only the Sno 0 rows and split the net by sign. Opening
                    ' rows totalling -100 give OpeDebitAmt 100 and a null OpeCreditAmt. An account
                    ' with no opening rows sums to 0, so its OpeCreditAmt shows 0.
                    mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)*-1 else Null end) OpeDebitAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0) else Null end) OpeCreditAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)*-1 else Null end) OpeDebitWt,"
                    mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0) else Null end) OpeCreditWt,"
                    ' Period figures are not netted. Every Sno 1 row dated between From and To
                    ' goes to DebitAmt if negative or to CreditAmt if positive. With an opening of
                    ' -100 and period rows of +250 and -80, DebitAmt is 80, CreditAmt is 250 and
                    ' the closing net is 70.
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)<0 then isnull(amount,0) else 0 end)),0)*-1 DebitAmt,"
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)>0 then isnull(amount,0) else 0 end)),0) CreditAmt,"
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)<0 then isnull(Weight,0) else 0 end)),0)*-1 DebitWt,"
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)>0 then isnull(Weight,0) else 0 end)),0) CreditWt,"
                    ' Closing figures net every row of the account, opening and period alike, and
                    ' split the result by sign. In the example above, the net of 70 appears as
                    ' CloCreditAmt 70.
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end) CloDebitAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end) CloCreditAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end) CloDebitWt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end) CloCreditWt,"
                    mSQuery = mSQuery & "(select Top 1 AcSubGroup from AcHeadMaster where CusCode=d.cuscode) AcHead,CusName LedName,Null Branch,(select Top 1 AcSubLedGroup from AcHeadMaster where CusCode=d.cuscode) AcSubHead from SKSavTri" & Trim(Node_ID) & " d "
                    mSQuery = mSQuery & " group by cusname,cuscode "
                    ' An account is kept if any of its twelve figures is non-zero. Null splits are
                    ' turned into 0 before each test.
                    mSQuery = mSQuery & " HAVING ("
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)<0 then isnull(amount,0) else 0 end)),0)*-1 <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)>0 then isnull(amount,0) else 0 end)),0) <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)<0 then isnull(Weight,0) else 0 end)),0)*-1 <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)>0 then isnull(Weight,0) else 0 end)),0) <>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end),0)<>0 "
                    mSQuery = mSQuery & ") "
                Else
                    ' The plain layout shows only the net closing debit and credit per account,
                    ' across all branches, with the same sign split and zero-net exclusion as the
                    ' breakup query.
                    mSQuery = "select 1 Sno,cusname Account_Name,cuscode,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end) DebitAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end) CreditAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end) DebitWt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end) CreditWt,"
                    mSQuery = mSQuery & "(select Top 1 AcSubGroup from AcHeadMaster where CusCode=d.cuscode) AcHead,CusName LedName,Null Branch,(select Top 1 AcSubLedGroup from AcHeadMaster where CusCode=d.cuscode) AcSubHead from SKSavTri" & Trim(Node_ID) & " d "
                    mSQuery = mSQuery & " group by cusname,cuscode HAVING (isnull(sum(isnull(amount,0)),0)<> 0 or isnull(sum(isnull(weight,0)),0)<> 0) "
                End If
            End If
        End If

        ' Group-wise breakup adds a header row and a subtotal row for each AcSubGroup to the
        ' union. These rows fall between the ledgers only through the final ORDER BY, which sorts
        ' on AcHead before Sno.
        If ChkGroupWiseBreakUp.Checked = True Then
            'group wise breakup
            If ChkSavBreakUp.Checked = True Then
                mSQuery = mSQuery & " union all "
                ' The header row has Sno 0, so within its group it sorts before the ledger rows,
                ' which have Sno 1; its name column carries the group name. In branch breakup
                ' there is one header per group per branch, and only groups with at least one
                ' account whose net in that branch is non-zero get one.
                mSQuery = mSQuery & "select 0 Sno,AcSubGroup cusname,Null cuscode,Null DebitAmt,Null CreditAmt,Null DebitWt,Null CreditWt,AcSubGroup AcHead,Null LedName,Branch,AcSubGroup AcSubHead  from SKSavTri" & Trim(Node_ID)
                mSQuery = mSQuery & " where cuscode in(Select cuscode  from SKSavTri" & Trim(Node_ID) & " group by cuscode,branch HAVING (isnull(sum(isnull(amount,0)),0)<> 0 or isnull(sum(isnull(weight,0)),0)<> 0) ) group by AcSubGroup,branch "

                mSQuery = mSQuery & " union all "
                ' The subtotal first nets each account within its group and branch, then sums the
                ' negative nets as debits and the positive ones as credits. For accounts at -300
                ' and +500 it shows DebitAmt 300 and CreditAmt 500. Sno 3 places it after the
                ' group's ledgers, and the grid colours it yellow.
                mSQuery = mSQuery & " select 3 Sno,'SubTotal' cusname,Null cuscode,sum(case when isnull(amount,0)<0 then  isnull(amount,0)*-1 else 0 end) DebitAmt,sum(case when isnull(amount,0)>=0 then  isnull(amount,0) else 0 end) CreditAmt,"
                mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end) DebitWt,sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end) CreditWt, AcSubGroup AcHead,Null LedName,Branch,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcSubHead from (select SUM(Amount) Amount,SUM(Weight) Weight,CusCode,AcSubGroup,Branch,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcSubHead from SKSavTri" & Trim(Node_ID)
                mSQuery = mSQuery & " group by cuscode,AcSubGroup,Branch) D group by AcSubGroup,Branch having sum(case when isnull(amount,0)<0 then  isnull(amount,0)*-1 else 0 end)<>0 or sum(case when isnull(amount,0)>=0 then  isnull(amount,0) else 0 end)<>0 or "
                mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end)<>0 or sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end)<>0 "
            Else
                mSQuery = mSQuery & " union all "
                If ChkTransaction.Checked = True Then
                    ' The transaction header fills all twelve figure columns with null, so its
                    ' column count matches the account rows. In a union only the position of each
                    ' column matters, because the column names come from the first SELECT.
                    mSQuery = mSQuery & "select 0 Sno,AcSubGroup cusname,Null cuscode,Null DebitAmt,Null OpeCreditAmt,Null OpeDebitWt,Null OpeCreditWt,Null DebitAmt,Null CreditAmt,Null DebitWt,Null CreditWt,Null CloDebitAmt,Null CloCreditAmt,Null CloDebitWt,Null CloCreditWt,AcSubGroup AcHead,Null LedName,Null Branch,AcSubGroup AcSubHead  from SKSavTri" & Trim(Node_ID)
                    mSQuery = mSQuery & " where cuscode in(Select cuscode  from SKSavTri" & Trim(Node_ID) & " group by cuscode "
                    mSQuery = mSQuery & " HAVING ("
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)<0 then isnull(amount,0) else 0 end)),0)*-1 <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)>0 then isnull(amount,0) else 0 end)),0) <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)<0 then isnull(Weight,0) else 0 end)),0)*-1 <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)>0 then isnull(Weight,0) else 0 end)),0) <>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end),0)<>0 "
                    mSQuery = mSQuery & ")) group by AcSubGroup "

                    mSQuery = mSQuery & " union all "
                    ' Unlike the plain subtotal, this one splits the group's overall net rather
                    ' than each account's net. Accounts closing at -300 and +500 give CloCreditAmt
                    ' 200 here. Period figures are still summed row by row.
                    mSQuery = mSQuery & " select 3 Sno,'SubTotal' cusname,Null cuscode,"
                    mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)*-1 else Null end) OpeDebitAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0) else Null end) OpeCreditAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)*-1 else Null end) OpeDebitWt,"
                    mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0) else Null end) OpeCreditWt,"
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)<0 then isnull(amount,0) else 0 end)),0)*-1 DebitAmt,"
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)>0 then isnull(amount,0) else 0 end)),0) CreditAmt,"
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)<0 then isnull(Weight,0) else 0 end)),0)*-1 DebitWt,"
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)>0 then isnull(Weight,0) else 0 end)),0) CreditWt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end) CloDebitAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end) CloCreditAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end) CloDebitWt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end) CloCreditWt,"
                    ' AcHead carries the group name, so the subtotal sorts inside its own group,
                    ' and Sno 3 places it after that group's header and ledger rows.
                    mSQuery = mSQuery & "AcSubGroup AcHead,Null LedName,Null Branch, 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcSubHead from SKSavTri" & Trim(Node_ID)
                    mSQuery = mSQuery & " where cuscode in(Select cuscode  from SKSavTri" & Trim(Node_ID) & " group by AcSubGroup,CusCode "
                    mSQuery = mSQuery & " HAVING ("
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)<0 then isnull(amount,0) else 0 end)),0)*-1 <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)>0 then isnull(amount,0) else 0 end)),0) <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)<0 then isnull(Weight,0) else 0 end)),0)*-1 <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)>0 then isnull(Weight,0) else 0 end)),0) <>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end),0)<>0 "
                    mSQuery = mSQuery & ")) "
                    mSQuery = mSQuery & " group by AcSubGroup "
                Else
                    mSQuery = mSQuery & "select 0 Sno,AcSubGroup cusname,Null cuscode,Null DebitAmt,Null CreditAmt,Null DebitWt,Null CreditWt,AcSubGroup AcHead,Null LedName,Null Branch,AcSubGroup AcSubHead  from SKSavTri" & Trim(Node_ID)
                    mSQuery = mSQuery & " where cuscode in(Select cuscode  from SKSavTri" & Trim(Node_ID) & " group by cuscode HAVING (isnull(sum(isnull(amount,0)),0)<> 0 or isnull(sum(isnull(weight,0)),0)<> 0) ) group by AcSubGroup "

                    mSQuery = mSQuery & " union all "
                    ' The plain subtotal nets each account within its group first, then sums the
                    ' debit and credit sides across the group's accounts.
                    mSQuery = mSQuery & " select 3 Sno,'SubTotal' cusname,Null cuscode,sum(case when isnull(amount,0)<0 then  isnull(amount,0)*-1 else 0 end) DebitAmt,sum(case when isnull(amount,0)>=0 then  isnull(amount,0) else 0 end) CreditAmt,"
                    mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end) DebitWt,sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end) CreditWt, AcSubGroup AcHead,Null LedName,Null Branch,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcSubHead from (select SUM(Amount) Amount,SUM(Weight) Weight,CusCode,AcSubGroup from SKSavTri" & Trim(Node_ID)
                    mSQuery = mSQuery & " group by cuscode,AcSubGroup) D group by AcSubGroup having sum(case when isnull(amount,0)<0 then  isnull(amount,0)*-1 else 0 end)<>0 or sum(case when isnull(amount,0)>=0 then  isnull(amount,0) else 0 end)<>0 or "
                    mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end)<>0 or sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end)<>0 "
                End If
            End If
        End If
        'subgroup break up
        If ChkSubGroup.Checked = True Then
            ' Subgroup breakup adds, for each AcSubLedGroup within a group, a header row and a
            ' SubGroupTotal row. Both have Sno 1 and the group name in AcHead, so they sort among
            ' that group's ledgers by AcSubHead and then by LedName.
            If ChkSavBreakUp.Checked = True Then
                mSQuery = mSQuery & " union all "
                ' The header's LedName is null, and SQL Server sorts nulls first in ascending
                ' order. The header therefore comes before the ledgers of the same subgroup, whose
                ' AcSubHead holds the same subgroup name.
                mSQuery = mSQuery & "select 1 Sno,AcSubLedGroup cusname,Null cuscode,Null DebitAmt,Null CreditAmt,Null DebitWt,Null CreditWt,AcSubGroup AcHead,Null LedName,Branch,AcSubLedGroup AcSubHead  from SKSavTri" & Trim(Node_ID)
                mSQuery = mSQuery & " where cuscode in(Select cuscode  from SKSavTri" & Trim(Node_ID) & " group by cuscode,branch HAVING (isnull(sum(isnull(amount,0)),0)<> 0 or isnull(sum(isnull(weight,0)),0)<> 0) ) group by AcSubLedGroup,AcSubGroup,branch "
                mSQuery = mSQuery & " union all "
                ' The subgroup total's LedName is a long run of Z characters, so it sorts after
                ' every ledger name in its subgroup. Like the group subtotal, it nets each account
                ' first and then sums the debit and credit sides.
                mSQuery = mSQuery & " select 1 Sno,'SubGroupTotal' cusname,Null cuscode,sum(case when isnull(amount,0)<0 then  isnull(amount,0)*-1 else 0 end) DebitAmt,sum(case when isnull(amount,0)>=0 then  isnull(amount,0) else 0 end) CreditAmt,"
                mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end) DebitWt,sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end) CreditWt, AcSubGroup AcHead,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' LedName,Branch,AcSubLedGroup AcSubHead from (select SUM(Amount) Amount,SUM(Weight) Weight,CusCode,AcSubLedGroup,Branch,AcSubGroup from SKSavTri" & Trim(Node_ID)
                mSQuery = mSQuery & " group by cuscode,AcSubLedGroup,AcSubGroup,Branch) D group by AcSubLedGroup,AcSubGroup,Branch having sum(case when isnull(amount,0)<0 then  isnull(amount,0)*-1 else 0 end)<>0 or sum(case when isnull(amount,0)>=0 then  isnull(amount,0) else 0 end)<>0 or "
                mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end)<>0 or sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end)<>0 "
            Else
                If ChkTransaction.Checked = True Then
                    mSQuery = mSQuery & " union all "
                    ' The transaction form of the subgroup header fills all twelve figure columns
                    ' with null. The grid later finds them all zero and colours the row gray.
                    mSQuery = mSQuery & "select 1 Sno,AcSubLedGroup cusname,Null cuscode,Null DebitAmt,Null OpeCreditAmt,Null OpeDebitWt,Null OpeCreditWt,Null DebitAmt,Null CreditAmt,Null DebitWt,Null CreditWt,Null CloDebitAmt,Null CloCreditAmt,Null CloDebitWt,Null CloCreditWt,AcSubGroup AcHead,Null LedName,Null Branch,AcSubLedGroup AcSubHead  from SKSavTri" & Trim(Node_ID)
                    mSQuery = mSQuery & " where cuscode in(Select cuscode  from SKSavTri" & Trim(Node_ID) & " group by cuscode "
                    mSQuery = mSQuery & " HAVING ("
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)<0 then isnull(amount,0) else 0 end)),0)*-1 <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)>0 then isnull(amount,0) else 0 end)),0) <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)<0 then isnull(Weight,0) else 0 end)),0)*-1 <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)>0 then isnull(Weight,0) else 0 end)),0) <>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end),0)<>0 "
                    mSQuery = mSQuery & ")) group by AcSubLedGroup,AcSubGroup "
                    mSQuery = mSQuery & " union all "
                    ' This subgroup total splits the subgroup's overall net for its opening and
                    ' closing figures, like the transaction group subtotal, while its period
                    ' debits and credits are summed row by row.
                    mSQuery = mSQuery & " select 1 Sno,'SubGroupTotal' cusname,Null cuscode,"
                    mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)*-1 else Null end) OpeDebitAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0) else Null end) OpeCreditAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)*-1 else Null end) OpeDebitWt,"
                    mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0) else Null end) OpeCreditWt,"
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)<0 then isnull(amount,0) else 0 end)),0)*-1 DebitAmt,"
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)>0 then isnull(amount,0) else 0 end)),0) CreditAmt,"
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)<0 then isnull(Weight,0) else 0 end)),0)*-1 DebitWt,"
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)>0 then isnull(Weight,0) else 0 end)),0) CreditWt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end) CloDebitAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end) CloCreditAmt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end) CloDebitWt,"
                    mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end) CloCreditWt,"
                    mSQuery = mSQuery & "AcSubGroup AcHead,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' LedName,Null Branch, AcSubLedGroup AcSubHead from SKSavTri" & Trim(Node_ID)
                    mSQuery = mSQuery & " where cuscode in(Select cuscode  from SKSavTri" & Trim(Node_ID) & " group by AcSubGroup,CusCode,AcSubLedGroup "
                    mSQuery = mSQuery & " HAVING ("
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)<0 then isnull(amount,0) else 0 end)),0)*-1 <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)>0 then isnull(amount,0) else 0 end)),0) <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)<0 then isnull(Weight,0) else 0 end)),0)*-1 <>0 or "
                    mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)>0 then isnull(Weight,0) else 0 end)),0) <>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end),0)<>0 or "
                    mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end),0)<>0 "
                    mSQuery = mSQuery & ")) "
                    mSQuery = mSQuery & " group by AcSubGroup,AcSubLedGroup "
                Else
                    mSQuery = mSQuery & " union all "
                    mSQuery = mSQuery & "select 1 Sno,AcSubLedGroup cusname,Null cuscode,Null DebitAmt,Null CreditAmt,Null DebitWt,Null CreditWt,AcSubGroup AcHead,Null LedName,Null Branch,AcSubLedGroup AcSubHead  from SKSavTri" & Trim(Node_ID)
                    ' The subgroup header appears only for subgroups holding at least one account
                    ' whose net amount or weight is non-zero.
                    mSQuery = mSQuery & " where cuscode in(Select cuscode  from SKSavTri" & Trim(Node_ID) & " group by cuscode HAVING (isnull(sum(isnull(amount,0)),0)<> 0 or isnull(sum(isnull(weight,0)),0)<> 0) ) group by AcSubLedGroup,AcSubGroup "
                    mSQuery = mSQuery & " union all "
                    mSQuery = mSQuery & " select 1 Sno,'SubGroupTotal' cusname,Null cuscode,sum(case when isnull(amount,0)<0 then  isnull(amount,0)*-1 else 0 end) DebitAmt,sum(case when isnull(amount,0)>=0 then  isnull(amount,0) else 0 end) CreditAmt,"
                    mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end) DebitWt,sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end) CreditWt, AcSubGroup AcHead,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' LedName,Null Branch,AcSubLedGroup AcSubHead from (select SUM(Amount) Amount,SUM(Weight) Weight,CusCode,AcSubLedGroup,AcSubGroup from SKSavTri" & Trim(Node_ID)
                    mSQuery = mSQuery & " group by cuscode,AcSubLedGroup,AcSubGroup) D group by AcSubLedGroup,AcSubGroup having sum(case when isnull(amount,0)<0 then  isnull(amount,0)*-1 else 0 end)<>0 or sum(case when isnull(amount,0)>=0 then  isnull(amount,0) else 0 end)<>0 or "
                    mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end)<>0 or sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end)<>0 "
                End If
            End If
        End If
        ' Every layout ends with a grand total row (Sno 998) and a difference row (Sno 999). Both
        ' fill AcHead with Z characters, so they sort after every group.
        mSQuery = mSQuery & " union all "
        If ChkSavBreakUp.Checked = True Then
            ' With branch breakup, each branch also gets a total named after the branch followed
            ' by Total. It nets each account within that branch before splitting by sign, and its
            ' Z-filled AcHead places it after that branch's groups.
            mSQuery = mSQuery & " select 1 Sno,(select top 1 Branch from " & MAINDB & ".Dbo.branch where branchcode=d.branch) +  ' Total' cusname,Null cuscode,sum(case when isnull(amount,0)<0 then  isnull(amount,0)*-1 else 0 end) DebitAmt,sum(case when isnull(amount,0)>=0 then  isnull(amount,0) else 0 end) CreditAmt,"
            mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end) DebitWt,sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end) CreditWt, 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcHead,Null LedName,Branch,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcSubHead from (select SUM(Amount) Amount,SUM(Weight) Weight,CusCode,Branch from SKSavTri" & Trim(Node_ID)
            mSQuery = mSQuery & " group by cuscode,branch) D group by Branch "
            mSQuery = mSQuery & " union all "
            ' The grand total nets each account per branch and then sums the two sides: nets of
            ' -300 and +500 give DebitAmt 300 and CreditAmt 500. Its Branch is 998, so under the
            ' Branch-first ordering it follows any branch whose code is below 998.
            mSQuery = mSQuery & " select 998 Sno,' Total' cusname,Null cuscode,sum(case when isnull(amount,0)<0 then  isnull(amount,0)*-1 else 0 end) DebitAmt,sum(case when isnull(amount,0)>=0 then  isnull(amount,0) else 0 end) CreditAmt,"
            mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end) DebitWt,sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end) CreditWt, 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcHead,Null LedName,998 Branch, 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcSubHead from (select SUM(Amount) Amount,SUM(Weight) Weight,CusCode from SKSavTri" & Trim(Node_ID)
            mSQuery = mSQuery & " group by cuscode,branch) D "
            mSQuery = mSQuery & " union all "
            ' The difference row's amount is oriented opposite to the account rows: a positive
            ' overall net goes under DebitAmt. With totals of 300 debit and 500 credit, the net is
            ' +200, so DebitAmt 200 brings the debit side to 500. Only accounts with a non-zero
            ' amount or weight net are summed.
            mSQuery = mSQuery & " select 999 Sno,' Difference' cusname,Null cuscode,(case when sum(ISNULL(Amount,0))>=0 then sum(ISNULL(Amount,0)) else Null end) DebitAmt,(case when sum(ISNULL(Amount,0))<0 then sum(ISNULL(Amount,0))*-1 else Null end) CreditAmt,"
            mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end) DebitWt,sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end) CreditWt, 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcHead,Null LedName,999 Branch, 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcSubHead from SKSavTri" & Trim(Node_ID)
            mSQuery = mSQuery & " where cuscode in(Select cuscode  from SKSavTri" & Trim(Node_ID) & " group by cuscode HAVING (isnull(sum(isnull(amount,0)),0)<> 0 or isnull(sum(isnull(weight,0)),0)<> 0)) "
            ' Rows are ordered by Branch, AcHead, Sno, AcSubHead and LedName. This ordering alone
            ' places the branch headers, group headers, ledgers, subtotals and totals in their
            ' slots, since the parts of the union come back in no set order.
            mSQuery = mSQuery & " order by Branch,AcHead,Sno,AcSubHead,LedName"
        Else
            If ChkTransaction.Checked = True Then
                ' The transaction grand total computes the twelve figures per account in the inner
                ' query and then sums them, so it adds up values that are already split instead of
                ' splitting one grand net.
                mSQuery = mSQuery & " select 998 Sno,' Total' cusname,Null cuscode,"
                mSQuery = mSQuery & "sum(OpeDebitAmt) OpeDebitAmt,"
                mSQuery = mSQuery & "sum(OpeCreditAmt) OpeCreditAmt,"
                mSQuery = mSQuery & "sum(OpeDebitWt) OpeDebitWt,"
                mSQuery = mSQuery & "sum(OpeCreditWt) OpeCreditWt,"
                mSQuery = mSQuery & "sum(DebitAmt) DebitAmt,"
                mSQuery = mSQuery & "sum(CreditAmt) CreditAmt,"
                mSQuery = mSQuery & "sum(DebitWt) DebitWt,"
                mSQuery = mSQuery & "sum(CreditWt) CreditWt,"
                mSQuery = mSQuery & "sum(CloDebitAmt) CloDebitAmt,"
                mSQuery = mSQuery & "sum(CloCreditAmt) CloCreditAmt,"
                mSQuery = mSQuery & "sum(CloDebitWt) CloDebitWt,"
                mSQuery = mSQuery & "sum(CloCreditWt) CloCreditWt,"
                mSQuery = mSQuery & "'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcHead,Null LedName,998 Branch, 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcSubHead from ("
                mSQuery = mSQuery & "select "
                mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)*-1 else Null end) OpeDebitAmt,"
                mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0) else Null end) OpeCreditAmt,"
                mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)*-1 else Null end) OpeDebitWt,"
                mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0) else Null end) OpeCreditWt,"

                mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)<0 then isnull(amount,0) else 0 end)),0)*-1 DebitAmt,"
                mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)>0 then isnull(amount,0) else 0 end)),0) CreditAmt,"
                mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)<0 then isnull(Weight,0) else 0 end)),0)*-1 DebitWt,"
                mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)>0 then isnull(Weight,0) else 0 end)),0) CreditWt,"

                mSQuery = mSQuery & "(case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end) CloDebitAmt,"
                mSQuery = mSQuery & "(case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end) CloCreditAmt,"
                mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end) CloDebitWt,"
                mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end) CloCreditWt"
                mSQuery = mSQuery & " from SKSavTri" & Trim(Node_ID)
                mSQuery = mSQuery & " group by cuscode"
                mSQuery = mSQuery & ") D "
                mSQuery = mSQuery & " union all "
                ' This difference row applies the same sign split as the account rows to the
                ' overall figures. A positive overall closing net therefore shows under
                ' CloCreditAmt, unlike in the plain difference row.
                mSQuery = mSQuery & " select 999 Sno,' Difference' cusname,Null cuscode,"
                mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)*-1 else Null end) OpeDebitAmt,"
                mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0) else Null end) OpeCreditAmt,"
                mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)*-1 else Null end) OpeDebitWt,"
                mSQuery = mSQuery & "(case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0) else Null end) OpeCreditWt,"
                mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)<0 then isnull(amount,0) else 0 end)),0)*-1 DebitAmt,"
                mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)>0 then isnull(amount,0) else 0 end)),0) CreditAmt,"
                mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)<0 then isnull(Weight,0) else 0 end)),0)*-1 DebitWt,"
                mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)>0 then isnull(Weight,0) else 0 end)),0) CreditWt,"

                mSQuery = mSQuery & "(case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end) CloDebitAmt,"
                mSQuery = mSQuery & "(case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end) CloCreditAmt,"
                mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end) CloDebitWt,"
                mSQuery = mSQuery & "(case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end) CloCreditWt,"
                mSQuery = mSQuery & "'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcHead,Null LedName,999 Branch, 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcSubHead from SKSavTri" & Trim(Node_ID)
                mSQuery = mSQuery & " where cuscode in(Select cuscode  from SKSavTri" & Trim(Node_ID) & " group by cuscode "
                mSQuery = mSQuery & " HAVING ("
                mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)*-1 else Null end),0)<>0 or "
                mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(amount,0) else 0 end)),0) else Null end),0)<>0 or "
                mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)<0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)*-1 else Null end),0)<>0 or "
                mSQuery = mSQuery & "isnull((case when isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0)>=0 then  isnull(sum((case when isnull(Sno,0)=0 then isnull(Weight,0) else 0 end)),0) else Null end),0)<>0 or "
                mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)<0 then isnull(amount,0) else 0 end)),0)*-1 <>0 or "
                mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(amount,0)>0 then isnull(amount,0) else 0 end)),0) <>0 or "
                mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)<0 then isnull(Weight,0) else 0 end)),0)*-1 <>0 or "
                mSQuery = mSQuery & "isnull(sum((case when isnull(Sno,0)<>0 and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)>0 then isnull(Weight,0) else 0 end)),0) <>0 or "
                mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(amount,0)),0)<0 then  isnull(sum(isnull(amount,0)),0)*-1 else Null end),0)<>0 or "
                mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(amount,0)),0)>=0 then  isnull(sum(isnull(amount,0)),0) else Null end),0)<>0 or "
                mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(Weight,0)),0)<0 then  isnull(sum(isnull(Weight,0)),0)*-1 else Null end),0)<>0 or "
                mSQuery = mSQuery & "isnull((case when isnull(sum(isnull(Weight,0)),0)>=0 then  isnull(sum(isnull(Weight,0)),0) else Null end),0)<>0 "
                mSQuery = mSQuery & ")) "
                ' Branch is not part of this ordering. The Sno 998 and 999 rows, with their
                ' Z-filled AcHead, come last, the total before the difference.
                mSQuery = mSQuery & " order by AcHead,Sno,AcSubHead,LedName"

            Else
                ' The plain grand total nets each account across all branches and then sums the
                ' debit and credit sides.
                mSQuery = mSQuery & " select 998 Sno,' Total' cusname,Null cuscode,"
                mSQuery = mSQuery & "sum(case when isnull(amount,0)<0 then  isnull(amount,0)*-1 else 0 end) DebitAmt,"
                mSQuery = mSQuery & "sum(case when isnull(amount,0)>=0 then  isnull(amount,0) else 0 end) CreditAmt,"
                mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end) DebitWt,"
                mSQuery = mSQuery & "sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end) CreditWt, "
                mSQuery = mSQuery & "'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcHead,Null LedName,998 Branch, 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcSubHead from (select SUM(Amount) Amount,SUM(Weight) Weight,CusCode from SKSavTri" & Trim(Node_ID)
                mSQuery = mSQuery & " group by cuscode) D "
                mSQuery = mSQuery & " union all "
                ' As in the breakup case, a positive overall amount net is shown under DebitAmt,
                ' so adding it brings the debit side up to the credit side.
                mSQuery = mSQuery & " select 999 Sno,' Difference' cusname,Null cuscode,"
                mSQuery = mSQuery & "(case when sum(ISNULL(Amount,0))>=0 then sum(ISNULL(Amount,0)) else Null end) DebitAmt,"
                mSQuery = mSQuery & "(case when sum(ISNULL(Amount,0))<0 then sum(ISNULL(Amount,0))*-1 else Null end) CreditAmt,"
                mSQuery = mSQuery & "sum(case when isnull(Weight,0)<0 then  isnull(Weight,0)*-1 else 0 end) DebitWt,"
                mSQuery = mSQuery & "sum(case when isnull(Weight,0)>=0 then  isnull(Weight,0) else 0 end) CreditWt, "
                mSQuery = mSQuery & "'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcHead,Null LedName,999 Branch, 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' AcSubHead from SKSavTri" & Trim(Node_ID)
                mSQuery = mSQuery & " where cuscode in(Select cuscode  from SKSavTri" & Trim(Node_ID) & " group by cuscode HAVING (isnull(sum(isnull(amount,0)),0)<> 0 or isnull(sum(isnull(weight,0)),0)<> 0)) "
                mSQuery = mSQuery & " order by AcHead,Sno,AcSubHead,LedName"
            End If
        End If
        ' The adapter opens TranSaccobr for the fill and closes it afterwards, since the
        ' connection is passed in closed. The result lands in a DataSet table named SKTRIBAL plus
        ' Node_ID.
        mysqlcommand1 = New SqlDataAdapter(mSQuery, TranSaccobr)
        ds = New DataSet
        mysqlcommand1.Fill(ds, "SKTRIBAL" & Node_ID)
        ' The grid is unbound first and then bound to the new table, so each click replaces the
        ' previous result.
        With MsfReport
            .DataSource = Nothing
            .DataSource = ds.Tables("SKTRIBAL" & Node_ID)
            .Cols(0).Visible = False
            ' Column indexes count positions in the bound result. The transaction layout returns
            ' 19 columns and the plain layout 11, so the two branches set different index ranges.
            ' When weight is not shown, the weight positions are hidden rather than resized.
            If ChkTransaction.Checked = True Then
                If chkweight.Checked = True Then
                    .Cols(1).Width = 400
                    .Cols(2).Visible = False
                    .Cols(3).Width = 150
                    .Cols(4).Width = 150
                    .Cols(5).Width = 150
                    .Cols(6).Width = 150
                    .Cols(7).Width = 150
                    .Cols(8).Width = 150
                    .Cols(9).Width = 150
                    .Cols(10).Width = 150
                    .Cols(11).Width = 150
                    .Cols(12).Width = 150
                    .Cols(13).Width = 150
                    .Cols(14).Width = 150
                Else
                    .Cols(1).Width = 425
                    .Cols(2).Visible = False
                    .Cols(3).Width = 150
                    .Cols(4).Width = 150
                    .Cols(5).Visible = False
                    .Cols(6).Visible = False
                    .Cols(7).Width = 150
                    .Cols(8).Width = 150
                    .Cols(9).Visible = False
                    .Cols(10).Visible = False
                    .Cols(11).Width = 150
                    .Cols(12).Width = 150
                    .Cols(13).Visible = False
                    .Cols(14).Visible = False
                End If
                .Cols(15).Visible = False
                .Cols(16).Visible = False
                .Cols(17).Visible = False
                .Cols(18).Visible = False
            Else
                If chkweight.Checked = True Then
                    .Cols(1).Width = 400
                    .Cols(2).Visible = False
                    .Cols(3).Width = 150
                    .Cols(4).Width = 150
                    .Cols(5).Width = 150
                    .Cols(6).Width = 150
                Else
                    ' Without weight, the visible columns share the grid width in parts of 70, 25
                    ' and 25 out of 123. For a grid 1230 wide this gives 700, 250 and 250.
                    .Cols(1).Width = 70 / 123 * .Width
                    .Cols(2).Visible = False
                    .Cols(3).Width = 25 / 123 * .Width
                    .Cols(4).Width = 25 / 123 * .Width
                    .Cols(5).Visible = False
                    .Cols(6).Visible = False
                End If
                .Cols(7).Visible = False
                .Cols(8).Visible = False
                .Cols(9).Visible = False
                .Cols(10).Visible = False
            End If
            ' Named styles used for the row colouring below. They are added to the grid's style
            ' collection on each click.
            Dim style4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style4 = .Styles.Add("Yellow")
            style4.BackColor = Color.Yellow
            Dim style3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style3 = .Styles.Add("Green")
            style3.BackColor = Color.LightGreen
            Dim style1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style1 = .Styles.Add("cyan")
            style1.BackColor = Color.Cyan
            Dim style21 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style21 = .Styles.Add("Rose")
            style21.BackColor = Color.LightPink

            Dim style2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style2 = .Styles.Add("Gray")
            style2.BackColor = Color.LightGray

            ' Row 0 is the grid's header row, so colouring starts at row 1. Sno, LedName and the
            ' figure columns are read by name, and a null cell counts as 0 because Val of an empty
            ' string is 0.
            For mi = 1 To .Rows.Count - 1

                ' Grand total rows are coloured cyan. The difference row, Sno 999, matches none of
                ' these tests and keeps the default style.
                If Val(.Item(mi, "Sno") & "") = 998 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(mi, j, style1)
                    Next
                ElseIf Val(.Item(mi, "Sno") & "") = 0 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(mi, j, style3)
                    Next
                ElseIf Val(.Item(mi, "Sno") & "") = 2 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(mi, j, style2)
                    Next
                ElseIf Val(.Item(mi, "Sno") & "") = 3 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(mi, j, style4)
                    Next
                ElseIf Val(.Item(mi, "Sno") & "") = 1 Then
                    ' Among Sno 1 rows, the LedName ... marks a branch header from branch breakup,
                    ' coloured rose.
                    If UCase(Trim(.Item(mi, "LedName") & "")) = "..." Then
                        For j = 0 To .Cols.Count - 1
                            .SetCellStyle(mi, j, style21)
                        Next
                    Else
                        If ChkTransaction.Checked = True Then
                            ' A Sno 1 row whose figures are all zero or null is a subgroup header,
                            ' since the HAVING clauses filter out ledger rows whose figures are
                            ' all zero; it is coloured gray.
                            If Val(.Item(mi, "OpeDebitAmt") & "") = 0 And Val(.Item(mi, "OpeCreditAmt") & "") = 0 And Val(.Item(mi, "OpeDebitWt") & "") = 0 And Val(.Item(mi, "OpeCreditWt") & "") = 0 And Val(.Item(mi, "DebitAmt") & "") = 0 And Val(.Item(mi, "CreditAmt") & "") = 0 And Val(.Item(mi, "DebitWt") & "") = 0 And Val(.Item(mi, "CreditWt") & "") = 0 And Val(.Item(mi, "CloDebitAmt") & "") = 0 And Val(.Item(mi, "CloCreditAmt") & "") = 0 And Val(.Item(mi, "CloDebitWt") & "") = 0 And Val(.Item(mi, "CloCreditWt") & "") = 0 Then
                                For j = 0 To .Cols.Count - 1
                                    .SetCellStyle(mi, j, style2)
                                Next
                            ElseIf (Val(.Item(mi, "OpeDebitAmt") & "") <> 0 Or Val(.Item(mi, "OpeCreditAmt") & "") <> 0 Or Val(.Item(mi, "OpeDebitWt") & "") <> 0 Or Val(.Item(mi, "OpeCreditWt") & "") <> 0 Or Val(.Item(mi, "DebitAmt") & "") <> 0 Or Val(.Item(mi, "CreditAmt") & "") <> 0 Or Val(.Item(mi, "DebitWt") & "") <> 0 Or Val(.Item(mi, "CreditWt") & "") <> 0 Or Val(.Item(mi, "CloDebitAmt") & "") <> 0 Or Val(.Item(mi, "CloCreditAmt") & "") <> 0 Or Val(.Item(mi, "CloDebitWt") & "") <> 0 Or Val(.Item(mi, "CloCreditWt") & "") <> 0) And Val(.Item(mi, "CusCode") & "") = 0 Then
                                For j = 0 To .Cols.Count - 1
                                    .SetCellStyle(mi, j, style1)
                                Next
                            End If
                        Else
                            If Val(.Item(mi, "DebitAmt") & "") = 0 And Val(.Item(mi, "CreditAmt") & "") = 0 And Val(.Item(mi, "DebitWt") & "") = 0 And Val(.Item(mi, "CreditWt") & "") = 0 Then
                                For j = 0 To .Cols.Count - 1
                                    .SetCellStyle(mi, j, style2)
                                Next
                            ElseIf (Val(.Item(mi, "DebitAmt") & "") <> 0 Or Val(.Item(mi, "CreditAmt") & "") <> 0 Or Val(.Item(mi, "DebitWt") & "") <> 0 Or Val(.Item(mi, "CreditWt") & "") <> 0) And Val(.Item(mi, "CusCode") & "") = 0 Then
                                For j = 0 To .Cols.Count - 1
                                    .SetCellStyle(mi, j, style1)
                                Next
                            End If
                        End If
                    End If
                End If
            Next
            .Refresh()
            .Focus()
        End With
        ' File 1 stays open through the final query and the styling and is closed here, after the
        ' grid is bound.
        FileClose(1)


        ' Opening the file again for output truncates it; a single empty line is written and the
        ' file is closed.
        FileOpen(1, SKCurDir & "\InteropError.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        PrintLine(1, "")
        FileClose(1)
    End Sub


End Class
