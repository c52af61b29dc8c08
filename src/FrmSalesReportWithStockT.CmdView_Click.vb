' Builds a sales summary in the MsfReport grid from the form's filter controls, with optional
' stock figures and an optional commission view. The filters become SQL conditions for a UNION ALL
' of sales and stone rows taken from the current transaction database, an optional estimate
' database and, for some company codes, PYTranDB. A SELECT INTO writes these rows to a work table
' named SKSALESREP plus Node_ID. Range codes and stock rows are then added, and a grouped query
' loads the grid, whose rows are coloured by marker columns.
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class FrmSalesReportWithStockT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs as one straight pass: validation and filter building, then the work-table steps on
    ''' TranCon in a fixed order, then filling the grid. Every early Exit Sub leaves the grid as it
    ''' was. Work tables built before the exit stay in place, and the next click clears them again
    ''' before using them.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim I As Integer
        ' Stays False unless the user answers Yes to the commission prompt. It then adds the PU
        ' union to the sales query, replaces FnYear with the commission query, and skips the
        ' normal grid fill at the end.
        Dim CommPrint As Boolean = False
        ' Empties SKTAGCHPLUSS1 for this Node_ID first, so the stock insert further down cannot
        ' pick up rows from an earlier click. Putting Node_ID in the table name keeps runs with
        ' different Node_ID values on separate tables.
        SKCLEAR("SKTAGCHPLUSS1" & Trim(Node_ID), TranCon)
        ' Stocks runs under the same DtpStock condition that later guards the insert from
        ' SKTAGCHPLUSS1 into the work table.
        If DtpStock.Checked = True Then
            Call Stocks()
        End If
        ' Branch break-up mode passes control to SalesRepBranchBreakUp and returns. This happens
        ' before the SAVINGSCODE check and before any filter below is built, so none of them
        ' affect that path.
        If ChkBranch.Checked = True Then
            Call SalesRepBranchBreakUp()
            Exit Sub
        End If
        ' SAVINGSCODE is read as ParamLong and must convert to a non-zero number. Val returns 0
        ' for blank or non-numeric text, and that stops the report. The value is kept in savCode
        ' and is used only in the billing part of the commission query, as its CusCode list.
        StrStr = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        If Val(StrStr) = 0 Then
            MsgBox("Please Set SAVINGSCODE in ParamControl")
            Exit Sub
        Else
            savCode = Val(StrStr)
        End If

        ' Outside head office at least one branch must be ticked. At head office an empty
        ' selection is accepted and reaches the fixed branch literal that is set after the branch
        ' loop.
        If HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If

        ' Cond collects the dealer, metal, product and sub-product conditions. Each piece starts
        ' with " and ", so the whole string can be appended after the WHERE clause of any SALES or
        ' SALESSTONE select below.
        Dim Cond As String
        Dim Dealer As String
        Cond = ""
        Dealer = ""
        ' In each checked list, item 0 acts as an all entry. For dealers, all plus a category
        ' limits t.maker to non-deleted customers of that category. Single quotes in the category
        ' are doubled so the text stays a valid SQL literal. All without a category adds no dealer
        ' condition.
        If LstDealer.Items(0).Checked = True Then
            If Trim(CboCategory.Text) <> "" Then
                Dealer = " and isnull(t.maker,0) in(Select CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and isnull(Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "') "
            End If
        Else
            ' When all is not ticked, the ticked items are read from index 1 up. Each item's text
            ' carries its code after a backtick. For "ABC`12", InStr returns 4, Mid from 5 gives
            ' "12" and Val gives 12. If there is no backtick, InStr returns 0, Mid starts at 1 and
            ' Val reads any leading number, or 0.
            For I = 1 To LstDealer.Items.Count - 1
                If LstDealer.Items(I).Checked = True Then
                    If Trim(Dealer) <> "" Then Dealer = Dealer & ","
                    Dealer = Dealer & Val(Mid(LstDealer.Items(I).Text, InStr(Trim(LstDealer.Items(I).Text), "`") + 1))
                End If
            Next I
            ' Leaving all unticked without picking any dealer is rejected here. Otherwise the
            ' query would get an empty in() list, which SQL Server does not accept.
            If Trim(Dealer) = "" Then
                MsgBox("Please Select Any Dealer")
                Exit Sub
            Else
                Dealer = " and isnull(t.maker,0) in(" & Trim(Dealer) & ") "
            End If
        End If
        Cond = Cond & Dealer

        Dim Metal As String
        Metal = ""
        ' Metal codes are wrapped in quotes, unlike the numeric dealer and product codes, so
        ' t.Metal is compared as text. When item 0 is ticked, no metal condition is added.
        If LstMetal.Items(0).Checked = True Then
        Else
            For I = 1 To LstMetal.Items.Count - 1
                If LstMetal.Items(I).Checked = True Then
                    If Trim(Metal) <> "" Then Metal = Metal & ","
                    Metal = Metal & "'" & Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)) & "'"
                End If
            Next I
            If Trim(Metal) = "" Then
                MsgBox("Please Select Any Metal")
                Exit Sub
            Else
                Metal = " and t.Metal in(" & Trim(Metal) & ") "
            End If
        End If
        Cond = Cond & Metal

        Dim ProName As String
        ProName = ""
        ' Products filter indirectly. t.subCode must be one of the SubProduct codes whose Procode
        ' is among the chosen product codes.
        If LstProName.Items(0).Checked = True Then
        Else
            For I = 1 To LstProName.Items.Count - 1
                If LstProName.Items(I).Checked = True Then
                    If Trim(ProName) <> "" Then ProName = ProName & ","
                    ProName = ProName & Val(Trim(Mid(LstProName.Items(I).Text, InStr(Trim(LstProName.Items(I).Text), "`") + 1)))
                End If
            Next I
            If Trim(ProName) = "" Then
                MsgBox("Please Select Any Product")
                Exit Sub
            Else
                ProName = " and isnull(t.subCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(" & Trim(ProName) & ")) "
            End If
        End If
        Cond = Cond & ProName

        Dim SProName As String
        SProName = ""
        ' Sub-products are matched directly on t.subCode. If both the product and the sub-product
        ' filters are set, a row must pass both, so the result is their intersection.
        If LstSubProName.Items(0).Checked = True Then
        Else
            For I = 1 To LstSubProName.Items.Count - 1
                If LstSubProName.Items(I).Checked = True Then
                    If Trim(SProName) <> "" Then SProName = SProName & ","
                    SProName = SProName & Val(Trim(Mid(LstSubProName.Items(I).Text, InStr(Trim(LstSubProName.Items(I).Text), "`") + 1)))
                End If
            Next I
            If Trim(SProName) = "" Then
                MsgBox("Please Select Any SubProduct")
                Exit Sub
            Else
                SProName = " and isnull(t.subCode,0) in(" & Trim(SProName) & ") "
            End If
        End If
        Cond = Cond & SProName

        Dim RepCom As Boolean
        ' RepCom is True when compcode, trimmed and upper-cased, is one of nine listed codes. The
        ' same nine-code test is written out again for the commission union, the grouping, the
        ' date rows, the commission grid and the column layout. Any change to the list has to be
        ' repeated in every one of those places.
        RepCom = UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE"
        If RepCom = True Then
            ' Only these codes are asked the commission question. Answering Yes sets CommPrint.
            If MsgBox("Do You Want Commission Report", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "M.Arun") = MsgBoxResult.Yes Then
                CommPrint = True
            End If
        End If


        ' Cond1 qualifies branch with the SALES alias T and is used by the sales and stone
        ' selects. Cond2 uses an unqualified branch column and is used by the savings tables in
        ' the commission query. Both come from the same ticked branch codes.
        Dim Cond1, Cond2 As String
        Cond1 = ""
        Cond2 = ""
        For I = 0 To CboBranch.Items.Count - 1
            If CboBranch.Items(I).Checked = True Then
                ' Branch items whose code parses to 0 or less are skipped. The first accepted code
                ' opens the in( list, later codes are appended after commas, and the closing
                ' parenthesis is added after the loop. Ticked codes 3 and 7 give " and T.branch
                ' in(3,7) ".
                If Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1))) > 0 Then
                    If Trim(Cond1) = "" Then
                        Cond1 = " and T.branch in(" & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1))) & ""
                        Cond2 = " and branch in(" & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1))) & ""
                    Else
                        Cond1 = Cond1 & "," & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1)))
                        Cond2 = Cond2 & "," & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1)))
                    End If
                End If
            End If
        Next I
        ' No positive branch code was collected. This happens at head office with nothing ticked,
        ' or when every ticked item parses to 0 or less. A single fixed branch literal then takes
        ' the place of the list, so every select still carries a branch condition of the same
        ' shape.
        If Trim(Cond1) = "" Then
            Cond1 = " and T.Branch=99999999999999 "
            Cond2 = " and Branch=99999999999999 "
        Else
            Cond1 = Cond1 & ") "
            Cond2 = Cond2 & ") "
        End If
        'Part - 1
        Dim Estimate As String
        Estimate = ""
        Estimate = ""
        ' Estimate becomes a database prefix only when both ESTIMATESERVER and ESTIMATECODE are
        ' non-blank. The prefix is the server, a dot, the code, the last four characters of
        ' TRANDB, and then ".Dbo.". For a TRANDB of "ABCD2324", Len is 8 and Mid from 5 gives
        ' "2324", so the code is followed by "2324.Dbo.".
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            Estimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(Estimate) <> "" Then
                Estimate = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & Estimate
                Estimate = Estimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If

        ' BillType here is only the upper bound of the loop below. With 0 the query text is built
        ' once for the connected database. With 1 a second pass reads the same tables through the
        ' Estimate prefix.
        Dim BillType As Integer
        ' FnYrDB(sno) holds the table prefix for each pass. It is empty for pass 0, so SALES and
        ' SALESSTONE resolve in the database TranCon is connected to. Pass 1 uses Estimate.
        Dim FnYrDB(100) As String
        Dim FnYear As String
        BillType = 0
        If Trim(Estimate) <> "" Then
            BillType = 1
        End If

        ' FnYear collects one long SELECT ... UNION ALL statement. Each pass after the first is
        ' joined to the previous text with " union all ".
        FnYear = ""
        For sno = 0 To BillType
            FnYrDB(sno) = ""
            If sno = 1 Then
                FnYrDB(sno) = Estimate
            End If
            If Trim(FnYear) <> "" Then
                FnYear = FnYear & " union all "
            End If

            ' In pass 0 the first select carries "into SKSALESREP" plus Node_ID, so running the
            ' whole union creates the work table from the union's columns. Rows with RecIss 'I'
            ' keep their sign and all others are negated, so an 'I' row of 10 g and another row of
            ' 3 g net to 7 g. Amount and Tax leave out the diamond and stone parts; the SALESSTONE
            ' selects add stone rows with their own Amount. StockQty and StockValue are cast to
            ' decimals, so the created table has typed columns for the later stock insert.
            FnYear = FnYear & "" & _
                    " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch," & _
                    "RecIssno,YearControl,RefNo,EntryPoint,Metal," & _
                    "(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId," & _
                    "(case when reciss='I' then Pieces else -Pieces end)  Pieces,(case when reciss='I' then Weight else -Weight end) Weight,(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc," & _
                    "(case when RecIss='I' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='I' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='I' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity," & _
                    "(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others," & _
                    "(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,cast(0 as decimal(15,3)) StockQty,cast(0 as decimal(15,2)) StockValue " & _
                    IIf(sno = 0, " into  SKSALESREP" & Trim(Node_ID) & " ", "") & " from " & FnYrDB(sno) & "SALES T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' Only bill types SA, SR, OD and CR enter the sales rows. The commission union further
            ' down uses PU instead.
            FnYear = FnYear & " and BillType in('SA','SR','OD','CR') "
            FnYear = FnYear & Cond

            ' A combo filter applies only when its text is neither blank nor ALL and the code
            ' after the backtick parses above 0. An entry without a usable code adds nothing.
            ' These checks are repeated for every select of the union, because each select in a
            ' UNION ALL has its own WHERE clause.
            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                If Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                If Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If

            ' The division and department filters go through SubProduct. t.SubCode must be a
            ' sub-product with that DivisionCode or PDepartmentCode.
            If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
                End If
            End If
            If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                End If
            End If
            If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If
            ' The branch list is appended to each select separately, since no condition in one
            ' branch of the union carries over to another.
            FnYear = FnYear & Cond1

            ' With commission printing on, the nine listed codes also take PU bills of one fixed
            ' sub-product code from the same pass's SALES table. The sign test is reversed here:
            ' 'R' rows stay positive and every other row is negated. The stock columns get the
            ' same decimal casts as the first select.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                If CommPrint = True Then
                    FnYear = FnYear & "" & _
                           " union all" & _
                           " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch," & _
                           "RecIssno,YearControl,RefNo,EntryPoint,Metal," & _
                           "(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId," & _
                           "(case when reciss='R' then Pieces else -Pieces end)  Pieces,(case when reciss='R' then Weight else -Weight end) Weight,(case when reciss='R' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc," & _
                           "(case when RecIss='R' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='R' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='R' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity," & _
                           "(case when RecIss='R' then Wastage else -Wastage end) Wastage,(case when RecIss='R' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='R' then HM else -HM end) HM,(case when RecIss='R' then Others else -Others end) Others," & _
                           "(case when RecIss='R' then WasFix else -WasFix end) WasFix,(case when RecIss='R' then WasGm else -WasGm end) WasGm,(case when RecIss='R' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='R' then WasPer else -WasPer end) WasPer,(case when RecIss='R' then McFix else -McFix end) McFix,(case when RecIss='R' then McGm else -McGm end) McGm,(case when RecIss='R' then McPcs else -McPcs end) McPcs,(case when RecIss='R' then McPer else -McPer end) McPer,(case when RecIss='R' then HmFix else -HMFix end) HMFix,(case when RecIss='R' then HMGm else -HMGm end) HMGm,(case when RecIss='R' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='R' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,cast(0 as decimal(15,3)) StockQty,cast(0 as decimal(15,2)) StockValue from " & _
                           FnYrDB(sno) & "SALES T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
                    FnYear = FnYear & " and BillType in('PU') and subcode=267 "
                    ' Cond and the combo filters are the same as for the sales select. Only the
                    ' bill type and the subcode literal differ.
                    FnYear = FnYear & Cond

                    If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                            FnYear = FnYear & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                        End If
                    End If

                    If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) > 0 Then
                            FnYear = FnYear & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) & ""
                        End If
                    End If

                    If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) > 0 Then
                            FnYear = FnYear & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) & ""
                        End If
                    End If

                    If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) > 0 Then
                            FnYear = FnYear & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) & ""
                        End If
                    End If

                    If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                            FnYear = FnYear & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                        End If
                    End If

                    If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                            FnYear = FnYear & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
                        End If
                    End If
                    If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                            FnYear = FnYear & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                        End If
                    End If
                    If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                            FnYear = FnYear & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ""
                        End If
                    End If
                    If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                            FnYear = FnYear & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                        End If
                    End If
                    FnYear = FnYear & Cond1
                End If
            End If

            ' For four other codes, and only when PYTranDB is non-blank, rows from PYTranDB's
            ' SALES table are added with the same columns and filters. The Null stock columns fit
            ' the decimal types set by the casts in the first select. This block sits inside the
            ' pass loop, so it is appended once per pass.
            If (UCase(Trim(compcode)) = "SRR61" Or UCase(Trim(compcode)) = "SRR62" Or UCase(Trim(compcode)) = "SRR63" Or UCase(Trim(compcode)) = "SRRA5") And Trim(PYTranDB) <> "" Then
                FnYear = FnYear & "" & _
                       " union all select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch," & _
                       "RecIssno,YearControl,RefNo,EntryPoint,Metal," & _
                       "(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId," & _
                       "(case when reciss='I' then Pieces else -Pieces end)  Pieces,(case when reciss='I' then Weight else -Weight end) Weight,(case when reciss='I' then NetWeight else -NetWeight end) NetWeight,Rate,' ' StoneCalc," & _
                       "(case when RecIss='I' then isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) else (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))*-1 end) Amount,(case when RecIss='I' then isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) else (isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) *-1 end) Tax,(case when reciss='I' then (isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) else ((isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)))*-1 end)  Total,BillType,RecIss,Purity," & _
                       "(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others," & _
                       "(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & _
                       PYTranDB & ".Dbo.SALES T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
                FnYear = FnYear & " and BillType in('SA','SR','OD','CR') "
                FnYear = FnYear & Cond
                If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                    End If
                End If

                If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) & ""
                    End If
                End If

                If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) & ""
                    End If
                End If

                If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) & ""
                    End If
                End If

                If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If

                If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
                    End If
                End If
                If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                    End If
                End If
                If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ""
                    End If
                End If
                If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                    End If
                End If
                FnYear = FnYear & Cond1
            End If

            'Part - 2
            FnYear = FnYear & "" & _
                    " union all Select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch," & _
                    "RecIssno,YearControl,RefNo,EntryPoint,Metal," & _
                    "(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,TagId," & _
                    "(case when RecIss='I' then Pieces else -Pieces end) Pieces,(case when RecIss='I' then GrsWeight else -GrsWeight end)  Weight,(case when RecIss='I' then GrsWeight else -GrsWeight end)  NetWeight,Rate,StoneCalc," & _
                    "(case when RecIss='I' then Amount else -Amount end) Amount,(case when RecIss='I' then Tax else -Tax end) Tax,(case when RecIss='I' then Total else -Total end) Total,BillType,RecIss,Purity," & _
                    "(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others," & _
                    "(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & _
                     FnYrDB(sno) & "SALESSTONE T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            ' The SALESSTONE select just above takes ItemName from stoneSubCode and fills both
            ' Weight and NetWeight from GrsWeight. It keeps Amount, Tax and Total as stored and
            ' only signs them by RecIss. It uses the same four bill types as the sales rows.
            FnYear = FnYear & " and BillType in('SA','SR','OD','CR') "
            FnYear = FnYear & Cond


            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    ' Stone rows match size and tag type on their own stSizeCode and stTagType
                    ' columns. Design, style and colour use the same column names as SALES. No
                    ' counter filter is applied to stone rows.
                    FnYear = FnYear & " and isnull(t.stSizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                If Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                If Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.stTagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                    ' The division and department tests here use t.SubCode, not the stoneSubCode
                    ' that supplies ItemName.
                    FnYear = FnYear & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
                End If
            End If
            If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                End If
            End If
            If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                    FnYear = FnYear & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ""
                End If
            End If
            ' The branch list ends the stone select's conditions in the same way as for the sales
            ' select.
            FnYear = FnYear & Cond1

            ' The same four codes with a non-blank PYTranDB also get stone rows from PYTranDB's
            ' SALESSTONE. The columns and filters match the local stone select.
            If (UCase(Trim(compcode)) = "SRR61" Or UCase(Trim(compcode)) = "SRR62" Or UCase(Trim(compcode)) = "SRR63" Or UCase(Trim(compcode)) = "SRRA5") And Trim(PYTranDB) <> "" Then
                FnYear = FnYear & "" & _
                    " union all Select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,T.SalesMan,T.SubCode,0 Sno,T.TCusCode,(SELECT TOP 1 CUSNAME FROM " & MAINDB & ".DBO.CUSTOMER WHERE CUSCODE=T.TCUSCODE) PARTYNAME,RDate,TaxPer,(case when RecIss='I' then Discount else -Discount end) Discount,Branch," & _
                    "RecIssno,YearControl,RefNo,EntryPoint,Metal," & _
                    "(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.stoneSubCode) ItemName,TagId," & _
                    "(case when RecIss='I' then Pieces else -Pieces end) Pieces,(case when RecIss='I' then GrsWeight else -GrsWeight end)  Weight,(case when RecIss='I' then GrsWeight else -GrsWeight end)  NetWeight,Rate,StoneCalc," & _
                    "(case when RecIss='I' then Amount else -Amount end) Amount,(case when RecIss='I' then Tax else -Tax end) Tax,(case when RecIss='I' then Total else -Total end) Total,BillType,RecIss,Purity," & _
                    "(case when RecIss='I' then Wastage else -Wastage end) Wastage,(case when RecIss='I' then MakCharge else -MakCharge end) MakCharge,(case when RecIss='I' then HM else -HM end) HM,(case when RecIss='I' then Others else -Others end) Others," & _
                    "(case when RecIss='I' then WasFix else -WasFix end) WasFix,(case when RecIss='I' then WasGm else -WasGm end) WasGm,(case when RecIss='I' then WasPcs else -WasPcs end) WasPcs,(case when RecIss='I' then WasPer else -WasPer end) WasPer,(case when RecIss='I' then McFix else -McFix end) McFix,(case when RecIss='I' then McGm else -McGm end) McGm,(case when RecIss='I' then McPcs else -McPcs end) McPcs,(case when RecIss='I' then McPer else -McPer end) McPer,(case when RecIss='I' then HmFix else -HMFix end) HMFix,(case when RecIss='I' then HMGm else -HMGm end) HMGm,(case when RecIss='I' then HMPcs else -HMPcs end) HMPcs,(case when RecIss='I' then HMPer else -HMPer end) HMPer,GRate,SRate,OpenCloseSet,Null StockQty,Null StockValue from " & _
                     PYTranDB & ".Dbo.SALESSTONE T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
                FnYear = FnYear & " and BillType in('SA','SR','OD','CR') "
                FnYear = FnYear & Cond

                If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.stSizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                    End If
                End If

                If Trim(CboDesign.Text) <> "" And Trim(CboDesign.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.DesignCode,0)=" & Val(Trim(Mid(CboDesign.Text, InStr(Trim(CboDesign.Text), "`") + 1))) & ""
                    End If
                End If

                If Trim(CboStyle.Text) <> "" And Trim(CboStyle.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.StyleCode,0)=" & Val(Trim(Mid(CboStyle.Text, InStr(Trim(CboStyle.Text), "`") + 1))) & ""
                    End If
                End If

                If Trim(CboColour.Text) <> "" And Trim(CboColour.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.ColourCode,0)=" & Val(Trim(Mid(CboColour.Text, InStr(Trim(CboColour.Text), "`") + 1))) & ""
                    End If
                End If

                If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.stTagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If

                If Trim(CboDivision.Text) <> "" And Trim(CboDivision.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where DivisionCode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
                    End If
                End If
                If Trim(CboDepartment.Text) <> "" And Trim(CboDepartment.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.SubCode,0) in(Select SubCode from " & MAINDB & ".dbo.SubProduct where PDepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
                    End If
                End If
                If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                        FnYear = FnYear & " and isnull(t.SalesMan,0)=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ""
                    End If
                End If
                FnYear = FnYear & Cond1

            End If

        Next sno

        'Part Create
        SKCLEAR("SKSALESREP" & Trim(Node_ID), TranCon)

        ' SELECT ... INTO needs the table SKSALESREP plus Node_ID not to exist yet, and the
        ' SKCLEAR call just before targets that table. SKCREATE runs the whole union on TranCon.
        ' When it returns False, the handler shows a message and ends, and every later SKCREATE
        ' step follows the same pattern.
        If SKCREATE(FnYear, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun")
            Exit Sub
        End If

        ' ProductGroupCode and Ranges are added after the table is created. They stay Null unless
        ' ChkRange fills them. The stock insert below supplies values for both, so its column
        ' count depends on this step.
        If SKCREATE("Alter table SKSALESREP" & Trim(Node_ID) & " Add ProductGroupCode int,Ranges int", TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun")
            Exit Sub
        End If

        If ChkRange.Checked = True Then
            ' Each row's product group is found from SubCode through SubProduct to Product, taking
            ' the first match at each step.
            FnYear = "Update SKSALESREP" & Trim(Node_ID) & " set ProductGroupCode=(Select Top 1 ProductGroupCode from " & MAINDB & ".dbo.Product with (nolock) " & _
                     "where ProCode=(Select Top 1 Procode from " & MAINDB & ".dbo.SubProduct with (nolock) " & _
                     "where SubCode=T.SubCode)) from SKSALESREP" & Trim(Node_ID) & " T "
            If SKCREATE(FnYear, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun")
                Exit Sub
            End If
            ' Ranges gets the lowest RangeCode of an active range, not named NONE, in the row's
            ' product group whose FromWeight to ToWeight bracket contains the row's Weight. A 12.5
            ' g row in a group with ranges 0–10 and 10–20 gets the code of the 10–20 range. Rows
            ' with no match keep Null.
            FnYear = "Update SKSALESREP" & Trim(Node_ID) & " set Ranges=(Select Top 1 RangeCode from " & MAINDB & ".dbo.RangeMaster with (nolock) " & _
                     "where isnull(Active,'')<>'N' and ProductGroupCode=A.ProductGroupCode and A.Weight between FromWeight and ToWeight and isnull(RangeName,'') not in('NONE') Order by RangeCode)" & _
                     " from SKSALESREP" & Trim(Node_ID) & " A with (nolock) "
            If SKCREATE(FnYear, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun")
                Exit Sub
            End If

            ' Rows still without a range, Null or 0, are tried again against active ranges of any
            ' product group, again taking the lowest matching RangeCode.
            FnYear = "Update SKSALESREP" & Trim(Node_ID) & " set Ranges=(Select Top 1 RangeCode from " & MAINDB & ".dbo.RangeMaster with (nolock) " & _
                     "where isnull(Active,'')<>'N' and A.Weight between FromWeight and ToWeight and isnull(RangeName,'') not in('NONE') Order by RangeCode)" & _
                     " from SKSALESREP" & Trim(Node_ID) & " A with (nolock) where isnull(Ranges,0)=0 "
            If SKCREATE(FnYear, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun")
                Exit Sub
            End If

        End If


        If DtpStock.Checked = True Then
            ' In nil-sales mode every sales row is first marked with Sno 999999. The marked rows
            ' still feed the "not in" sub-code test of the stock insert and are deleted
            ' afterwards.
            If ChkNilSales.Checked = True Then
                If SKCREATE("Update SKSALESREP" & Trim(Node_ID) & " Set sno=999999", TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun")
                    Exit Sub
                End If
            End If

            ' Stock rows come from SKTAGCHPLUSS1 rows with Sno 0 and get Sno 99999, which every
            ' sales aggregate in the summary excludes. They add only StockQty, from Pieces, and
            ' StockValue, from RateID. Metal, ItemName and Division are looked up from SubProduct
            ' so these rows can group with sales of the same item. The column order must match
            ' SKSALESREP, including the two columns added by the Alter.
            FnYear = "insert into SKSALESREP" & Trim(Node_ID) & " select Null SalMan,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(Select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) Division,Null SalesMan,T.SubCode,99999 Sno,Null TCusCode,Null PARTYNAME,Null RDate,Null TaxPer,Null Discount,Branch," & _
               "Null RecIssno,Null YearControl,Null RefNo,Null EntryPoint,(Select top 1 Metal from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) Metal," & _
               "(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId," & _
               "Null Pieces,Null Weight,Null NetWeight,Null RateID,' ' StoneCalc," & _
               "Null Amount,Null Tax,Null Total,Null BillType,Null RecIss,Null Purity," & _
               "Null Wastage,Null MakCharge,Null HM,Null Others," & _
               "Null WasFix,Null WasGm,Null WasPcs,Null WasPer,Null McFix,Null McGm,Null McPcs,Null McPer,Null HMFix,Null HMGm,Null HMPcs,Null HMPer,Null GRate,Null SRate,Null OpenCloseSet,Pieces StockQty,RateID StockValue" & _
               ",ProductGroupCode,Ranges from SKTAGCHPLUSS1" & Trim(Node_ID) & " T where isnull(Sno,0)= 0 "

            ' With ChkNilSales, stock is kept only for sub-codes that have no sales rows.
            ' Otherwise stock is limited to sub-codes that were sold, unless ChkWithNilSales asks
            ' for stock of every sub-code.
            If ChkNilSales.Checked = True Then
                FnYear = FnYear & " and isnull(SubCode,0) not in(select distinct subcode from SKSALESREP" & Trim(Node_ID) & ")"
            Else
                If ChkWithNilSales.Checked = False Then
                    FnYear = FnYear & " and isnull(SubCode,0) in(select distinct subcode from SKSALESREP" & Trim(Node_ID) & ")"
                End If
            End If

            If SKCREATE(FnYear, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun")
                Exit Sub
            End If

            ' Removes the marked sales rows, so a nil-sales report shows only stock rows.
            If ChkNilSales.Checked = True Then
                If SKCREATE("Delete from SKSALESREP" & Trim(Node_ID) & " Where sno=999999", TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun")
                    Exit Sub
                End If
            End If
        End If

        ' Without the salesman option, SalesMan and SalMan are set to Null on every row, so the
        ' grouping below merges all salesmen. These clearing steps run after the stock insert, so
        ' sales and stock rows end up with the same Null values and share groups.
        If ChkSalesMan.Checked = False Then
            If SKCREATE("Update SKSALESREP" & Trim(Node_ID) & " Set SalesMan=Null,SalMan=Null", TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun")
                Exit Sub
            End If
        End If
        ' Dates are cleared when no date rows are wanted, which also takes RDate out of the final
        ' sort.
        If ChkDate.Checked = False Then
            If SKCREATE("Update SKSALESREP" & Trim(Node_ID) & " Set RDate=Null ", TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun")
                Exit Sub
            End If
        End If
        ' Without the division option, Division is set to Null so division does not split the item
        ' groups.
        If ChkDivision.Checked = False Then
            If SKCREATE("Update SKSALESREP" & Trim(Node_ID) & " Set Division=Null", TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun")
                Exit Sub
            End If
        End If
        'Group By
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
            ' For the nine listed codes each item row shows ItemName followed by "(TAG)" when
            ' TagID is non-blank or "(HOME)" otherwise, and the grouping splits on that label.
            ' Their range columns are always Null, even with ChkRange ticked.
            FnYear = "Select Null Ranges,Null RangeName,Null RangeValue,1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,isnull(ItemName,'') + '(' + (case when isnull(TagID,'')<>'' then 'TAG' else 'HOME' end) +')'  Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
        Else
            If ChkRange.Checked = True Then
                ' With ranges, each row shows the range name followed by its FromWeight and
                ' ToWeight in parentheses, separated by " - ". RangeValue is fetched separately
                ' and is the last key in the final sort.
                FnYear = "Select isnull(S.Ranges,0) Ranges,(Select Top 1 cast(isnull(RangeName,'') as varchar(100))+ '(' + cast(isnull(FromWeight,0) as varchar(100)) + cast(' - ' as char(3)) +cast(isnull(ToWeight,0) as varchar(100)) +')' from " & MAINDB & ".dbo.RangeMaster with (nolock) where RangeCode=isnull(S.Ranges,0)) RangeName,(Select Top 1 RangeValue from " & MAINDB & ".Dbo.RangeMaster with (nolock) where RangeCode=isnull(S.Ranges,0)) RangeValue,"
            Else
                FnYear = "Select Null Ranges,Null RangeName,Null RangeValue,"
            End If
            ' Item rows carry the literal values Sno 1 and Rno 1. Inside the aggregates Sno still
            ' refers to the work table's column, so stock rows (99999) are left out of pieces,
            ' weights and amounts and appear only in StockQty and StockValue.
            FnYear = FnYear & "1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,ItemName Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Qty,"
        End If
        ' BeforDisc adds Discount, Amount and Tax on each row before summing. Discount 50, Amount
        ' 950 and Tax 28.5 give 1028.5. A row where any of the three is Null adds nothing to this
        ' sum.
        FnYear = FnYear & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount," & _
                         " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,1 Rno,SalesMan,SalMan,Division,0 Sno1,0 Rno1"
        FnYear = FnYear & ",SUM(StockQty) StockQty,Sum(StockValue) StockValue "
        ' The left join brings in MetalOrder from the Metal table. The COLLATE clause appended
        ' right after it belongs to the join's ON condition and makes the metal comparison case-
        ' and accent-insensitive.
        FnYear = FnYear & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
            FnYear = FnYear & " COLLATE Latin1_General_CI_AI group by metal,subcode,itemname,isnull(ItemName,'') + '(' + (case when isnull(TagID,'')<>'' then 'TAG' else 'HOME' end) +')',metalorder,StoneCalc,SalesMan,SalMan,Division"
        Else
            ' Subcode is part of the grouping, so two sub-codes with the same item name stay on
            ' separate rows. With ranges, each item is split further by range.
            FnYear = FnYear & " COLLATE Latin1_General_CI_AI group by metal,itemname,Subcode,metalorder,StoneCalc,SalesMan,SalMan,Division"
            If ChkRange.Checked = True Then FnYear = FnYear & ",isnull(S.Ranges,0) "
        End If
        ' Salesman header rows come one per salesman with Sno 0 and Rno 0. The final ORDER BY puts
        ' each header ahead of that salesman's item rows, and the grid later colours rows with Sno
        ' 0 green. Their stock columns are fixed at 0.
        If ChkSalesMan.Checked = True Then
            FnYear = FnYear & " union all "
            FnYear = FnYear & " Select Null Ranges,Null RangeName,Null RangeValue,0 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,SalMan Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            FnYear = FnYear & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount," & _
                                " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,SalesMan,SalMan,Null Division,0 Sno1,0 Rno1"
            FnYear = FnYear & ",0 StockQty,0 StockValue "
            FnYear = FnYear & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            FnYear = FnYear & " COLLATE Latin1_General_CI_AI group by SalesMan,SalMan"
        End If
        ' Division subtotals inside each salesman block. Rno1 0 keeps them within the block, and
        ' Sno 1 with Rno 0 makes the grid colour them yellow.
        If ChkDivision.Checked = True Then
            FnYear = FnYear & " union all "
            FnYear = FnYear & " Select Null Ranges,Null RangeName,Null RangeValue,1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,Division Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            FnYear = FnYear & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount," & _
                              " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,SalesMan,SalMan,Division,0 Sno1,0 Rno1"
            FnYear = FnYear & ",SUM(StockQty) StockQty,sum(StockValue) StockValue "
            FnYear = FnYear & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            FnYear = FnYear & " COLLATE Latin1_General_CI_AI group by Division,SalesMan,SalMan"
        End If
        ' Date rows repeat the item grouping per RDate with Sno1 1, which the grid colours grey.
        ' The date is converted with style 103, day/month/year. It lands in the Details column
        ' because a union takes its column names from the first select.
        If ChkDate.Checked = True Then
            FnYear = FnYear & " union all"
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                FnYear = FnYear & " Select Null Ranges,Null RangeName,Null RangeValue,1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],isnull(ItemName,'') + '(' + (case when isnull(TagID,'')<>'' then 'TAG' else 'HOME' end) +')' ItemName,convert(varchar,RDate,103) ItemName1,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            Else
                FnYear = FnYear & " Select Null Ranges,Null RangeName,Null RangeValue,1 Sno,Metal,MetalOrder,StoneCalc [P/C/G],ItemName,convert(varchar,RDate,103) ItemName1,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            End If
            FnYear = FnYear & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount," & _
                              " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,RDate,1 Rno,SalesMan,SalMan,Division,1 Sno1,0 Rno1"
            FnYear = FnYear & ",0 StockQty,0 StockValue "
            FnYear = FnYear & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                FnYear = FnYear & "  COLLATE Latin1_General_CI_AI  group by RDate,metal,itemname,isnull(ItemName,'') + '(' + (case when isnull(TagID,'')<>'' then 'TAG' else 'HOME' end) +')',metalorder,StoneCalc,SalesMan,SalMan,Division   "
            Else
                FnYear = FnYear & "  COLLATE Latin1_General_CI_AI  group by RDate,metal,itemname,metalorder,StoneCalc,SalesMan,SalMan,Division   "
            End If
        End If
        ' Division totals across all salesmen. Null salesman and Rno1 999 put them after every
        ' salesman block, and the grid colours them cyan.
        If ChkDivision.Checked = True Then
            FnYear = FnYear & " union all"
            FnYear = FnYear & " Select Null Ranges,Null RangeName,Null RangeValue,1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,Division Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
            FnYear = FnYear & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount," & _
                              " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,Null SalesMan,Null SalMan,Division,0 Sno1,999 Rno1"
            FnYear = FnYear & ",SUM(StockQty) StockQty,sum(StockValue) StockValue "
            FnYear = FnYear & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
            FnYear = FnYear & " COLLATE Latin1_General_CI_AI group by Division "
        End If

        ' The grand total row, labelled TOTAL, sums every sales row once. Rno1 9999 sorts it last
        ' and the grid colours it red.
        FnYear = FnYear & " union all "
        FnYear = FnYear & " Select Null Ranges,Null RangeName,Null RangeValue,1 Sno,Null Metal,Null MetalOrder,Null [P/C/G],Null ItemName,'TOTAL' Details,CAST(sum(case when isnull(Sno,0) not in(99999) then Pieces end) AS DECIMAL(15,2)) AS Pieces,"
        FnYear = FnYear & " sum(case when isnull(Sno,0) not in(99999) then Weight end) Weight,sum(case when isnull(Sno,0) not in(99999) then NetWeight end) NetWeight,Sum(case when isnull(Sno,0) not in(99999) then Discount+Amount+Tax end) BeforDisc,Sum(case when isnull(Sno,0) not in(99999) then Discount end) Discount,sum(case when isnull(Sno,0) not in(99999) then Amount end) Amount," & _
                          " sum(case when isnull(Sno,0) not in(99999) then Tax end) Tax,sum(case when isnull(Sno,0) not in(99999) then Total end) Total,Null RecIssNo,Null RefNo,Null YearControl,Null EntryPoint,Null RDate,0 Rno,Null SalesMan,Null SalMan,Null Division,0 Sno1,9999 Rno1"
        FnYear = FnYear & ",sum(StockQty) StockQty,sum(stockvalue) StockValue "
        FnYear = FnYear & " From SKSALESREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal "
        FnYear = FnYear & " COLLATE Latin1_General_CI_AI  "


        ' ORDER BY uses the names from the union's first select. Rno1 puts detail rows (0) first,
        ' then division totals (999), then the total (9999). Inside the details, rows sort by
        ' salesman, the Sno 0 header before Sno 1 rows, and then by division, Rno, item, date and
        ' range.
        FnYear = FnYear & " Order by Rno1,SalMan,SalesMan,Sno,Division,Rno,ItemName,RDate,RangeValue "

        Dim DtTemp As SqlDataReader
        DtTemp = Nothing
        With MsfReport
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                If CommPrint = True Then
                    Dim MetCode As String
                    MetCode = ""
                    ' MetCode names the database that holds SavMaster and SavTran. For some codes
                    ' it is a fixed prefix followed by two two-character slices of TRANDB, read
                    ' with Val so leading zeros drop. With TRANDB "ABCDE2324", Mid(6,2) is "23"
                    ' and Mid(8,2) is "24", giving "SRR112324", and a slice "05" would give 5. The
                    ' other codes use TRANDB as it is.
                    If UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Then
                        MetCode = "SRR11" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2))
                    Else
                        If UCase(Trim(compcode)) = "SRRV0" Then
                            MetCode = TRANDB
                        Else
                            If UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "EEEEE" Then
                                MetCode = "SRRA1" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2))
                            Else
                                MetCode = TRANDB
                            End If
                        End If
                    End If
                    ' Clears SKSalComRep for this Node_ID, because the first select below creates
                    ' it with INTO.
                    SKCLEAR("SKSalComRep" & Trim(Node_ID), TranCon)
                    ' 'I' rows are summed per salesman and metal and split into tagged rows (TagID
                    ' non-blank) and home rows. Commission is the weight times a metal factor, and
                    ' the cast to int cuts off the fraction. A tagged G weight of 10.5 times 3 is
                    ' 31.5, stored as 31. Home G uses 1, and S uses 0.25 for both tagged and home.
                    ' Other metals get 0.
                    StrStr = "Select SalMan,SalesMan,Metal,sum(case when isnull(TagID,'')<>'' then Pieces else 0 end) TagPcs,sum(case when isnull(TagID,'')<>'' then Weight else 0 end) TagWt,cast(sum(case when isnull(TagID,'')<>'' then Weight else 0 end)* (case when Metal='G' then 3 when Metal='S' then 0.25 else 0 end) as int) TCommAmt,sum(case when isnull(TagID,'')<>'' then 0 else Pieces end) HomePcs,sum(case when isnull(TagID,'')<>'' then 0 else Weight end) HomeWt,cast(sum(case when isnull(TagID,'')<>'' then 0 else Weight end) * (case when Metal='G' then 1 when Metal='S' then 0.25 else 0 end) as int) HCommAmt,cast((isnull(sum(case when isnull(TagID,'')<>'' then Weight else 0 end)* (case when Metal='G' then 3 when Metal='S' then 0.25 else 0 end),0)+isnull(sum(case when isnull(TagID,'')<>'' then 0 else Weight end) * (case when Metal='G' then 1 when Metal='S' then 0.25 else 0 end),0) )as int) CommAmt into SKSalComRep" & Trim(Node_ID) & " from SKSALESREP" & Trim(Node_ID) & " where RecIss='I' group by SalMan,SalesMan,Metal"
                    ' The 'R' rows form a second set whose metal has an O in front, with a factor
                    ' of 2 for both G and S. CommAmt casts the sum of the tagged and home parts,
                    ' so it can differ from TCommAmt plus HCommAmt. Parts of 1.5 and 1.5 give
                    ' CommAmt 3 but 1 plus 1.
                    StrStr = StrStr & " union all Select SalMan,SalesMan,'O' + isnull(Metal,'') Metal,sum(case when isnull(TagID,'')<>'' then Pieces else 0 end) TagPcs,sum(case when isnull(TagID,'')<>'' then Weight else 0 end) TagWt,cast(sum(case when isnull(TagID,'')<>'' then Weight else 0 end)* (case when Metal='G' then 2 when Metal='S' then 2 else 0 end) as int) TCommAmt,sum(case when isnull(TagID,'')<>'' then 0 else Pieces end) HomePcs,sum(case when isnull(TagID,'')<>'' then 0 else Weight end) HomeWt,cast(sum(case when isnull(TagID,'')<>'' then 0 else Weight end) * (case when Metal='G' then 2 when Metal='S' then 2 else 0 end) as int) HCommAmt,cast((isnull(sum(case when isnull(TagID,'')<>'' then Weight else 0 end)* (case when Metal='G' then 2 when Metal='S' then 2 else 0 end),0)+isnull(sum(case when isnull(TagID,'')<>'' then 0 else Weight end) * (case when Metal='G' then 2 when Metal='S' then 2 else 0 end),0) )as int) CommAmt from SKSALESREP" & Trim(Node_ID) & " where RecIss='R' group by SalMan,SalesMan,Metal"
                    'Saving tag
                    StrStr = StrStr & " union all Select "
                    ' With the salesman option, the savings rows are grouped by AgentCode and
                    ' named from AgentMaster, and SalesMan is an operator linked through the
                    ' agent's customer. Without it the whole period becomes one row with Null
                    ' salesman.
                    If ChkSalesMan.Checked = True Then
                        StrStr = StrStr & " (select Top 1 AgentName COLLATE Latin1_General_CI_AI from " & MAINDB & ".Dbo.AgentMaster where AgentCode=D.Agentcode) SalMan,(Select top 1 Oper_Code from " & MAINDB & ".Dbo.Operator where CusCode=(Select Top 1 CusCode from " & MAINDB & ".Dbo.Customer where AgentCode=D.AgentCode)) SalesMan,"
                    Else
                        StrStr = StrStr & " Null SalMan,Null SalesMan,"
                    End If
                    ' SavMaster rows in MetCode's database with JDate in the period, limited by
                    ' branch through Cond2, become metal 'CH'. TagPcs counts the rows and TagWt
                    ' holds the summed Amount. Both commission columns are 5 percent of that sum,
                    ' so 20000 gives 1000.
                    StrStr = StrStr & "'CH' Metal,count(*) TagPcs,sum(Amount) TagWt,(isnull(sum(Amount),0)*5)/100 TCommAmt,Null HomePcs,Null HomeWt,Null HCommAmt,(isnull(sum(Amount),0)*5)/100 CommAmt from " & MetCode & ".Dbo.SavMaster D  where isnull(de,'') <>'Y' and JDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & Cond2
                    If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                            ' The chosen salesman's operator code leads to its customer, then to
                            ' that customer's AgentCode, and only rows of that agent are kept.
                            StrStr = StrStr & " and isnull(D.AgentCode,0)<>0 and isnull(D.AgentCode,0)=(Select top 1 AgentCode from " & MAINDB & ".Dbo.Customer where Cuscode=(select top 1 CusCode from " & MAINDB & ".Dbo.Operator where Oper_Code=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ")) "
                        End If
                    End If
                    If ChkSalesMan.Checked = True Then
                        StrStr = StrStr & " group by agentcode "
                    End If
                    'Billing Tag
                    StrStr = StrStr & " union all Select "
                    If ChkSalesMan.Checked = True Then
                        StrStr = StrStr & " (select Top 1 AgentName COLLATE Latin1_General_CI_AI from " & MAINDB & ".Dbo.AgentMaster where AgentCode=D.Agentcode) SalMan,(Select top 1 Oper_Code from " & MAINDB & ".Dbo.Operator where CusCode=(Select Top 1 CusCode from " & MAINDB & ".Dbo.Customer where AgentCode=D.AgentCode)) SalesMan,"
                    Else
                        StrStr = StrStr & " Null SalMan,Null SalesMan,"
                    End If
                    ' SavTran rows with RecDate in the period, an agent, No_Ins above 1 and
                    ' CusCode in savCode form a second 'CH' set. They pay 1 percent, so an Amount
                    ' sum of 20000 gives 200.
                    StrStr = StrStr & "'CH' Metal,count(*) TagPcs,sum(Amount) TagWt,(isnull(sum(Amount),0)*1)/100 TCommAmt,Null HomePcs,Null HomeWt,Null HCommAmt,(isnull(sum(Amount),0)*1)/100 CommAmt from " & MetCode & ".Dbo.SavTran D  where isnull(de,'') <>'Y' and RecDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Agentcode,0)>0 and isnull(No_Ins,0)>1 and isnull(CusCode,0) in(" & savCode & ") " & Cond2
                    If Trim(CboSalesMan.Text) <> "" And Trim(CboSalesMan.Text) <> "ALL" Then
                        If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                            StrStr = StrStr & " and isnull(D.AgentCode,0)<>0 and isnull(D.AgentCode,0)=(Select top 1 AgentCode from " & MAINDB & ".Dbo.Customer where Cuscode=(select top 1 CusCode from " & MAINDB & ".Dbo.Operator where Oper_Code=" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ")) "
                        End If
                    End If
                    If ChkSalesMan.Checked = True Then
                        StrStr = StrStr & " group by agentcode "
                    End If
                    ' Creates SKSalComRep from the four-part union. If this fails, the handler
                    ' ends before the grid is touched.
                    If SKCREATE(StrStr, TranCon) = False Then
                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Arun")
                        Exit Sub
                    End If
                    ' Two layouts read the same table. Yes sorts by metal, and each metal's
                    ' salesman rows (Sno1 3) are followed by a TOTAL row for that metal (Sno1
                    ' 999). No sorts by salesman, and each salesman's metal rows are followed by a
                    ' subtotal (Sno1 4). Both end with a grand total whose Sno and Rno are 999.
                    If MsgBox("Metal Wise Ascending", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "M.Arun") = MsgBoxResult.Yes Then
                        FnYear = "select 4 Sno,0 Rno,SalMan,SalesMan,Metal,TagPcs,TagWt,TCommAmt,HomePCs,HomeWt,HCommAmt,CommAmt,3 Sno1 from SKSalComRep" & Trim(Node_ID)
                        FnYear = FnYear & " union all"
                        FnYear = FnYear & " select 1 Sno,0 Rno,'TOTAL' SalMan,Null SalesMan,Metal,sum(TagPcs) TagPcs,sum(TagWt) TagWt,sum(TCommAmt) TCommAmt,"
                        FnYear = FnYear & " sum(HomePCs) HomePCs,sum(HomeWt) HomeWt,sum(HCommAmt) HCommAmt,sum(CommAmt),999 Sno1 from SKSalComRep" & Trim(Node_ID) & " group  by Metal "
                        FnYear = FnYear & " union all"
                        FnYear = FnYear & " select 999 Sno,999 Rno,'TOTAL' SalMan,Null SalesMan,'' Metal,sum(TagPcs) TagPcs,sum(TagWt) TagWt,sum(TCommAmt) TCommAmt,"
                        FnYear = FnYear & " sum(HomePCs) HomePCs,sum(HomeWt) HomeWt,sum(HCommAmt) HCommAmt,sum(CommAmt),999 Sno1 from SKSalComRep" & Trim(Node_ID)
                        FnYear = FnYear & " Order by Rno,Metal,Sno1,SalMan,SalesMan"
                    Else
                        FnYear = "select 4 Sno,0 Rno,SalMan,SalesMan,Metal,TagPcs,TagWt,TCommAmt,HomePCs,HomeWt,HCommAmt,CommAmt,3 Sno1 from SKSalComRep" & Trim(Node_ID)
                        FnYear = FnYear & " union all"
                        FnYear = FnYear & " select 1 Sno,0 Rno,SalMan,SalesMan,'' Metal,sum(TagPcs) TagPcs,sum(TagWt) TagWt,sum(TCommAmt) TCommAmt,"
                        FnYear = FnYear & " sum(HomePCs) HomePCs,sum(HomeWt) HomeWt,sum(HCommAmt) HCommAmt,sum(CommAmt),4 Sno1 from SKSalComRep" & Trim(Node_ID)
                        FnYear = FnYear & " group by SalMan,SalesMan"
                        FnYear = FnYear & " union all"
                        FnYear = FnYear & " select 999 Sno,999 Rno,'TOTAL' SalMan,Null SalesMan,'' Metal,sum(TagPcs) TagPcs,sum(TagWt) TagWt,sum(TCommAmt) TCommAmt,"
                        FnYear = FnYear & " sum(HomePCs) HomePCs,sum(HomeWt) HomeWt,sum(HCommAmt) HCommAmt,sum(CommAmt),999 Sno1 from SKSalComRep" & Trim(Node_ID)
                        FnYear = FnYear & " Order by Rno,SalMan,SalesMan,Sno1,Metal"
                    End If
                    ' The commission result fills a 25-column grid. Only columns 1 to 9 stay
                    ' visible. Columns 19, 23 and 24 repeat Rno and Sno so the shared colouring
                    ' loop can read them: a row with Sno 1 and Rno 0 turns yellow, and a row with
                    ' Rno 999 turns cyan.
                    DtTemp = SKDATA(FnYear, TranCon)
                    .Clear()
                    ' Keeps just the header row before data rows are appended one per reader row.
                    .Rows.Count = 1
                    .Cols.Count = 25
                    .Row = .Rows.Count - 1
                    .Rows(.Row)(0) = "Sno"
                    .Rows(.Row)(1) = "SalesMan"
                    .Cols(1).Width = 275
                    .Rows(.Row)(2) = "Metal"
                    .Cols(2).Width = 45
                    .Rows(.Row)(3) = "TagQty"
                    .Cols(3).Width = 75
                    .Rows(.Row)(4) = "TagWeight"
                    .Cols(4).Width = 100
                    .Rows(.Row)(5) = "TagComm"
                    .Cols(5).Width = 100
                    .Rows(.Row)(6) = "HomeQty"
                    .Cols(6).Width = 75
                    .Rows(.Row)(7) = "HomeWeight"
                    .Cols(7).Width = 100
                    .Rows(.Row)(8) = "HomeComm"
                    .Cols(8).Width = 100
                    .Rows(.Row)(9) = "Commission"
                    .Cols(9).Width = 100

                    .Rows(.Row)(10) = "Rno"
                    .Rows(.Row)(11) = "SalesMan"
                    .Rows(.Row)(12) = "Sno1"
                    .Rows(.Row)(13) = "Rno1"
                    .Rows(.Row)(19) = "Rno"
                    .Rows(.Row)(20) = "SalesMan"
                    .Rows(.Row)(21) = "SalMan"
                    .Rows(.Row)(23) = "Sno"
                    .Rows(.Row)(24) = "Rno"
                    .Cols(0).Visible = False
                    For I = 10 To .Cols.Count - 1
                        .Cols(I).Visible = False
                    Next I
                    ' Counts are read with Val. Weights are shown with three decimals, tagged
                    ' commission with none, and home and total commission with two.
                    Do While DtTemp.Read
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Rows(.Row)(0) = Trim(DtTemp.Item("Sno") & "")
                        .Rows(.Row)(1) = Trim(DtTemp.Item("SalMan") & "")
                        .Rows(.Row)(2) = Trim(DtTemp.Item("Metal") & "")
                        .Rows(.Row)(3) = Val(DtTemp.Item("TagPcs") & "")
                        .Rows(.Row)(4) = Format(Val(DtTemp.Item("TagWt") & ""), "0.000")
                        .Rows(.Row)(5) = Format(Val(DtTemp.Item("TCommAmt") & ""), "0")
                        .Rows(.Row)(6) = Val(DtTemp.Item("HomePCs") & "")
                        .Rows(.Row)(7) = Format(Val(DtTemp.Item("HomeWt") & ""), "0.000")
                        .Rows(.Row)(8) = Format(Val(DtTemp.Item("HCommAmt") & ""), "0.00")
                        .Rows(.Row)(9) = Format(Val(DtTemp.Item("CommAmt") & ""), "0.00")

                        .Rows(.Row)(19) = Trim(DtTemp.Item("Rno") & "")
                        .Rows(.Row)(20) = Trim(DtTemp.Item("SalesMan") & "")
                        .Rows(.Row)(21) = Trim(DtTemp.Item("SalMan") & "")
                        .Rows(.Row)(23) = Trim(DtTemp.Item("Sno") & "")
                        .Rows(.Row)(24) = Trim(DtTemp.Item("Rno") & "")
                    Loop
                    DtTemp.Close()
                End If
            End If
        End With
        ' The summary grid is filled only when commission printing is off. In that case FnYear
        ' still holds the grouped summary query built above.
        If CommPrint = False Then
            DtTemp = SKDATA(FnYear, TranCon)
            With MsfReport
                .Clear()
                .Rows.Count = 1
                ' Grid columns follow the summary query's column order. Columns 19 to 24 stay
                ' hidden, but the colouring loop reads their markers.
                .Cols.Count = 30
                .Row = .Rows.Count - 1
                .Rows(.Row)(0) = "Sno"
                .Rows(.Row)(1) = "Metal"
                .Rows(.Row)(2) = "MetalOrder"
                .Rows(.Row)(3) = "P/C/G"
                .Rows(.Row)(4) = "ItemName"
                .Rows(.Row)(5) = "Details"
                .Rows(.Row)(6) = "Qty"
                .Rows(.Row)(7) = "Weight"
                .Rows(.Row)(8) = "NetWeight"
                .Rows(.Row)(9) = "BeforeDisc"
                .Rows(.Row)(10) = "Discount"
                .Rows(.Row)(11) = "Amount"
                .Rows(.Row)(12) = "Tax"
                ' For three codes the BeforeDisc, Discount, Amount and Tax columns are hidden.
                If (UCase(Trim(compcode)) = "SRR61" Or UCase(Trim(compcode)) = "SRR62" Or UCase(Trim(compcode)) = "SRR63") Then

                    .Cols(9).Visible = False
                    .Cols(10).Visible = False
                    .Cols(11).Visible = False
                    .Cols(12).Visible = False
                End If
                .Rows(.Row)(13) = "Total"
                .Rows(.Row)(14) = "RecIssNo"
                .Rows(.Row)(15) = "RefNo"
                .Rows(.Row)(16) = "YearControl"
                .Rows(.Row)(17) = "EntryPoint"
                .Rows(.Row)(18) = "RDate"
                .Rows(.Row)(19) = "Rno"
                .Rows(.Row)(20) = "SalesMan"
                .Rows(.Row)(21) = "SalMan"
                .Rows(.Row)(22) = "Division"
                .Rows(.Row)(23) = "Sno1"
                .Rows(.Row)(24) = "Rno1"
                .Rows(.Row)(25) = "StockQty"
                .Rows(.Row)(26) = "StockValue"
                ' Column 27 holds the range code and stays hidden. Column 28, headed Ranges, shows
                ' the range name and is visible only when ChkRange is ticked.
                .Rows(.Row)(27) = "RangeCode"
                .Cols(27).Visible = False
                .Rows(.Row)(28) = "Ranges"
                If ChkRange.Checked = True Then
                    .Cols(28).Visible = True
                Else
                    .Cols(28).Visible = False
                End If

                .Cols(0).Visible = False
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Visible = False
                ' Without stock, the weight columns are shown only for the nine listed codes, and
                ' StockQty is hidden. With stock, both weights are always shown and StockQty gets
                ' a width. StockValue, column 26, is hidden in neither case.
                If DtpStock.Checked = False Then
                    .Cols(5).Width = 300
                    .Cols(6).Width = 80
                    If UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then

                        .Cols(7).Visible = True
                        .Cols(8).Visible = True
                    Else
                        .Cols(7).Visible = False
                        .Cols(8).Visible = False
                    End If
                    .Cols(9).Width = 125
                    .Cols(10).Width = 100
                    .Cols(11).Width = 125
                    .Cols(12).Width = 100
                    .Cols(13).Width = 125
                    .Cols(14).Visible = False
                    .Cols(15).Visible = False
                    .Cols(16).Visible = False
                    .Cols(17).Visible = False
                    .Cols(18).Visible = False
                    .Cols(19).Visible = False
                    .Cols(20).Visible = False
                    .Cols(21).Visible = False
                    .Cols(22).Visible = False
                    .Cols(23).Visible = False
                    .Cols(24).Visible = False
                    .Cols(25).Visible = False
                Else
                    .Cols(5).Width = 270
                    .Cols(6).Width = 75
                    .Cols(7).Visible = True
                    .Cols(8).Visible = True
                    .Cols(9).Width = 100
                    .Cols(10).Width = 100
                    .Cols(11).Width = 125
                    .Cols(12).Width = 100
                    .Cols(13).Width = 115
                    .Cols(14).Visible = False
                    .Cols(15).Visible = False
                    .Cols(16).Visible = False
                    .Cols(17).Visible = False
                    .Cols(18).Visible = False
                    .Cols(19).Visible = False
                    .Cols(20).Visible = False
                    .Cols(21).Visible = False
                    .Cols(22).Visible = False
                    .Cols(23).Visible = False
                    .Cols(24).Visible = False
                    .Cols(25).Width = 95
                End If

                ' Each text cell appends "" to the reader value, which turns a database Null into
                ' an empty string before Trim. The stock and range code cells use Val, so a Null
                ' becomes 0.
                Do While DtTemp.Read
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Rows(.Row)(0) = Trim(DtTemp.Item("Sno") & "")
                    .Rows(.Row)(1) = Trim(DtTemp.Item("Metal") & "")
                    .Rows(.Row)(2) = Trim(DtTemp.Item("MetalOrder") & "")
                    .Rows(.Row)(3) = Trim(DtTemp.Item("P/C/G") & "")
                    .Rows(.Row)(4) = Trim(DtTemp.Item("ItemName") & "")
                    .Rows(.Row)(5) = Trim(DtTemp.Item("Details") & "")
                    .Rows(.Row)(6) = Trim(DtTemp.Item("Qty") & "")
                    .Rows(.Row)(7) = Trim(DtTemp.Item("Weight") & "")
                    .Rows(.Row)(8) = Trim(DtTemp.Item("NetWeight") & "")
                    .Rows(.Row)(9) = Trim(DtTemp.Item("BeforDisc") & "")
                    .Rows(.Row)(10) = Trim(DtTemp.Item("Discount") & "")
                    .Rows(.Row)(11) = Trim(DtTemp.Item("Amount") & "")
                    .Rows(.Row)(12) = Trim(DtTemp.Item("Tax") & "")
                    .Rows(.Row)(13) = Trim(DtTemp.Item("Total") & "")
                    .Rows(.Row)(14) = Trim(DtTemp.Item("RecIssNo") & "")
                    .Rows(.Row)(15) = Trim(DtTemp.Item("RefNo") & "")
                    .Rows(.Row)(16) = Trim(DtTemp.Item("YearControl") & "")
                    .Rows(.Row)(17) = Trim(DtTemp.Item("EntryPoint") & "")
                    .Rows(.Row)(18) = Trim(DtTemp.Item("RDate") & "")
                    .Rows(.Row)(19) = Trim(DtTemp.Item("Rno") & "")
                    .Rows(.Row)(20) = Trim(DtTemp.Item("SalesMan") & "")
                    .Rows(.Row)(21) = Trim(DtTemp.Item("SalMan") & "")
                    .Rows(.Row)(22) = Trim(DtTemp.Item("Division") & "")
                    .Rows(.Row)(23) = Trim(DtTemp.Item("Sno1") & "")
                    .Rows(.Row)(24) = Trim(DtTemp.Item("Rno1") & "")
                    .Rows(.Row)(25) = Val(DtTemp.Item("StockQty") & "")
                    .Rows(.Row)(26) = Val(DtTemp.Item("StockValue") & "")
                    .Rows(.Row)(27) = Val(DtTemp.Item("Ranges") & "")
                    .Rows(.Row)(28) = Trim(DtTemp.Item("RangeName") & "")
                Loop
                DtTemp.Close()
            End With
        End If
        With MsfReport
            .Focus()
            ' Column widths are sized to the loaded content after the explicit widths set above.
            .AutoSizeCols()

            Dim CsGreen, CsWhite, CsYellow, CsCyan, CsBlue, CsRose, CsGray, CsRed, CsOrange, CsSmallFont As C1.Win.C1FlexGrid.CellStyle
            CsGreen = Nothing
            CsWhite = Nothing
            CsYellow = Nothing
            CsCyan = Nothing
            CsBlue = Nothing
            CsRose = Nothing
            CsGray = Nothing
            CsRed = Nothing
            CsOrange = Nothing

            ' Each named style sets only a back colour. The loop below applies one of them to
            ' every cell of a row.
            CsYellow = .Styles.Add("Yellow")
            CsYellow.BackColor = Color.Yellow
            CsCyan = .Styles.Add("Cyan")
            CsCyan.BackColor = Color.Cyan
            CsWhite = .Styles.Add("White")
            CsWhite.BackColor = Color.White
            CsBlue = .Styles.Add("Blue")
            CsBlue.BackColor = Color.MediumPurple
            CsGreen = .Styles.Add("Green")
            CsGreen.BackColor = Color.LightGreen
            CsRose = .Styles.Add("Rose")
            CsRose.BackColor = Color.DeepPink
            CsGray = .Styles.Add("Gray")
            CsGray.BackColor = Color.LightGray
            CsOrange = .Styles.Add("Orange")
            CsOrange.BackColor = Color.Orange
            CsRed = .Styles.Add("Red")
            CsRed.BackColor = Color.LightPink

            Dim K As Integer
            K = 0
            ' The first matching test decides a row's colour. Sno 0 gives green, for salesman
            ' headers. Rno1 999 gives cyan, for division totals. Rno1 9999 gives red, for the
            ' grand total. Sno 1 with Rno 0 gives yellow, for division subtotals. Sno 1 with Sno1
            ' 1 gives grey, for date rows. Any other row is white.
            For J = 1 To .Rows.Count - 1
                If Val(.Item(J, 0)) = 0 Then
                    For K = 0 To .Cols.Count - 1
                        .SetCellStyle(J, K, CsGreen)
                    Next K
                Else
                    ' Column 24 holds Rno1 in the summary layout and Rno in the commission layout,
                    ' so the commission grand total (Rno 999) also turns cyan.
                    If Val(.Item(J, 24)) = 999 Then
                        For K = 0 To .Cols.Count - 1
                            .SetCellStyle(J, K, CsCyan)
                        Next K
                    Else
                        If Val(.Item(J, 24)) = 9999 Then
                            For K = 0 To .Cols.Count - 1
                                .SetCellStyle(J, K, CsRed)
                            Next K
                        Else
                            ' Column 19 holds Rno. Item rows have Rno 1, so only rows with Sno 1
                            ' and Rno 0 reach yellow.
                            If Val(.Item(J, 0)) = 1 And Val(.Item(J, 19)) = 0 Then
                                For K = 0 To .Cols.Count - 1
                                    .SetCellStyle(J, K, CsYellow)
                                Next K
                            Else
                                ' Column 23 holds Sno1, which is 1 only on the date rows of the
                                ' summary layout.
                                If Val(.Item(J, 0)) = 1 And Val(.Item(J, 23)) = 1 Then
                                    For K = 0 To .Cols.Count - 1
                                        .SetCellStyle(J, K, CsGray)
                                    Next K
                                Else

                                    For K = 0 To .Cols.Count - 1
                                        .SetCellStyle(J, K, CsWhite)
                                    Next K
                                End If
                            End If
                        End If
                    End If
                End If
            Next J
            CsSmallFont = Nothing
            CsSmallFont = .Styles.Add("SmallFont")
            CsSmallFont.Font = Label17.Font
            CsSmallFont.ForeColor = Color.Blue
            CsSmallFont.Format.ToString()
        End With
    End Sub


End Class
