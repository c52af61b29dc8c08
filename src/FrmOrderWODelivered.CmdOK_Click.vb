' Builds a jewel-order status report for the chosen dates, party, branch and metal, and shows it
' in the Msf grid. The click handler first clears the per-node scratch table SKORDPD plus Node_ID.
' It then runs one SELECT ... INTO that unions item orders and stone-only orders, from the current
' database and, for some company codes, from a second estimate database. A read-back query selects
' from that scratch table and adds TOTAL rows, plus category header and subtotal rows for some
' company codes, and fills a DataSet bound to the grid. A final pass over the grid numbers each
' order once, blanks repeated order lines, writes group and grand totals of the advance columns,
' and colours status cells and total rows.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOrderWODelivered
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The steps depend on their order. The scratch table is cleared, recreated by SKCREATE from
    ''' ConStr, and only then read back through SKCnt. The grid pass afterwards relies on the row
    ''' order and the Sno markers that the read-back query produces.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Dim SKCnt As SqlConnection
        Dim SKDa As SqlDataAdapter
        Dim SKDs As DataSet
        Dim AutoNO As Integer
        Dim ConStr As String = ""
        Dim ExTraDB As String
        ' SKCnt uses RepTranStr and serves only the read-back fill. It is closed on the
        ' create-failure exit and right after Fill.
        SKCnt = New SqlConnection
        SKCnt.ConnectionString = RepTranStr
        SKCnt.Open()
        ' ViewState stays False while the grid is rebuilt and is set True only after styling
        ' completes. The create-failure exit leaves it False.
        ViewState = False
        ' Forces the not-delivered option before the query is built, so the filter chain below
        ' reads this choice rather than the one selected before the click, when the option buttons
        ' share one group.
        RadioWODelivered.Checked = True
        ' SELECT ... INTO below needs its target table to be absent, so the scratch table for this
        ' node is cleared first.
        SKCLEAR("SKORDPD" & Trim(Node_ID), RepTranCon)
        ExTraDB = ""
        ExTraDB = ""
        Dim SKItemID() As String
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim j As Integer = 0
        ' ExTraDB becomes a prefix for a second database only when both parameters are non-blank:
        ' "[server].code", then the last four characters of TranDB, then ".Dbo.". For example, a
        ' trimmed TranDB of ten characters gives Mid from position 7, which is characters 7 to 10.
        ' If either parameter is blank, ExTraDB stays empty.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ExTraDB = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(ExTraDB) <> "" Then
                ExTraDB = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]" & "." & ExTraDB
                ExTraDB = ExTraDB & Mid(Trim(TranDB), Len(Trim(TranDB)) - 3) & ".Dbo."
            End If
        End If
        k = 0
        ' SKItemID holds the table prefix for each pass. Slot 0 is empty, so it names tables of
        ' the connection's current database, and slot 1 holds ExTraDB.
        ReDim SKItemID(100)
        k = 0
        ' k sets the number of extra passes. At 0 the loop runs once over the current database. A
        ' value of 1 is allowed only for the listed company codes, and only when ExTraDB is set;
        ' it adds a second pass over the estimate database.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
            If Trim(ExTraDB) <> "" Then
                k = 1
            End If
        End If
        ConStr = ""
        AutoNO = 0
        ' Each pass appends two SELECTs joined by union all, one over JewelOrder and one over
        ' JewelOrderStone. A later pass is joined to the earlier text the same way, so k = 1
        ' yields four unioned SELECTs.
        For AutoNO = 0 To k
            SKItemID(AutoNO) = ""
            If AutoNO = 1 Then SKItemID(AutoNO) = ExTraDB
            If Trim(ConStr) <> "" Then
                ConStr = ConStr & " union all "
            End If
            ' Status is chosen in priority order. A delivery date gives DELIVERED even when smith
            ' dates are set; otherwise a smith receipt date gives READY, then a smith issue date
            ' gives SMITH, and anything else is BOOKING.
            ConStr = ConStr & " select S.SubCode,S.Procode,S.Metal,convert(varchar,DueDate,103) DueDate," &
 "(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) CusName," &
 "SubProName,CONVERT(VARCHAR(10), RDATE, 103) OrderDate,RecIssNo OrderNo," &
 "(case when ISNULL(DeliveryDate,'')<>'' then 'DELIVERED' when ISNULL(SRDate,'')<>'' then 'READY' when ISNULL(SIDate,'')<>'' then 'SMITH' else 'BOOKING' end) Status," &
 "TagId,isnull(S.Pieces,0) Pieces,isnull(Weight,0) GrsWt,isnull(NetWeight,0) NetWt,s.Remarks,S.Rate,isnull(DiaWtCt,0) DiaWt,isnull(StnWt,0) StnWt," &
 "isnull(Amount,0) Amount,isnull(DiamondAmt,0)+isnull(DiamondTax,0) DiaAmt,isnull(StoneAmt,0)+isnull(StoneTax,0) StnAmt,isnull(Tax,0) Tax," &
 "isnull(Total,0) Total,OrderNo OrderNos,Delivered,DeliveryDate,"
            ' The three Outstanding subqueries net receipts against issues for the same bill and
            ' customer up to the to-date: RecIss 'R' adds and any other value subtracts. Adv_Amt
            ' sums the amounts of zero-weight rows, Con_Amt sums the amounts of weighted rows, and
            ' Adv_Wt sums those weights. For example, weightless receipts of 5000 and 1000 and an
            ' issue of 2000 give Adv_Amt 4000; no match gives NULL. Every detail row gets Sno 0.
            ConStr = ConStr & "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch," &
 "CashCounterCode,Rdate,S.Rno,StoneLine," &
  "(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.SmithCode) SmithName," &
 "SmithCode,CONVERT(VARCHAR(10), SIDate, 103) SIDate,SRDate," &
    "(select sum(Case when RecIss='R' then Amount else -Amount end) from " & SKItemID(AutoNO) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)=0 and CusCode=S.TCusCode) Adv_Amt," &
    "(select sum(Case when RecIss='R' then Amount else -Amount end) from " & SKItemID(AutoNO) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)<>0 and CusCode=S.TCusCode) Con_Amt," &
    "(select sum(Case when RecIss='R' then Weight else -Weight end) from " & SKItemID(AutoNO) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)<>0 and CusCode=S.TCusCode) Adv_Wt,0 Sno "
            ' Only the first SELECT of the whole union carries the INTO clause, which is where SQL
            ' Server requires it. The entire union, including the second-database pass, therefore
            ' lands in the one scratch table.
            ConStr = ConStr & IIf(AutoNO = 0, " into " & RepTranDB & ".Dbo.SKORDPD" & Trim(Node_ID) & " ", "")
            ' Only non-deleted orders whose OrderNo starts with JO are taken. The left join keeps
            ' orders whose SubCode has no SubProduct row, and those rows get a NULL SubProName.
            ConStr = ConStr & " from " & SKItemID(AutoNO) & "JewelOrder S left outer join " & MAINDB & ".Dbo.SubProduct SP on SP.SubCode=S.Subcode where isnull(de,'')<>'Y' and isnull(S.OrderNo,'') Like 'JO%' "
            ' The all option and the smith and ready options filter on order date (Rdate) between
            ' the two pickers, and the smith and ready options also drop rows with Delivered 'Y'.
            ' The delivered option filters on delivery date. The not-delivered option takes orders
            ' placed up to the to-date that were undelivered or were delivered only after it,
            ' which gives the open orders as of that day.
            If RadioAll.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf RadioDelivered.Checked = True Then
                ConStr = ConStr & " AND S.deliverydate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf RadioWODelivered.Checked = True Then
                ConStr = ConStr & " AND S.Rdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and (ISNULL(DeliveryDate,'')='' or DeliveryDate>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') "
            ElseIf RadioWOSmithIssue.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')=''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioSmithIssue.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioSmithReceipt.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioWOSmithReceipt.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>'' and isnull(SRDate,'')=''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioReady.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>'' and isnull(Delivered,'')<>'Y' "
            ElseIf RadioWOReady.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')='' and isnull(Delivered,'')<>'Y' "
            End If
            ' Party and branch combo texts carry their code after a backtick, and the text after
            ' the first backtick goes through Val. Only a positive result adds a filter. For
            ' example, "NAME`125" yields 125 and the filter TCusCode = 125. With no backtick,
            ' InStr returns 0 and Mid starts at 1, so Val of a plain name gives 0 and no filter is
            ' added.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                ConStr = ConStr & " and isnull(S.TCusCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                ConStr = ConStr & " and isnull(S.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            End If
            ' The metal filter applies only when the text is neither blank nor ALL and contains a
            ' backtick. Single quotes in the metal text are doubled so they stay inside the SQL
            ' string literal.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    ConStr = ConStr & " and S.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                End If
            End If
            ' Stone-only orders use the stone weight fields as both gross and net weight and take
            ' DiamondAmt and StoneAmt without their tax parts. union all matches columns by
            ' position and takes column names from the first SELECT, so this list must keep the
            ' same order as the JewelOrder SELECT.
            ConStr = ConStr & " union all select S.SubCode,S.Procode,S.Metal,convert(varchar,DueDate,103) DueDate,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) CusName,SubProName,CONVERT(VARCHAR(10), RDATE, 103) OrderDate,RecIssNo OrderNo,(case when ISNULL(DeliveryDate,'')<>'' then 'DELIVERED' when ISNULL(SRDate,'')<>'' then 'READY' when ISNULL(SIDate,'')<>'' then 'SMITH' else 'BOOKING' end) Status,TagId,isnull(S.Pieces,0) Pieces,isnull(DiaStnWt,0) GrsWt,isnull(DiaStnWt,0) NetWt,s.Remarks,S.Rate,isnull(DiaStnWtCt,0) DiaWt,isnull(DiaStnWtGm,0) StnWt,isnull(Amount,0) Amount,isnull(DiamondAmt,0) DiaAmt,isnull(StoneAmt,0) StnAmt,isnull(Tax,0) Tax,isnull(Total,0) Total,OrderNo,Delivered,DeliveryDate,"
            ConStr = ConStr & "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch," &
 "CashCounterCode,Rdate,S.Rno,StoneLine," &
  "(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.SmithCode) SmithName," &
 "SmithCode,CONVERT(VARCHAR(10), SIDate, 103) SIDate,SRDate," &
    "(select sum(Case when RecIss='R' then Amount else -Amount end) from " & SKItemID(AutoNO) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)=0 and CusCode=S.TCusCode) Adv_Amt," &
    "(select sum(Case when RecIss='R' then Amount else -Amount end) from " & SKItemID(AutoNO) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)<>0 and CusCode=S.TCusCode) Con_Amt," &
    "(select sum(Case when RecIss='R' then Weight else -Weight end) from " & SKItemID(AutoNO) & "Outstanding where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)<>0 and CusCode=S.TCusCode) Adv_Wt,0 Sno"
            ' Stone rows are taken only for orders that have no non-deleted JewelOrder row, so an
            ' order with both items and stones appears through JewelOrder only. The SubProduct
            ' join here uses StoneSubcode.
            ConStr = ConStr & " from " & SKItemID(AutoNO) & "JewelOrderStone S left outer join " & MAINDB & ".Dbo.SubProduct SP on SP.SubCode=S.StoneSubcode where isnull(de,'')<>'Y'  and isnull(Orderno,'') not in(select Distinct isnull(OrderNo ,'') from " & SKItemID(AutoNO) & "JewelOrder where isnull(De,'')<>'Y')   and isnull(S.OrderNo,'') Like 'JO%'  "
            ' Repeats the item filters so both halves of the union follow the same user choices.
            ' Changing one block without the other makes stone-only orders obey different rules.
            If RadioAll.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf RadioDelivered.Checked = True Then
                ConStr = ConStr & " AND S.deliverydate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf RadioWODelivered.Checked = True Then
                ConStr = ConStr & " AND S.Rdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and (ISNULL(DeliveryDate,'')='' or DeliveryDate>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') "
            ElseIf RadioWOSmithIssue.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')=''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioSmithIssue.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioSmithReceipt.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioWOSmithReceipt.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>'' and isnull(SRDate,'')=''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioReady.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>'' and isnull(Delivered,'')<>'Y' "
            ElseIf RadioWOReady.Checked = True Then
                ConStr = ConStr & " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')='' and isnull(Delivered,'')<>'Y' "
            End If
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                ConStr = ConStr & " and isnull(S.TCusCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                ConStr = ConStr & " and isnull(S.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            End If
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    ConStr = ConStr & " and S.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                End If
            End If
        Next AutoNO
        ' This ORDER BY follows the last SELECT but sorts the whole union written by SELECT INTO.
        ' Since every row has Sno 0, it effectively sorts by order date and then order number.
        ConStr = ConStr & " order by Sno,RDate,RecIssNo "
        ' A False result from SKCREATE ends the click. The user is asked to retry, the connection
        ' is closed and the grid is left as it was.
        If SKCREATE(ConStr, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "P.Arul") : SKCnt.Close() : Exit Sub
        End If
        ' For these company codes the read-back groups rows into categories taken from ProCode:
        ' three listed values get the labels written in the CASE, and all others get GENERAL. Each
        ' category yields a header row with Sno -1 and the label in CusName, its detail rows with
        ' Sno 0, and a SUB TOTAL row with Sno 10. Ordering by ExName and then Sno keeps that
        ' sequence within each category.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Then
            ' The advance columns come back as text, which matches the empty strings and formatted
            ' numbers the grid pass later writes into them. The added rows cast the same columns
            ' to varchar, so the union types agree.
            ConStr = "Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt," &
            "cast(Adv_Wt as varchar(50)) Adv_Wt,Cast(Con_Amt as varchar(50)) Con_Amt,DueDate,Status,TagID,Pieces,GrsWt,NetWt," &
            "Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch," &
            "CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,0 sno,Null [R.No],OrderNo OrderNoss,Metal," &
            "(case when ISNULL(ProCode,0)=13 then 'FD JEWELS' when ISNULL(ProCode,0)=89 then 'ADVANCE PURPOSE' when ISNULL(ProCode,0)=234 then 'COIN PURPOSE' else 'GENERAL' end) ExName" &
            " from SKORDPD" & Trim(Node_ID)
            ConStr = ConStr & " union all Select Null [S.No],cast('' as varchar(50)) OrderNo,Null OrderDate,(case when ISNULL(ProCode,0)=13 then 'FD JEWELS' when ISNULL(ProCode,0)=89 then 'ADVANCE PURPOSE' when ISNULL(ProCode,0)=234 then 'COIN PURPOSE' else 'GENERAL' end) CusName,Null SubProName,Cast(Null as varchar(50)) Adv_Amt," &
            "cast(Null as varchar(50)) Adv_Wt,Cast(Null as varchar(50)) Con_Amt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt," &
            "Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch," &
            "Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,-1 sno,Null [R.No],Null OrderNoss,Null Metal," &
            "(case when ISNULL(ProCode,0)=13 then 'FD JEWELS' when ISNULL(ProCode,0)=89 then 'ADVANCE PURPOSE' when ISNULL(ProCode,0)=234 then 'COIN PURPOSE' else 'GENERAL' end) ExName" &
            " from SKORDPD" & Trim(Node_ID) & " group by (case when ISNULL(ProCode,0)=13 then 'FD JEWELS' when ISNULL(ProCode,0)=89 then 'ADVANCE PURPOSE' when ISNULL(ProCode,0)=234 then 'COIN PURPOSE' else 'GENERAL' end) "
            ' Subtotal rows sum only the quantity, weight and amount columns. Their advance
            ' columns start as NULL and are filled by the grid pass.
            ConStr = ConStr & " Union All Select Null Nos,Null OrderNo,Null OrderDate,'SUB TOTAL' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null Con_Amt,Null DueDate,Null Status,Null TagID,sum(Pieces) Pieces,sum(GrsWt) GrsWt,sum(NEtWt) NetWt,Null Remarks,Null Rate,sum(DiaWt) DiaWt,sum(StnWt) StnWt,sum(Amount) Amount,sum(DiaAmt) DiaAmt,sum(StnAmt) StnAmt,sum(Tax) Tax,sum(Total) Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,10 sno,Null [R.No],0 OrderNoss,Null Metal,(case when ISNULL(ProCode,0)=13 then 'FD JEWELS' when ISNULL(ProCode,0)=89 then 'ADVANCE PURPOSE' when ISNULL(ProCode,0)=234 then 'COIN PURPOSE' else 'GENERAL' end) ExName from SKORDPD" & Trim(Node_ID) & " group by (case when ISNULL(ProCode,0)=13 then 'FD JEWELS' when ISNULL(ProCode,0)=89 then 'ADVANCE PURPOSE' when ISNULL(ProCode,0)=234 then 'COIN PURPOSE' else 'GENERAL' end) "
            ' The grand TOTAL row carries the highest Sno and an ExName of Z characters, so it
            ' sorts after every category and becomes the last grid row, which the grid pass relies
            ' on.
            ConStr = ConStr & " union all Select Null Nos,Null OrderNo,Null OrderDate,'TOTAL' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null Con_Amt,Null DueDate,Null Status,Null TagID,sum(Pieces) Pieces,sum(GrsWt) GrsWt,sum(NEtWt) NetWt,Null Remarks,Null Rate,sum(DiaWt) DiaWt,sum(StnWt) StnWt,sum(Amount) Amount,sum(DiaAmt) DiaAmt,sum(StnAmt) StnAmt,sum(Tax) Tax,sum(Total) Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,999 sno,Null [R.No],0 OrderNoss,Null Metal,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ExName from SKORDPD" & Trim(Node_ID)
            ConStr = ConStr & " order by ExName,Sno,Branch,RDate,OrderNoss  "
        Else
            ' Without categories, detail rows keep Sno 0 and a single TOTAL row gets Sno 1, so
            ' ordering by Sno puts the total last. ExName is NULL throughout.
            ConStr = "Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt," &
                        "cast(Adv_Wt as varchar(50)) Adv_Wt,Cast(Con_Amt as varchar(50)) Con_Amt,DueDate,Status,TagID,Pieces,GrsWt,NetWt," &
                        "Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch," &
                        "CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,0 sno,Null [R.No],OrderNo OrderNoss,Metal,Null ExName" &
                        " from SKORDPD" & Trim(Node_ID)
            ConStr = ConStr & " union all Select Null Nos,Null OrderNo,Null OrderDate,'TOTAL' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null Con_Amt,Null DueDate,Null Status,Null TagID,sum(Pieces) Pieces,sum(GrsWt) GrsWt,sum(NEtWt) NetWt,Null Remarks,Null Rate,sum(DiaWt) DiaWt,sum(StnWt) StnWt,sum(Amount) Amount,sum(DiaAmt) DiaAmt,sum(StnAmt) StnAmt,sum(Tax) Tax,sum(Total) Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,1 sno,Null [R.No],0 OrderNoss,Null Metal,Null ExName from SKORDPD" & Trim(Node_ID)
            ConStr = ConStr & " order by Sno,Branch,RDate,OrderNoss "
        End If
        ' The read-back names the scratch table without a database prefix, so it resolves in the
        ' database of RepTranStr. The INTO clause names RepTranDB explicitly, so both must refer
        ' to the same database.
        SKDa = New SqlDataAdapter(ConStr, SKCnt)
        SKDs = New DataSet
        SKDa.Fill(SKDs, "SKOrdRepWODeliveredView" & Node_ID)
        SKCnt.Close()
        With Msf
            ' Clearing DataSource first makes the grid drop its old binding before it binds the
            ' newly filled table.
            .DataSource = Nothing
            .DataSource = SKDs.Tables("SKOrdRepWODeliveredView" & Node_ID)
            ' Column indexes here follow the order of the read-back SELECT list, so adding or
            ' moving a column there shifts every index used in this block and in the grid pass.
            ' For these codes only a few leading columns and indexes 41 and 43 stay visible. Other
            ' codes see the first sixteen columns except index 10.
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                .Cols(0).Visible = False
                .Cols(1).Width = 75
                .Cols(2).Width = 75
                .Cols(3).Width = 200
                .Cols(4).Width = 200
                .Cols(5).Width = 75
                .Cols(6).Width = 75
                .Cols(7).Visible = False
                .Cols(8).Width = 75
                .Cols(9).Width = 100
                ' Hides everything from index 10 onward and then re-shows 41 and 43. Both query
                ' shapes return 45 columns, so those indexes exist.
                For i = 10 To .Cols.Count - 1
                    .Cols(i).Visible = False
                Next
                .Cols(41).Visible = True : .Cols(41).Width = 50
                .Cols(43).Visible = True : .Cols(43).Width = 50
            Else
                .Cols(0).Width = 50
                .Cols(1).Width = 75
                .Cols(2).Width = 75
                .Cols(3).Width = 200
                .Cols(4).Width = 200
                .Cols(5).Width = 75
                .Cols(6).Width = 75
                .Cols(7).Width = 75
                .Cols(8).Width = 100
                .Cols(9).Width = 75
                .Cols(10).Visible = False
                .Cols(11).Width = 50
                .Cols(12).Width = 60
                .Cols(13).Width = 60
                .Cols(14).Width = 150
                .Cols(15).Width = 60
                For i = 16 To .Cols.Count - 1
                    .Cols(i).Visible = False
                Next
            End If
            ' Of the named styles created below, Rose (red with white text), Yellow and Green
            ' (lime) colour status cells and total rows, and Cyan marks the grand total.
            Dim StyleDa As CellStyle
            Dim StyleDataFont As CellStyle
            Dim FromFont As Font
            Dim AlignRight As CellStyle
            Dim CellColor As CellStyle
            Dim MsfFont As Font
            Dim MsfHdFont1 As Font
            Dim MsfHdFont2 As CellStyle
            Dim MsfHdFont3 As CellStyle
            Dim ACells As C1.Win.C1FlexGrid.CellStyle
            Dim Amt As Double
            Dim WT As Double
            Dim DWT As Double
            Dim AdvAmt As Double
            Dim ConAmt As Double
            Dim AdvWt As Double
            Dim SOU As String
            Dim SNOU As String
            FromFont = New Font("Times New Roman", 12, FontStyle.Regular)
            MsfFont = New Font("Times New Roman", 12, FontStyle.Bold)
            MsfHdFont1 = New Font("Times New Roman", 14, FontStyle.Bold)
            StyleDataFont = Nothing
            StyleDataFont = .Styles.Add("Font1")
            StyleDataFont.Font = MsfFont
            StyleDataFont.ForeColor = Color.Black
            AlignRight = Nothing
            AlignRight = .Styles.Add("CRight1")
            AlignRight.Font = MsfFont
            AlignRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Dim LeftCellLeft1 As CellStyle
            LeftCellLeft1 = .Styles.Add("CLeft1")
            LeftCellLeft1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            LeftCellLeft1.Font = MsfFont
            StyleDataFont.ForeColor = Color.Black
            MsfHdFont2 = Nothing
            MsfHdFont2 = .Styles.Add("Font2")
            MsfHdFont2.Font = MsfFont
            MsfHdFont2.ForeColor = Label4.ForeColor
            MsfHdFont3 = Nothing
            MsfHdFont3 = .Styles.Add("Font3")
            MsfHdFont3.Font = MsfHdFont1
            MsfHdFont3.ForeColor = Label4.ForeColor
            Dim MSFAllFont As CellStyle
            MSFAllFont = Nothing
            MSFAllFont = .Styles.Add("SmallFont")
            MSFAllFont.Font = Label4.Font
            MSFAllFont.ForeColor = Label4.ForeColor
            Dim ACellLeft As CellStyle
            ACellLeft = Nothing : ACellLeft = .Styles.Add("CLeft") : ACellLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Dim ACellCenter As CellStyle
            ACellCenter = Nothing : ACellCenter = .Styles.Add("CCenter") : ACellCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            ACells = Nothing
            ACells = .Styles.Add("CRight")
            ACells.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Dim EstCell0 As CellStyle
            EstCell0 = Nothing
            EstCell0 = .Styles.Add("Yellow")
            EstCell0.BackColor = Color.Yellow
            Dim EstCell As CellStyle
            EstCell = Nothing
            EstCell = .Styles.Add("Cyan")
            EstCell.BackColor = Color.Cyan
            Dim EstCell00 As CellStyle
            EstCell00 = Nothing
            EstCell00 = .Styles.Add("White")
            EstCell00.BackColor = Color.White
            Dim EstCell1 As CellStyle
            EstCell1 = Nothing
            EstCell1 = .Styles.Add("Blue")
            EstCell1.BackColor = Color.MediumPurple
            Dim EstCell3 As CellStyle
            EstCell3 = Nothing
            EstCell3 = .Styles.Add("Green")
            EstCell3.BackColor = Color.LimeGreen
            Dim EstCell4 As CellStyle
            EstCell4 = Nothing
            EstCell4 = .Styles.Add("Rose")
            EstCell4.BackColor = Color.Red
            EstCell4.ForeColor = Color.White
            Dim EstCell5 As CellStyle
            EstCell5 = Nothing
            EstCell5 = .Styles.Add("Gray")
            EstCell5.BackColor = Color.LightGray
            Dim EstCell6 As CellStyle
            EstCell6 = Nothing
            EstCell6 = .Styles.Add("Orange")
            EstCell6.BackColor = Color.Red
            ' Amt, WT and DWT gather grand totals of the three advance columns over all counted
            ' rows. ConAmt, AdvAmt and AdvWt gather the same columns for the current Sno group
            ' only. ConAmt carries Adv_Amt and AdvAmt carries Con_Amt, and each sum is written
            ' back to the column it came from.
            Amt = 0
            WT = 0
            DWT = 0
            AdvAmt = 0
            AdvWt = 0
            ConAmt = 0
            ' SOU and SNOU start as strings that no JO order number or numeric Sno can equal, so
            ' the first data row always opens a new group and is counted. AutoNO is reused below
            ' as the running order number.
            SOU = "xxxxxxxxxxxxxxxxxxxx"
            SNOU = "XXXXXXXXXX"
            AutoNO = 0
            ' Row 0 is the header. The loop stops one row short of the end, which leaves out the
            ' TOTAL row that both query shapes sort last.
            For i = 1 To .Rows.Count - 2
                ' A change of Sno marks a group boundary, and the running group sums go into the
                ' first row of the new group. In the grouped layout that row is the SUB TOTAL row
                ' after the details, so details with Adv_Amt 1000 and 500 give a subtotal of
                ' 1500.00. Sums reset at every boundary; header and subtotal rows add nothing, so
                ' a header starts its category from zero.
                If UCase(Trim(SNOU)) <> UCase(Trim(.Item(i, "Sno") & "")) Then
                    If Val(ConAmt) <> 0 Or Val(AdvWt) <> 0 Then
                        .Item(i, "Adv_Amt") = Format(Val(ConAmt), "0.00")
                        .Item(i, "Con_Amt") = Format(Val(AdvAmt), "0.00")
                        .Item(i, "Adv_Wt") = Format(Val(AdvWt), "0.000")
                    End If
                    ConAmt = 0
                    AdvAmt = 0
                    AdvWt = 0
                    SNOU = UCase(Trim(.Item(i, "Sno") & ""))
                End If
                ' A row is counted only when it is a detail row and its OrderNos differs from the
                ' previous row's, so an order spread over several lines adds its advance figures
                ' and a serial number once. For example, OrderNos JO1, JO1, JO2 with Adv_Amt 1000,
                ' 1000, 500 get numbers 1, blank and 2, and add 1500 to the totals. Only adjacent
                ' repeats are caught, so this relies on the ORDER BY keeping an order's lines
                ' together.
                If (UCase(Trim(SOU)) <> UCase(Trim(.Item(i, "OrderNos") & ""))) And Val(.Item(i, "Sno") & "") <> -1 And Val(.Item(i, "Sno") & "") <> 999 And Val(.Item(i, "Sno") & "") <> 10 Then
                    Amt = Val(Amt) + Val(.Item(i, "Adv_Amt") & "")
                    WT = Val(WT) + Val(.Item(i, "Con_Amt") & "")
                    DWT = Val(DWT) + Val(.Item(i, "Adv_Wt") & "")
                    ConAmt = Val(ConAmt) + Val(.Item(i, "Adv_Amt") & "")
                    AdvAmt = Val(AdvAmt) + Val(.Item(i, "Con_Amt") & "")
                    AdvWt = Val(AdvWt) + Val(.Item(i, "Adv_Wt") & "")
                    .Item(i, "Adv_Amt") = .Item(i, "Adv_Amt")
                    .Item(i, "Con_Amt") = .Item(i, "Con_Amt")
                    .Item(i, "Adv_Wt") = .Item(i, "Adv_Wt")
                    AutoNO = AutoNO + 1
                    ' The same running number goes to index 0 and index 41. Which of the two is
                    ' visible depends on the company-code column layout set above.
                    .Item(i, 0) = AutoNO
                    .Item(i, 41) = AutoNO
                Else
                    ' Header and total rows keep their values. Repeated detail lines have their
                    ' advance and order-identifying cells cleared, so only the first line of each
                    ' order shows them.
                    If (Val(.Item(i, "Sno") & "") = -1 Or Val(.Item(i, "Sno") & "") = 999 Or Val(.Item(i, "Sno") & "") = 10) Then
                    Else
                        .Item(i, "Adv_Amt") = ""
                        .Item(i, "Con_Amt") = ""
                        .Item(i, "Adv_Wt") = ""
                        .Item(i, "OrderNo") = ""
                        .Item(i, "OrderDate") = ""
                        .Item(i, "CusName") = ""
                        .Item(i, "DueDate") = ""
                        .Item(i, "Status") = ""
                    End If
                End If
                ' Index 9 holds the Status text. Its cell turns red with white text for DELIVERED,
                ' yellow for SMITH and lime green for READY, while BOOKING keeps the default
                ' style.
                If UCase(Trim(.Item(i, 9) & "")) = "DELIVERED" Then
                    .SetCellStyle(i, 9, EstCell4)
                ElseIf UCase(Trim(.Item(i, 9) & "")) = "SMITH" Then
                    .SetCellStyle(i, 9, EstCell0)
                ElseIf UCase(Trim(.Item(i, 9) & "")) = "READY" Then
                    .SetCellStyle(i, 9, EstCell3)
                End If
                ' SOU is updated on every row, including header and total rows. A header has a
                ' NULL OrderNos, so the first detail row after it always differs from it and is
                ' counted.
                SOU = UCase(Trim(.Item(i, "OrderNos") & ""))
            Next
            ' With no detail rows, the read-back still returns the single TOTAL row, because an
            ' aggregate without GROUP BY yields one row. The loop body then never runs, and the
            ' totals below come out as 0.00.
            ConAmt = 0
            AdvWt = 0
            ' The last row is the TOTAL row in both layouts. It receives the grand sums of the
            ' counted rows, 1500.00 in the example above, with the weight shown to three decimals,
            ' and it also becomes the grid's current row.
            .Row = .Rows.Count - 1
            i = .Row
            .Item(i, "Adv_Amt") = Format(Val(Amt), "0.00")
            .Item(i, "Con_Amt") = Format(Val(WT), "0.00")
            .Item(i, "Adv_Wt") = Format(Val(DWT), "0.000")
            ' A second pass colours whole rows by their Sno marker: cyan for the grand TOTAL
            ' (999), lime green for category headers (-1) and yellow for SUB TOTAL rows (10). The
            ' default layout's TOTAL row has Sno 1 and keeps the default style.
            For i = 1 To .Rows.Count - 1
                If Val(.Item(i, "Sno") & "") = 999 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, EstCell)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = -1 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, EstCell3)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 10 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, EstCell0)
                    Next
                End If
            Next
            ViewState = True
            .Focus()
        End With
        ' The message also appears when no orders matched, because nothing above checks for an
        ' empty result.
        MsgBox("Process Finished")
    End Sub
End Class
