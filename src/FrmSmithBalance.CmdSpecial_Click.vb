' Produces a customer balance report on the Msf grid in two SQL stages. First it rebuilds a
' scratch table SKLed{Node_ID} from DPurchase, OpeningBal and Collection, holding signed pieces,
' gross weight, pure weight and amount as opening rows (Sno 0) and period rows (Sno 1), filtered
' by the form's selections. Then it builds one UNION ALL query over that table whose Sno codes
' mark headings, customer lines, balances, totals and spacers, shaped by the company code and the
' checkboxes. Customer rows are copied to SmithSRR{Node_ID}, the ordered result is bound to the
' grid, and each row's Sno picks its colour.
Imports System.Data.SqlClient
Partial Public Class FrmSmithBalance
    Inherits System.Windows.Forms.Form

    Private Sub CmdSpecial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSpecial.Click
        ' cn is opened only after both scratch objects exist, and it serves just the final DataSet
        ' fill. Every other statement in this handler goes through SKDATA or SKCREATE with
        ' TranCon, or through SKCLEAR with RepTranCon, so a change to where the scratch tables
        ' live has to be made in those calls as well as in TranStr below.
        Dim cn As SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim xcus As Double
        Dim xrow As Integer
        Dim rcusstr As String
        ' prostr is reused throughout. It first holds the statement that creates SKLed{Node_ID}.
        ' It is then overwritten with the display query, which is wrapped once to create
        ' SmithSRR{Node_ID} and then extended with an ORDER BY for the grid, so the order of those
        ' three uses matters.
        Dim prostr As String = ""
        Dim proname2 As String
        Dim tmpdr As SqlDataReader
        ' Holds the CREATE VIEW text for SKLeds{Node_ID}. That text is built only in the four-code
        ' branch without gross weight. The view's per-customer sums feed the TOTAL DEBIT/CREDIT
        ' rows there and the opening, receipt and issue rows of the closing summary further down.
        Dim viewstr As String
        ' The CellStyle variables are filled near the end from Msf.Styles. Each one is applied to
        ' whole rows by the colour loop, chosen by the Sno code the query gave that row.
        Dim Cheadstyle As C1.Win.C1FlexGrid.CellStyle
        Dim netstyle As C1.Win.C1FlexGrid.CellStyle
        Dim Nilstyle As C1.Win.C1FlexGrid.CellStyle
        Dim hdrstyle As C1.Win.C1FlexGrid.CellStyle
        Dim totacount As Integer
        Dim totstyle As C1.Win.C1FlexGrid.CellStyle
        Dim customStyle As C1.Win.C1FlexGrid.CellStyle
        Dim grosstyle As C1.Win.C1FlexGrid.CellStyle
        Dim fullstyle As C1.Win.C1FlexGrid.CellStyle
        Dim rowcolor As Color
        ' The gross-weight grid layout is built only in the branch that needs both ChkTransaction
        ' and ChkGrsWt. Ticking gross weight therefore forces the transaction filter on. That
        ' filter also limits every part of the SKLed build, opening rows included, to customers
        ' with DPurchase activity in the chosen range.
        If ChkGrsWt.Checked = True Then ChkTransaction.Checked = True
        proname2 = ""
        xrow = 0
        ' The grid is hidden and imgFish is shown while the queries run. Refresh paints the image
        ' straight away, because the rest of this Click handler runs synchronously on the UI
        ' thread and would otherwise hold back the repaint until the whole report is finished.
        Msf.Visible = False
        imgFish.Visible = True
        imgFish.Refresh()
        xcus = Val(SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong"))
        rcusstr = ""
        ' The old category-wise report is a fully separate path. It is delegated to
        ' CategoryWiseReportOld and the handler returns, so neither SKLed, the view, SmithSRR nor
        ' the grid binding below is touched for that choice.
        If ChkCategoryWiseOld.Checked = True Then
            CategoryWiseReportOld()
            Exit Sub
        End If
        ' With ChkTransaction ticked, rcusstr becomes an extra WHERE clause that limits every part
        ' of the SKLed build to customers who have a DPurchase row dated in the selected range.
        ' Such a row must not be flagged de='Y' and must be of the chosen metal when one is
        ' picked. Without the checkbox rcusstr stays empty and adds nothing to the build.
        If ChkTransaction.Checked = True Then
            ' Because this query keeps only rows with isnull(cuscode,0)<>0, every value read below
            ' is non-zero, so the comma written before each code is always followed by a code and
            ' never dangles. Dates are formatted as dd/MMM/yyyy, which spells the month as an
            ' abbreviated name, and Between includes both the from-date and the to-date.
            tmpdr = SKDATA("Select distinct Cuscode from DPurchase D where isnull(cuscode,0)<>0 and isnull(de,'')<>'Y' and rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & IIf(Trim(CboMetal.Text) <> "", " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') ", ""), TranCon)
            While tmpdr.Read
                If Trim(rcusstr) <> "" Then rcusstr = rcusstr & ","
                ' Appending an empty string turns a DBNull column into "" before Trim and Val, and
                ' Val then gives the numeric customer code. Example: codes 12 and 57 read in turn
                ' produce rcusstr "12,57". The first pass skips the comma because rcusstr is still
                ' blank at that point.
                If (Val(Trim(tmpdr("Cuscode") & "")) <> 0) Then rcusstr = rcusstr & Val(Trim(tmpdr("Cuscode") & ""))
            End While
            ' When no customer qualified, a fixed non-empty value is put in the list. This keeps
            ' the IN clause built on the next line syntactically valid rather than producing
            ' "in()", which SQL Server would reject.
            If Trim(rcusstr) = "" Then rcusstr = "999.9999"
            ' The list is wrapped as " and D.Cuscode in(12,57)" and appended verbatim to the WHERE
            ' of each of the five parts of the SKLed build, opening parts as well as period parts.
            If Trim(rcusstr) <> "" Then rcusstr = " and D.Cuscode in(" & Trim(rcusstr) & ")"
        End If
        ' First part of the build gives opening rows (Sno 0) from DPurchase. SELECT INTO appears
        ' only in this first SELECT of the UNION ALL, and SQL Server creates SKLed{Node_ID} from
        ' the whole union. The literal columns fix the column list and types shared by all parts,
        ' as UNION ALL requires: Rdate is set to the from-date, bill and branch fields are blank,
        ' and the remarks read 'Opening Balance'.
        prostr = "select isnull(CategoryCode,'') CategoryCode,isnull(TranType,'') TranType,isnull(D.Metal,'') Metal,'Opening Balance' Remarks,(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,'' IssBranch,'' ProName,'Opening Balance' SubProName,'' CString,"
        ' Pieces take their sign from RecIss: an 'R' row adds and any other row subtracts. Gross
        ' weight is counted only for rows whose ConvertString is WC, WR or CW, with the same sign
        ' rule; a DPurchase row with any other ConvertString adds 0 to GrsWeight in this part.
        prostr = prostr & " sum(Case when isnull(RecIss,'')='R' then D.Pieces else -D.pieces end) Pcs, Sum(case isnull(ConvertString,'') "
        prostr = prostr & " when 'WC' then (case when RecIss='R' then isnull(Weight,0) else - isnull(Weight,0) "
        prostr = prostr & " end) when 'WR' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) "
        prostr = prostr & " end) when 'CW' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) END) else 0 End) GrsWeight,"
        ' Amount counts rows with a blank ConvertString and rows marked WR or WC, while CW rows
        ' add no amount. For WR the sign test is on 'I' rather than 'R': an 'I' row adds its
        ' amount and any other row subtracts it. A WR issue of 1000 therefore adds +1000, where a
        ' WC issue of 1000 adds -1000.
        prostr = prostr & " sum(case isnull(ConvertString,'') when '' "
        prostr = prostr & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
        prostr = prostr & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
        prostr = prostr & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
        prostr = prostr & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
        ' Pure weight for WC, WR and CW: receipts add PureWeight as stored, while other rows
        ' subtract PureWeight divided by the account's purity fraction, rounded to three places.
        ' Example: PureWeight 9.160 at purity 91.6 gives 9.160/0.916 = 10.000, stored as -10.000.
        ' A null purity falls back to 100, which divides by 1 and leaves the stored value
        ' unchanged.
        prostr = prostr & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
        prostr = prostr & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
        ' The inner join to acheadmaster supplies a.purity for the division above. It also drops
        ' any transaction whose customer has no account header row, in this part and in every
        ' other part built the same way.
        prostr = prostr & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight into  " & RepTranDB & ".Dbo.SKLed" & Node_ID & " from DPurchase D inner join acheadmaster a on a.cuscode=d.cuscode "
        ' Opening rows are strictly before the from-date. A transaction dated on the from-date
        ' itself is picked up by the period part, which uses Between, so it lands in the period
        ' rows and never in both parts.
        prostr = prostr & " where Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' " & rcusstr
        ' Type filter: 'ALL' in any case, or a blank box, admits customers whose Category is one
        ' of the four listed values. Any other text is matched as a single category, with its
        ' quotes doubled so it stays inside the SQL string literal.
        If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
            prostr = prostr & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
        Else
            prostr = prostr & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('" & Replace(Trim(CboType.Text), "'", "''") & "')) "
        End If
        ' The ledger combo holds a customer code after a backtick. Mid takes everything after it
        ' and Val reads the number. Example: 'ABC TRADERS`125' has the backtick at position 12, so
        ' Mid from 13 gives '125' and the clause becomes d.cuscode=125. 'ALL' or a blank combo
        ' skips the clause.
        If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then prostr = prostr & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))) & " "
        ' The metal combo shows a metal name. The subquery maps that name to a MetalCode, and Top
        ' 1 makes sure exactly one code is used even if two metals share the name.
        If Trim(CboMetal.Text) <> "" Then prostr = prostr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
        ' The transaction-type combo is parsed the same way as the ledger combo, taking the text
        ' after the backtick. That text is kept as a quoted, quote-doubled string rather than
        ' turned into a number.
        If Trim(CboTranType.Text) <> "" Then prostr = prostr & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
        If Trim(proname2) <> "" Then prostr = prostr & " and d.projectcode in(" & Trim(proname2) & ") "
        ' Grouping by category, transaction type, metal and customer gives one opening row per
        ' combination. A customer with purchases in two metals therefore gets two Sno 0 rows,
        ' which the display query later sums per metal.
        prostr = prostr & " group by isnull(CategoryCode,'') ,isnull(TranType,''),isnull(d.metal,''),a.cuscode,d.cuscode,a.cusname "
        prostr = prostr & " Union All "
        ' The second part adds carried-forward balances from OpeningBal, also as Sno 0. It has the
        ' same column list as the DPurchase part so the union lines up, but the weight expressions
        ' below treat unconverted rows differently.
        prostr = prostr & "select isnull(CategoryCode,'') CategoryCode,isnull(TranType,'') TranType,isnull(d.metal,'') Metal,'Opening Balance' Remarks,(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,'' IssBranch,'' ProName,'Opening Balance' SubProName,'' CString,"
        prostr = prostr & " sum(Case when isnull(RecIss,'')='R' then D.Pieces else -D.Pieces end) Pcs,Sum(case isnull(ConvertString,'') "
        prostr = prostr & " when 'WC' then (case when RecIss='R' then isnull(weight,0) else -  isnull(weight,0) "
        prostr = prostr & " end) when 'WR' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) "
        ' In OpeningBal, rows with any other ConvertString, blank included, still add to GrsWeight
        ' with the RecIss sign. In the DPurchase and Collection parts such rows add 0 to gross
        ' weight.
        prostr = prostr & " end) when 'CW' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) END) else (case when RecIss='R' then isnull(weight,0) else -isnull(weight,0)  end)  End) GrsWeight,"
        prostr = prostr & " sum(case isnull(ConvertString,'') when '' "
        prostr = prostr & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
        prostr = prostr & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
        prostr = prostr & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
        prostr = prostr & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
        prostr = prostr & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
        prostr = prostr & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
        ' The pure-weight else branch likewise counts the remaining OpeningBal rows at face value
        ' with the RecIss sign. It skips the purity division that WC, WR and CW issues get.
        prostr = prostr & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0)  end)  End) Weight from OpeningBal D inner join acheadmaster a on a.cuscode=d.cuscode "
        ' There is no date condition here. Every OpeningBal row for a non-zero customer counts
        ' toward the opening whatever range is selected, provided it is not flagged de='Y' and
        ' passes the other filters.
        prostr = prostr & " where isnull(d.Cuscode,0)<>0  and isnull(d.de,'')<>'Y' " & rcusstr
        If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
            prostr = prostr & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
        Else
            prostr = prostr & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('" & Replace(Trim(CboType.Text), "'", "''") & "')) "
        End If
        If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then prostr = prostr & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))) & " "
        If Trim(CboMetal.Text) <> "" Then prostr = prostr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
        If Trim(CboTranType.Text) <> "" Then prostr = prostr & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
        If Trim(proname2) <> "" Then prostr = prostr & " and d.projectcode in(" & Trim(proname2) & ") "
        prostr = prostr & " group by isnull(CategoryCode,''),isnull(TranType,''),isnull(d.metal,''),a.cuscode,d.cuscode,a.cusname "
        prostr = prostr & " Union All "
        ' The third part gives opening rows from Collection before the from-date. Category and
        ' metal are output blank, and grouping is by transaction type and customer only, so all of
        ' a customer's earlier collections of one type merge into a single Sno 0 row.
        prostr = prostr & "select '' CategoryCode,isnull(TranType,'') TranType,'' Metal,'Opening Balance' Remarks,(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,'' IssBranch,'' ProName,'Opening Balance' SubProName,'' CString,"
        prostr = prostr & " sum(Case when isnull(RecIss,'')='R' then D.Pieces else -D.Pieces end) Pcs,Sum(case isnull(ConvertString,'') "
        prostr = prostr & " when 'WC' then (case when RecIss='R' then isnull(weight,0) else - isnull(weight,0) "
        prostr = prostr & " end) when 'WR' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) "
        prostr = prostr & " end) when 'CW' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) END) else 0 End) GrsWeight,"
        prostr = prostr & " sum(case isnull(ConvertString,'') when '' "
        prostr = prostr & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
        prostr = prostr & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
        prostr = prostr & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
        prostr = prostr & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
        prostr = prostr & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
        prostr = prostr & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
        prostr = prostr & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight from Collection D inner join acheadmaster a on a.cuscode=d.cuscode "
        ' No metal clause is appended to this part or to the period collection part. Choosing a
        ' metal therefore restricts the purchase and opening-balance parts but leaves collection
        ' rows in SKLed with a blank metal.
        prostr = prostr & " where Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & rcusstr
        If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
            prostr = prostr & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
        Else
            prostr = prostr & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('" & Replace(Trim(CboType.Text), "'", "''") & "')) "
        End If
        If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then prostr = prostr & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))) & " "
        If Trim(CboTranType.Text) <> "" Then prostr = prostr & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
        If Trim(proname2) <> "" Then prostr = prostr & " and d.projectcode in(" & Trim(proname2) & ") "
        prostr = prostr & " group by isnull(TranType,''),a.cuscode,d.cuscode,a.cusname "
        prostr = prostr & " Union All "
        ' The fourth part gives the period purchases (Sno 1) at transaction level. Each row keeps
        ' its date, reference, invoice number, year control, issue number, branch fields, product
        ' name and ConvertString, so separate transactions stay separate rows in SKLed.
        prostr = prostr & " select isnull(CategoryCode,'') CategoryCode,isnull(TranType,'') TranType,isnull(d.metal,'') Metal,isnull(Remarks,'') Remarks,(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,1 as Sno,Rdate,Refno,isnull(Invoiceno,'') BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,isnull(d.IssBranch,'') IssBranch,P.ProName,'' SubProName,isnull(ConvertString,'') CString,"
        prostr = prostr & "sum(Case when isnull(RecIss,'')='R' then D.Pieces else -D.Pieces end) Pcs,Sum(case isnull(ConvertString,'') "
        prostr = prostr & " when 'WC' then (case when RecIss='R' then isnull(weight,0) else - isnull(weight,0) "
        prostr = prostr & " end) when 'WR' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) "
        prostr = prostr & " end) when 'CW' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) END) else 0 End) GrsWeight,"
        prostr = prostr & " sum(case isnull(ConvertString,'') when '' "
        prostr = prostr & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
        prostr = prostr & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
        prostr = prostr & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
        prostr = prostr & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
        prostr = prostr & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
        prostr = prostr & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
        prostr = prostr & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight from DPurchase D inner join acheadmaster a on a.cuscode=d.cuscode "
        ' The left outer join keeps transactions whose product code has no Product row. Such rows
        ' stay in SKLed with a null ProName instead of being dropped.
        prostr = prostr & " Left Outer Join " & MAINDB & ".Dbo.Product P on P.Procode=D.Procode"
        ' Between includes both ends, so rows dated on the from-date or on the to-date are period
        ' rows. Rows on the from-date are never also counted by the opening parts, which use a
        ' strict less-than.
        prostr = prostr & " where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & rcusstr
        If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
            prostr = prostr & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
        Else
            prostr = prostr & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('" & Replace(Trim(CboType.Text), "'", "''") & "')) "
        End If

        If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then prostr = prostr & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))) & " "
        If Trim(CboMetal.Text) <> "" Then prostr = prostr & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
        If Trim(CboTranType.Text) <> "" Then prostr = prostr & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
        If Trim(proname2) <> "" Then prostr = prostr & " and d.projectcode in(" & Trim(proname2) & ") "
        ' RecIss and ConvertString are in the grouping, so a receipt and an issue that share a
        ' reference stay as separate rows, each with its own sign. Leaving either out would merge
        ' them into one netted row and change the receipt/issue split made later.
        prostr = prostr & " group by isnull(CategoryCode,'') ,isnull(TranType,''),isnull(d.metal,''),Rdate,RecIss,convertString,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),isnull(d.IssBranch,''),P.Proname,Invoiceno,d.cuscode,a.cuscode,a.cusname,isnull(Remarks,'') "
        prostr = prostr & " Union All "
        ' The fifth part gives the period collections, also Sno 1. Category, metal and product
        ' name are blank, and the collection's billno goes into BillNo.
        prostr = prostr & " select '' CategoryCode,isnull(TranType,'') TranType,'' Metal,isnull(Remarks,'') Remarks,(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,1 as Sno,Rdate,Refno,isnull(billno,'') BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,isnull(d.IssBranch,'') IssBranch,'' ProName,'' SubProName,isnull(ConvertString,'') CString,"
        prostr = prostr & "sum(Case when isnull(RecIss,'')='R' then D.Pieces else -D.Pieces end) Pcs,Sum(case isnull(ConvertString,'') "
        prostr = prostr & " when 'WC' then (case when RecIss='R' then isnull(weight,0) else - isnull(weight,0) "
        prostr = prostr & " end) when 'WR' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) "
        prostr = prostr & " end) when 'CW' then (case when RecIss='R' then isnull(Weight,0) else - isnull(weight,0) END) else 0 End) GrsWeight,"
        prostr = prostr & " sum(case isnull(ConvertString,'') when '' "
        prostr = prostr & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
        prostr = prostr & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
        prostr = prostr & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
        prostr = prostr & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
        prostr = prostr & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
        prostr = prostr & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
        prostr = prostr & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight from Collection D inner join acheadmaster a on a.cuscode=d.cuscode "
        ' This is the same inclusive date range as the purchase period part, applied to Collection
        ' rows, with the same de, customer, type, ledger and transaction-type filters but no metal
        ' filter.
        prostr = prostr & " where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & rcusstr
        If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then
            prostr = prostr & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('DEALER','VENDOR','SMITH','CUSTOMERS')) "
        Else
            prostr = prostr & " and d.cuscode in(select distinct cuscode from " & MAINDB & ".Dbo.Customer where Category in('" & Replace(Trim(CboType.Text), "'", "''") & "')) "
        End If

        If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then prostr = prostr & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))) & " "
        If Trim(CboTranType.Text) <> "" Then prostr = prostr & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
        If Trim(proname2) <> "" Then prostr = prostr & " and d.projectcode in(" & Trim(proname2) & ") "
        ' Collection rows group on Billno where purchase rows group on Invoiceno; both end up in
        ' the BillNo column of SKLed.
        prostr = prostr & " group by isnull(TranType,''),Rdate,RecIss,convertString,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),isnull(d.IssBranch,''),Billno,d.cuscode,a.cuscode,a.cusname,isnull(Remarks,'') "
        ' The ORDER BY covers the whole union, not only the last part, and ends the statement that
        ' creates SKLed: customer first, then Sno so opening comes before period, then date and
        ' the reference fields.
        prostr = prostr & " order by d.cuscode,Sno,rdate,yearcontrol,RefNo,RecIssNo,BillNo,IssBranch,Branch"
        ' SELECT ... INTO fails if the target table already exists. The per-Node_ID table name is
        ' therefore handed to SKCLEAR on RepTranCon before the build runs, and each run replaces
        ' the previous contents instead of adding to them.
        SKCLEAR("SKLed" & Node_ID, RepTranCon)
        ' The build runs on TranCon, where DPurchase, OpeningBal, Collection and acheadmaster are
        ' named without a database. The new table is named through RepTranDB and the customer,
        ' metal and product lookups through MAINDB.
        SKCREATE(prostr, TranCon)
        ' For the four listed company codes, SKLed is adjusted once it has been created. Without
        ' category-wise output, every row of a customer whose name is exactly 'OPENING' is
        ' deleted. With category-wise output, every GrsWeight is negated instead.
        If UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then
            If ChkCategoryWise.Checked = False Then
                SKCREATE("Delete from  " & RepTranDB & ".Dbo.SKLed" & Node_ID & " where CusCode in(select CusCode from " & MAINDB & ".Dbo.Customer where isnull(Cusname,'') in ('OPENING'))", TranCon)
            Else
                ' Negating GrsWeight pairs with the category-wise query, which takes receipt gross
                ' from negative GrsWeight and issue gross from positive. Example: a receipt stored
                ' as +5.000 becomes -5.000 and is reported as R_GrsWt 5.000. The closing column
                ' there, -sum(GrsWeight), then equals the net gross as originally stored.
                SKCREATE("Update  " & RepTranDB & ".Dbo.SKLed" & Node_ID & " set Grsweight=isnull(Grsweight,0)*-1 ", TranCon)
            End If
        End If
        ' Unless metal-wise is ticked, each row's Metal is replaced by the Metals value of the
        ' customer's AcHeadMaster row, or blank when that value is null. Every later grouping by
        ' metal then follows the account's metal rather than each transaction's own metal.
        If ChkMetalWise.Checked = False Then
            SKCREATE("Update  " & RepTranDB & ".Dbo.SKLed" & Node_ID & " set Metal=isnull(B.Metals,'') from " & RepTranDB & ".Dbo.SKLed" & Node_ID & " A,AcHeadMaster B where B.CusCode=A.CusCode ", TranCon)
        End If
        Msf.Visible = True
        ' A separate SqlConnection is opened because SqlDataAdapter needs a connection object.
        ' Each Exit Sub after this point closes it first, and it is closed again straight after
        ' the fill.
        cn = New SqlConnection
        cn.ConnectionString = TranStr
        cn.Open()
        ' Four-code layout: 18 columns including RQty. Opening and closing sums are multiplied by
        ' -1, so they show with the opposite sign to the stored sums, while receipt and issue
        ' columns are always non-negative.
        If UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then
            ' The gross-weight summary is used only with transaction filtering on. The AP and RE
            ' transaction types are kept out of the main rows here and get their own 'APPROVAL'
            ' and 'REPAIR' sections further down.
            If ChkTransaction.Checked = True AndAlso ChkGrsWt.Checked = True Then
                ' Sno 2 gives one row per customer and metal, excluding AP and RE types. Receipt
                ' columns sum positive period values and issue columns sum negative ones turned
                ' positive. Opening uses Sno 0 rows and closing uses all rows, both negated.
                ' Example: opening rows totalling -50, a receipt of +20 and an issue of -30 give
                ' OP 50, R 20, I 30 and Clo 60.
                prostr = "Select 2 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Null Category,Null EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE') group by d.CusName,d.CusCode,Metal "
                ' Unless ChkNil is ticked, a customer row is kept only when it has period pieces
                ' or gross weight on the receipt or issue side. An opening or closing balance with
                ' no period movement does not keep the row in this layout.
                If ChkNil.Checked = False Then prostr = prostr & " having (cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int)<>0 or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3))<>0 or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3))<>0)"
                prostr = prostr & " union all "
                ' Sno 1 gives one heading per metal showing the metal name, or 'OTHERS' when the
                ' code is missing from the Metal table. Category is Null on the main rows of this
                ' layout, and since SQL Server sorts nulls first in ascending order they form one
                ' block ahead of the AP, RE and total blocks.
                prostr = prostr & " Select 1 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Null Category,Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal"
                prostr = prostr & " union all "
                ' Sno 5 is each metal's BALANCE row. It uses the same sums as the customer rows,
                ' taken over all non-AP/RE rows of that metal and without the nil filter, so it
                ' can include customers whose rows were hidden.
                prostr = prostr & " Select 5 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Null Category,Null EntryDate,'BALANCE' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  "
                prostr = prostr & " union all "
                ' Sno 6 gives period-only totals per metal, with opening and closing left null.
                ' Its long 'ZZZZ…' category makes these rows sort after the Null, 'X…' and
                ' ordinary category blocks, so the totals come at the end.
                prostr = prostr & " Select 6 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'ZZZZZZZZZZZZZZZ' Category,Null EntryDate,'Total' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal"
                prostr = prostr & " union all "
                ' This Sno 0 spacer is a single row because of Top 1. It appears only if SKLed has
                ' at least one non-AP/RE row, and with MetalOrder 0, blank metal and Null category
                ' it sorts to the very top of the grid.
                prostr = prostr & " Select top 1 0 Sno,0,'',Null Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') not in('AP','RE') "
                prostr = prostr & " union all "
                ' Sno 10 gives one empty row per metal. It sorts after that metal's balance row
                ' (Sno 5) and so separates one metal block from the next.
                prostr = prostr & " Select 10 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Null Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal "
                ' Unless closing-only is ticked, AP and RE sections follow. Prefixing 'XAA' or
                ' 'XAB' to Category moves those rows into their own category blocks, AP before RE,
                ' each split by the original category.
                If ChkClosing.Checked = False Then
                    prostr = prostr & " union all "
                    ' Sno 22 gives the AP customer rows per metal and category. They use the same
                    ' receipt, issue, opening and closing sums as Sno 2 but have no nil filter.
                    prostr = prostr & " Select 22 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,Null EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by d.CusName,d.CusCode,Metal,Category"
                    prostr = prostr & " union all "
                    ' Sno 21 is the metal heading inside each AP category block. It uses the metal
                    ' name, or 'OTHERS', like Sno 1 does for the main block.
                    prostr = prostr & " Select 21 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal,category"
                    prostr = prostr & " union all "
                    ' Sno 23 gives the AP totals per metal and category, with every column filled,
                    ' including the negated opening and closing.
                    prostr = prostr & " Select 23 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal  ,Category"
                    prostr = prostr & " union all "
                    ' Sno 20 is the 'APPROVAL' heading per AP category. MetalOrder 0 and a blank
                    ' metal put it ahead of the block's metal rows for any metal whose MetalOrder
                    ' is above 0.
                    prostr = prostr & " Select 20 Sno,0,'','XAA' + Category,Null EntryDate,'APPROVAL' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') in('AP')  group by Category"
                    prostr = prostr & " union all "
                    ' Sno 30 adds an empty trailing row per AP metal and category, after the Sno
                    ' 23 total, to separate the blocks.
                    prostr = prostr & " Select 30 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal  ,Category "
                    prostr = prostr & " union all "
                    ' Sno 32, 31, 33, 40 and 50 repeat the AP set for RE rows under the 'XAB'
                    ' prefix, with 'REPAIR' as the heading text instead of 'APPROVAL'.
                    prostr = prostr & " Select 32 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,Null EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by d.CusName,d.CusCode,Metal,Category"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 31 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal,category"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 33 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal  ,Category"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 40 Sno,0,'','XAB' + Category,Null EntryDate,'REPAIR' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') in('RE')  group by Category"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 50 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal  ,Category "
                    prostr = prostr & " union all "
                    ' Each Sno 11 marker row appears at most once because of Top 1, and only when
                    ' SKLed holds rows of the matching kind. Their categories 'X1', 'XAP' and
                    ' 'XAQ' place them among the X-prefixed blocks, and their CusCode of 0 keeps
                    ' them out of SmithSRR.
                    prostr = prostr & " Select top 1 11 Sno,0,'X1' Metal,'X1' Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  where isnull(Trantype,'') not in('AP','RE') "
                    prostr = prostr & " union all "
                    prostr = prostr & " Select top 1 11 Sno,0,'X2' Metal,'XAP'  Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  where isnull(Trantype,'') in('AP')"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select top 1 11 Sno,0,'X3' Metal,'XAQ'  Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  where isnull(Trantype,'') in('RE') "
                End If
            Else
                ' Non-gross four-code layout: Sno 2 customer rows per metal and category, now with
                ' the customer's LastEntryDate formatted as dd/mm/yyyy by style 103. The formatted
                ' date is also in GROUP BY, so both expressions must stay identical or SQL Server
                ' will reject the query.
                prostr = "Select 2 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,convert(varchar,LastEntryDate,103) EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE') group by convert(varchar,LastEntryDate,103),d.CusName,d.CusCode,Metal,Category"
                ' With ChkClosing ticked and ChkNil clear, only customers whose negated closing
                ' pure weight or amount is non-zero after the decimal cast are kept. Example: a
                ' closing of 0.0004 g casts to 0.000 and is dropped.
                If ChkClosing.Checked = True Then
                    If ChkNil.Checked = False Then
                        prostr = prostr & " having ("
                        prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        prostr = prostr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                Else
                    ' Without closing-only, a customer row survives if any reported column is
                    ' non-zero, whether opening, period or closing. Ticking ChkNil drops the
                    ' HAVING and lists every customer, including those with all zeros.
                    If ChkNil.Checked = False Then
                        prostr = prostr & " having ("
                        prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 or"
                        prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) <>0 or"
                        prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) <>0 or"
                        prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                        prostr = prostr & " cast(isnull(sum(case  when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                        prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) <>0 or"
                        prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                        prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                        prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) <>0 or"
                        prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        prostr = prostr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                End If
                prostr = prostr & " union all "
                ' Sno 1 gives the metal heading per metal and category. It is not filtered by the
                ' nil or closing settings, so a heading can appear even when all of its customers
                ' were filtered out.
                prostr = prostr & " Select 1 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal,category"
                prostr = prostr & " union all "
                ' Sno 5 is the BALANCE row per metal and category. It carries the same negated
                ' opening and closing as the customer rows and covers all customers of the group,
                ' filtered or not.
                prostr = prostr & " Select 5 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,Null EntryDate,'BALANCE' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  ,Category"
                prostr = prostr & " union all "
                ' Sno 6 gives period totals per metal across every category. The 'ZZZZ…' category
                ' sends these rows after all category blocks.
                prostr = prostr & " Select 6 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'ZZZZZZZZZZZZZZZ' Category,Null EntryDate,'Total' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal"
                ' The view name is passed to SKCLEAR first so the CREATE VIEW below can succeed on
                ' a repeated run. The view has to exist before this query runs, because the TOTAL
                ' DEBIT/CREDIT rows and the closing summary read from it.
                SKCLEAR("skleds" & Trim(Node_ID) & "", RepTranCon)
                viewstr = ""
                ' SKLeds{Node_ID} holds one row per customer, metal and category. Its negated
                ' opening and closing and its split receipt and issue sums match the Sno 2 rows,
                ' but it has no nil filter and no entry date.
                viewstr = "create view  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & " as"
                viewstr = viewstr & " Select 4 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,"
                viewstr = viewstr & " '' CusName,0 CusCode,"
                viewstr = viewstr & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
                viewstr = viewstr & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
                viewstr = viewstr & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,"
                viewstr = viewstr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                viewstr = viewstr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                viewstr = viewstr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                viewstr = viewstr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                viewstr = viewstr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
                viewstr = viewstr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
                viewstr = viewstr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,"
                viewstr = viewstr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D "
                viewstr = viewstr & " inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE') "
                viewstr = viewstr & " group by Metal  ,Category,d.CusCode "
                ' If the view cannot be created, the run stops here. The connection opened above
                ' is closed, SKLed keeps the rows just built, and neither SmithSRR nor the grid is
                ' refreshed.
                If SKCREATE(viewstr, TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
                    cn.Close()
                    Exit Sub
                End If
                prostr = prostr & " union all "
                ' Sno 4 TOTAL DEBIT sums, per metal and category, only the per-customer figures
                ' that are zero or above; Sno 3 below sums only the negative ones. Example:
                ' customer closings of 10, -4 and 6 give a debit of 16 and a credit of -4. Receipt
                ' gross is split by the sign of RQty, not by the sign of R_GrsWt.
                prostr = prostr & " Select 4 Sno,MetalOrder,Metal,Category,Null EntryDate,'TOTAL DEBIT' CusName,0 CusCode,  sum(case when isnull(Op_PureWt,0)>=0 then Op_PureWt else 0 end) Op_PureWt,  sum(case when isnull(Op_Amt,0)>=0 then Op_Amt else 0 end) Op_Amt,  sum(case when isnull(RQty,0)>=0 then RQty else 0 end) RQty,  sum(case when isnull(RQty,0)>=0 then R_GrsWt else 0 end) R_GrsWt,  sum(case when isnull(R_PureWt,0)>=0 then R_PureWt else 0 end) R_PureWt,  sum(case when isnull(R_Amt,0)>=0 then R_Amt else 0 end) R_Amt,  sum(case when isnull(I_GrsWt,0)>=0 then I_GrsWt else 0 end) I_GrsWt,  sum(case when isnull(I_PureWt,0)>=0 then I_PureWt else 0 end) I_PureWt,  sum(case when isnull(I_Amt,0)>=0 then I_Amt else 0 end) I_Amt,  sum(case when isnull(Clo_PureWt,0)>=0 then Clo_PureWt else 0 end) Clo_PureWt,  sum(case when isnull(Clo_Amt,0)>=0 then Clo_Amt else 0 end) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & " group by metalorder,metal,Category"
                prostr = prostr & " union all "
                ' TOTAL CREDIT mirrors the debit row with strictly negative figures. Debit plus
                ' credit therefore matches the BALANCE row for each column, up to the rounding of
                ' the per-customer decimal casts.
                prostr = prostr & " Select 3 Sno,MetalOrder,Metal,Category,Null EntryDate,'TOTAL CREDIT' CusName,0 CusCode,  sum(case when isnull(Op_PureWt,0)<0 then Op_PureWt else 0 end) Op_PureWt,  sum(case when isnull(Op_Amt,0)<0 then Op_Amt else 0 end) Op_Amt,  sum(case when isnull(RQty,0)<0 then RQty else 0 end) RQty,  sum(case when isnull(RQty,0)<0 then R_GrsWt else 0 end) R_GrsWt,  sum(case when isnull(R_PureWt,0)<0 then R_PureWt else 0 end) R_PureWt,  sum(case when isnull(R_Amt,0)<0 then R_Amt else 0 end) R_Amt,  sum(case when isnull(I_GrsWt,0)<0 then I_GrsWt else 0 end) I_GrsWt,  sum(case when isnull(I_PureWt,0)<0 then I_PureWt else 0 end) I_PureWt,  sum(case when isnull(I_Amt,0)<0 then I_Amt else 0 end) I_Amt,  sum(case when isnull(Clo_PureWt,0)<0 then Clo_PureWt else 0 end) Clo_PureWt,  sum(case when isnull(Clo_Amt,0)<0 then Clo_Amt else 0 end) Clo_Amt from  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & "  group by metalorder,metal,Category"
                prostr = prostr & " union all "
                ' Sno 0 is a heading per category showing the category name. MetalOrder 0 and a
                ' blank metal place it first in its category block.
                prostr = prostr & " Select 0 Sno,0,'',Category,Null EntryDate,Category CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Category"
                prostr = prostr & " union all "
                ' Sno 10 adds an empty row after each metal within a category. It follows the Sno
                ' 5 balance in the sort.
                prostr = prostr & " Select 10 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal  ,Category "
                ' The AP and RE sections match the gross-weight layout, except that their customer
                ' rows also carry LastEntryDate, which is grouped in the same way as for Sno 2.
                If ChkClosing.Checked = False Then
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 22 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,convert(varchar,LastEntryDate,103) EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by convert(varchar,LastEntryDate,103),d.CusName,d.CusCode,Metal,Category"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 21 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal,category"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 23 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal  ,Category"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 20 Sno,0,'','XAA' + Category,Null EntryDate,'APPROVAL' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') in('AP')  group by Category"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 30 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal  ,Category "
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 32 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,convert(varchar,LastEntryDate,103) EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by convert(varchar,LastEntryDate,103),d.CusName,d.CusCode,Metal,Category"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 31 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal,category"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 33 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal  ,Category"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 40 Sno,0,'','XAB' + Category,Null EntryDate,'REPAIR' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') in('RE')  group by Category"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select 50 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal  ,Category "
                    prostr = prostr & " union all "
                    prostr = prostr & " Select top 1 11 Sno,0,'X1' Metal,'X1' Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  where isnull(Trantype,'') not in('AP','RE') "
                    prostr = prostr & " union all "
                    prostr = prostr & " Select top 1 11 Sno,0,'X2' Metal,'XAP'  Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  where isnull(Trantype,'') in('AP')"
                    prostr = prostr & " union all "
                    prostr = prostr & " Select top 1 11 Sno,0,'X3' Metal,'XAQ'  Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null RQty,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  where isnull(Trantype,'') in('RE') "
                End If
            End If
        Else
            ' Layout for the other company codes: 17 columns, no RQty, and opening and closing
            ' kept with the stored sign instead of negated. Example: opening rows totalling -50
            ' show OP_PureWt -50 here, where the four-code layouts show 50.
            prostr = "Select 2 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,convert(varchar,LastEntryDate,103) EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by convert(varchar,LastEntryDate,103),d.CusName,d.CusCode,Metal,Category"
            ' Every part of this union appends the same HAVING choice. Its conditions still
            ' multiply by -1, which does not change a '<>0' test, so they filter on the same
            ' values the unnegated columns show.
            If ChkClosing.Checked = True Then
                If ChkNil.Checked = False Then
                    ' ChkClosingPureWT narrows the closing filter to pure weight alone. A customer
                    ' with only an amount balance and zero pure weight is then dropped.
                    If ChkClosingPureWT.Checked = True Then
                        prostr = prostr & " having ("
                        prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0) "
                    Else
                        prostr = prostr & " having ("
                        prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        prostr = prostr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                End If
            Else
                If ChkNil.Checked = False Then
                    prostr = prostr & " having ("
                    prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) <>0 or"
                    ' The Pcs condition can keep a customer who has period pieces even though this
                    ' layout selects no pieces column.
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case  when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                    prostr = prostr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                End If
            End If


            prostr = prostr & " union all "
            ' Sno 1 gives the metal heading per metal and category. The HAVING appended next tests
            ' the sums of the whole metal and category group, so a heading is dropped when that
            ' group's totals fail the chosen test.
            prostr = prostr & " Select 1 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal,category"
            If ChkClosing.Checked = True Then
                If ChkNil.Checked = False Then
                    If ChkClosingPureWT.Checked = True Then
                        prostr = prostr & " having ("
                        prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0) "
                    Else
                        prostr = prostr & " having ("
                        prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        prostr = prostr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                End If
            Else
                If ChkNil.Checked = False Then
                    prostr = prostr & " having ("
                    prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case  when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                    prostr = prostr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                End If
            End If
            prostr = prostr & " union all "
            ' Sno 3 is the 'Total' per metal and category, unnegated. It has the same group-level
            ' HAVING as the heading, so the two appear or disappear together.
            prostr = prostr & " Select 3 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal  ,Category"
            If ChkClosing.Checked = True Then
                If ChkNil.Checked = False Then
                    If ChkClosingPureWT.Checked = True Then
                        prostr = prostr & " having ("
                        prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0) "
                    Else
                        prostr = prostr & " having ("
                        prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        prostr = prostr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                End If
            Else
                If ChkNil.Checked = False Then
                    prostr = prostr & " having ("
                    prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case  when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                    prostr = prostr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                End If
            End If

            prostr = prostr & " union all "
            ' Sno 0 is the category heading. Its HAVING is evaluated over all rows of the
            ' category, across metals.
            prostr = prostr & " Select 0 Sno,0,'',Category,Null EntryDate,Category CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Category"
            If ChkClosing.Checked = True Then
                If ChkNil.Checked = False Then
                    If ChkClosingPureWT.Checked = True Then
                        prostr = prostr & " having ("
                        prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0) "
                    Else
                        prostr = prostr & " having ("
                        prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        prostr = prostr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                End If
            Else
                If ChkNil.Checked = False Then
                    prostr = prostr & " having ("
                    prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case  when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                    prostr = prostr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                End If
            End If

            prostr = prostr & " union all "
            ' Sno 10 is the spacer per metal and category. It is dropped together with its group
            ' under the same HAVING.
            prostr = prostr & " Select 10 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')  group by Metal  ,Category "
            If ChkClosing.Checked = True Then
                If ChkNil.Checked = False Then
                    If ChkClosingPureWT.Checked = True Then
                        prostr = prostr & " having ("
                        prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0) "
                    Else
                        prostr = prostr & " having ("
                        prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                        prostr = prostr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                    End If
                End If
            Else
                If ChkNil.Checked = False Then
                    prostr = prostr & " having ("
                    prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case  when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) <>0 or"
                    prostr = prostr & " cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3))<>0 or "
                    prostr = prostr & " cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) <>0 ) "
                End If
            End If
            ' Without closing-only, AP and RE sections are added as in the four-code layouts, but
            ' unnegated and without entry dates. The 'XAC' category block follows them.
            If ChkClosing.Checked = False Then
                prostr = prostr & " union all "
                prostr = prostr & " Select 22 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,Null EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by d.CusName,d.CusCode,Metal,Category"
                prostr = prostr & " union all "
                prostr = prostr & " Select 21 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal,category"
                prostr = prostr & " union all "
                prostr = prostr & " Select 23 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal  ,Category"
                prostr = prostr & " union all "
                prostr = prostr & " Select 20 Sno,0,'','XAA' + Category,Null EntryDate,'APPROVAL' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') in('AP')  group by Category"
                prostr = prostr & " union all "
                prostr = prostr & " Select 30 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAA' + Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('AP')  group by Metal  ,Category "
                prostr = prostr & " union all "
                prostr = prostr & " Select 32 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,Null EntryDate,D.CusName,D.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by d.CusName,d.CusCode,Metal,Category"
                prostr = prostr & " union all "
                prostr = prostr & " Select 31 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal,category"
                prostr = prostr & " union all "
                prostr = prostr & " Select 33 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal  ,Category"
                prostr = prostr & " union all "
                prostr = prostr & " Select 40 Sno,0,'','XAB' + Category,Null EntryDate,'REPAIR' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'') in('RE')  group by Category"
                prostr = prostr & " union all "
                prostr = prostr & " Select 50 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAB' + Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') in('RE')  group by Metal  ,Category "
                prostr = prostr & " union all "
                prostr = prostr & " Select top 1 11 Sno,0,'X1' Metal,'X1' Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  where isnull(Trantype,'') not in('AP','RE') "
                prostr = prostr & " union all "
                prostr = prostr & " Select top 1 11 Sno,0,'X2' Metal,'XAP'  Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  where isnull(Trantype,'') in('AP')"
                prostr = prostr & " union all "
                prostr = prostr & " Select top 1 11 Sno,0,'X3' Metal,'XAQ'  Category,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D  where isnull(Trantype,'') in('RE') "
                prostr = prostr & " union all "
                ' Sno 42 gives one row per transaction category code and metal, named by
                ' CategoryName from the Category table. Rows with a blank category code, or a code
                ' missing from that table, are left out. Every row here has the literal category
                ' 'XAC', so together they sort as one block.
                prostr = prostr & " Select 42 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,Null EntryDate,CategoryName CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.Category c on c.categorycode=d.categorycode where isnull(Trantype,'') not in('AP','RE') and isnull(d.categorycode,'')<>'' group by d.categorycode,categoryname,Metal"
                prostr = prostr & " union all "
                ' Sno 41, 43, 60 and 70 supply the XAC block's metal headings, metal totals, a
                ' single 'CATEGORY WISE' title and spacers. These rows join customer rather than
                ' Category and keep only rows with a non-blank category code.
                prostr = prostr & " Select 41 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,Null EntryDate,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'')  not in('AP','RE')  and isnull(d.categorycode,'')<>''  group by Metal"
                prostr = prostr & " union all "
                prostr = prostr & " Select 43 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,Null EntryDate,'Total' CusName,0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) OP_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0) as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0) as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'')  not in('AP','RE')  and isnull(d.categorycode,'')<>''  group by Metal"
                prostr = prostr & " union all "
                prostr = prostr & " Select top 1 60 Sno,0,'','XAC' ,Null EntryDate,'CATEGORY WISE' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'')  not in('AP','RE')  and isnull(d.categorycode,'')<>'' "
                prostr = prostr & " union all "
                prostr = prostr & " Select 70 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,Null EntryDate,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'')  not in('AP','RE')  and isnull(d.categorycode,'')<>''  group by Metal"
            End If
        End If
        ' Category-wise mode discards the whole query built so far and replaces it with a
        ' 16-column layout that has no EntryDate. This happens for every company code.
        If ChkCategoryWise.Checked = True Then
            prostr = ""
            ' Sno 1 is a single title row, Top 1 over SKLed. Its empty-string category sorts
            ' before every named category.
            prostr = prostr & " Select top 1 1 Sno,0 MetalOrder,'' Metal,'' Category,'CATEGORY WISE DETAILS' CusName,"
            prostr = prostr & " 0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt"
            prostr = prostr & " from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & " D "
            prostr = prostr & " union all"
            ' Sno 4 is a heading per category name and metal. 'sno=1' in the WHERE leaves only
            ' period rows, so every 'case when sno=0' sum in this block is 0 and opening figures
            ' always come out zero. The category codes GST3P and blank are excluded.
            prostr = prostr & " Select 4 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,categoryname Category,categoryname CusName,"
            prostr = prostr & " 0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt"
            prostr = prostr & " from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.Category c on c.categorycode=d.categorycode where isnull(Trantype,'') not in('AP','RE')"
            prostr = prostr & " and isnull(d.categorycode,'') not in('GST3P','') and sno=1 group by d.categorycode,categoryname,Metal"
            ' The HAVING drops a category and metal whose period gross and pure figures and net
            ' gross are all zero. Receipt gross here comes from negative GrsWeight and issue gross
            ' from positive, which lines up with the negation applied to SKLed for the four listed
            ' codes.
            prostr = prostr & " having (cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 "
            prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
            prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 "
            prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 "
            prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
            prostr = prostr & " or cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) <>0)"
            prostr = prostr & " union all "
            ' Sno 43 is the TOTAL per category and metal. Its closing pure-weight column is the
            ' negated gross-weight sum, not a pure-weight sum, and its closing amount is the
            ' negated amount sum.
            prostr = prostr & " Select 43 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,categoryname Category,'TOTAL' CusName,"
            prostr = prostr & " 0 CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
            prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
            prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) R_GrsWt,"
            prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
            prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
            prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) I_GrsWt,"
            prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
            prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
            prostr = prostr & " cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt"
            prostr = prostr & " from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.Category c on c.categorycode=d.categorycode where isnull(Trantype,'') not in('AP','RE')"
            prostr = prostr & " and isnull(d.categorycode,'') not in('GST3P','')  and sno=1 group by d.categorycode,categoryname,Metal "
            prostr = prostr & " having (cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 "
            prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
            prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 "
            prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 "
            prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
            prostr = prostr & " or cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) <>0)"
            prostr = prostr & " union all"
            ' Sno 42 gives one row per customer within each category and metal. The name comes
            ' from a Top 1 customer lookup, and the sums and zero-suppression match the total row.
            prostr = prostr & " Select 42 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,CategoryName Category,(select top 1 cusname from " & MAINDB & "..Customer where Cuscode=d.cuscode) CusName,"
            prostr = prostr & " d.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
            prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
            prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) R_GrsWt,"
            prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
            prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
            prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) I_GrsWt,"
            prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
            prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
            prostr = prostr & " cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt"
            prostr = prostr & " from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.Category c on c.categorycode=d.categorycode where isnull(Trantype,'') not in('AP','RE')  and sno=1 "
            prostr = prostr & " and isnull(d.categorycode,'') not in('GST3P','')"
            ' For the first and last of the four codes, one customer code is left out of the
            ' per-customer grouping. It is listed again in the next SELECT, grouped by RefNo as
            ' well, so that customer shows one row per reference instead of one combined row.
            If UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Then
                prostr = prostr & " and isnull(d.CusCode,0) not in(69.00002)"
                prostr = prostr & " group by d.categorycode,categoryname,Metal ,d.cuscode "
                prostr = prostr & " having (cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) <>0)"
                prostr = prostr & " union all"
                prostr = prostr & " Select 42 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,CategoryName Category,(select top 1 cusname from " & MAINDB & "..Customer where Cuscode=d.cuscode) CusName,"
                prostr = prostr & " d.CusCode,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) OP_PureWt,"
                prostr = prostr & " cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) OP_Amt,"
                prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) R_GrsWt,"
                prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,"
                prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,"
                prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) I_GrsWt,"
                prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,"
                prostr = prostr & " cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,"
                prostr = prostr & " cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt"
                prostr = prostr & " from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.Category c on c.categorycode=d.categorycode where isnull(Trantype,'') not in('AP','RE')  and sno=1 "
                prostr = prostr & " and isnull(d.categorycode,'') not in('GST3P','')"
                ' Only that customer's negative GrsWeight rows are kept. Its rows therefore carry
                ' receipt gross (R_GrsWt) and never issue gross.
                prostr = prostr & " and isnull(d.CusCode,0) in(69.00002) and isnull(Grsweight,0)<0 "
                prostr = prostr & " group by d.categorycode,categoryname,Metal ,d.cuscode,d.refno "
                prostr = prostr & " having (cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) <>0)"
            Else
                ' Other codes group every customer the same way, with the same zero-suppression
                ' and no per-reference split.
                prostr = prostr & " group by d.categorycode,categoryname,Metal ,d.cuscode "
                prostr = prostr & " having (cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) <>0 "
                prostr = prostr & " or cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) <>0)"
            End If
            prostr = prostr & " union all "
            ' Sno 42 gives the closing gross per category in an 'XAC' block. Only the closing
            ' columns are filled, and categories CASHP, GST3P, SMSMS, SMSLO and blank are
            ' excluded.
            prostr = prostr & " Select 42 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,CategoryName CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.Category c on c.categorycode=d.categorycode where isnull(Trantype,'') not in('AP','RE') and isnull(d.categorycode,'') not in('CASHP','','GST3P') and isnull(D.Categorycode,'')  not in('SMSMS','SMSLO')  and sno=1 group by d.categorycode,categoryname,Metal"
            prostr = prostr & " union all "
            ' Sno 41, 43, 60 and 70 give that block its metal headings, metal totals, one title
            ' row and spacers, with the same exclusions and the same sno=1 restriction.
            prostr = prostr & " Select 41 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,isnull((select Top 1 MetalName from " & MAINDB & ".Dbo.metal where metalcode=D.Metal),'OTHERS') CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'')  not in('AP','RE') and isnull(d.categorycode,'') not in('CASHP','','GST3P')  and isnull(D.Categorycode,'')  not in('SMSMS','SMSLO')  and sno=1 group by Metal"
            prostr = prostr & " union all "
            prostr = prostr & " Select 43 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,'Total' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,cast(isnull(sum(isnull(GrsWeight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'')  not in('AP','RE')  and isnull(d.categorycode,'') not in('CASHP','','GST3P')  and isnull(D.Categorycode,'')  not in('SMSMS','SMSLO') and sno=1  group by Metal"
            prostr = prostr & " union all "
            prostr = prostr & " Select top 1 60 Sno,0,'','XAC' ,'CATEGORY WISE' CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=D.cuscode where isnull(Trantype,'')  not in('AP','RE')  and isnull(d.categorycode,'') not in('CASHP','','GST3P')  and isnull(D.Categorycode,'')  not in('SMSMS','SMSLO')  and sno=1  "
            prostr = prostr & " union all "
            prostr = prostr & " Select 70 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XAC' ,Null CusName,0 CusCode,Null OP_PureWt,Null OP_Amt,Null R_GrsWt,Null R_PureWt,Null R_Amt,Null I_GrsWt,Null I_PureWt,Null I_Amt,Null Clo_PureWt,Null Clo_Amt   from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'')  not in('AP','RE') and isnull(d.categorycode,'') not in('CASHP','','GST3P')   and isnull(D.Categorycode,'')  not in('SMSMS','SMSLO')  and sno=1  group by Metal"
        End If
        ' Extra closing summary for SRRAL and SRRAM, appended to the four-company query built
        ' above. It has 18 columns, matching the four-company layout, so it is not added in
        ' category-wise mode.
        If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
            ' The summary is used only in closing-only mode. It reports every figure through the
            ' closing columns, which remain visible when these two codes hide the other columns at
            ' the grid stage.
            If ChkClosing.Checked = True And ChkCategoryWise.Checked = False Then
                prostr = prostr & " union all  "
                ' Two identical Sno 298 rows give a double blank gap per metal and category. The
                ' 29-'X' prefix sorts these blocks after the XAA, XAB, XAP, XAQ and X1 categories
                ' and before the 'ZZZZ…' totals.
                prostr = prostr & " Select 298 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category category,Null EntryDate,'' CusName,0 CusCode,0 OP_PureWt,0 OP_Amt,0 RQty,0 R_GrsWt,0 R_PureWt,0 R_Amt,0 I_GrsWt,0 I_PureWt,0 I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  ,Category "
                prostr = prostr & " union all  "
                prostr = prostr & " Select 298 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category category,Null EntryDate,'' CusName,0 CusCode,0 OP_PureWt,0 OP_Amt,0 RQty,0 R_GrsWt,0 R_PureWt,0 R_Amt,0 I_GrsWt,0 I_PureWt,0 I_Amt,Null Clo_PureWt,Null Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  ,Category "
                prostr = prostr & " union all  "
                ' Sno 299 is a heading row per block naming the category. 299 is in the
                ' header-style list of the colour loop, so it is shown green, bold and tall.
                prostr = prostr & " Select 299 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category category,Null EntryDate,Category CusName,0 CusCode,0 OP_PureWt,0 OP_Amt,0 RQty,0 R_GrsWt,0 R_PureWt,0 R_Amt,0 I_GrsWt,0 I_PureWt,0 I_Amt,Null Clo_PureWt,Null Clo_Amt from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  ,Category "
                prostr = prostr & " union all  "
                ' Sno 500 OPENING BALANCE puts the negated opening, taken from the Sno 0 rows,
                ' into the closing columns and sets the opening columns to zero.
                prostr = prostr & " Select 500 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category,Null EntryDate,'OPENING BALANCE' CusName,0 CusCode,cast(0 as Decimal(20,3)) OP_PureWt,cast(0 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(case when sno=0 then isnull(Weight,0) else 0 end),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(case when sno=0 then isnull(Amount,0) else 0 end),0)*-1 as Decimal(20,2)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  ,Category "
                prostr = prostr & " union all "
                ' Sno 502 ISSUE takes total issue pure weight and amount from the per-customer
                ' view into the closing columns. The Sno 501 RECEIPT row below does the same with
                ' the receipt totals.
                prostr = prostr & " Select 502 Sno,MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category,Null EntryDate,'ISSUE' CusName,0 CusCode,  0 Op_PureWt,  0 Op_Amt,  sum(case when isnull(RQty,0)>=0 then RQty else 0 end) RQty,  sum(case when isnull(RQty,0)>=0 then R_GrsWt else 0 end) R_GrsWt,  sum(case when isnull(R_PureWt,0)>=0 then R_PureWt else 0 end) R_PureWt,  sum(case when isnull(R_Amt,0)>=0 then R_Amt else 0 end) R_Amt,  sum(case when isnull(I_GrsWt,0)>=0 then I_GrsWt else 0 end) I_GrsWt,  sum(case when isnull(I_PureWt,0)>=0 then I_PureWt else 0 end) I_PureWt,  sum(case when isnull(I_Amt,0)>=0 then I_Amt else 0 end) I_Amt, sum(isnull(I_PureWt,0)) Clo_PureWt , sum(isnull(I_Amt,0)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & " group by metalorder,metal,Category "
                prostr = prostr & " union all  "
                prostr = prostr & " Select 501 Sno,MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category,Null EntryDate,'RECEIPT' CusName,0 CusCode,  0 Op_PureWt,  0 Op_Amt,  sum(case when isnull(RQty,0)<0 then RQty else 0 end) RQty,  sum(case when isnull(RQty,0)<0 then R_GrsWt else 0 end) R_GrsWt,  sum(case when isnull(R_PureWt,0)<0 then R_PureWt else 0 end) R_PureWt,  sum(case when isnull(R_Amt,0)<0 then R_Amt else 0 end) R_Amt,  sum(case when isnull(I_GrsWt,0)<0 then I_GrsWt else 0 end) I_GrsWt,  sum(case when isnull(I_PureWt,0)<0 then I_PureWt else 0 end) I_PureWt,  sum(case when isnull(I_Amt,0)<0 then I_Amt else 0 end) I_Amt, sum(isnull(R_PureWt,0)) Clo_PureWt, sum(isnull(R_Amt,0)) Clo_Amt from  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & "  group by metalorder,metal,Category "
                prostr = prostr & " union all  "
                ' Sno 503 CLOSING BALANCE is the negated sum of all rows. In Sno order the block
                ' reads 300, 400, 500, 501, 502, 503, and closing = opening - receipt + issue.
                ' Example: opening 50, receipt 20 and issue 30 give 60.
                prostr = prostr & " Select 503 Sno,isnull((select MetalOrder from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal),999) MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category,Null EntryDate,'CLOSING BALANCE' CusName,0 CusCode,cast(0 as Decimal(20,3)) OP_PureWt,cast(0 as Decimal(20,2)) OP_Amt,cast(isnull(sum(case when sno=1 and isnull(Pcs,0)>0 then isnull(Pcs,0) else 0 end),0) as int) RQty,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)>0 then isnull(GrsWeight,0) else 0 end),0) as Decimal(20,3)) R_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)>0 then isnull(Weight,0) else 0 end),0) as Decimal(20,3)) R_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)>0 then isnull(Amount,0) else 0 end),0) as Decimal(20,2)) R_Amt,cast(isnull(sum(case when sno=1 and isnull(Grsweight,0)<0 then isnull(GrsWeight,0)*-1 else 0 end),0) as Decimal(20,3)) I_GrsWt,cast(isnull(sum(case when sno=1 and isnull(weight,0)<0 then isnull(Weight,0)*-1 else 0 end),0) as Decimal(20,3)) I_PureWt,cast(isnull(sum(case when sno=1 and isnull(Amount,0)<0 then isnull(Amount,0)*-1 else 0 end),0) as Decimal(20,2)) I_Amt,cast(isnull(sum(isnull(Weight,0)),0)*-1 as Decimal(20,3)) Clo_PureWt,cast(isnull(sum(isnull(Amount,0)),0)*-1 as Decimal(20,2)) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLed" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.customer c on c.cuscode=d.cuscode where isnull(Trantype,'') not in('AP','RE')   group by Metal  ,Category "
                prostr = prostr & " union all "
                ' Sno 400 OPENING DEBIT and Sno 300 OPENING CREDIT split the per-customer opening
                ' into its non-negative and negative parts, again shown in the closing columns.
                prostr = prostr & " Select 400 Sno,MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category,Null EntryDate,'OPENING DEBIT' CusName,0 CusCode,  0 Op_PureWt,  0 Op_Amt,  sum(case when isnull(RQty,0)>=0 then RQty else 0 end) RQty,  sum(case when isnull(RQty,0)>=0 then R_GrsWt else 0 end) R_GrsWt,  sum(case when isnull(R_PureWt,0)>=0 then R_PureWt else 0 end) R_PureWt,  sum(case when isnull(R_Amt,0)>=0 then R_Amt else 0 end) R_Amt,  sum(case when isnull(I_GrsWt,0)>=0 then I_GrsWt else 0 end) I_GrsWt,  sum(case when isnull(I_PureWt,0)>=0 then I_PureWt else 0 end) I_PureWt,  sum(case when isnull(I_Amt,0)>=0 then I_Amt else 0 end) I_Amt, sum(case when isnull(Op_PureWt,0)>=0 then Op_PureWt else 0 end) Clo_PureWt , sum(case when isnull(Op_Amt,0)>=0 then Op_Amt else 0 end) Clo_Amt  from  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & " group by metalorder,metal,Category "
                prostr = prostr & " union all  "
                prostr = prostr & " Select 300 Sno,MetalOrder,Metal,'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX' + Category,Null EntryDate,'OPENING CREDIT' CusName,0 CusCode,  0 Op_PureWt,  0 Op_Amt,  sum(case when isnull(RQty,0)<0 then RQty else 0 end) RQty,  sum(case when isnull(RQty,0)<0 then R_GrsWt else 0 end) R_GrsWt,  sum(case when isnull(R_PureWt,0)<0 then R_PureWt else 0 end) R_PureWt,  sum(case when isnull(R_Amt,0)<0 then R_Amt else 0 end) R_Amt,  sum(case when isnull(I_GrsWt,0)<0 then I_GrsWt else 0 end) I_GrsWt,  sum(case when isnull(I_PureWt,0)<0 then I_PureWt else 0 end) I_PureWt,  sum(case when isnull(I_Amt,0)<0 then I_Amt else 0 end) I_Amt, sum(case when isnull(Op_PureWt,0)<0 then Op_PureWt else 0 end) Clo_PureWt, sum(case when isnull(Op_Amt,0)<0 then Op_Amt else 0 end) Clo_Amt from  " & RepTranDB & ".Dbo.SKLeds" & Trim(Node_ID) & "  group by metalorder,metal,Category "
            End If
        End If
        ' SmithSRR{Node_ID} is rebuilt from the same query on each run and keeps only rows with a
        ' non-zero CusCode, which are the customer lines. Headings, totals, spacers, markers and
        ' summary rows all carry CusCode 0.
        SKCLEAR("SmithSRR" & Trim(Node_ID), RepTranCon)
        ' The ORDER BY is appended only after this statement, because SQL Server does not accept
        ' ORDER BY inside a derived table without TOP.
        If SKCREATE("Select * into " & RepTranDB & ".Dbo.SmithSRR" & Trim(Node_ID) & " from (" & prostr & ") as b where ISNULL(cuscode,0)<>0 ", TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
            cn.Close()
            Exit Sub
        End If
        ' Final order is category, then MetalOrder, metal, Sno and name. Example for the non-gross
        ' four-code layout: within a category, the Sno 0 heading comes first, then for each metal
        ' its Sno 1 heading, Sno 2 customers, Sno 3 credit, Sno 4 debit, Sno 5 balance and Sno 10
        ' gap.
        prostr = prostr & " Order by category,MetalOrder,Metal,sno,CusName "
        da = New SqlDataAdapter(prostr, cn)
        ds = New DataSet
        ' The DataSet table name carries Node_ID, and the binding below reads back the same name.
        da.Fill(ds, "SKLedView" & Node_ID)
        cn.Close()
        With Msf
            ' Clearing DataSource first drops the previous binding so the grid rebuilds its
            ' columns from the new table. The column count differs between layouts.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKLedView" & Node_ID)
            ' Column positions follow the query's select order with Sno at 0, which the colour
            ' loop also relies on. The 18-, 17- and 16-column layouts put the same figures at
            ' different positions, so each branch sets its own indexes.
            If ChkClosing.Checked = False Then
                .Cols(0).Visible = False
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Width = 80 : .Cols(5).Width = 200
                .Cols(6).Visible = False
                ' The category-wise layout has no EntryDate column, so each position here is one
                ' lower than the same field in the 17-column layout.
                If ChkCategoryWise.Checked = True Then
                    .Cols(7).Visible = False : .Cols(8).Visible = False
                    .Cols(9).Width = 70
                    .Cols(10).Visible = False : .Cols(11).Visible = False
                    .Cols(12).Width = 70 : .Cols(13).Width = 70
                    .Cols(14).Visible = False : .Cols(15).Width = 80
                    .Cols(16).Visible = False
                Else
                    ' With the transaction filter on, positions 7 and 8 are the opening pure
                    ' weight and amount in both the 17- and 18-column layouts, and they are
                    ' hidden.
                    If ChkTransaction.Checked = True Then
                        .Cols(7).Visible = False : .Cols(8).Visible = False
                        If UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then
                            ' Four-code layout without gross weight: RQty, receipt pure weight and
                            ' amount, and issue pure weight and amount are shown. Gross weights at
                            ' 10 and 13 and the closing columns at 16 and 17 are hidden.
                            If ChkGrsWt.Checked = False Then
                                .Cols(9).Width = 70
                                .Cols(10).Visible = False
                                .Cols(11).Width = 100
                                .Cols(12).Width = 100
                                .Cols(13).Visible = False
                                .Cols(14).Width = 100
                                .Cols(15).Width = 100
                                .Cols(16).Visible = False
                                .Cols(17).Visible = False
                            Else
                                .Cols(9).Width = 70
                                .Cols(10).Width = 100
                                .Cols(11).Visible = False
                                .Cols(12).Visible = False
                                .Cols(13).Width = 100
                                .Cols(14).Visible = False
                                .Cols(15).Visible = False
                                .Cols(16).Visible = False
                                .Cols(17).Visible = False
                            End If
                        Else
                            ' 17-column layout: receipt and issue pure weight and amount are
                            ' shown. Gross weights at 9 and 12 and closing at 15 and 16 are
                            ' hidden.
                            .Cols(9).Visible = False
                            .Cols(10).Width = 70
                            .Cols(11).Width = 70
                            .Cols(12).Visible = False
                            .Cols(13).Width = 70
                            .Cols(14).Width = 70
                            .Cols(15).Visible = False
                            .Cols(16).Visible = False
                        End If
                    Else
                        ' Without the transaction filter, every figure from opening through
                        ' closing is given a width and left visible.
                        .Cols(7).Width = 80 : .Cols(8).Width = 90
                        .Cols(9).Width = 70
                        .Cols(10).Width = 70 : .Cols(11).Width = 70
                        .Cols(12).Width = 70 : .Cols(13).Width = 70
                        .Cols(14).Width = 70 : .Cols(15).Width = 80
                        .Cols(16).Width = 90
                    End If
                End If
            Else
                ' Closing-only mode hides positions 0-3 and 6-14 and widens the name and positions
                ' 15 and 16. In the 17-column layout those are the closing pure weight and amount.
                ' In the 18-column layout they are the issue amount and closing pure weight, and
                ' the closing amount at 17 keeps its default state.
                .Cols(0).Visible = False
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Width = 80 : .Cols(5).Width = 500
                .Cols(6).Visible = False : .Cols(7).Visible = False
                .Cols(8).Visible = False : .Cols(9).Visible = False
                .Cols(10).Visible = False : .Cols(11).Visible = False
                .Cols(12).Visible = False : .Cols(13).Visible = False
                .Cols(14).Visible = False : .Cols(15).Width = 150
                .Cols(16).Width = 150
                ' For the second and third of the four codes, entry date and position 15 are
                ' hidden too and the columns are auto-sized. That leaves the name with the closing
                ' pure weight and amount, which also carry the summary block's figures.
                If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
                    .Cols(4).Visible = False : .Cols(15).Visible = False
                    .AutoSizeCols()
                End If
            End If
            .Refresh()
            .Focus()
            ' Named styles are added to the grid's style collection here and applied to whole rows
            ' by the loop below.
            fullstyle = .Styles.Add("Yellow")
            fullstyle.BackColor = Color.FromArgb(255, 255, 192)
            netstyle = .Styles.Add("Cyan")
            netstyle.BackColor = Color.FromArgb(192, 255, 255)
            grosstyle = .Styles.Add("White")
            grosstyle.BackColor = Color.White
            Cheadstyle = .Styles.Add("Blue")
            Cheadstyle.BackColor = Color.LightBlue
            hdrstyle = .Styles.Add("Green")
            hdrstyle.BackColor = Color.FromArgb(192, 255, 192)
            ' Header rows get a 12-point bold font here and, in the loop, a row height of 30.
            Dim newFont As New Font("MS Sans Serif", 12, FontStyle.Bold)
            hdrstyle.Font = newFont
            customStyle = .Styles.Add("Rose")
            customStyle.BackColor = Color.MistyRose
            Nilstyle = .Styles.Add("Gray")
            Nilstyle.BackColor = Color.LightGray
            totstyle = .Styles.Add("Orange")
            totstyle.BackColor = Color.FromArgb(255, 224, 192)


            totacount = 0
            ' Row 0 is the grid header, so styling starts at row 1. Column 0 holds the Sno code,
            ' which Val turns into a number for the comparisons.
            For xrow = 1 To .Rows.Count - 1
                ' Sno 0, 20, 40, 60 and 299 are the section and category headings: green, bold and
                ' taller.
                If Val(.Item(xrow, 0)) = 0 Or Val(.Item(xrow, 0)) = 40 Or Val(.Item(xrow, 0)) = 20 Or Val(.Item(xrow, 0)) = 60 Or Val(.Item(xrow, 0)) = 299 Then
                    For totacount = 0 To .Cols.Count - 1
                        Call .SetCellStyle(xrow, totacount, hdrstyle)
                    Next
                    .Rows(xrow).Height = 30
                ElseIf Val(.Item(xrow, 0)) = 2 Then
                    For totacount = 0 To .Cols.Count - 1
                        .SetCellStyle(xrow, totacount, grosstyle)
                    Next
                ElseIf Val(.Item(xrow, 0)) = 1 Or Val(.Item(xrow, 0)) = 21 Or Val(.Item(xrow, 0)) = 31 Or Val(.Item(xrow, 0)) = 41 Then
                    For totacount = 0 To .Cols.Count - 1
                        .SetCellStyle(xrow, totacount, fullstyle)
                    Next
                ElseIf Val(.Item(xrow, 0)) = 3 Or Val(.Item(xrow, 0)) = 23 Or Val(.Item(xrow, 0)) = 33 Or Val(.Item(xrow, 0)) = 43 Or Val(.Item(xrow, 0)) = 503 Then
                    For totacount = 0 To .Cols.Count - 1
                        .SetCellStyle(xrow, totacount, netstyle)
                    Next
                ElseIf Val(.Item(xrow, 0)) = 4 Then
                    For totacount = 0 To .Cols.Count - 1
                        .SetCellStyle(xrow, totacount, totstyle)
                    Next
                ElseIf Val(.Item(xrow, 0)) = 5 Or Val(.Item(xrow, 0)) = 500 Then
                    For totacount = 0 To .Cols.Count - 1
                        .SetCellStyle(xrow, totacount, customStyle)
                    Next
                ElseIf Val(.Item(xrow, 0)) = 6 Then
                    For totacount = 0 To .Cols.Count - 1
                        .SetCellStyle(xrow, totacount, netstyle)
                    Next
                ElseIf Val(.Item(xrow, 0)) = 7 Then
                    For totacount = 0 To .Cols.Count - 1
                        .SetCellStyle(xrow, totacount, Cheadstyle)
                    Next
                ElseIf Val(.Item(xrow, 0)) = 9999 Then
                    For totacount = 0 To .Cols.Count - 1
                        .SetCellStyle(xrow, totacount, Nilstyle)
                    Next
                Else
                    For totacount = 0 To .Cols.Count - 1
                        .SetCellStyle(xrow, totacount, grosstyle)
                    Next
                End If
            Next
            ' Free merging lets the grid merge adjacent cells that hold equal content wherever
            ' merging is enabled.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
        End With
        ' FileClose with no arguments closes every file opened through FileOpen.
        FileClose()
        MsgBox("Process Finished")

        ' Opening InteropError.txt under SKCurDir in Output mode creates the file or empties it.
        ' One empty line is written and the file is closed, so it ends up holding only a line
        ' break.
        FileOpen(1, SKCurDir & "\InteropError.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        PrintLine(1, "")
        FileClose(1)

    End Sub

End Class
