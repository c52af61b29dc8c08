' Builds a stock-as-on-date summary in two SQL stages, each sent through SKCREATE on TranCon. The
' first stage turns the checked branches and the combo-box choices into filter text. It then runs
' one UNION ALL over tagged items, untagged receipts and issues, and stone and diamond rows, into
' the node's working table SKTAGCHPLUSS plus Node_ID; the union is repeated over estimate tables
' when a prefix is set. The second stage summarizes that table into sections marked by Sno and
' stores them in SKTAGCHPLUSS1 plus Node_ID. Both stages share the branch clause and date window,
' and the second reads the table the first has just filled.
Imports System.Data.SqlClient
Partial Public Class FrmSalesReportSalesManWise
    Inherits System.Windows.Forms.Form

    'MAIN SALES REPORT CALCULATION AND CREATE QUERY
    Private Sub Stocks()
        Dim Str As String = "", I As Integer
        Dim APrvSal As String = ""
        Dim StrOCloseSet As String = "", J As Integer = 0
        Dim MainStock As String, Estimate As String, BilType As String
        ' ToDate ends up holding only the calendar date of DtpStock. The picker value passes
        ' through dd/MMM/yyyy text before it is stored, so any time of day is dropped before it is
        ' formatted again into each Rdate window.
        Dim Fromdate As Date, ToDate As Date, LotAdd As Boolean = False
        ' sqltrat gathers the first-stage query text. After that query has run, it is rebuilt from
        ' scratch for the second stage, so the two statements never mix.
        Dim sqltrat As String = ""
        Dim TraStr() As String
        Dim Trans As Boolean
        ' Items are read in list order, so their codes enter the IN list in that order. A checked
        ' item with no backtick is parsed from its whole text, because InStr returns 0 and Mid
        ' then starts at position 1.
        For I = 0 To CboBranch.Items.Count - 1
            If CboBranch.Items(I).Checked = True Then
                ' Each item's text carries its numeric code after a backtick, and Val reads that
                ' code. For example, "Main`3" gives 3. Items whose code reads as 0 are skipped.
                If Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1))) > 0 Then
                    ' The first accepted code opens the list, and each later one is joined with a
                    ' comma. With "Main`3" and "City`7" checked, Str becomes " and T.branch
                    ' in(3,7" until the closing parenthesis is added after the loop. Checking two
                    ' items with the same code puts that code in the list twice, which IN accepts.
                    If Trim(Str) = "" Then
                        ' Str begins with " and", so wherever it is appended a WHERE clause must
                        ' already be open, and Str must come before any GROUP BY or HAVING.
                        Str = " and T.branch in(" & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1))) & ""
                        APrvSal = " and branch in(" & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1))) & ""
                    Else
                        Str = Str & "," & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1))) & ""
                        APrvSal = APrvSal & "," & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1))) & ""
                    End If
                End If
            End If
        Next
        ' With no branch checked, the filter is not dropped. It compares against this fixed number
        ' instead of widening to all branches.
        If Trim(Str) = "" Then
            Str = " and T.Branch=99999999999999 "
            APrvSal = " and Branch=99999999999999 "
        Else
            ' The parenthesis is closed only on this path, because the fallback above never opens
            ' one. Continuing the example, Str ends as " and T.branch in(3,7) ".
            Str = Str & ") "
            APrvSal = APrvSal & ") "
        End If
        Estimate = "" : MainStock = ""
        BilType = "" : StrOCloseSet = "" : LotAdd = False : Trans = False
        ' Every Rdate window starts at this fixed lower bound and ends at the chosen stock date,
        ' so balances add up all movements up to that date. Dates go to SQL as dd/MMM/yyyy text
        ' literals.
        Fromdate = "31/Dec/2000" : ToDate = Format(DtpStock.Value, "dd/MMM/yyyy")

        StrOCloseSet = ""
        Do While Trim(StrOCloseSet) <> ""
            If Trim(BilType) <> "" Then BilType = BilType & ","
            If InStr(Trim(StrOCloseSet), ",") > 0 Then
                BilType = BilType & "'" & Mid(Trim(StrOCloseSet), 1, InStr(Trim(StrOCloseSet), ",") - 1) & "'"
                StrOCloseSet = Mid(Trim(StrOCloseSet), InStr(Trim(StrOCloseSet), ",") + 1)
            Else
                BilType = BilType & "'" & Trim(StrOCloseSet) & "'"
                StrOCloseSet = ""
            End If
        Loop
        ' MainStock is a column name placed straight into the SQL. It decides whether RateId is
        ' built from PurRate or RateID.
        If ChkSelPurRate.Checked = True Then
            ' With the purchase-rate box checked, each item row's value is PurRate times Pieces. A
            ' null rate or a null piece count is read as 0, so such a row adds nothing to RateId.
            MainStock = "PurRate"
        Else
            ' Otherwise the row's RateID column is multiplied by Pieces in the same way. For
            ' example, a RateID of 500 on a row with 3 pieces gives 1500.
            MainStock = "RateID"
        End If

        LblHelp.Text = ""
        Estimate = ""
        ' When the ESTIMATESERVER parameter is blank, the estimate source is skipped entirely. The
        ' same happens when ESTIMATECODE is blank.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ' ESTIMATECODE is read only once ESTIMATESERVER has been found to be non-blank. Both
            ' are fetched through SKPARAMCONTROL with the "ParamText" argument.
            Estimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(Estimate) <> "" Then
                ' Server and code are joined with a dot before the TRANDB suffix is added. For
                ' example, server SRV, code EST and TRANDB ABCD1234 give SRV.EST1234.Dbo., so the
                ' estimate pass reads SRV.EST1234.Dbo.Taged. The trimmed TRANDB must be at least
                ' four characters long; a shorter one gives Mid a start position below 1, and Mid
                ' then throws.
                Estimate = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & Estimate
                ' This adds the last four characters of TRANDB; "ABCD1234" adds "1234". The
                ' resulting server.database.Dbo. string is put in front of each table name.
                Estimate = Estimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        J = 0

        ' Slot 0 stays empty, so the first pass reads tables by bare name. Slot 1 holds the
        ' estimate prefix. Only slots 0 and 1 are read.
        ReDim TraStr(100) : J = 0
        If Trim(Estimate) <> "" Then J = 1

        ' sqltrat must be empty here, because the joiner below adds "union all" only when text is
        ' already present. Leftover text would put a union in front of the SELECT that carries the
        ' INTO.
        sqltrat = ""
        ' J is 1 only when an estimate prefix exists. In that case the same set of SELECTs is
        ' repeated against the estimate tables.
        For I = 0 To J
            ' TraStr(I) is reset on every pass, so pass 0 always reads the bare table names even
            ' though the array is shared.
            TraStr(I) = ""
            ' On pass 1 each FROM in the pass reads Estimate followed by the table name, for
            ' example SRV.EST1234.Dbo.NonTaged, and the same filters as pass 0 are applied.
            If I = 1 Then TraStr(I) = Estimate
            ' A second iteration is joined to the first with UNION ALL, so both feed the same
            ' SELECT INTO.
            If Trim(sqltrat) <> "" Then sqltrat = sqltrat & " union all "
            ' The INTO clause is added only to the very first SELECT (I = 0, tagged stock). The
            ' whole UNION ALL chain, including the estimate iteration, therefore goes into one
            ' table per node, SKTAGCHPLUSS plus Node_ID. Column names come from this first SELECT,
            ' so every later branch must list the same columns in the same order. A tagged row
            ' counts as stock on the chosen date when it was received in the window, De is not
            ' 'Y', and IDate is empty or later than ToDate.
            sqltrat = sqltrat & " Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(MainStock) & ",0)*isnull(Pieces,0) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(I = 0, " into SKTAGCHPLUSS" & Trim(Node_ID) & " ", "") & " from " & TraStr(I) & "Taged T where Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
            If LotAdd = True Then sqltrat = sqltrat & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then

                ' The metal filter applies only when the text contains a backtick. The name after
                ' the backtick is compared as text, with single quotes doubled so they stay inside
                ' the literal.
                If InStr(Trim(cboMetal.Text), "`") > 0 Then sqltrat = sqltrat & " and t.Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"

            End If
            ' Without a backtick, Mid returns the whole text. Val of a name such as "Rings" is 0,
            ' so no division filter is added.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                ' Division narrows rows by sub-product: only SubCodes whose SubProduct row carries
                ' the chosen Divisioncode pass. The with (nolock) hint makes SQL Server read
                ' SubProduct without shared locks, so rows being changed at the same moment can be
                ' read before they are committed.
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            ' "ALL" or an empty department adds no filter.
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                ' Unlike the other code filters, this one has no Val > 0 guard. Department text
                ' without a backtick, such as "Gold", parses to 0 and produces pdepartmentcode=0,
                ' so only sub-products whose department code is 0 pass.
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                ' A product text whose code reads as 0 adds no filter, so every product passes.
                ' Any other code must match Procode exactly.
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    ' SubCode is matched on its own, not paired with Procode. Rows of different
                    ' products that share this SubCode all pass, unless the product filter above
                    ' also narrows them.
                    sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    ' isnull turns a null SizeCode into 0, but the Val > 0 guard means code 0
                    ' never reaches this test. Rows with no size therefore drop out whenever a
                    ' size is chosen.
                    sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    ' For these company codes, tag type is taken from SubProduct through the row's
                    ' SubCode. For all others it is taken from the row's own TagType column.
                    If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                        ' For the listed codes, a row passes when the tag type of its sub-product
                        ' matches, whatever its own TagType holds. A SubCode with no SubProduct
                        ' row can never pass this test.
                        sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        ' Here the row's own TagType decides, with null read as 0, so rows with no
                        ' tag type drop out once a tag type is chosen.
                        sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    ' Counter is filtered only in this first stage. The working table gets no
                    ' Counter column, so the second stage cannot repeat this test and relies on
                    ' the rows already narrowed here.
                    sqltrat = sqltrat & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If
            ' The branch filter is appended to every SELECT in the union. A WHERE clause covers
            ' only its own branch, so a SELECT without it would bring in every branch.
            sqltrat = sqltrat & Str
            ' Receipts (RecIss 'R') from the untagged table are added as positive values. Untagged
            ' rows have no IDate test; stock is netted by the issue rows below. Rows with BckUp
            ' 'Y' are left out only when reading the estimate source (I > 0).
            sqltrat = sqltrat & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(MainStock) & ",0)*isnull(Pieces,0) RateID,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TraStr(I) & "NonTaged T where Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & " and RecIss='R' "
            If LotAdd = True Then sqltrat = sqltrat & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                ' Metal is tested through Product by Procode. An untagged row is kept only when
                ' its product's Metal text equals the trimmed name after the backtick.
                If InStr(Trim(cboMetal.Text), "`") > 0 Then sqltrat = sqltrat & " and t.Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
            End If
            ' Division and department both filter through SubProduct by subcode. When both are
            ' set, both IN tests must hold, so a sub-product has to carry the chosen division and
            ' the chosen department at once.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            ' When a product code and a sub-product code are both chosen, a row must match both. A
            ' sub-product belonging to a different product therefore yields no rows.
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    ' compcode is trimmed and upper-cased before the comparison, so case and
                    ' surrounding spaces do not change which tag-type rule is used. The choice is
                    ' the same for every SELECT in a run.
                    If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                        sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If
            ' Str closes the WHERE clause of the receipt SELECT. It has to stay ahead of the next
            ' "union all", which starts a new SELECT with its own WHERE.
            sqltrat = sqltrat & Str
            ' Issues (RecIss 'I') from the untagged table are multiplied by -1 so that summing
            ' receipts and issues gives the balance. For example, 10 pieces received and 3 issued
            ' sum to 7. RateId is negated the same way, so the value follows the piece count.
            sqltrat = sqltrat & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight,isnull(LessWeight,0)*-1 LessWeight,(isnull(Pieces,0)*isnull(" & Trim(MainStock) & ",0))*-1 RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TraStr(I) & "NonTaged T where Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            If LotAdd = True Then sqltrat = sqltrat & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then sqltrat = sqltrat & " and t.Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
            End If
            ' Issue rows must pass exactly the same filters as receipt rows. A filter added only
            ' to the receipts would still let the excluded items' issues be subtracted, and the
            ' balance could go negative.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                        sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If
            ' Without the branch test on the issue rows, issues from every branch would be
            ' subtracted from the selected branches' receipts.
            sqltrat = sqltrat & Str
            ' Tag stones with DiaStone 'T' are summed per tag and go into the stone columns, with
            ' the diamond columns set to 0. The IDate test matches the tagged-item rule, so stones
            ' leave stock together with their tag.
            sqltrat = sqltrat & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TraStr(I) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
            If LotAdd = True Then sqltrat = sqltrat & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then sqltrat = sqltrat & " and t.Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
            End If
            ' Stone rows are filtered by the product and sub-product codes stored on the stone row
            ' itself, not by a lookup of the parent tag. A stone therefore passes or fails on its
            ' own codes.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                        sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If
            ' Str must come before the GROUP BY, because the branch test is a row filter and GROUP
            ' BY ends the WHERE clause. The grouping then merges a tag's 'T' stones that share
            ' every key: stones of 0.5 and 0.3 carats with the same RDate and IDate become one row
            ' with StnWtCt 0.8. Stones with different dates stay on separate rows.
            sqltrat = sqltrat & Str
            ' The GROUP BY must name every non-aggregated column in this SELECT. A column added to
            ' the select list must be added here as well.
            sqltrat = sqltrat & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"

            ' Same as the stone branch, but for DiaStone 'D'. The sums go into the diamond columns
            ' and the stone columns are set to 0.
            sqltrat = sqltrat & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TraStr(I) & "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
            If LotAdd = True Then sqltrat = sqltrat & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then sqltrat = sqltrat & " and t.Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
            End If
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                        sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If
            sqltrat = sqltrat & Str
            ' The diamond rows group on the same keys as the stone rows. A tag that has both
            ' stones and diamonds therefore gives one stone row and one diamond row, each holding
            ' 0 in the other kind's columns.
            sqltrat = sqltrat & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"

            ' Untagged stone receipts are added as positive values into the stone columns.
            sqltrat = sqltrat & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TraStr(I) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            If LotAdd = True Then sqltrat = sqltrat & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then sqltrat = sqltrat & " and t.Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
            End If
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                        sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If
            ' As with untagged items, untagged stone rows have no IDate test. Their balance comes
            ' only from netting these receipts against the issue rows below; for example, 1.2
            ' carats received and 0.4 issued leave 0.8.
            sqltrat = sqltrat & Str
            ' Remarks is selected as Null here, so it is not in this GROUP BY. The tag stone
            ' groups do include it.
            sqltrat = sqltrat & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Untagged stone issues are negated so they net against the receipts above.
            sqltrat = sqltrat & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0))*-1 StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0))*-1 StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0))*-1 StonePcs,0 DiamondPcs,sum(isnull(Amount,0))*-1 StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0))*-1 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TraStr(I) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            If LotAdd = True Then sqltrat = sqltrat & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then sqltrat = sqltrat & " and t.Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
            End If
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                        sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If
            sqltrat = sqltrat & Str
            ' Receipt rows and issue rows are grouped separately, so the working table can hold a
            ' positive row and a negative row for the same key. The second stage sums them into
            ' the net figure.
            sqltrat = sqltrat & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Untagged diamond receipts are added as positive values into the diamond columns.
            sqltrat = sqltrat & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TraStr(I) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            If LotAdd = True Then sqltrat = sqltrat & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then sqltrat = sqltrat & " and t.Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
            End If
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                        sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If
            sqltrat = sqltrat & Str
            ' This GROUP BY leaves out Remarks because the SELECT fixes it to Null. Adding a real
            ' Remarks value here would also mean adding it to this grouping.
            sqltrat = sqltrat & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Untagged diamond issues are negated so they net against the diamond receipts.
            sqltrat = sqltrat & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0))*-1 DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0))*-1 DiaWtGm,0 StonePcs,sum(isnull(Pieces,0))*-1 DiamondPcs,0 StoneAmt,sum(isnull(Amount,0))*-1 DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0))*-1 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TraStr(I) & "NonTagStone T where isnull(DiaStone,'')='D'  and  Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I' "
            If LotAdd = True Then sqltrat = sqltrat & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then sqltrat = sqltrat & " and t.Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
            End If
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                sqltrat = sqltrat & " and T.subcode in(Select subcode from " & MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                        sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    sqltrat = sqltrat & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If
            sqltrat = sqltrat & Str
            ' After this last GROUP BY the pass ends. On pass 0 with an estimate prefix, the loop
            ' comes round and places "union all" before the estimate copy of the tagged-item
            ' SELECT.
            sqltrat = sqltrat & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next
        ' The table must be cleared before SKCREATE, because SELECT INTO fails when the target
        ' table already exists. The Node_ID suffix keeps each node's working table apart.
        SKCLEAR("SKTAGCHPLUSS" & Trim(Node_ID), TranCon)
        ' Everything the second stage reads comes from the table this statement fills. A row or
        ' column left out of the union above is therefore missing from every section of the
        ' report.
        SKCREATE(sqltrat, TranCon)

        'TRANSACTION STOCK
        sqltrat = "Select 0 Sno,P.ProName,S.SubProName,Null PlusDate," & IIf(Trans = True, " T.TagId", " Null") & " TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,Null SizeCode,T.Branch,Null PictPath,0 TagNo," & IIf(Trans = True, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into SKTAGCHPLUSS1" & Trim(Node_ID) & " from SKTAGCHPLUSS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "
        ' Product, sub-product, size and tag type are applied again, this time to the working
        ' table's own columns, with the same Val > 0 guards as the first stage. Division,
        ' department, metal and counter are not repeated, because the stored rows have already
        ' passed them.
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        ' The inner join to Product drops any working row whose Procode has no Product entry. The
        ' left join to SubProduct keeps rows with no match and leaves SubProName null.
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If
        ' In the detail rows RateID is cast to two decimals, so 1234.567 shows as 1234.57. Each
        ' stone and diamond weight is rounded to three places, so 0.12345 becomes 0.123. Pieces,
        ' weights and amounts are summed with no rounding.
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                ' For the listed codes, tag type is looked up in SubProduct again when the second
                ' stage runs. The TagType column copied into the working table is not used for
                ' them.
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                    sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    ' For all other codes, the test reads the TagType that was copied into the
                    ' working table from the source row.
                    sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If
        ' Str names T.branch, and the working table's alias is also T, so the same clause text
        ' that filtered the source tables filters the summary here as well.
        sqltrat = sqltrat & Str
        ' One output row for each branch, product and sub-product.
        sqltrat = sqltrat & " group by T.Branch,proname,subproname,t.procode,t.subcode " & IIf(Trans = True, ",T.TagId", "")

        ' Sno 1 grand total has no GROUP BY, so it always yields exactly one row. When nothing
        ' matches, its sums are null.
        sqltrat = sqltrat & " union all Select 1 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),cast(sum(T.RateID) as decimal(15,2)) as RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGCHPLUSS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  AND ISNULL(T.SNO,0)<>1 "
        ' The total repeats the detail's filters, including the SNO <> 1 test, so its sums match
        ' the column totals of the Sno 0 rows. Rounded weights can differ in the last place,
        ' because the detail rounds per group. On an empty set the stone and diamond weights show
        ' 0.000 through isnull, while pieces and weights stay null.
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                ' The total must carry the same filter lines as the detail. If one were dropped
                ' here, the Total row would count rows that the detail hides.
                sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                    sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If
        sqltrat = sqltrat & Str

        ' Sno 5 "Missing Tag" takes only rows with BType 'MISS' and SNO 1. There is no GROUP BY,
        ' so HAVING treats the whole filtered set as one group. The row is left out when the piece
        ' total is zero or null.
        sqltrat = sqltrat & " union all Select 5 Sno,'' ProName,'Missing Tag' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),cast(sum(T.RateID) as decimal(15,2)) as RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGCHPLUSS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.BType,'')='MISS'  AND T.SNO=1 "
        ' Missing-tag rows are picked by BType 'MISS' together with SNO 1. A 'MISS' row with any
        ' other SNO counts in the ordinary detail and totals instead.
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                    sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If
        sqltrat = sqltrat & Str
        ' HAVING must follow Str, which ends the WHERE clause. If Str came later, the branch test
        ' would be read as part of the HAVING condition.
        sqltrat = sqltrat & "  having isnull(sum(T.Pieces),0)<>0 "
        ' Sno 6 "Actual Total" adds rows whose SNO is not 1 and subtracts rows with SNO 1. For
        ' example, 20 pieces on ordinary rows and 2 on SNO 1 rows give 18. Only pieces, weights
        ' and RateID are subtracted this way. Stone and diamond columns are summed as they are.
        sqltrat = sqltrat & " union all Select 6 Sno,'' ProName,'Actual Total' SubProName,Null PlusDate,'' TagId,sum(case when isnull(sno,0)<>1 then T.Pieces else -T.Pieces end) Pieces,sum(case when isnull(sno,0)<>1 then T.GrsWeight else -T.GrsWeight end) GrsWeight,sum(case when isnull(sno,0)<>1 then T.NetWeight else -T.NetWeight end) NetWeight,sum(case when isnull(sno,0)<>1 then T.LessWeight else -T.LessWeight end) LessWeight,cast(sum(case when isnull(sno,0)<>1 then T.RateID else -T.RateID end) as decimal(15,2)) as RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGCHPLUSS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
        ' This section has no SNO <> 1 test. SNO 1 rows take part, but only as negatives in
        ' pieces, weights and RateID.
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                    sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If
        sqltrat = sqltrat & Str
        ' HAVING tests the plain sum of Pieces, not the signed sum shown in the row. For example,
        ' 2 ordinary pieces and 2 on SNO 1 rows show 0, yet the row is kept, because the plain sum
        ' is 4.
        sqltrat = sqltrat & "  having isnull(sum(T.Pieces),0)<>0 "
        ' Sno 10 (blank) and Sno 11 (heading) group by a single constant value. Each yields at
        ' most one row, and only when missing-tag pieces are not zero. These two rows ignore the
        ' product, sub-product, size, tag type and branch filters.
        sqltrat = sqltrat & " union all Select 10 Sno,Null ProName,Null SubProName,Null PlusDate,Null TagId,Null Pieces,Null GrsWeight,Null NetWeight,Null LessWeight,Null RateID,Null OpenCloseSet,Null StnWtCt,Null DiaWtCt,Null StnWtGm,Null DiaWtGm,Null StonePcs,Null diamondpcs,Null StoneAmt,Null DiamondAmt,Null OrderRepairNo,Null StnWt,Null DiaWt,Null MinusDate,Null LotNo,Null ProCode,Null SubCode,Null TagType,Null SizeCode,Null Branch,Null PictPath,0 TagNo,Null Remarks  from SKTAGCHPLUSS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and isnull(T.BType,'')='MISS' AND T.SNO=1 group by isnull(T.BType,'') having isnull(sum(T.Pieces),0)<>0 "
        ' The heading uses the same single-group test as the blank row above, so the two appear or
        ' vanish together. In both rows TagNo 0 is the only value that is not null.
        sqltrat = sqltrat & " union all Select 11 Sno,Null ProName,'MISSING TAG DETAILS' SubProName,Null PlusDate,Null TagId,Null Pieces,Null GrsWeight,Null NetWeight,Null LessWeight,Null RateID,Null OpenCloseSet,Null StnWtCt,Null DiaWtCt,Null StnWtGm,Null DiaWtGm,Null StonePcs,Null diamondpcs,Null StoneAmt,Null DiamondAmt,Null OrderRepairNo,Null StnWt,Null DiaWt,Null MinusDate,Null LotNo,Null ProCode,Null SubCode,Null TagType,Null SizeCode,Null Branch,Null PictPath,0 TagNo,Null Remarks  from SKTAGCHPLUSS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and isnull(T.BType,'')='MISS'  AND T.SNO=1 group by isnull(T.BType,'') having isnull(sum(T.Pieces),0)<>0 "
        ' Sno 12 lists missing tags per product and sub-product. It is not grouped by branch, so
        ' Branch is null and each line covers all selected branches.
        sqltrat = sqltrat & " union all Select 12 Sno,P.ProName,S.SubProName,Null PlusDate,Null TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,Null SizeCode,Null Branch,Null PictPath,0 TagNo,Null Remarks  from SKTAGCHPLUSS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and isnull(T.BType,'')='MISS'  AND T.SNO=1  "
        ' The missing-tag detail repeats the product, sub-product, size, tag type and branch
        ' filters used by Sno 5. Whenever Sno 5 appears, the Pieces of all Sno 12 rows add up to
        ' its Pieces.
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                    sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If
        sqltrat = sqltrat & Str
        ' ProName and SubProName must be in the GROUP BY because the select list shows them
        ' unaggregated. SQL Server rejects a non-aggregated column that is missing from the GROUP
        ' BY.
        sqltrat = sqltrat & " group by proname,subproname,t.procode,t.subcode "
        ' Sno 13 is the total of the missing-tag details. Like Sno 1 it has no GROUP BY, so it
        ' always yields one row.
        sqltrat = sqltrat & " union all Select 13 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),cast(sum(T.RateID) as decimal(15,2)) as RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGCHPLUSS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(Fromdate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.BType,'')='MISS'  AND T.SNO=1 "
        ' Unlike Sno 5, this total has no HAVING. It stays even when the missing-tag pieces sum to
        ' zero or null, while the Sno 5, 10 and 11 rows drop out in that case.
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                ' These filters must match Sno 12 line for line; otherwise this total would not
                ' equal the sum of the detail lines it closes.
                sqltrat = sqltrat & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                sqltrat = sqltrat & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Then
                    sqltrat = sqltrat & " and t.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    sqltrat = sqltrat & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If
        sqltrat = sqltrat & Str
        ' SKTAGCHPLUSS1 is a different name from the working table, so clearing it leaves the
        ' first-stage rows in place for the query that is about to read them.
        SKCLEAR("SKTAGCHPLUSS1" & Trim(Node_ID), TranCon)
        ' Only the first SELECT (Sno 0) carries INTO, so all eight sections land in SKTAGCHPLUSS1
        ' plus Node_ID. Their columns take the names given in that first SELECT, such as PlusDate
        ' and MinusDate.
        SKCREATE(sqltrat, TranCon)
        ' This runs after the table is built, so it touches every section, totals included. Where
        ' RateID is zero or null and gross weight is not zero, RateID takes the gross weight. For
        ' example, RateID 0 with GrsWeight 12.5 becomes 12.5. Spacer and heading rows keep null,
        ' because their GrsWeight is null.
        SKCREATE("UpDate SKTAGCHPLUSS1" & Trim(Node_ID) & " Set RateID=GrsWeight where isnull(RateID,0)=0 and isnull(GrsWeight,0)<>0 ", TranCon)

    End Sub
End Class
