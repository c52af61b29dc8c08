' Builds the data behind the main report for the chosen date range and branches, then opens the
' report form on it. Each section is a SELECT … INTO that writes a work table, named with this
' node's Node_ID, into the report database. The source tables (sales, jewel orders, outstanding,
' collections, other issues, deleted purchases) are read from the transaction database. When an
' estimate server is configured, they are also read from the estimate database as a second UNION
' ALL arm. A run stamp, PrintDates, taken from server time, is written into most of these tables.
' Helper functions called midway must succeed before the statements that read their tables, and
' the closing steps copy, regroup or prune the node tables into shared tables; any failing step
' shows a message and ends the run without opening the report form.
Imports System.Data.SqlClient

Partial Public Class FrmMainReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds every table of the main report in sequence, then opens the report form.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Each table is cleared before it is rebuilt, because SELECT … INTO fails when the target
        ' already exists.
        SKCLEAR("SKSalPrints" + Trim(Node_ID), RepTranCon)
        ' Both the node-suffixed table and the plain-named table are cleared. The suffixed one
        ' holds this workstation's intermediate rows, and the plain one is the shared copy rebuilt
        ' from it near the end of the method.
        SKCLEAR("SKSalPrints", RepTranCon)
        SKCLEAR("SKSalPrints1" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKSalPrints1", RepTranCon)
        SKCLEAR("SKSalPDates", RepTranCon)
        ' Cnt decides how many source passes each query loop below makes. PrintDates is the run
        ' stamp written into most of the summary tables.
        Dim Cnt As Integer, PrintDates As String = ""
        Dim SDates As SqlDataReader
        ' Uses server time, not the workstation clock. Formatted as ddMMMyyyyHHmmss with the node
        ' id appended, it becomes PrintDates, stamped on the summary rows of this run. If the Code
        ' table is empty no row comes back and the run stops.
        SDates = SKDATA("Select GetDate() Dates from Code", MainCon)
        If SDates.Read Then
            ' The stamp has a fixed-length part (day, month abbreviation, year, then time to the
            ' second) followed by the trimmed node id with no separator. Two nodes with different
            ' ids that start a run in the same second therefore still get different stamps.
            PrintDates = Format(SDates!Dates, "ddMMMyyyyHHmmss") & Trim(Node_ID)
        Else
            ' Stopping here leaves the tables cleared above missing until the next successful run.
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        ' Cusw is not assigned again in this method, so wherever it is appended it adds no
        ' condition.
        Dim Cusw As String = ""
        ' The TCuscode filters are kept outside this method and hold their values between calls.
        ' They are reset here so a previous run's branch list cannot carry over into this one.
        TCuscodeB = ""
        TCuscodeD = "" : TCuscodeS = "" : TCuscodeT = ""
        With CboBranch
            ' Each checked item adds its code followed by a comma; unchecked items are skipped.
            For i = 0 To .Items.Count - 1
                If .Items(i).Checked = True Then
                    ' ALL items add nothing, so checking only ALL leaves TCuscodeB empty and no
                    ' branch filter is built from the list.
                    If Trim(Mid(Trim(.Items(i).Text), 1, 10)) <> "ALL" Then
                        ' Item text is expected as name`code, and the number after the backquote
                        ' is read with Val. For example, "MAIN`3" adds "3,". An item with no
                        ' backquote gives Val of the whole text, which is 0 when it starts with a
                        ' letter.
                        TCuscodeB = TCuscodeB & Val(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        ' Only this branch assigns TCuscodeD, TCuscodeS and TCuscodeT. Like TCuscodeB they are
        ' reset above, so they stay empty when no branch is picked.
        If Trim(TCuscodeB) <> "" Then
            If Trim(TCuscodeB) = "0" Then
            ElseIf Mid(Trim(TCuscodeB), Len(Trim(TCuscodeB)), 1) = "," Then
                ' The trailing comma left by the loop is cut off, so "3,5," becomes "3,5" before
                ' it is wrapped into the IN lists below.
                TCuscodeB = Mid(RTrim(TCuscodeB), 1, Len(RTrim(TCuscodeB)) - 1)
                ' Because of isnull(branch,0), rows without a branch match only when code 0 is in
                ' the list. The four forms differ only in table alias; the bare form suits
                ' subqueries whose table has no alias.
                TCuscodeD = " and isnull(D.branch,0) in(" & TCuscodeB & ") "
                TCuscodeS = " and isnull(S.branch,0) in(" & TCuscodeB & ") "
                TCuscodeT = " and isnull(T.branch,0) in(" & TCuscodeB & ") "
                ' TCuscodeB is overwritten last because the three lines above still read the bare
                ' code list from it. From here on it holds a clause, not a list.
                TCuscodeB = " and isnull(branch,0) in(" & TCuscodeB & ") "
            Else
            End If
        End If
        '------
        StrEstimate = ""
        ' Builds a four-part prefix for the estimate database. Example: server EST, code ABC and a
        ' TRANDB ending in 1234 give "[EST].ABC1234.Dbo.". Table names are appended to it
        ' directly.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ' The estimate code is read only when an estimate server is set. An empty code leaves
            ' StrEstimate empty and turns off the second pass in every section.
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StrEstimate) <> "" Then
                ' For compcode SRRE0 the estimate code is fixed regardless of the parameter value.
                If UCase(Trim(compcode)) = "SRRE0" Then StrEstimate = "SRRB4"
                ' The server name is bracketed so it can be used as the first part of a four-part
                ' name even when it holds characters a plain identifier cannot.
                StrEstimate = "[" + SKPARAMCONTROL("ESTIMATESERVER", "ParamText") + "]." + StrEstimate
                ' TRANDB must be at least four characters long, because Mid rejects a start
                ' position below 1.
                StrEstimate = StrEstimate + Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) + ".Dbo."
            End If
        End If

        Cnt = 0
        ' NCon is refilled at the top of every query loop below, so each section sets its own
        ' prefixes and does not rely on values left by an earlier loop.
        Dim NCon(100) As String
        Cnt = 0
        ' Cnt = 1 adds a second pass. NCon(0) stays empty, so pass 0 reads local tables; NCon(1)
        ' holds the estimate prefix. Only indexes 0 and 1 are used.
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        '------------SALES PARTLY
        Dim Vstr1 As String = ""
        ' Pass 0 reads the local tables and is the only arm that carries the INTO clause. Pass 1,
        ' when present, reads the estimate copies and is joined by UNION ALL, so both land in one
        ' work table.
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            ' The separator is added only from the second pass on, so a single-pass query has no
            ' dangling UNION ALL.
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            ' Selects partly sold tags: SA or OD issue lines where any tag figure (weights,
            ' stones, diamonds, pieces, rate id) exceeds the sold figure.
            Vstr1 = Vstr1 & " " & _
            "select " & _
            "RDate,convert(varchar,RDate,103) RDates,(Select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=T.Metal) Metals,(Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalesMans" & _
            ",RecIssNo,(select top 1 CashcounterName from " & MAINDB & ".Dbo.CashCounter where CashCounterCode=T.CashCounterCode) CounterName,CashCounterCode,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId" & _
            ",Cast(TagPieces as int) TagPieces" & _
            ",cast(Pieces as int) Pieces" & _
            ",TagRateId" & _
            ",RateId" & _
            ",TagGrsWeight" & _
            ",Weight Weight" & _
            ",isnull(TagGrsWeight,0)-isnull(Weight,0) DiffWt" & _
            ", TagNetWeight" & _
            ",NetWeight" & _
            ",TagDiaWt" & _
            ",DiamondWt" & _
            ",TagStnWt" & _
            ",StoneWt" & _
            ",TagDiamondAmt" & _
            ",DiamondAmt" & _
            ",TagStoneAmt" & _
            ",StoneAmt" & _
            ",TagStonePcs" & _
            ",StonePcs" & _
            ",TagDiamondPcs" & _
            ",DiamondPcs" & _
            ",Rate" & _
            ",' ' StoneCalc" & _
            ",isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) Amount" & _
            ",isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) Tax" & _
            ",(isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) Total" & _
            ",BillType" & _
            ",RecIss,Purity,Wastage" & _
            ",MakCharge" & _
            ",HM" & _
            ",Others" & _
            ",WasFix" & _
            ",WasGm" & _
            ",WasPcs" & _
            ",WasPer" & _
            ",McFix" & _
            ",McGm" & _
            ",McPcs" & _
            ",McPer" & _
            ",HMFix" & _
            ",HMGm" & _
            ",HMPcs" & _
            ",HMPer" & _
            ",GRate,SRate" & _
            ",OpenCloseSet " & IIf(i = 0, " into " & RepTranDB & ".Dbo.SKMAINPartlySal" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "Sales T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'   and T.RecIss='I' AND ISNULL(T.BILLTYPE,'') in('SA','OD') and (isnull(tagdiamondamt,0)>isnull(diamondamt,0) or isnull(tagdiawt,0)>isnull(diamondwt,0) or isnull(tagstoneamt,0)>isnull(stoneamt,0) or isnull(tagstnwt,0)>isnull(stonewt,0) or isnull(tagdiamondpcs,0)>isnull(diamondpcs,0) or isnull(tagstonepcs,0)>isnull(stonepcs,0) or isnull(tagrateid,0)>isnull(rateid,0) or isnull(taggrsweight,0)>isnull(weight,0) or isnull(tagnetweight,0)>isnull(netweight,0))" & _
            Cusw & " and T.SubCode not in(select SubCode from " & MAINDB + ".Dbo.SubProduct where Procode in(Select Procode from " & MAINDB & ".Dbo.Product where isnull(Taged,'')='N')) "
            ' Amount, Tax and Total above leave out the diamond and stone parts: Amount 50000 with
            ' DiamondAmt 8000 and StoneAmt 2000 gives 40000. The branch clause is appended after
            ' the sub-product exclusion, so sales lines whose product is marked Taged 'N' never
            ' show in the partly-sold list.
            Vstr1 = Vstr1 + TCuscodeT
        Next
        ' Only the suffixed table is cleared here. The shared SKMAINPartlySal is rebuilt from it
        ' much later, after the stock helpers have run.
        SKCLEAR("SKMAINPartlySal" + Trim(Node_ID), RepTranCon)
        ' Runs on TranCon, where the unqualified Sales table resolves. The result lands in
        ' RepTranDB through the qualified INTO name.
        If SKCREATE(Vstr1, TranCon) = False Then
            ' A failed create ends the whole method, so none of the later tables is rebuilt and
            ' the report form is not opened.
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        '----ORDER
        SKCLEAR("SKMAINORDPD" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKORDRepAll" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKORDRepAllOB" + Trim(Node_ID), RepTranCon)
        ' Cnt is only ever raised, never reset; without an estimate database it stays 0.
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        ' Vstr1 collects the JO line query and Vstr11 the balance query; each pass appends one
        ' union arm to both.
        Vstr1 = "" : Dim Vstr11 As String = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            ' Status is the furthest stage reached: a delivery date gives DELIVERED, otherwise a
            ' smith return date gives READY, otherwise a smith issue date gives SMITH, and BOOKING
            ' is the default. Adv_Amt and Adv_Wt are the order's net advance up to the to-date,
            ' taken from Outstanding rows of the same bill and customer, with receipts positive
            ' and issues negative. Entries without weight feed the amount and weighted entries
            ' feed the weight.
            Vstr1 = Vstr1 & " " & _
            "select S.Metal," & _
            "convert(varchar,DueDate,103) DueDate," & _
            "(select Top 1 CusName from " & MAINDB + ".Dbo.Customer where cuscode=S.TCusCode) CusName,SubProName," & _
            "CONVERT(VARCHAR(10), RDATE, 103) OrderDate,RecIssNo OrderNo," & _
            "(case when ISNULL(DeliveryDate,'')<>'' then 'DELIVERED' when ISNULL(SRDate,'')<>'' then 'READY' when ISNULL(SIDate,'')<>'' then 'SMITH' else 'BOOKING' end) Status," & _
            "TagId,isnull(S.Pieces,0) Pieces,isnull(Weight,0) GrsWt,isnull(NetWeight,0) NetWt,s.Remarks,S.Rate," & _
            "isnull(DiaWtCt,0) DiaWt,isnull(StnWt,0) StnWt,isnull(Amount,0) Amount," & _
            "isnull(DiamondAmt,0)+isnull(DiamondTax,0) DiaAmt,isnull(StoneAmt,0)+isnull(StoneTax,0) StnAmt,isnull(Tax,0) Tax,isnull(Total,0) Total" & _
            ",OrderNo OrderNos" & _
            ",Delivered" & _
            ",DeliveryDate," & _
            "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch" & _
            ",CashCounterCode," & _
            "Rdate,S.Rno" & _
            ",StoneLine" & _
            ",(select Top 1 CusName from " & MAINDB + ".Dbo.Customer where cuscode=S.SmithCode) SmithName" & _
            ",SmithCode" & _
            ",CONVERT(VARCHAR(10), SIDate, 103) SIDate" & _
            ",SRDate" & _
            ",Cast((select sum(Case when RecIss='R' then Amount else -Amount end) from " & NCon(i) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)=0 and CusCode=S.TCusCode) as decimal(15,2)) Adv_Amt" & _
            ",cast((select sum(Case when RecIss='R' then Weight else -Weight end) from " & NCon(i) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)<>0 and CusCode=S.TCusCode) as decimal(15,3)) Adv_Wt" & _
            ",0 Sno" & _
            ",'' RecIss "
            ' Order lines come from JewelOrder with SubProduct left-joined for the item name, so a
            ' line whose sub-product is missing still qualifies, with a null name.
            Vstr1 = Vstr1 & " " & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKORDRepAll" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "JewelOrder S left outer join " & MAINDB + ".Dbo.SubProduct SP on SP.SubCode=S.Subcode where isnull(de,'')<>'Y' and isnull(S.OrderNo,'') Like 'JO%' "
            Vstr1 = Vstr1 & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The trailing 1=2 makes this arm return no rows. It still carries the INTO and, as
            ' the first SELECT of the union, sets the column names of SKORDRepAll. Every later arm
            ' must therefore list the same number of columns in the same order.
            Vstr1 = Vstr1 + TCuscodeS : Vstr1 = Vstr1 & " and 1=2 "
            ' Second arm gives one Sno 1 row per JO outstanding entry in range. Adv_Amt is filled
            ' only for entries without weight, and Adv_Wt holds the weight. Metal and order number
            ' come from the order whose OrderNo equals the entry's BillNo.
            Vstr1 = Vstr1 & " union all select (Select top 1 Metal from " & NCon(i) & "JewelOrder where OrderNo=S.BillNo and isnull(de,'')<>'Y') Metal,Null DueDate" & _
            ",(select Top 1 CusName from " & MAINDB + ".Dbo.Customer where cuscode=S.CusCode) CusName,Null SubProName,CONVERT(VARCHAR(10), S.RDATE, 103) RecDate,(Select top 1 RecIssNo from " & NCon(i) & "JewelOrder where OrderNo=S.BillNo and isnull(de,'')<>'Y') OrderNo,Null Status,Null TagId,Null Pieces,Null GrsWt,Null NetWt,S.Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,BillNo OrderNos,Null Delivered,Null DeliveryDate," & _
            "S.BType,S.RefNo,S.RecIssNo BillNo,S.YearControl,S.CusCode,S.branch,S.CashCounterCode,S.Rdate,S.Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,(Case when isnull(Weight,0)=0 then Amount end) Adv_Amt,Weight Adv_Wt,1 Sno,RecIss from " & NCon(i) & "Outstanding S where isnull(de,'')<>'Y' and isnull(S.BillNo,'') Like 'JO%' " & _
            " "
            ' Outstanding entries are chosen by their own posting date within the range, whatever
            ' the booking date of their order.
            Vstr1 = Vstr1 & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Vstr1 = Vstr1 + TCuscodeS
            ' Orders booked in range that have no outstanding entry in range are listed as
            ' receipts ('R') with a zero advance. This way every booking still appears in the
            ' receipt section.
            Vstr1 = Vstr1 & " union all select distinct S.Metal,Null DueDate,(select Top 1 CusName from " & MAINDB + ".Dbo.Customer where cuscode=S.TCusCode) CusName,Null SubProName,CONVERT(VARCHAR(10), RDATE, 103) OrderDate,RecIssNo OrderNo,Null Status,Null TagId,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,OrderNo OrderNos,Null Delivered,Null DeliveryDate,"
            ' The order-side columns are null in this arm. The advances are typed zeros that match
            ' the decimal(15,2) and decimal(15,3) columns of the first arm, keeping the union
            ' column for column.
            Vstr1 = Vstr1 & "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch" & _
            ",CashCounterCode," & _
            "Rdate,Null Rno" & _
            ",Null StoneLine" & _
            ",Null SmithName" & _
            ",Null SmithCode" & _
            ",Null SIDate" & _
            ",Null SRDate" & _
            ",cast(0 as decimal(15,2)) Adv_Amt" & _
            ",cast(0 as decimal(15,3)) Adv_Wt" & _
            ",1 Sno" & _
            ",'R' RecIss "
            ' This arm uses the same JewelOrder source, JO prefix and booking-date range as the
            ' first arm, so its candidates are the orders booked inside the range.
            Vstr1 = Vstr1 & " from " & NCon(i) & "JewelOrder S left outer join " & MAINDB + ".Dbo.SubProduct SP on SP.SubCode=S.Subcode where isnull(de,'')<>'Y' and isnull(S.OrderNo,'') Like 'JO%' "
            Vstr1 = Vstr1 & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Vstr1 = Vstr1 + TCuscodeS
            ' An order is excluded here only when it has an outstanding entry inside the same
            ' dates and branches. The subquery's LIKE 'JO%' also keeps NULL BillNo out of the
            ' list; a NULL in the list would make NOT IN match no rows at all.
            Vstr1 = Vstr1 & " and isnull(OrderNo,'') not in(Select distinct BillNo from " & NCon(i) & "Outstanding S where isnull(de,'')<>'Y' and isnull(S.BillNo,'') Like 'JO%' " & _
            " "
            Vstr1 = Vstr1 & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Vstr1 = Vstr1 + TCuscodeS
            ' This bracket closes the NOT IN subquery. The branch clause just before it filters
            ' the subquery's own Outstanding alias, while the one appended earlier filters the
            ' outer JewelOrder rows.
            Vstr1 = Vstr1 & ")"
            ' Vstr11 needs its own separator check because it is built alongside Vstr1 in the same
            ' loop.
            If Trim(Vstr11) <> "" Then
                Vstr11 = Vstr11 & " union all "
            End If
            ' Per JO bill and branch, receipts count positive and issues negative. Amounts count
            ' only entries with no weight, while weights count every entry. Example: R 5000 before
            ' the range, then R 2000 and I 3000 inside it, gives Ope_Amt 5000, Rec_Amount 2000,
            ' Iss_Amount 3000 and Clo_Amt 4000.
            Vstr11 = Vstr11 & " Select isnull(isnull((select Top 1 Metal from " & NCon(i) & "JewelOrder where isnull(de,'')<>'Y' and BillNo=T.BillNo),(select Top 1 Metal from " & NCon(i) & "JewelOrderStone where isnull(de,'')<>'Y' and BillNo=T.BillNo)),'') Metal,"
            ' The metal chosen just above comes from a JewelOrder row of the same bill, else from
            ' JewelOrderStone, else an empty string, so bills found in neither table group under a
            ' blank metal. The opening figures count only entries dated before the from-date.
            Vstr11 = Vstr11 & " Branch,sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 then (Case when RecIss='R' then Amount else -Amount end) else 0 end) Ope_Amt,"
            ' The weight columns have no weight filter: entries with zero weight add nothing, and
            ' SUM skips a null weight.
            Vstr11 = Vstr11 & " sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='R' then Weight else -Weight end) else 0 end) Ope_Wt,"
            Vstr11 = Vstr11 & " sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 and RecIss='R' then Amount else 0 end) Rec_Amount,"
            Vstr11 = Vstr11 & " sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight else 0 end) Rec_Wt,"
            Vstr11 = Vstr11 & " sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 and RecIss='I' then Amount else 0 end) Iss_Amount,"
            Vstr11 = Vstr11 & " sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight else 0 end) Iss_Wt,"
            ' Closing covers everything up to the to-date. When every entry is R or I, it equals
            ' opening plus receipts minus issues, for amounts and weights alike.
            Vstr11 = Vstr11 & " sum(case when RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 then (Case when RecIss='R' then Amount else -Amount end) else 0 end) Clo_Amt,"
            Vstr11 = Vstr11 & " sum(case when RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='R' then Weight else -Weight end) else 0 end) Clo_Wt"
            ' Only the local pass (i = 0) carries INTO; the estimate pass joins the same table
            ' through UNION ALL.
            Vstr11 = Vstr11 & " " & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKORDRepAllOB" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "Outstanding t where ISNULL(de,'')<>'Y' and ISNULL(BillNo,'') like 'JO%' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            ' The branch clause filters the outstanding rows before grouping, so the balances
            ' cover only the chosen branches.
            Vstr11 = Vstr11 + TCuscodeT
            ' Grouping by BillNo gives one balance row per order and branch; the layout query sums
            ' them per metal.
            Vstr11 = Vstr11 & " Group by Branch,BillNo "
        Next

        ' The ORDER BY follows the last union arm, so it sorts the combined rows of both passes.
        Vstr1 = Vstr1 & " order by OrderNo "

        ' Both JO queries run on TranCon. The line table must exist before the layout statement
        ' further down reads it.
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        ' The balance table is built second, but the layout's opening and closing blocks need it,
        ' so its failure also stops the run.
        If SKCREATE(Vstr11, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Sno fixes the printed block order:
        Vstr1 = "Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,1 sno,Null [R.No],OrderNo OrderNoss,Metal into SKMAINORDPD" + Trim(Node_ID) + " from SKORDRepAll" & Trim(Node_ID) & _
        " where Sno=0 " & _
        " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,'BOOKING' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,0 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAll" & Trim(Node_ID) & " where Sno=0 " & _
        " union all Select Top 2 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,10 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAll" & Trim(Node_ID) & " where Sno=0  and isnull(DeliveryDate,'')<>'' " & _
        " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,'DELIVERED' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,11 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAll" & Trim(Node_ID) & " where Sno=0  and isnull(DeliveryDate,'')<>'' " & _
        " union all Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,Convert(varchar,DeliveryDate,103) OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,12 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORDRepAll" & Trim(Node_ID) & " where Sno=0 and isnull(DeliveryDate,'')<>'' " & _
        " union all Select Top 2 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,20 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAllOB" & Trim(Node_ID) & " " & _
        " union all Select Null [S.No],Null OrderNo,Null OrderDate,'OPENING' CusName,Null SubProName,sum(Ope_Amt) Adv_Amt,sum(Ope_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,21 sno,Null [R.No],Null OrderNoss,Metal from SKORDRepAllOB" & Trim(Node_ID) & "  group by Metal " & _
        " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,22 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAll" & Trim(Node_ID) & " where Sno=1 and RecIss='R' " & _
        " union all Select Null [S.No],Null OrderNo,Null OrderDate,'RECEIPT' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,23 sno,Null [R.No],Null OrderNoss,Metal from SKORDRepAll" & Trim(Node_ID) & " where Sno=1 and RecIss='R' group by Metal " & _
        " union all Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,24 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORDRepAll" & Trim(Node_ID) & " where Sno=1 and RecIss='R' " & _
        " union all Select Null Nos,Null OrderNo,Null OrderDate,'TOTAL' CusName,Null SubProName,sum(Adv_Amt) Adv_Amt,sum(Adv_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,sum(Pieces) Pieces,sum(GrsWt) GrsWt,sum(NEtWt) NetWt,Null Remarks,Null Rate,sum(DiaWt) DiaWt,sum(StnWt) StnWt,sum(Amount) Amount,sum(DiaAmt) DiaAmt,sum(StnAmt) StnAmt,sum(Tax) Tax,sum(Total) Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,29 sno,Null [R.No],0 OrderNoss,Null Metal from SKORDRepAll" & Trim(Node_ID) & " where Sno=1  and RecIss='R' " & _
        " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,30 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAll" & Trim(Node_ID) & " where Sno=1 and RecIss='I' " & _
        " union all Select Null [S.No],Null OrderNo,Null OrderDate,'PAYMENT' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,31 sno,Null [R.No],Null OrderNoss,Metal from SKORDRepAll" & Trim(Node_ID) & " where Sno=1 and RecIss='I' group by Metal " & _
        " union all Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,32 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORDRepAll" & Trim(Node_ID) & " where Sno=1 and RecIss='I' " & _
        " union all Select Null Nos,Null OrderNo,Null OrderDate,'TOTAL' CusName,Null SubProName,sum(Adv_Amt) Adv_Amt,sum(Adv_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,sum(Pieces) Pieces,sum(GrsWt) GrsWt,sum(NEtWt) NetWt,Null Remarks,Null Rate,sum(DiaWt) DiaWt,sum(StnWt) StnWt,sum(Amount) Amount,sum(DiaAmt) DiaAmt,sum(StnAmt) StnAmt,sum(Tax) Tax,sum(Total) Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,39 sno,Null [R.No],0 OrderNoss,Null Metal from SKORDRepAll" & Trim(Node_ID) & " where Sno=1  and RecIss='I' " & _
        " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,998 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAllOB" & Trim(Node_ID) & " " & _
        " union all Select Null [S.No],Null OrderNo,Null OrderDate,'CLOSING' CusName,Null SubProName,sum(Clo_Amt) Adv_Amt,sum(Clo_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,999 sno,Null [R.No],Null OrderNoss,Metal from SKORDRepAllOB" & Trim(Node_ID) & " group by Metal "

        ' Sno must stay the leading sort key, or the blocks built above interleave.
        Vstr1 = Vstr1 + " order by Sno,Branch,RDate,OrderNoss "
        ' Runs on RepTranCon because both the sources and the target are unqualified per-node
        ' tables in the report database.
        If SKCREATE(Vstr1, RepTranCon) = False Then
            ' A failure here stops the run before any JR table is built. In the layout just run,
            ' arms that select only nulls with Top 1 or Top 2 add one or two blank spacer rows,
            ' and Top 1 arms with a label add a single heading row; both appear only when their
            ' source finds rows. OPENING, RECEIPT, PAYMENT and CLOSING rows come out one per
            ' metal, TOTAL rows sum the receipt (Sno 29) or payment (Sno 39) lines, and delivered
            ' lines (Sno 12) show the delivery date in the OrderDate column.
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        ' The JR part repeats the JO structure with its own three tables: SKORepAll, SKORepAllOB
        ' and SKMAINREPPD.
        SKCLEAR("SKMAINREPPD" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKORepAll" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKORepAllOB" + Trim(Node_ID), RepTranCon)
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = "" : Vstr11 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            ' This first JR arm has the same column list and order as the JO build, here over
            ' orders whose number starts with JR.
            Vstr1 = Vstr1 & " " & _
            "select S.Metal," & _
            "convert(varchar,DueDate,103) DueDate," & _
           "(select Top 1 CusName from " + MAINDB + ".Dbo.Customer where cuscode=S.TCusCode) CusName,SubProName," & _
            "CONVERT(VARCHAR(10), RDATE, 103) OrderDate,RecIssNo OrderNo," & _
            "(case when ISNULL(DeliveryDate,'')<>'' then 'DELIVERED' when ISNULL(SRDate,'')<>'' then 'READY' when ISNULL(SIDate,'')<>'' then 'SMITH' else 'BOOKING' end) Status," & _
            "TagId,isnull(S.Pieces,0) Pieces,isnull(Weight,0) GrsWt,isnull(NetWeight,0) NetWt,s.Remarks,S.Rate," & _
            "isnull(DiaWtCt,0) DiaWt,isnull(StnWt,0) StnWt,isnull(Amount,0) Amount," & _
            "isnull(DiamondAmt,0)+isnull(DiamondTax,0) DiaAmt,isnull(StoneAmt,0)+isnull(StoneTax,0) StnAmt,isnull(Tax,0) Tax,isnull(Total,0) Total" & _
            ",OrderNo OrderNos" & _
            ",Delivered" & _
            ",DeliveryDate," & _
            "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch" & _
            ",CashCounterCode" & _
            ",Rdate,S.Rno" & _
            ",StoneLine" & _
           ",(select Top 1 CusName from " + MAINDB + ".Dbo.Customer where cuscode=S.SmithCode) SmithName" & _
           ",SmithCode" & _
            ",CONVERT(VARCHAR(10), SIDate, 103) SIDate" & _
            ",SRDate" & _
            ",Cast((select sum(Case when RecIss='R' then Amount else -Amount end) from " & NCon(i) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)=0 and CusCode=S.TCusCode) as decimal(15,2)) Adv_Amt" & _
            ",cast((select sum(Case when RecIss='R' then Weight else -Weight end) from " & NCon(i) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)<>0 and CusCode=S.TCusCode) as decimal(15,3)) Adv_Wt" & _
            ",0 Sno" & _
            ",'' RecIss "
            Vstr1 = Vstr1 & " " & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKORepAll" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "JewelOrder S left outer join " + MAINDB + ".Dbo.SubProduct SP on SP.SubCode=S.Subcode where isnull(de,'')<>'Y' and isnull(S.OrderNo,'') Like 'JR%' "
            ' JR rows qualify when either received or delivered in range. The layout query
            ' therefore has to filter again by the matching date for each section.
            Vstr1 = Vstr1 & " AND (S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' or S.DeliveryDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')"
            ' As in the JO build, 1=2 empties this first arm. It only carries the INTO and fixes
            ' the column list of SKORepAll.
            Vstr1 = Vstr1 + TCuscodeS : Vstr1 = Vstr1 & " and 1=2 "
            ' One receipt row per order. GrsWt is the total weight of all JewelOrder lines whose
            ' OrderNo equals this row's BillNo, and DISTINCT collapses lines of one order that
            ' would otherwise repeat identical values.
            Vstr1 = Vstr1 & " union all select distinct S.Metal,Null DueDate,(select Top 1 CusName from " + MAINDB + ".Dbo.Customer where cuscode=S.TCusCode) CusName,Null SubProName,CONVERT(VARCHAR(10), RDATE, 103) OrderDate,RecIssNo OrderNo,Null Status,Null TagId,Null Pieces,(Select sum(Weight) from " & NCon(i) & "JewelOrder where OrderNo=S.BillNo and isnull(de,'')<>'Y') GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,OrderNo OrderNos,Delivered,DeliveryDate,"
            Vstr1 = Vstr1 & "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch" & _
            ",CashCounterCode," & _
            "Rdate,Null Rno" & _
            ",Null StoneLine" & _
            ",Null SmithName" & _
            ",Null SmithCode" & _
            ",Null SIDate" & _
            ",Null SRDate" & _
            ",cast(0 as decimal(15,2)) Adv_Amt" & _
            ",cast(0 as decimal(15,3)) Adv_Wt" & _
            ",1 Sno" & _
            ",'R' RecIss "
            ' The delivery date is kept in this arm, so the layout can place the same row under
            ' payments when its delivery falls in the range.
            Vstr1 = Vstr1 & " from " & NCon(i) & "JewelOrder S left outer join " + MAINDB + ".Dbo.SubProduct SP on SP.SubCode=S.Subcode where isnull(de,'')<>'Y' and isnull(S.OrderNo,'') Like 'JR%' "
            Vstr1 = Vstr1 & " AND (S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' or S.DeliveryDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')"
            Vstr1 = Vstr1 + TCuscodeS
            If Trim(Vstr11) <> "" Then
                Vstr11 = Vstr11 & " union all "
            End If
            ' JR balances come from the order table itself. An entry counts in the opening if
            ' taken before the from-date and not delivered before it. It counts in the closing if
            ' taken by the to-date and not delivered by it. Example: received before the range and
            ' delivered inside it lands in Ope and Iss but not Clo.
            Vstr11 = Vstr11 & " Select isnull(Metal,'') Metal," & _
            " Branch,sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and (ISNULL(DeliveryDate,'')='' or ISNULL(DeliveryDate,'')>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "') and isnull(Weight,0)=0 then (Case when RecIss='R' then Amount else -Amount end) else 0 end) Ope_Amt," & _
            " sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and (ISNULL(DeliveryDate,'')='' or ISNULL(DeliveryDate,'')>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "') then (Case when RecIss='R' then Weight else -Weight end) else 0 end) Ope_Wt," & _
            " sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 and RecIss='R' then Amount else 0 end) Rec_Amount," & _
            " sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight else 0 end) Rec_Wt," & _
            " sum(case when DeliveryDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 then (Case when RecIss='R' then Amount else -Amount end) else 0 end) Iss_Amount," & _
            " sum(case when DeliveryDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='R' then Weight else -Weight end) else 0 end) Iss_Wt," & _
            " sum(case when RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and (ISNULL(DeliveryDate,'')='' or ISNULL(DeliveryDate,'')>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') and isnull(Weight,0)=0 then (Case when RecIss='R' then Amount else -Amount end) else 0 end) Clo_Amt," & _
            " sum(case when RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and (ISNULL(DeliveryDate,'')='' or ISNULL(DeliveryDate,'')>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') then (Case when RecIss='R' then Weight else -Weight end) else 0 end) Clo_Wt"
            ' Only JR rows booked by the to-date are read; the CASE conditions above then sort
            ' each one into opening, movement and closing.
            Vstr11 = Vstr11 & " " & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKORepAllOB" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "JewelOrder t where ISNULL(de,'')<>'Y' and ISNULL(OrderNo,'') like 'JR%' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            Vstr11 = Vstr11 + TCuscodeT
            ' The grouping is per branch and metal rather than per bill, and a null metal is
            ' folded into the empty one.
            Vstr11 = Vstr11 & " Group by Branch,isnull(Metal,'') "
        Next
        Vstr1 = Vstr1 & " order by OrderNo "

        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        If SKCREATE(Vstr11, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Unlike the JO layout, every section re-filters by date, because SKORepAll also holds
        ' rows that are in range only by delivery. Receipt sections (Sno 22 to 29) use RDate and
        ' payment sections (Sno 30 to 39) use DeliveryDate.
        Vstr1 = "Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,1 sno,Null [R.No],OrderNo OrderNoss,Metal into SKMAINREPPD" & Trim(Node_ID) & " from SKORepAll" & Trim(Node_ID) & " where Sno=0 and isnull(RDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & _
        " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,'BOOKING' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,0 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=0 and isnull(RDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & _
        " union all Select Top 2 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,10 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=0  and isnull(DeliveryDate,'')<>'' and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & _
        " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,'DELIVERED' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,11 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=0  and isnull(DeliveryDate,'')<>'' and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & _
        " union all Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,Convert(varchar,DeliveryDate,103) OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,12 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORepAll" & Trim(Node_ID) & " where Sno=0 and isnull(DeliveryDate,'')<>''  and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & _
        " union all Select Top 2 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,20 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAllOB" & Trim(Node_ID) & " " & _
        " union all Select Null [S.No],Null OrderNo,Null OrderDate,'OPENING' CusName,Null SubProName,sum(Ope_Amt) Adv_Amt,sum(Ope_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,sum(Ope_Wt) GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,21 sno,Null [R.No],Null OrderNoss,Metal from SKORepAllOB" & Trim(Node_ID) & " group by Metal " & _
        " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,22 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1 and isnull(RDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & _
        " union all Select Null [S.No],Null OrderNo,Null OrderDate,'RECEIPT' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,23 sno,Null [R.No],Null OrderNoss,Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1 and isnull(RDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' group by Metal " & _
        " union all Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,24 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1 and isnull(RDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & _
        " union all Select Null Nos,Null OrderNo,Null OrderDate,'TOTAL' CusName,Null SubProName,sum(Adv_Amt) Adv_Amt,sum(Adv_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,sum(Pieces) Pieces,sum(GrsWt) GrsWt,sum(NEtWt) NetWt,Null Remarks,Null Rate,sum(DiaWt) DiaWt,sum(StnWt) StnWt,sum(Amount) Amount,sum(DiaAmt) DiaAmt,sum(StnAmt) StnAmt,sum(Tax) Tax,sum(Total) Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,29 sno,Null [R.No],0 OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1  and isnull(RDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & _
        " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,30 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1 and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & _
        " union all Select Null [S.No],Null OrderNo,Null OrderDate,'PAYMENT' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,31 sno,Null [R.No],Null OrderNoss,Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1 and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' group by Metal " & _
        " union all Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,32 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1 and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & _
        " union all Select Null Nos,Null OrderNo,Null OrderDate,'TOTAL' CusName,Null SubProName,sum(Adv_Amt) Adv_Amt,sum(Adv_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,sum(Pieces) Pieces,sum(GrsWt) GrsWt,sum(NEtWt) NetWt,Null Remarks,Null Rate,sum(DiaWt) DiaWt,sum(StnWt) StnWt,sum(Amount) Amount,sum(DiaAmt) DiaAmt,sum(StnAmt) StnAmt,sum(Tax) Tax,sum(Total) Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,39 sno,Null [R.No],0 OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1  and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & _
        " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,998 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAllOB" & Trim(Node_ID) & " " & _
        " union all Select Null [S.No],Null OrderNo,Null OrderDate,'CLOSING' CusName,Null SubProName,sum(Clo_Amt) Adv_Amt,sum(Clo_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,sum(Clo_Wt) GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,999 sno,Null [R.No],Null OrderNoss,Metal from SKORepAllOB" & Trim(Node_ID) & "  group by Metal "

        ' Sno leads the sort, then branch, date and order number, so each block prints in its
        ' fixed place and the lines inside it run by branch and date. In this layout, OPENING and
        ' CLOSING also copy their weight into GrsWt, the column the final JR copy shows as Adv_Wt.
        Vstr1 = Vstr1 + " order by Sno,Branch,RDate,OrderNoss "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        '------------Customer Statement
        SKCLEAR("SKMAINCUSPD" + Trim(Node_ID), RepTranCon)
        ' Cnt is set to 0 and raised again when an estimate database exists, which gives the same
        ' pass count as the earlier sections.
        Cnt = 0
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        ' SKMainCusSum holds one row per customer and bill with opening, receipts, issues and
        ' closing. The customer statement layout near the end reads it.
        SKCLEAR("SKMainCusSum" + Trim(Node_ID), RepTranCon)
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            ' CusID turns a numeric short name into a sortable number, dropping any fraction:
            ' "12.7" gives 12, while a non-numeric one such as "A12" gives 9999999999 and sorts
            ' after all numeric ones. CustID keeps the raw short name.
            Vstr1 = Vstr1 & " " & _
            "select " & _
            "(select top 1 (case when ISNUMERIC(Oper_ShName) = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) from " & MAINDB + ".Dbo.Customer where CusCode=D.CusCode) CusID," & _
            "(select top 1 Oper_ShName from " & MAINDB + ".Dbo.Customer where CusCode=D.CusCode) CustID,"
            Vstr1 = Vstr1 & "(select top 1 CusName from " & MAINDB + ".Dbo.Customer where CusCode=D.CusCode) CusName,"
            Vstr1 = Vstr1 & "(select top 1 Cell from " & MAINDB + ".Dbo.Customer where CusCode=D.CusCode) Cell,"
            ' For each bill, the earliest posting date becomes BillDate and the latest due date is
            ' kept.
            Vstr1 = Vstr1 & "min(RDate) BillDate,"
            Vstr1 = Vstr1 & "BillNo,Null Remarks,"
            Vstr1 = Vstr1 & "max(DueDate) DueDate,CusCode,"
            ' Issues count positive and receipts negative, giving what the customer owes. Example:
            ' 10000 billed before the range and 4000 received inside it gives OpeAmt 10000, Rec
            ' 4000, Iss 0 and CloAmt 6000.
            Vstr1 = Vstr1 & "SUM(case when RDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='I' then Amount else -Amount end) else 0 end) OpeAmt,"
            Vstr1 = Vstr1 & "SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Amount else 0 end) Rec,"
            Vstr1 = Vstr1 & "SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Amount else 0 end) Iss,"
            ' CloAmt has no date condition of its own, because the WHERE clause already limits the
            ' rows to the to-date.
            Vstr1 = Vstr1 & "SUM(Case when RecIss='I' then Amount else -Amount end) CloAmt,"
            Vstr1 = Vstr1 & "Null RecIssNos,"
            Vstr1 = Vstr1 & "Null RefSalesManName "
            ' Only pass 0 names the target table; this If does the job IIf does in the other
            ' loops.
            If i = 0 Then
                Vstr1 = Vstr1 + " into " + RepTranDB + ".dbo.SKMainCusSum" & Trim(Node_ID)
            End If
            Vstr1 = Vstr1 & " from " & NCon(i) & "Outstanding D "
            ' Only entries on or before the to-date are read, and only for customers whose master
            ' category is CUSTOMER.
            Vstr1 = Vstr1 & " where isnull(de,'')<>'Y'  and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode in(select cuscode from " & MAINDB + ".Dbo.customer where category='CUSTOMER')"
            Vstr1 = Vstr1 + TCuscodeD
            Vstr1 = Vstr1 & " and isnull(BillNo,'') not like 'JO%' and isnull(BillNo,'') not like 'JR%'"
            ' The inner list keeps bills with a non-zero overall balance or any entry in range. It
            ' has no branch filter; the branch filter applies to the outer rows. JO and JR bills
            ' are excluded on both levels, so order advances stay out of customer dues.
            Vstr1 = Vstr1 & " and BillNo in(select BillNo from " & NCon(i) & "Outstanding where ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Vstr1 = Vstr1 & " and isnull(BillNo,'') not like 'JO%' and isnull(BillNo,'') not like 'JR%'"
            Vstr1 = Vstr1 & " group by CusCode,BillNo "
            ' A bill is kept when its balance up to the to-date is non-zero or it has an entry in
            ' the range. Example: a bill issued for 5000 and fully received before the range nets
            ' 0 and has no entry in range, so it is left out.
            Vstr1 = Vstr1 & " having (isnull(SUM(Case when RecIss='I' then Amount else -Amount end),0)<>0 "
            Vstr1 = Vstr1 & " or isnull(SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then 1 else 0 end),0)<>0) "
            ' The bracket closes the BillNo IN subquery; the GROUP BY that follows belongs to the
            ' outer query.
            Vstr1 = Vstr1 & ")"
            Vstr1 = Vstr1 & " group by CusCode,BillNo "
            Vstr1 = Vstr1 & " having "
            ' Rows whose opening, receipts, issues and closing are all zero are dropped.
            Vstr1 = Vstr1 & " (isnull(SUM(case when RDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='I' then Amount else -Amount end) else 0 end),0)<>0 or"
            Vstr1 = Vstr1 & " isnull(SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Amount else 0 end),0)<>0 or"
            Vstr1 = Vstr1 & " isnull(SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Amount else 0 end),0)<>0 or"
            Vstr1 = Vstr1 & " isnull(SUM(Case when RecIss='I' then Amount else -Amount end),0)<>0)"
        Next
        ' The final ORDER BY sorts both passes together, earliest bill first.
        Vstr1 = Vstr1 & " Order by BillDate,BillNo,CusID,CustId"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            ' One row per sub-product and branch for tagged gold issues in range. Quantities are
            ' summed, and RDate and RecIssNo take the largest value in each group. The group names
            ' are looked up through the chain SubProduct, Product, ProductGroup, StockGroup, and
            ' MetalName through the product's own metal.
            Vstr1 = Vstr1 & " " & _
            "select '" & Trim(PrintDates) & "' PrintDates" & _
            ",Max(RDate) RDate,Max(RecIssNo) RecIssNo" & _
            ",Branch" & _
            ",Null TagID" & _
            ",(select top 1 StockGroup from " + MAINDB + ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " + MAINDB + ".Dbo.ProductGroup where ProductGroupCode=" & _
            "(select top 1 ProductGroupCode from " + MAINDB + ".Dbo.Product where ProCode=" & _
            "(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode)))) StockGroup," & _
            "(select top 1 ProductGroup from " + MAINDB + ".Dbo.ProductGroup where ProductGroupCode=" & _
            "(select top 1 ProductGroupCode from " + MAINDB + ".Dbo.Product where ProCode=" & _
            "(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode))) ProductGroup," & _
            "(select top 1 ProName from " + MAINDB + ".Dbo.Product where ProCode=(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode)) ProName," & _
            "(select top 1 SubProName from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode) SubProName," & _
            "(select top 1 Branch from " + MAINDB + ".Dbo.Branch where BranchCode=D.Branch) BranchName, " & _
            "(Select Top 1 MetalName from " + MAINDB + ".dbo.Metal where MetalCode=(select top 1 Metal from " + MAINDB + ".Dbo.Product where ProCode=(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode))) MetalName," & _
            "Null Maker, " & _
            "sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(Lessweight) Lessweight,sum(DiaWtCt) DiaWtCt,sum(Total) Amount"
            Vstr1 = Vstr1 & " " & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKSalPrints" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "sales d where ISNULL(de,'')<>'Y' "
            ' This query takes gold ('G') tagged sales only. Non-gold tagged sales go to
            ' SKSalPrints1, and untagged ones go to SKHomeSalPrints.
            Vstr1 = Vstr1 & " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Metal in('G') and isnull(TagId,'')<>'' "
            Vstr1 = Vstr1 & TCuscodeD
            ' Grouping by SubCode and Branch only means different bills for the same item merge
            ' into one line.
            Vstr1 = Vstr1 & " group by D.SubCode,D.Branch "
        Next
        ' PrintDates is the same in every row, so the sort in effect runs by product group,
        ' product and sub-product.
        Vstr1 = Vstr1 & " Order by PrintDates,ProductGroup,ProName,SubProName"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Branch 2 rows are relabelled as branch 1 with a fixed branch name. The later regrouping
        ' into SKSalPrints sums the resulting duplicate lines.
        Vstr1 = "UpDate SKSalPrints" & Trim(Node_ID) & " Set Branch=1,BranchName='SALEM' where branch=2 "
        ' This runs on RepTranCon because the work table lives in the report database and is named
        ' without a database prefix.
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        '--------NOG-----
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            ' The columns match the gold query in number and order, so the two work tables can be
            ' regrouped by matching statements at the end.
            Vstr1 = Vstr1 & " " & _
            "select '" & Trim(PrintDates) & "' PrintDates" & _
            ",Max(RDate) RDate,Max(RecIssNo) RecIssNo" & _
            ",Branch" & _
            ",Null TagID" & _
            ",(select top 1 StockGroup from " + MAINDB + ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " + MAINDB + ".Dbo.ProductGroup where ProductGroupCode=" & _
            "(select top 1 ProductGroupCode from " + MAINDB + ".Dbo.Product where ProCode=" & _
            "(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode)))) StockGroup," & _
            "(select top 1 CusName from " + MAINDB + ".Dbo.Customer where CusCode=D.Maker) ProductGroup," & _
            "(select top 1 ProName from " + MAINDB + ".Dbo.Product where ProCode=(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode)) ProName," & _
            "(select top 1 SubProName from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode) SubProName," & _
            "(select top 1 Branch from " + MAINDB + ".Dbo.Branch where BranchCode=D.Branch) BranchName, " & _
            "(Select Top 1 MetalName from " + MAINDB + ".dbo.Metal where MetalCode=(select top 1 Metal from " + MAINDB + ".Dbo.Product where ProCode=(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode))) MetalName," & _
            "Null Maker, " & _
            "sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(Lessweight) Lessweight,sum(DiaWtCt) DiaWtCt,sum(Total) Amount"
            Vstr1 = Vstr1 & " " & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKSalPrints1" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "sales d where ISNULL(de,'')<>'Y' "
            ' Metal not in ('G') also drops rows with a null Metal, because NOT IN gives unknown
            ' for null.
            Vstr1 = Vstr1 & " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and Metal not in('G') and isnull(TagId,'')<>'' "
            Vstr1 = Vstr1 & TCuscodeD
            ' Maker is a grouping key, and the maker's customer name is stored in the ProductGroup
            ' column, so non-gold lines group by maker.
            Vstr1 = Vstr1 & " group by D.SubCode,D.Branch,D.Maker "
        Next
        Vstr1 = Vstr1 & " Order by PrintDates,ProductGroup,ProName,SubProName"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Applies to SKSalPrints1 the same branch 2 to branch 1 relabel that the gold table
        ' received.
        Vstr1 = "UpDate SKSalPrints1" & Trim(Node_ID) & " Set Branch=1,BranchName='SALEM' where branch=2 "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' StockGroup is blanked so the later grouping by StockGroup cannot split one maker's
        ' lines.
        Vstr1 = "UpDate SKSalPrints1" & Trim(Node_ID) & " Set StockGroup=''"
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        ' The node table built next lists discount figures per bill. The shared SKDiscPrints is
        ' cleared and copied only at the very end of the data steps.
        SKCLEAR("SKDiscPrints" + Trim(Node_ID), RepTranCon)
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            ' Rows are per bill and metal, split further by the grouping below. PerGm is total
            ' discount divided by total weight. For gold only, Percentage is PerGm divided by the
            ' average rate, times 100. Example: discount 500 on 10 g at rate 5000 gives PerGm
            ' 50.00 and Percentage 1.00. Both stay null when the weight sums to zero, and
            ' Percentage also when the average rate is zero. UpTime joins the latest update date
            ' with the earliest update time, shown like 2:30PM.
            Vstr1 = Vstr1 & " select Metal" & _
            ",(select top 1 MetalName from " & MAINDB + ".Dbo.Metal where MetalCode=D.Metal) MetalName,(select top 1 MetalOrder from " & MAINDB + ".Dbo.Metal where MetalCode=D.Metal) MetalOrder," & _
            " Branch,(select top 1 Branch from " & MAINDB + ".Dbo.Branch where BranchCode=D.Branch) BranchName," & _
            " (select top 1 OperName from " & MAINDB + ".Dbo.Operator where Oper_Code=D.UpStaff) AuthorisedPerson,sum(Pieces) Pieces,sum(Weight) Weight,RecIssNo BillNos,sum(Amount) BillAmount,sum(Tax) Tax,sum(Total) Total,sum(TotalBeforedisc) TotalBeforedisc,sum(Discount) Discount,RDate,cast(Avg(Rate) as decimal(15,2)) Rate," & _
            " cast((case when isnull(sum(isnull(Weight,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(Weight,0)),0) end) as decimal(15,2)) PerGm," & _
            " (case when ISNULL(Metal,'')='G' then cast(cast((case when isnull(sum(isnull(Weight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(Weight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,convert(varchar,Max(UpDated),103) + '  ' + LTrim(Right(CONVERT(VARCHAR(20), min(UpTime), 100),7)) UpTime " & _
            "  " & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKDiscPrints" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "sales D where ISNULL(de,'')<>'Y' "
            Vstr1 = Vstr1 & " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Vstr1 = Vstr1 & TCuscodeD
            ' YearControl and UpStaff are grouping keys too, so one RecIssNo can yield more than
            ' one row.
            Vstr1 = Vstr1 & " group by recissno,BillNo,Branch,RDate,Metal,YearControl,UpStaff"
        Next
        ' The rows are sorted by metal code, then bill number, across both passes.
        Vstr1 = Vstr1 & " order by Metal,recissno"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        ' The per-node tables SKTAGSTK21, SKInsRepMain1, SKMAINABSREP and SKMAINSAVAbstruct read
        ' further down are not created in this method. These steps must stay ahead of the
        ' statements that read them. Each step stops the run when it returns False.
        If StockSum(PrintDates) = False Then
            MsgBox("Stock Summary Create Error Kindly ReTry") : Exit Sub
        End If
        If Stock(PrintDates) = False Then
            MsgBox("Stock Create Error Kindly ReTry") : Exit Sub
        End If
        If StockInward(PrintDates) = False Then
            MsgBox("Stock InWard Create Erro Kindly ReTry") : Exit Sub
        End If
        If StockOutward(PrintDates) = False Then
            MsgBox("Stock OutWard Create Erro Kindly ReTry") : Exit Sub
        End If
        If InspectionStockSum(PrintDates) = False Then
            MsgBox("Inspection Stock Summary Create Error Kindly ReTry") : Exit Sub
        End If
        ' NewView's failure shows the general create message, whereas the other helpers each name
        ' their own step.
        If NewView(PrintDates) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        If SavOutStanding(PrintDates) = False Then
            MsgBox("Savings Create Error Kindly ReTry") : Exit Sub
        End If
        ' The sales summary covers issued bills in range per branch and metal, with the tax split
        ' into CGST, SGST and IGST.
        SKCLEAR("SKMainSalSum" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKMainSalSum", RepTranCon)
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,Branch,Metal,sum(Pieces) Pieces,sum(Weight) GrsWeight,sum(NetWeight) NetWeight,sum(Amount) Amount,"
            ' Tax that is not OTHERSTATE is split in half into CGST and SGST, while OTHERSTATE tax
            ' goes whole to IGST. Example: Tax 300 gives 150/150/0 intra-state and 0/0/300 for
            ' OTHERSTATE.
            Vstr1 = Vstr1 & "sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) CGST,"
            Vstr1 = Vstr1 & "sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) SGST,"
            Vstr1 = Vstr1 & "sum(case when isnull(TaxType,'')='OTHERSTATE' then Tax else 0 end) IGST,sum(Total) Total,"
            ' BillCount counts distinct bills within one source only; local and estimate rows
            ' remain separate rows.
            Vstr1 = Vstr1 & "COUNT(distinct billno) BillCount,(Select top 1 MetalOrder from " & MAINDB + ".Dbo.Metal where MetalCode=D.Metal) MetalOrder,"
            Vstr1 = Vstr1 & "(Select top 1 MetalName from " & MAINDB + ".Dbo.Metal where MetalCode=D.Metal) MetalName,"
            Vstr1 = Vstr1 & "(Select top 1 Branch from " & MAINDB + ".Dbo.Branch where BranchCode=D.Branch) BranchName"
            Vstr1 = Vstr1 & " " & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKMainSalSum" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "sales D where reciss='I' and isnull(de,'')<>'Y' " & _
            " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Vstr1 = Vstr1 + TCuscodeD
            Vstr1 = Vstr1 & " group by Branch,Metal "
        Next
        ' The sort uses the MetalOrder select-list alias, which ORDER BY is allowed to reference.
        Vstr1 = Vstr1 & " Order by MetalOrder"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Tax summary of issued sales per tax rate. Branch is fixed at 0 and BranchName is empty,
        ' so all chosen branches merge into one line per rate.
        SKCLEAR("SKMainSalTaxSum" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKMainSalTaxSum", RepTranCon)
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            ' Gives one row per TaxPer per source. With the estimate database the same TaxPer can
            ' appear twice, and the later copy into SKMainSalTaxSum regroups them.
            Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,0 Branch,TaxPer" & _
            ",sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) CGST" & _
            ",sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) SGST" & _
            ",sum(case when isnull(TaxType,'')='OTHERSTATE' then Tax else 0 end) IGST" & _
            ",' % ' Details" & _
            ",SUM(case when RecIss='I' then Amount else -Amount end) Amount" & _
            ",'' BranchName " & _
            IIf(i = 0, " into " + RepTranDB + ".Dbo.SKMainSalTaxSum" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "sales D where ISNULL(De,'')<>'Y' and RecIss='I'  and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' Since only RecIss 'I' rows are read, the signed Amount sum is simply the issued
            ' amount.
            Vstr1 = Vstr1 + TCuscodeD
            ' For SRRE0, branch 2 is excluded from the tax-rate summary even when the branch list
            ' includes it.
            If UCase(Trim(compcode)) = "SRRE0" Then
                ' Added after TCuscodeD, so this exclusion holds even when no branch was picked.
                Vstr1 = Vstr1 & " and isnull(Branch,0) not in(2)"
            End If
            Vstr1 = Vstr1 & " group by TaxPer"
        Next
        Vstr1 = Vstr1 & " Order by TaxPer"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Collections against sales give one row per flag and bill type, covering payment lines
        ' whose bill was issued in the range.
        SKCLEAR("SKMainSalRecSum" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKMainSalRecSum", RepTranCon)
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            ' Details is the flag's description from the Flag master. Amount counts issues as
            ' positive and receipts as negative.
            Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,0 Branch,BillType,Flag" & _
            ",(Select Top 1 FlagDetail from " & MAINDB + ".Dbo.Flag where Flag=D.Flag) Details,SUM(case when RecIss='I' then Amount else -Amount end) Amount"
            Vstr1 = Vstr1 & ",'' BranchName "
            ' A collection line counts only when its own date is in range and its BillNo belongs
            ' to a bill issued in range. The branch clause that follows filters the collection row
            ' itself.
            Vstr1 = Vstr1 & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKMainSalRecSum" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "collection D where BillNo in(select BillNo from " & NCon(i) & "Sales D where ISNULL(De,'')<>'Y' and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ) and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  "
            Vstr1 = Vstr1 + TCuscodeD
            ' Flags RO, P, S and T are left out of the payment breakdown.
            Vstr1 = Vstr1 & " and ISNULL(De,'')<>'Y' and flag not in('RO','P','S','T') group by Flag,BillType "
        Next
        Vstr1 = Vstr1 & " Order by Branch,Flag"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' The purchase summary has the same figures as the sales summary, but for RecIss 'R' rows.
        ' It is also grouped by ProCode, so each stock type gets its own row.
        SKCLEAR("SKMainPurSum" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKMainPurSum", RepTranCon)
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,Branch,Metal,sum(Pieces) Pieces,sum(Weight) GrsWeight,sum(NetWeight) NetWeight,sum(Amount) Amount,"
            Vstr1 = Vstr1 & "sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) CGST,"
            Vstr1 = Vstr1 & "sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) SGST,"
            Vstr1 = Vstr1 & "sum(case when isnull(TaxType,'')='OTHERSTATE' then Tax else 0 end) IGST,sum(Total) Total,"
            Vstr1 = Vstr1 & "COUNT(distinct billno) BillCount,(Select top 1 MetalOrder from " & MAINDB + ".Dbo.Metal where MetalCode=D.Metal) MetalOrder,"
            Vstr1 = Vstr1 & "(Select top 1 MetalName from " & MAINDB + ".Dbo.Metal where MetalCode=D.Metal) MetalName,"
            ' StockType is looked up by using the row's ProCode as the stock-type code.
            Vstr1 = Vstr1 & "(select top 1 StockType from " & MAINDB + ".Dbo.StockType where StockTypeCode=D.ProCode) StockType"
            Vstr1 = Vstr1 & ",(Select top 1 Branch from " & MAINDB + ".Dbo.Branch where BranchCode=D.Branch) BranchName "
            Vstr1 = Vstr1 & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKMainPurSum" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "sales D where reciss='R' and isnull(de,'')<>'Y' " & _
            " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Vstr1 = Vstr1 + TCuscodeD
            Vstr1 = Vstr1 & " group by Branch,Metal,ProCode "
        Next
        Vstr1 = Vstr1 & " Order by MetalOrder"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        SKCLEAR("SKMainPurTaxSum" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKMainPurTaxSum", RepTranCon)
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,0 Branch,TaxPer" & _
            ",sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) CGST" & _
            ",sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) SGST" & _
            ",sum(case when isnull(TaxType,'')='OTHERSTATE' then Tax else 0 end) IGST" & _
            ",' % ' Details" & _
            ",SUM(case when RecIss='R' then Amount else -Amount end) Amount"
            Vstr1 = Vstr1 & ",'' BranchName "
            ' Only RecIss='R' rows are read, so Amount, which is positive for 'R', comes out as
            ' the receipt total.
            Vstr1 = Vstr1 & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKMainPurTaxSum" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "Sales D where ISNULL(De,'')<>'Y' and RecIss='R'  and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Vstr1 = Vstr1 + TCuscodeD
            If UCase(Trim(compcode)) = "SRRE0" Then
                Vstr1 = Vstr1 & " and isnull(Branch,0) not in(2)"
            End If
            Vstr1 = Vstr1 & " group by TaxPer "
        Next
        Vstr1 = Vstr1 & " Order by TaxPer"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Payments against purchases cover bills received in range, less bills that also have an
        ' issue line in range.
        SKCLEAR("SKMainPurRecSum" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKMainPurRecSum", RepTranCon)
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,0 Branch,BillType,Flag" & _
            ",(Select Top 1 FlagDetail from " & MAINDB + ".Dbo.Flag where Flag=D.Flag) Details,SUM(case when RecIss='R' then Amount else -Amount end) Amount"
            Vstr1 = Vstr1 & ",'' BranchName "
            ' The inner NOT IN drops bills that also have an issue line in range. Their
            ' collections are already counted in SKMainSalRecSum, so they are not counted under
            ' purchases as well.
            Vstr1 = Vstr1 & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKMainPurRecSum" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "collection D where BillNo in(select BillNo from " & NCon(i) & "Sales D where ISNULL(De,'')<>'Y' and RecIss='R'  and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and BillNo not in(select BillNo from " & NCon(i) & "Sales D where ISNULL(De,'')<>'Y' and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' )) " & _
            " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Vstr1 = Vstr1 + TCuscodeD
            Vstr1 = Vstr1 & " and ISNULL(De,'')<>'Y' and flag not in('RO','P','S','T')  group by Flag,BillType"
        Next
        Vstr1 = Vstr1 & " Order by Branch,Flag"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Other-issue summary from OthIssue, with one row per branch, metal, tag, sub-product,
        ' staff member and bill remark.
        SKCLEAR("SKMainOISum" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKMainOISum", RepTranCon)
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            ' EmpName is the operator named by UpStaff, and Remarks comes from BillRemarks. Both
            ' are grouping keys, so each staff member and remark gets its own line.
            Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,Branch,Metal,TagId," & _
            "(select top 1 StockGroup from " + MAINDB + ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " + MAINDB + ".Dbo.ProductGroup where ProductGroupCode=" & _
            "(select top 1 ProductGroupCode from " + MAINDB + ".Dbo.Product where ProCode=" & _
            "(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode)))) StockGroup," & _
            "(select top 1 ProductGroup from " + MAINDB + ".Dbo.ProductGroup where ProductGroupCode=" & _
            "(select top 1 ProductGroupCode from " + MAINDB + ".Dbo.Product where ProCode=" & _
            "(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode))) ProductGroup," & _
            "(select top 1 ProName from " + MAINDB + ".Dbo.Product where ProCode=(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode)) ProName," & _
            "(select top 1 SubProName from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode) SubProName," & _
            " sum(Pieces) Pieces,sum(Weight) GrsWeight,sum(NetWeight) NetWeight,sum(Amount) Amount," & _
            " sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) CGST," & _
            " sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) SGST," & _
            " sum(case when isnull(TaxType,'')='OTHERSTATE' then Tax else 0 end) IGST,sum(Total) Total," & _
            " COUNT(distinct billno) BillCount,(Select top 1 MetalOrder from " + MAINDB + ".Dbo.Metal where MetalCode=D.Metal) MetalOrder," & _
            " (Select top 1 MetalName from " + MAINDB + ".Dbo.Metal where MetalCode=D.Metal) MetalName" & _
            " ,(Select top 1 Branch from " + MAINDB + ".Dbo.Branch where BranchCode=D.Branch) BranchName" & _
            ",(Select top 1 OperName from " + MAINDB + ".Dbo.Operator where Oper_Code=D.UpStaff) EmpName,BillRemarks Remarks"

            ' OthIssue has no RecIss filter here, so every non-deleted line dated in the range is
            ' counted.
            Vstr1 = Vstr1 & " " & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKMainOISum" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "OthIssue D where isnull(de,'')<>'Y' " & _
            " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Vstr1 = Vstr1 + TCuscodeD
            Vstr1 = Vstr1 & " group by Branch,Metal,TagId,SubCode,UpStaff,BillRemarks"
        Next
        Vstr1 = Vstr1 & " Order by MetalOrder,SubProName"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' The deletion summary covers rows marked de 'Y' in range from sales issues, sales
        ' receipts, collections and DPurchase, all in one column layout.
        SKCLEAR("SKMainDelRepSum" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKMainDelRepSum", RepTranCon)
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            ' RecIssNo and DeStaff are grouping keys, so each deleted bill gets its own line,
            ' showing who deleted it and the reason given.
            Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,RecIssNo,Branch,Metal,sum(Pieces) Pieces,sum(Weight) GrsWeight,sum(NetWeight) NetWeight,sum(Amount) Amount,"
            Vstr1 = Vstr1 & " sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) CGST,"
            Vstr1 = Vstr1 & " sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) SGST,"
            Vstr1 = Vstr1 & " sum(case when isnull(TaxType,'')='OTHERSTATE' then Tax else 0 end) IGST,sum(Total) Total,"
            Vstr1 = Vstr1 & " sum(Discount) Discount,"
            Vstr1 = Vstr1 & " COUNT(distinct billno) BillCount,(Select top 1 MetalOrder from " + MAINDB + ".Dbo.Metal where MetalCode=D.Metal) MetalOrder,"
            Vstr1 = Vstr1 & " (Select top 1 MetalName from " + MAINDB + ".Dbo.Metal where MetalCode=D.Metal) MetalName"
            Vstr1 = Vstr1 & " ,(Select top 1 Branch from " + MAINDB + ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
            Vstr1 = Vstr1 & " (Select top 1 OperName from " + MAINDB + ".Dbo.Operator where Oper_Code=D.DeStaff) EmpName,DelReason"
            ' The deletion summary has four arms:
            Vstr1 = Vstr1 & " " & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKMainDelRepSum" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "sales D where reciss='I' and ISNULL(de,'')='Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Vstr1 = Vstr1 + TCuscodeD
            Vstr1 = Vstr1 & " group by Branch,Metal,RecIssNo,destaff,DelReason"
            ' Vstr1 always holds the issue arm at this point, so the separator is always added
            ' before the receipt arm.
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,RecIssNo,Branch,Metal,sum(Pieces) Pieces,sum(Weight) GrsWeight,sum(NetWeight) NetWeight,sum(Amount) Amount,"
            Vstr1 = Vstr1 & " sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) CGST,"
            Vstr1 = Vstr1 & " sum(case when isnull(TaxType,'')<>'OTHERSTATE' then (case when isnull(Tax,0)<>0 then isnull(Tax,0)/2 else 0 end) else 0 end) SGST,"
            Vstr1 = Vstr1 & " sum(case when isnull(TaxType,'')='OTHERSTATE' then Tax else 0 end) IGST,sum(Total) Total,"
            Vstr1 = Vstr1 & " sum(Discount) Discount,"
            Vstr1 = Vstr1 & " COUNT(distinct billno) BillCount,(Select top 1 MetalOrder from " + MAINDB + ".Dbo.Metal where MetalCode=D.Metal) MetalOrder,"
            Vstr1 = Vstr1 & " (Select top 1 MetalName from " + MAINDB + ".Dbo.Metal where MetalCode=D.Metal) MetalName"
            Vstr1 = Vstr1 & " ,(Select top 1 Branch from " + MAINDB + ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
            Vstr1 = Vstr1 & " (Select top 1 OperName from " + MAINDB + ".Dbo.Operator where Oper_Code=D.DeStaff) EmpName,DelReason"
            ' Deleted receipt lines are listed only for bills with no deleted issue line in range,
            ' so a bill deleted on both sides appears once, under its issue lines.
            Vstr1 = Vstr1 & " from " & NCon(i) & "sales D where reciss='R' and ISNULL(de,'')='Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Vstr1 = Vstr1 & " and billno not in(select distinct BillNo from " & NCon(i) & "sales where reciss='I' and ISNULL(de,'')='Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The bare TCuscodeB form goes inside this subquery because its sales table has no
            ' alias. The closing bracket ends the NOT IN list.
            Vstr1 = Vstr1 + TCuscodeB & ")"
            Vstr1 = Vstr1 + TCuscodeD
            Vstr1 = Vstr1 & " group by Branch,Metal,RecIssNo,destaff,DelReason"
            Vstr1 = Vstr1 & " union all "
            ' Deleted collection lines carry no metal or weight. Amount and Total are each half
            ' the summed amount, so 1000 shows as 500, and the entry point fills the MetalName
            ' column.
            Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,RecIssNo,Branch,Null Metal,Null Pieces,Null GrsWeight,Null NetWeight,sum(Amount)/2 Amount, "
            Vstr1 = Vstr1 & " Null CGST, Null SGST, Null IGST,sum(Amount)/2 Total, Null Discount, COUNT(distinct billno) BillCount,Null MetalOrder,Entrypoint MetalName ,(Select top 1 Branch from " + MAINDB + ".Dbo.Branch where BranchCode=D.Branch) BranchName, (Select top 1 OperName from " + MAINDB + ".Dbo.Operator where Oper_Code=D.DeStaff) EmpName,isnull(Entrypoint,'') + ' ' +DelReason"
            Vstr1 = Vstr1 & " from " & NCon(i) & "collection D where ISNULL(de,'')='Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            Vstr1 = Vstr1 & " and ISNULL(entrypoint,'') not in('SALES','ORDER DELIVERY')  "
            Vstr1 = Vstr1 + TCuscodeD
            ' The grouping uses the entry point in place of metal. The entry point text also
            ' prefixes the reason in the last column: entry point RECEIPTS with reason WRONG gives
            ' "RECEIPTS WRONG".
            Vstr1 = Vstr1 & " group by Branch,Entrypoint,RecIssNo,destaff,DelReason"
            Vstr1 = Vstr1 & " union all "
            Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,RecIssNo,Branch,Null Metal,Null Pieces,Null GrsWeight,Null NetWeight,sum(Amount)/2 Amount, "
            Vstr1 = Vstr1 & " Null CGST, Null SGST, Null IGST,sum(Amount)/2 Total, Null Discount, COUNT(distinct billno) BillCount,Null MetalOrder,Entrypoint MetalName ,(Select top 1 Branch from " + MAINDB + ".Dbo.Branch where BranchCode=D.Branch) BranchName, (Select top 1 OperName from " + MAINDB + ".Dbo.Operator where Oper_Code=D.DeStaff) EmpName,isnull(Entrypoint,'') + ' ' + DelReason"
            ' Deleted DPurchase lines follow the same layout and rules as the deleted collection
            ' lines above.
            Vstr1 = Vstr1 & " from " & NCon(i) & "DPurchase D where ISNULL(de,'')='Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            Vstr1 = Vstr1 & " and ISNULL(entrypoint,'') not in('SALES','ORDER DELIVERY')  "
            Vstr1 = Vstr1 + TCuscodeD
            Vstr1 = Vstr1 & " group by Branch,Entrypoint,RecIssNo,destaff,DelReason"
        Next
        ' Rows with a null MetalOrder, which includes every collection and DPurchase row, sort
        ' first, because SQL Server places nulls lowest in ascending order.
        Vstr1 = Vstr1 & " Order by MetalOrder"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        ' Unlike the two tagged tables, this one is neither relabelled nor regrouped; it is copied
        ' as it stands at the end.
        SKCLEAR("SKHomeSalPrints" + Trim(Node_ID), RepTranCon)
        SKCLEAR("SKHomeSalPrints", RepTranCon)
        If Trim(StrEstimate) <> "" Then
            Cnt = 1
        End If
        Vstr1 = ""
        For i = 0 To Cnt
            NCon(i) = ""
            If i = 1 Then
                NCon(i) = StrEstimate
            End If
            If Trim(Vstr1) <> "" Then
                Vstr1 = Vstr1 & " union all "
            End If
            ' Untagged sales only, one row per sub-product, branch and bill.
            Vstr1 = Vstr1 & " " & _
            "select '" & Trim(PrintDates) & "' PrintDates" & _
            ",Max(RDate) RDate,RecIssNo" & _
            ",Branch" & _
            ",Null TagID" & _
            ",(select top 1 StockGroup from " + MAINDB + ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " + MAINDB + ".Dbo.ProductGroup where ProductGroupCode=" & _
            "(select top 1 ProductGroupCode from " + MAINDB + ".Dbo.Product where ProCode=" & _
            "(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode)))) StockGroup," & _
            "(select top 1 ProductGroup from " + MAINDB + ".Dbo.ProductGroup where ProductGroupCode=" & _
            "(select top 1 ProductGroupCode from " + MAINDB + ".Dbo.Product where ProCode=" & _
            "(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode))) ProductGroup," & _
            "(select top 1 ProName from " + MAINDB + ".Dbo.Product where ProCode=(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode)) ProName," & _
            "(select top 1 SubProName from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode) SubProName," & _
            "(select top 1 Branch from " + MAINDB + ".Dbo.Branch where BranchCode=D.Branch) BranchName, " & _
            "(Select Top 1 MetalName from " + MAINDB + ".dbo.Metal where MetalCode=(select top 1 Metal from " + MAINDB + ".Dbo.Product where ProCode=(select top 1 ProCode from " + MAINDB + ".Dbo.SubProduct where SubCode=D.SubCode))) MetalName," & _
            "Null Maker, " & _
            "sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(Lessweight) Lessweight,sum(DiaWtCt) DiaWtCt,sum(Total) Amount"
            Vstr1 = Vstr1 & " " & IIf(i = 0, " into " + RepTranDB + ".Dbo.SKHomeSalPrints" & Trim(Node_ID) & " ", "") & _
            " from " & NCon(i) & "sales d where ISNULL(de,'')<>'Y' "
            Vstr1 = Vstr1 & " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(TagId,'')='' "
            Vstr1 = Vstr1 + TCuscodeD
            ' RecIssNo in the grouping gives one row per bill, whereas the tagged tables merge
            ' bills.
            Vstr1 = Vstr1 & " group by D.SubCode,D.Branch,D.RecIssNo"
        Next
        Vstr1 = Vstr1 & " Order by PrintDates,ProductGroup,ProName,SubProName,RecIssNo"
        If SKCREATE(Vstr1, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Created fresh each run after being cleared at the start. It holds a single row with this
        ' run's PrintDates; the ReportName and Rep columns stay null.
        If SKCREATE("Create table SKSalPDates (PrintDates varchar(100),ReportName1 Varchar(100),ReportName2 Varchar(100),Sno int," & _
        "Rep3 Varchar(100),Rep4 Varchar(100),Rep5 Varchar(100),Rep6 Varchar(100),Rep7 Varchar(100)," & _
        "Rep8 Varchar(100),Rep9 Varchar(100),Rep10 Varchar(100),Rep11 Varchar(100),Rep12 Varchar(100)," & _
        "Rep13 Varchar(100),Rep14 Varchar(100),Rep15 Varchar(100),Rep16 Varchar(100),Rep17 Varchar(100)," & _
        "Rep18 Varchar(100),Rep19 Varchar(100),Rep20 Varchar(100))", RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        If SKCREATE("Insert into SKSalPDates (PrintDates) values ('" & Trim(PrintDates) & "')", RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Summary mode groups at product-group level and repeats the group name in ProName and
        ' SubProName, so both modes share one column set. RepV is 0 for detail and 1 for summary.
        If ChkSummary.Checked = False Then
            ' Grouping here also merges rows from the local and estimate passes that share a
            ' branch and product.
            Vstr1 = "Select PrintDates,Null RDate,Null RecIssNo,Branch,Null TagId,StockGroup,ProductGroup,ProName,SubProName,BranchName,MetalName,Null Maker," & _
            " sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(Lessweight) Lessweight,sum(DiaWtCt) DiaWtCt,sum(Amount) Amount,0 RepV into SKSalPrints from SKSalPrints" & Trim(Node_ID) & " " & _
            " group by BranchName,Branch,PrintDates,StockGroup,ProductGroup,ProName,SubProName,MetalName"
        Else
            Vstr1 = "Select PrintDates,Null RDate,Null RecIssNo,Branch,Null TagId,StockGroup,ProductGroup,ProductGroup ProName,ProductGroup SubProName,BranchName,MetalName,Null Maker," & _
            " sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(Lessweight) Lessweight,sum(DiaWtCt) DiaWtCt,sum(Amount) Amount,1 RepV into SKSalPrints from SKSalPrints" & Trim(Node_ID) & " " & _
            " group by BranchName,Branch,PrintDates,StockGroup,ProductGroup,MetalName"
        End If
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        If ChkSummary.Checked = False Then
            ' The non-gold table is regrouped the same way. Its ProductGroup holds the maker name
            ' and its StockGroup was blanked, so summary mode gives one line per maker and metal.
            Vstr1 = "Select PrintDates,Null RDate,Null RecIssNo,Branch,Null TagId,StockGroup,ProductGroup,ProName,SubProName,BranchName,MetalName,Null Maker," & _
            " sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(Lessweight) Lessweight,sum(DiaWtCt) DiaWtCt,sum(Amount) Amount,0 RepV into SKSalPrints1 from SKSalPrints1" & Trim(Node_ID) & " " & _
            " group by Branch,BranchName,PrintDates,StockGroup,ProductGroup,ProName,SubProName,MetalName"
        Else
            Vstr1 = "Select PrintDates,Null RDate,Null RecIssNo,Branch,Null TagId,StockGroup,ProductGroup,ProductGroup ProName,ProductGroup SubProName,BranchName,MetalName,Null Maker," & _
            " sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(Lessweight) Lessweight,sum(DiaWtCt) DiaWtCt,sum(Amount) Amount,1 RepV into SKSalPrints1 from SKSalPrints1" & Trim(Node_ID) & " " & _
            " group by Branch,BranchName,PrintDates,StockGroup,ProductGroup,MetalName"
        End If
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' The shared SKMainInsRep is rebuilt from the node table SKInsRepMain1 once its metals
        ' with no quantities are removed.
        SKCLEAR("SKMainInsRep", RepTranCon)
        ' Same pruning for SKInsRepMain1. A metal stays only if one of its rows has non-zero
        ' pieces, weight or net weight. Rows with a null Metal are judged together as one
        ' empty-metal group.
        Vstr1 = "Delete from SKInsRepMain1" & Trim(Node_ID) & " where isnull(Metal,'') not in (select distinct isnull(Metal,'') from SKInsRepMain1" & Trim(Node_ID) & " where (ISNULL(Pieces,0)<>0 or ISNULL(Weight,0)<>0 or ISNULL(NetWeight,0)<>0)) "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        ' The rows are grouped per Sno, type, metal and customer, dropping dates and item names.
        ' They are sorted so each metal's rows follow the metal master order.
        Vstr1 = "select '" & PrintDates & "' PrintDates,Sno,TYPE,METAL,Null RDate,Null ItemName,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,Null TagId,TCusCode,CusName,MetalName,MetalOrder" & _
        " into SKMainInsRep from SKInsRepMain1" & Trim(Node_ID) & _
         " D group by Sno,Type,Metal,TCusCode,CusName,MetalName,MetalOrder" & _
        " Order by PrintDates,MetalOrder,METAL,Sno,TCusCode "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' SKMAINABSREP1 receives only the Sno 120 rows of SKMAINABSREP, renumbered by bill type.
        SKCLEAR("SKMAINABSREP1", RepTranCon)
        ' Only Sno 120 rows move from branch 2 to branch 1 before this block is grouped. The
        ' update changes the per-node table in place.
        Vstr1 = "UpDate SKMAINABSREP" & Trim(Node_ID) & " Set Branch=1 where Branch=2 and Sno in(120) "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Each BillType maps to an ordinal plus 999: 'CH' gives 1002, 'CC' gives 1003.1, 'C' gives
        ' 1999, and anything unlisted gives 999.
        Vstr1 = "select '" & PrintDates & "' PrintDates,Remarks,(case when isnull(BillType,'')='S' then 0 when isnull(BillType,'')='T' then 1 when isnull(BillType,'')='P' then 2 when isnull(BillType,'')='CH' then 3 when isnull(BillType,'')='R' then 4 when isnull(BillType,'')='CC' then 4.1 when isnull(BillType,'')='CR' then 5 when isnull(BillType,'')='RE' then 6 when isnull(BillType,'')='PA' then 7 when isnull(BillType,'')='OR' then 8 when isnull(BillType,'')='OD' then 9 when isnull(BillType,'')='JR' then 10  when isnull(BillType,'')='RD' then 11  when isnull(BillType,'')='TB' then 12  when isnull(BillType,'')='BillType' then 13 when isnull(BillType,'')='RO' then 14  when isnull(BillType,'')='C' then 1000  else 0 end) + 999 Sno,StockType,BillType" & _
        ",SUM(IGrsWt) IGrsWt,SUM(INetWt) INetWt,SUM(RGrsWt) RGrsWt,SUM(RNetWt) RNetWt,(Case when isnull(SUM(isnull(RTotal,0)-isnull(ITotal,0)),0) >0 then isnull(SUM(isnull(RTotal,0)-isnull(ITotal,0)),0) end) RTotal" & _
        ",(Case when isnull(SUM(isnull(RTotal,0)-isnull(ITotal,0)),0) <0 then isnull(SUM(isnull(RTotal,0)-isnull(ITotal,0)),0)*-1 end) ITotal,SUM(RateItems) RateItems,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName into SKMAINABSREP1 from SKMAINABSREP" & Trim(Node_ID) & " D where Sno in(120) group by sno,stocktype,Remarks,billtype,Branch Order by Sno,StockType"

        ' The statement just built puts the net of RTotal minus ITotal into one column only. 800
        ' received and 300 issued give RTotal 500 and a null ITotal, while 300 received and 800
        ' issued give ITotal 500 and a null RTotal. A net of zero leaves both null.
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' SKMAINPay, and SKMAINRec after it, keep Sno as it is and sum RTotal and ITotal
        ' separately, without the netting used for SKMAINABSREP1.
        SKCLEAR("SKMAINPay", RepTranCon)
        ' PAYMENTS rows get the same branch fold before their own grouping.
        Vstr1 = "UpDate SKMAINABSREP" & Trim(Node_ID) & " Set Branch=1 where Branch=2 and isnull(EntryPoint,'') in('PAYMENTS') "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        Vstr1 = "select '" & Trim(PrintDates) & "' PrintDates,Remarks,Sno,StockType,BillType" & _
        ",SUM(IGrsWt) IGrsWt,SUM(INetWt) INetWt,SUM(RGrsWt) RGrsWt,SUM(RNetWt) RNetWt,SUM(RTotal) RTotal,SUM(ITotal) ITotal,SUM(RateItems) RateItems,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName into SKMAINPay from SKMAINABSREP" & Trim(Node_ID) & " D where isnull(EntryPoint,'') in('PAYMENTS') group by sno,stocktype,Remarks,billtype,Branch Order by Sno,StockType"

        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If


        SKCLEAR("SKMAINRec", RepTranCon)
        ' RECEIPTS rows get the same branch fold before their own grouping.
        Vstr1 = "UpDate SKMAINABSREP" & Trim(Node_ID) & " Set Branch=1 where Branch=2 and isnull(EntryPoint,'') in('RECEIPTS') "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        Vstr1 = "select '" & Trim(PrintDates) & "' PrintDates,Remarks,Sno,StockType,BillType" & _
        ",SUM(IGrsWt) IGrsWt,SUM(INetWt) INetWt,SUM(RGrsWt) RGrsWt,SUM(RNetWt) RNetWt,SUM(RTotal) RTotal,SUM(ITotal) ITotal,SUM(RateItems) RateItems,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName into SKMAINRec from SKMAINABSREP" & Trim(Node_ID) & " D where isnull(EntryPoint,'') in('RECEIPTS') group by sno,stocktype,Remarks,billtype,Branch Order by Sno,StockType"

        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' SKMAINORDPD is the shared copy of the JO layout, cut down to the columns the report
        ' prints.
        SKCLEAR("SKMAINORDPD", RepTranCon)
        ' TOTAL lines are dropped, and the Metal code is replaced by the metal name.
        Vstr1 = "select '" & Trim(PrintDates) & "' PrintDates,OrderNo,OrderDate,CusName,SubProName,Adv_Amt,Adv_Wt,DueDate,Status,(Select Top 1 MetalName from " & MAINDB & ".Dbo.MEtal where MEtalCode=D.Metal) Metal,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,(Select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=D.Metal) MetalName,Sno into SKMAINORDPD from SKMAINORDPD" & Trim(Node_ID) & " D  where isnull(CusName,'') not in('TOTAL') Order by Sno "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' The JR block is pruned in place before it is copied; the JO block gets no such pruning.
        SKCLEAR("SKMAINREPPD", RepTranCon)
        ' Drops every row whose metal has no non-zero Adv_Wt anywhere in the table. JR detail rows
        ' carry an Adv_Wt of zero, so a metal's block survives only when its OPENING or CLOSING
        ' weight is non-zero. Heading and spacer rows have a null Metal, so they stay only if some
        ' null- or empty-metal row has a non-zero Adv_Wt.
        Vstr1 = "Delete from SKMAINREPPD" & Trim(Node_ID) & " where isnull(Metal,'') not in (select distinct isnull(Metal,'') from SKMAINREPPD" & Trim(Node_ID) & " where ISNULL(Adv_Wt,0)<>0) "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' GrsWt is copied into Adv_Wt, so the JR block shows weight in the advance-weight column.
        Vstr1 = "select '" & Trim(PrintDates) & "' PrintDates,OrderNo,OrderDate,CusName,SubProName,Adv_Amt,GrsWt Adv_Wt,DueDate,Status,(Select Top 1 MetalName from " & MAINDB & ".Dbo.MEtal where MEtalCode=D.Metal)  Metal,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,(Select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=D.Metal) MetalName,Sno into SKMAINREPPD from SKMAINREPPD" & Trim(Node_ID) & " D where isnull(CusName,'') not in('TOTAL') Order by Sno  "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        '<!--CustomerStatement-->
        SKCLEAR("SKMAINCUSPD", RepTranCon)
        ' Customer statement layout by Sno: 0 OPENING, 1 RECEIPT heading, 9 receipts per bill, 11
        ' PAYMENT heading, 19 issues per bill, 30 CLOSING.
        Vstr1 = "select '" & Trim(PrintDates) & "' PrintDates,0 Sno,'OPENING' CusName,SUM(OpeAmt) Amount into SKMAINCUSPD from SKMainCusSum" & Trim(Node_ID)
        Vstr1 = Vstr1 & " union all "
        ' Heading rows use Top 1, so the RECEIPT and PAYMENT headings appear once, and only when
        ' SKMainCusSum has rows. The OPENING and CLOSING sums always give one row, with a null
        ' amount when the table is empty.
        Vstr1 = Vstr1 & " select top 1 '" & Trim(PrintDates) & "' PrintDates,1 Sno,'RECEIPT' CusName,Null Amount from SKMainCusSum" & Trim(Node_ID)
        Vstr1 = Vstr1 & " union all"
        ' Each row is one bill, so a customer with several bills appears once per bill.
        Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,9 Sno,CusName,Rec Amount from SKMainCusSum" & Trim(Node_ID) & " where isnull(rec,0)<>0"
        Vstr1 = Vstr1 & " union all"
        Vstr1 = Vstr1 & " select top 1 '" & Trim(PrintDates) & "' PrintDates,11 Sno,'PAYMENT' CusName,Null Amount from SKMainCusSum" & Trim(Node_ID)
        Vstr1 = Vstr1 & " union all"
        ' Issues appear under PAYMENT, so a bill with both receipts and issues in range shows in
        ' both sections.
        Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,19 Sno,CusName,Iss Amount from SKMainCusSum" & Trim(Node_ID) & " where isnull(Iss,0)<>0"
        Vstr1 = Vstr1 & " union all"
        Vstr1 = Vstr1 & " select '" & Trim(PrintDates) & "' PrintDates,30 Sno,'CLOSING' CusName,SUM(CloAmt) Amount from SKMainCusSum" & Trim(Node_ID)
        Vstr1 = Vstr1 & " Order by Sno "

        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        '<!-----PartlySales------>
        SKCLEAR("SKMAINPartlySal", RepTranCon)
        ' DiffPcs and DiffNet are tag minus sold, matching DiffWt.
        Vstr1 = "select '" & Trim(PrintDates) & "' PrintDates,2 Sno,RecIssNo,RDates,ItemName,TagID,TagPieces,TagGrsWeight,TagNetWeight,Pieces,Weight GrsWeight,NetWeight,"
        Vstr1 = Vstr1 & " isnull(TagPieces,0)-isnull(Pieces,0) DiffPcs,DiffWt,isnull(TagNetWeight,0)-isnull(NetWeight,0) DiffNet,SalesMans,"
        ' Sno is 2 on every row, so the ORDER BY below sets the print order: metal, then item,
        ' then tag.
        Vstr1 = Vstr1 & " CashCounterCode,Metals into SKMAINPartlySal from SKMAINPartlySal" & Trim(Node_ID)
        Vstr1 = Vstr1 & " order by metals,ItemName,TagID"
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If


        '<!--SavingsAbstructStatements-->
        SKCLEAR("SKMAINSAVAbstruct", RepTranCon)
        ' Sums the node table per scheme and branch, merging any duplicate rows it holds.
        Vstr1 = "select '" & Trim(PrintDates) & "' PrintDates,SchemeName,SchemeCode,Branch,BranchName,sum(Ope_Wt) Ope_Wt,sum(Rec_Wt) Rec_Wt,sum(Iss_Wt) Iss_Wt,sum(Clo_Wt) Clo_Wt,sum(Ope_Amt) Ope_Amt,sum(Rec_Amt) Rec_Amt,sum(Iss_Amt) Iss_Amt,sum(Clo_Amt) Clo_Amt into SKMAINSAVAbstruct from SKMAINSAVAbstruct" & Trim(Node_ID)
        Vstr1 = Vstr1 & " group by SchemeName,SchemeCode,Branch,BranchName"
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        Vstr1 = "Select * into SKMainSalSum from SKMainSalSum" & Trim(Node_ID) & " "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        Vstr1 = "Select PrintDates,Branch,TaxPer,sum(CGST) CGST,sum(SGST) SGST,sum(IGST) IGST,Details,sum(Amount) Amount,BranchName into SKMainSalTaxSum from SKMainSalTaxSum" & Trim(Node_ID) & " group by PrintDates,Branch,TaxPer,Details,BranchName "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Regroups by Flag and Details, merging bill types, sources and branches into one line per
        ' flag.
        Vstr1 = "select PrintDates,0 Branch,Null BillType,Flag,Details,'' BranchName,sum(Amount) Amount into SKMainSalRecSum from SKMainSalRecSum" & Trim(Node_ID) & " group by PrintDates,Flag,Details"
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        Vstr1 = "Select * into SKMainPurSum from SKMainPurSum" & Trim(Node_ID) & " "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Purchase payment lines are merged per flag in the same way as the sales payment lines.
        Vstr1 = "select PrintDates,0 Branch,Null BillType,Flag,Details,'' BranchName,sum(Amount) Amount into SKMainPurRecSum from SKMainPurRecSum" & Trim(Node_ID) & " group by PrintDates,Flag,Details"
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        Vstr1 = "Select PrintDates,Branch,TaxPer,sum(CGST) CGST,sum(SGST) SGST,sum(IGST) IGST,Details,sum(Amount) Amount,BranchName into SKMainPurTaxSum from SKMainPurTaxSum" & Trim(Node_ID) & " group by PrintDates,Branch,TaxPer,Details,BranchName "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        'SKMainOISum

        Vstr1 = "Select * into SKMainOISum from SKMainOISum" & Trim(Node_ID) & " "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        Vstr1 = "Select * into SKMainDelRepSum from SKMainDelRepSum" & Trim(Node_ID) & " "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        If SKCREATE("Select * into SKHomeSalPrints from SKHomeSalPrints" & Trim(Node_ID) & "", RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        ' SKMAINStockSum, the shared stock summary, is built from SKTAGSTK21 of this node after
        ' the fold and the delete below.
        SKCLEAR("SKMAINStockSum", RepTranCon)
        ' Branch 2 rows are folded into branch 1 ahead of the zero-balance delete and the summary
        ' grouping. Moving this after either step would leave branch 2 as a separate line.
        Vstr1 = "UpDate SKTAGSTK21" & Trim(Node_ID) & " Set Branch=1 where Branch=2 "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Removes every SubCode and Branch group whose balance pieces, gross weight and amount all
        ' sum to zero. It runs after branch 2 is folded into branch 1, so both branches are judged
        ' as one group. For example, +1 piece under branch 2 and −1 under branch 1 now cancel and
        ' the group is dropped; before the fold, both would have survived.
        Vstr1 = "Delete from SKTAGSTK21" & Trim(Node_ID) & " from SKTAGSTK21" & Trim(Node_ID) & " D,(select Branch,SubCode from SKTAGSTK21" & Trim(Node_ID) & " group by SubCode,Branch having(isnull(sum(BalPieces),0)=0 and isnull(sum(BalGrsWeight),0)=0 and isnull(sum(BalAmount),0)=0)) B where B.Branch=D.Branch and B.SubCode=D.SubCode "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If

        ' Detail mode gives one line per product, summary mode one line per metal. SubCodes whose
        ' movements and balances are all zero are left out.
        If ChkSummary.Checked = False Then
            ' Sno and Rno are always 1 and Tax is always 0 in both modes. The SubCode filter
            ' judges each sub-product across all branches together, unlike the delete above, which
            ' judges each branch separately.
            Vstr1 = "select '" & Trim(PrintDates) & "' PrintDates,1 Sno,1 Rno,ProName Details,sum(OpPieces) OpPieces,sum(OpGrsWeight) OpGrsWeight,sum(OpAmount) OpAmount" & _
            ",sum(RPieces) RPieces,sum(RGrsWeight) RGrsWeight,sum(RAmount) RAmount" & _
            ",sum(IPieces) IPieces,sum(IGrsWeight) IGrsWeight,sum(IAmount) IAmount" & _
            ",sum(BalPieces) BalPieces,sum(BalGrsWeight) BalGrsWeight,sum(BalAmount) BalAmount" & _
            ",sum(BPieces) BPieces,sum(BGrsWeight) BGrsWeight,sum(BAmount) BAmount,0 Tax,ProCode,Metals,Branch,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,0 RepV" & _
            " into SKMAINStockSum from SKTAGSTK21" & Trim(Node_ID) & _
            " D where subcode in(select Distinct Subcode " & _
            " from SKTAGSTK21" & Trim(Node_ID) & " group by SubCode having(isnull(sum(OpPieces),0)<>0 or isnull(sum(OpGrsWeight),0)<>0 or isnull(sum(OpAmount),0)<>0 or isnull(sum(RPieces),0)<>0 or isnull(sum(RGrsWeight),0)<>0 or isnull(sum(RAmount),0)<>0 or isnull(sum(IPieces),0)<>0 or isnull(sum(IGrsWeight),0)<>0 or isnull(sum(IAmount),0)<>0 or isnull(sum(BalPieces),0)<>0 or isnull(sum(BalGrsWeight),0)<>0 or isnull(sum(BalAmount),0)<>0 or isnull(sum(BPieces),0)<>0 or isnull(sum(BGrsWeight),0)<>0 or isnull(sum(BAmount),0)<>0))  group by ProName,ProCode,Metals,Branch "
        Else
            ' Summary mode sets ProCode to 0 and orders the rows by branch, then metal; detail
            ' mode has no ORDER BY.
            Vstr1 = "select '" & Trim(PrintDates) & "' PrintDates,1 Sno,1 Rno,Metals Details,sum(OpPieces) OpPieces,sum(OpGrsWeight) OpGrsWeight,sum(OpAmount) OpAmount" & _
            ",sum(RPieces) RPieces,sum(RGrsWeight) RGrsWeight,sum(RAmount) RAmount" & _
            ",sum(IPieces) IPieces,sum(IGrsWeight) IGrsWeight,sum(IAmount) IAmount" & _
            ",sum(BalPieces) BalPieces,sum(BalGrsWeight) BalGrsWeight,sum(BalAmount) BalAmount" & _
            ",sum(BPieces) BPieces,sum(BGrsWeight) BGrsWeight,sum(BAmount) BAmount,0 Tax,0 ProCode,Metals,Branch,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,1 RepV" & _
            " into SKMAINStockSum from SKTAGSTK21" & Trim(Node_ID) & _
            " D where subcode in(select Distinct Subcode " & _
            " from SKTAGSTK21" & Trim(Node_ID) & " group by SubCode having(isnull(sum(OpPieces),0)<>0 or isnull(sum(OpGrsWeight),0)<>0 or isnull(sum(OpAmount),0)<>0 or isnull(sum(RPieces),0)<>0 or isnull(sum(RGrsWeight),0)<>0 or isnull(sum(RAmount),0)<>0 or isnull(sum(IPieces),0)<>0 or isnull(sum(IGrsWeight),0)<>0 or isnull(sum(IAmount),0)<>0 or isnull(sum(BalPieces),0)<>0 or isnull(sum(BalGrsWeight),0)<>0 or isnull(sum(BalAmount),0)<>0 or isnull(sum(BPieces),0)<>0 or isnull(sum(BGrsWeight),0)<>0 or isnull(sum(BAmount),0)<>0))  group by Metals,Branch Order by Branch,Metals "
        End If
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        ' This shared table is cleared right before its copy rather than with the other shared
        ' tables.
        SKCLEAR("SKDiscPrints", RepTranCon)
        Vstr1 = "Select * into SKDiscPrints from SKDiscPrints" & Trim(Node_ID) & " "
        If SKCREATE(Vstr1, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan") : Exit Sub
        End If
        ' Any open report window is closed and then shown again before its labels are set below.
        RepBranchIssueReport.Close()
        RepBranchIssueReport.Show()
        ' BranchIssueFilter is set before the report handler is called at the end of this method.
        BranchIssueFilter = "MAINREPORT"

        RepBranchIssueReport.LblReportName.Text = "MAIN REPORT"
        ' The listed company codes get fixed heading lines; every other code gets generic labels.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
            Vstr1 = "EXAMPLE GOLD HOUSE"
            If UCase(Trim(compcode)) = "SRRE0" Then Vstr1 = "EXAMPLE GOLD HOUSE"
            RepBranchIssueReport.LblHead.Text = Vstr1
            Vstr1 = "No. 1, Sample Street"
            RepBranchIssueReport.LblSite.Text = Vstr1
            Vstr1 = "SAMPLE CITY - 000 000."
            RepBranchIssueReport.LblMeterial.Text = Vstr1
            Vstr1 = "TAMIL NADU. INDIA"
            RepBranchIssueReport.LblVehicle.Text = Vstr1
        Else
            ' Every other company code gets placeholder text in the same four heading labels.
            Vstr1 = "Name"
            RepBranchIssueReport.LblHead.Text = Vstr1
            Vstr1 = "Address"
            RepBranchIssueReport.LblSite.Text = Vstr1
            Vstr1 = "City"
            RepBranchIssueReport.LblMeterial.Text = Vstr1
            Vstr1 = "State"
            RepBranchIssueReport.LblVehicle.Text = Vstr1
        End If
        ' Vstr1 is reused to gather the names of the checked branches for the date caption; a
        ' checked ALL adds no name.
        Vstr1 = ""
        With CboBranch
            For i = 0 To .Items.Count - 1
                If .Items(i).Checked = True Then
                    If Trim(Vstr1) <> "" Then
                        Vstr1 = Vstr1 & ","
                    End If
                    If Trim(Mid(Trim(.Items(i).Text), 1, 10)) <> "ALL" Then
                        ' Branch names are the text before the backquote. A checked non-ALL item
                        ' without a backquote makes the Mid length negative, and Mid throws.
                        Vstr1 = Vstr1 & Trim(Mid(.Items(i).Text, 1, InStr(Trim(.Items(i).Text), "`") - 1))
                    End If
                End If

            Next
        End With
        ' Example: branches MAIN and EAST give "MAIN REPORT [MAIN,EAST] FROM", followed by the
        ' from and to dates as dd/MM/yyyy joined by " - ".
        RepBranchIssueReport.LblDate.Text = "MAIN REPORT [" & Vstr1 & "] FROM " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MM/yyyy")
        RepBranchIssueReport.Text = "MAIN REPORT"
        RepBranchIssueReport.LblTrans.Text = "MAIN REPORT"

        ' Starts the report form's own report handler once all labels are set.
        RepBranchIssueReport.CmdReport_Click(RepBranchIssueReport.CmdReport, E1)
    End Sub
End Class
