' Builds and shows a report of repair orders whose numbers start with JR. The OK handler first
' fills the per-node work table SKORepAll<Node_ID> with SELECT INTO statements run through
' SKCREATE. When the opening option is ticked and profit/loss is not, it also fills
' SKORepAllOB<Node_ID>. Each statement can union the same query against a second database named by
' the ESTIMATE parameters. It then reads the work tables back over its own connection with a
' display query that interleaves section headers, blank spacer rows, detail rows and totals. Each
' display row carries a numeric sno that sets both its sort position and its colour in the Msf
' grid.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmRepairReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in three stages that must run in this order. First it turns the form's choices
    ''' (branches, metal, dates, status radio buttons, opening and profit/loss boxes) into SQL
    ''' filter text. Next it creates the work tables. Last it queries those tables for display and
    ''' formats the grid. If a create fails, the handler shows a message, closes the connection and
    ''' returns, and ViewState stays False on that path.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Dim DaView As SqlDataAdapter
        Dim DsView As DataSet

        Dim Repcon As SqlConnection
        Repcon = New SqlConnection
        ' This connection is used only for the final display read; the work tables are created
        ' through TranCon and cleared through RepTranCon.
        Repcon.ConnectionString = RepTranStr
        Repcon.Open()

        Dim Num, i, iNum As Integer
        ' Set back to True only after the grid has been rebound, so it stays False while the
        ' report is being built and after any early exit.
        ViewState = False

        Dim EstDB, strSne, rptGrpName As String
        EstDB = ""
        strSne = ""
        ' EstDB ends up either empty or as a "[server].database.Dbo." prefix. It is empty when
        ' either the server parameter or the code parameter is blank, and an empty EstDB makes the
        ' query loop below run only once.
        If Not Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) = "" Then
            EstDB = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Not Trim(EstDB) = "" Then
                ' For company SRRE0 the configured code is replaced by SRRB4, and the server name
                ' and TRANDB suffix are still added to it below.
                If UCase(Trim(compcode)) = "SRRE0" Then
                    EstDB = "SRRB4"
                End If
                EstDB = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & EstDB
                ' Appends the last four characters of the trimmed TRANDB, since Mid starts at
                ' Len-3. For example, a TRANDB of ABCD1234 gives Mid from position 5, which is
                ' 1234. A code XY on server SRV would then give [SRV].XY1234.Dbo.
                EstDB = EstDB & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        ' Both work tables are cleared before any SQL is built. The statements below create them
        ' with SELECT INTO, which in SQL Server fails if the target table already exists.
        SKCLEAR("SKORepAll" & Trim(Node_ID), RepTranCon)
        SKCLEAR("SKORepAllOB" & Trim(Node_ID), RepTranCon)

        Dim Strbranch, strbr, StrObBR, StrIBranch As String
        Strbranch = "" : strbr = "" : StrIBranch = "" : StrObBR = ""


        ' Collects the numeric codes of the checked branches. An entry whose first ten characters,
        ' trimmed, read ALL adds nothing, so ticking ALL alone leaves the list empty.
        With CboBranch
            For i = 0 To .Items.Count - 1
                If .Items(i).Checked = True Then
                    If Not Trim(Mid(Trim(.Items(i).Text), 1, 10)) = "ALL" Then
                        ' The code is the text after the first backtick, read with Val. For
                        ' example, an item "NORTH`12" adds "12,". If there is no backtick, InStr
                        ' returns 0 and Val reads the whole text, which gives 0 when the text
                        ' starts with a letter.
                        strbr = strbr & Val(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        ' An empty list leaves all four branch filters empty, so no branch restriction is applied
        ' to any query.
        If Trim(strbr) = "" Then
        ElseIf Trim(strbr) = "0" Then
        Else
            ' Every code is appended with a trailing comma, so a non-empty list always ends in
            ' one. It is removed here, so "12,15," becomes "12,15".
            If Mid(Trim(strbr), Len(Trim(strbr)), 1) = "," Then
                strbr = Mid(RTrim(strbr), 1, Len(RTrim(strbr)) - 1)


                ' One IN list is built in four forms because the queries use different table
                ' aliases. StrObBR (alias S) goes into the order queries, and StrIBranch (alias T)
                ' goes into the opening-balance query. isnull(...,0) makes rows with no branch
                ' match code 0.
                Strbranch = " and isnull(branch,0) in(" & strbr & ") "
                StrObBR = " and isnull(S.branch,0) in(" & strbr & ") "
                StrIBranch = " and isnull(T.branch,0) in(" & strbr & ") "
                strbr = " and isnull(D.branch,0) in(" & strbr & ") "

            Else

            End If
        End If
        ' OrderType holds the table-name prefix for each pass. Index 0 is empty, so it reads the
        ' current database, and index 1 holds EstDB when an estimate database is configured. Num
        ' is the last pass index, 0 or 1.
        Dim OrderType() As String
        Num = 0
        ReDim OrderType(100)
        Num = 0
        If Trim(EstDB) = "" Then
        Else
            Num = 1
        End If
        strSne = "" : rptGrpName = ""
        ' Each pass appends the same SELECT against its own database prefix. Only pass 0 carries
        ' the INTO clause.
        For iNum = 0 To Num
            OrderType(iNum) = ""
            If iNum = 1 Then
                OrderType(iNum) = EstDB
            End If

            ' Pass 1 is joined to pass 0 with UNION ALL. SQL Server applies the INTO of the first
            ' SELECT in a union to the whole union, so both databases land in one work table.
            If Not Trim(strSne) = "" Then
                strSne = strSne & " union all "
            End If

            ' Profit/loss mode keeps one row per order line, with what was paid to the smith and
            ' what was received from the customer.
            If ChkPL.Checked = True Then
                strSne = strSne & " select S.Metal,convert(varchar,RDate,103) OrdDate,RecIssNo OrdNo,convert(varchar,DeliveryDate,103) DelDate,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) CusName,"
                ' Paid is computed from the live REPAIR SMITH RECEIPT rows for the same order and
                ' stone line. Their Wastage plus TagGrsWeight, counted only where the receipt Rate
                ' is zero, is multiplied by the order's S.Rate, and then the rows' Amount is
                ' added. For example, wastage 0.5 plus tag weight 9.5 at order rate 100 gives
                ' 1000, plus amounts of 200, so Paid is 1200. Received is the order Total.
                strSne = strSne & "isnull((isnull((select sum((case when isnull(Rate,0)=0 then (isnull(Wastage,0)+isnull(TagGrsWeight,0)) else 0 end)) from " & OrderType(iNum) & "JewelRepairSmith where orderno=S.OrderNo and ISNULL(de,'')<>'Y' and EntryPoint='REPAIR SMITH RECEIPT' and Stoneline=S.StoneLine),0)*isnull(S.Rate,0)),0) + isnull((select sum(isnull(Amount,0)) from " & OrderType(iNum) & "JewelRepairSmith where orderno=S.OrderNo and ISNULL(de,'')<>'Y' and EntryPoint='REPAIR SMITH RECEIPT' and Stoneline=S.StoneLine),0) Paid,Total Received,OrderNo,RDate,TCusCode,DeliveryDate "
                ' Only live rows (de not Y) with order numbers starting with JR are taken.
                strSne = strSne & " " & IIf(iNum = 0, " into " & RepTranDB & ".Dbo.SKORepAll" & Trim(Node_ID) & " ", "") & " from " & OrderType(iNum) & "JewelOrder S where isnull(de,'')<>'Y' and isnull(S.OrderNo,'') Like 'JR%' "

                ' The metal filter applies only when the combo text contains a backtick. The text
                ' after the first backtick is used, with single quotes doubled so the value stays
                ' one SQL literal.
                If Not Trim(cboMetal.Text) = "" And Not Trim(cboMetal.Text) = "ALL" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        strSne = strSne & " and S.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                    End If
                End If

                ' With opening ticked, every delivery up to the to-date is kept, and the display
                ' query later splits these at the from-date into opening and period rows.
                ' Otherwise only deliveries inside the range are kept.
                If ChkOpening.Checked = True Then
                    ' Dates are written as day/abbreviated-month/year literals, so the server does
                    ' not have to decide whether the day or the month comes first.
                    strSne = strSne & " AND S.deliverydate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                Else
                    strSne = strSne & " AND S.deliverydate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                End If


                strSne += StrObBR

            Else

                ' Status is taken from the furthest stage reached, checked in this order:
                ' DeliveryDate set means DELIVERED, then SRDate means READY, then SIDate means
                ' SMITH, otherwise BOOKING.
                strSne = strSne & " select S.Metal,convert(varchar,DueDate,103) DueDate,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) CusName,SubProName,CONVERT(VARCHAR(10), RDATE, 103) OrderDate,RecIssNo OrderNo,(case when ISNULL(DeliveryDate,'')<>'' then 'DELIVERED' when ISNULL(SRDate,'')<>'' then 'READY' when ISNULL(SIDate,'')<>'' then 'SMITH' else 'BOOKING' end) Status,TagId,isnull(S.Pieces,0) Pieces,isnull(Weight,0) GrsWt,isnull(NetWeight,0) NetWt,s.Remarks,S.Rate,isnull(DiaWtCt,0) DiaWt,isnull(StnWt,0) StnWt,isnull(Amount,0) Amount,isnull(DiamondAmt,0)+isnull(DiamondTax,0) DiaAmt,isnull(StoneAmt,0)+isnull(StoneTax,0) StnAmt,isnull(Tax,0) Tax,isnull(Total,0) Total,OrderNo OrderNos,Delivered,DeliveryDate,"
                ' Adv_Amt nets the Outstanding rows for the same bill and customer up to the
                ' to-date: receipts (R) count plus and other entries count minus, using only
                ' zero-weight rows. For example, receipts of 5000 and an issue of 2000 give 3000.
                ' Adv_Wt does the same with weights for the rows that have a weight. A bill with
                ' no such rows gets NULL. Sno 0 marks these as order rows for the display query.
                strSne = strSne & "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch,CashCounterCode,Rdate,S.Rno,StoneLine,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.SmithCode) SmithName,SmithCode,CONVERT(VARCHAR(10), SIDate, 103) SIDate,SRDate,Cast((select sum(Case when RecIss='R' then Amount else -Amount end) from " & OrderType(iNum) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)=0 and CusCode=S.TCusCode) as decimal(15,2)) Adv_Amt,cast((select sum(Case when RecIss='R' then Weight else -Weight end) from " & OrderType(iNum) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)<>0 and CusCode=S.TCusCode) as decimal(15,3)) Adv_Wt,0 Sno,'' RecIss "
                ' The left join keeps orders whose subproduct is not found; their SubProName is
                ' NULL.
                strSne = strSne & " " & IIf(iNum = 0, " into " & RepTranDB & ".Dbo.SKORepAll" & Trim(Node_ID) & " ", "") & " from " & OrderType(iNum) & "JewelOrder S left outer join " & MAINDB & ".Dbo.SubProduct SP on SP.SubCode=S.Subcode where isnull(de,'')<>'Y' and isnull(S.OrderNo,'') Like 'JR%' "
                If Not Trim(cboMetal.Text) = "" And Not Trim(cboMetal.Text) = "ALL" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        strSne = strSne & " and S.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                    End If
                End If

                ' Exactly one status filter is added, taken from the first radio button found
                ' checked. If none is checked, no date condition is added at all.
                If RadioAll.Checked = True Then
                    ' All takes orders received in the range or delivered in the range.
                    strSne = strSne & " AND (S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' or S.DeliveryDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')"
                ElseIf RadioDelivered.Checked = True Then
                    strSne = strSne & " AND S.deliverydate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ElseIf RadioWODelivered.Checked = True Then
                    ' Each filter from here on selects by receipt date in the range and requires
                    ' that the order is not yet delivered. They differ only in the smith-issue
                    ' (SIDate) and smith-receipt (SRDate) conditions.
                    strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Delivered,'')<>'Y' "
                ElseIf RadioWOSmithIssue.Checked = True Then
                    strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')=''  and isnull(Delivered,'')<>'Y' "
                ElseIf RadioSmithIssue.Checked = True Then
                    strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>''  and isnull(Delivered,'')<>'Y' "
                ElseIf RadioSmithReceipt.Checked = True Then
                    strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>''  and isnull(Delivered,'')<>'Y' "
                ElseIf RadioWOSmithReceipt.Checked = True Then
                    ' This one keeps orders issued to the smith but not yet received back: SIDate
                    ' is set and SRDate is empty.
                    strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>'' and isnull(SRDate,'')=''  and isnull(Delivered,'')<>'Y' "
                ElseIf RadioReady.Checked = True Then
                    strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>'' and isnull(Delivered,'')<>'Y' "
                ElseIf RadioWOReady.Checked = True Then
                    strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')='' and isnull(Delivered,'')<>'Y' "
                End If
                strSne = strSne & StrObBR
                ' The 1=2 condition makes this SELECT return no rows while it still carries the
                ' INTO clause. The work table is therefore still created with this column list,
                ' and the opening rows appended below fill it instead.
                If ChkOpening.Checked = True Then
                    strSne = strSne & " and 1=2 "
                End If
                ' Stone-only orders are added only when the opening option is off.
                If ChkOpening.Checked = False Then

                    ' For stone lines, both gross and net weight are taken from DiaStnWt, and the
                    ' diamond and stone amounts are taken without tax.
                    strSne = strSne & " union all select S.Metal,convert(varchar,DueDate,103) DueDate,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) CusName,SubProName,CONVERT(VARCHAR(10), RDATE, 103) OrderDate,RecIssNo OrderNo,(case when ISNULL(DeliveryDate,'')<>'' then 'DELIVERED' when ISNULL(SRDate,'')<>'' then 'READY' when ISNULL(SIDate,'')<>'' then 'SMITH' else 'BOOKING' end) Status,TagId,isnull(S.Pieces,0) Pieces,isnull(DiaStnWt,0) GrsWt,isnull(DiaStnWt,0) NetWt,s.Remarks,S.Rate,isnull(DiaStnWtCt,0) DiaWt,isnull(DiaStnWtGm,0) StnWt,isnull(Amount,0) Amount,isnull(DiamondAmt,0) DiaAmt,isnull(StoneAmt,0) StnAmt,isnull(Tax,0) Tax,isnull(Total,0) Total,OrderNo OrderNos,Delivered,DeliveryDate,"
                    strSne = strSne & "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch,CashCounterCode,Rdate,S.Rno,StoneLine,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.SmithCode) SmithName,SmithCode,CONVERT(VARCHAR(10), SIDate, 103) SIDate,SRDate,Cast((select sum(Case when RecIss='R' then Amount else -Amount end) from " & OrderType(iNum) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)=0 and CusCode=S.TCusCode) as decimal(15,2)) Adv_Amt,cast((select sum(Case when RecIss='R' then Weight else -Weight end) from " & OrderType(iNum) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)<>0 and CusCode=S.TCusCode) as decimal(15,3)) Adv_Wt,0 Sno,'' RecIss "
                    ' Subproduct names for stone lines are looked up through StoneSubcode instead
                    ' of Subcode.
                    strSne = strSne & " from " & OrderType(iNum) & "JewelOrderStone S Left Outer join " & MAINDB & ".Dbo.SubProduct SP on SP.SubCode=S.StoneSubcode"
                    strSne = strSne & " where isnull(de,'')<>'Y' "
                    ' Only stone orders with no live JewelOrder row are kept. isnull inside the
                    ' subquery keeps NULLs out of the NOT IN list, because a single NULL there
                    ' would make NOT IN reject every row.
                    strSne = strSne & " and isnull(Orderno,'') not in(select Distinct isnull(OrderNo ,'') from " & OrderType(iNum) & "JewelOrder where isnull(De,'')<>'Y')  "
                    strSne = strSne & " and isnull(S.OrderNo,'') Like 'JR%'  "
                    If Not Trim(cboMetal.Text) = "" And Not Trim(cboMetal.Text) = "ALL" Then
                        If InStr(Trim(cboMetal.Text), "`") > 0 Then
                            strSne = strSne & " and S.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                        End If
                    End If

                    If RadioAll.Checked = True Then
                        strSne = strSne & " AND (S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' or S.DeliveryDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')"
                    ElseIf RadioDelivered.Checked = True Then
                        strSne = strSne & " AND S.deliverydate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    ElseIf RadioWODelivered.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Delivered,'')<>'Y' "
                    ElseIf RadioWOSmithIssue.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')=''  and isnull(Delivered,'')<>'Y' "
                    ElseIf RadioSmithIssue.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>''  and isnull(Delivered,'')<>'Y' "
                    ElseIf RadioSmithReceipt.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>''  and isnull(Delivered,'')<>'Y' "
                    ElseIf RadioWOSmithReceipt.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>'' and isnull(SRDate,'')=''  and isnull(Delivered,'')<>'Y' "
                    ElseIf RadioReady.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>'' and isnull(Delivered,'')<>'Y' "
                    ElseIf RadioWOReady.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')='' and isnull(Delivered,'')<>'Y' "
                    End If
                    strSne = strSne & StrObBR

                End If


                ' In opening mode, each order adds one summary row with Sno 1 and RecIss R. The
                ' display query lists these as receipts and payments.
                If ChkOpening.Checked = True Then
                    ' DISTINCT collapses the order's lines into one row. GrsWt is the total Weight
                    ' of the live JewelOrder rows whose OrderNo equals this row's BillNo, and most
                    ' detail columns are NULL.
                    strSne = strSne & " union all select distinct S.Metal,Null DueDate,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) CusName,Null SubProName,CONVERT(VARCHAR(10), RDATE, 103) OrderDate,RecIssNo OrderNo,Null Status,Null TagId,Null Pieces,(Select sum(Weight) from " & OrderType(iNum) & "JewelOrder where OrderNo=S.BillNo and isnull(de,'')<>'Y') GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,OrderNo OrderNos,Delivered,DeliveryDate,"
                    ' The zero advance values are cast to the same decimal types used in the order
                    ' SELECT, so the union's column types match the table that SELECT INTO
                    ' creates.
                    strSne = strSne & "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch,CashCounterCode,Rdate,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,cast(0 as decimal(15,2)) Adv_Amt,cast(0 as decimal(15,3)) Adv_Wt,1 Sno,'R' RecIss "
                    strSne = strSne & " from " & OrderType(iNum) & "JewelOrder S left outer join " & MAINDB & ".Dbo.SubProduct SP on SP.SubCode=S.Subcode where isnull(de,'')<>'Y' and isnull(S.OrderNo,'') Like 'JR%' "
                    If Not Trim(cboMetal.Text) = "" And Not Trim(cboMetal.Text) = "ALL" Then
                        If InStr(Trim(cboMetal.Text), "`") > 0 Then
                            strSne = strSne & " and S.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                        End If
                    End If

                    If RadioAll.Checked = True Then
                        strSne = strSne & " AND (S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' or S.DeliveryDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')"
                    ElseIf RadioDelivered.Checked = True Then
                        strSne = strSne & " AND S.deliverydate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    ElseIf RadioWODelivered.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Delivered,'')<>'Y' "
                    ElseIf RadioWOSmithIssue.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')=''  and isnull(Delivered,'')<>'Y' "
                    ElseIf RadioSmithIssue.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>''  and isnull(Delivered,'')<>'Y' "
                    ElseIf RadioSmithReceipt.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>''  and isnull(Delivered,'')<>'Y' "
                    ElseIf RadioWOSmithReceipt.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>'' and isnull(SRDate,'')=''  and isnull(Delivered,'')<>'Y' "
                    ElseIf RadioReady.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>'' and isnull(Delivered,'')<>'Y' "
                    ElseIf RadioWOReady.Checked = True Then
                        strSne = strSne & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')='' and isnull(Delivered,'')<>'Y' "
                    End If
                    strSne = strSne & StrObBR

                    ' rptGrpName is a separate statement that builds per-branch opening, movement
                    ' and closing balances into SKORepAllOB. It is only run after the main create
                    ' has succeeded.
                    If Not Trim(rptGrpName) = "" Then
                        rptGrpName = rptGrpName & " union all "
                    End If
                    rptGrpName = rptGrpName & " Select "
                    ' Ope_Amt nets, with R counted plus and other entries minus, the zero-weight
                    ' rows received before the from-date that had not been delivered before it.
                    ' Ope_Wt does the same with weight over all rows.
                    rptGrpName = rptGrpName & " Branch,sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and (ISNULL(DeliveryDate,'')='' or ISNULL(DeliveryDate,'')>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "') and isnull(Weight,0)=0 then (Case when RecIss='R' then Amount else -Amount end) else 0 end) Ope_Amt,"
                    rptGrpName = rptGrpName & " sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and (ISNULL(DeliveryDate,'')='' or ISNULL(DeliveryDate,'')>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "') then (Case when RecIss='R' then Weight else -Weight end) else 0 end) Ope_Wt,"
                    rptGrpName = rptGrpName & " sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 and RecIss='R' then Amount else 0 end) Rec_Amount,"
                    rptGrpName = rptGrpName & " sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight else 0 end) Rec_Wt,"
                    rptGrpName = rptGrpName & " sum(case when DeliveryDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 and RecIss='I' then Amount else 0 end) Iss_Amount,"
                    rptGrpName = rptGrpName & " sum(case when DeliveryDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight else 0 end) Iss_Wt,"


                    ' Closing counts rows received by the to-date and not delivered by it. For
                    ' example, an R row of weight 10 received before the from-date and still
                    ' undelivered adds 10 to both Ope_Wt and Clo_Wt. If it is delivered inside the
                    ' range, it stays in Ope_Wt but drops out of Clo_Wt.
                    rptGrpName = rptGrpName & " sum(case when RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and (ISNULL(DeliveryDate,'')='' or ISNULL(DeliveryDate,'')>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') and isnull(Weight,0)=0 then (Case when RecIss='R' then Amount else -Amount end) else 0 end) Clo_Amt,"
                    rptGrpName = rptGrpName & " sum(case when RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and (ISNULL(DeliveryDate,'')='' or ISNULL(DeliveryDate,'')>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') then (Case when RecIss='R' then Weight else -Weight end) else 0 end) Clo_Wt"

                    ' Only rows received up to the to-date are read, and only pass 0 creates the
                    ' table.
                    rptGrpName = rptGrpName & " " & IIf(iNum = 0, " into " & RepTranDB & ".Dbo.SKORepAllOB" & Trim(Node_ID) & " ", "") & " from " & OrderType(iNum) & "JewelOrder t where ISNULL(de,'')<>'Y' and ISNULL(OrderNo,'') like 'JR%' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                    If Not Trim(cboMetal.Text) = "" And Not Trim(cboMetal.Text) = "ALL" Then
                        If InStr(Trim(cboMetal.Text), "`") > 0 Then
                            ' The metal filter is applied through the bill number: it keeps rows
                            ' whose Billno matches any live order number of the chosen metal.
                            rptGrpName = rptGrpName & " and Billno in(Select isnull(OrderNo,'') from " & OrderType(iNum) & "JewelOrder where isnull(de,'')<>'Y' and Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "') "
                        End If
                    End If
                    rptGrpName = rptGrpName & StrIBranch
                    ' Grouping gives one row per branch for each pass, so a branch can appear
                    ' twice. The display query sums all rows of this table into single OPENING and
                    ' CLOSING lines.
                    rptGrpName = rptGrpName & " Group by Branch "

                End If
            End If
        Next

        ' This ORDER BY applies to the whole union and is the last clause of the create statement.
        strSne = strSne & " order by RecIssNo "

        ' The create runs through TranCon. If it fails, the open connection is closed before
        ' returning, and nothing is displayed.
        If SKCREATE(strSne, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
            Repcon.Close()
            Exit Sub
        End If
        If ChkPL.Checked = True Then
            ' The profit/loss display gives each order a row with Sno 10. PL is Received minus
            ' Paid, with a missing sum counted as 0.
            strSne = "select 10 Sno,OrdDate RepairDate,OrdNo RepairNo,CusName,SUM(Paid) Paid,SUM(Received) Received,isnull(SUM(Received),0)-isnull(SUM(Paid),0) PL,DelDate,OrderNo,RDate,TCusCode from SKORepAll" & Trim(Node_ID)
            strSne = strSne & " where DeliveryDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            strSne = strSne & " group by OrdDate,DelDate,OrdNo,CusName,OrderNo,RDate,TCusCode"
            strSne = strSne & " union all "
            ' The TOTAL row (999) covers the same delivery range as the detail rows.
            strSne = strSne & " select 999 Sno,Null OrdDate,Null OrdNo,'TOTAL' CusName,SUM(Paid) Paid,SUM(Received) Received,isnull(SUM(Received),0)-isnull(SUM(Paid),0) PL,Null DelDate,Null OrderNo,Null RDate,Null TCusCode from SKORepAll" & Trim(Node_ID)
            strSne = strSne & " where DeliveryDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If ChkOpening.Checked = True Then
                strSne = strSne & " union all "
                ' The GRAND TOTAL has no date filter. The work table already holds only deliveries
                ' up to the to-date, so it equals OPENING plus TOTAL. For example, 300 before the
                ' range and 700 within it give a grand total of 1000.
                strSne = strSne & " select 9999 Sno,Null OrdDate,Null OrdNo,'GRAND TOTAL' CusName,Null Paid,Null Received,isnull(SUM(Received),0)-isnull(SUM(Paid),0) PL,Null DelDate,Null OrderNo,Null RDate,Null TCusCode from SKORepAll" & Trim(Node_ID)

                strSne = strSne & " union all "
                ' OPENING (Sno 0) covers deliveries before the from-date and sorts above the
                ' details.
                strSne = strSne & " select 0 Sno,Null OrdDate,Null OrdNo,'OPENING' CusName,Null Paid,Null Received,isnull(SUM(Received),0)-isnull(SUM(Paid),0) PL,Null DelDate,Null OrderNo,Null RDate,Null TCusCode from SKORepAll" & Trim(Node_ID)
                strSne = strSne & " where DeliveryDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
            End If

            strSne = strSne & " order by Sno,OrdDate,OrdNo"

        Else
            ' SKORepAllOB is created only in opening mode, and the display rows that read it (20,
            ' 21, 998, 999) are also added only in that mode.
            If ChkOpening.Checked = True Then
                If SKCREATE(rptGrpName, TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
                    Repcon.Close()
                    Exit Sub
                End If
            End If
            ' The display query builds sections from constant sno values: 0–1 booking, 10–12
            ' delivered, 20–21 opening, 22–29 receipts, 30–39 payments, and 998–999 closing. The
            ' final ORDER BY sno puts each header, its details and its total in that sequence. The
            ' first SELECT fixes the column names for the union.
            strSne = "Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,1 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORepAll" & Trim(Node_ID) & " where Sno=0 and isnull(RDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"

            ' Header rows use TOP 1 with the same WHERE as their details, so a header appears only
            ' when its section has at least one row.
            strSne = strSne & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,'BOOKING' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,0 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=0 and isnull(RDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            ' TOP 2 over an all-NULL select returns up to two blank spacer rows, again only when
            ' the section has data.
            strSne = strSne & " union all Select Top 2 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,10 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=0  and isnull(DeliveryDate,'')<>'' and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            strSne = strSne & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,'DELIVERED' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,11 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=0  and isnull(DeliveryDate,'')<>'' and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' Delivered details show the delivery date in the OrderDate column.
            strSne = strSne & " union all Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,Convert(varchar,DeliveryDate,103) OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,12 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORepAll" & Trim(Node_ID) & " where Sno=0 and isnull(DeliveryDate,'')<>''  and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If ChkOpening.Checked = True Then
                strSne = strSne & " union all Select Top 2 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,20 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAllOB" & Trim(Node_ID) & " "
                ' OPENING sums Ope_Amt and Ope_Wt across all branch rows into the advance columns.
                ' The aggregate yields one row even when the table is empty.
                strSne = strSne & " union all Select Top 2 Null [S.No],Null OrderNo,Null OrderDate,'OPENING' CusName,Null SubProName,sum(Ope_Amt) Adv_Amt,sum(Ope_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,21 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAllOB" & Trim(Node_ID) & "  "
            End If
            strSne = strSne & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,22 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1 and isnull(RDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            strSne = strSne & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,'RECEIPT' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,23 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1 and isnull(RDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            ' Receipts and payments read the Sno 1 rows, which exist only in opening mode.
            ' Receipts are chosen by RDate and payments by DeliveryDate.
            strSne = strSne & " union all Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,24 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1 and isnull(RDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            ' An aggregate without GROUP BY always returns one row. HAVING count(*)>0 drops that
            ' TOTAL row when the section has no detail rows.
            strSne = strSne & " union all Select Null Nos,Null OrderNo,Null OrderDate,'TOTAL' CusName,Null SubProName,sum(Adv_Amt) Adv_Amt,sum(Adv_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,sum(Pieces) Pieces,sum(GrsWt) GrsWt,sum(NEtWt) NetWt,Null Remarks,Null Rate,sum(DiaWt) DiaWt,sum(StnWt) StnWt,sum(Amount) Amount,sum(DiaAmt) DiaAmt,sum(StnAmt) StnAmt,sum(Tax) Tax,sum(Total) Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,29 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1  and isnull(RDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' having count(*)>0"

            strSne = strSne & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,30 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1 and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            strSne = strSne & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,'PAYMENT' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,31 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1 and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"

            strSne = strSne & " union all Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,32 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1 and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            strSne = strSne & " union all Select Null Nos,Null OrderNo,Null OrderDate,'TOTAL' CusName,Null SubProName,sum(Adv_Amt) Adv_Amt,sum(Adv_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,sum(Pieces) Pieces,sum(GrsWt) GrsWt,sum(NEtWt) NetWt,Null Remarks,Null Rate,sum(DiaWt) DiaWt,sum(StnWt) StnWt,sum(Amount) Amount,sum(DiaAmt) DiaAmt,sum(StnAmt) StnAmt,sum(Tax) Tax,sum(Total) Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,39 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAll" & Trim(Node_ID) & " where Sno=1  and isnull(DeliveryDate,'') between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' having count(*)>0"

            If ChkOpening.Checked = True Then
                strSne = strSne & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,998 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAllOB" & Trim(Node_ID) & " "
                ' CLOSING sums Clo_Amt and Clo_Wt over all branch rows.
                strSne = strSne & " union all Select Top 2 Null [S.No],Null OrderNo,Null OrderDate,'CLOSING' CusName,Null SubProName,sum(Clo_Amt) Adv_Amt,sum(Clo_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,999 sno,Null [R.No],Null OrderNoss,Null Metal from SKORepAllOB" & Trim(Node_ID) & "  "
            End If
            ' Within a section, rows are ordered by branch, then receipt date, then order number.
            strSne = strSne & " order by Sno,Branch,RDate,OrderNoss "
        End If

        ' The display query runs on Repcon, which is closed right after the fill.
        DaView = New SqlDataAdapter(strSne, Repcon)
        DsView = New DataSet
        DaView.Fill(DsView, "SKORepView" & Node_ID)
        Repcon.Close()

        With Msf
            ' Setting DataSource to Nothing first makes the grid drop its old columns before it
            ' binds the new table.
            .DataSource = Nothing
            .DataSource = DsView.Tables("SKORepView" & Node_ID)
            ' Column widths and visibility are set by position. Changing the column order of the
            ' display SELECT moves these settings onto different columns.
            If ChkPL.Checked = True Then
                .Cols(0).Visible = False
                .Cols(1).Width = 100
                .Cols(2).Width = 100
                .Cols(3).Width = 300
                .Cols(4).Width = 150
                .Cols(5).Width = 150
                .Cols(6).Width = 150
                For iNum = 7 To .Cols.Count - 1
                    .Cols(iNum).Visible = False
                Next
            Else

                ' For these company codes, only the first eight data columns stay visible before
                ' three later columns are shown again.
                If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                    .Cols(0).Visible = False
                    .Cols(1).Width = 75
                    .Cols(2).Width = 75
                    .Cols(3).Width = 200
                    .Cols(4).Width = 200
                    .Cols(5).Width = 75
                    .Cols(6).Width = 75
                    .Cols(7).Width = 75
                    .Cols(8).Width = 100
                    For iNum = 9 To .Cols.Count - 1
                        .Cols(iNum).Visible = False
                    Next
                    ' Columns 11, 40 and 42 are made visible again after the loop above hides
                    ' everything from column 9 on. They depend on the column order of the
                    ' non-profit/loss display SELECT.
                    .Cols(11).Visible = True
                    .Cols(11).Width = 60
                    .Cols(40).Visible = True
                    .Cols(40).Width = 50
                    .Cols(42).Visible = True
                    .Cols(42).Width = 50
                Else
                    ' All other companies see columns up to 14, except column 9.
                    .Cols(0).Width = 50
                    .Cols(1).Width = 75
                    .Cols(2).Width = 75
                    .Cols(3).Width = 200
                    .Cols(4).Width = 200
                    .Cols(5).Width = 75
                    .Cols(6).Width = 75
                    .Cols(7).Width = 100
                    .Cols(8).Width = 75
                    .Cols(9).Visible = False
                    .Cols(10).Width = 50
                    .Cols(11).Width = 60
                    .Cols(12).Width = 60
                    .Cols(13).Width = 150
                    .Cols(14).Width = 60
                    For iNum = 15 To .Cols.Count - 1
                        .Cols(iNum).Visible = False
                    Next
                End If
            End If

            Dim BoldFont As System.Drawing.Font
            Dim RowHt As System.Drawing.Font
            Dim GrandFont As System.Drawing.Font
            BoldFont = New System.Drawing.Font("Times New Roman", 12, FontStyle.Regular)
            RowHt = New System.Drawing.Font("Times New Roman", 12, FontStyle.Bold)
            GrandFont = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)

            ' Cell styles are registered on the grid by name; Green, Yellow and Cyan are used
            ' below to colour rows by sno.
            Dim fredName As CellStyle = Nothing
            fredName = .Styles.Add("Font1")
            fredName.Font = RowHt
            fredName.ForeColor = Color.Black

            Dim CRight1 As CellStyle = Nothing
            CRight1 = .Styles.Add("CRight1")
            CRight1.Font = RowHt
            CRight1.TextAlign = TextAlignEnum.RightCenter

            Dim CLeft1 As CellStyle = Nothing
            CLeft1 = .Styles.Add("CLeft1")
            CLeft1.TextAlign = TextAlignEnum.LeftCenter
            CLeft1.Font = RowHt
            fredName.ForeColor = Color.Black

            Dim Font2 As CellStyle = Nothing
            Font2 = .Styles.Add("Font2")
            Font2.Font = RowHt
            Font2.ForeColor = Label4.ForeColor

            Dim Font3 As CellStyle = Nothing
            Font3 = .Styles.Add("Font3")
            Font3.Font = GrandFont
            Font3.ForeColor = Label4.ForeColor

            Dim SmallFont As CellStyle = Nothing
            SmallFont = .Styles.Add("SmallFont")
            SmallFont.Font = Label4.Font
            SmallFont.ForeColor = Label4.ForeColor

            Dim fredCentre As CellStyle = Nothing
            fredCentre = .Styles.Add("CLeft")
            fredCentre.TextAlign = TextAlignEnum.LeftCenter

            Dim colhead As CellStyle = Nothing
            colhead = .Styles.Add("CCenter")
            colhead.TextAlign = TextAlignEnum.CenterCenter

            Dim NumRight As CellStyle = Nothing
            NumRight = .Styles.Add("CRight")
            NumRight.TextAlign = TextAlignEnum.RightCenter

            Dim Yellow As CellStyle = Nothing
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = System.Drawing.Color.Yellow

            Dim Cyan As CellStyle = Nothing
            Cyan = .Styles.Add("Cyan")
            Cyan.BackColor = System.Drawing.Color.Cyan

            Dim White As CellStyle = Nothing
            White = .Styles.Add("White")
            White.BackColor = Color.White

            Dim Blue As CellStyle = Nothing
            Blue = .Styles.Add("Blue")
            Blue.BackColor = Color.MediumPurple

            Dim Green As CellStyle = Nothing
            Green = .Styles.Add("Green")
            Green.BackColor = Color.LimeGreen

            Dim Rose As CellStyle = Nothing
            Rose = .Styles.Add("Rose")
            Rose.BackColor = Color.Red
            Rose.ForeColor = Color.White

            Dim Gray As CellStyle = Nothing
            Gray = .Styles.Add("Gray")
            Gray.BackColor = Color.LightGray

            Dim CrossA As CellStyle = Nothing
            CrossA = .Styles.Add("Orange")
            CrossA.BackColor = Color.Red

            Dim GrsWt, TotWt As Double
            GrsWt = 0 : TotWt = 0
            Dim Str As String = "xxxxxxxxxxxxxxxxxxxx"

            Num = 0
            ' Starts at row 1 because row 0 of the grid is the column header row.
            For iNum = 1 To .Rows.Count - 1
                ' Val of an empty or NULL sno gives 0, so such rows are coloured like the Sno 0
                ' rows. Sno 0 and 11 (the BOOKING and DELIVERED headers, or OPENING in profit/loss
                ' mode) get green.
                If Val(.Item(iNum, "Sno") & "") = 0 Or Val(.Item(iNum, "Sno") & "") = 11 Then
                    For Num = 0 To .Cols.Count - 1
                        .SetCellStyle(iNum, Num, Green)
                    Next
                ElseIf Val(.Item(iNum, "Sno") & "") = 39 Or Val(.Item(iNum, "Sno") & "") = 29 Or Val(.Item(iNum, "Sno") & "") = 21 Or Val(.Item(iNum, "Sno") & "") = 23 Or Val(.Item(iNum, "Sno") & "") = 31 Or Val(.Item(iNum, "Sno") & "") = 999 Then
                    For Num = 0 To .Cols.Count - 1
                        .SetCellStyle(iNum, Num, Yellow)
                    Next
                ElseIf Val(.Item(iNum, "Sno") & "") = 9999 Then
                    For Num = 0 To .Cols.Count - 1
                        .SetCellStyle(iNum, Num, Cyan)
                    Next
                End If
            Next

            ' Set only after the grid has been bound and styled.
            ViewState = True
            .Focus()
            MsgBox("Process Finished")
        End With
    End Sub

End Class
