' Builds a party-wise delivery challan statement in the Msf grid for the dates chosen in DtpFrDate
' and DtpToDate. It first turns OpeningBal into balances per customer and metal in a SKTranIssOpe
' table. It then builds a SKTranIss table that mixes challan detail lines with opening,
' receipt-total, issue-total and closing rows, each tagged by an Sno number. Both table names
' carry Node_ID, and they must be built in that order because the SKTranIss query reads
' SKTranIssOpe. The grid is filled from SKTranIss in two passes, first the customer blocks and
' then the Sno 998 and 999 metal totals, and company codes SRRAL and SRRAM take their own query
' and layout path.
Imports System.Data.SqlClient
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All the work happens inside one With Msf block, so unqualified members such as .Styles,
    ''' .Rows and .Item address the grid. The Sno tag set in the SQL drives both row order and grid
    ''' styling: 0 opening, 11 receipt line, 12 receipt total, 21 issue line, 22 issue total, 99
    ''' closing, and 998 and 999 for receipt and issue totals per metal across all customers.
    ''' </summary>
    Private Sub cmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReport.Click
        ' RsTmp holds the reader for the customer-block pass and is reassigned for the
        ' grand-totals pass.
        Dim RsTmp As SqlDataReader
        Dim J As Integer
        Dim ItemName As String
        Dim strSql As String

        Dim styGrp As C1.Win.C1FlexGrid.CellStyle
        Dim styGrpSLine, styGrpTLine, STYGROPEN As C1.Win.C1FlexGrid.CellStyle
        Dim stype, styrec, styiss As C1.Win.C1FlexGrid.CellStyle
        Dim styI As C1.Win.C1FlexGrid.CellStyle
        With Msf
            ''Creating New Style
            styGrpSLine = Nothing
            stype = Nothing
            styGrpTLine = Nothing
            styrec = Nothing
            styiss = Nothing
            STYGROPEN = Nothing
            styI = Nothing
            styGrp = Nothing
            ' strFilParty stays empty unless the user accepts the party filter. When set, it is
            ' appended to the WHERE clause of each select that builds the two work tables, so
            ' every row type is limited to the same customer.
            Dim strFilParty As String = ""

            ' The question defaults to No (vbDefaultButton2), so pressing Enter runs the report
            ' for every party.
            Dim IsfilParty As Boolean = MsgBox("Filter Party", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, "R.Anand") = vbYes
            If IsfilParty = True Then
                ' The party code is read from the text after the backtick in CmbParty. For
                ' example, with "Name `125", InStr finds the backtick, Mid takes what follows, Val
                ' gives 125, and the filter becomes " and isnull(D.CusCode,0)=125". With no
                ' backtick, InStr returns 0 and Mid returns the whole text; Val reads only leading
                ' digits, so text starting with a letter gives 0 and adds no filter.
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    strFilParty = strFilParty & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If


            ' Each named style is registered on the grid and given its colours. styGrpTLine shades
            ' the customer header rows built in the read loop.
            styGrpTLine = Nothing
            styGrpTLine = .Styles.Add("Yellow")
            styGrpTLine.BackColor = Color.FromArgb(255, 255, 192)

            styGrp = Nothing
            styGrp = .Styles.Add("Cyan")
            styGrp.BackColor = Color.FromArgb(192, 255, 255)

            styGrpSLine = Nothing
            styGrpSLine = .Styles.Add("White")
            styGrpSLine.BackColor = Color.White

            ' stype takes its font from CmdExit, so remark lines under detail rows use that
            ' button's font rather than the grid's.
            stype = Nothing
            stype = .Styles.Add("Blue")
            stype.BackColor = Color.White
            stype.ForeColor = Color.Blue
            stype.Font = CmdExit.Font


            styrec = Nothing
            styrec = .Styles.Add("Green")
            styrec.BackColor = Color.FromArgb(192, 255, 192)

            styiss = Nothing
            styiss = .Styles.Add("Rose")
            styiss.BackColor = Color.MistyRose

            styI = Nothing
            styI = .Styles.Add("Gray")
            styI.BackColor = Color.LightGray

            STYGROPEN = Nothing
            STYGROPEN = .Styles.Add("Orange")
            STYGROPEN.BackColor = Color.PapayaWhip

            .Visible = True
            .Width = 998
            .Height = 483

            strSql = ""
            ' Both work-table names carry Node_ID, so each Node_ID value has its own pair. SKCLEAR
            ' is called on both names before the SELECT ... INTO statements below create them,
            ' because SELECT ... INTO fails when the target table already exists.
            SKCLEAR("SKTranIss" & Node_ID, RepTranCon)
            SKCLEAR("SKTranIssOpe" & Node_ID, RepTranCon)

            ' Opening balances from OpeningBal, one row per metal and customer, each measure
            ' counted plus for receipts (RecIss 'R') and minus otherwise. Pcs and GrsWeight reduce
            ' to a plain signed sum whatever ConvertString holds, since every GrsWeight branch
            ' uses the same expression.
            strSql = "select isnull(d.metal,'') Metal,D.cuscode,sum(Case when isnull(RecIss,'')='R' then D.Pieces else -D.Pieces end) Pcs,Sum(case isnull(ConvertString,'') "
            strSql = strSql & " when 'WC' then (case when RecIss='R' then isnull(weight,0) else -  isnull(weight,0) "
            strSql = strSql & " end) when 'WR' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) "
            strSql = strSql & " end) when 'CW' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) END) else (case when RecIss='R' then isnull(weight,0) else -isnull(weight,0)  end)  End) GrsWeight,"
            ' Amount depends on ConvertString. Blank and WC count plus for receipts, WR flips the
            ' sign so issues add and receipts subtract, and any other code such as CW contributes
            ' 0. For example, an Amount of 500 under WR adds 500 on an issue and subtracts 500 on
            ' a receipt.
            strSql = strSql & " sum(case isnull(ConvertString,'') when '' "
            strSql = strSql & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
            strSql = strSql & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
            strSql = strSql & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
            strSql = strSql & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
            ' For WC, WR and CW, receipts add PureWeight, while issues subtract PureWeight divided
            ' by acheadmaster purity/100, rounded to 3 places; other codes use a plain signed
            ' PureWeight. For example, an issue of 9.160 at purity 91.6 subtracts
            ' round(9.160/0.916, 3) = 10.000, and a null purity counts as 100, leaving the value
            ' unchanged. The result is stored as Weight in SKTranIssOpe, which later queries read
            ' as the pure-weight opening.
            strSql = strSql & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            strSql = strSql & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
            strSql = strSql & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0)  end)  End) Weight into "

            ' The inner join with acheadmaster drops OpeningBal rows whose customer has no account
            ' there. Rows with a zero or null customer code, or with De 'Y', are also left out.
            strSql = strSql & RepTranDB & ".Dbo.SKTranIssOpe" & Node_ID & " from OpeningBal D inner join acheadmaster a on a.cuscode=d.cuscode "
            strSql = strSql & " where isnull(d.Cuscode,0)<>0  and isnull(d.de,'')<>'Y' " & strFilParty

            ' Grouping on both a.cuscode and d.cuscode yields the same groups as either alone,
            ' because the join makes the two equal.
            strSql = strSql & " group by isnull(d.metal,''),a.cuscode,d.cuscode "


            ' Sent through SKCREATE before the SKTranIss query is built, because that query's
            ' subqueries look up SKTranIssOpe by CusCode and Metal. When no row matches, isnull
            ' turns the missing sum into 0.
            SKCREATE(strSql, TranCon)

            ' SRRAL and SRRAM get a pure-weight statement. Detail and total lines need a non-zero
            ' Weight or PureWeight, opening and closing rows carry only PureWeight and Amount, and
            ' two metal-wise grand-total branches (Sno 998, 999) are added. Every other company
            ' code takes the Else branch.
            If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then

                ' Receipt detail lines (Sno 11) inside the date range. Column names for SKTranIss
                ' come from this first branch, so every later union branch lists its columns in
                ' the same order. SubProName is the first matching SubProduct name, or null when
                ' the SubCode has none. RDATE1 uses style 103, and REDate uses style 106 with its
                ' spaces replaced by slashes.
                strSql = " Select Wastage,WasPer,CONVERT(VARCHAR(10), RDATE, 103) RDATE1,C.CusName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,Metal,Pieces,Weight,NetWeight,Purity Touch,PureWeight,Rate,Amount,RecIss,RecIssNo,RefNo,Remarks,BillDate,BillNo,ChqNo,"
                strSql = strSql & "Chqdate,YearControl,D.ProjectCode,D.Branch,IssBranch,Node_ID,RecIssType,D.De,D.Cuscode,REPLACE(CONVERT(VARCHAR(11), RDATE, 106), ' ', '/') REDate,RDate,IntLineSet,11 Sno into "
                ' Dates are spliced into the SQL as text in dd/MMM/yyyy form, and BETWEEN keeps
                ' rows on both boundary dates.
                strSql = strSql & RepTranDB & ".Dbo.SKTranIss" & Node_ID & "  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' " & strFilParty & " and RecIss='R' and d.flag in('D') and (isnull(Weight,0)<>0 or isnull(PureWeight,0)<>0) "
                ' Issue detail lines (Sno 21) with the same range, De, flag and weight tests as
                ' the receipt lines.
                strSql = strSql & " union all Select Wastage,WasPer,CONVERT(VARCHAR(10), RDATE, 103) RDATE1,C.CusName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,Metal,Pieces,Weight,NetWeight,Purity Touch,PureWeight,Rate,Amount,RecIss,RecIssNo,RefNo,Remarks,BillDate,BillNo,ChqNo,"
                strSql = strSql & "Chqdate,YearControl,D.ProjectCode,D.Branch,IssBranch,Node_ID,RecIssType,D.De,D.Cuscode,REPLACE(CONVERT(VARCHAR(11), RDATE, 106), ' ', '/') REDate,RDate,IntLineSet,21 Sno  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' " & strFilParty & "  and RecIss='I' and d.flag in('D')  and (isnull(Weight,0)<>0 or isnull(PureWeight,0)<>0) "

                ' Opening row (Sno 0) per customer and metal. PureWeight and Amount are the
                ' SKTranIssOpe figure plus the net of challans dated before the From date. For
                ' example, an opening Weight of 50.000, an earlier receipt of 10.000 and an
                ' earlier issue of 4.000 give 56.000.
                strSql = strSql & " union all Select Null,Null ,Null,C.CusName,'Opening' SubProName,Metal,Null Pieces,Null Weight,Null Netweight,Null Touch,"
                strSql = strSql & "isnull((Select sum(Weight) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+isnull(sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then PureWeight else -PureWeight End) else 0 end),0) PureWeight,"
                strSql = strSql & "Null Rate,isnull((Select sum(Amount) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+isnull(sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Amount else -Amount end) else 0 end),0) Amount,"
                strSql = strSql & "Null RecIss,Null RecIssNo,Null RefNo,'opening' Remarks,Null BillDate,Null BillNo,Null ChqNo,"
                ' Summary rows take only customers whose Category is DEALER, SMITH or CUSTOMERS,
                ' while detail lines have no Category test. Opening rows come from grouping
                ' challans up to the To date, so a customer with an OpeningBal balance but no such
                ' challan gets no opening row.
                strSql = strSql & "Null Chqdate,Null YearControl,Null ProjectCode,Null Branch,Null IssBranch,Null Node_ID,Null RecIssType,Null De,D.Cuscode,'' REDate,Null RDate,Null IntLineSet,0 Sno  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where C.Category in('DEALER','SMITH','CUSTOMERS') and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y'  and d.flag in('D')  " & strFilParty & " group by C.CusName,d.metal,d.cuscode having("
                ' The HAVING drops a customer-metal pair whose opening pure weight nets to 0, even
                ' when its Amount does not.
                strSql = strSql & "isnull((Select sum(Weight) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+isnull(sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then PureWeight else -PureWeight End) else 0 end),0))<>0"

                ' Closing row (Sno 99), with 'Total' in CusName, counts every challan up to the To
                ' date. Continuing the example, in-range receipts of 5.000 and issues of 3.000
                ' close at 58.000. Its HAVING likewise drops pairs whose closing pure weight is 0.
                strSql = strSql & " union all Select Null,Null, Null,'Total' CusName,'Closing' SubProName,Metal,Null Pieces,Null Weight,Null Netweight,Null Touch,"
                strSql = strSql & "isnull((Select sum(Weight) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+isnull(sum(case when RecIss='R' then PureWeight else -PureWeight End),0) PureWeight,"
                strSql = strSql & "Null Rate,isnull((Select sum(Amount) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+isnull(sum(case when RecIss='R' then Amount else -Amount end),0) Amount,"
                strSql = strSql & "Null RecIss,Null RecIssNo,Null RefNo,'Closing' Remarks,Null BillDate,Null BillNo,Null ChqNo,"
                strSql = strSql & "Null Chqdate,Null YearControl,Null ProjectCode,Null Branch,Null IssBranch,Null Node_ID,Null RecIssType,Null De,D.Cuscode,'' REDate,Null RDate,Null IntLineSet,99 Sno  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where C.Category in('DEALER','SMITH','CUSTOMERS') and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y'  and d.flag in('D')  " & strFilParty & " group by C.CusName,d.metal,d.cuscode having("
                strSql = strSql & "isnull((Select sum(Weight) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+isnull(sum(case when RecIss='R' then PureWeight else -PureWeight End),0))<>0"

                ' Per-customer receipt totals (Sno 12) within the range, followed by issue totals
                ' (Sno 22) built the same way.
                strSql = strSql & " union all Select Null,Null ,Null,C.CusName,'Receipt - Total' SubProName,Metal,sum(case when RecIss='R' then Pieces else 0 end) Pieces,sum(case when RecIss='R' then Weight else 0 end) Weight,sum(case when RecIss='R' then NetWeight else 0 end) Netweight,Null Touch,"
                strSql = strSql & "sum(case when RecIss='R' then PureWeight else 0 End) PureWeight,Null Rate,sum(case when RecIss='R' then Amount else 0 end) Amount,"
                strSql = strSql & "Null RecIss,Null RecIssNo,Null RefNo,'' Remarks,Null BillDate,Null BillNo,Null ChqNo,"
                strSql = strSql & "Null Chqdate,Null YearControl,Null ProjectCode,Null Branch,Null IssBranch,Null Node_ID,Null RecIssType,Null De,D.Cuscode,'' REDate,Null RDate,Null IntLineSet,12 Sno  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where C.Category in('DEALER','SMITH','CUSTOMERS') and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y'  and d.flag in('D')  " & strFilParty & " and RecIss='R'  and (isnull(Weight,0)<>0 or isnull(PureWeight,0)<>0) group by C.CusName,d.metal,d.cuscode "

                strSql = strSql & " union all Select Null,Null ,Null,C.CusName,'Issue - Total' SubProName,Metal,sum(case when RecIss='I' then Pieces else 0 end) Pieces,sum(case when RecIss='I' then Weight else 0 end) Weight,sum(case when RecIss='I' then NetWeight else 0 end) Netweight,Null Touch,"
                strSql = strSql & "sum(case when RecIss='I' then PureWeight else 0 End) PureWeight,Null Rate,sum(case when RecIss='I' then Amount else 0 end) Amount,"
                strSql = strSql & "Null RecIss,Null RecIssNo,Null RefNo,'' Remarks,Null BillDate,Null BillNo,Null ChqNo,"
                strSql = strSql & "Null Chqdate,Null YearControl,Null ProjectCode,Null Branch,Null IssBranch,Null Node_ID,Null RecIssType,Null De,D.Cuscode,'' REDate,Null RDate,Null IntLineSet,22 Sno  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where C.Category in('DEALER','SMITH','CUSTOMERS') and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y'  and d.flag in('D') " & strFilParty & "  and RecIss='I'  and (isnull(Weight,0)<>0 or isnull(PureWeight,0)<>0) group by C.CusName,d.metal,d.cuscode "

                ' Sno 998 and 999 rows total receipts and issues per metal over all listed
                ' customers, with a null CusCode. They are kept out of the customer loop and
                ' printed by the second pass.
                strSql = strSql & " union all Select Null,Null ,Null,Null CusName,'Receipt - Total' SubProName,Metal,sum(case when RecIss='R' then Pieces else 0 end) Pieces,sum(case when RecIss='R' then Weight else 0 end) Weight,sum(case when RecIss='R' then NetWeight else 0 end) Netweight,Null Touch,"
                strSql = strSql & "sum(case when RecIss='R' then PureWeight else 0 End) PureWeight,Null Rate,sum(case when RecIss='R' then Amount else 0 end) Amount,"
                strSql = strSql & "Null RecIss,Null RecIssNo,Null RefNo,'' Remarks,Null BillDate,Null BillNo,Null ChqNo,"
                strSql = strSql & "Null Chqdate,Null YearControl,Null ProjectCode,Null Branch,Null IssBranch,Null Node_ID,Null RecIssType,Null De,Null Cuscode,'' REDate,Null RDate,Null IntLineSet,998 Sno  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where C.Category in('DEALER','SMITH','CUSTOMERS') and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y'  and d.flag in('D') " & strFilParty & "  and RecIss='R'  and (isnull(Weight,0)<>0 or isnull(PureWeight,0)<>0) group by d.metal "

                strSql = strSql & " union all Select Null,Null ,Null,Null CusName,'Issue - Total' SubProName,Metal,sum(case when RecIss='I' then Pieces else 0 end) Pieces,sum(case when RecIss='I' then Weight else 0 end) Weight,sum(case when RecIss='I' then NetWeight else 0 end) Netweight,Null Touch,"
                strSql = strSql & "sum(case when RecIss='I' then PureWeight else 0 End) PureWeight,Null Rate,sum(case when RecIss='I' then Amount else 0 end) Amount,"
                strSql = strSql & "Null RecIss,Null RecIssNo,Null RefNo,'' Remarks,Null BillDate,Null BillNo,Null ChqNo,"
                strSql = strSql & "Null Chqdate,Null YearControl,Null ProjectCode,Null Branch,Null IssBranch,Null Node_ID,Null RecIssType,Null De,Null Cuscode,'' REDate,Null RDate,Null IntLineSet,999 Sno  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where C.Category in('DEALER','SMITH','CUSTOMERS') and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y'  and d.flag in('D')  " & strFilParty & " and RecIss='I'  and (isnull(Weight,0)<>0 or isnull(PureWeight,0)<>0) group by d.metal "
            Else


                ' Other company codes: detail lines have no weight test, so lines with zero weight
                ' still appear.
                strSql = " Select Wastage,WasPer,CONVERT(VARCHAR(10), RDATE, 103) RDATE1,C.CusName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,Metal,Pieces,Weight,NetWeight,Purity Touch,PureWeight,Rate,Amount,RecIss,RecIssNo,RefNo,Remarks,BillDate,BillNo,ChqNo,"
                strSql = strSql & "Chqdate,YearControl,D.ProjectCode,D.Branch,IssBranch,Node_ID,RecIssType,D.De,D.Cuscode,REPLACE(CONVERT(VARCHAR(11), RDATE, 106), ' ', '/') REDate,RDate,IntLineSet,11 Sno into "
                strSql = strSql & RepTranDB & ".Dbo.SKTranIss" & Node_ID & "  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' " & strFilParty & "  and RecIss='R' and d.flag in('D') "
                strSql = strSql & " union all Select Wastage,WasPer,CONVERT(VARCHAR(10), RDATE, 103) RDATE1,C.CusName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,Metal,Pieces,Weight,NetWeight,Purity Touch,PureWeight,Rate,Amount,RecIss,RecIssNo,RefNo,Remarks,BillDate,BillNo,ChqNo,"
                strSql = strSql & "Chqdate,YearControl,D.ProjectCode,D.Branch,IssBranch,Node_ID,RecIssType,D.De,D.Cuscode,REPLACE(CONVERT(VARCHAR(11), RDATE, 106), ' ', '/') REDate,RDate,IntLineSet,21 Sno  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' and RecIss='I' and d.flag in('D')  " & strFilParty & " "


                ' In this path the opening row also carries Pieces and gross Weight, each the
                ' SKTranIssOpe Pcs or GrsWeight plus the net of earlier challans. NetWeight has no
                ' opening-table term because SKTranIssOpe holds none.
                strSql = strSql & " union all Select Null,Null ,Null,C.CusName,'Opening' SubProName,Metal,isnull((Select sum(Pcs) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Pieces else -Pieces end) else 0 end) Pieces,"
                strSql = strSql & "isnull((Select sum(GrsWeight) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Weight else -Weight end) else 0 end) Weight,"
                strSql = strSql & "sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then NetWeight else -NetWeight end) else 0 end) Netweight,Null Touch,"
                strSql = strSql & "isnull((Select sum(Weight) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+isnull(sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then PureWeight else -PureWeight End) else 0 end),0) PureWeight,"
                strSql = strSql & "Null Rate,isnull((Select sum(Amount) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+isnull(sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Amount else -Amount end) else 0 end),0) Amount,"
                strSql = strSql & "Null RecIss,Null RecIssNo,Null RefNo,'opening' Remarks,Null BillDate,Null BillNo,Null ChqNo,"
                ' No HAVING here, so a customer-metal pair whose balance nets to zero still prints
                ' opening and closing rows.
                strSql = strSql & "Null Chqdate,Null YearControl,Null ProjectCode,Null Branch,Null IssBranch,Null Node_ID,Null RecIssType,Null De,D.Cuscode,'' REDate,Null RDate,Null IntLineSet,0 Sno  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where C.Category in('DEALER','SMITH','CUSTOMERS') and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y'  and d.flag in('D')  " & strFilParty & " group by C.CusName,d.metal,d.cuscode "

                ' The closing row in this path likewise adds Pcs and GrsWeight from SKTranIssOpe
                ' to the net of every challan up to the To date.
                strSql = strSql & " union all Select Null,Null, Null,'Total' CusName,'Closing' SubProName,Metal,isnull((Select sum(Pcs) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+sum(case when RecIss='R' then Pieces else -Pieces end) Pieces,"
                strSql = strSql & "isnull((Select sum(GrsWeight) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+sum(case when RecIss='R' then Weight else -Weight end) Weight,"
                strSql = strSql & "sum(case when RecIss='R' then NetWeight else -NetWeight end) Netweight,Null Touch,"
                strSql = strSql & "isnull((Select sum(Weight) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+isnull(sum(case when RecIss='R' then PureWeight else -PureWeight End),0) PureWeight,"
                strSql = strSql & "Null Rate,isnull((Select sum(Amount) from " & RepTranDB & ".Dbo.SKTranIssOpe" & Trim(Node_ID) & " where CusCode=D.CusCode and isnull(Metal,'')=isnull(D.Metal,'')),0)+isnull(sum(case when RecIss='R' then Amount else -Amount end),0) Amount,"
                strSql = strSql & "Null RecIss,Null RecIssNo,Null RefNo,'Closing' Remarks,Null BillDate,Null BillNo,Null ChqNo,"
                strSql = strSql & "Null Chqdate,Null YearControl,Null ProjectCode,Null Branch,Null IssBranch,Null Node_ID,Null RecIssType,Null De,D.Cuscode,'' REDate,Null RDate,Null IntLineSet,99 Sno  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where C.Category in('DEALER','SMITH','CUSTOMERS') and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y'  and d.flag in('D')  " & strFilParty & " group by C.CusName,d.metal,d.cuscode "

                ' Receipt and issue totals per customer (Sno 12, 22) as in the other path, without
                ' the weight test. No 998 or 999 rows are built in this path.
                strSql = strSql & " union all Select Null,Null ,Null,C.CusName,'Receipt - Total' SubProName,Metal,sum(case when RecIss='R' then Pieces else 0 end) Pieces,sum(case when RecIss='R' then Weight else 0 end) Weight,sum(case when RecIss='R' then NetWeight else 0 end) Netweight,Null Touch,"
                strSql = strSql & "sum(case when RecIss='R' then PureWeight else 0 End) PureWeight,Null Rate,sum(case when RecIss='R' then Amount else 0 end) Amount,"
                strSql = strSql & "Null RecIss,Null RecIssNo,Null RefNo,'' Remarks,Null BillDate,Null BillNo,Null ChqNo,"
                strSql = strSql & "Null Chqdate,Null YearControl,Null ProjectCode,Null Branch,Null IssBranch,Null Node_ID,Null RecIssType,Null De,D.Cuscode,'' REDate,Null RDate,Null IntLineSet,12 Sno  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where C.Category in('DEALER','SMITH','CUSTOMERS') and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y'  and d.flag in('D')  " & strFilParty & " and RecIss='R' group by C.CusName,d.metal,d.cuscode "

                strSql = strSql & " union all Select Null,Null ,Null,C.CusName,'Issue - Total' SubProName,Metal,sum(case when RecIss='I' then Pieces else 0 end) Pieces,sum(case when RecIss='I' then Weight else 0 end) Weight,sum(case when RecIss='I' then NetWeight else 0 end) Netweight,Null Touch,"
                strSql = strSql & "sum(case when RecIss='I' then PureWeight else 0 End) PureWeight,Null Rate,sum(case when RecIss='I' then Amount else 0 end) Amount,"
                strSql = strSql & "Null RecIss,Null RecIssNo,Null RefNo,'' Remarks,Null BillDate,Null BillNo,Null ChqNo,"
                strSql = strSql & "Null Chqdate,Null YearControl,Null ProjectCode,Null Branch,Null IssBranch,Null Node_ID,Null RecIssType,Null De,D.Cuscode,'' REDate,Null RDate,Null IntLineSet,22 Sno  from DeliveryChallan d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where C.Category in('DEALER','SMITH','CUSTOMERS') and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y'  and d.flag in('D') " & strFilParty & "  and RecIss='I' group by C.CusName,d.metal,d.cuscode "

            End If

            ' The combined union statement creates SKTranIss in one step.
            SKCREATE(strSql, TranCon)
            RsTmp = Nothing
            ' For these four company codes, rows belonging to any customer named OPENING are
            ' removed, including that customer's opening and closing rows.
            If UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then
                strSql = "Delete from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " where CusCode in(select CusCode from " & MAINDB & ".Dbo.Customer where isnull(Cusname,'') in ('OPENING'))"
                SKCREATE(strSql, TranCon)
            End If


            ' For SRRAL and SRRAM, customers with no in-range challan of non-zero Weight or
            ' PureWeight are removed, so an opening or closing row alone does not keep a customer
            ' in the report. Rows with a null CusCode, such as the 998 and 999 totals, survive
            ' because NOT IN on a null gives unknown rather than true. If the range holds no
            ' qualifying challan, the subquery is empty and every row is deleted.
            If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then

                strSql = "Delete from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " where CusCode not in"
                strSql = strSql & "(Select CusCode from DeliveryChallan Where RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y'  and flag in('D')  and (isnull(Weight,0)<>0 or isnull(PureWeight,0)<>0) group by cuscode) "
                SKCREATE(strSql, TranCon)

            End If

            ' Ordering by CusCode then Sno lays out each customer block as opening, receipt lines,
            ' receipt total, issue lines, issue total, then closing. BillNo, YearControl, RefNo
            ' and RecIssNo order the lines within each group.
            strSql = "select * from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " where sno not in(998,999) order by CusCode,Sno,BillNo,YearControl,RefNo,RecIssNo"
            RsTmp = SKDATA(strSql, TranCon)


            ' Clearing the grid and setting Rows.Count to 1 leaves only the caption row, with .Row
            ' at 0 so the headings written below land there.
            .Clear()
            .Rows.Count = 1
            .Row = .Rows.Count - 1

            ' Ten columns: a description, then nine figures. Columns 1 to 9 are filled from the
            ' same fields in both passes.
            .Cols.Count = 10


            .Item(.Row, 0) = "Description"
            .Cols(0).Width = 300
            .Item(.Row, 1) = "Qty"
            .Cols(1).Width = 60
            .Item(.Row, 2) = "GrsWt"
            .Cols(2).Width = 100
            .Item(.Row, 3) = "NetWt"
            .Cols(3).Width = 100
            .Item(.Row, 4) = "Touch"
            .Cols(4).Width = 50
            .Item(.Row, 5) = "Wast %"
            .Cols(5).Width = 50
            .Item(.Row, 6) = "Wastage"
            .Cols(6).Width = 60
            .Item(.Row, 7) = "PureWeight"
            .Cols(7).Width = 100
            .Item(.Row, 8) = "Rate"
            .Cols(8).Width = 60
            ' Free merging lets rows flagged AllowMerging join adjacent cells holding equal text.
            ' The spacer, header, opening and closing row fills depend on this.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            ' SRRAL and SRRAM hide the Rate column and switch the grid font to Arial 10.
            If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then

                .Cols(8).Visible = False
                Dim f1 As New System.Drawing.Font("Arial", 10, FontStyle.Regular)
                .Font = f1
            End If

            .Item(.Row, 9) = "Amount"
            .Cols(9).Width = 100

            ' ItemName holds the CusCode of the block being printed, and a change starts a new
            ' customer block. A row whose CusCode is null reads as "" and matches the starting
            ' value, so it gets no header of its own.
            ItemName = ""
            Do While RsTmp.Read()
                If ItemName <> RsTmp.Item("CusCode") & "" Then


                    ' A spacer row filled with single spaces comes before each block. Because its
                    ' cells are equal, it merges into one blank strip.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    For J = 0 To .Cols.Count - 1
                        .Item(.Row, J) = " "
                    Next
                    .Rows(.Row).AllowMerging = True  'Used for Merging the entire Row
                    ' The header row writes the customer name into all ten cells so merging shows
                    ' it once across the row. The name comes from the block's first record,
                    ' normally the opening row or a detail line, since the closing row's 'Total'
                    ' sorts last under Sno 99.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(RsTmp.Item("CusName") & "")
                    For J = 0 To .Cols.Count - 1
                        .Item(.Row, J) = Trim(RsTmp.Item("CusName") & "")
                    Next
                    .Rows(.Row).AllowMerging = True  'Used for Merging the entire Row
                    ItemName = RsTmp.Item("CusCode") & ""
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, J, styGrpTLine)
                    Next
                End If
                ' Each record becomes one row. Zero or blank figures show as a single space,
                ' weights use three decimals, and touch, wastage percent, rate and amount use two.
                ' Null fields become "" through & "", and Val reads that as 0.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(RsTmp.Item("SubProName") & "")
                .Item(.Row, 1) = IIf(Val(RsTmp.Item("Pieces") & "") = 0, " ", Val(RsTmp.Item("Pieces") & ""))
                .Item(.Row, 2) = IIf(Val(RsTmp.Item("Weight") & "") = 0, " ", Format(Val(RsTmp.Item("Weight") & ""), "0.000"))
                .Item(.Row, 3) = IIf(Val(RsTmp.Item("NetWeight") & "") = 0, " ", Format(Val(RsTmp.Item("NetWeight") & ""), "0.000"))
                .Item(.Row, 4) = IIf(Val(RsTmp.Item("Touch") & "") = 0, " ", Format(Val(RsTmp.Item("Touch") & ""), "0.00"))
                .Item(.Row, 5) = IIf(Val(RsTmp.Item("WasPer") & "") = 0, " ", Format(Val(RsTmp.Item("WasPer") & ""), "0.00"))
                .Item(.Row, 6) = IIf(Val(RsTmp.Item("Wastage") & "") = 0, " ", Format(Val(RsTmp.Item("Wastage") & ""), "0.000"))
                .Item(.Row, 7) = IIf(Val(RsTmp.Item("PureWeight") & "") = 0, " ", Format(Val(RsTmp.Item("PureWeight") & ""), "0.000"))
                .Item(.Row, 8) = IIf(Val(RsTmp.Item("Rate") & "") = 0, " ", Format(Val(RsTmp.Item("Rate") & ""), "0.00"))
                .Item(.Row, 9) = IIf(Val(RsTmp.Item("Amount") & "") = 0, " ", Format(Val(RsTmp.Item("Amount") & ""), "0.00"))
                ' Detail lines (11, 21) with remarks get an extra row below, with the text in
                ' column 0 and blue stype applied across all columns.
                If Val(RsTmp.Item("Sno") & "") = 11 Or Val(RsTmp.Item("Sno") & "") = 21 Then
                    If Trim(RsTmp.Item("Remarks") & "") <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = Trim(RsTmp.Item("Remarks") & "")
                        For J = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, J, stype)
                        Next
                    End If
                End If
                ' Receipt total rows are tinted green, and issue total rows, next, are tinted
                ' rose.
                If Val(RsTmp.Item("Sno") & "") = 12 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, J, styrec)
                    Next
                End If
                If Val(RsTmp.Item("Sno") & "") = 22 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, J, styiss)
                    Next
                End If
                ' For SRRAL and SRRAM, opening and closing rows may merge. Their null quantity and
                ' weight cells all hold a single space, so adjacent blanks join into one span.
                If Val(RsTmp.Item("Sno") & "") = 0 Then
                    If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
                        .Rows(.Row).AllowMerging = True
                    End If
                End If
                ' Closing rows are shaded cyan with styGrp, after the optional merge flag is set.
                If Val(RsTmp.Item("Sno") & "") = 99 Then
                    If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
                        .Rows(.Row).AllowMerging = True
                    End If
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, J, styGrp)
                    Next
                End If
            Loop

            ' Second pass for the metal-wise grand totals (Sno 998, 999), which only the SRRAL and
            ' SRRAM query builds. In other cases this reader returns no rows, and only the blank
            ' separator row below is added.
            strSql = "select * from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " where sno in(998,999) order by CusCode,Sno,BillNo,YearControl,RefNo,RecIssNo"
            RsTmp = SKDATA(strSql, TranCon)
            ' One empty row separates the customer blocks from the grand totals. It is added
            ' without moving .Row, which the loop sets for each total line.
            .Rows.Count = .Rows.Count + 1
            Do While RsTmp.Read()
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(RsTmp.Item("SubProName") & "")
                ' Zero values here become "" rather than a single space, and every cell gets
                ' styGrp, matching the closing rows.
                .Item(.Row, 1) = IIf(Val(RsTmp.Item("Pieces") & "") = 0, "", Val(RsTmp.Item("Pieces") & ""))
                .Item(.Row, 2) = IIf(Val(RsTmp.Item("Weight") & "") = 0, "", Format(Val(RsTmp.Item("Weight") & ""), "0.000"))
                .Item(.Row, 3) = IIf(Val(RsTmp.Item("NetWeight") & "") = 0, "", Format(Val(RsTmp.Item("NetWeight") & ""), "0.000"))
                .Item(.Row, 4) = IIf(Val(RsTmp.Item("Touch") & "") = 0, "", Format(Val(RsTmp.Item("Touch") & ""), "0.00"))
                .Item(.Row, 5) = IIf(Val(RsTmp.Item("WasPer") & "") = 0, "", Format(Val(RsTmp.Item("WasPer") & ""), "0.00"))
                .Item(.Row, 6) = IIf(Val(RsTmp.Item("Wastage") & "") = 0, "", Format(Val(RsTmp.Item("Wastage") & ""), "0.000"))
                .Item(.Row, 7) = IIf(Val(RsTmp.Item("PureWeight") & "") = 0, "", Format(Val(RsTmp.Item("PureWeight") & ""), "0.000"))
                .Item(.Row, 8) = IIf(Val(RsTmp.Item("Rate") & "") = 0, "", Format(Val(RsTmp.Item("Rate") & ""), "0.00"))
                .Item(.Row, 9) = IIf(Val(RsTmp.Item("Amount") & "") = 0, "", Format(Val(RsTmp.Item("Amount") & ""), "0.00"))
                For J = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, J, styGrp)
                Next
            Loop
        End With
    End Sub
End Class
