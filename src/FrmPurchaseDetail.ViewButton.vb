' Builds the purchase detail report behind the View button. It gathers receipt rows for the chosen
' dates from the sales and stone tables into a work table named PURSDET plus Node_ID, then queries
' that table in one of three row layouts and binds the result to the MsfReport grid. When an
' estimate server is configured, the same selects are repeated against a linked database and
' unioned into the one table. The value of compcode decides which extra row sources are added,
' which layout is queried, which grid columns are hidden and how rows are coloured. Each layout
' tags its rows with an Sno level that drives both its ORDER BY and the row colours, so the SQL
' and the colouring loop must change together.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmPurchaseDetail
    Inherits System.Windows.Forms.Form
#Region "VIEW"
    ''' <summary>
    ''' Runs the whole report in one pass, in this order: validate the user, build and fill the work
    ''' table, add PureWeights, query a layout, bind, hide columns, then colour rows. Each click
    ''' rebuilds the work table from scratch before reading it.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' A main-form user code that parses to zero is treated as no login, and the report stops
        ' before any database work.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then
            MsgBox("Invalid Login Kindly Re_Login")
            Exit Sub
        End If
        Dim Strsql As String
        ' Dates are compared as formatted day strings, so a range within one calendar day counts
        ' as single-date even if the times differ. A wider range needs the SKAccess right checked
        ' next, looked up under the MnuPurchaseDetails key for the logged-in user code.
        If Format(DtpFrDate.Value, "dd/MMM/yyyy") <> Format(DtpToDate.Value, "dd/MMM/yyyy") Then
            If Not SKAccess("MnuPurchaseDetails" & "", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) Then
                MsgBox("You are not Authorised for Multy Date Report")
                Exit Sub
            End If
        End If
        Strsql = ""
        Dim StrCashCounter As String = ""
        ' The counter filter matches by name through a subquery on the main database's CashCounter
        ' table. Single quotes are doubled so a name containing an apostrophe stays inside the SQL
        ' literal. An empty combo adds no filter.
        If Trim(CboCashCounter.Text) <> "" Then StrCashCounter = " and D.CashCounterCode=(Select top 1 CashCounterCode from " & MAINDB & ".Dbo.CashCounter where Cashcounter='" & Replace(Trim(CboCashCounter.Text), "'", "''") & "') "
        Dim strbranch As String = ""
        Dim Strbr As String = ""
        ' Collects the numeric codes of checked branches into a comma list. The code is the text
        ' after the backtick: an item such as Main`3 gives Val("3") = 3, so checking items with
        ' codes 3 and 5 builds "3,5,". Items whose text begins with ALL are skipped, so checking
        ' only ALL leaves the list empty.
        For cnt As Integer = 0 To CboBranch.Items.Count - 1
            If CboBranch.Items(cnt).Checked = True Then
                If Trim(Mid(Trim(CboBranch.Items(cnt).Text), 1, 10)) <> "ALL" Then Strbr = Strbr & Val(Trim(Mid(CboBranch.Items(cnt).Text, InStr(Trim(CboBranch.Items(cnt).Text), "`") + 1))) & ","
            End If
        Next

        ' A non-empty list always ends with a comma from the loop, so the last character is
        ' dropped and the list is wrapped as a filter: "3,5," becomes " and isnull(D.branch,0)
        ' in(3,5) ". An empty list stays empty and every branch is included.
        If Trim(Strbr) = "" Then
        ElseIf Trim(Strbr) = "0" Then
        ElseIf Mid(Trim(Strbr), Len(Trim(Strbr)), 1) = "," Then
            Strbr = Mid(RTrim(Strbr), 1, Len(RTrim(Strbr)) - 1)
            Strbr = " and isnull(D.branch,0) in(" & Strbr & ") "
        End If
        strbranch = ""
        ' When an estimate server parameter is set, builds a name prefix for a linked database:
        ' the bracketed server, the estimate code plus the last four characters of TRANDB, then
        ' .Dbo. With a nine-character TRANDB, Mid starts at position 6 and takes characters 6 to
        ' 9. For compcode SRRE0 a fixed code replaces the stored estimate code.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            strbranch = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(strbranch) <> "" Then
                If UCase(Trim(compcode)) = "SRRE0" Then strbranch = "SRRB4"
                strbranch = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & strbranch
                strbranch = strbranch & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If

        ' Slot 0 is the local pass with no prefix, so table names resolve in the database TranCon
        ' is connected to. Slot 1, used only when the estimate prefix exists, reads the same
        ' tables through that prefix. Only these two slots are used.
        Dim DB(100) As String
        Dim J As Integer = 0
        J = 0
        If Trim(strbranch) <> "" Then J = 1
        Strsql = ""
        ' Each pass appends its selects to one statement joined by UNION ALL. Every member must
        ' therefore return the same columns in the same order, and a column added to one select
        ' has to be added to every other select in this loop.
        For cnt = 0 To J
            DB(cnt) = ""
            If cnt = 1 Then DB(cnt) = strbranch
            If Trim(Strsql) <> "" Then Strsql = Strsql & " union all "
            ' Receipt rows from sales: RecIss R, not flagged De = Y, within the dates, and not
            ' sales returns. Rno 0 and Sno 3 are constants on every row. The aliases swap
            ' meanings: NetWeight is computed as Weight minus LessWeight and StoneWt, while the
            ' stored NetWeight column is carried as PureWeight. For Weight 10, LessWeight 0.5 and
            ' StoneWt 1.2, the computed NetWeight is 8.3.
            Strsql = Strsql & " select D.Branch,D.Metal MetalCode,D.ProCode,Rno SRno,StoneLine,SEstNo,Remarks,(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName,CashCounterCode,0 Rno,3 Sno,(select top 1 MetalName from "
            Strsql = Strsql & "" & MAINDB & ".Dbo.Metal where MEtalCode=D.Metal) metal,cast(RecIssNo as varchar(40)) Details,RDate,RecIssNo,cast(Pieces as int) Qty,Weight,Amount,Tax,Total Amounts,(select top 1 StockType from "
            Strsql = Strsql & "" & MAINDB & ".Dbo.StockType where StockTypeCode=D.ProCode) StockType,SerNo BillNos,isnull(Weight,0)-(isnull(LessWeight,0)+isnull(StoneWt,0)) NetWeight,NetWeight PureWeight,LessWeight,StoneWt,Purity,Rate,isnull((select top 1 StockTypeOrder from "
            Strsql = Strsql & "" & MAINDB & ".Dbo.StockType where StockTypeCode=D.ProCode),0) StockTypeOrder "
            ' Only the first member of the first pass gets INTO. In SQL Server, an INTO on the
            ' first select of a UNION creates the table from the combined result of all members,
            ' including the estimate-server pass.
            Strsql = Strsql & IIf(cnt = 0, " into " & RepTranDB & ".Dbo.PURSDET" & Trim(Node_ID) & " ", "") & " from " & DB(cnt) & "sales D "
            ' Dates go in as dd/MMM/yyyy text with an abbreviated month name, and BETWEEN includes
            ' both end dates.
            Strsql = Strsql & " where reciss='R' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            Strsql = Strsql & " and isnull(BillType,'') not in('SR') "
            ' The metal filter resolves the chosen name to its code through a subquery. It is
            ' repeated in every member because each select in the union is filtered on its own.
            If Trim(CboMetal.Text) <> "" Then Strsql = Strsql & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            Strsql = Strsql & Strbr
            Strsql = Strsql & StrCashCounter
            Strsql = Strsql & " union all "
            ' Same receipt filter over SalesStone, except that Weight comes from DiaStnWtCt, so
            ' stone lines sit alongside metal lines in the one table.
            Strsql = Strsql & " select D.Branch,D.Metal MetalCode,D.ProCode,Rno SRno,StoneLine,SEstNo,Remarks,(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName,CashCounterCode,0 Rno,3 Sno,(select top 1 MetalName from "
            Strsql = Strsql & "" & MAINDB & ".Dbo.Metal where MEtalCode=D.Metal) metal,cast(RecIssNo as varchar(40)) Details,RDate,RecIssNo,cast(Pieces as int) Qty,DiaStnWtCt Weight,Amount,Tax,Total Amounts,(select top 1 StockType from "
            Strsql = Strsql & "" & MAINDB & ".Dbo.StockType where StockTypeCode=D.ProCode) StockType,SerNo BillNos,isnull(Weight,0)-(isnull(LessWeight,0)+isnull(StoneWt,0)) NetWeight,NetWeight PureWeight,LessWeight,StoneWt,Purity,Rate,isnull((select top 1 StockTypeOrder from "
            Strsql = Strsql & "" & MAINDB & ".Dbo.StockType where StockTypeCode=D.ProCode),0) StockTypeOrder from " & DB(cnt) & "SalesStone D "
            Strsql = Strsql & " where reciss='R' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            Strsql = Strsql & " and isnull(BillType,'') not in('SR') "
            If Trim(CboMetal.Text) <> "" Then Strsql = Strsql & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            Strsql = Strsql & Strbr
            Strsql = Strsql & StrCashCounter
            ' For these five company codes, two more sources are added. The second layout below
            ' relies on the extra StockType labels they set.
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                Strsql = Strsql & " Union All "
                Strsql = Strsql & " select D.Branch,D.Metal MetalCode,0 ProCode,Rno SRno,StoneLine,SEstNo,(Select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Remarks,(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName,CashCounterCode,0 Rno,3 Sno,(select top 1 MetalName from "
                Strsql = Strsql & "" & MAINDB & ".Dbo.Metal where MEtalCode=D.Metal) metal,cast(RecIssNo as varchar(40)) Details,RDate,RecIssNo,cast(Pieces as int) Qty,isnull(TagGrsWeight,0)-isnull(Weight,0) Weight,Null Amount,Null Tax,Null Amounts,' PARTLY SALES' StockType,SerNo BillNos,isnull(TagNetWeight,0)-isnull(NetWeight,0) NetWeight,Null PureWeight,Null LessWeight,Null StoneWt,Null Purity,NUll Rate,0 StockTypeOrder from " & DB(cnt) & "sales D "
                Strsql = Strsql & " where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(D.De,'')<>'Y' and D.RecIss='I' AND ISNULL(D.BILLTYPE,'') in('SA','OD') and (isnull(tagdiamondamt,0)>isnull(diamondamt,0) or isnull(tagdiawt,0)>isnull(diamondwt,0) or isnull(tagstoneamt,0)>isnull(stoneamt,0) or isnull(tagstnwt,0)>isnull(stonewt,0) or isnull(tagdiamondpcs,0)>isnull(diamondpcs,0) or isnull(tagstonepcs,0)>isnull(stonepcs,0) or isnull(tagrateid,0)>isnull(rateid,0) or isnull(taggrsweight,0)>isnull(weight,0) or isnull(tagnetweight,0)>isnull(netweight,0)) "
                If Trim(CboMetal.Text) <> "" Then Strsql = Strsql & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
                Strsql = Strsql & Strbr
                Strsql = Strsql & StrCashCounter
                Strsql = Strsql & " Union All "
                ' Sales returns are the BillType SR receipts excluded from the first select. They
                ' are brought back here under a fixed SALES RETURN stock type with StockTypeOrder
                ' 0.
                Strsql = Strsql & " select D.Branch,D.Metal MetalCode,0 ProCode,Rno SRno,StoneLine,SEstNo,Remarks,(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) CounterName,CashCounterCode,0 Rno,3 Sno,(select top 1 MetalName from "
                Strsql = Strsql & "" & MAINDB & ".Dbo.Metal where MEtalCode=D.Metal) metal,cast(RecIssNo as varchar(40)) Details,RDate,RecIssNo,cast(Pieces as int) Qty,Weight,Amount,Tax,Total Amounts,'SALES RETURN' StockType,SerNo BillNos,isnull(Weight,0)-(isnull(LessWeight,0)+isnull(StoneWt,0)) NetWeight,NetWeight PureWeight,LessWeight,StoneWt,Purity,Rate,0 StockTypeOrder from " & DB(cnt) & "sales D "
                Strsql = Strsql & " where reciss='R' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                Strsql = Strsql & " and  isnull(BillType,'') in('SR') "
                If Trim(CboMetal.Text) <> "" Then Strsql = Strsql & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
                Strsql = Strsql & Strbr
                Strsql = Strsql & StrCashCounter
            End If
        Next
        ' SELECT INTO fails if the target table already exists, so the table for this Node_ID is
        ' passed to SKCLEAR on the report connection before the build runs.
        Call SKCLEAR("PURSDET" & Trim(Node_ID), RepTranCon)
        ' The build runs on TranCon because the FROM tables are unqualified in the local pass,
        ' while the INTO target is qualified with RepTranDB.
        Call SKCREATE(Strsql, TranCon)

        ' PureWeights is derived in three updates whose order matters: copy NetWeight, multiply by
        ' Purity where Purity is set, then divide by 100. For NetWeight 10 and Purity 91.6, the
        ' steps give 10, 916 and 9.16. The column is Decimal(15,3), so values keep three places.
        ' NetWeight here is the computed Weight minus LessWeight and StoneWt.
        Strsql = "Alter table PURSDET" & Trim(Node_ID) & " Add PureWeights Decimal(15,3)"
        Call SKCREATE(Strsql, RepTranCon)
        Strsql = "UpDate PURSDET" & Trim(Node_ID) & " Set PureWeights=isnull(NetWeight,0)"
        Call SKCREATE(Strsql, RepTranCon)
        Strsql = "UpDate PURSDET" & Trim(Node_ID) & " Set PureWeights=isnull(NetWeight,0)*isnull(Purity,0) where isnull(Purity,0)<>0"
        Call SKCREATE(Strsql, RepTranCon)
        Strsql = "UpDate PURSDET" & Trim(Node_ID) & " Set PureWeights=isnull(PureWeights,0)/100 where isnull(PureWeights,0)<>0 "
        Call SKCREATE(Strsql, RepTranCon)

        ' Counter-grouped layout. Sno marks the row level: 0 counter heading, 1 metal heading, 2
        ' day or bill rows, 3 stock type totals, 4 and 4.1 day and metal totals per counter, 5 and
        ' 5.1 day and metal totals across counters. The final ORDER BY on CashCounterCode, metal
        ' and Sno places each level.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
            ' The Sno 3 rows show the summed stored net weight, carried in the PureWeight column,
            ' under the name NetWeight.
            Strsql = "select 3 Sno,StockType Details,sum(Qty) Pieces,sum(Weight) Weight,sum(LessWeight) LessWeight,sum(PureWeight) NetWeight,sum(Amounts) Amounts,Null Billnos,StockType,CashCounterCode,Metal,0 StockTypeOrder,Null Purity,sum(PureWeights) PureWeights,Null EstNo,Null GenYN from " & RepTranDB & ".Dbo.PURSDET" & Trim(Node_ID) & ""
            Strsql = Strsql & " group by stocktype,cashcountercode,metal"
            Strsql = Strsql & " union all "
            Strsql = Strsql & " select 1 Sno,ISNULL(metal,'') Details,Null Pieces,Null Weight,Null LessWeight,Null NetWeight,Null Amounts,Null Billnos,Null StockType,CashCounterCode,Metal,0 StockTypeOrder,Null Purity,Null PureWeights,Null EstNo,Null GenYN from " & RepTranDB & ".Dbo.PURSDET" & Trim(Node_ID) & ""
            Strsql = Strsql & " group by CashCounterCode,CounterName,metal"
            ' Day rows use convert style 103, day/month/year text, as their Details.
            If ChkDayBreakUp.Checked = True Then
                Strsql = Strsql & " union all select 2 Sno,convert(varchar,RDate,103) Details,sum(Qty) Pieces,sum(Weight) Weight,sum(LessWeight) LessWeight,sum(PureWeight) NetWeight,sum(Amounts) Amounts,Null Billnos,StockType,CashCounterCode,Metal,0 StockTypeOrder,Null Purity,sum(PureWeights) PureWeights,Null EstNo,Null GenYN from " & RepTranDB & ".Dbo.PURSDET" & Trim(Node_ID) & ""
                Strsql = Strsql & " group by RDate,stocktype,cashcountercode,metal"
            End If
            ' Bill rows appear only when Summary is off. Grouping also by SRno and StoneLine keeps
            ' separate lines of one bill apart.
            If ChkSummary.Checked = False Then
                Strsql = Strsql & " union all "
                Strsql = Strsql & " select 2 Sno,cast(BillNos as varchar(100)) Details,sum(Qty) Pieces,sum(Weight) Weight,sum(LessWeight) LessWeight,sum(PureWeight) NetWeight,sum(Amounts) Amounts,Billnos,StockType,CashCounterCode,Metal,0 StockTypeOrder,Purity,sum(PureWeights) PureWeights,SEstNo EstNo,Null GenYN from " & RepTranDB & ".Dbo.PURSDET" & Trim(Node_ID) & ""
                Strsql = Strsql & "  group by stocktype,cashcountercode,metal,billnos,Purity,SEstNo,SRno,StoneLine "
            End If
            If ChkDayBreakUp.Checked = True Then
                Strsql = Strsql & " union all "
                Strsql = Strsql & " select 4 Sno,'TOTAL [' + ISNULL(metal,'') + '] '+ convert(varchar,RDate,103)  Details,sum(Qty) Pieces,sum(Weight),sum(LessWeight),sum(PureWeight),sum(Amounts),Null Billnos,Null StockType,CashCounterCode,Metal,0 StockTypeOrder,Null Purity,sum(PureWeights) PureWeights,Null EstNo,Null GenYN from " & RepTranDB & ".Dbo.PURSDET" & Trim(Node_ID) & " "
                Strsql = Strsql & " group by CashCounterCode,CounterName,metal,RDate "
            End If
            Strsql = Strsql & " union all "
            Strsql = Strsql & " select 4.1 Sno,'TOTAL [' + ISNULL(metal,'') + ']' Details,sum(Qty) Pieces,sum(Weight),sum(LessWeight),sum(PureWeight),sum(Amounts),Null Billnos,Null StockType,CashCounterCode,Metal,0 StockTypeOrder,Null Purity,sum(PureWeights) PureWeights,Null EstNo,Null GenYN from " & RepTranDB & ".Dbo.PURSDET" & Trim(Node_ID) & ""
            Strsql = Strsql & " group by CashCounterCode,CounterName,metal"
            If ChkDayBreakUp.Checked = True Then
                Strsql = Strsql & " union all "
                ' Cross-counter totals use one fixed placeholder CashCounterCode, so all of them
                ' share a single sort key instead of falling inside a real counter. Only the 5.1
                ' metal total sets GenYN to Y.
                Strsql = Strsql & " select 5 Sno,'TOTAL [' + ISNULL(metal,'') + '] '+ convert(varchar,RDate,103) Details,sum(Qty) Pieces,sum(Weight),sum(LessWeight),sum(PureWeight),sum(Amounts),Null Billnos,Null StockType,'XXXXXXXXXXXXXX' CashCounterCode,Metal,0 StockTypeOrder,Null Purity,sum(PureWeights) PureWeights,Null EstNo,Null GenYN from " & RepTranDB & ".Dbo.PURSDET" & Trim(Node_ID) & ""
                Strsql = Strsql & " group by metal,RDate "
            End If
            Strsql = Strsql & " union all "
            Strsql = Strsql & " select 5.1 Sno,'TOTAL [' + ISNULL(metal,'') + ']' Details,sum(Qty) Pieces,sum(Weight),sum(LessWeight),sum(PureWeight),sum(Amounts),Null Billnos,Null StockType,'XXXXXXXXXXXXXX' CashCounterCode,Metal,0 StockTypeOrder,Null Purity,sum(PureWeights) PureWeights,Null EstNo,'Y' GenYN from " & RepTranDB & ".Dbo.PURSDET" & Trim(Node_ID) & ""
            Strsql = Strsql & " group by metal"
            Strsql = Strsql & " union all "
            ' Counter headings carry a null Metal, and SQL Server sorts nulls first, so each
            ' heading leads its counter group.
            Strsql = Strsql & " select 0 Sno,CounterName Details,Null Pieces,Null Weight,Null LessWeight,Null NetWeight,Null Amounts,Null Billnos,Null StockType,CashCounterCode,Null Metal,0 StockTypeOrder,Null Purity,Null PureWeights,Null EstNo,Null GenYN from " & RepTranDB & ".Dbo.PURSDET" & Trim(Node_ID) & ""
            Strsql = Strsql & " group by CashCounterCode,CounterName"
            Strsql = Strsql & " order by CashCounterCode,metal,Sno"
        ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
            Strsql = "select 2 Sno,Remarks Details,RecIssNo BillNo,Qty Pieces,Weight GrsWeight,StoneWt StoneWt,isnull(Weight,0)-isnull(StoneWt,0) Weight,LessWeight DustWeight,NetWeight NetWeight,"
            Strsql = Strsql & " Purity,PureWeight PureWeight,Rate,Amounts Amounts,Billnos,StockType,CashCounterCode,Metal,StockTypeOrder,Null RDate,Null GenYN from PURSDET" & Trim(Node_ID) & " "
            ' With Summary on, the detail select still runs first but returns no rows because of
            ' the always-false condition. Column names of the whole union come from this first
            ' select, so the [22 CT] aliases further down do not rename anything.
            If ChkSummary.Checked = True Then Strsql = Strsql & " where 1=2 "
            Strsql = Strsql & " union all"
            Strsql = Strsql & " select 0 Sno,Metal Details,Null BillNo,Null Pieces,Null GrsWeight,Null StoneWt,Null Weight,Null DustWeight,Null NetWeight,"
            Strsql = Strsql & " Null Purity,Null PureWeight,Null Rate,Null Amounts,Null Billnos,Null StockType,Null CashCounterCode,Metal,0 StockTypeOrder,Null RDate,Null GenYN from PURSDET" & Trim(Node_ID) & " "
            Strsql = Strsql & " group by METAL"
            Strsql = Strsql & " union all"
            ' In summary mode with day break-up, each stock type gets an empty Sno 1 heading
            ' followed by Sno 1 rows per date, and the heading's null RDate sorts it ahead of the
            ' dated rows. Without day break-up, a single Sno 1 row carries the stock type sums.
            If ChkSummary.Checked = True Then
                If ChkDayBreakUp.Checked = True Then
                    Strsql = Strsql & " select 1 Sno,StockType Details,Null BillNo,Null Pieces,Null GrsWeight,Null StoneWt,Null Weight,Null DustWeight,Null NetWeight,"
                    Strsql = Strsql & " Null Purity,Null PureWeight,Null Rate,Null Amounts,Null Billnos,StockType,Null CashCounterCode,Metal,StockTypeOrder,Null RDate,Null GenYN from PURSDET" & Trim(Node_ID) & " "
                    Strsql = Strsql & " group by METAL,StockType,StockTypeOrder"
                    Strsql = Strsql & " union all"
                    Strsql = Strsql & " select 1 Sno,convert(varchar,RDate,103) Details,Null BillNo,sum(Qty) Pieces,sum(Weight) GrsWeight,sum(StoneWt) StoneWt,sum(isnull(Weight,0)-isnull(StoneWt,0)) Weight,sum(LessWeight) DustWeight,sum(NetWeight) NetWeight,Null Purity,sum(PureWeight) PureWeight,Null Rate,sum(Amounts) Amounts,Null Billnos,StockType,Null CashCounterCode,Metal,StockTypeOrder,RDate,Null GenYN "
                    Strsql = Strsql & " from PURSDET" & Trim(Node_ID) & " "
                    Strsql = Strsql & " group by Metal,StockType,StockTypeOrder,RDate "
                Else
                    Strsql = Strsql & " select 1 Sno,StockType Details,Null BillNo,sum(Qty) Pieces,sum(Weight) GrsWeight,sum(StoneWt) StoneWt,sum(isnull(Weight,0)-isnull(StoneWt,0)) Weight,sum(LessWeight) DustWeight,sum(NetWeight) NetWeight,Null Purity,sum(PureWeight) PureWeight,Null Rate,sum(Amounts) Amounts,Null Billnos,StockType,Null CashCounterCode,Metal,StockTypeOrder,Null RDate,Null GenYN "
                    Strsql = Strsql & " from PURSDET" & Trim(Node_ID) & " group by METAL,StockType,StockTypeOrder "
                End If
            Else
                Strsql = Strsql & " select 1 Sno,StockType Details,Null BillNo,Null Pieces,Null GrsWeight,Null StoneWt,Null Weight,Null DustWeight,Null NetWeight,"
                Strsql = Strsql & " Null Purity,Null PureWeight,Null Rate,Null Amounts,Null Billnos,StockType,Null CashCounterCode,Metal,StockTypeOrder,Null RDate,Null GenYN from PURSDET" & Trim(Node_ID) & " "
                Strsql = Strsql & " group by METAL,StockType,StockTypeOrder"
            End If

            Strsql = Strsql & " union all"
            ' Two blank rows with Metal ZZZZZZZZZZ and StockTypeOrder 999999999 sort after every
            ' real metal, separating the per-metal sections from the recap that follows. Each is a
            ' top 1 select over the work table, so an empty table yields none.
            Strsql = Strsql & " select top 1 999 Sno,Null Details,Null BillNo,Null Pieces,Null GrsWeight,Null StoneWt,Null Weight,Null DustWeight,Null NetWeight,"
            Strsql = Strsql & " Null Purity,Null PureWeight,Null Rate,Null Amounts,Null Billnos,'ZZZZZZZZZZZZZZZZZZZZZZZZZ' StockType,Null CashCounterCode,'ZZZZZZZZZZ' Metal,999999999 StockTypeOrder,Null RDate,Null GenYN from PURSDET" & Trim(Node_ID) & " "
            Strsql = Strsql & " union all"
            Strsql = Strsql & " select top 1 999 Sno,Null Details,Null BillNo,Null Pieces,Null GrsWeight,Null StoneWt,Null Weight,Null DustWeight,Null NetWeight,"
            Strsql = Strsql & " Null Purity,Null PureWeight,Null Rate,Null Amounts,Null Billnos,'ZZZZZZZZZZZZZZZZZZZZZZZZZ' StockType,Null CashCounterCode,'ZZZZZZZZZZ' Metal,999999999 StockTypeOrder,Null RDate,Null GenYN from PURSDET" & Trim(Node_ID) & " "
            Strsql = Strsql & " union all"
            ' Recap rows with Sno 999.1 come one per metal and stock type, with the stock type
            ' name in Details. They use the same Z sort keys, so they follow the spacer rows.
            Strsql = Strsql & " select 999.1 Sno,StockType Details,Null BillNo,sum(Qty) Pieces,sum(Weight) GrsWeight,sum(StoneWt) StoneWt,sum(isnull(Weight,0)-isnull(StoneWt,0)) Weight,sum(LessWeight) DustWeight,sum(NetWeight) NetWeight,Null Purity,sum(PureWeight) [22 CT],Null Rate,sum(Amounts) Amounts,Null Billnos,'ZZZZZZZZZZZZZZZZZZZZZZZZZ' StockType,Null CashCounterCode,'ZZZZZZZZZZ' Metal,999999999 StockTypeOrder,Null RDate,Null GenYN from PURSDET" & Trim(Node_ID) & " "
            Strsql = Strsql & " group by METAL,StockType,StockTypeOrder"
            Strsql = Strsql & " union all"
            Strsql = Strsql & " select 4 Sno,'TOTAL' Details,Null BillNo,sum(Qty) Pieces,sum(Weight) GrsWeight,sum(StoneWt) StoneWt,sum(isnull(Weight,0)-isnull(StoneWt,0)) Weight,sum(LessWeight) DustWeight,sum(NetWeight) NetWeight,Null Purity,sum(PureWeight) [22 CT],Null Rate,sum(Amounts) Amounts,Null Billnos,'XXXXXXXXXXXXXXXXXXXXXXXXXXx' StockType,NUll CashCounterCode,Metal,999999998 StockTypeOrder,Null RDate,Null GenYN from PURSDET" & Trim(Node_ID) & " group by metal "
            ' A Sno 3 stock type total is added only when detail or day rows exist to be totalled.
            ' In plain summary mode, the Sno 1 row already holds those sums.
            If ChkSummary.Checked = False Or ChkDayBreakUp.Checked = True Then
                Strsql = Strsql & " union all"
                Strsql = Strsql & " select 3 Sno,'TOTAL' Details,Null BillNo,sum(Qty) Pieces,sum(Weight) GrsWeight,sum(StoneWt) StoneWt,sum(isnull(Weight,0)-isnull(StoneWt,0)) Weight,sum(LessWeight) DustWeight,sum(NetWeight) NetWeight,Null Purity,sum(PureWeight) [22 CT],Null Rate,sum(Amounts) Amounts,Null Billnos,StockType,NUll CashCounterCode,Metal,StockTypeOrder,Null RDate,Null GenYN from PURSDET" & Trim(Node_ID) & " group by stocktype,stocktypeorder,metal "
            End If
            Strsql = Strsql & " order by Metal,StockTypeOrder,StockType,Sno,RDate "
        Else
            ' The default layout returns the work table as built. Rno is 0 on every row, so the
            ' order comes from RDate, Metal and Sno.
            Strsql = "Select *,Null GenYN from PURSDET" & Trim(Node_ID) & " order by Rno,RDate,Metal,Sno"
        End If
        ' The report query runs on RepTranStr. The second and default layouts name the work table
        ' unqualified and rely on this connection's database holding it.
        Dim cn As New SqlConnection
        cn.ConnectionString = RepTranStr
        cn.Open()
        Dim DA As New SqlDataAdapter(Strsql, cn)
        Dim DS As New DataSet
        DA.Fill(DS, "SKPurDetails" & Node_ID)
        ' Clearing DataSource first detaches the previous table, so the grid takes its columns
        ' from the new one, whose shape varies by layout.
        MsfReport.DataSource = Nothing
        MsfReport.DataSource = DS.Tables("SKPurDetails" & Node_ID)
        ' Grid columns are hidden by position, so these indexes follow the select order of the
        ' matching layout above. Reordering or adding a column there shifts which column each
        ' index hides.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
            MsfReport.Cols(0).Visible = False
            MsfReport.Cols(7).Visible = False
            MsfReport.Cols(8).Visible = False
            MsfReport.Cols(9).Visible = False
            MsfReport.Cols(10).Visible = False
        ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
            MsfReport.Cols(0).Visible = False
            ' The second layout hides every column from index 13 onward, then sizes the remaining
            ' columns to their content.
            For cnt = 13 To MsfReport.Cols.Count - 1
                MsfReport.Cols(cnt).Visible = False
            Next
            MsfReport.AutoSizeCols()
        Else
            MsfReport.Cols(0).Visible = False
            MsfReport.Cols(1).Visible = False
            MsfReport.Cols(2).Visible = False
            MsfReport.Cols(3).Width = 250
            MsfReport.Cols(4).Visible = False
            MsfReport.Cols(5).Visible = False
            MsfReport.Cols(6).Width = 100
            MsfReport.Cols(7).Width = 150
            MsfReport.Cols(8).Visible = False
            MsfReport.Cols(9).Visible = False
            ' The amount column is shown at a fixed width only when Amount is ticked.
            If ChkAmount.Checked = True Then MsfReport.Cols(10).Width = 150 Else MsfReport.Cols(10).Visible = False
            MsfReport.Cols(11).Visible = False
            ' For these four codes, columns 13 and 14 are shown only to the two user codes tested.
            ' For other codes, the NetWt and LessWt boxes control them.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                If Val(UserCode) = 1.00004 Or Val(UserCode) = 1 Then
                Else
                    MsfReport.Cols(13).Visible = False
                    MsfReport.Cols(14).Visible = False
                End If
            Else
                If ChkNetWt.Checked = False Then MsfReport.Cols(13).Visible = False
                If ChkLessWt.Checked = False Then MsfReport.Cols(14).Visible = False
            End If
        End If
        ' Named styles are added to the grid for row banding. Fonts and colours are taken from
        ' form labels, so changing those labels in the designer changes the report's look.
        Dim Smallfont As C1.Win.C1FlexGrid.CellStyle = Nothing
        Smallfont = MsfReport.Styles.Add("SmallFont")
        Smallfont.Font = CType(Label4.Font, Font)
        Smallfont.ForeColor = Label4.ForeColor
        Dim Bigfont As C1.Win.C1FlexGrid.CellStyle = Nothing
        Bigfont = MsfReport.Styles.Add("bigFont")
        Bigfont.Font = CType(Label1.Font, Font)
        Bigfont.ForeColor = Label1.ForeColor
        Dim CLeftStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        CLeftStyle = MsfReport.Styles.Add("CLeft")
        CLeftStyle.TextAlign = TextAlignEnum.LeftCenter
        Dim CCenterStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        CCenterStyle = MsfReport.Styles.Add("CCenter")
        CCenterStyle.TextAlign = TextAlignEnum.CenterCenter
        Dim CRightStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        CRightStyle = MsfReport.Styles.Add("CRight")
        CRightStyle.TextAlign = TextAlignEnum.RightCenter
        Dim Yellow As C1.Win.C1FlexGrid.CellStyle = Nothing
        Yellow = MsfReport.Styles.Add("Yellow")
        Yellow.BackColor = Color.LightYellow
        Yellow.Font = CType(Label2.Font, Font)
        Dim CYAN As C1.Win.C1FlexGrid.CellStyle = Nothing
        CYAN = MsfReport.Styles.Add("Cyan")
        CYAN.BackColor = Color.LightCyan
        CYAN.Font = CType(Label2.Font, Font)
        Dim WHITE As C1.Win.C1FlexGrid.CellStyle = Nothing
        WHITE = MsfReport.Styles.Add("White")
        WHITE.BackColor = Color.White
        Dim Blue As C1.Win.C1FlexGrid.CellStyle = Nothing
        Blue = MsfReport.Styles.Add("Blue")
        Blue.BackColor = Color.MediumPurple
        Blue.Font = CType(Label2.Font, Font)
        Dim Green As C1.Win.C1FlexGrid.CellStyle = Nothing
        Green = MsfReport.Styles.Add("Green")
        Green.BackColor = Color.LightGreen
        Green.Font = CType(Label2.Font, Font)
        Dim Rose As C1.Win.C1FlexGrid.CellStyle = Nothing
        Rose = MsfReport.Styles.Add("Rose")
        Rose.BackColor = Color.LightPink
        Rose.Font = CType(Label2.Font, Font)
        Dim Gray As C1.Win.C1FlexGrid.CellStyle = Nothing
        Gray = MsfReport.Styles.Add("Gray")
        Gray.BackColor = Color.LightGray
        Gray.Font = CType(Label2.Font, Font)
        Dim Orange As C1.Win.C1FlexGrid.CellStyle = Nothing
        Orange = MsfReport.Styles.Add("Orange")
        Orange.BackColor = Color.Red
        Orange.Font = CType(Label2.Font, Font)
        ' Colours whole rows by their Sno level. The loop starts at 1 to skip the fixed header
        ' row, and Sno is read by column name, so this works even though that column is hidden.
        For itm = 1 To MsfReport.Rows.Count - 1
            ' Three colour schemes follow. The first covers the five metal-and-stock-type codes
            ' without Summary, where Sno 3 stock type totals are gray. The second covers the
            ' counter-grouped codes and those five codes with Summary, where Sno 2 rows are gray
            ' instead. The third covers all other codes, with their own mapping.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                If (UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0") And ChkSummary.Checked = False Then
                    ' Sno 5 and 5.1 totals go rose and 4 and 4.1 totals go cyan. Levels with no
                    ' branch here, such as Sno 2 detail lines and the 999 spacer and recap rows,
                    ' keep the default style.
                    If Val(MsfReport(itm, "Sno") & "") = 5 Or Val(MsfReport(itm, "Sno") & "") = 5.1 Then
                        For kj = 0 To MsfReport.Cols.Count - 1
                            MsfReport.SetCellStyle(itm, kj, Rose)
                        Next
                    ElseIf Val(MsfReport(itm, "Sno") & "") = 4 Or Val(MsfReport(itm, "Sno") & "") = 4.1 Then
                        For kj = 0 To MsfReport.Cols.Count - 1
                            MsfReport.SetCellStyle(itm, kj, CYAN)
                        Next
                    ElseIf Val(MsfReport(itm, "Sno") & "") = 3 Then
                        For kj = 0 To MsfReport.Cols.Count - 1
                            MsfReport.SetCellStyle(itm, kj, Gray)
                        Next
                    ElseIf Val(MsfReport(itm, "Sno") & "") = 1 Then
                        For kj = 0 To MsfReport.Cols.Count - 1
                            MsfReport.SetCellStyle(itm, kj, Yellow)
                        Next
                    ElseIf Val(MsfReport(itm, "Sno") & "") = 0 Then
                        For kj = 0 To MsfReport.Cols.Count - 1
                            MsfReport.SetCellStyle(itm, kj, Green)
                        Next
                    End If
                Else
                    If Val(MsfReport(itm, "Sno") & "") = 5 Or Val(MsfReport(itm, "Sno") & "") = 5.1 Then
                        For kj = 0 To MsfReport.Cols.Count - 1
                            MsfReport.SetCellStyle(itm, kj, Rose)
                        Next
                    ElseIf Val(MsfReport(itm, "Sno") & "") = 4 Or Val(MsfReport(itm, "Sno") & "") = 4.1 Then
                        For kj = 0 To MsfReport.Cols.Count - 1
                            MsfReport.SetCellStyle(itm, kj, CYAN)
                        Next
                    ElseIf Val(MsfReport(itm, "Sno") & "") = 2 Then
                        For kj = 0 To MsfReport.Cols.Count - 1
                            MsfReport.SetCellStyle(itm, kj, Gray)
                        Next
                    ElseIf Val(MsfReport(itm, "Sno") & "") = 1 Then
                        For kj = 0 To MsfReport.Cols.Count - 1
                            MsfReport.SetCellStyle(itm, kj, Yellow)
                        Next
                    ElseIf Val(MsfReport(itm, "Sno") & "") = 0 Then
                        For kj = 0 To MsfReport.Cols.Count - 1
                            MsfReport.SetCellStyle(itm, kj, Green)
                        Next
                    End If
                End If
            Else
                ' Other company codes use a separate mapping: 5 cyan, 4 gray, 2 yellow, 1 green
                ' and 0 rose.
                If Val(MsfReport(itm, "Sno") & "") = 5 Or Val(MsfReport(itm, "Sno") & "") = 5.1 Then
                    For kj = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(itm, kj, CYAN)
                    Next
                ElseIf Val(MsfReport(itm, "Sno") & "") = 4 Or Val(MsfReport(itm, "Sno") & "") = 4.1 Then
                    For kj = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(itm, kj, Gray)
                    Next
                ElseIf Val(MsfReport(itm, "Sno") & "") = 2 Then
                    For kj = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(itm, kj, Yellow)
                    Next
                ElseIf Val(MsfReport(itm, "Sno") & "") = 1 Then
                    For kj = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(itm, kj, Green)
                    Next
                ElseIf Val(MsfReport(itm, "Sno") & "") = 0 Then
                    For kj = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(itm, kj, Rose)
                    Next
                End If
            End If
        Next
        ' Focus moves to the grid once it is filled and coloured.
        MsfReport.Focus()
    End Sub
#End Region
End Class
