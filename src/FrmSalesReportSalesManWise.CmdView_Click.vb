' Builds and shows the salesman-wise sales report when the view button is clicked. It assembles
' one large UNION ALL query over sale and stone-sale rows from the working database, an optional
' estimate database and, for some company codes, a prior-year database. The query is filtered by
' date range, checked branches and each filter combo, and its rows are stored in the per-node work
' table SKSALESREP<Node_ID>. Stock rows may then be added, and columns the user chose not to group
' on are nulled. A second query reads the table back as item rows, salesman headers, division and
' date subtotals and a grand total, tagged by Sno, Rno, Sno1 and Rno1 so that one ORDER BY
' interleaves them and the grid colouring can tell them apart. For some company codes a commission
' report can be built instead, into SKSalComRep<Node_ID>, with its own grid layout; both paths end
' in the shared style pass at ApplyStyles.
Partial Public Class FrmSalesReportSalesManWise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All database work runs on TranCon through the SK helpers, against work tables suffixed with
    ''' Node_ID, so each click on the same node reuses and overwrites the same tables. The method
    ''' ends in one of two ways: early, with a message, on a validation or SQL failure, or by
    ''' filling Msf and running the ApplyStyles block. StrStr and savCode are not declared here, so
    ''' their values live outside this call.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim SearchCondn As String
        Dim I As Integer
        Dim CommRpt As Boolean = False
        ' The stock work table is cleared at the start of every click, before Stocks runs, so the
        ' stock insert further down only sees rows from this run.
        SKCLEAR("SKTAGCHPLUSS1" & Trim(Node_ID), TranCon)
        Dim J As Integer
        Dim Rs As System.Data.SqlClient.SqlDataReader

        ' Stocks runs before the branch break-up check, so it also runs when the break-up path
        ' below is taken and the method exits there.
        If DtpStock.Checked = True Then
            Stocks()
        End If
        ' With branch break-up checked, the whole report is handed to SalesRepBranchBreakUp. None
        ' of the query building below runs, including the SAVINGSCODE check.
        If ChkBranch.Checked = True Then
            SalesRepBranchBreakUp()
            Exit Sub
        End If

        ' SAVINGSCODE must be a nonzero number even when no commission report is wanted; otherwise
        ' the method stops here. savCode is used later only in the savings-instalment part of the
        ' commission query, where it is placed inside an IN list.
        StrStr = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        If Val(StrStr) = 0 Then
            MsgBox("Please Set SAVINGSCODE in ParamControl")
            Exit Sub
        End If
        savCode = Val(StrStr)
        ' Outside head office at least one branch must be checked. At head office an empty
        ' selection is allowed and falls through to the fixed branch filter set after the loop.
        If HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        ' CommRpt can only become true for these company codes. Every later commission step tests
        ' both this same list and CommRpt, so answering No here gives the normal report.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
            If MsgBox("Do You Want Commission Report", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "P.Raman") = MsgBoxResult.Yes Then CommRpt = True
        End If
        ' Two branch filters are built side by side. SearchCondn uses the T alias of the sales
        ' queries, while CompSearchcondn has no alias because the savings queries in the
        ' commission part alias their tables as D.
        SearchCondn = ""
        Dim CompSearchcondn As String = ""
        For I = 0 To CboBranch.Items.Count - 1
            If CboBranch.Items(I).Checked = True Then
                ' Each branch item's text carries its code after a backtick. Mid from one past the
                ' backtick gives the tail, and Val reads its leading number: for "MAIN`3" the
                ' backtick is at 5, Mid from 6 gives "3", and 3 goes into the list. With no
                ' backtick InStr returns 0, so Mid starts at 1 and Val reads the whole text, and a
                ' result of 0 skips the item. Every filter combo below uses the same parse.
                If Val(Trim(Mid(CboBranch.Items(I).Text, (InStr(Trim(CboBranch.Items(I).Text), "`")) + 1))) > 0 Then
                    If Trim(SearchCondn) = "" Then
                        ' The IN list is opened with the first code and left unclosed. Further
                        ' codes are appended with commas, and the closing parenthesis is added
                        ' after the loop; codes 3 and 7 give " and T.branch in(3,7) ".
                        SearchCondn = " and T.branch in(" & Val(Trim(Mid(CboBranch.Items(I).Text, (InStr(Trim(CboBranch.Items(I).Text), "`")) + 1))) & ""
                        CompSearchcondn = " and branch in(" & Val(Trim(Mid(CboBranch.Items(I).Text, (InStr(Trim(CboBranch.Items(I).Text), "`")) + 1))) & ""
                    Else
                        SearchCondn = SearchCondn & "," & Val(Trim(Mid(CboBranch.Items(I).Text, (InStr(Trim(CboBranch.Items(I).Text), "`")) + 1))) & ""
                        CompSearchcondn = CompSearchcondn & "," & Val(Trim(Mid(CboBranch.Items(I).Text, (InStr(Trim(CboBranch.Items(I).Text), "`")) + 1))) & ""
                    End If
                End If
            End If
        Next
        ' If no checked item produced a positive code, a fixed single-value branch condition
        ' replaces the IN list. The appended text is then still a complete condition.
        If Trim(SearchCondn) = "" Then
            SearchCondn = " and T.Branch=99999999999999 "
            CompSearchcondn = " and Branch=99999999999999 "
        Else
            SearchCondn = SearchCondn & ") "
            CompSearchcondn = CompSearchcondn & ") "
        End If

        Dim EstTranDB As String = ""
        LblHelp.Text = ""
        EstTranDB = ""
        ' The estimate database prefix is built only when both ESTIMATESERVER and ESTIMATECODE are
        ' set. It is server.code plus the last four characters of the working TRANDB name plus
        ' ".Dbo.", ready to sit directly before a table name. For a TRANDB of ten characters, Mid
        ' starts at Len - 3 = 7 and takes characters 7 to 10.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            EstTranDB = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(EstTranDB) <> "" Then
                EstTranDB = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & EstTranDB
                EstTranDB = EstTranDB & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If

        J = 0
        Dim TranDB(100) As String
        J = 0
        ' J is the last pass index: 0 reads only the working database, and 1 adds a second pass
        ' over the estimate database. Only entries 0 and 1 of TranDB are filled. Entry 0 stays
        ' empty, so SALES and SALESSTONE resolve in the connection's current database.
        If Trim(EstTranDB) <> "" Then J = 1
        Dim AdvRecIssueStr As String = ""
        For I = 0 To J
            TranDB(I) = ""
            If I = 1 Then TranDB(I) = EstTranDB

            ' From the second pass on, the new block is joined to what earlier passes built with
            ' UNION ALL, so all report data comes from one statement.
            If Trim(AdvRecIssueStr) <> "" Then
                AdvRecIssueStr = AdvRecIssueStr & " union all "
            End If
            ' Each row's quantities and money are signed by RecIss: 'I' rows keep their value and
            ' any other value is negated, so a sale of 5 and a return of 5 of one item sum to 0.
            ' Amount and Tax exclude the diamond and stone parts, which come separately from
            ' SALESSTONE; Amount 10000 with DiamondAmt 2000 and StoneAmt 500 gives 7500, with NULL
            ' parts counted as 0. Only the first pass carries INTO, so SELECT INTO creates
            ' SKSALESREP from the whole union. The decimal casts fix the StockQty and StockValue
            ' column types for the later stock insert.
            AdvRecIssueStr = "" & AdvRecIssueStr & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,(case when reciss='I' then Pieces else -Pieces end)  Pieces,(case when reciss='I' then Weight else -Weight end) Weight,(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc,(case when RecIss='I' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='I' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='I' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,cast(0 as decimal(15,3)) StockQty,cast(0 as decimal(15,2)) StockValue " & IIf(I = 0, " into  SKSALESREP" & Trim(Node_ID) & " ", "") & " from " & TranDB(I) & "SALES T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' Only bill types SA, SR, OD and CR enter the report. Rows marked De = 'Y' are already
            ' excluded by the line above.
            AdvRecIssueStr = AdvRecIssueStr & " and BillType in('SA','SR','OD','CR') "
            ' Metal is matched as text, so the value after the backtick is quoted with embedded
            ' single quotes doubled. The other filters are numeric and are appended only when
            ' their parsed code is above 0. "ALL", an empty box or a text without a numeric code
            ' therefore adds no condition.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If Trim(Mid(cboMetal.Text, (InStr(Trim(cboMetal.Text), "`")) + 1)) <> "" Then AdvRecIssueStr = AdvRecIssueStr & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, (InStr(Trim(cboMetal.Text), "`")) + 1)), "'", "''") & "' "
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProName.Text, (InStr(Trim(CboProName.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, (InStr(Trim(CboProName.Text), "`")) + 1))) & ""
            End If
            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSubProName.Text, (InStr(Trim(CboSubProName.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, (InStr(Trim(CboSubProName.Text), "`")) + 1))) & ""
            End If
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, (InStr(Trim(CboSize.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, (InStr(Trim(CboSize.Text), "`")) + 1))) & ""
            End If
            If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDesign.Text, (InStr(Trim(CboDesign.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, (InStr(Trim(CboDesign.Text), "`")) + 1))) & ""
            End If
            If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                If Val(Trim(Mid(CboStyle.Text, (InStr(Trim(CboStyle.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, (InStr(Trim(CboStyle.Text), "`")) + 1))) & ""
            End If
            If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                If Val(Trim(Mid(CboColour.Text, (InStr(Trim(CboColour.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, (InStr(Trim(CboColour.Text), "`")) + 1))) & ""
            End If
            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, (InStr(Trim(CboTagType.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, (InStr(Trim(CboTagType.Text), "`")) + 1))) & ""
            End If
            If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                ' Division and department are not columns of the sales row. These filters select
                ' the sub product codes of the chosen division or department from MAINDB's
                ' SubProduct and test SubCode against that list.
                If Val(Trim(Mid(CboDivision.Text, (InStr(Trim(CboDivision.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, (InStr(Trim(CboDivision.Text), "`")) + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDepartment.Text, (InStr(Trim(CboDepartment.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, (InStr(Trim(CboDepartment.Text), "`")) + 1))) & ") "
            End If
            ' The salesman filter compares the operator code stored on the row. The commission
            ' savings queries map this same parsed code to an agent instead.
            If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) & ""
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                If Val(Trim(Mid(CboPCounter.Text, (InStr(Trim(CboPCounter.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, (InStr(Trim(CboPCounter.Text), "`")) + 1))) & ""
            End If

            ' The branch condition is appended last, so it applies to this block alone. Each UNION
            ' ALL block below carries its own full copy of the filters.
            AdvRecIssueStr = AdvRecIssueStr & SearchCondn
            ' With the commission report chosen, PU rows are added with the sign rule reversed:
            ' 'R' rows stay positive and others are negated. Their positive 'R' rows later feed
            ' the 'O'-prefixed receipt lines of the commission query.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                If CommRpt = True Then
                    AdvRecIssueStr = AdvRecIssueStr & " union all select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,(case when reciss='R' then Pieces else -Pieces end)  Pieces,(case when reciss='R' then Weight else -Weight end) Weight,(case when reciss='R' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc,(case when RecIss='R' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='R' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='R' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity,(case when RecIss='R' then Wastage else -Wastage end) Wastage,(case when RecIss='R' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='R' then HM else -HM end) HM,(case when RecIss='R' then Others else -Others end) Others,(case when RecIss='R' then WasFix else -WasFix end) WasFix,(case when RecIss='R' then WasGm else -WasGm end) WasGm,(case when RecIss='R' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='R' then WasPer else -WasPer end) WasPer,(case when RecIss='R' then McFix else -McFix end) McFix,(case when RecIss='R' then McGm else -McGm end) McGm,(case when RecIss='R' then McPcs else -McPcs end) McPcs,(case when RecIss='R' then McPer else -McPer end) McPer,(case when RecIss='R' then HmFix else -HMFix end) HMFix,(case when RecIss='R' then HMGm else -HMGm end) HMGm,(case when RecIss='R' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='R' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,cast(0 as decimal(15,3)) StockQty,cast(0 as decimal(15,2)) StockValue from " & TranDB(I) & "SALES T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
                    ' The sub product filter below is ANDed with subcode=267, so choosing any
                    ' other sub product leaves this block empty.
                    AdvRecIssueStr = AdvRecIssueStr & " and BillType in('PU') and subcode=267 "
                    If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                        If Trim(Mid(cboMetal.Text, (InStr(Trim(cboMetal.Text), "`")) + 1)) <> "" Then AdvRecIssueStr = AdvRecIssueStr & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, (InStr(Trim(cboMetal.Text), "`")) + 1)), "'", "''") & "' "
                    End If
                    If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboProName.Text, (InStr(Trim(CboProName.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, (InStr(Trim(CboProName.Text), "`")) + 1))) & ""
                    End If
                    If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboSubProName.Text, (InStr(Trim(CboSubProName.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, (InStr(Trim(CboSubProName.Text), "`")) + 1))) & ""
                    End If
                    If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboSize.Text, (InStr(Trim(CboSize.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, (InStr(Trim(CboSize.Text), "`")) + 1))) & ""
                    End If
                    If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboDesign.Text, (InStr(Trim(CboDesign.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, (InStr(Trim(CboDesign.Text), "`")) + 1))) & ""
                    End If
                    If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboStyle.Text, (InStr(Trim(CboStyle.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, (InStr(Trim(CboStyle.Text), "`")) + 1))) & ""
                    End If
                    If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboColour.Text, (InStr(Trim(CboColour.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, (InStr(Trim(CboColour.Text), "`")) + 1))) & ""
                    End If
                    If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboTagType.Text, (InStr(Trim(CboTagType.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, (InStr(Trim(CboTagType.Text), "`")) + 1))) & ""
                    End If
                    If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboDivision.Text, (InStr(Trim(CboDivision.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, (InStr(Trim(CboDivision.Text), "`")) + 1))) & ") "
                    End If
                    If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboDepartment.Text, (InStr(Trim(CboDepartment.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, (InStr(Trim(CboDepartment.Text), "`")) + 1))) & ") "
                    End If
                    If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) & ""
                    End If
                    If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboPCounter.Text, (InStr(Trim(CboPCounter.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, (InStr(Trim(CboPCounter.Text), "`")) + 1))) & ""
                    End If
                    AdvRecIssueStr = AdvRecIssueStr & SearchCondn
                End If
            End If
            ' For these company codes the prior-year database named by PYTranDB is read as well,
            ' with the same columns and filters as the current SALES block. The I = 0 test keeps
            ' it to the first pass, so the estimate pass does not add it again. Its StockQty and
            ' StockValue are Null, which the union converts to the decimal types set by the first
            ' block.
            If (UCase(Trim(compcode)) = "SRR61" Or UCase(Trim(compcode)) = "SRR62" Or UCase(Trim(compcode)) = "SRR63" Or UCase(Trim(compcode)) = "SRRA5") And Trim(PYTranDB) <> "" And I = 0 Then
                AdvRecIssueStr = AdvRecIssueStr & " union all select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,(case when reciss='I' then Pieces else -Pieces end)  Pieces,(case when reciss='I' then Weight else -Weight end) Weight,(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc,(case when RecIss='I' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='I' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='I' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & PYTranDB & ".Dbo.SALES T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
                AdvRecIssueStr = AdvRecIssueStr & " and BillType in('SA','SR','OD','CR') "
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If Trim(Mid(cboMetal.Text, (InStr(Trim(cboMetal.Text), "`")) + 1)) <> "" Then AdvRecIssueStr = AdvRecIssueStr & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, (InStr(Trim(cboMetal.Text), "`")) + 1)), "'", "''") & "' "
                End If
                If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboProName.Text, (InStr(Trim(CboProName.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, (InStr(Trim(CboProName.Text), "`")) + 1))) & ""
                End If
                If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSubProName.Text, (InStr(Trim(CboSubProName.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, (InStr(Trim(CboSubProName.Text), "`")) + 1))) & ""
                End If
                If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSize.Text, (InStr(Trim(CboSize.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, (InStr(Trim(CboSize.Text), "`")) + 1))) & ""
                End If
                If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDesign.Text, (InStr(Trim(CboDesign.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, (InStr(Trim(CboDesign.Text), "`")) + 1))) & ""
                End If
                If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboStyle.Text, (InStr(Trim(CboStyle.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, (InStr(Trim(CboStyle.Text), "`")) + 1))) & ""
                End If
                If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboColour.Text, (InStr(Trim(CboColour.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, (InStr(Trim(CboColour.Text), "`")) + 1))) & ""
                End If
                If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboTagType.Text, (InStr(Trim(CboTagType.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, (InStr(Trim(CboTagType.Text), "`")) + 1))) & ""
                End If
                If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDivision.Text, (InStr(Trim(CboDivision.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, (InStr(Trim(CboDivision.Text), "`")) + 1))) & ") "
                End If
                If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDepartment.Text, (InStr(Trim(CboDepartment.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, (InStr(Trim(CboDepartment.Text), "`")) + 1))) & ") "
                End If
                If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) & ""
                End If
                If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboPCounter.Text, (InStr(Trim(CboPCounter.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, (InStr(Trim(CboPCounter.Text), "`")) + 1))) & ""
                End If
                AdvRecIssueStr = AdvRecIssueStr & SearchCondn
            End If

            ' Stone and diamond lines from SALESSTONE are added with the same sign rule. Their
            ' item name comes from stoneSubCode, and their gross weight fills both Weight and
            ' NetWeight. Amount, Tax and Total are taken whole rather than reduced as in the SALES
            ' blocks. Product, sub product, size and tag type filters use the stone columns,
            ' division and department still test SubCode, and no counter filter is applied to this
            ' block.
            AdvRecIssueStr = AdvRecIssueStr & " union all Select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,TagId,(case when RecIss='I' then Pieces else -Pieces end) Pieces,(case when RecIss='I' then GrsWeight else -GrsWeight end)  Weight,(case when RecIss='I' then GrsWeight else -GrsWeight end)  NetWeight,Rate,StoneCalc,(case when RecIss='I' then Amount else -Amount end) Amount,(case when RecIss='I' then Tax else -Tax end) Tax,(case when RecIss='I' then Total else -Total end) Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & TranDB(I) & "SALESSTONE T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            AdvRecIssueStr = AdvRecIssueStr & " and BillType in('SA','SR','OD','CR') "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If Trim(Mid(cboMetal.Text, (InStr(Trim(cboMetal.Text), "`")) + 1)) <> "" Then AdvRecIssueStr = AdvRecIssueStr & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, (InStr(Trim(cboMetal.Text), "`")) + 1)), "'", "''") & "' "
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProName.Text, (InStr(Trim(CboProName.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and t.stoneProcode=" & Val(Trim(Mid(CboProName.Text, (InStr(Trim(CboProName.Text), "`")) + 1))) & ""
            End If
            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSubProName.Text, (InStr(Trim(CboSubProName.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and t.stoneSubCode=" & Val(Trim(Mid(CboSubProName.Text, (InStr(Trim(CboSubProName.Text), "`")) + 1))) & ""
            End If
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, (InStr(Trim(CboSize.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.stSizeCode,0)=" & Val(Trim(Mid(CboSize.Text, (InStr(Trim(CboSize.Text), "`")) + 1))) & ""
            End If
            If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDesign.Text, (InStr(Trim(CboDesign.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, (InStr(Trim(CboDesign.Text), "`")) + 1))) & ""
            End If
            If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                If Val(Trim(Mid(CboStyle.Text, (InStr(Trim(CboStyle.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, (InStr(Trim(CboStyle.Text), "`")) + 1))) & ""
            End If
            If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                If Val(Trim(Mid(CboColour.Text, (InStr(Trim(CboColour.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, (InStr(Trim(CboColour.Text), "`")) + 1))) & ""
            End If
            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, (InStr(Trim(CboTagType.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.stTagType,0)=" & Val(Trim(Mid(CboTagType.Text, (InStr(Trim(CboTagType.Text), "`")) + 1))) & ""
            End If
            If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDivision.Text, (InStr(Trim(CboDivision.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, (InStr(Trim(CboDivision.Text), "`")) + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDepartment.Text, (InStr(Trim(CboDepartment.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, (InStr(Trim(CboDepartment.Text), "`")) + 1))) & ") "
            End If
            If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) & ""
            End If
            AdvRecIssueStr = AdvRecIssueStr & SearchCondn

            ' Prior-year stone lines are added only on the first pass and only when PYTranDB is
            ' set, with the same filters as the current stone block.
            If (UCase(Trim(compcode)) = "SRR61" Or UCase(Trim(compcode)) = "SRR62" Or UCase(Trim(compcode)) = "SRR63" Or UCase(Trim(compcode)) = "SRRA5") And Trim(PYTranDB) <> "" And I = 0 Then
                AdvRecIssueStr = AdvRecIssueStr & " union all Select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch,RecIssno,YearControl,RefNo,EntryPoint,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,TagId,(case when RecIss='I' then Pieces else -Pieces end) Pieces,(case when RecIss='I' then GrsWeight else -GrsWeight end)  Weight,(case when RecIss='I' then GrsWeight else -GrsWeight end)  NetWeight,Rate,StoneCalc,(case when RecIss='I' then Amount else -Amount end) Amount,(case when RecIss='I' then Tax else -Tax end) Tax,(case when RecIss='I' then Total else -Total end) Total,BillType,RecIss,Purity,(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others,(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & PYTranDB & ".Dbo.SALESSTONE T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
                AdvRecIssueStr = AdvRecIssueStr & " and BillType in('SA','SR','OD','CR') "
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If Trim(Mid(cboMetal.Text, (InStr(Trim(cboMetal.Text), "`")) + 1)) <> "" Then AdvRecIssueStr = AdvRecIssueStr & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, (InStr(Trim(cboMetal.Text), "`")) + 1)), "'", "''") & "' "
                End If
                If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboProName.Text, (InStr(Trim(CboProName.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and t.stoneProcode=" & Val(Trim(Mid(CboProName.Text, (InStr(Trim(CboProName.Text), "`")) + 1))) & ""
                End If
                If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSubProName.Text, (InStr(Trim(CboSubProName.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and t.stoneSubCode=" & Val(Trim(Mid(CboSubProName.Text, (InStr(Trim(CboSubProName.Text), "`")) + 1))) & ""
                End If
                If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSize.Text, (InStr(Trim(CboSize.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.stSizeCode,0)=" & Val(Trim(Mid(CboSize.Text, (InStr(Trim(CboSize.Text), "`")) + 1))) & ""
                End If
                If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDesign.Text, (InStr(Trim(CboDesign.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, (InStr(Trim(CboDesign.Text), "`")) + 1))) & ""
                End If
                If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboStyle.Text, (InStr(Trim(CboStyle.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, (InStr(Trim(CboStyle.Text), "`")) + 1))) & ""
                End If
                If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboColour.Text, (InStr(Trim(CboColour.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, (InStr(Trim(CboColour.Text), "`")) + 1))) & ""
                End If
                If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboTagType.Text, (InStr(Trim(CboTagType.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.stTagType,0)=" & Val(Trim(Mid(CboTagType.Text, (InStr(Trim(CboTagType.Text), "`")) + 1))) & ""
                End If
                If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDivision.Text, (InStr(Trim(CboDivision.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, (InStr(Trim(CboDivision.Text), "`")) + 1))) & ") "
                End If
                If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDepartment.Text, (InStr(Trim(CboDepartment.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, (InStr(Trim(CboDepartment.Text), "`")) + 1))) & ") "
                End If
                If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) > 0 Then AdvRecIssueStr = AdvRecIssueStr & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) & ""
                End If
                AdvRecIssueStr = AdvRecIssueStr & SearchCondn
            End If

        Next
        ' SELECT INTO fails if the target table already exists, so this node's report table is
        ' cleared before the statement built above is run.
        SKCLEAR("SKSALESREP" & Trim(Node_ID), TranCon)
        SKCREATE(AdvRecIssueStr, TranCon)


        ' Stock rows are inserted with Sno 99999 and Null sale columns, carrying stock pieces in
        ' StockQty and RateID in StockValue. Only stock rows whose own Sno is 0 are taken. Every
        ' aggregate below skips Sno 99999 for the sale sums and sums StockQty and StockValue
        ' instead.
        If DtpStock.Checked = True Then
            ' For nil sales, the existing sale rows are first marked with Sno 999999 so they can
            ' be deleted after the insert. Only stock rows for sub codes that had no sale remain.
            ' Example: with sold sub codes 10 and 11 and stock in 10, 12 and 13, rows for 12 and
            ' 13 are inserted, then every sale row is deleted.
            If ChkNilSales.Checked = True Then
                If SKCREATE("Update SKSALESREP" & Trim(Node_ID) & " Set sno=999999", TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Raman")
                    Exit Sub
                End If
            End If
            AdvRecIssueStr = "insert into SKSALESREP" & Trim(Node_ID) & " select Null SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,Null SalesMan,T.SubCode,99999 Sno,Null TCusCode,Null PARTYNAME,Null RDate,Null TaxPer,Null Discount,Branch,Null RecIssno,Null YearControl,Null RefNo,Null EntryPoint,(Select top 1 Metal from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,Null Pieces,Null Weight,Null NetWeight,Null RateID,' ' StoneCalc,Null Amount,Null Tax,Null Total,Null BillType,Null RecIss,Null Purity,Null Wastage,Null MakCharge,Null HM,Null Others,Null WasFix,Null WasGm,Null WasPcs,Null WasPer,Null McFix,Null McGm,Null McPcs,Null McPer,Null HMFix,Null HMGm,Null HMPcs,Null HMPer,Null GRate,Null SRate,Null OpenCloseSet,Pieces StockQty,RateID StockValue from SKTAGCHPLUSS1" & Trim(Node_ID) & " T where isnull(Sno,0)= 0 "
            ' Three cases pick the stock rows. Nil sales takes sub codes absent from the sales.
            ' With ChkWithNilSales unchecked, only sub codes that sold are taken. With it checked,
            ' every stock row is taken with no sub code condition.
            If ChkNilSales.Checked = True Then
                AdvRecIssueStr = AdvRecIssueStr & " and isnull(SubCode,0) not in(select distinct subcode from SKSALESREP" & Trim(Node_ID) & ")"
            ElseIf ChkWithNilSales.Checked = False Then
                AdvRecIssueStr = AdvRecIssueStr & " and isnull(SubCode,0) in(select distinct subcode from SKSALESREP" & Trim(Node_ID) & ")"
            End If
            SKCREATE(AdvRecIssueStr, TranCon)
            If ChkNilSales.Checked = True Then
                ' The delete matches 999999, not the 99999 given to the inserted stock rows, so
                ' only the marked sale rows are removed.
                If SKCREATE("Delete from SKSALESREP" & Trim(Node_ID) & " Where sno=999999", TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Raman")
                    Exit Sub
                End If
            End If
        End If
        ' Grouping options work by blanking columns. When salesman, date or division grouping is
        ' off, that column is set to Null on every row, so the GROUP BY clauses below merge rows
        ' that differed only in it. Two salesmen selling the same item give two item rows with
        ' ChkSalesMan on and one with it off. Any failed update stops the report.
        If ChkSalesMan.Checked = False Then
            If SKCREATE("Update SKSALESREP" & Trim(Node_ID) & " Set SalesMan=Null,SalMan=Null", TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Raman")
                Exit Sub
            End If
        End If
        If ChkDate.Checked = False Then
            If SKCREATE("Update SKSALESREP" & Trim(Node_ID) & " Set RDate=Null ", TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Raman")
                Exit Sub
            End If
        End If
        If ChkDivision.Checked = False Then
            If SKCREATE("Update SKSALESREP" & Trim(Node_ID) & " Set Division=Null", TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Raman")
                Exit Sub
            End If
        End If

        ' Item rows are one per metal, item, sub code, P/C/G marker, salesman and division, tagged
        ' Sno 1, Rno 1, Sno1 0 and Rno1 0. For the listed company codes Details also separates
        ' tagged from untagged lines: "RING" with a TagID becomes "RING(TAG)" and without one
        ' "RING(HOME)". That text is in the GROUP BY, so the two are summed apart.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
            AdvRecIssueStr = "Select 1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,isnull(ItemName,'') + '(' + (case when isnull(TagID,'')<>'' then 'TAG' else 'HOME' end) +')'  Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
        Else
            AdvRecIssueStr = "Select 1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,ItemName Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
        End If
        ' The sale sums use CASE without ELSE, so stock rows (Sno 99999) contribute NULL and SUM
        ' ignores them. A group made only of stock rows shows empty sale columns. BeforDisc adds
        ' Discount, Amount and Tax per row before summing.
        AdvRecIssueStr = AdvRecIssueStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
        AdvRecIssueStr = AdvRecIssueStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,1 Rno,SalesMan,SalMan,Division,0 Sno1,0 Rno1"
        AdvRecIssueStr = AdvRecIssueStr & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
        ' The metal table supplies MetalOrder. The COLLATE right after the join condition makes
        ' the Metal comparison use one collation across the work table and MAINDB, and it is
        ' repeated on every block.
        AdvRecIssueStr = "" & AdvRecIssueStr & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
            AdvRecIssueStr = AdvRecIssueStr & " COLLATE Latin1_General_CI_AI group by metal,subcode,itemname,isnull(ItemName,'') + '(' + (case when isnull(TagID,'')<>'' then 'TAG' else 'HOME' end) +')',metalorder,StoneCalc,SalesMan,SalMan,Division"
        Else
            AdvRecIssueStr = AdvRecIssueStr & " COLLATE Latin1_General_CI_AI group by metal,itemname,Subcode,metalorder,StoneCalc,SalesMan,SalMan,Division"
        End If
        ' Salesman header rows come one per salesman, tagged Sno 0 and Rno 0, with the name in
        ' Details. Sno 0 sorts them ahead of that salesman's other rows and marks them for the
        ' green style. Their stock figures are 0.
        If ChkSalesMan.Checked = True Then
            AdvRecIssueStr = AdvRecIssueStr & " union all "
            AdvRecIssueStr = AdvRecIssueStr & " Select 0 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,SalMan Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            AdvRecIssueStr = AdvRecIssueStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            AdvRecIssueStr = AdvRecIssueStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,SalesMan,SalMan,Null Division,0 Sno1,0 Rno1"
            AdvRecIssueStr = AdvRecIssueStr & ",0 StockQty,0 StockValue "
            AdvRecIssueStr = "" & AdvRecIssueStr & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            AdvRecIssueStr = AdvRecIssueStr & " COLLATE Latin1_General_CI_AI group by SalesMan,SalMan"
        End If
        ' Division subtotals within each salesman carry Sno 1 and Rno 0. They sort after the
        ' header and, within a division, ahead of the item rows whose Rno is 1. The style pass
        ' colours them yellow by Sno 1 with Rno 0.
        If ChkDivision.Checked = True Then
            AdvRecIssueStr = AdvRecIssueStr & " union all "
            AdvRecIssueStr = AdvRecIssueStr & " Select 1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,Division Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            AdvRecIssueStr = AdvRecIssueStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            AdvRecIssueStr = AdvRecIssueStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,SalesMan,SalMan,Division,0 Sno1,0 Rno1"
            AdvRecIssueStr = AdvRecIssueStr & ",SUM(StockQty) StockQty,sum(StockValue) StockValue "
            AdvRecIssueStr = "" & AdvRecIssueStr & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            AdvRecIssueStr = AdvRecIssueStr & " COLLATE Latin1_General_CI_AI group by Division,SalesMan,SalMan"
        End If
        ' Date rows give item totals per day, tagged Sno1 1, which selects the gray style. The
        ' item name (plus TAG or HOME for the listed codes) goes in ItemName and the date as
        ' dd/mm/yyyy in the second text column. A UNION takes column names from its first SELECT,
        ' so ItemName1 is read back as Details. RDate is kept so the final ORDER BY lists the days
        ' in order.
        If ChkDate.Checked = True Then
            AdvRecIssueStr = AdvRecIssueStr & " union all"
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                AdvRecIssueStr = AdvRecIssueStr & " Select 1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],isnull(ItemName,'') + '(' + (case when isnull(TagID,'')<>'' then 'TAG' else 'HOME' end) +')' ItemName,convert(varchar,RDate,103) ItemName1,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            Else
                AdvRecIssueStr = AdvRecIssueStr & " Select 1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,convert(varchar,RDate,103) ItemName1,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"

            End If
            AdvRecIssueStr = AdvRecIssueStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            AdvRecIssueStr = AdvRecIssueStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,RDate,1 Rno,SalesMan,SalMan,Division,1 Sno1,0 Rno1"
            AdvRecIssueStr = AdvRecIssueStr & ",0 StockQty,0 StockValue "
            AdvRecIssueStr = "" & AdvRecIssueStr & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                AdvRecIssueStr = AdvRecIssueStr & "  COLLATE Latin1_General_CI_AI  group by RDate,metal,itemname,isnull(ItemName,'') + '(' + (case when isnull(TagID,'')<>'' then 'TAG' else 'HOME' end) +')',metalorder,StoneCalc,SalesMan,SalMan,Division   "
            Else
                AdvRecIssueStr = AdvRecIssueStr & "  COLLATE Latin1_General_CI_AI  group by RDate,metal,itemname,metalorder,StoneCalc,SalesMan,SalMan,Division   "
            End If
        End If
        ' Division totals across all salesmen have SalesMan and SalMan Null and Rno1 999. The
        ' ORDER BY therefore places them after every salesman's rows, and the cyan style picks
        ' them by Rno1.
        If ChkDivision.Checked = True Then
            AdvRecIssueStr = AdvRecIssueStr & " union all"
            AdvRecIssueStr = AdvRecIssueStr & " Select 1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,Division Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            AdvRecIssueStr = AdvRecIssueStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
            AdvRecIssueStr = AdvRecIssueStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,Null SalesMan,Null SalMan,Division,0 Sno1,999 Rno1"
            AdvRecIssueStr = AdvRecIssueStr & ",SUM(StockQty) StockQty,sum(StockValue) StockValue "
            AdvRecIssueStr = "" & AdvRecIssueStr & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            AdvRecIssueStr = AdvRecIssueStr & " COLLATE Latin1_General_CI_AI group by Division "
        End If
        ' The grand total row has 'TOTAL' in Details and Rno1 9999, so it sorts last and takes the
        ' light pink style. Having no GROUP BY, it returns one row even when the work table is
        ' empty.
        AdvRecIssueStr = AdvRecIssueStr & " union all "
        AdvRecIssueStr = AdvRecIssueStr & " Select 1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,'TOTAL' Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
        AdvRecIssueStr = AdvRecIssueStr & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount,"
        AdvRecIssueStr = AdvRecIssueStr & " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,Null SalesMan,Null SalMan,Null Division,0 Sno1,9999 Rno1"
        AdvRecIssueStr = AdvRecIssueStr & ",sum(StockQty) StockQty,sum(stockvalue) StockValue "
        AdvRecIssueStr = "" & AdvRecIssueStr & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
        AdvRecIssueStr = AdvRecIssueStr & " COLLATE Latin1_General_CI_AI  "

        ' The ORDER BY applies to the whole union. Rno1 first keeps per-salesman rows (0) ahead of
        ' division totals (999) and the grand total (9999). Within a salesman, Sno 0 puts the
        ' header first, then Division and Rno put each division subtotal before its items.
        AdvRecIssueStr = "" & AdvRecIssueStr & " Order by Rno1,SalMan,SalesMan,Sno,Division,Rno,ItemName,RDate"
        Rs = Nothing
        ' The commission path runs only when CommRpt was set by the earlier prompt. It builds its
        ' own table and grid and then jumps to ApplyStyles, so the report query just built is
        ' never executed.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
            If CommRpt = True Then
                Dim SSG As String = ""
                ' SSG names the database holding the savings tables. For these codes it is a fixed
                ' prefix plus the numbers read from characters 6–7 and 8–9 of TRANDB, with Val
                ' dropping leading zeros, so "07" and "08" append "78". SRRV0 and the remaining
                ' codes use TRANDB unchanged.
                If UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Then
                    SSG = "SRR11" & Val(Mid(conset.TRANDB, 6, 2)) & Val(Mid(conset.TRANDB, 8, 2))
                ElseIf UCase(Trim(compcode)) = "SRRV0" Then
                    SSG = conset.TRANDB
                ElseIf UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "EEEEE" Then
                    SSG = "SRRA1" & Val(Mid(conset.TRANDB, 6, 2)) & Val(Mid(conset.TRANDB, 8, 2))
                Else
                    SSG = conset.TRANDB
                End If
                ' SKSalComRep is created by SELECT INTO through the first SELECT of the union
                ' below, so it is cleared first, as SKSALESREP was.
                SKCLEAR("SKSalComRep" & Trim(Node_ID), TranCon)
                ' Sale commission is computed from issue rows, per salesman and metal. Tag weight
                ' earns 3 per unit for metal 'G' and 0.25 for 'S'; untagged weight earns 1 and
                ' 0.25; other metals earn 0. Each amount is cast to int, dropping the fraction,
                ' and CommAmt is cast once over the sum, so it can exceed TCommAmt plus HCommAmt.
                ' Tag weight 10.5 gives 31.5 → 31, home weight 2.6 gives 2.6 → 2, and CommAmt is
                ' int(34.1) = 34.
                StrStr = "Select SalMan,SalesMan,Metal,sum(case when isnull(TagID,'')<>'' then Pieces else 0 end) TagPcs,sum(case when isnull(TagID,'')<>'' then Weight else 0 end) TagWt,cast(sum(case when isnull(TagID,'')<>'' then Weight else 0 end)* (case when Metal='G' then 3 when Metal='S' then 0.25 else 0 end) as int) TCommAmt,sum(case when isnull(TagID,'')<>'' then 0 else Pieces end) HomePcs,sum(case when isnull(TagID,'')<>'' then 0 else Weight end) HomeWt,cast(sum(case when isnull(TagID,'')<>'' then 0 else Weight end) * (case when Metal='G' then 1 when Metal='S' then 0.25 else 0 end) as int) HCommAmt,cast((isnull(sum(case when isnull(TagID,'')<>'' then Weight else 0 end)* (case when Metal='G' then 3 when Metal='S' then 0.25 else 0 end),0)+isnull(sum(case when isnull(TagID,'')<>'' then 0 else Weight end) * (case when Metal='G' then 1 when Metal='S' then 0.25 else 0 end),0) )as int) CommAmt into SKSalComRep" & Trim(Node_ID) & " from SKSALESREP" & Trim(Node_ID) & " where RecIss='I' group by SalMan,SalesMan,Metal"
                ' Receipt rows ('R') form a separate group with the metal code prefixed by 'O', so
                ' they show as their own metal line. Both tag and untagged weight use a rate of 2
                ' for 'G' and 'S'. These rows include the positively signed PU rows added for the
                ' commission report.
                StrStr = StrStr & " union all Select SalMan,SalesMan,'O' + isnull(Metal,'') Metal,sum(case when isnull(TagID,'')<>'' then Pieces else 0 end) TagPcs,sum(case when isnull(TagID,'')<>'' then Weight else 0 end) TagWt,cast(sum(case when isnull(TagID,'')<>'' then Weight else 0 end)* (case when Metal='G' then 2 when Metal='S' then 2 else 0 end) as int) TCommAmt,sum(case when isnull(TagID,'')<>'' then 0 else Pieces end) HomePcs,sum(case when isnull(TagID,'')<>'' then 0 else Weight end) HomeWt,cast(sum(case when isnull(TagID,'')<>'' then 0 else Weight end) * (case when Metal='G' then 2 when Metal='S' then 2 else 0 end) as int) HCommAmt,cast((isnull(sum(case when isnull(TagID,'')<>'' then Weight else 0 end)* (case when Metal='G' then 2 when Metal='S' then 2 else 0 end),0)+isnull(sum(case when isnull(TagID,'')<>'' then 0 else Weight end) * (case when Metal='G' then 2 when Metal='S' then 2 else 0 end),0) )as int) CommAmt from SKSALESREP" & Trim(Node_ID) & " where RecIss='R' group by SalMan,SalesMan,Metal"
                StrStr = StrStr & " union all Select "
                ' With salesman grouping, savings rows are attributed by agent. SalMan is the
                ' agent name, and SalesMan is the operator code reached through a customer with
                ' that agent; without grouping both are Null.
                If ChkSalesMan.Checked = True Then
                    StrStr = StrStr & " (select Top 1 AgentName COLLATE Latin1_General_CI_AI from " & MAINDB & ".Dbo.AgentMaster where AgentCode=D.Agentcode) SalMan,(Select top 1 Oper_Code from " & MAINDB & ".Dbo.Operator where CusCode=(Select Top 1 CusCode from " & MAINDB & ".Dbo.Customer where AgentCode=D.AgentCode)) SalesMan,"
                Else
                    StrStr = StrStr & " Null SalMan,Null SalesMan,"
                End If
                ' New savings accounts (SavMaster rows with JDate in range) are counted into
                ' TagPcs and their Amount summed into TagWt. Five percent of that sum is the
                ' commission, so 20000 in range gives 1000. The metal is the fixed 'CH', and the
                ' alias-free branch filter applies here.
                StrStr = StrStr & "'CH' Metal,count(*) TagPcs,sum(Amount) TagWt,(isnull(sum(Amount),0)*5)/100 TCommAmt,Null HomePcs,Null HomeWt,Null HCommAmt,(isnull(sum(Amount),0)*5)/100 CommAmt from " & SSG & ".Dbo.SavMaster D  where isnull(de,'') <>'Y' and JDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & CompSearchcondn & ""
                If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                    ' A chosen salesman is matched to savings rows through Operator, then
                    ' Customer, then AgentCode. Rows with no agent are excluded.
                    If Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) > 0 Then StrStr = StrStr & " and isnull(D.AgentCode,0)<>0 and isnull(D.AgentCode,0)=(Select top 1 AgentCode from " & MAINDB & ".Dbo.Customer where Cuscode=(select top 1 CusCode from " & MAINDB & ".Dbo.Operator where Oper_Code=" & Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) & ")) "
                End If
                ' Without salesman grouping no GROUP BY is added, so each savings query returns a
                ' single total row. When nothing matches, that row still appears with count 0 and
                ' null sums.
                If ChkSalesMan.Checked = True Then StrStr = StrStr & " group by agentcode "


                StrStr = StrStr & " union all Select "
                If ChkSalesMan.Checked = True Then
                    StrStr = StrStr & " (select Top 1 AgentName COLLATE Latin1_General_CI_AI from " & MAINDB & ".Dbo.AgentMaster where AgentCode=D.Agentcode) SalMan,(Select top 1 Oper_Code from " & MAINDB & ".Dbo.Operator where CusCode=(Select Top 1 CusCode from " & MAINDB & ".Dbo.Customer where AgentCode=D.AgentCode)) SalesMan,"
                Else
                    StrStr = StrStr & " Null SalMan,Null SalesMan,"
                End If
                ' Savings instalments (SavTran rows with RecDate in range) count only when they
                ' have an agent, No_Ins above 1 and a customer code in savCode. One percent of the
                ' summed Amount is the commission, so 20000 gives 200.
                StrStr = StrStr & "'CH' Metal,count(*) TagPcs,sum(Amount) TagWt,(isnull(sum(Amount),0)*1)/100 TCommAmt,Null HomePcs,Null HomeWt,Null HCommAmt,(isnull(sum(Amount),0)*1)/100 CommAmt from " & SSG & ".Dbo.SavTran D  where isnull(de,'') <>'Y' and RecDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Agentcode,0)>0 and isnull(No_Ins,0)>1 and isnull(CusCode,0) in(" & savCode & ") " & CompSearchcondn & ""
                If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) > 0 Then StrStr = StrStr & " and isnull(D.AgentCode,0)<>0 and isnull(D.AgentCode,0)=(Select top 1 AgentCode from " & MAINDB & ".Dbo.Customer where Cuscode=(select top 1 CusCode from " & MAINDB & ".Dbo.Operator where Oper_Code=" & Val(Trim(Mid(CboSalesMan.Text, (InStr(Trim(CboSalesMan.Text), "`")) + 1))) & ")) "
                End If
                If ChkSalesMan.Checked = True Then StrStr = StrStr & " group by agentcode "

                ' The whole commission union runs as one SELECT INTO. On failure the report stops
                ' before anything is shown.
                If Not SKCREATE(StrStr, TranCon) Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Raman")
                    Exit Sub
                End If
                ' The default button is No. Yes lays the report out by metal: detail rows (Sno 4,
                ' Sno1 3), then a 'TOTAL' row per metal (Sno 1, Sno1 999) sorting after that
                ' metal's salesmen, and a grand total (Sno 999, Rno 999) last. The unnamed
                ' sum(CommAmt) takes the CommAmt name from the first SELECT.
                If MsgBox("Metal Wise Ascending", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "P.Raman") = MsgBoxResult.Yes Then
                    AdvRecIssueStr = "select 4 Sno,0 Rno,SalMan,SalesMan,Metal,TagPcs,TagWt,TCommAmt,HomePCs,HomeWt,HCommAmt,CommAmt,3 Sno1 from SKSalComRep" & Trim(Node_ID) & ""
                    AdvRecIssueStr = AdvRecIssueStr & " union all"
                    AdvRecIssueStr = AdvRecIssueStr & " select 1 Sno,0 Rno,'TOTAL' SalMan,Null SalesMan,Metal,sum(TagPcs) TagPcs,sum(TagWt) TagWt,sum(TCommAmt) TCommAmt,"
                    AdvRecIssueStr = "" & AdvRecIssueStr & " sum(HomePCs) HomePCs,sum(HomeWt) HomeWt,sum(HCommAmt) HCommAmt,sum(CommAmt),999 Sno1 from SKSalComRep" & Trim(Node_ID) & " group  by Metal "
                    AdvRecIssueStr = AdvRecIssueStr & " union all"
                    AdvRecIssueStr = AdvRecIssueStr & " select 999 Sno,999 Rno,'TOTAL' SalMan,Null SalesMan,'' Metal,sum(TagPcs) TagPcs,sum(TagWt) TagWt,sum(TCommAmt) TCommAmt,"
                    AdvRecIssueStr = "" & AdvRecIssueStr & " sum(HomePCs) HomePCs,sum(HomeWt) HomeWt,sum(HCommAmt) HCommAmt,sum(CommAmt),999 Sno1 from SKSalComRep" & Trim(Node_ID) & ""
                    AdvRecIssueStr = AdvRecIssueStr & " Order by Rno,Metal,Sno1,SalMan,SalesMan"
                Else
                    ' No lays the report out by salesman. Each salesman's metal rows (Sno1 3) are
                    ' followed by that salesman's total across metals (Sno1 4, blank metal), and
                    ' the grand total comes last.
                    AdvRecIssueStr = "select 4 Sno,0 Rno,SalMan,SalesMan,Metal,TagPcs,TagWt,TCommAmt,HomePCs,HomeWt,HCommAmt,CommAmt,3 Sno1 from SKSalComRep" & Trim(Node_ID) & ""
                    AdvRecIssueStr = AdvRecIssueStr & " union all"
                    AdvRecIssueStr = AdvRecIssueStr & " select 1 Sno,0 Rno,SalMan,SalesMan,'' Metal,sum(TagPcs) TagPcs,sum(TagWt) TagWt,sum(TCommAmt) TCommAmt,"
                    AdvRecIssueStr = "" & AdvRecIssueStr & " sum(HomePCs) HomePCs,sum(HomeWt) HomeWt,sum(HCommAmt) HCommAmt,sum(CommAmt),4 Sno1 from SKSalComRep" & Trim(Node_ID) & ""
                    AdvRecIssueStr = AdvRecIssueStr & " group by SalMan,SalesMan"
                    AdvRecIssueStr = AdvRecIssueStr & " union all"
                    AdvRecIssueStr = AdvRecIssueStr & " select 999 Sno,999 Rno,'TOTAL' SalMan,Null SalesMan,'' Metal,sum(TagPcs) TagPcs,sum(TagWt) TagWt,sum(TCommAmt) TCommAmt,"
                    AdvRecIssueStr = "" & AdvRecIssueStr & " sum(HomePCs) HomePCs,sum(HomeWt) HomeWt,sum(HCommAmt) HCommAmt,sum(CommAmt),999 Sno1 from SKSalComRep" & Trim(Node_ID) & ""
                    AdvRecIssueStr = AdvRecIssueStr & " Order by Rno,SalMan,SalesMan,Sno1,Metal"
                End If
                Rs = SKDATA(AdvRecIssueStr, TranCon)
                '---------------------------------------------------------
                Msf.Clear()
                ' The commission grid has 25 columns, and only 1 to 9 are shown. Columns 19 and 24
                ' hold Rno and column 23 holds Sno, where the style pass reads its tags. The grand
                ' total (Rno 999 in column 24) turns cyan. Subtotals (Sno 1 with Rno 0) turn
                ' yellow, and Sno 4 detail rows stay white.
                Msf.Rows.Count = 1
                Msf.Cols.Count = 25
                Msf.Row = Msf.Rows.Count - 1
                Msf.Item(Msf.Row, 0) = "Sno"
                Msf.Item(Msf.Row, 1) = "SalesMan"
                Msf.Cols.Item(1).Width = 275
                Msf.Item(Msf.Row, 2) = "Metal"
                Msf.Cols.Item(2).Width = 45
                Msf.Item(Msf.Row, 3) = "TagQty"
                Msf.Cols.Item(3).Width = 75
                Msf.Item(Msf.Row, 4) = "TagWeight"
                Msf.Cols.Item(4).Width = 100
                Msf.Item(Msf.Row, 5) = "TagComm"
                Msf.Cols.Item(5).Width = 100
                Msf.Item(Msf.Row, 6) = "HomeQty"
                Msf.Cols.Item(6).Width = 75
                Msf.Item(Msf.Row, 7) = "HomeWeight"
                Msf.Cols.Item(7).Width = 100
                Msf.Item(Msf.Row, 8) = "HomeComm"
                Msf.Cols.Item(8).Width = 100
                Msf.Item(Msf.Row, 9) = "Commission"
                Msf.Cols.Item(9).Width = 100
                Msf.Item(Msf.Row, 10) = "Rno"
                Msf.Item(Msf.Row, 11) = "SalesMan"
                Msf.Item(Msf.Row, 12) = "Sno1"
                Msf.Item(Msf.Row, 13) = "Rno1"
                Msf.Item(Msf.Row, 19) = "Rno"
                Msf.Item(Msf.Row, 20) = "SalesMan"
                Msf.Item(Msf.Row, 21) = "SalMan"
                Msf.Item(Msf.Row, 23) = "Sno"
                Msf.Item(Msf.Row, 24) = "Rno"
                Msf.Cols(0).Visible = False
                For I = 10 To Msf.Cols.Count - 1
                    Msf.Cols(I).Visible = False
                Next
                ' Nulls read back as empty text through & "", and Val turns them into 0. Tag
                ' commission is shown without decimals, and home and total commission with two.
                Do While Rs.Read
                    Msf.Rows.Count = Msf.Rows.Count + 1
                    Msf.Row = Msf.Rows.Count - 1
                    Msf.Item(Msf.Row, 0) = Trim(Rs!Sno & "")
                    Msf.Item(Msf.Row, 1) = Trim(Rs!SalMan & "")
                    Msf.Item(Msf.Row, 2) = Trim(Rs!Metal & "")
                    Msf.Item(Msf.Row, 3) = Val(Rs!TagPcs & "")
                    Msf.Item(Msf.Row, 4) = Format(Val(Rs!TagWt & ""), "0.000")
                    Msf.Item(Msf.Row, 5) = Format(Val(Rs!TCommAmt & ""), "0")
                    Msf.Item(Msf.Row, 6) = Val(Rs!HomePCs & "")
                    Msf.Item(Msf.Row, 7) = Format(Val(Rs!HomeWt & ""), "0.000")
                    Msf.Item(Msf.Row, 8) = Format(Val(Rs!HCommAmt & ""), "0.00")
                    Msf.Item(Msf.Row, 9) = Format(Val(Rs!CommAmt & ""), "0.00")

                    Msf.Item(Msf.Row, 19) = Trim(Rs!Rno & "")
                    Msf.Item(Msf.Row, 20) = Trim(Rs!SalesMan & "")
                    Msf.Item(Msf.Row, 21) = Trim(Rs!SalMan & "")
                    Msf.Item(Msf.Row, 23) = Trim(Rs!Sno & "")
                    Msf.Item(Msf.Row, 24) = Trim(Rs!Rno & "")
                Loop
                ' The GoTo skips the normal report query and grid fill and continues at the shared
                ' style pass.
                GoTo ApplyStyles
            End If
        End If
        ' The normal report union is run and read into a 27-column grid whose column positions
        ' match its select list. Columns 19 to 24 carry the row tags that the style pass reads.
        Rs = SKDATA(AdvRecIssueStr, TranCon)
        '---------------------------------------------------------
        Msf.Clear()
        Msf.Rows.Count = 1
        Msf.Cols.Count = 27
        Msf.Row = Msf.Rows.Count - 1
        Msf.Item(Msf.Row, 0) = "Sno"
        Msf.Item(Msf.Row, 1) = "Metal"
        Msf.Item(Msf.Row, 2) = "MetalOrder"
        Msf.Item(Msf.Row, 3) = "P/C/G"
        Msf.Item(Msf.Row, 4) = "ItemName"
        Msf.Item(Msf.Row, 5) = "Details"
        Msf.Item(Msf.Row, 6) = "Qty"
        Msf.Item(Msf.Row, 7) = "Weight"
        Msf.Item(Msf.Row, 8) = "NetWeight"
        Msf.Item(Msf.Row, 9) = "BeforeDisc"
        Msf.Item(Msf.Row, 10) = "Discount"
        Msf.Item(Msf.Row, 11) = "Amount"
        Msf.Item(Msf.Row, 12) = "Tax"
        ' For these company codes, columns 9 to 12 are hidden. The layout code below only sets
        ' their widths, so they stay hidden.
        If UCase(Trim(compcode)) = "SRR61" Or UCase(Trim(compcode)) = "SRR62" Or UCase(Trim(compcode)) = "SRR63" Then
            Msf.Cols(9).Visible = False
            Msf.Cols(10).Visible = False
            Msf.Cols(11).Visible = False
            Msf.Cols(12).Visible = False
        End If
        Msf.Item(Msf.Row, 13) = "Total"
        Msf.Item(Msf.Row, 14) = "RecIssNo"
        Msf.Item(Msf.Row, 15) = "RefNo"
        Msf.Item(Msf.Row, 16) = "YearControl"
        Msf.Item(Msf.Row, 17) = "EntryPoint"
        Msf.Item(Msf.Row, 18) = "RDate"
        Msf.Item(Msf.Row, 19) = "Rno"
        Msf.Item(Msf.Row, 20) = "SalesMan"
        Msf.Item(Msf.Row, 21) = "SalMan"
        Msf.Item(Msf.Row, 22) = "Division"
        Msf.Item(Msf.Row, 23) = "Sno1"
        Msf.Item(Msf.Row, 24) = "Rno1"
        Msf.Item(Msf.Row, 25) = "StockQty"
        Msf.Item(Msf.Row, 26) = "StockValue"
        ' Columns 0 to 4 hold tags and grouping values; Details in column 5 is the visible label
        ' column.
        Msf.Cols(0).Visible = False
        Msf.Cols(1).Visible = False
        Msf.Cols(2).Visible = False
        Msf.Cols(3).Visible = False
        Msf.Cols(4).Visible = False
        ' Layout depends on stock mode. Without stock, Details and the money columns are wider.
        ' With stock they narrow to make room for StockQty and StockValue, which are shown. Weight
        ' and NetWeight are visible only for the listed company codes.
        If DtpStock.Checked = False Then
            Msf.Cols(5).Width = 300
            Msf.Cols(6).Width = 80
            If UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then
                Msf.Cols(7).Visible = True
                Msf.Cols(8).Visible = True
            Else
                Msf.Cols(7).Visible = False
                Msf.Cols(8).Visible = False
            End If
            Msf.Cols(9).Width = 125
            Msf.Cols(10).Width = 100
            Msf.Cols(11).Width = 125
            Msf.Cols(12).Width = 100
            Msf.Cols(13).Width = 125
            Msf.Cols(14).Visible = False
            Msf.Cols(15).Visible = False
            Msf.Cols(16).Visible = False
            Msf.Cols(17).Visible = False
            Msf.Cols(18).Visible = False
            Msf.Cols(19).Visible = False
            Msf.Cols(20).Visible = False
            Msf.Cols(21).Visible = False
            Msf.Cols(22).Visible = False
            Msf.Cols(23).Visible = False
            Msf.Cols(24).Visible = False
            ' Without stock, the StockQty and StockValue columns are hidden.
            Msf.Cols(25).Visible = False
            Msf.Cols(26).Visible = False
        Else
            Msf.Cols(5).Width = 270
            Msf.Cols(6).Width = 75
            If UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then
                Msf.Cols(7).Visible = True
                Msf.Cols(8).Visible = True
            Else
                Msf.Cols(7).Visible = False
                Msf.Cols(8).Visible = False
            End If
            Msf.Cols(9).Width = 100
            Msf.Cols(10).Width = 100
            Msf.Cols(11).Width = 125
            Msf.Cols(12).Width = 100
            Msf.Cols(13).Width = 115
            Msf.Cols(14).Visible = False
            Msf.Cols(15).Visible = False
            Msf.Cols(16).Visible = False
            Msf.Cols(17).Visible = False
            Msf.Cols(18).Visible = False
            Msf.Cols(19).Visible = False
            Msf.Cols(20).Visible = False
            Msf.Cols(21).Visible = False
            Msf.Cols(22).Visible = False
            Msf.Cols(23).Visible = False
            Msf.Cols(24).Visible = False
            Msf.Cols(25).Width = 95
            Msf.Cols(25).Visible = True
            Msf.Cols(26).Visible = True
        End If
        '---------------------------------------------------------
        Do While Rs.Read
            Msf.Rows.Count = Msf.Rows.Count + 1
            Msf.Row = Msf.Rows.Count - 1
            Msf.Item(Msf.Row, 0) = Trim(Rs!Sno & "")
            Msf.Item(Msf.Row, 1) = Trim(Rs!Metal & "")
            Msf.Item(Msf.Row, 2) = Trim(Rs!MetalOrder & "")
            ' The alias P/C/G contains slashes, so it is read through the string indexer rather
            ' than the ! member syntax.
            Msf.Item(Msf.Row, 3) = Trim(Rs("P/C/G") & "")
            Msf.Item(Msf.Row, 4) = Trim(Rs!ItemName & "")
            Msf.Item(Msf.Row, 5) = Trim(Rs!Details & "")
            Msf.Item(Msf.Row, 6) = Trim(Rs!Qty & "")
            Msf.Item(Msf.Row, 7) = Trim(Rs!Weight & "")
            Msf.Item(Msf.Row, 8) = Trim(Rs!NetWeight & "")
            Msf.Item(Msf.Row, 9) = Trim(Rs!BeforDisc & "")
            Msf.Item(Msf.Row, 10) = Trim(Rs!Discount & "")
            Msf.Item(Msf.Row, 11) = Trim(Rs!Amount & "")
            Msf.Item(Msf.Row, 12) = Trim(Rs!Tax & "")
            Msf.Item(Msf.Row, 13) = Trim(Rs!Total & "")
            Msf.Item(Msf.Row, 14) = Trim(Rs!RecIssNo & "")
            Msf.Item(Msf.Row, 15) = Trim(Rs!RefNo & "")
            Msf.Item(Msf.Row, 16) = Trim(Rs!YearControl & "")
            Msf.Item(Msf.Row, 17) = Trim(Rs!EntryPoint & "")
            Msf.Item(Msf.Row, 18) = Trim(Rs!RDate & "")
            Msf.Item(Msf.Row, 19) = Trim(Rs!Rno & "")
            Msf.Item(Msf.Row, 20) = Trim(Rs!SalesMan & "")
            Msf.Item(Msf.Row, 21) = Trim(Rs!SalMan & "")
            Msf.Item(Msf.Row, 22) = Trim(Rs!Division & "")
            Msf.Item(Msf.Row, 23) = Trim(Rs!Sno1 & "")
            Msf.Item(Msf.Row, 24) = Trim(Rs!Rno1 & "")
            ' Stock values pass through Val, so a Null stock on sale-only rows shows as 0 rather
            ' than blank.
            Msf.Item(Msf.Row, 25) = Val(Rs!StockQty & "")
            Msf.Item(Msf.Row, 26) = Val(Rs!StockValue & "")
        Loop

' Both grid layouts reach this point. The style pass relies on column 0 holding Sno and on columns
' 19, 23 and 24 holding the tags set by whichever query filled the grid.
ApplyStyles:
        Msf.Focus()

        Dim sty2 As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim sty1 As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim styRose As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim sty6 As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim sty4 As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim sty3 As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim sty5 As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim styred As C1.Win.C1FlexGrid.CellStyle
        Dim styBlue As C1.Win.C1FlexGrid.CellStyle = Nothing


        styBlue = Nothing
        styBlue = Msf.Styles.Add("Yellow")
        styBlue.BackColor = Color.Yellow
        sty2 = Nothing
        sty2 = Msf.Styles.Add("Cyan")
        sty2.BackColor = Color.Cyan
        sty5 = Nothing
        sty5 = Msf.Styles.Add("White")
        sty5.BackColor = Color.White
        sty6 = Nothing
        sty6 = Msf.Styles.Add("Blue")
        sty6.BackColor = Color.MediumPurple
        sty1 = Nothing
        sty1 = Msf.Styles.Add("Green")
        sty1.BackColor = Color.LightGreen
        styRose = Nothing
        styRose = Msf.Styles.Add("Rose")
        styRose.BackColor = Color.DeepPink
        sty3 = Nothing
        sty3 = Msf.Styles.Add("Gray")
        sty3.BackColor = Color.LightGray
        sty4 = Nothing
        sty4 = Msf.Styles.Add("Orange")
        sty4.BackColor = Color.Orange
        styred = Nothing
        styred = Msf.Styles.Add("Red")
        styred.BackColor = Color.LightPink
        J = 0
        ' Each data row gets one background, tested in this order: Sno 0 green for salesman
        ' headers, Rno1 999 cyan, Rno1 9999 light pink, Sno 1 with Rno 0 yellow, Sno 1 with Sno1 1
        ' gray for date rows, and white for the rest. The order matters: division totals also have
        ' Sno 1 and Rno 0 but are caught by the Rno1 test first. Row 0 is the header and is
        ' skipped.
        For I = 1 To Msf.Rows.Count - 1
            If Val(Msf.Item(I, 0)) = 0 Then
                For J = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(I, J, sty1)
                Next
            ElseIf Val(Msf.Item(I, 24)) = 999 Then
                For J = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(I, J, sty2)
                Next
            ElseIf Val(Msf.Item(I, 24)) = 9999 Then
                For J = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(I, J, styred)
                Next
            ElseIf Val(Msf.Item(I, 0)) = 1 And Val(Msf.Item(I, 19)) = 0 Then
                For J = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(I, J, styBlue)
                Next
            ElseIf Val(Msf.Item(I, 0)) = 1 And Val(Msf.Item(I, 23)) = 1 Then
                For J = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(I, J, sty3)
                Next
            Else
                For J = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(I, J, sty5)
                Next
            End If
        Next
        ' A small blue font style is built from Label17's font for the optional row treatment
        ' below.
        Dim styFont As C1.Win.C1FlexGrid.CellStyle
        styFont = Nothing
        styFont = Msf.Styles.Add("SmallFont")
        styFont.Font = Label17.Font
        styFont.ForeColor = Color.Blue
        styFont.Format.ToString()
        ' When CheckBox1 is checked, rows whose column 15 parses to 1 take the small blue font and
        ' get the column 4 text copied into columns 5 to 13. Those rows are then allowed to merge,
        ' so with free merging on the grid the identical cells show as one span across the row.
        If CheckBox1.Checked = True Then
            For I = 1 To Msf.Rows.Count - 1
                If Val(Msf.Item(I, 15) & "") = 1 Then
                    For J = 0 To Msf.Cols.Count - 1
                        Msf.SetCellStyle(I, J, styFont)
                    Next
                    Msf.Item(I, 5) = Msf.Item(I, 4) & ""
                    Msf.Item(I, 6) = Msf.Item(I, 4) & ""
                    Msf.Item(I, 7) = Msf.Item(I, 4) & ""
                    Msf.Item(I, 8) = Msf.Item(I, 4) & ""
                    Msf.Item(I, 9) = Msf.Item(I, 4) & ""
                    Msf.Item(I, 10) = Msf.Item(I, 4) & ""
                    Msf.Item(I, 11) = Msf.Item(I, 4) & ""
                    Msf.Item(I, 12) = Msf.Item(I, 4) & ""
                    Msf.Item(I, 13) = Msf.Item(I, 4) & ""
                    Msf.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    Msf.Rows(I).AllowMerging = True
                End If
            Next
        End If
        '---------------------------------------------------------
    End Sub

End Class
