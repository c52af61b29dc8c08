' Builds and shows a jewellery order report when OK is clicked. The checked metals, stock groups,
' product groups, products and sub-products become one SubCode filter. That filter is combined
' with a date range, a status radio button and a branch to select order, stone-order and advance
' rows from the transaction database, and also from an estimate source when one is configured. The
' rows are written into per-node work tables with SELECT ... INTO through ConSet.SKCREATE, then
' read back by a second query that arranges them into headed sections keyed by a numeric sno. The
' two SQL stages must run in that order, because the display query reads only the tables the first
' stage creates; its result is bound to the Msf grid, which is then sized and coloured.
Imports System.Data.SqlClient
Partial Public Class FrmOrderReport
    Inherits Form

    ''' <summary>
    ''' All validation and filter building happens before the connection is opened, so an Exit Sub
    ''' there leaves nothing open. Once Con is open, the Finally block closes it on every later
    ''' path, including the Exit Sub after a failed balance-table create and any exception from the
    ''' SQL calls.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        ' SelectTo first accumulates the work-table query and is later reused for the display
        ' query. SelectTo1 holds the branch balance query and is filled only when ChkOpening is
        ' checked.
        Dim SelectTo As String = ""
        Dim SelectTo1 As String = ""
        Dim SprodCode As String = ""
        ' MCodeQRY ends up as one SQL fragment restricting S.SubCode. It is appended to every
        ' order, stone-order and outstanding subquery below, so all sections share the same
        ' product selection.
        Dim MCodeQRY As String = ""
        Dim MCode As String = ""
        Dim I As Integer
        Dim Con As SqlConnection
        ' Each filter list is expected to hold an ALL row at index 0. An empty list gets one
        ' column and that row added, so the Items(0) reads further down always find an item.
        If LstMetal.Items.Count <= 0 Then
            LstMetal.Columns.Add("", 125, HorizontalAlignment.Left)
            LstMetal.Items.Add("ALL")
        End If
        ' With nothing checked the list falls back to ALL, so an untouched list never filters
        ' anything, and after this block at least one item is always checked.
        If LstMetal.CheckedItems.Count <= 0 Then
            LstMetal.Items.Item(0).Checked = True
        End If
        ' The same empty-list and nothing-checked fallback is applied to the stock group, product
        ' group, product and sub-product lists, each with a 220-wide column.
        With Me.LstStockGroup
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items.Item(0).Checked = True
            End If
        End With
        With Me.LstProductGroup
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items.Item(0).Checked = True
            End If
        End With
        With Me.LstProName
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items.Item(0).Checked = True
            End If
        End With
        With Me.LstSubProName
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items.Item(0).Checked = True
            End If
        End With
        ' Only the most specific list whose ALL row is unchecked produces the filter, tried in
        ' this order: sub-products, products, product groups, stock groups, metals. A list ticked
        ' at ALL passes control to the next broader one, even if other items in it are ticked too.
        ' For example, ALL on sub-products and products with two product groups ticked gives a
        ' ProductGroupCode filter, and any metal ticks are ignored.
        If Me.LstSubProName.Items(0).Checked = True Then
            If Me.LstProName.Items(0).Checked = True Then
                If Me.LstProductGroup.Items(0).Checked = True Then
                    If Me.LstStockGroup.Items(0).Checked = True Then
                        ' Reached only when every narrower list is at ALL; an ALL metal here
                        ' leaves SprodCode empty, so only the active-sub-product restriction added
                        ' later applies.
                        If Me.LstMetal.Items(0).Checked = True Then

                        Else
                            ' Index 0 is the ALL row, so only items from 1 upward are gathered
                            ' into a comma-separated list.
                            For I = 1 To Me.LstMetal.Items.Count - 1
                                If Me.LstMetal.Items(I).Checked = True Then
                                    If Trim(SprodCode) <> "" Then
                                        SprodCode = SprodCode & ","
                                    End If
                                    ' The code is the text after the first backtick: an item
                                    ' reading "GOLD `G1" gives InStr 6, so Mid from 7 yields G1.
                                    ' With no backtick InStr returns 0 and the whole text is used.
                                    ' Each code is wrapped in single quotes with embedded quotes
                                    ' doubled so it stays one SQL string literal, giving a list
                                    ' such as 'G1','S1'.
                                    SprodCode = SprodCode & "'" & Replace(Trim(Mid$(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            ' An empty list stops the report with a message before any connection
                            ' is opened.
                            If Trim(SprodCode) = "" Then
                                MsgBox("Please Select Any Metal")
                                Exit Sub
                            End If
                            ' Metal codes are walked down the hierarchy Metal, StockType,
                            ' StockGroup, ProductGroup, Product through nested IN subqueries,
                            ' skipping rows whose Active flag is N at the stock group, product
                            ' group and product levels. The result is a Procode restriction that
                            ' is later evaluated against SubProduct rows.
                            SprodCode = " and isnull(Procode,0) in(Select Procode from " & ConSet.MAINDB & ".Dbo.Product where isnull(Active,'')<>'N' and isnull(ProductGroupCode,0) in(select Productgroupcode from " & ConSet.MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from " & ConSet.MAINDB & ".Dbo.StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from " & ConSet.MAINDB & ".Dbo.StockType where Metal_Code in(select Metal_Code from " & ConSet.MAINDB & ".Dbo.Metal where MetalCode in(" & Trim(SprodCode) & ")))))) "
                        End If
                    Else
                        For I = 1 To Me.LstStockGroup.Items.Count - 1
                            If Me.LstStockGroup.Items(I).Checked = True Then
                                If Trim(SprodCode) <> "" Then
                                    SprodCode = SprodCode & ","
                                End If
                                SprodCode = SprodCode & "'" & Replace(Trim(Mid$(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(SprodCode) = "" Then
                            MsgBox("Please Select Any Stock Group")
                            Exit Sub
                        End If
                        ' Stock group codes are mapped through ProductGroup to Products; here only
                        ' the Product level checks its Active flag.
                        SprodCode = " and isnull(Procode,0) in(Select Procode from " & ConSet.MAINDB & ".Dbo.Product where isnull(Active,'')<>'N' and isnull(ProductGroupCode,0) in(select Productgroupcode from " & ConSet.MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(SprodCode) & "))) "
                    End If
                Else
                    For I = 1 To Me.LstProductGroup.Items.Count - 1
                        If Me.LstProductGroup.Items(I).Checked = True Then
                            If Trim(SprodCode) <> "" Then
                                SprodCode = SprodCode & ","
                            End If
                            SprodCode = SprodCode & "'" & Replace(Trim(Mid$(LstProductGroup.Items(I).Text, InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(SprodCode) = "" Then
                        MsgBox("Please Select Any Product Group")
                        Exit Sub
                    End If
                    ' Product group codes select active products directly by ProductGroupCode.
                    SprodCode = " and isnull(Procode,0) in(Select Procode from " & ConSet.MAINDB & ".Dbo.Product where isnull(Active,'')<>'N' and isnull(ProductGroupCode,0) in(" & Trim(SprodCode) & ")) "
                End If
            Else
                For I = 1 To Me.LstProName.Items.Count - 1
                    If Me.LstProName.Items(I).Checked = True Then
                        If Trim(SprodCode) <> "" Then
                            SprodCode = SprodCode & ","
                        End If
                        ' Product codes are numeric, so Val reads the text after the backtick and
                        ' the list is left unquoted. For example, items ending `12 and `7 give
                        ' 12,7, while text that does not start with digits becomes 0.
                        SprodCode = SprodCode & Val(Trim(Mid$(LstProName.Items(I).Text, InStr(Trim(LstProName.Items(I).Text), "`") + 1)))
                    End If
                Next
                If Trim(SprodCode) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                ' Like the broader fragments, this Procode restriction is evaluated against the
                ' SubProduct table once it is wrapped into MCodeQRY.
                SprodCode = " and isnull(Procode,0) in(" & Trim(SprodCode) & ") "
            End If
        Else
            For I = 1 To Me.LstSubProName.Items.Count - 1
                If Me.LstSubProName.Items(I).Checked = True Then
                    If Trim(SprodCode) <> "" Then
                        SprodCode = SprodCode & ","
                    End If
                    ' Sub-product codes are read the same numeric way and match SubCode directly,
                    ' which makes this the narrowest filter.
                    SprodCode = SprodCode & Val(Trim(Mid$(LstSubProName.Items(I).Text, InStr(Trim(LstSubProName.Items(I).Text), "`") + 1)))
                End If
            Next
            If Trim(SprodCode) = "" Then
                MsgBox("Please Select Any SubProduct")
                Exit Sub
            End If
            ' This fragment filters SubCode rather than Procode, but it is evaluated inside the
            ' same SubProduct subquery as the others.
            SprodCode = " and isnull(SubCode,0) in(" & Trim(SprodCode) & ") "
        End If
        ' MCodeQRY starts empty, so here it equals the chosen fragment, or stays empty when every
        ' list is at ALL.
        MCodeQRY = MCodeQRY & SprodCode
        MCode = ""
        If LstMetal.Items(0).Checked = True Then

        Else
            For I = 1 To Me.LstMetal.Items.Count - 1
                If Me.LstMetal.Items(I).Checked = True Then
                    If Trim(MCode) <> "" Then
                        MCode = MCode & ","
                    End If
                    MCode = MCode & "'" & Trim(Mid$(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)) & "'"
                End If
            Next
            If Trim(MCode) = "" Then
                MsgBox("Please Select Any Metal")
                Exit Sub
            End If
            MCode = " and isnull(Metal,'') in(" & Trim(SprodCode) & ") "
        End If
        ' The fragment is wrapped so that order rows are filtered by S.SubCode against active
        ' SubProduct rows. Even with no list filter this keeps out sub-products marked N. Every
        ' place that appends MCodeQRY must alias its table as S.
        MCodeQRY = " and isnull(S.SubCode,0) in(Select SubCode from " & ConSet.MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N' " & MCodeQRY & ") "
        ' SprodCode is cleared because its content now lives inside MCodeQRY.
        SprodCode = ""
        Con = New SqlConnection
        ' The read-back connection uses RepTranStr. The work tables are created in
        ' ConSet.RepTranDB but read back by unqualified name, so this connection's default
        ' database has to be the one holding them.
        Con.ConnectionString = ConSet.RepTranStr
        Con.Open()
        Try
        ' ViewState stays False while the report is rebuilt and becomes True only after the grid
        ' is filled and coloured, so a failed create or an exception leaves it False.
        ViewState = False
        Dim sqlJewelEst As String = ""
        sqlJewelEst = ""
        ' The estimate source is used only when both the ESTIMATESERVER and ESTIMATECODE
        ' parameters are non-blank. The prefix is [server].code, then the last four characters of
        ' the trimmed TRANDB name, then .Dbo. For example, server SRV, code EST and TRANDB XYZ1234
        ' give [SRV].EST1234.Dbo.
        If Trim(ConSet.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            sqlJewelEst = ConSet.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(sqlJewelEst) <> "" Then
                sqlJewelEst = "[" & ConSet.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & sqlJewelEst
                sqlJewelEst &= Mid$(Trim(ConSet.TRANDB), Len(Trim(ConSet.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        ' SELECT ... INTO fails if its target already exists, so both per-node work tables go
        ' through SKCLEAR first. The Node_ID suffix gives each node its own pair of tables.
        ConSet.SKCLEAR("SKORDRepAll" & Trim(ConSet.Node_ID), ConSet.RepTranCon)
        ConSet.SKCLEAR("SKORDRepAllOB" & Trim(ConSet.Node_ID), ConSet.RepTranCon)
        Dim ii As Integer = 0
        ' strTran holds the table-name prefix per source. Index 0 stays empty, so tables resolve
        ' in the database of the connection that SKCREATE uses; index 1 holds the estimate prefix.
        ' No index above 1 is used.
        Dim strTran(100) As String
        ii = 0
        ' ii becomes the loop's upper bound: 0 for the local source alone, 1 to add the estimate
        ' source.
        If Trim(sqlJewelEst) <> "" Then ii = 1
        SelectTo = "" : SelectTo1 = ""
        ' Each pass appends one source's rows with UNION ALL. Only pass 0 carries the INTO
        ' clauses, so one statement creates each work table from the union of both sources, and
        ' pass 1 only adds rows.
        For I = 0 To ii
            strTran(I) = ""
            If I = 1 Then strTran(I) = sqlJewelEst
            If Trim(SelectTo) <> "" Then SelectTo = SelectTo & " union all "
            ' Status is derived in priority order: a non-blank DeliveryDate gives DELIVERED,
            ' otherwise SRDate gives READY, otherwise SIDate gives SMITH, otherwise BOOKING. So an
            ' order with both SIDate and SRDate set but no DeliveryDate shows READY.
            SelectTo = SelectTo & " select S.Metal,convert(varchar,DueDate,103) DueDate,(select Top 1 CusName from " & ConSet.MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) CusName,SubProName,CONVERT(VARCHAR(10), RDATE, 103) OrderDate,RecIssNo OrderNo,(case when ISNULL(DeliveryDate,'')<>'' then 'DELIVERED' when ISNULL(SRDate,'')<>'' then 'READY' when ISNULL(SIDate,'')<>'' then 'SMITH' else 'BOOKING' end) Status,TagId,isnull(S.Pieces,0) Pieces,isnull(Weight,0) GrsWt,isnull(NetWeight,0) NetWt,s.Remarks,S.Rate,isnull(DiaWtCt,0) DiaWt,isnull(StnWt,0) StnWt,isnull(Amount,0) Amount,isnull(DiamondAmt,0)+isnull(DiamondTax,0) DiaAmt,isnull(StoneAmt,0)+isnull(StoneTax,0) StnAmt,isnull(Tax,0) Tax,isnull(Total,0) Total,OrderNo OrderNos,Delivered,DeliveryDate,"
            ' Adv_Amt nets the order's Outstanding entries up to the to-date, counting RecIss R as
            ' positive and anything else as negative, over zero-weight rows only; Adv_Wt does the
            ' same over rows with weight. For example, receipts of 5000 and 2000 with one issue of
            ' 1500 give 5500. Sno 0 with a blank RecIss marks these as order rows for the display
            ' query.
            SelectTo = SelectTo & "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch,CashCounterCode,Rdate,S.Rno,StoneLine,(select Top 1 CusName from " & ConSet.MAINDB & ".Dbo.Customer where cuscode=S.SmithCode) SmithName,SmithCode,CONVERT(VARCHAR(10), SIDate, 103) SIDate,SRDate,Cast((select sum(Case when RecIss='R' then Amount else -Amount end) from " & strTran(I) & "Outstanding where RDate<='" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)=0 and CusCode=S.TCusCode) as decimal(15,2)) Adv_Amt,cast((select sum(Case when RecIss='R' then Weight else -Weight end) from " & strTran(I) & "Outstanding where RDate<='" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)<>0 and CusCode=S.TCusCode) as decimal(15,3)) Adv_Wt,0 Sno,'' RecIss "
            ' Only JewelOrder rows not flagged de='Y' whose order number starts with JO are taken;
            ' the SubProduct join supplies SubProName.
            SelectTo = SelectTo & " " & IIf(I = 0, " into " & ConSet.RepTranDB & ".Dbo.SKORDRepAll" & Trim(ConSet.Node_ID) & " ", "") & " from " & strTran(I) & "JewelOrder S left outer join " & ConSet.MAINDB & ".Dbo.SubProduct SP on SP.SubCode=S.Subcode where isnull(de,'')<>'Y' and isnull(S.OrderNo,'') Like 'JO%' "
            SelectTo &= MCodeQRY
            ' The radio buttons pick the date column and the status condition. Delivered ranges on
            ' deliverydate; every other choice ranges on Rdate and may add conditions on SIDate,
            ' SRDate and Delivered. When no button is checked, no date range is added.
            If Me.RadioAll.Checked = True Then
                SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf Me.RadioDelivered.Checked = True Then
                SelectTo &= " AND S.deliverydate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf Me.RadioWODelivered.Checked = True Then
                SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Delivered,'')<>'Y' "
            ElseIf Me.RadioWOSmithIssue.Checked = True Then
                ' Not yet issued to the smith and not delivered.
                SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')=''  and isnull(Delivered,'')<>'Y' "
            ElseIf Me.RadioSmithIssue.Checked = True Then
                SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>''  and isnull(Delivered,'')<>'Y' "
            ElseIf Me.RadioSmithReceipt.Checked = True Then
                SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>''  and isnull(Delivered,'')<>'Y' "
            ElseIf Me.RadioWOSmithReceipt.Checked = True Then
                ' Issued to the smith but not yet received back, and not delivered.
                SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>'' and isnull(SRDate,'')=''  and isnull(Delivered,'')<>'Y' "
            ElseIf Me.RadioReady.Checked = True Then
                ' Received back from the smith and not delivered.
                SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>'' and isnull(Delivered,'')<>'Y' "
            ElseIf Me.RadioWOReady.Checked = True Then
                SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')='' and isnull(Delivered,'')<>'Y' "
            End If
            ' A branch filter is added only when the combo is neither blank nor ALL and the number
            ' after its backtick is positive. For example, "MAIN `2" adds isnull(S.Branch,0)=2,
            ' while a zero or non-numeric code adds nothing.
            If Trim(Me.CboBranch.Text) <> "" And Trim(Me.CboBranch.Text) <> "ALL" Then
                If Val(Trim(Mid$(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
                    SelectTo = SelectTo & " and isnull(S.Branch,0)=" & Val(Trim(Mid$(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                End If
            End If
            ' With ChkOpening ticked, 1=2 empties the order part. Pass 0 still needs that SELECT
            ' because it carries the INTO clause and fixes the work table's columns; the rows then
            ' come from the Outstanding and unpaid-order parts added below.
            If Me.ChkOpening.Checked = True Then SelectTo &= " and 1=2 "
            If Me.ChkOpening.Checked = False Then
                ' Without the opening view, stone orders whose order number has no live JewelOrder
                ' row are added from JewelOrderStone. They use DiaStnWt for both gross and net
                ' weight, join SubProduct on StoneSubcode, and keep Sno 0 like other order rows.
                SelectTo = SelectTo & " union all select S.Metal,convert(varchar,DueDate,103) DueDate,(select Top 1 CusName from " & ConSet.MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) CusName,SubProName,CONVERT(VARCHAR(10), RDATE, 103) OrderDate,RecIssNo OrderNo,(case when ISNULL(DeliveryDate,'')<>'' then 'DELIVERED' when ISNULL(SRDate,'')<>'' then 'READY' when ISNULL(SIDate,'')<>'' then 'SMITH' else 'BOOKING' end) Status,TagId,isnull(S.Pieces,0) Pieces,isnull(DiaStnWt,0) GrsWt,isnull(DiaStnWt,0) NetWt,s.Remarks,S.Rate,isnull(DiaStnWtCt,0) DiaWt,isnull(DiaStnWtGm,0) StnWt,isnull(Amount,0) Amount,isnull(DiamondAmt,0) DiaAmt,isnull(StoneAmt,0) StnAmt,isnull(Tax,0) Tax,isnull(Total,0) Total,OrderNo OrderNos,Delivered,DeliveryDate,"
                SelectTo = SelectTo & "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch,CashCounterCode,Rdate,S.Rno,StoneLine,(select Top 1 CusName from " & ConSet.MAINDB & ".Dbo.Customer where cuscode=S.SmithCode) SmithName,SmithCode,CONVERT(VARCHAR(10), SIDate, 103) SIDate,SRDate,Cast((select sum(Case when RecIss='R' then Amount else -Amount end) from " & strTran(I) & "Outstanding where RDate<='" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)=0 and CusCode=S.TCusCode) as decimal(15,2)) Adv_Amt,cast((select sum(Case when RecIss='R' then Weight else -Weight end) from " & strTran(I) & "Outstanding where RDate<='" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)<>0 and CusCode=S.TCusCode) as decimal(15,3)) Adv_Wt,0 Sno,'' RecIss  from " & strTran(I) & "JewelOrderStone S Left Outer join " & ConSet.MAINDB & ".Dbo.SubProduct SP on SP.SubCode=S.StoneSubcode where isnull(de,'')<>'Y'  and isnull(Orderno,'') not in(select Distinct isnull(OrderNo ,'') from " & strTran(I) & "JewelOrder where isnull(De,'')<>'Y')   and isnull(S.OrderNo,'') Like 'JO%'  "
                ' The same product, date/status and branch filters are repeated so both halves of
                ' the union follow the same selection.
                SelectTo &= MCodeQRY
                If Me.RadioAll.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ElseIf Me.RadioDelivered.Checked = True Then
                    SelectTo &= " AND S.deliverydate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ElseIf Me.RadioWODelivered.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Delivered,'')<>'Y' "
                ElseIf Me.RadioWOSmithIssue.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')=''  and isnull(Delivered,'')<>'Y' "
                ElseIf Me.RadioSmithIssue.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>''  and isnull(Delivered,'')<>'Y' "
                ElseIf Me.RadioSmithReceipt.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>''  and isnull(Delivered,'')<>'Y' "
                ElseIf Me.RadioWOSmithReceipt.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>'' and isnull(SRDate,'')=''  and isnull(Delivered,'')<>'Y' "
                ElseIf Me.RadioReady.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>'' and isnull(Delivered,'')<>'Y' "
                ElseIf Me.RadioWOReady.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')='' and isnull(Delivered,'')<>'Y' "
                End If
                If Trim(Me.CboBranch.Text) <> "" And Trim(Me.CboBranch.Text) <> "ALL" Then
                    If Val(Trim(Mid$(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
                        SelectTo = SelectTo & " and isnull(S.Branch,0)=" & Val(Trim(Mid$(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                    End If
                End If
            End If
            ' The opening view lists advance movements instead. Each Outstanding row for a JO bill
            ' becomes a Sno 1 row carrying its own RecIss, with Metal and OrderNo looked up from
            ' the matching live JewelOrder. Adv_Amt is filled only for zero-weight rows, and
            ' Adv_Wt holds the row's weight.
            If Me.ChkOpening.Checked = True Then
                SelectTo = SelectTo & " union all select (Select top 1 Metal from " & strTran(I) & "JewelOrder where OrderNo=S.BillNo and isnull(de,'')<>'Y') Metal,Null DueDate,(select Top 1 CusName from " & ConSet.MAINDB & ".Dbo.Customer where cuscode=S.CusCode) CusName,Null SubProName,CONVERT(VARCHAR(10), S.RDATE, 103) RecDate,(Select top 1 RecIssNo from " & strTran(I) & "JewelOrder where OrderNo=S.BillNo and isnull(de,'')<>'Y') OrderNo,Null Status,Null TagId,Null Pieces,Null GrsWt,Null NetWt,S.Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,BillNo OrderNos,Null Delivered,Null DeliveryDate,"
                SelectTo = SelectTo & "S.BType,S.RefNo,S.RecIssNo BillNo,S.YearControl,S.CusCode,S.branch,S.CashCounterCode,S.Rdate,S.Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,(Case when isnull(Weight,0)=0 then Amount end) Adv_Amt,Weight Adv_Wt,1 Sno,RecIss from " & strTran(I) & "Outstanding S where isnull(de,'')<>'Y' and isnull(S.BillNo,'') Like 'JO%'  "
                ' Outstanding rows are always limited to RDate inside the range, whichever radio
                ' button is checked.
                SelectTo = SelectTo & " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' MCodeQRY refers to S.SubCode, so it is applied through a JewelOrder subquery
                ' aliased S that returns the order numbers matching the product filter.
                If Trim(MCodeQRY) <> "" Then
                    SelectTo = SelectTo & " and Billno in(Select isnull(OrderNo,'') from " & strTran(I) & "JewelOrder S where isnull(de,'')<>'Y' " & MCodeQRY & ") "
                End If
                If Trim(Me.CboBranch.Text) <> "" And Trim(Me.CboBranch.Text) <> "ALL" Then
                    If Val(Trim(Mid$(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
                        SelectTo = SelectTo & " and isnull(S.Branch,0)=" & Val(Trim(Mid$(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                    End If
                End If
                ' Orders with no Outstanding entry in the range are added once each, through
                ' DISTINCT, as RecIss R rows with zero advance, so an order without any payment
                ' still appears in the receipt section.
                SelectTo = SelectTo & " union all select distinct S.Metal,Null DueDate,(select Top 1 CusName from " & ConSet.MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) CusName,Null SubProName,CONVERT(VARCHAR(10), RDATE, 103) OrderDate,RecIssNo OrderNo,Null Status,Null TagId,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,OrderNo OrderNos,Null Delivered,Null DeliveryDate,"
                SelectTo = SelectTo & "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch,CashCounterCode,Rdate,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,cast(0 as decimal(15,2)) Adv_Amt,cast(0 as decimal(15,3)) Adv_Wt,1 Sno,'R' RecIss "
                SelectTo = SelectTo & " from " & strTran(I) & "JewelOrder S left outer join " & ConSet.MAINDB & ".Dbo.SubProduct SP on SP.SubCode=S.Subcode where isnull(de,'')<>'Y' and isnull(S.OrderNo,'') Like 'JO%' "
                SelectTo &= MCodeQRY
                If Me.RadioAll.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ElseIf Me.RadioDelivered.Checked = True Then
                    SelectTo &= " AND S.deliverydate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ElseIf Me.RadioWODelivered.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Delivered,'')<>'Y' "
                ElseIf Me.RadioWOSmithIssue.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')=''  and isnull(Delivered,'')<>'Y' "
                ElseIf Me.RadioSmithIssue.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>''  and isnull(Delivered,'')<>'Y' "
                ElseIf Me.RadioSmithReceipt.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>''  and isnull(Delivered,'')<>'Y' "
                ElseIf Me.RadioWOSmithReceipt.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>'' and isnull(SRDate,'')=''  and isnull(Delivered,'')<>'Y' "
                ElseIf Me.RadioReady.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>'' and isnull(Delivered,'')<>'Y' "
                ElseIf Me.RadioWOReady.Checked = True Then
                    SelectTo &= " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')='' and isnull(Delivered,'')<>'Y' "
                End If
                If Trim(Me.CboBranch.Text) <> "" And Trim(Me.CboBranch.Text) <> "ALL" Then
                    If Val(Trim(Mid$(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
                        SelectTo = SelectTo & " and isnull(S.Branch,0)=" & Val(Trim(Mid$(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                    End If
                End If
                ' The NOT IN subquery collects bill numbers that have Outstanding entries in range
                ' under the same product and branch filters. Its parenthesis stays open until the
                ' last filter is appended.
                SelectTo = SelectTo & " and isnull(OrderNo,'') not in(Select distinct BillNo from " & strTran(I) & "Outstanding S where isnull(de,'')<>'Y' and isnull(S.BillNo,'') Like 'JO%'  "
                SelectTo = SelectTo & " AND S.Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' "
                If Trim(MCodeQRY) <> "" Then
                    SelectTo = SelectTo & " and Billno in(Select isnull(OrderNo,'') from " & strTran(I) & "JewelOrder S where isnull(de,'')<>'Y' " & MCodeQRY & ") "
                End If
                If Trim(Me.CboBranch.Text) <> "" And Trim(Me.CboBranch.Text) <> "ALL" Then
                    If Val(Trim(Mid$(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
                        SelectTo = SelectTo & " and isnull(S.Branch,0)=" & Val(Trim(Mid$(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                    End If
                End If
                SelectTo = SelectTo & ")"
                ' SelectTo1 builds per-branch balances from Outstanding, counting R entries as
                ' positive and others as negative. Ope_* covers entries before the from-date,
                ' Rec_* and Iss_* cover entries inside the range, and Clo_* covers everything up
                ' to the to-date; amount columns use zero-weight rows only. For example, a receipt
                ' of 10000 and an issue of 2000 before the range, plus a receipt of 3000 inside
                ' it, give Ope_Amt 8000, Rec_Amount 3000 and Clo_Amt 11000.
                If Trim(SelectTo1) <> "" Then SelectTo1 = SelectTo1 & " union all "
                SelectTo1 = SelectTo1 & " Select "
                SelectTo1 = SelectTo1 & " Branch,sum(case when RDate<'" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 then (Case when RecIss='R' then Amount else -Amount end) else 0 end) Ope_Amt,"
                SelectTo1 = SelectTo1 & " sum(case when RDate<'" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='R' then Weight else -Weight end) else 0 end) Ope_Wt,"
                SelectTo1 = SelectTo1 & " sum(case when RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 and RecIss='R' then Amount else 0 end) Rec_Amount,"
                SelectTo1 = SelectTo1 & " sum(case when RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight else 0 end) Rec_Wt,"
                SelectTo1 = SelectTo1 & " sum(case when RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 and RecIss='I' then Amount else 0 end) Iss_Amount,"
                SelectTo1 = SelectTo1 & " sum(case when RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight else 0 end) Iss_Wt,"
                SelectTo1 = SelectTo1 & " sum(case when RDate<='" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 then (Case when RecIss='R' then Amount else -Amount end) else 0 end) Clo_Amt,"
                SelectTo1 = SelectTo1 & " sum(case when RDate<='" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='R' then Weight else -Weight end) else 0 end) Clo_Wt"
                ' As in the main query, only pass 0 writes INTO the OB table. The RDate upper
                ' bound keeps later entries out of every column.
                SelectTo1 = SelectTo1 & " " & IIf(I = 0, " into " & ConSet.RepTranDB & ".Dbo.SKORDRepAllOB" & Trim(ConSet.Node_ID) & " ", "") & " from " & strTran(I) & "Outstanding t where ISNULL(de,'')<>'Y' and ISNULL(BillNo,'') like 'JO%' and RDate<='" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "'"
                If Trim(MCodeQRY) <> "" Then
                    SelectTo1 = SelectTo1 & " and Billno in(Select isnull(OrderNo,'') from " & strTran(I) & "JewelOrder S where isnull(de,'')<>'Y' " & MCodeQRY & ") "
                End If
                If Trim(Me.CboBranch.Text) <> "" And Trim(Me.CboBranch.Text) <> "ALL" Then
                    If Val(Trim(Mid$(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) > 0 Then
                        SelectTo1 = SelectTo1 & " and isnull(t.Branch,0)=" & Val(Trim(Mid$(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                    End If
                End If
                ' Grouping by Branch yields one balance row per branch; the display query later
                ' sums them.
                SelectTo1 = SelectTo1 & " Group by Branch "
            End If
        Next
        ' The ORDER BY is appended once after the loop, so it applies to the whole union even when
        ' the estimate pass adds rows.
        SelectTo = SelectTo & " order by RecIssNo "
        ' SKCREATE runs the statement on ConSet.TranCon and returns False on failure. On failure
        ' the display query is never built and the grid keeps its previous contents.
        If ConSet.SKCREATE(SelectTo, ConSet.TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe")
        Else
            If Me.ChkOpening.Checked = True Then
                If ConSet.SKCREATE(SelectTo1, ConSet.TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe")
                    Exit Sub
                End If
            End If
            ' The display query reads the work tables back as one union ordered by a sno literal
            ' per part: 0 BOOKING heading, 1 order rows, 10 blanks, 11 DELIVERED heading, 12
            ' delivered orders, 20-21 opening, 22-24 receipts, 29 receipt total, 30-32 payments,
            ' 39 payment total, and 998-999 closing. Every Sno=0 row appears under BOOKING,
            ' delivered ones included.
            SelectTo = "Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,1 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=0 "
            ' Heading and blank parts select constants with TOP from the work table filtered to
            ' their section, so they yield rows only when that section has data. With no order
            ' rows, neither the BOOKING heading nor its blanks appear.
            SelectTo = SelectTo & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,'BOOKING' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,0 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=0 "
            SelectTo = SelectTo & " union all Select Top 2 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,10 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=0  and isnull(DeliveryDate,'')<>'' "
            SelectTo = SelectTo & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,'DELIVERED' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,11 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=0  and isnull(DeliveryDate,'')<>'' "
            ' Delivered orders are listed a second time in their own section, with the OrderDate
            ' column showing the delivery date in style 103 (dd/mm/yyyy).
            SelectTo = SelectTo & " union all Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,Convert(varchar,DeliveryDate,103) OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,12 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=0 and isnull(DeliveryDate,'')<>'' "
            If Me.ChkOpening.Checked = True Then
                ' TOP 2 over the OB table gives one blank row per branch row, up to two. The
                ' OPENING line below is an aggregate without GROUP BY, so it returns a single row
                ' summing every branch.
                SelectTo = SelectTo & " union all Select Top 2 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,20 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAllOB" & Trim(ConSet.Node_ID) & " "
                SelectTo = SelectTo & " union all Select Top 2 Null [S.No],Null OrderNo,Null OrderDate,'OPENING' CusName,Null SubProName,sum(Ope_Amt) Adv_Amt,sum(Ope_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,21 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAllOB" & Trim(ConSet.Node_ID) & "  "
            End If
            ' Receipt rows (Sno 1, RecIss R) form their own section: a blank row, a RECEIPT
            ' heading, the rows and a total.
            SelectTo = SelectTo & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,22 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=1 and RecIss='R' "
            SelectTo = SelectTo & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,'RECEIPT' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,23 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=1 and RecIss='R' "
            SelectTo = SelectTo & " union all Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,24 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=1 and RecIss='R' "
            ' TOTAL sums the stored numeric advance, weight and amount columns of its section.
            ' Being an aggregate without GROUP BY, it still returns one row of nulls when the
            ' section is empty.
            SelectTo = SelectTo & " union all Select Null Nos,Null OrderNo,Null OrderDate,'TOTAL' CusName,Null SubProName,sum(Adv_Amt) Adv_Amt,sum(Adv_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,sum(Pieces) Pieces,sum(GrsWt) GrsWt,sum(NEtWt) NetWt,Null Remarks,Null Rate,sum(DiaWt) DiaWt,sum(StnWt) StnWt,sum(Amount) Amount,sum(DiaAmt) DiaAmt,sum(StnAmt) StnAmt,sum(Tax) Tax,sum(Total) Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,29 sno,Null [R.No],0 OrderNoss,Null Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=1  and RecIss='R' "
            ' Issue rows (RecIss I) follow the same pattern under a PAYMENT heading.
            SelectTo = SelectTo & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,30 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=1 and RecIss='I' "
            SelectTo = SelectTo & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,'PAYMENT' CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,31 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=1 and RecIss='I' "
            SelectTo = SelectTo & " union all Select Null [S.No],cast(OrderNo as varchar(50)) OrderNo,OrderDate,CusName,SubProName,Cast(Adv_Amt as varchar(50)) Adv_Amt,cast(Adv_Wt as varchar(50)) Adv_Wt,DueDate,Status,TagID,Pieces,GrsWt,NetWt,Remarks,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,32 sno,Null [R.No],OrderNo OrderNoss,Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=1 and RecIss='I' "
            SelectTo = SelectTo & " union all Select Null Nos,Null OrderNo,Null OrderDate,'TOTAL' CusName,Null SubProName,sum(Adv_Amt) Adv_Amt,sum(Adv_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,sum(Pieces) Pieces,sum(GrsWt) GrsWt,sum(NEtWt) NetWt,Null Remarks,Null Rate,sum(DiaWt) DiaWt,sum(StnWt) StnWt,sum(Amount) Amount,sum(DiaAmt) DiaAmt,sum(StnAmt) StnAmt,sum(Tax) Tax,sum(Total) Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,39 sno,Null [R.No],0 OrderNoss,Null Metal from SKORDRepAll" & Trim(ConSet.Node_ID) & " where Sno=1  and RecIss='I' "
            If Me.ChkOpening.Checked = True Then
                ' Closing balances come last at sno 998-999 and, like the opening, sum Clo_Amt and
                ' Clo_Wt over all branch rows.
                SelectTo = SelectTo & " union all Select Top 1 Null [S.No],Null OrderNo,Null OrderDate,Null CusName,Null SubProName,Null Adv_Amt,Null Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,998 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAllOB" & Trim(ConSet.Node_ID) & " "
                SelectTo = SelectTo & " union all Select Top 2 Null [S.No],Null OrderNo,Null OrderDate,'CLOSING' CusName,Null SubProName,sum(Clo_Amt) Adv_Amt,sum(Clo_Wt) Adv_Wt,Null DueDate,Null Status,Null TagID,Null Pieces,Null GrsWt,Null NetWt,Null Remarks,Null Rate,Null DiaWt,Null StnWt,Null Amount,Null DiaAmt,Null StnAmt,Null Tax,Null Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,999 sno,Null [R.No],Null OrderNoss,Null Metal from SKORDRepAllOB" & Trim(ConSet.Node_ID) & "  "
            End If
            ' Within a section, rows sort by branch, date and order number. Headings and totals
            ' each have their own sno, so they never interleave with detail rows.
            SelectTo = SelectTo & " order by Sno,Branch,RDate,OrderNoss "
            ' Fill runs the display query on Con and names the resulting table with the node
            ' suffix; the grid is then bound to exactly that table.
            Dim Da As SqlDataAdapter = New SqlDataAdapter(SelectTo, Con)
            Dim Ds As New DataSet
            Da.Fill(Ds, "SKOrdRepAllView" & ConSet.Node_ID)
            With Msf
                ' Clearing DataSource first detaches the previous result before the new table is
                ' bound.
                .DataSource = Nothing
                .DataSource = Ds.Tables("SKOrdRepAllView" & ConSet.Node_ID)
            End With
            ' For the listed company codes, a short column set is shown: Cols(0) is hidden, 1-8
            ' get widths, everything from 9 is hidden, then Cols(40) and Cols(42) are shown again
            ' at width 50. These indexes follow the grid columns produced by the select list, so
            ' reordering that list changes what these lines show.
            If UCase(Trim(ConSet.compcode)) = "SRRD0" Or UCase(Trim(ConSet.compcode)) = "SRRB4" Or UCase(Trim(ConSet.compcode)) = "SRRB5" Or UCase(Trim(ConSet.compcode)) = "SRRR0" Or UCase(Trim(ConSet.compcode)) = "SRRE0" Then
                Msf.Cols(0).Visible = False
                Msf.Cols(1).Width = 75
                Msf.Cols(2).Width = 75
                Msf.Cols(3).Width = 200
                Msf.Cols(4).Width = 200
                Msf.Cols(5).Width = 75
                Msf.Cols(6).Width = 75
                Msf.Cols(7).Width = 75
                Msf.Cols(8).Width = 100
                For I = 9 To Me.Msf.Cols.Count - 1
                    Msf.Cols(I).Visible = False
                Next
                Msf.Cols(40).Visible = True
                Msf.Cols(40).Width = 50
                Msf.Cols(42).Visible = True
                Msf.Cols(42).Width = 50
            Else
                ' For every other company, columns 0-14 get widths, except 9, which is hidden; all
                ' columns from 15 on are hidden.
                Msf.Cols(0).Width = 50
                Msf.Cols(1).Width = 75
                Msf.Cols(2).Width = 75
                Msf.Cols(3).Width = 200
                Msf.Cols(4).Width = 200
                Msf.Cols(5).Width = 75
                Msf.Cols(6).Width = 75
                Msf.Cols(7).Width = 100
                Msf.Cols(8).Width = 75
                Msf.Cols(9).Visible = False
                Msf.Cols(10).Width = 50
                Msf.Cols(11).Width = 60
                Msf.Cols(12).Width = 60
                Msf.Cols(13).Width = 150
                Msf.Cols(14).Width = 60
                For I = 15 To Me.Msf.Cols.Count - 1
                    Msf.Cols(I).Visible = False
                Next
            End If
            ' Fonts and named cell styles are registered in Msf's style collection; Green and
            ' Yellow are the ones the loop below applies to section rows.
            Dim Font1 As Font = New Font("Times New Roman", 12, FontStyle.Regular)
            Dim Font2 As Font = New Font("Times New Roman", 12, FontStyle.Bold)
            Dim Font3 As Font = New Font("Times New Roman", 14, FontStyle.Bold)
            Dim style5 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style5 = Msf.Styles.Add("Font1")
            style5.Font = Font2
            style5.ForeColor = Color.Black
            Dim styleCRight1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleCRight1 = Nothing
            styleCRight1 = Msf.Styles.Add("CRight1")
            styleCRight1.Font = Font2
            styleCRight1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Dim styleCLeft1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleCLeft1 = Nothing
            styleCLeft1 = Msf.Styles.Add("CLeft1")
            styleCLeft1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            styleCLeft1.Font = Font2
            style5.ForeColor = Color.Black
            Dim style2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style2 = Msf.Styles.Add("Font2")
            style2.Font = Font2
            style2.ForeColor = Label4.ForeColor
            Dim style3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style3 = Msf.Styles.Add("Font3")
            style3.Font = Font3
            style3.ForeColor = Label4.ForeColor
            Dim styleSmallfont As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleSmallfont = Msf.Styles.Add("SmallFont")
            styleSmallfont.Font = Label4.Font
            styleSmallfont.ForeColor = Label4.ForeColor

            Dim styleCLeft As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleCLeft = Nothing
            styleCLeft = Msf.Styles.Add("CLeft")
            styleCLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Dim styleCCenter As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleCCenter = Nothing
            styleCCenter = Msf.Styles.Add("CCenter")
            styleCCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Dim styleCRight As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleCRight = Nothing
            styleCRight = Msf.Styles.Add("CRight")
            styleCRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            Dim styleYellow As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleYellow = Nothing
            styleYellow = Msf.Styles.Add("Yellow")
            styleYellow.BackColor = System.Drawing.Color.Yellow
            Dim styleCyan As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleCyan = Nothing
            styleCyan = Msf.Styles.Add("Cyan")
            styleCyan.BackColor = System.Drawing.Color.Cyan
            Dim styleWhite As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleWhite = Nothing
            styleWhite = Msf.Styles.Add("White")
            styleWhite.BackColor = System.Drawing.Color.White
            Dim styleBlue As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleBlue = Nothing
            styleBlue = Msf.Styles.Add("Blue")
            styleBlue.BackColor = System.Drawing.Color.MediumPurple
            Dim styleGreen As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleGreen = Nothing
            styleGreen = Msf.Styles.Add("Green")
            styleGreen.BackColor = System.Drawing.Color.LimeGreen
            Dim styleRose As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleRose = Nothing
            styleRose = Msf.Styles.Add("Rose")
            styleRose.BackColor = System.Drawing.Color.Red
            styleRose.ForeColor = System.Drawing.Color.White
            Dim styleGray As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleGray = Nothing
            styleGray = Msf.Styles.Add("Gray")
            styleGray.BackColor = System.Drawing.Color.LightGray
            Dim styleOrange As C1.Win.C1FlexGrid.CellStyle = Nothing
            styleOrange = Nothing
            styleOrange = Msf.Styles.Add("Orange")
            styleOrange.BackColor = System.Drawing.Color.Red
            Dim Totamt As Double = 0
            Dim Totwt As Double = 0
            Dim Tagno As String = "xxxxxxxxxxxxxxxxxxxx"
            ii = 0
            ' The loop starts at row 1, skipping the column-heading row, and colours whole rows by
            ' the value read from each row's Sno cell. Sno 0 and 11 (the BOOKING and DELIVERED
            ' headings) turn green. Sno 21, 23, 29, 31, 39 and 999 (OPENING, RECEIPT, both TOTAL
            ' rows, PAYMENT and CLOSING) turn yellow.
            For I = 1 To Msf.Rows.Count - 1
                If Val(Msf.Item(I, "Sno") & "") = 0 Or Val(Msf.Item(I, "Sno") & "") = 11 Then
                    For ii = 0 To Msf.Cols.Count - 1
                        Msf.SetCellStyle(I, ii, styleGreen)
                    Next
                ElseIf Val(Msf.Item(I, "Sno") & "") = 39 Or Val(Msf.Item(I, "Sno") & "") = 29 Or Val(Msf.Item(I, "Sno") & "") = 21 Or Val(Msf.Item(I, "Sno") & "") = 23 Or Val(Msf.Item(I, "Sno") & "") = 31 Or Val(Msf.Item(I, "Sno") & "") = 999 Then
                    For ii = 0 To Msf.Cols.Count - 1
                        Msf.SetCellStyle(I, ii, styleYellow)
                    Next
                End If
            Next
            ' ViewState is set only here, after the grid is loaded and coloured, so it marks a
            ' finished view.
            Me.ViewState = True
            Msf.Focus()
            ' This message appears only on the success path; a failed create shows its own error
            ' instead.
            MsgBox("Process Finished")
        End If
        Finally
            ' This runs on every exit from the Try, including the early Exit Sub and any
            ' exception, so Con is always closed once Open has succeeded.
            Con.Close()
        End Try
    End Sub

End Class
