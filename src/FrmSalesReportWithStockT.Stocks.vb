' Builds a stock-balance report as of the date in DtpStock. It turns the form's filter controls
' into SQL text and runs that text on conset.TranCon to fill two work tables. Stocks first turns
' the checked branches, dealers, metals, products and subproducts into conditions. It then writes
' one SELECT ... INTO over tagged items, untagged receipts and issues, and their stone ('T') and
' diamond ('D') lines. The same branches are repeated against the estimate database when one is
' configured. A second SELECT ... INTO summarises that table into detail, total and missing-tag
' rows told apart by Sno, and later UPDATE and ALTER statements patch the summary table, so the
' first table must exist before the summary runs and the added columns before the range updates.
Imports System.Data.SqlClient
Partial Public Class FrmSalesReportWithStockT
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' All results go only into the two work tables. The method returns early, after a message box,
    ''' when a narrowed dealer, metal, product or subproduct list has no checked entry, or when
    ''' adding the extra columns fails. Every coded item is parsed the same way: Val reads the text
    ''' after the first backtick, so "North`3" gives 3. Text without a backtick yields its own
    ''' leading number, or 0.
    ''' </summary>
    Private Sub Stocks()
        ' RcvBranCon holds the branch condition on alias T. It is appended to every union branch
        ' and to every part of the summary query, so it must always end as a complete SQL
        ' condition.
        Dim RcvBranCon As String = ""
        ' VB names are case-insensitive, so NStkcon here and Nstkcon below are one variable. It is
        ' 0 when the branch loop starts, so that loop scans from the first item; later it is
        ' reused as the pass counter over the stock databases.
        Dim NStkcon As Integer = 0
        Dim I As Integer

        ' StDeptRate gets the same branch list as RcvBranCon, but written against an unqualified
        ' Branch column instead of T.branch.
        Dim StDeptRate As String = ""
        For I = Nstkcon To CboBranch.Items.Count - 1
            If CboBranch.Items(I).Checked = True Then
                ' Only checked items whose parsed code is positive count, so an item whose code
                ' parses to 0 adds nothing. For example, checked items "North`3" and "South`7"
                ' give " and T.branch in(3,7) " once the list is closed below.
                If Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1))) > 0 Then
                    If Trim(RcvBranCon) = "" Then
                        ' The first accepted branch opens the IN list and later ones are appended
                        ' after a comma. The parenthesis stays open until the loop ends.
                        RcvBranCon = " and T.branch in(" & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1)))
                        StDeptRate = " and branch in(" & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1)))
                    Else
                        RcvBranCon = RcvBranCon & "," & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1)))
                        StDeptRate = StDeptRate & "," & Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1)))
                    End If
                End If
            End If
        Next
        ' With no accepted branch, the condition becomes an equality on a fixed branch value, so
        ' the text appended to each query is still a complete SQL condition. Otherwise the open IN
        ' list is closed here.
        If Trim(RcvBranCon) = "" Then
            RcvBranCon = " and T.Branch=99999999999999 "
            StDeptRate = " and Branch=99999999999999 "
        Else
            ' The closing parenthesis is followed by a space, so the next appended condition or
            ' group by joins on cleanly.
            RcvBranCon = RcvBranCon & ") "
            StDeptRate = StDeptRate & ") "
        End If

        ' Estimatedb becomes a three-part prefix (server.database.Dbo.) naming a second stock
        ' database. While it is empty, table names are left unqualified and resolve through
        ' conset.TranCon.
        Dim Estimatedb As String = ""
        Dim RateId As String = ""
        Dim SVCond As String = ""
        Dim StockCat As String = ""
        Dim PlusStone As Boolean = False
        Dim EstRateId As Boolean = False
        Dim FromDate As Date
        Dim ToDate As Date
        Dim SVCond1 As String
        Dim DealerCond, MetalCond As String
        ' FromDate is fixed, so every query covers all records from that date up to the stock
        ' date. ToDate is the DtpStock date, taken as dd/MMM/yyyy text and converted back to a
        ' Date. Both are formatted as dd/MMM/yyyy again inside every SQL string, so a month name
        ' rather than a month number reaches the server.
        FromDate = "31/Dec/2000"
        ToDate = Format(DtpStock.Value, "dd/MMM/yyyy")
        StockCat = ""
        Do While Trim(StockCat) <> ""
            If Trim(SVCond) <> "" Then SVCond = SVCond & ","
            If InStr(Trim(StockCat), ",") > 0 Then
                SVCond = SVCond & "'" & Mid(Trim(StockCat), 1, InStr(Trim(StockCat), ",") - 1) & "'"
                StockCat = Mid(Trim(StockCat), InStr(Trim(StockCat), ",") + 1)
            Else
                SVCond = SVCond & "'" & Trim(StockCat) & "'"
                StockCat = ""
            End If
        Loop
        ' RateId holds the rate column name spliced into every branch, where it is multiplied by
        ' Pieces. A row of 3 pieces at rate 500 contributes 1500, and a NULL rate or NULL pieces
        ' contributes 0.
        RateId = "RateID"
        Estimatedb = ""
        ' The estimate prefix needs both the ESTIMATESERVER and ESTIMATECODE parameters to be
        ' non-blank. If either is blank, Estimatedb stays empty and only one pass is made below.
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            Estimatedb = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(Estimatedb) <> "" Then
                Estimatedb = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & Estimatedb
                ' The last four characters of conset.TRANDB are appended to the estimate code. For
                ' example, server "SRV", code "EST" and TRANDB "TRAN0001" give "SRV.EST0001.Dbo.".
                Estimatedb = Estimatedb & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        ' SVCond1 collects the dealer, metal, product and subproduct conditions. DealerCond and
        ' MetalCond are scratch strings, emptied after each is appended so the next filter starts
        ' clean.
        SVCond1 = ""
        DealerCond = ""
        MetalCond = ""
        ' Item 0 of LstDealer acts as the all-dealers entry, and when it is checked no dealer code
        ' list is built. Only a non-blank CboCategory then restricts makers, to customers of that
        ' category whose de flag is not 'Y'.
        If LstDealer.Items(0).Checked = True Then
            If Trim(CboCategory.Text) <> "" Then
                ' Single quotes in the category text are doubled so the value stays one SQL string
                ' literal.
                DealerCond = " and isnull(t.maker,0) in(Select CusCode from " & conset.MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and isnull(Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "') "
            End If
        Else
            ' Otherwise items are read from index 1, and each checked one adds its numeric code,
            ' so "Dealer`15" adds 15. A NULL maker is compared as 0.
            For I = 1 To LstDealer.Items.Count - 1
                If LstDealer.Items(I).Checked = True Then
                    If Trim(DealerCond) <> "" Then DealerCond = DealerCond & ","
                    DealerCond = DealerCond & Val(Mid(LstDealer.Items(I).Text, InStr(Trim(LstDealer.Items(I).Text), "`") + 1))
                End If
            Next
            ' Reaching here with no checked dealer stops the report before any work table is
            ' touched.
            If Trim(DealerCond) = "" Then
                MsgBox("Please Select Any Dealer")
                Exit Sub
            End If
            ' The collected codes become an IN list on maker, for example " and isnull(t.maker,0)
            ' in(15,22) ".
            DealerCond = " and isnull(t.maker,0) in(" & Trim(DealerCond) & ") "
        End If
        SVCond1 = SVCond1 & DealerCond
        DealerCond = ""

        ' Metal works like dealer: with item 0 checked, no metal condition is added.
        If LstMetal.Items(0).Checked = True Then

        Else
            For I = 1 To LstMetal.Items.Count - 1
                If LstMetal.Items(I).Checked = True Then
                    If Trim(MetalCond) <> "" Then MetalCond = MetalCond & ","
                    ' Metal values are taken as text after the backtick, trimmed, with quotes
                    ' doubled, and wrapped in quotes because Metal is compared as a string.
                    MetalCond = MetalCond & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                End If
            Next
            If Trim(MetalCond) = "" Then
                MsgBox("Please Select Any Metal")
                Exit Sub
            End If
            MetalCond = " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & Trim(MetalCond) & ")) "
        End If

        SVCond1 = SVCond1 & MetalCond
        MetalCond = ""
        ' Product selection filters through subproducts, with item 0 again meaning no filter.
        ' Checked product codes are turned into the set of SubCodes belonging to those products,
        ' and a NULL SubCode counts as 0.
        If LstProName.Items(0).Checked = True Then

        Else
            For I = 1 To LstProName.Items.Count - 1
                If LstProName.Items(I).Checked = True Then
                    If Trim(MetalCond) <> "" Then MetalCond = MetalCond & ","
                    MetalCond = MetalCond & Val(Trim(Mid(LstProName.Items(I).Text, InStr(Trim(LstProName.Items(I).Text), "`") + 1)))
                End If
            Next
            If Trim(MetalCond) = "" Then
                MsgBox("Please Select Any Product")
                Exit Sub
            End If
            ' For example, products 2 and 5 checked give a SubCode subquery over SubProduct rows
            ' with Procode in(2,5).
            MetalCond = " and isnull(t.subCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(" & Trim(MetalCond) & ")) "
        End If
        SVCond1 = SVCond1 & MetalCond
        MetalCond = ""
        ' Subproduct selection matches SubCode directly and is ANDed with the product condition.
        ' When both lists are narrowed, a row must pass both, so a subproduct outside the chosen
        ' products yields no rows.
        If LstSubProName.Items(0).Checked = True Then

        Else
            For I = 1 To LstSubProName.Items.Count - 1
                If LstSubProName.Items(I).Checked = True Then
                    If Trim(MetalCond) <> "" Then MetalCond = MetalCond & ","
                    MetalCond = MetalCond & Val(Trim(Mid(LstSubProName.Items(I).Text, InStr(Trim(LstSubProName.Items(I).Text), "`") + 1)))
                End If
            Next
            If Trim(MetalCond) = "" Then
                MsgBox("Please Select Any SubProduct")
                Exit Sub
            End If
            ' For example, subproducts 4 and 9 checked give " and isnull(t.subCode,0) in(4,9) ".
            MetalCond = " and isnull(t.subCode,0) in(" & Trim(MetalCond) & ") "
        End If
        SVCond1 = SVCond1 & MetalCond
        MetalCond = ""


        ' StockDate holds the table prefix for each pass. Index 0 stays empty, so its tables
        ' resolve in the database of conset.TranCon, and index 1 gets Estimatedb. Only these two
        ' slots are filled.
        Dim NOfDate As Integer = 0
        Dim StockDate() As String
        ReDim StockDate(100)
        NOfDate = 0
        ' NOfDate is the last pass index: 0 gives one pass, and 1 (when an estimate database is
        ' configured) gives two.
        If Trim(Estimatedb) <> "" Then NOfDate = 1
        Dim PrevStkTday As String
        PrevStkTday = ""
        ' Each pass appends nine SELECT branches joined by union all, and every branch returns the
        ' same columns in the same order, as union all requires. Every branch carries its own copy
        ' of the same filter block. A filter change must therefore be made in all nine copies, and
        ' in the summary query where that filter is repeated.
        For Nstkcon = 0 To NOfDate
            StockDate(Nstkcon) = ""
            If Nstkcon = 1 Then StockDate(Nstkcon) = Estimatedb
            ' On the second pass " union all " is placed before its first branch, so both passes
            ' form one statement. SQL Server lets INTO appear only in the first SELECT of a union,
            ' which is why only pass 0 names the target table.
            If Trim(PrevStkTday) <> "" Then PrevStkTday = PrevStkTday & " union all "
            ' A tagged item counts as stock when it was received by ToDate and not yet issued by
            ' then, meaning IDate is empty or later than ToDate. Pieces and weights are taken as
            ' stored and SNO is fixed at 0. All stone and diamond columns are 0 here, because the
            ' stone branches supply them.
            PrevStkTday = PrevStkTday & " Select Maker,0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(RateId) & ",0)*isnull(Pieces,0) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(Nstkcon = 0, " into SKTAGCHPLUSS" & Trim(conset.Node_ID) & " ", "") & " from " & StockDate(Nstkcon) & "Taged T where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
            If PlusStone = True Then PrevStkTday = PrevStkTday & " and isnull(T.AllowRateDisc,'')='Y' "
            ' SVCond1 and the control filters below extend this branch's WHERE clause. They must
            ' come before the branch condition and before any group by.
            PrevStkTday = PrevStkTday & SVCond1
            ' Division and department both narrow SubCode through SubProduct. The division filter
            ' is skipped when its code parses to 0 or less, and the department filter when the
            ' text is "ALL" or blank.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            ' Size and counter filters apply only for a positive parsed code, and a NULL column is
            ' compared as 0.
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    ' For the five company codes listed here, tag type is matched through the
                    ' subproduct's TagType. For any other company, the row's own TagType column is
                    ' compared.
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
            End If
            ' The branch condition closes each branch's WHERE clause. In the grouped branches it
            ' must stay ahead of the group by that follows.
            PrevStkTday = PrevStkTday & RcvBranCon
            ' Untagged receipts (RecIss 'R') add positively. On the estimate pass, rows with BckUp
            ' 'Y' are left out of the untagged and untagged-stone branches; the tagged branches
            ' have no such test. Untagged rows have no IDate test, because their issues are
            ' separate 'I' rows.
            PrevStkTday = PrevStkTday & " union all Select Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(RateId) & ",0)*isnull(Pieces,0) RateID,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & StockDate(Nstkcon) & "NonTaged T where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(Nstkcon > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & " and RecIss='R' "
            If PlusStone = True Then PrevStkTday = PrevStkTday & " and isnull(T.AllowRateDisc,'')='Y' "
            PrevStkTday = PrevStkTday & SVCond1
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
            End If
            PrevStkTday = PrevStkTday & RcvBranCon
            ' Untagged issues (RecIss 'I') negate pieces, weights and the rate product, so the
            ' union nets to the balance. For example, 10 pieces received and 4 issued sum to 6 in
            ' the summary.
            PrevStkTday = PrevStkTday & " union all Select Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight,isnull(LessWeight,0)*-1 LessWeight,(isnull(Pieces,0)*isnull(" & Trim(RateId) & ",0))*-1 RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & StockDate(Nstkcon) & "NonTaged T where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(Nstkcon > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            If PlusStone = True Then PrevStkTday = PrevStkTday & " and isnull(T.AllowRateDisc,'')='Y' "
            PrevStkTday = PrevStkTday & SVCond1
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
            End If
            PrevStkTday = PrevStkTday & RcvBranCon
            ' Stone lines (DiaStone 'T') of tagged items fill only the Stn columns, StonePcs and
            ' StoneAmt, summed per tag. Their pieces and weights are 0, so the item is not counted
            ' twice alongside the tagged branch. The same IDate test as the tagged branch keeps
            ' stones of issued tags out.
            PrevStkTday = PrevStkTday & " union all Select Maker,0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & StockDate(Nstkcon) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
            If PlusStone = True Then PrevStkTday = PrevStkTday & " and isnull(T.AllowRateDisc,'')='Y' "
            PrevStkTday = PrevStkTday & SVCond1
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
            End If
            PrevStkTday = PrevStkTday & RcvBranCon
            ' Every non-aggregated column selected, Remarks included, appears in the group by, as
            ' SQL Server requires. The untagged stone branches select Null Remarks and so leave it
            ' out of their group by.
            PrevStkTday = PrevStkTday & " group by Maker,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            ' Diamond lines (DiaStone 'D') mirror the stone branch but fill the Dia columns,
            ' DiamondPcs and DiamondAmt instead.
            PrevStkTday = PrevStkTday & " union all Select Maker,0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & StockDate(Nstkcon) & "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
            If PlusStone = True Then PrevStkTday = PrevStkTday & " and isnull(T.AllowRateDisc,'')='Y' "
            PrevStkTday = PrevStkTday & SVCond1
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
            End If
            PrevStkTday = PrevStkTday & RcvBranCon
            PrevStkTday = PrevStkTday & " group by Maker,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            ' Untagged stone receipts are summed positively into the Stn columns, and the next
            ' branch subtracts untagged stone issues. For example, 2.5 ct received and 1.0 ct
            ' issued leaves 1.5 ct in StnWtCt.
            PrevStkTday = PrevStkTday & " union all Select Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & StockDate(Nstkcon) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(Nstkcon > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            If PlusStone = True Then PrevStkTday = PrevStkTday & " and isnull(T.AllowRateDisc,'')='Y' "
            PrevStkTday = PrevStkTday & SVCond1
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
            End If
            PrevStkTday = PrevStkTday & RcvBranCon
            PrevStkTday = PrevStkTday & " group by Maker,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' Each sum in this issues branch is multiplied by -1 after aggregation, giving the
            ' negative half of the untagged stone balance.
            PrevStkTday = PrevStkTday & " union all Select Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0))*-1 StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0))*-1 StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0))*-1 StonePcs,0 DiamondPcs,sum(isnull(Amount,0))*-1 StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0))*-1 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & StockDate(Nstkcon) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(Nstkcon > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            If PlusStone = True Then PrevStkTday = PrevStkTday & " and isnull(T.AllowRateDisc,'')='Y' "
            PrevStkTday = PrevStkTday & SVCond1
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
            End If
            PrevStkTday = PrevStkTday & RcvBranCon
            PrevStkTday = PrevStkTday & " group by Maker,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' Untagged diamond receipts here, and negated diamond issues in the next branch, give
            ' the net diamond figures the same way the stone pair does.
            PrevStkTday = PrevStkTday & " union all Select Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & StockDate(Nstkcon) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(Nstkcon > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            If PlusStone = True Then PrevStkTday = PrevStkTday & " and isnull(T.AllowRateDisc,'')='Y' "
            PrevStkTday = PrevStkTday & SVCond1
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
            End If
            PrevStkTday = PrevStkTday & RcvBranCon
            PrevStkTday = PrevStkTday & " group by Maker,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            PrevStkTday = PrevStkTday & " union all Select Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0))*-1 DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0))*-1 DiaWtGm,0 StonePcs,sum(isnull(Pieces,0))*-1 DiamondPcs,0 StoneAmt,sum(isnull(Amount,0))*-1 DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0))*-1 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & StockDate(Nstkcon) & "NonTagStone T where isnull(DiaStone,'')='D'  and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(Nstkcon > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I' "
            If PlusStone = True Then PrevStkTday = PrevStkTday & " and isnull(T.AllowRateDisc,'')='Y' "
            PrevStkTday = PrevStkTday & SVCond1
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                PrevStkTday = PrevStkTday & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
            End If
            PrevStkTday = PrevStkTday & RcvBranCon
            ' This group by ends the pass. The loop then either stops or starts the estimate pass
            ' with " union all ".
            PrevStkTday = PrevStkTday & " group by Maker,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next

        ' SQL Server's SELECT ... INTO cannot write into a table that already exists, so SKCLEAR
        ' is called with the same per-node name before SKCREATE runs the combined statement.
        conset.SKCLEAR("SKTAGCHPLUSS" & Trim(conset.Node_ID), conset.TranCon)
        conset.SKCREATE(PrevStkTday, conset.TranCon)
        ' The summary reads the first work table and joins Product by inner join, so rows whose
        ' Procode has no Product row drop out. SubProduct is left-joined, so a missing subproduct
        ' gives a NULL SubProName. Detail rows (Sno 0) are grouped by Maker, Branch, product and
        ' subproduct. When EstRateId is set, Remarks holds the average rate
        ' sum(RateID)/sum(Pieces): 1500 over 3 pieces gives 500.00, and zero pieces gives NULL.
        PrevStkTday = "Select Maker,0 Sno,P.ProName,S.SubProName,Null PlusDate," & IIf(EstRateId = True, " T.TagId", " Null") & " TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,Null SizeCode,T.Branch,Null PictPath,0 TagNo," & IIf(EstRateId = True, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "
        ' Size, tag type and branch are applied again to most summary parts. Division, department,
        ' dealer, metal, product and counter are not repeated, since they already limited the rows
        ' written to the first table.
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
        End If
        PrevStkTday = PrevStkTday & RcvBranCon
        ' When EstRateId is set, TagId joins the group by, so each tag keeps its own row and
        ' average rate.
        PrevStkTday = PrevStkTday & " group by Maker,T.Branch,proname,subproname,t.procode,t.subcode " & IIf(EstRateId = True, ",T.TagId", "")
        ' The Sno 1 'Total' row sums the same rows without grouping. It therefore yields exactly
        ' one row even when nothing matched, with NULL sums in that case.
        PrevStkTday = PrevStkTday & " union all Select Null Maker,1 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),cast(sum(T.RateID) as decimal(15,2)) as RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  AND ISNULL(T.SNO,0)<>1 "
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
        End If
        PrevStkTday = PrevStkTday & RcvBranCon
        ' Sno 5 'Missing Tag' sums rows whose BType is 'MISS' and SNO is 1. The having clause with
        ' no group by treats all such rows as one group, so this row appears only when their
        ' pieces net to a non-zero value.
        PrevStkTday = PrevStkTday & " union all Select Null Maker,5 Sno,'' ProName,'Missing Tag' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),cast(sum(T.RateID) as decimal(15,2)) as RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.BType,'')='MISS'  AND T.SNO=1 "
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
        End If
        PrevStkTday = PrevStkTday & RcvBranCon
        PrevStkTday = PrevStkTday & "  having isnull(sum(T.Pieces),0)<>0 "
        ' Sno 6 'Actual Total' counts SNO 1 rows negatively in pieces, weights and rate, so it
        ' equals Total minus Missing Tag. For example, 20 pieces in other rows and 2 in missing
        ' rows give 18. Stone and diamond columns are summed without that sign change.
        PrevStkTday = PrevStkTday & " union all Select Null Maker,6 Sno,'' ProName,'Actual Total' SubProName,Null PlusDate,'' TagId,sum(case when isnull(sno,0)<>1 then T.Pieces else -T.Pieces end) Pieces,sum(case when isnull(sno,0)<>1 then T.GrsWeight else -T.GrsWeight end) GrsWeight,sum(case when isnull(sno,0)<>1 then T.NetWeight else -T.NetWeight end) NetWeight,sum(case when isnull(sno,0)<>1 then T.LessWeight else -T.LessWeight end) LessWeight,cast(sum(case when isnull(sno,0)<>1 then T.RateID else -T.RateID end) as decimal(15,2)) as RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
        End If
        PrevStkTday = PrevStkTday & RcvBranCon
        ' As with Sno 5, this having clause drops the Actual Total row when its net pieces come to
        ' 0.
        PrevStkTday = PrevStkTday & "  having isnull(sum(T.Pieces),0)<>0 "
        ' Sno 10 is an all-NULL spacer row and Sno 11 a 'MISSING TAG DETAILS' heading. Each is
        ' grouped on BType, so each appears at most once, and only when the missing rows' pieces
        ' are non-zero. Neither carries the size, tag-type or branch filters.
        PrevStkTday = PrevStkTday & " union all Select Null Maker,10 Sno,Null ProName,Null SubProName,Null PlusDate,Null TagId,Null Pieces,Null GrsWeight,Null NetWeight,Null LessWeight,Null RateID,Null OpenCloseSet,Null StnWtCt,Null DiaWtCt,Null StnWtGm,Null DiaWtGm,Null StonePcs,Null diamondpcs,Null StoneAmt,Null DiamondAmt,Null OrderRepairNo,Null StnWt,Null DiaWt,Null MinusDate,Null LotNo,Null ProCode,Null SubCode,Null TagType,Null SizeCode,Null Branch,Null PictPath,0 TagNo,Null Remarks  from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and isnull(T.BType,'')='MISS' AND T.SNO=1 group by isnull(T.BType,'') having isnull(sum(T.Pieces),0)<>0 "
        PrevStkTday = PrevStkTday & " union all Select Null Maker,11 Sno,Null ProName,'MISSING TAG DETAILS' SubProName,Null PlusDate,Null TagId,Null Pieces,Null GrsWeight,Null NetWeight,Null LessWeight,Null RateID,Null OpenCloseSet,Null StnWtCt,Null DiaWtCt,Null StnWtGm,Null DiaWtGm,Null StonePcs,Null diamondpcs,Null StoneAmt,Null DiamondAmt,Null OrderRepairNo,Null StnWt,Null DiaWt,Null MinusDate,Null LotNo,Null ProCode,Null SubCode,Null TagType,Null SizeCode,Null Branch,Null PictPath,0 TagNo,Null Remarks  from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and isnull(T.BType,'')='MISS'  AND T.SNO=1 group by isnull(T.BType,'') having isnull(sum(T.Pieces),0)<>0 "
        ' Sno 12 lists missing rows per product and subproduct. Maker and Branch are left NULL and
        ' absent from the group by, so rows from different makers and branches merge.
        PrevStkTday = PrevStkTday & " union all Select Null Maker,12 Sno,P.ProName,S.SubProName,Null PlusDate,Null TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,Null SizeCode,Null Branch,Null PictPath,0 TagNo,Null Remarks  from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and isnull(T.BType,'')='MISS'  AND T.SNO=1  "
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
        End If
        PrevStkTday = PrevStkTday & RcvBranCon
        PrevStkTday = PrevStkTday & " group by proname,subproname,t.procode,t.subcode "
        ' Sno 13 totals the missing rows with no having clause. Like the Sno 1 total, it always
        ' yields one row, even when the missing pieces sum to 0 or nothing matched.
        PrevStkTday = PrevStkTday & " union all Select Null Maker,13 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),cast(sum(T.RateID) as decimal(15,2)) as RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.BType,'')='MISS'  AND T.SNO=1 "
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then PrevStkTday = PrevStkTday & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
        End If
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    PrevStkTday = PrevStkTday & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    PrevStkTday = PrevStkTday & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
        End If
        PrevStkTday = PrevStkTday & RcvBranCon
        ' The summary table is cleared under its per-node name before SKCREATE writes it by SELECT
        ' ... INTO, mirroring the first table.
        conset.SKCLEAR("SKTAGCHPLUSS1" & Trim(conset.Node_ID), conset.TranCon)
        conset.SKCREATE(PrevStkTday, conset.TranCon)
        ' Rows with a zero or NULL rate total but a non-zero gross weight get the gross weight
        ' copied into RateID. For example, a 12.5 gram row with no rate shows 12.5.
        conset.SKCREATE("UpDate SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " Set RateID=GrsWeight where isnull(RateID,0)=0 and isnull(GrsWeight,0)<>0 ", conset.TranCon)
        ' For the product view, Maker is blanked on every row, so only product and subproduct
        ' identify rows. Rows that were split by maker stay separate rows.
        If RadioProduct.Checked = True Then conset.SKCREATE("UpDate SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " Set Maker=Null ", conset.TranCon)
        ' ProductGroupCode and Ranges are added as nullable int columns, which must exist before
        ' the range updates. A False result from SKCREATE ends the method with a message.
        If conset.SKCREATE("Alter table SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " Add ProductGroupCode int,Ranges int", conset.TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
            Exit Sub
        End If
        ' With ChkRange unchecked, the two new columns stay NULL.
        If ChkRange.Checked = True Then
            ' Each row's product group is found by going from its SubCode to a matching
            ' SubProduct's Procode, then to that product's ProductGroupCode. A row whose SubCode
            ' has no SubProduct gets NULL.
            If conset.SKCREATE("Update SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " set ProductGroupCode=(Select Top 1 ProductGroupCode from " & conset.MAINDB & ".dbo.Product with (nolock) where ProCode=(Select Top 1 Procode from " & conset.MAINDB & ".dbo.SubProduct with (nolock) where SubCode=T.SubCode)) from SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " T ", conset.TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                Exit Sub
            End If
            ' Ranges takes the lowest active RangeCode for the row's product group whose
            ' FromWeight to ToWeight span includes the row's GrsWeight, both ends inclusive.
            ' Ranges named 'NONE' are skipped. For example, an 8 gram row falls in a 5 to 10
            ' range.
            If conset.SKCREATE("Update SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " set Ranges=(Select Top 1 RangeCode from " & conset.MAINDB & ".dbo.RangeMaster with (nolock) where isnull(Active,'')<>'N' and ProductGroupCode=A.ProductGroupCode and A.GrsWeight between FromWeight and ToWeight and isnull(RangeName,'') not in('NONE') Order by RangeCode) from SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " A with (nolock) ", conset.TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                Exit Sub
            End If
            ' Rows still without a range are matched again on weight alone, ignoring product
            ' group. If this update fails, only the message is shown, since no step follows it.
            If conset.SKCREATE("Update SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " set Ranges=(Select Top 1 RangeCode from " & conset.MAINDB & ".dbo.RangeMaster with (nolock) where isnull(Active,'')<>'N' and A.GrsWeight between FromWeight and ToWeight and isnull(RangeName,'') not in('NONE') Order by RangeCode) from SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " A with (nolock) where isnull(Ranges,0)=0 ", conset.TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
            Else

            End If
        Else
        End If
    End Sub

End Class
