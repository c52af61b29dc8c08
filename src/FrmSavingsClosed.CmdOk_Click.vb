' Builds and shows a report of closed savings accounts for a date range, driven by the filters and
' check boxes on this form. The OK handler turns the scheme, branch, cell, area and city
' selections into SQL fragments. It assembles one large UNION ALL query whose rows carry an Sno
' code for their kind: opening, detail, maturity split, total, partial closing or branch header.
' That query runs as a SELECT INTO a work table named per node. A second query reads the table
' back, either row by row with grand totals or as a monthly and per-scheme summary, then binds it
' to the grid, hides columns and colours rows by Sno and Rno. The work table is cleared before
' each build, and the read goes to the connection that holds it.
Partial Public Class FrmSavingsClosed
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in one pass. It validates the input, reads SAVINGSCODE and builds the filter
    ''' fragments. It then builds and runs the work-table query through conset.SKCREATE on TranCon,
    ''' reads the table back on a new connection to RepTranStr and formats the grid. The fragments
    ''' are shared: qrs and AdjSavNo are appended to every savmaster part, and Col1 and TRed to
    ''' every savtran part. A change to how one list is handled therefore reaches every section of
    ''' the report at once.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' Outside head office a branch must be picked. Head office may pick none, which leaves out
        ' the branch filter and so covers all branches.
        If conset.HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        Dim Cn As SqlClient.SqlConnection
        Dim cmd1 As SqlClient.SqlCommand
        Dim adp2 As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        Dim dr As SqlClient.SqlDataReader
        Dim I As Integer
        Dim querry As String
        Dim qrs As String
        Dim mcolumn As String
        Dim ColName As String
        Dim qry1 As String
        Dim qry2 As String
        Dim qry3 As String
        Dim ColRs As String
        Dim TBRNCode As String
        Dim CHART As System.Data.DataRow
        Dim Col1 As String
        Dim Col2 As String
        Dim Col3 As String
        Dim Ru As String
        Dim AdjSavNo As String
        Dim TRed As String
        Querry = ""
        Dr = Nothing
        Querry = ""
        qrs = ""
        Col1 = ""
        TBRNCode = ""
        ' The returned text becomes SavCode, the only customer code accepted on savtran rows in
        ' the partial-closing parts of the query, through isnull(D.CusCode,0) in(SavCode).
        ColRs = Conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        ' Val gives 0 for an empty or non-numeric parameter, so the report stops rather than
        ' filter savtran on code 0.
        If Microsoft.VisualBasic.Val(ColRs) = 0 Then
            ' This exit happens before the work table is cleared, so the previous report's table
            ' and the grid both stay as they were.
            MsgBox("Please Set SAVINGSCODE in ParamControl")
            Exit Sub
        Else
            ' SavCode is not a local, so it keeps this value after the click. It must be set here
            ' before any savtran text is built, because those parts concatenate it directly into
            ' the SQL.
            SavCode = Val(ColRs)
        End If
        ' TCusCode is also not a local and serves as a scratch list, refilled in turn for schemes,
        ' branches, cells, areas and cities. It is cleared before each list, and after the city
        ' list it is left holding that list.
        TCusCode = ""
        With CboScheme
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    ' A non-numeric code after the backtick gives Val 0, so 0 enters the IN list.
                    ' With no backtick, InStr gives 0 and Mid starts at character 1, so Val reads
                    ' the whole text, which is 0 unless the text begins with digits.
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                        ' The code after the backtick is used, for example "SCHEME A`4" gives 4.
                        ' Item texts starting with ALL are skipped.
                        TCusCode = TCusCode & Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        Querry = ""
        qrs = ""
        Col1 = ""
        TBRNCode = ""
        ' When no usable scheme is ticked, TCusCode stays empty and qrs and Col1 get no scheme
        ' condition, so every scheme is reported.
        If Microsoft.VisualBasic.Trim(TCusCode) = "" Then
            qrs = ""
        ElseIf Microsoft.VisualBasic.Trim(TCusCode) = "0" Then
            qrs = ""
        ElseIf Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(TCusCode), Len(Microsoft.VisualBasic.Trim(TCusCode)), 1) = "," Then
            ' The loop always leaves a trailing comma; it is removed before the IN list is built,
            ' so "3,7," becomes "in(3,7)".
            TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
            qrs = " and schemecode in(" & Trim(TCusCode) & ")"
            ' qrs is appended to every savmaster part of the query and Col1 to every savtran part.
            ' They start identical and differ only once the branch filter picks Cbranch.
            Col1 = " and schemecode in(" & Trim(TCusCode) & ")"
        Else
            qrs = ""
        End If
        TCusCode = ""
        With CboBranch
            ' Item 0 is skipped, and when it is checked every other branch is taken.
            For I = 1 To .Items.Count - 1
                If .Items(I).Checked = True Or .Items(0).Checked = True Then
                    ' The ALL test compares the first ten characters of the trimmed text, trimmed
                    ' again, with ALL. An item reading ALL is left out, but ALL BRANCHES gives ALL
                    ' BRANCH and is kept, adding Val of its code. The same test guards the scheme,
                    ' cell, area and city lists.
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        ' An empty list, which the check at the top lets through only for head office, adds no
        ' branch condition, so every branch is included.
        If Microsoft.VisualBasic.Trim(TCusCode) = "" Then
            TBRNCode = TBRNCode & " "
        ElseIf Microsoft.VisualBasic.Trim(TCusCode) = "0" Then
            GoTo L1
        ElseIf Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(TCusCode), Len(Microsoft.VisualBasic.Trim(TCusCode)), 1) = "," Then
            TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
            ' ChkClosedBranch chooses which savmaster column the branch list is matched against:
            ' Cbranch, which the report names as Clo_BranchName, or branch, named as BranchName.
            ' For example, ticking codes 2 and 5 with the box set adds and Cbranch in(2,5).
            If ChkClosedBranch.Checked = True Then
                Querry = Querry & " and Cbranch in(" & TCusCode & ")"
                qrs = qrs & " and Cbranch in(" & TCusCode & ")"
            Else
                Querry = Querry & " and branch in(" & TCusCode & ")"
                qrs = qrs & " and branch in(" & TCusCode & ")"
            End If
            ' Col1 always filters on branch, even when ChkClosedBranch switches qrs to Cbranch,
            ' because it is applied to savtran rows.
            Col1 = Col1 & " and branch in(" & TCusCode & ")"
        Else
        End If
L1:
        TCusCode = ""
        AdjSavNo = ""
        TRed = ""
        ' Even with no cell, area or city ticked, this subquery still drops customers marked
        ' deleted (de = 'Y'). The closing bracket is appended at 174.
        AdjSavNo = AdjSavNo & " and CusCode in(select Cuscode from " & conset.MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' "
        Dim Cell As String
        Dim Area As String
        Dim City As String
        TCusCode = ""
        With LstCell
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    ' These three lists need a backtick in each ticked item. Without one, InStr
                    ' gives 0 and Mid is asked for length -1, which raises an error in Visual
                    ' Basic rather than returning empty text.
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                        ' For cell, area and city, the text before the backtick is used, quoted,
                        ' with embedded quotes doubled, for example O'NEIL becomes 'O''NEIL'.
                        TCusCode = TCusCode & "'" & Replace(Microsoft.VisualBasic.Trim(Mid(.Items(I).Text, 1, InStr(Trim(.Items(I).Text), "`") - 1)), "'", "''") & "',"
                    End If
                End If
            Next
        End With

        ' With nothing ticked, the subquery gets no cell condition, so customers with any cell, or
        ' none, pass.
        If Microsoft.VisualBasic.Trim(TCusCode) = "" Then
            AdjSavNo = AdjSavNo & " "
        ElseIf Microsoft.VisualBasic.Trim(TCusCode) = "0" Then
            AdjSavNo = AdjSavNo & " "
        ElseIf Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(TCusCode), Len(Microsoft.VisualBasic.Trim(TCusCode)), 1) = "," Then
            TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
            ' isnull turns a null cell into empty text. Once any cell is ticked, customers without
            ' a cell are dropped unless an item with nothing before its backtick was also ticked.
            AdjSavNo = AdjSavNo & " and isnull(Cell,'') in(" & Microsoft.VisualBasic.Trim(TCusCode) & ") "
        Else
            AdjSavNo = AdjSavNo & " "
        End If

        ' Cell, area and city conditions are joined with AND inside the same customer subquery, so
        ' a customer must match every list that has ticked items, not just one of them.
        TCusCode = ""
        With LstArea
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & "'" & Replace(Microsoft.VisualBasic.Trim(Mid(.Items(I).Text, 1, InStr(Trim(.Items(I).Text), "`") - 1)), "'", "''") & "',"
                    End If
                End If
            Next
        End With

        If Microsoft.VisualBasic.Trim(TCusCode) = "" Then
            AdjSavNo = AdjSavNo & " "
        ElseIf Microsoft.VisualBasic.Trim(TCusCode) = "0" Then
            AdjSavNo = AdjSavNo & " "
        ElseIf Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(TCusCode), Len(Microsoft.VisualBasic.Trim(TCusCode)), 1) = "," Then
            TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
            AdjSavNo = AdjSavNo & " and isnull(Area,'') in(" & Trim(TCusCode) & ") "
        Else
            AdjSavNo = AdjSavNo & " "
        End If

        TCusCode = ""
        With LstCity
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & "'" & Replace(Microsoft.VisualBasic.Trim(Mid(.Items(I).Text, 1, InStr(Trim(.Items(I).Text), "`") - 1)), "'", "''") & "',"
                    End If
                End If
            Next
        End With

        If Microsoft.VisualBasic.Trim(TCusCode) = "" Then
            AdjSavNo = AdjSavNo & " "
        ElseIf Microsoft.VisualBasic.Trim(TCusCode) = "0" Then
            AdjSavNo = AdjSavNo & " "
        ElseIf Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(TCusCode), Len(Microsoft.VisualBasic.Trim(TCusCode)), 1) = "," Then
            TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
            AdjSavNo = AdjSavNo & " and isnull(City,'') in(" & Trim(TCusCode) & ") "
        Else
            AdjSavNo = AdjSavNo & " "
        End If
        ' Every branch of the if-chains above only appends conditions, so the bracket is closed
        ' once here. AdjSavNo is then appended after qrs to each savmaster WHERE, and its text
        ' must already be complete at that point.
        AdjSavNo = AdjSavNo & ")"

        ' TRed limits savtran rows to SavNos whose savmaster row passes the customer filters.
        ' Scheme and branch filters reach savtran through Col1 instead.
        TRed = " and isnull(D.SavNo,'') in(Select SavNo from " & conset.TRANDB & ".Dbo.SavMaster where isnull(de,'')<>'Y' " & AdjSavNo & ")"

        Querry = ""
        ' The SELECT INTO below fails if the per-node table already exists, so this clear must run
        ' first. The Node_ID suffix gives each node its own work table.
        conset.SKCLEAR("SKSavClosedNew" & Trim(conset.Node_ID), conset.RepTranCon)
        If chkbetweendateonly.Checked = False Then
            ' The branch breakup only runs in between-dates mode. Unticking the box here also
            ' changes every later ChkClosedBranchBreakUp test in this run, and the user sees it
            ' unticked.
            ChkClosedBranchBreakUp.Checked = False
            ' The opening row is an aggregate without GROUP BY, so it always yields exactly one
            ' row, even when nothing closed before the From date; its sums are then null. It
            ' carries Sno 0 and the label OPENING.
            Querry = "select Null SalesManName,Null NoIns,Null InsAmt,Null AgentCode,Null AgentName,Null JDate,Null NewCus,Null SavNoNew,Null CashPaid,Null OnRecIssNo,0 Sno,Null ClosedDate,"
            Querry = Querry & " Null BranchName,Null Clo_Date,Null SavNo,Null Maturity,'OPENING' Name,Null Cell,Null Cus_ID,sum(CAmount) Clo_Amount,Null Int_Per,sum(CInterestAmt) Bonus,sum(DiffAmt) Prize,sum(CTotAmount) TotAmount,"
            ' When no interest weight is stored, the bonus weight is CWeight times CWasPer
            ' percent, rounded to 3 places. For example, 12.500 g at 8 gives 1.000 g.
            Querry = Querry & " sum(CWeight) Clo_Weight,cast(sum(case when isnull(CInterestWt,0)=0 then round(isnull(CWeight,0)*(isnull(CWasPer,0)*0.01),3) else isnull(CInterestWt,0) end) as Decimal(15,3)) BonusWt,sum(CTotWt) Tot_Wt,"
            ' The opening row sums closings strictly before the From date, so it never overlaps
            ' the BETWEEN rows at 199, which include both ends.
            Querry = Querry & " Null Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null Area,Null City,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl  into  " & conset.RepTranDB & ".Dbo.SKSavClosedNew" & Microsoft.VisualBasic.Trim(conset.Node_ID) & " from savmaster D where closeddate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
            Querry = Querry & " union all "
        Else

        End If
        ' The salesman comes from the issue bill the closing was adjusted against, matched on ref
        ' no, bill no, closing date, year control and closing branch.
        Querry = Querry & " select (Select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=(Select top 1 SalesMan from Sales where RecIss='I' and RefNo=D.onRefNo and RecIssNo=D.onRecIssNo and RDate=D.ClosedDate and YearControl=D.onYearControl and Branch=D.CBranch)) SalesManName,cast(NoIns as int) NoIns,Amount InsAmt,AgentCode,"
        ' Every scalar lookup here uses TOP 1 without ORDER BY. When several rows match, any one
        ' of them is taken. When none matches, the column is null and the detail row is still
        ' kept.
        Querry = Querry & "(select top 1 AgentName from " & conset.MAINDB & ".Dbo.AgentMaster where AgentCode=D.AgentCode) AgentName,JDate,NewCus,SavNoNew,CashPaid,OnRecIssNo,1 Sno,ClosedDate,"
        ' Maturity is 'Y' when closed on or after the maturity date, and also when MaturityDate is
        ' null, because isnull substitutes ClosedDate and the comparison becomes equal.
        Querry = Querry & " (select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=d.branch) BranchName,convert(varchar,ClosedDate,103) Clo_Date,SavNo,(case when ClosedDate>=isnull(MaturityDate,ClosedDate) then 'Y' else 'N' end) Maturity,(select top 1 cusname from " & conset.MAINDB & ".Dbo.customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') "
        ' Name, Cell, Cus_ID, Area and City each run their own lookup against the customer table
        ' for the same CusCode. A deleted customer would give nulls, although AdjSavNo already
        ' keeps such customers' accounts out.
        Querry = Querry & " Name,(select top 1 Cell from " & conset.MAINDB & ".Dbo.customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') Cell,(select top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') Cus_ID,CAmount Clo_Amount,CInterest Int_Per,CInterestAmt Bonus,DiffAmt Prize,CTotAmount TotAmount,CWeight Clo_Weight,cast((case when isnull(CInterestWt,0)=0 then round(isnull(CWeight,0)*(isnull(CWasPer,0)*0.01),3) else isnull(CInterestWt,0) end) as Decimal(15,3)) BonusWt,CTotWt Tot_Wt,"
        Querry = Querry & " (select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=d.Cbranch) Clo_BranchName,"
        Querry = Querry & " (select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=D.CloStaff) Clo_Staff,Remarks,Branch,Schemecode,CBranch,ClUpDated,CLUptime,CloStaff,(select top 1 Area from " & conset.MAINDB & ".Dbo.customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') Area,(select top 1 City from " & conset.MAINDB & ".Dbo.customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') City,OnRefNo,OnYearControl,OnBranch,CusCode TCusCode,CRecIssNo,CRefNo,CYearControl "
        If chkbetweendateonly.Checked = True Then
            ' SELECT INTO must sit in the first SELECT of the union, so it goes here only in
            ' between-dates mode; otherwise the opening row at 185 carries it. The first branch
            ' also fixes every column name of the work table.
            Querry = Querry & " into  " & conset.RepTranDB & ".Dbo.SKSavClosedNew" & Microsoft.VisualBasic.Trim(conset.Node_ID) & " "
        End If
        ' BETWEEN includes both dates. Format with dd/MMM/yyyy writes the month as an abbreviated
        ' name in the current culture, so SQL Server must accept that spelling. The literal
        ' carries no time of day.
        Querry = Querry & " from savmaster D where closeddate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  " & qrs & AdjSavNo
        ' CheckBox1 adds rows that split closed accounts by the maturity flag: Sno 20 for the
        ' whole selection and, with the branch breakup, Sno 2 per closing branch. They reuse qrs
        ' and AdjSavNo, so they cover the same accounts as the detail and total rows.
        If CheckBox1.Checked = True Then

            Querry = Querry & " union all "
            Querry = Querry & " select Null SalesManName,Null NoIns,Null InsAmt,Null AgentCode,Null AgentName,Null JDate,Null NewCus,Null SavNoNew,Null CashPaid,Null OnRecIssNo,20 Sno,Null ClosedDate,"
            ' The aggregate columns here carry no aliases. A UNION ALL names columns by position
            ' from its first SELECT, so sum(CAmount) lands in Clo_Amount. Every later expression
            ' must stay in the same order as the detail row.
            Querry = Querry & " Null BranchName,Null Clo_Date,Null SavNo,(case when ClosedDate>=isnull(MaturityDate,ClosedDate) then 'Y' else 'N' end) Maturity,(case when ClosedDate>=isnull(MaturityDate,ClosedDate) then 'MATURITY' else 'WITH OUT MATURITY' end) + ' ( ' + cast(Count(*) as varchar(50)) + ' )' Name,Null Cell,Null CusID,sum(CAmount),sum(CInterest),sum(CInterestAmt),sum(DiffAmt),sum(CTotAmount),"
            Querry = Querry & " sum(CWeight),cast(sum((case when isnull(CInterestWt,0)=0 then round(isnull(CWeight,0)*(isnull(CWasPer,0)*0.01),3) else isnull(CInterestWt,0) end)) as Decimal(15,3)),sum(CTotWt),"
            Querry = Querry & " 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null Area,Null City,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from savmaster D "
            If chkbetweendateonly.Checked = False Then
                ' In opening mode the split counts every closing up to the To date, which matches
                ' the totals rather than the range alone. In between-dates mode it matches the
                ' detail rows.
                Querry = Querry & " where closeddate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
            Else
                Querry = Querry & " where closeddate BETWEEN '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' AND '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
            End If
            ' Grouping by the maturity flag gives at most two rows, matured and not matured, with
            ' the count in the label, for example "MATURITY ( 12 )".
            Querry = Querry & " group by (case when ClosedDate>=isnull(MaturityDate,ClosedDate) then 'Y' else 'N' end),(case when ClosedDate>=isnull(MaturityDate,ClosedDate) then 'MATURITY' else 'WITH OUT MATURITY' end) "

            ' Adding d.CBranch to the grouping gives up to two rows per closing branch, each
            ' labelled with that branch's name, so the display sort can place them with that
            ' branch's rows.
            If ChkClosedBranchBreakUp.Checked = True Then
                Querry = Querry & " union all "
                Querry = Querry & " select Null SalesManName,Null NoIns,Null InsAmt,Null AgentCode,Null AgentName,Null JDate,Null NewCus,Null SavNoNew,Null CashPaid,Null OnRecIssNo,2 Sno,Null ClosedDate,"
                Querry = Querry & " Null BranchName,Null Clo_Date,Null SavNo,(case when ClosedDate>=isnull(MaturityDate,ClosedDate) then 'Y' else 'N' end) Maturity,(case when ClosedDate>=isnull(MaturityDate,ClosedDate) then 'MATURITY' else 'WITH OUT MATURITY' end) + ' ( ' + cast(Count(*) as varchar(50)) + ' )' Name,Null Cell,Null CusID,sum(CAmount),sum(CInterest),sum(CInterestAmt),sum(DiffAmt),sum(CTotAmount),"
                Querry = Querry & " sum(CWeight),cast(sum((case when isnull(CInterestWt,0)=0 then round(isnull(CWeight,0)*(isnull(CWasPer,0)*0.01),3) else isnull(CInterestWt,0) end)) as Decimal(15,3)),sum(CTotWt),"
                Querry = Querry & " (select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=d.Cbranch) Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null Area,Null City,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from savmaster D "
                If chkbetweendateonly.Checked = False Then
                    Querry = Querry & " where closeddate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
                Else
                    Querry = Querry & " where closeddate BETWEEN '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' AND '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
                End If
                Querry = Querry & " group by (case when ClosedDate>=isnull(MaturityDate,ClosedDate) then 'Y' else 'N' end),(case when ClosedDate>=isnull(MaturityDate,ClosedDate) then 'MATURITY' else 'WITH OUT MATURITY' end),d.CBranch "
            End If
        End If

        ' The Sno 30 TOTAL row has no GROUP BY, so it appears once even when nothing matches,
        ' reading TOTAL ( 0 ) with null sums. Its count covers the same rows as its sums, so 12
        ' matching accounts give TOTAL ( 12 ).
        Querry = Querry & " union all "
        Querry = Querry & " select Null SalesManName,Null NoIns,Null InsAmt,Null AgentCode,Null AgentName,Null JDate,Null NewCus,Null SavNoNew,Null CashPaid,Null OnRecIssNo,30 Sno,Null ClosedDate,"
        Querry = Querry & " Null BranchName,Null Clo_Date,Null SavNo,Null Maturity,'TOTAL ( ' + cast(Count(*) as varchar(50)) + ' )' Name,Null Cell,Null CusID,sum(CAmount),Null CInterest,sum(CInterestAmt),sum(DiffAmt),sum(CTotAmount),"
        Querry = Querry & " sum(CWeight),cast(sum((case when isnull(CInterestWt,0)=0 then round(isnull(CWeight,0)*(isnull(CWasPer,0)*0.01),3) else isnull(CInterestWt,0) end)) as Decimal(15,3)),sum(CTotWt),"
        Querry = Querry & " 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null Area,Null City,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from savmaster D "

        If chkbetweendateonly.Checked = False Then
            ' Outside between-dates mode the totals take everything up to the To date, so they
            ' equal opening plus range. For example, an opening of 50,000 and 30,000 closed in the
            ' range give a TOTAL of 80,000.
            Querry = Querry & " where closeddate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
        Else
            Querry = Querry & " where closeddate BETWEEN '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' AND '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
        End If
        ' Sno 3 rows are the per-closing-branch totals. The display query later adds them to the
        ' Sno 13 partial totals to build each branch's GRAND TOTAL, so their Clo_BranchName must
        ' stay the branch name taken from Cbranch.
        If ChkClosedBranchBreakUp.Checked = True Then
            Querry = Querry & " union all "
            Querry = Querry & " select Null SalesManName,Null NoIns,Null InsAmt,Null AgentCode,Null AgentName,Null JDate,Null NewCus,Null SavNoNew,Null CashPaid,Null OnRecIssNo,3 Sno,Null ClosedDate,"
            Querry = Querry & " Null BranchName,Null Clo_Date,Null SavNo,Null Maturity,'TOTAL ( ' + cast(Count(*) as varchar(50)) + ' )' Name,Null Cell,Null CusID,sum(CAmount),Null CInterest,sum(CInterestAmt),sum(DiffAmt),sum(CTotAmount),"
            Querry = Querry & " sum(CWeight),cast(sum((case when isnull(CInterestWt,0)=0 then round(isnull(CWeight,0)*(isnull(CWasPer,0)*0.01),3) else isnull(CInterestWt,0) end)) as Decimal(15,3)),sum(CTotWt),"
            Querry = Querry & " (select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=d.Cbranch) Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null Area,Null City,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from savmaster D "

            If chkbetweendateonly.Checked = False Then
                Querry = Querry & " where closeddate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
            Else
                Querry = Querry & " where closeddate BETWEEN '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' AND '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
            End If
            Querry = Querry & " Group by d.CBranch"

        End If
        Querry = Querry & " union all "
        ' This only produces a label row. TOP 1 from Bcontrol yields exactly one row when that
        ' table has rows and none when it is empty.
        Querry = Querry & " select top 1 Null SalesManName,Null NoIns,Null InsAmt,Null AgentCode,Null AgentName,Null JDate,Null NewCus,Null SavNoNew,Null CashPaid,Null OnRecIssNo,99 Sno,Null ClosedDate,"
        Querry = Querry & " Null BranchName,Null Clo_Date,Null SavNo,Null Maturity,'Partly Closing' Name,Null Cell,Null CusID,Null Clo_Amount,Null Int_Per,Null Bonus,Null Prize,Null Tot_Amount,"
        Querry = Querry & " Null Clo_Weight,Null BonusWt,Null Tot_Wt,"
        Querry = Querry & " 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null Area,Null City,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from Bcontrol D "
        ' The Sno 9 labels come from savmaster grouped by CBranch. A branch gets a Partly Closing
        ' label only when it has closed accounts under the filters, even if it has partial
        ' closings.
        If ChkClosedBranchBreakUp.Checked = True Then
            Querry = Querry & " union all "
            Querry = Querry & " select Null SalesManName,Null NoIns,Null InsAmt,Null AgentCode,Null AgentName,Null JDate,Null NewCus,Null SavNoNew,Null CashPaid,Null OnRecIssNo,9 Sno,Null ClosedDate,"
            Querry = Querry & " Null BranchName,Null Clo_Date,Null SavNo,Null Maturity,'Partly Closing' Name,Null Cell,Null CusID,Null Clo_Amount,Null Int_Per,Null Bonus,Null Prize,Null Tot_Amount,"
            Querry = Querry & " Null Clo_Weight,Null BonusWt,Null Tot_Wt,"
            Querry = Querry & " (select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=d.Cbranch) Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null Area,Null City,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from savmaster D "

            If chkbetweendateonly.Checked = False Then
                Querry = Querry & " where closeddate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
            Else
                Querry = Querry & " where closeddate BETWEEN '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' AND '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
            End If
            Querry = Querry & " Group by d.CBranch"

        End If

        ' The header puts the branch name in both BranchName and Clo_BranchName. The display sort
        ' by Clo_BranchName keeps it with that branch's rows, and Sno 0 puts it first among them.
        If ChkClosedBranchBreakUp.Checked = True Then
            Querry = Querry & " union all "
            ' With the branch breakup, each closing branch gets a header row with Sno 0, which is
            ' coloured like the opening rows.
            Querry = Querry & " select Null SalesManName,Null NoIns,Null InsAmt,Null AgentCode,Null AgentName,Null JDate,Null NewCus,Null SavNoNew,Null CashPaid,Null OnRecIssNo,0 Sno,Null ClosedDate,"
            Querry = Querry & " (select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=d.Cbranch) BranchName,Null Clo_Date,Null SavNo,Null Maturity,'' Name,Null Cell,Null CusID,Null Clo_Amount,Null Int_Per,Null Bonus,Null Prize,Null Tot_Amount,"
            Querry = Querry & " Null Clo_Weight,Null BonusWt,Null Tot_Wt,"
            Querry = Querry & " (select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=d.Cbranch) Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null Area,Null City,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from savmaster D "
            If chkbetweendateonly.Checked = False Then
                Querry = Querry & " where closeddate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
            Else
                Querry = Querry & " where closeddate BETWEEN '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' AND '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & qrs & AdjSavNo
            End If
            Querry = Querry & " Group by d.CBranch"

        End If
        If chkbetweendateonly.Checked = False Then
            Querry = Querry & " union all "
            Querry = Querry & "select Null SalesManName,Null NoIns,Null InsAmt,Null AgentCode,Null AgentName,Null JDate,Null NewCus,Null SavNoNew,Null CashPaid,Null OnRecIssNo,100 Sno,Null ClosedDate,"
            Querry = Querry & " Null BranchName,Null Clo_Date,Null SavNo,Null Maturity,'OPENING' Name,Null Cell,Null CusID,sum(Amount*-1) Clo_Amount,Null Int_Per,Null Bonus,Null Prize,sum(Amount*-1) Tot_Amount,"
            Querry = Querry & " sum(Weight*-1) Clo_Weight,Null BonusWt,sum(Weight*-1) Tot_Wt,"
            ' Partial closings before the From date are summed into a second opening row (Sno
            ' 100). Only non-deleted receipts with negative Amount count, excluding AdjtFlag 'T'
            ' and limited to the SAVINGSCODE customer code. The sign is flipped, so -5,000 shows
            ' as 5,000.
            Querry = Querry & " Null Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null Area,Null City,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from savtran D where Recdate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') and RecIss='R' and isnull(Amount,0)<0 and isnull(D.CusCode,0) in(" & SavCode & ")" & Col1 & TRed
        End If
        ' Instalment amount, agent and join date are read from the non-deleted savmaster row with
        ' the same SavNo.
        Querry = Querry & " UNION ALL select Null SalesManName,Null NoIns,(Select Top 1 Amount from SavMaster where SavNo=D.SavNo and isnull(de,'')<>'Y') InsAmt,(Select Top 1 AgentCode from SavMaster where SavNo=D.SavNo and isnull(de,'')<>'Y') AgentCode,(select top 1 AgentName from " & conset.MAINDB & ".Dbo.AgentMaster where AgentCode=(Select Top 1 AgentCode from SavMaster where SavNo=D.SavNo and isnull(de,'')<>'Y')) AgentName,(Select Top 1 JDate from SavMaster where SavNo=D.SavNo and isnull(de,'')<>'Y') JDate,Null NewCus,Null SavNoNew,Null CashPaid,Null OnRecIssNo,101 Sno,RecDate ClosedDate,"
        ' ClosedDate is filled from RecDate, so the final ORDER BY and the display sort treat a
        ' partial closing as dated on its receipt day. Clo_Date shows that day as dd/mm/yyyy
        ' through style 103.
        Querry = Querry & " (select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=d.branch) BranchName,convert(varchar,RecDate,103) Clo_Date,SavNo,'P' Maturity,(select top 1 cusname from " & conset.MAINDB & ".Dbo.customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') "
        ' Rows here always have a negative Amount, so Amount*-1 is positive; -5,000 shows as 5,000
        ' in both Clo_Amount and TotAmount. Weight gets the same flip. Interest, bonus and prize
        ' are left null for these rows.
        Querry = Querry & " Name,(select top 1 Cell from " & conset.MAINDB & ".Dbo.customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') Cell,(select top 1 Oper_SHName from " & conset.MAINDB & ".Dbo.customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') Cus_ID,Amount*-1 Clo_Amount,Null Int_Per,Null Bonus,Null Prize,Amount*-1 TotAmount,Weight*-1 Clo_Weight,Null BonusWt,Weight*-1 Tot_Wt,"
        ' Further on, the unaliased Branch, UpDated, Uptime and UpStaff land in the CBranch,
        ' ClUpDated, CLUptime and CloStaff columns, because a UNION ALL takes names and positions
        ' from its first SELECT. For partial rows, CBranch therefore holds the account's own
        ' branch.
        Querry = Querry & " (select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=d.branch) Clo_BranchName,"
        ' Partial closings in the range come from savTran, with Maturity 'P'. Clo_BranchName comes
        ' from Branch, because these rows have no closing branch column.
        Querry = Querry & " (select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) Clo_Staff,Remarks,Branch,Schemecode,Branch,UpDated,Uptime,UpStaff,Null Area,Null City,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from savTran D where Recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') and RecIss='R' and isnull(Amount,0)<0 and isnull(D.CusCode,0) in(" & SavCode & ")" & Col1 & TRed

        Querry = Querry & " union all "
        ' Sno 103 totals the partial closings and, like Sno 30, has no GROUP BY, so it always
        ' yields one row. In opening mode it covers every receipt up to the To date, so it
        ' includes the Sno 100 opening amounts.
        Querry = Querry & " select Null SalesManName,Null NoIns,Null InsAmt,Null AgentCode,Null AgentName,Null JDate,Null NewCus,Null SavNoNew,Null CashPaid,Null OnRecIssNo,103 Sno,Null ClosedDate,"
        Querry = Querry & " Null BranchName,Null Clo_Date,Null SavNo,Null Maturity,'TOTAL ( ' + cast(Count(*) as varchar(50)) + ' )' Name,Null Cell,Null CusID,sum(Amount*-1),Null,Null,Null,sum(Amount*-1),"
        Querry = Querry & " sum(Weight*-1),Null,sum(Weight*-1),"
        Querry = Querry & " 'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null Area,Null City,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from savTran D "
        If chkbetweendateonly.Checked = False Then
            Querry = Querry & " where Recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') and RecIss='R' and isnull(Amount,0)<0 and isnull(D.CusCode,0) in(" & SavCode & ")" & Col1 & TRed
        Else
            Querry = Querry & " where Recdate BETWEEN '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' AND '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') and RecIss='R' and isnull(Amount,0)<0 and isnull(D.CusCode,0) in(" & SavCode & ")" & Col1 & TRed
        End If
        ' Sno 13 groups by d.Branch and takes its branch name from that column, while Sno 3 uses
        ' CBranch. The per-branch GRAND TOTAL later combines the two only through the branch name.
        If ChkClosedBranchBreakUp.Checked = True Then
            Querry = Querry & " union all "
            Querry = Querry & " select Null SalesManName,Null NoIns,Null InsAmt,Null AgentCode,Null AgentName,Null JDate,Null NewCus,Null SavNoNew,Null CashPaid,Null OnRecIssNo,13 Sno,Null ClosedDate,"
            Querry = Querry & " Null BranchName,Null Clo_Date,Null SavNo,Null Maturity,'TOTAL ( ' + cast(Count(*) as varchar(50)) + ' )' Name,Null Cell,Null CusID,sum(Amount*-1),Null,Null,Null,sum(Amount*-1),"
            Querry = Querry & " sum(Weight*-1),Null,sum(Weight*-1),"
            Querry = Querry & " (select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=d.branch) Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null Area,Null City,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from savTran D "

            If chkbetweendateonly.Checked = False Then
                Querry = Querry & " where Recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') and RecIss='R' and isnull(Amount,0)<0 and isnull(D.CusCode,0) in(" & SavCode & ")" & Col1 & TRed

            Else
                Querry = Querry & " where Recdate BETWEEN '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' AND '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(de,'')<>'Y' and isnull(AdjtFlag,'') not in('T') and RecIss='R' and isnull(Amount,0)<0 and isnull(D.CusCode,0) in(" & SavCode & ")" & Col1 & TRed

            End If

            Querry = Querry & " Group by d.Branch"

        End If

        ' The display query sorts again, because a table filled by SELECT INTO keeps no row order.
        Querry = Querry & " order by sno,Maturity,ClosedDate,SavNo "

        ' On failure nothing is read or shown; the grid keeps its previous data.
        If conset.SKCREATE(Querry, conset.TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
            Exit Sub
        End If


        If ChkSummary.Checked = False Then
            ' SchemeName is looked up per row from SchemeCode. Total and label rows carry a null
            ' SchemeCode and so get a null name. JoinDate becomes dd/mm/yyyy text through style
            ' 103.
            Querry = "Select Sno,ClosedDate,BranchName,Clo_Date,SavNo,convert(varchar,JDate,103) JoinDate,InsAmt,(select Top 1 SchemeName from " & conset.MAINDB & ".Dbo.Scheme where Schemecode=D.SchemeCode) SchemeName,AgentName,Maturity,Name,Cell,Cus_ID,Clo_Amount,Int_Per,Bonus,Prize,TotAmount,NoIns,"
            ' CONVERT style 100 ends in the time, for example " 9:05AM"; Right 7 takes that and
            ' LTrim drops the leading space. AdjtBillNo shows CASH when CashPaid is 'Y', otherwise
            ' the adjusting bill number.
            Querry = Querry & "Clo_Weight,BonusWt,Tot_Wt,Clo_BranchName,Clo_Staff,Remarks,Branch,Schemecode,CBranch,ClUpDated,LTrim(Right(CONVERT(VARCHAR(20), CLUptime, 100),7)) CLUptime,CloStaff,cast((case when isnull(CashPaid,'')='Y' then 'CASH' else cast(OnRecIssNo as varchar(50)) end) as varchar(50)) AdjtBillNo,Area,City,SavNoNew,99999 Rno,OnRefNo,OnYearControl,OnBranch,TCusCode,SalesManName,CRecIssNo SlipNo,CRefNo,CYearControl from SKSavClosedNew" & Trim(conset.Node_ID) & " D "
            Querry = Querry & " union all "
            Querry = Querry & " Select 18 Sno,Null ClosedDate,Null BranchName,Null Clo_Date,Null SavNo,Null JoinDate,Null InsAmt,Null SchemeName,Null AgentName,Null Maturity,'GRAND TOTAL' Name,Null Cell,Null Cus_ID,sum(Clo_Amount),Null Int_Per,sum(Bonus),"
            Querry = Querry & "sum(Prize),sum(TotAmount),Null NoIns,sum(Clo_Weight),sum(BonusWt),sum(Tot_Wt),Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,"
            ' Sno 3 and 13 rows exist only with the branch breakup, so this per-branch grand total
            ' is empty without it. Each branch's closed total and partial total are added, for
            ' example 100,000 + 20,000 = 120,000.
            Querry = Querry & "Null Schemecode,CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null AdjtBillNo,Null Area,Null City,Null SavNoNew,99999 Rno,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null SalesManName,Null CRecIssNo,Null CRefNo,Null CYearControl from SKSavClosedNew" & Trim(conset.Node_ID) & " where sno in(3,13)"
            ' CBranch is null on every Sno 3 and Sno 13 row, so grouping by Clo_BranchName and
            ' CBranch amounts to grouping by branch name alone. That is how a closing-branch total
            ' and a partial total for the same branch name merge into one row.
            Querry = Querry & " Group by Clo_BranchName,CBranch "
            Querry = Querry & " union all "
            ' Sno 30 and Sno 103 rows are always present in the work table, and this SELECT has no
            ' GROUP BY, so the overall GRAND TOTAL row always appears.
            Querry = Querry & " Select 998 Sno,Null ClosedDate,Null BranchName,Null Clo_Date,Null SavNo,Null JoinDate,Null InsAmt,Null SchemeName,Null AgentName,Null Maturity,'GRAND TOTAL' Name,Null Cell,Null Cus_ID,sum(Clo_Amount),Null Int_Per,sum(Bonus),"
            Querry = Querry & "sum(Prize),sum(TotAmount),Null NoIns,sum(Clo_Weight),sum(BonusWt),sum(Tot_Wt),'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,"
            ' The overall grand total adds the closed total (30) and the partial total (103); in
            ' opening mode both already include the opening.
            Querry = Querry & "Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null AdjtBillNo,Null Area,Null City,Null SavNoNew,99999 Rno,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null SalesManName,Null CRecIssNo,Null CRefNo,Null CYearControl from SKSavClosedNew" & Trim(conset.Node_ID) & " where sno in(30,103)"
            ' Rows are grouped by Clo_BranchName first so one branch's rows stay together. Overall
            ' rows carry the long Z string so they sort after every real branch name, and null
            ' names (the opening rows) sort first. Within a group, Sno sets the order.
            Querry = Querry & " order by Clo_BranchName,sno,Maturity,ClosedDate,SavNo"
        Else
            ' As the first SELECT of this union, its aliases name the result columns, so the grid
            ' column is "Details" rather than "Name" and the later Name aliases are ignored;
            ' SlipNo at 358 likewise names the column that later branches fill from CRecIssNo.
            Querry = "Select 1 Sno,min(ClosedDate) ClosedDate,Null BranchName,Null Clo_Date,Null SavNo,Null JoinDate,Null InsAmt,Null SchemeName,Null AgentName,"
            ' Characters 4 to 11 of the 'dd mon yyyy' text are the month and year, so rows are
            ' grouped per calendar month.
            Querry = Querry & " Null Maturity,SUBSTRING(CONVERT(VARCHAR(11), ClosedDate, 113), 4, 8) Details,Null Cell,Null Cus_ID,Null  Clo_Amount,Null Int_Per,"
            Querry = Querry & " Null Bonus,Null Prize,Null TotAmount,Null Clo_Weight,Null BonusWt,"
            Querry = Querry & " Null Tot_Wt,Null Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,"
            ' Only Sno 1 rows, the accounts closed between the From and To dates, feed every part
            ' of the summary. Openings, partial closings and the stored totals are left out, so
            ' summary figures can differ from the detail view's GRAND TOTAL.
            Querry = Querry & " Null CloStaff,NUll AdjtBillNo,NUll Area,NUll City,NUll SavNoNew,0 Rno,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null SlipNo,Null CRefNo,Null CYearControl from SKSavClosedNew" & Trim(conset.Node_ID) & " D  where Sno=1"
            ' Grouping on the month-year text gives one header per calendar month that has
            ' closings. The same month in two different years stays apart, because the year is
            ' part of the text.
            Querry = Querry & " group by SUBSTRING(CONVERT(VARCHAR(11), ClosedDate, 113), 4, 8)"

            Querry = Querry & " union all"
            ' Month headers take min(ClosedDate) while scheme lines and the month total take
            ' max(ClosedDate), so ordering by ClosedDate puts each header first. A scheme's max
            ' date never exceeds its month's max, and on ties Rno 0, 1, 2 decides, so the total
            ' comes after its scheme lines.
            Querry = Querry & " Select 1 Sno,max(ClosedDate) ClosedDate,Null BranchName,Null Clo_Date,Null SavNo,Null JoinDate,Null InsAmt,Null SchemeName,Null AgentName,"
            ' Each scheme line shows the scheme name with its closing count for that month, for
            ' example SCHEME A ( 5 ). A scheme code with no Scheme row gives a null label, because
            ' concatenating a null yields null under SQL Server's default setting.
            Querry = Querry & " Null Maturity,(select Top 1 SchemeName from " & conset.MAINDB & ".Dbo.Scheme where Schemecode=D.SchemeCode) +' ( ' + cast(COUNT(*) as varchar(50)) + ' )' Name,"
            Querry = Querry & " Null Cell,Null Cus_ID,sum(Clo_Amount) Clo_Amount,Null Int_Per,"
            Querry = Querry & " sum(Bonus) Bonus,sum(Prize) Prize,sum(TotAmount) TotAmount,sum(Clo_Weight) Clo_Weight,sum(BonusWt) BonusWt,"
            Querry = Querry & " sum(Tot_Wt) Tot_Wt,Null Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,"
            Querry = Querry & " Null CloStaff,NUll AdjtBillNo,NUll Area,NUll City,NUll SavNoNew,1 Rno,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from SKSavClosedNew" & Trim(conset.Node_ID) & " D  where Sno=1"
            Querry = Querry & " group by SUBSTRING(CONVERT(VARCHAR(11), ClosedDate, 113), 4, 8),Schemecode"

            Querry = Querry & " union all"
            Querry = Querry & " Select 1 Sno,max(ClosedDate) ClosedDate,Null BranchName,Null Clo_Date,Null SavNo,Null JoinDate,Null InsAmt,Null SchemeName,Null AgentName,"
            ' The count here equals the sum of that month's scheme counts; schemes with 5 and 4
            ' closings give TOTAL ( 9 ).
            Querry = Querry & " Null Maturity,'TOTAL'+' ( ' + cast(COUNT(*) as varchar(50)) + ' )' Name,Null Cell,Null Cus_ID,sum(Clo_Amount) Clo_Amount,Null Int_Per,"
            Querry = Querry & " sum(Bonus) Bonus,sum(Prize) Prize,sum(TotAmount) TotAmount,sum(Clo_Weight) Clo_Weight,sum(BonusWt) BonusWt,"
            Querry = Querry & " sum(Tot_Wt) Tot_Wt,Null Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,"
            Querry = Querry & " Null CloStaff,NUll AdjtBillNo,NUll Area,NUll City,NUll SavNoNew,2 Rno,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from SKSavClosedNew" & Trim(conset.Node_ID) & " D  where Sno=1"
            Querry = Querry & " group by SUBSTRING(CONVERT(VARCHAR(11), ClosedDate, 113), 4, 8) "

            Querry = Querry & " union all "
            ' The SCHEME BREAKUP header has no GROUP BY, so it always yields one row. With no Sno
            ' 1 rows its ClosedDate is null, and SQL Server sorts nulls first, so the header still
            ' leads the Sno 900 block.
            Querry = Querry & " Select 900 Sno,min(ClosedDate) ClosedDate,Null BranchName,Null Clo_Date,Null SavNo,Null JoinDate,Null InsAmt,Null SchemeName,Null AgentName,"
            Querry = Querry & " Null Maturity,'SCHEME BREAKUP' Name,Null Cell,Null Cus_ID,Null Clo_Amount,Null Int_Per,"
            Querry = Querry & " Null Bonus,Null Prize,Null TotAmount,Null Clo_Weight,Null BonusWt,Null Tot_Wt,Null Clo_BranchName,"
            Querry = Querry & " Null Clo_Staff,Null Remarks,Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,"
            Querry = Querry & " Null CloStaff,NUll AdjtBillNo,NUll Area,NUll City,NUll SavNoNew,0 Rno,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from SKSavClosedNew" & Trim(conset.Node_ID) & " D  where Sno=1"

            Querry = Querry & " union all "
            Querry = Querry & " Select 900 Sno,max(ClosedDate) ClosedDate,Null BranchName,Null Clo_Date,Null SavNo,Null JoinDate,Null InsAmt,Null SchemeName,Null AgentName,"
            Querry = Querry & " Null Maturity,(select Top 1 SchemeName from " & conset.MAINDB & ".Dbo.Scheme where Schemecode=D.SchemeCode) +' ( ' + cast(COUNT(*) as varchar(50)) + ' )' Name,"
            Querry = Querry & " Null Cell,Null Cus_ID,sum(Clo_Amount) Clo_Amount,Null Int_Per,"
            Querry = Querry & " sum(Bonus) Bonus,sum(Prize) Prize,sum(TotAmount) TotAmount,sum(Clo_Weight) Clo_Weight,sum(BonusWt) BonusWt,"
            Querry = Querry & " sum(Tot_Wt) Tot_Wt,Null Clo_BranchName,Null Clo_Staff,Null Remarks,Null Branch,Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,"
            Querry = Querry & " Null CloStaff,NUll AdjtBillNo,NUll Area,NUll City,NUll SavNoNew,1 Rno,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from SKSavClosedNew" & Trim(conset.Node_ID) & " D  where Sno=1"
            ' These scheme lines total each scheme over the whole range rather than per month, so
            ' each line's count equals that scheme's counts summed across all the month blocks.
            Querry = Querry & " group by Schemecode"
            Querry = Querry & " union all  "
            Querry = Querry & " Select 998 Sno,Null ClosedDate,Null BranchName,"
            Querry = Querry & " Null Clo_Date,Null SavNo,Null JoinDate,Null InsAmt,Null SchemeName,Null AgentName,Null Maturity,'GRAND TOTAL ' +'( ' + cast(COUNT(*) as varchar(50)) + ' )' Name,Null Cell,Null Cus_ID,sum(Clo_Amount),Null Int_Per,"
            Querry = Querry & " sum(Bonus),sum(Prize),sum(TotAmount),sum(Clo_Weight),sum(BonusWt),sum(Tot_Wt),Null Clo_BranchName,Null Clo_Staff,Null Remarks,"
            Querry = Querry & " Null Branch,Null Schemecode,Null CBranch,Null ClUpDated,Null CLUptime,Null CloStaff,Null AdjtBillNo,Null Area,Null City,"
            ' Sorting by Sno first puts all month blocks (Sno 1) before the scheme breakup (900)
            ' and the grand total (998). Month blocks never interleave, because one month's latest
            ' date is earlier than the next month's earliest. The grand total is a single row even
            ' with no closings, and then reads GRAND TOTAL ( 0 ).
            Querry = Querry & " Null SavNoNew,998 Rno,Null OnRefNo,Null OnYearControl,Null OnBranch,Null TCusCode,Null CRecIssNo,Null CRefNo,Null CYearControl from SKSavClosedNew" & Trim(conset.Node_ID) & " where sno in(1) order by sno,ClosedDate,Rno,SavNo"
        End If
        ' The display query reads SKSavClosedNew unqualified, so it must run on the RepTran
        ' connection where SELECT INTO created it. The build query ran on TranCon, where savmaster
        ' and savtran are unqualified.
        Cn = New SqlClient.SqlConnection
        Cn.ConnectionString = Conset.RepTranStr
        Cn.Open()
        adp2 = New SqlClient.SqlDataAdapter(Querry, Cn)
        ds = New DataSet
        ' The DataSet table name built here must match the name read back when binding below; both
        ' append Node_ID the same way.
        adp2.Fill(ds, "SKSavTranCl" & conset.Node_ID)
        With MSF
            .Visible = True
            .Width = 998
            .Height = 525
            ' Clearing DataSource first drops the previous binding before the new table is
            ' attached. The detail and summary queries return different column sets, and the grid
            ' takes its columns from whichever table is bound.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKSavTranCl" & conset.Node_ID)


            ' Columns are hidden both by position and by name. Positions follow the SELECT list of
            ' whichever display query ran, so the same index can hide a different column in detail
            ' and summary mode.
            If ChkSummary.Checked = False Then
                ' These company codes get their own set of hidden columns.
                If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRA7" Then
                    ' Numeric indexes follow the SELECT list at 341-342; adding or moving a column
                    ' there changes which columns are hidden, while the named ones stay correct.
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Cols(15).Visible = False
                    .Cols(17).Visible = False
                    .Cols(22).Visible = False
                    .Cols(26).Visible = False
                    .Cols(27).Visible = False
                    .Cols(28).Visible = False
                    .Cols(29).Visible = False
                    .Cols(31).Visible = False
                    .Cols("Rno").Visible = False
                    .Cols("OnRefNo").Visible = False
                    .Cols("OnYearControl").Visible = False
                    .Cols("OnBranch").Visible = False
                    .Cols("TCusCode").Visible = False
                    .Cols("CRefNo").Visible = False
                    .Cols("CYearControl").Visible = False
                Else
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Cols(24).Visible = False
                    .Cols(25).Visible = False
                    .Cols(26).Visible = False
                    .Cols(27).Visible = False
                    .Cols(28).Visible = False
                    .Cols(29).Visible = False
                    .Cols("Rno").Visible = False
                    .Cols("OnRefNo").Visible = False
                    .Cols("OnYearControl").Visible = False
                    .Cols("OnBranch").Visible = False
                    .Cols("TCusCode").Visible = False
                    .Cols("CRefNo").Visible = False
                    .Cols("CYearControl").Visible = False
                End If
            Else
                ' The summary SELECT has no NoIns column, so from Clo_Weight onward its positions
                ' are one lower than in the detail query. The indexes here must follow the summary
                ' list, not the detail one.
                .Cols(0).Visible = False
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Visible = False
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(8).Visible = False
                .Cols(9).Visible = False
                .Cols(10).Visible = False
                .Cols(12).Visible = False
                .Cols(13).Visible = False
                .Cols(15).Visible = False
                ' In summary mode every column from index 22 on is hidden.
                For I = 22 To .Cols.Count - 1
                    .Cols(I).Visible = False
                Next
            End If

            ' Autosizing after the hides fits the widths to the columns still shown.
            .AutoSizeCols()
            .Refresh()
            Dim Style1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style5 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style6 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style7 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Style8 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style8 = Nothing
            Style8 = .Styles.Add("Yellow")
            Style8.BackColor = Color.Yellow

            Style2 = Nothing
            Style2 = .Styles.Add("Cyan")
            Style2.BackColor = Color.Cyan

            Style1 = Nothing
            Style1 = .Styles.Add("White")
            Style1.BackColor = Color.White

            Style3 = Nothing
            Style3 = .Styles.Add("Blue")
            Style3.BackColor = Color.MediumPurple

            Style4 = Nothing
            Style4 = .Styles.Add("Green")
            Style4.BackColor = Color.LimeGreen

            Style5 = Nothing
            Style5 = .Styles.Add("Rose")
            Style5.BackColor = Color.DeepPink

            Style6 = Nothing
            Style6 = .Styles.Add("Gray")
            Style6.BackColor = Color.LightGray

            Style7 = Nothing
            Style7 = .Styles.Add("Orange")
            Style7.BackColor = Color.Orange

            Dim Col As Integer = 0
            ' Row 0 is the grid's fixed header row, so data starts at row 1. Detail rows carry Rno
            ' 99999, so the Sno 1 tests below match only summary rows.
            For I = 1 To .Rows.Count - 1
                ' Green marks openings and headers, yellow marks maturity splits, partly-closing
                ' labels and month totals, and cyan marks totals and grand totals. Other rows stay
                ' unstyled.
                If Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 0 Or Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 100 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(I, Col, Style4)
                    Next
                ElseIf Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 1 And Microsoft.VisualBasic.Val(.Item(I, "Rno")) = 0 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(I, Col, Style4)
                    Next

                ElseIf Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 900 And Microsoft.VisualBasic.Val(.Item(I, "Rno")) = 0 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(I, Col, Style4)
                    Next

                ElseIf Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 1 And Microsoft.VisualBasic.Val(.Item(I, "Rno")) = 2 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(I, Col, Style8)
                    Next
                ElseIf Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 2 Or Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 20 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(I, Col, Style8)
                    Next
                ElseIf Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 9 Or Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 99 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(I, Col, Style8)
                    Next
                ElseIf Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 18 Or Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 998 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(I, Col, Style2)
                    Next
                ElseIf Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 3 Or Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 30 Or Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 13 Or Microsoft.VisualBasic.Val(.Item(I, "Sno")) = 103 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(I, Col, Style2)
                    Next
                Else

                End If
            Next
            .Focus()
        End With
        ' Fill loaded every row into the DataSet that the grid is bound to, so closing the
        ' connection here leaves the shown data in place.
        Cn.Close()
        ' The message appears after any run that reaches this point, including one where only
        ' total and label rows came back.
        MsgBox("Process Finished")
    End Sub
End Class
