' Reloads a saved estimate into the entry screen whenever the current cell of the view grid moves,
' so the chosen bill can be seen again with its sold lines, stones, customer articles, exchange
' rows and return rows. One handler does the work: it calls Cls, then reads each table into its
' list view or grid with the same blank-then-copy pattern for every field. Across those reads it
' shares cuscode, StrDueDate, OrderNo, the running TxtDisc sum and the row counter r. Only after
' all five reads does it write the customer code, number the grid rows and run calc1 and calcS. It
' then calls the customer-code key handler with ViewAddress off and copies the bill date, number
' and staff name from the view row.
Imports BenLib.BenFunction
Imports OBVITO.ClsMain.Execution
Imports ADODB
Imports SKINDIAN
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports System.Drawing.SystemColors
Imports System.Windows.Forms.SendKeys
Imports System.Drawing.Imaging
Imports BarcodeLib

Imports System.Data.SqlClient

Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the estimate picked on the current MsfView row back into the screen. It runs five
    ''' queries in a fixed order. Issued lines (RecIss 'I') go to LstSales and MsfSA, and their
    ''' stones to LstStone. The customer's own articles go to LstCustomerThings. Received lines
    ''' (RecIss 'R') go to MsfSR or MsfPU by bill type, and their stones to LstPurStone. Every query
    ''' keys on the view row's BillNos, RefNo and RDate and skips rows whose de flag is 'Y'.
    ''' Customer code, due date and order number come from whichever query first supplies them.
    ''' Totals are worked out only after every list and grid is filled.
    ''' </summary>
    Private Sub MsfView_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.RowColChange
        ' RsTemp holds one reader at a time. Each Do While loop reads its query to the end before
        ' the next SKDATA call assigns a new reader to the same variable, so no code after a loop
        ' can go back to the earlier query's rows.
        Dim RsTemp As SqlDataReader
        ' StrTemp is text, yet some lines assign numbers to it, such as the tag-minus-gross
        ' difference or a Val result. The number is turned into its string form on assignment, and
        ' Val reads it back as a number before it is used.
        Dim StrTemp As String
        ' i is the scan position used only while blank rows are removed from LstCustomerThings
        ' before the first customer article is added.
        Dim i As Integer, Temp1 As String
        Dim strname As String
        ' Nothing is loaded unless ViewShowTF is True, and with it False the screen keeps what it
        ' shows.
        If ViewShowTF = False Then Exit Sub
        ' Everything below appends rows, adds to TxtDisc and sets StrDueDate and OrderNo only
        ' while they are blank. Whatever Cls leaves in those lists, grids, boxes and variables is
        ' therefore carried into the loaded estimate and mixed with the new rows.
        Call Cls()
        ' This is reset before the row check, so even with no row selected the code left behind is
        ' 0.
        cuscode = 0
        ' C1FlexGrid reports Row as -1 when no row is current, and every lookup below indexes
        ' MsfView.Rows with it.
        If MsfView.Row < 0 Then Exit Sub
        ' StockDays counts the days from StockDate, else PlusDate, else EstDate itself, up to
        ' EstDate. For example, a stock date 12 days before the estimate gives 12, and a row with
        ' neither date gives 0. Single quotes in BillNos are doubled so the value stays inside its
        ' SQL string literal. RefNo passes through Val, so a blank cell matches rows whose RefNo
        ' is 0 or null. Ordering by stoneline keeps the sales rows in the same line order as the
        ' stone rows read next. The master tables are read WITH (NOLOCK), so uncommitted changes
        ' there can show up in the names.
        RsTemp = conset.SKDATA("select DATEDIFF(d,isnull(StockDate,isnull(PlusDate,EstDate)),EstDate) StockDays,(Select SubShName from " & MAINDB & ".dbo.SubProduct with (nolock) where Procode=E.Procode and SubCode=E.SubCode)SubShName,(Select top 1 Oper_ShName from " & MAINDB & ".dbo.Operator with (nolock) where Oper_Code=isnull(E.SalesMan,0)) OperShName,P.ProName,(Select SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where Procode=E.Procode and SubCode=E.SubCode)SubProName,E.* from " & StrEstimate & "Estimate E inner join " & MAINDB & ".dbo.Product P with (nolock) on P.Procode=E.ProCode where EstNo='" & Replace(MsfView.Rows(MsfView.Row).Item("BillNos") & "", "'", "''") & "'  and isnull(RefNo,0)=" & Val(MsfView.Rows(MsfView.Row).Item("RefNo") & "") & " and EstDate='" & Format(MsfView.Rows(MsfView.Row).Item("RDate"), "dd/MMM/yyyy") & "' and RecIss='I'   and isnull(de,'')<>'Y' order by stoneline ", TranCon)
        ' r counts the rows read by each query, and only the customer-article loop acts on it.
        r = 0
        ' StrTemp starts blank so the first null test below has a known value. The same reset
        ' comes before every field read in each loop.
        StrTemp = ""
        ' Each sales row adds exactly one LstSales item and one MsfSA row, so the nth item in the
        ' list and the nth row appended to the grid describe the same estimate line.
        Do While RsTemp.Read
            ' Every sales row overwrites this, so the last sales row decides the code, and a null
            ' there turns it back to 0. The later queries set it only while it is still 0, and the
            ' result ends up in TxtCusCode.
            cuscode = Val(RsTemp("cuscode") & "")
            ' The due date is kept from the first row that has one, across this query and both
            ' received-row queries. The test is on the trimmed text, and the value stored is the
            ' date reformatted as dd/MMM/yyyy.
            If Trim(StrDueDate) = "" Then
                ' The field is read as text first only to test whether it is blank. A null DueDate
                ' becomes an empty string through & "", so StrDueDate stays blank and a later row
                ' or a later query may still supply it.
                StrDueDate = Trim(RsTemp("DueDate") & "")
                If Trim(StrDueDate) <> "" Then
                    ' The date is formatted from the field itself, not from the trimmed text, so a
                    ' stored value with a time part still comes out as day, month and year only.
                    ' DueDate and duedate reach the same column, because the reader falls back to
                    ' matching column names without regard to case.
                    StrDueDate = Format(RsTemp("duedate"), "dd/MMM/yyyy")
                End If
            End If
            ' Same first-one-wins rule as the due date: a later row never replaces an order number
            ' that is already set.
            If Trim(OrderNo) = "" Then OrderNo = Trim(RsTemp("OrderNo") & "")
            ' The three copies at the end of this block read SubItems(36), (38) and (39) by
            ' position. Adding or removing any SubItems.Add call before them shifts what they copy
            ' and every entry after it.
            With LstSales
                ' The item text is a running serial starting at 1. SubItems(0) is that item text,
                ' so each SubItems.Add(n) below lands at index n + 1. The number passed is only
                ' the initial text, and the assignment that follows replaces it.
                .Items.Add(.Items.Count + 1)
                ' Clearing StrTemp before each null test matters. Without it, a null field would
                ' show the previous field's value instead of a blank or 0. The same three-line
                ' pattern repeats for every field in this method.
                StrTemp = ""
                If Not (RsTemp.Item("TagNo") Is System.DBNull.Value) Then StrTemp = RsTemp("TagNo")
                ' The tag number fills the first entry here and is written again near the end of
                ' the item. Both come from the same TagNo field.
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Home") Is System.DBNull.Value) Then StrTemp = RsTemp("Home")
                ' Home is stored untrimmed, unlike most text fields in this list, so any padding
                ' held in the column reaches the list as it is.
                .Items(.Items.Count - 1).SubItems.Add(1).Text = StrTemp
                StrTemp = ""
                If Not (RsTemp.Item("GrsWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("GrsWeight")
                ' A zero or null weight shows as "0" rather than "0.000", and other values keep
                ' three decimals. For example, 5.2 becomes "5.200".
                .Items(.Items.Count - 1).SubItems.Add(2).Text = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                StrTemp = ""
                If Not (RsTemp.Item("LessWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("LessWeight")
                .Items(.Items.Count - 1).SubItems.Add(3).Text = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                StrTemp = ""
                If Not (RsTemp.Item("NetWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("NetWeight")
                .Items(.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                StrTemp = ""
                If Not (RsTemp.Item("Pieces") Is System.DBNull.Value) Then StrTemp = RsTemp("Pieces")
                ' Pieces keep Val's number with no fixed decimals, so 3 shows as "3", while a zero
                ' or null count shows as "0".
                .Items(.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(StrTemp) = 0, 0, Val(StrTemp))
                StrTemp = ""
                If Not (RsTemp.Item("Wastage") Is System.DBNull.Value) Then StrTemp = RsTemp("Wastage")
                .Items(.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                StrTemp = ""
                If Not (RsTemp.Item("Making") Is System.DBNull.Value) Then StrTemp = RsTemp("Making")
                ' Making and HM show two decimals, so 12.5 becomes "12.50". A zero still shows as
                ' "0" rather than "0.00".
                .Items(.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))
                StrTemp = ""
                If Not (RsTemp.Item("HM") Is System.DBNull.Value) Then StrTemp = RsTemp("HM")
                .Items(.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))
                StrTemp = ""
                If Not (RsTemp.Item("ProName") Is System.DBNull.Value) Then StrTemp = RsTemp("ProName")
                .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SubProName") Is System.DBNull.Value) Then StrTemp = RsTemp("SubProName")
                .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Counter") Is System.DBNull.Value) Then StrTemp = RsTemp("Counter")
                ' Counter and the numeric codes after it go through Val with no zero test, so a
                ' null or non-numeric value shows as 0 rather than blank.
                .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StoneLine") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneLine")
                .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("RateId") Is System.DBNull.Value) Then StrTemp = RsTemp("RateId")
                ' RateId always shows two decimals, even when it is zero, so a missing value reads
                ' "0.00" here, while the weights above read "0".
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("TagType") Is System.DBNull.Value) Then StrTemp = RsTemp("TagType")
                .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SalesMan") Is System.DBNull.Value) Then StrTemp = RsTemp("SalesMan")
                .Items(.Items.Count - 1).SubItems.Add(15).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SizeCode") Is System.DBNull.Value) Then StrTemp = RsTemp("SizeCode")
                .Items(.Items.Count - 1).SubItems.Add(16).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("MCFix") Is System.DBNull.Value) Then StrTemp = RsTemp("MCFix")
                .Items(.Items.Count - 1).SubItems.Add(17).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("MCGm") Is System.DBNull.Value) Then StrTemp = RsTemp("MCGm")
                .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(StrTemp)
                StrTemp = ""
                ' The null test names MCPcs and the read names MCpcs. Both reach the same column,
                ' because the name lookup ignores case when no exact match exists.
                If Not (RsTemp.Item("MCPcs") Is System.DBNull.Value) Then StrTemp = RsTemp("MCpcs")
                .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("MCPer") Is System.DBNull.Value) Then StrTemp = RsTemp("MCPer")
                .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("HMFix") Is System.DBNull.Value) Then StrTemp = RsTemp("HMFix")
                .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("HMGm") Is System.DBNull.Value) Then StrTemp = RsTemp("HMGm")
                .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("HMPcs") Is System.DBNull.Value) Then StrTemp = RsTemp("HMPcs")
                .Items(.Items.Count - 1).SubItems.Add(23).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("HMPer") Is System.DBNull.Value) Then StrTemp = RsTemp("HMPer")
                .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("WasFix") Is System.DBNull.Value) Then StrTemp = RsTemp("WasFix")
                .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("WasGm") Is System.DBNull.Value) Then StrTemp = RsTemp("WasGm")
                .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("WasPcs") Is System.DBNull.Value) Then StrTemp = RsTemp("WasPcs")
                .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("WasPer") Is System.DBNull.Value) Then StrTemp = RsTemp("WasPer")
                .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StoneWt") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneWt")
                .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("DiamondWt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiamondWt")
                .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StoneAmt") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneAmt")
                .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("DiamondAmt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiamondAmt")
                .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Rate") Is System.DBNull.Value) Then StrTemp = RsTemp("Rate")
                .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("CategoryCode") Is System.DBNull.Value) Then StrTemp = RsTemp("CategoryCode")
                .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Amount") Is System.DBNull.Value) Then StrTemp = RsTemp("Amount")
                .Items(.Items.Count - 1).SubItems.Add(35).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("TaxPer") Is System.DBNull.Value) Then StrTemp = RsTemp("TaxPer")
                .Items(.Items.Count - 1).SubItems.Add(36).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Tax") Is System.DBNull.Value) Then StrTemp = RsTemp("Tax")
                .Items(.Items.Count - 1).SubItems.Add(37).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Total") Is System.DBNull.Value) Then StrTemp = RsTemp("Total")
                .Items(.Items.Count - 1).SubItems.Add(38).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("GRate") Is System.DBNull.Value) Then StrTemp = RsTemp("GRate")
                .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("SRate") Is System.DBNull.Value) Then StrTemp = RsTemp("SRate")
                .Items(.Items.Count - 1).SubItems.Add(40).Text = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("Metal") Is System.DBNull.Value) Then StrTemp = RsTemp("Metal")
                ' Metal is upper-cased here and again in the grid, so any later comparison against
                ' these cells sees "gold" and "Gold" alike as "GOLD".
                .Items(.Items.Count - 1).SubItems.Add(41).Text = UCase(Trim(StrTemp))
                StrTemp = ""
                If Not (RsTemp.Item("EstNo") Is System.DBNull.Value) Then StrTemp = RsTemp("EstNo")
                ' EstNo is matched as text in the query but shown through Val, which keeps only
                ' the leading digits. For example, "12A" shows as 12 and a value with no leading
                ' digit shows as 0.
                .Items(.Items.Count - 1).SubItems.Add(42).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("CusCode") Is System.DBNull.Value) Then StrTemp = RsTemp("CusCode")
                ' This is the row's own customer code, the same value that was copied into cuscode
                ' at the top of this loop pass.
                .Items(.Items.Count - 1).SubItems.Add(43).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("ProCode") Is System.DBNull.Value) Then StrTemp = RsTemp("ProCode")
                .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SubCode") Is System.DBNull.Value) Then StrTemp = RsTemp("SubCode")
                .Items(.Items.Count - 1).SubItems.Add(45).Text = Val(StrTemp)
                StrTemp = ""

                If Not (RsTemp.Item("StoneTax") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneTax")
                .Items(.Items.Count - 1).SubItems.Add(46).Text = Val(StrTemp)
                StrTemp = ""

                If Not (RsTemp.Item("DiamondTax") Is System.DBNull.Value) Then StrTemp = RsTemp("DiamondTax")
                .Items(.Items.Count - 1).SubItems.Add(47).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagID") Is System.DBNull.Value) Then StrTemp = RsTemp("TagId")
                .Items(.Items.Count - 1).SubItems.Add(48).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("BillType") Is System.DBNull.Value) Then StrTemp = RsTemp("BillType")
                .Items(.Items.Count - 1).SubItems.Add(49).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("OpenCloseSet") Is System.DBNull.Value) Then StrTemp = RsTemp("OpenCloseSet")
                .Items(.Items.Count - 1).SubItems.Add(50).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("DiaWt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiaWt")
                .Items(.Items.Count - 1).SubItems.Add(51).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("StnWt") Is System.DBNull.Value) Then StrTemp = RsTemp("StnWt")
                .Items(.Items.Count - 1).SubItems.Add(52).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DiaWtCt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiaWtCt")
                .Items(.Items.Count - 1).SubItems.Add(53).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("StnWtCt") Is System.DBNull.Value) Then StrTemp = RsTemp("StnWtCt")
                .Items(.Items.Count - 1).SubItems.Add(54).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DiaWtGm") Is System.DBNull.Value) Then StrTemp = RsTemp("DiaWtGm")
                .Items(.Items.Count - 1).SubItems.Add(55).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("StnWtGm") Is System.DBNull.Value) Then StrTemp = RsTemp("StnWtGm")
                .Items(.Items.Count - 1).SubItems.Add(56).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Purity") Is System.DBNull.Value) Then StrTemp = RsTemp("Purity")
                .Items(.Items.Count - 1).SubItems.Add(57).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("PureWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("PureWeight")
                .Items(.Items.Count - 1).SubItems.Add(58).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("SalesCode") Is System.DBNull.Value) Then StrTemp = RsTemp("SalesCode")
                .Items(.Items.Count - 1).SubItems.Add(59).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("STaxCode") Is System.DBNull.Value) Then StrTemp = RsTemp("STaxCode")
                .Items(.Items.Count - 1).SubItems.Add(60).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DealerTagID") Is System.DBNull.Value) Then StrTemp = RsTemp("DealerTagID")
                .Items(.Items.Count - 1).SubItems.Add(61).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Remarks") Is System.DBNull.Value) Then StrTemp = RsTemp("Remarks")
                .Items(.Items.Count - 1).SubItems.Add(62).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Tagpieces") Is System.DBNull.Value) Then StrTemp = RsTemp("Tagpieces")
                ' From here on, the tag values are stored as trimmed text rather than through Val.
                ' A null therefore shows as blank instead of 0, and a number keeps the text form
                ' the reader gives it.
                .Items(.Items.Count - 1).SubItems.Add(63).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagGrsweight") Is System.DBNull.Value) Then StrTemp = RsTemp("TagGrsweight")
                .Items(.Items.Count - 1).SubItems.Add(64).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Tagnetweight") Is System.DBNull.Value) Then StrTemp = RsTemp("Tagnetweight")
                .Items(.Items.Count - 1).SubItems.Add(65).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagRateid") Is System.DBNull.Value) Then StrTemp = RsTemp("TagRateid")
                .Items(.Items.Count - 1).SubItems.Add(66).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagDiaWt") Is System.DBNull.Value) Then StrTemp = RsTemp("TagDiaWt")
                .Items(.Items.Count - 1).SubItems.Add(67).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagDiamondAmt") Is System.DBNull.Value) Then StrTemp = RsTemp("TagDiamondAmt")
                .Items(.Items.Count - 1).SubItems.Add(68).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagStnWt") Is System.DBNull.Value) Then StrTemp = RsTemp("TagStnWt")
                .Items(.Items.Count - 1).SubItems.Add(69).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagStoneAmt") Is System.DBNull.Value) Then StrTemp = RsTemp("TagStoneAmt")
                .Items(.Items.Count - 1).SubItems.Add(70).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagDiamondPcs") Is System.DBNull.Value) Then StrTemp = RsTemp("TagDiamondPcs")
                .Items(.Items.Count - 1).SubItems.Add(71).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagStonePcs") Is System.DBNull.Value) Then StrTemp = RsTemp("TagStonePcs")
                .Items(.Items.Count - 1).SubItems.Add(72).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DiamondPcs") Is System.DBNull.Value) Then StrTemp = RsTemp("DiamondPcs")
                .Items(.Items.Count - 1).SubItems.Add(73).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("StonePcs") Is System.DBNull.Value) Then StrTemp = RsTemp("StonePcs")
                .Items(.Items.Count - 1).SubItems.Add(74).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Maker") Is System.DBNull.Value) Then StrTemp = RsTemp("Maker")
                .Items(.Items.Count - 1).SubItems.Add(75).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagNo") Is System.DBNull.Value) Then StrTemp = RsTemp("TagNo")
                .Items(.Items.Count - 1).SubItems.Add(76).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Certificate") Is System.DBNull.Value) Then StrTemp = RsTemp("Certificate")
                .Items(.Items.Count - 1).SubItems.Add(77).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("PC") Is System.DBNull.Value) Then StrTemp = RsTemp("PC")
                ' PC is shown with two decimals, so 1 becomes "1.00" and a null becomes "0.00".
                .Items(.Items.Count - 1).SubItems.Add(78).Text = Format(Val(StrTemp), "0.00")
                ' Seven blank entries hold the positions between the PC value and the three
                ' copies. None of them takes data from the query.
                .Items(.Items.Count - 1).SubItems.Add(79).Text = "" ' BasicRate
                .Items(.Items.Count - 1).SubItems.Add(80).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(81).Text = ""  ' Temp
                .Items(.Items.Count - 1).SubItems.Add(82).Text = ""  ' Temp
                .Items(.Items.Count - 1).SubItems.Add(83).Text = ""  ' Temp
                .Items(.Items.Count - 1).SubItems.Add(84).Text = ""  ' Temp
                .Items(.Items.Count - 1).SubItems.Add(85).Text = "" ' Temp
                ' These three copy the amount, tax and total read above. SubItems(36), (38) and
                ' (39) are the entries added as 35, 37 and 38, so they must exist before these
                ' lines run.
                .Items(.Items.Count - 1).SubItems.Add(86).Text = .Items(.Items.Count - 1).SubItems(36).Text ' Temp
                ' The copy reads the Tax entry, which already holds Val's number as text, so the
                ' copied value keeps exactly the form shown in the tax entry.
                .Items(.Items.Count - 1).SubItems.Add(87).Text = .Items(.Items.Count - 1).SubItems(38).Text ' Temp
                ' After this line the item has 90 entries, from index 0 to 89: the serial text
                ' plus the 89 values added above.
                .Items(.Items.Count - 1).SubItems.Add(88).Text = .Items(.Items.Count - 1).SubItems(39).Text ' Temp

            End With
            ' MsfSA takes the same sales row in grid form, but its column numbers differ from the
            ' list's entry positions. For example, the tag number sits at list entry 77 but in
            ' grid column 73.
            With MsfSA
                ' This appends a row and makes it current, so every .Item(.Row, c) below writes to
                ' the new row.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                StrTemp = ""
                ' StrTemp is filled once and written to two columns before it is cleared, so
                ' columns 78 and 1 always hold the same tag ID.
                If Not (RsTemp.Item("TagID") Is System.DBNull.Value) Then StrTemp = RsTemp("TagId")
                ' The tag ID goes to both column 78 and column 1.
                .Item(.Row, 78) = StrTemp
                .Item(.Row, 1) = StrTemp
                ' Home is read without a null test. & "" turns a null into an empty string before
                ' Trim, so the cell is blank rather than an error.
                .Item(.Row, 2) = Trim(RsTemp("Home") & "")
                StrTemp = ""
                If Not (RsTemp.Item("GrsWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("GrsWeight")
                ' IIf returns the number 0 for a zero weight and a formatted string otherwise.
                ' Weight cells can therefore hold either an integer or text, and Val reads both
                ' the same way.
                .Item(.Row, 3) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                StrTemp = ""
                If Not (RsTemp.Item("LessWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("LessWeight")
                .Item(.Row, 4) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                StrTemp = ""
                If Not (RsTemp.Item("NetWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("NetWeight")
                .Item(.Row, 5) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                StrTemp = ""
                If Not (RsTemp.Item("Pieces") Is System.DBNull.Value) Then StrTemp = RsTemp("Pieces")
                .Item(.Row, 6) = IIf(Val(StrTemp) = 0, 0, Val(StrTemp))
                StrTemp = ""
                If Not (RsTemp.Item("Wastage") Is System.DBNull.Value) Then StrTemp = RsTemp("Wastage")
                .Item(.Row, 7) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                StrTemp = ""
                If Not (RsTemp.Item("Making") Is System.DBNull.Value) Then StrTemp = RsTemp("Making")
                .Item(.Row, 8) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))
                StrTemp = ""
                If Not (RsTemp.Item("HM") Is System.DBNull.Value) Then StrTemp = RsTemp("HM")
                .Item(.Row, 9) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))
                StrTemp = ""
                ' Product and sub-product cells hold "name`code". For example, a product named
                ' Ring with code 12 gives "Ring`12", and a null name leaves just "`12".
                StrTemp = RsTemp("ProName") & "`" & Val(RsTemp("ProCode") & "")
                .Item(.Row, 10) = Trim(StrTemp)
                StrTemp = ""
                StrTemp = RsTemp("SubProName") & "`" & Val(RsTemp("SubCode") & "")
                .Item(.Row, 11) = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Counter") Is System.DBNull.Value) Then StrTemp = RsTemp("Counter")
                .Item(.Row, 12) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StoneLine") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneLine")
                .Item(.Row, 13) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("RateId") Is System.DBNull.Value) Then StrTemp = RsTemp("RateId")
                ' Column 14 takes RateId with two decimals, matching the list entry, so a null
                ' shows as "0.00".
                .Item(.Row, 14) = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("TagType") Is System.DBNull.Value) Then StrTemp = RsTemp("TagType")
                .Item(.Row, 15) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SalesMan") Is System.DBNull.Value) Then StrTemp = RsTemp("SalesMan")
                .Item(.Row, 16) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SizeCode") Is System.DBNull.Value) Then StrTemp = RsTemp("SizeCode")
                .Item(.Row, 17) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("MCFix") Is System.DBNull.Value) Then StrTemp = RsTemp("MCFix")
                .Item(.Row, 18) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("MCGm") Is System.DBNull.Value) Then StrTemp = RsTemp("MCGm")
                .Item(.Row, 19) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("MCPcs") Is System.DBNull.Value) Then StrTemp = RsTemp("MCpcs")
                .Item(.Row, 20) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("MCPer") Is System.DBNull.Value) Then StrTemp = RsTemp("MCPer")
                .Item(.Row, 21) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("HMFix") Is System.DBNull.Value) Then StrTemp = RsTemp("HMFix")
                .Item(.Row, 22) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("HMGm") Is System.DBNull.Value) Then StrTemp = RsTemp("HMGm")
                .Item(.Row, 23) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("HMPcs") Is System.DBNull.Value) Then StrTemp = RsTemp("HMPcs")
                .Item(.Row, 24) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("HMPer") Is System.DBNull.Value) Then StrTemp = RsTemp("HMPer")
                .Item(.Row, 25) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("WasFix") Is System.DBNull.Value) Then StrTemp = RsTemp("WasFix")
                .Item(.Row, 26) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("WasGm") Is System.DBNull.Value) Then StrTemp = RsTemp("WasGm")
                .Item(.Row, 27) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("WasPcs") Is System.DBNull.Value) Then StrTemp = RsTemp("WasPcs")
                .Item(.Row, 28) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("WasPer") Is System.DBNull.Value) Then StrTemp = RsTemp("WasPer")
                .Item(.Row, 29) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StoneWt") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneWt")
                .Item(.Row, 30) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("DiamondWt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiamondWt")
                .Item(.Row, 31) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StoneAmt") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneAmt")
                .Item(.Row, 32) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("DiamondAmt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiamondAmt")
                .Item(.Row, 33) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Rate") Is System.DBNull.Value) Then StrTemp = RsTemp("Rate")
                .Item(.Row, 34) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("CategoryCode") Is System.DBNull.Value) Then StrTemp = RsTemp("CategoryCode")
                .Item(.Row, 35) = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Amount") Is System.DBNull.Value) Then StrTemp = RsTemp("Amount")
                ' Amount, tax and total are written here with two decimals and written again
                ' further down with the same values. The later writes leave these columns
                ' unchanged.
                .Item(.Row, 36) = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("TaxPer") Is System.DBNull.Value) Then StrTemp = RsTemp("TaxPer")
                .Item(.Row, 37) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Tax") Is System.DBNull.Value) Then StrTemp = RsTemp("Tax")
                .Item(.Row, 38) = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("Total") Is System.DBNull.Value) Then StrTemp = RsTemp("Total")
                .Item(.Row, 39) = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("GRate") Is System.DBNull.Value) Then StrTemp = RsTemp("GRate")
                .Item(.Row, 40) = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("SRate") Is System.DBNull.Value) Then StrTemp = RsTemp("SRate")
                .Item(.Row, 41) = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("Metal") Is System.DBNull.Value) Then StrTemp = RsTemp("Metal")
                .Item(.Row, 42) = UCase(Trim(StrTemp))
                StrTemp = ""
                If Not (RsTemp.Item("StoneTax") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneTax")
                ' Stone and diamond tax keep two decimals in the grid, while the list holds the
                ' same fields as plain Val numbers.
                .Item(.Row, 43) = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("DiamondTax") Is System.DBNull.Value) Then StrTemp = RsTemp("DiamondTax")
                .Item(.Row, 44) = Format(Val(StrTemp), "0.00")

                StrTemp = ""
                If Not (RsTemp.Item("BillType") Is System.DBNull.Value) Then StrTemp = RsTemp("BillType")
                ' Column 45 keeps the stored bill type trimmed but in its stored case, unlike
                ' Metal, which is upper-cased.
                .Item(.Row, 45) = Trim(StrTemp)
                ' Marks the row as an issued line, matching the RecIss 'I' filter of the query.
                .Item(.Row, 46) = "I"

                StrTemp = ""
                If Not (RsTemp.Item("Purity") Is System.DBNull.Value) Then StrTemp = RsTemp("Purity")
                .Item(.Row, 47) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Pureweight") Is System.DBNull.Value) Then StrTemp = RsTemp("Pureweight")
                .Item(.Row, 48) = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DiaWt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiaWt")
                .Item(.Row, 49) = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DiaWtCt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiaWtCt")
                .Item(.Row, 50) = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DiaWtGm") Is System.DBNull.Value) Then StrTemp = RsTemp("DiaWtGm")
                .Item(.Row, 51) = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("StnWt") Is System.DBNull.Value) Then StrTemp = RsTemp("StnWt")
                .Item(.Row, 52) = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("StnWtCt") Is System.DBNull.Value) Then StrTemp = RsTemp("StnWtCt")
                .Item(.Row, 53) = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("StnWtGm") Is System.DBNull.Value) Then StrTemp = RsTemp("StnWtGm")
                .Item(.Row, 54) = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("OpenCloseSet") Is System.DBNull.Value) Then StrTemp = RsTemp("OpenCloseSet")
                ' OpenCloseSet keeps its stored case in this grid. The sales-return grid
                ' upper-cases the same column 55.
                .Item(.Row, 55) = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SalesCode") Is System.DBNull.Value) Then StrTemp = RsTemp("SalesCode")
                .Item(.Row, 56) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("STaxCode") Is System.DBNull.Value) Then StrTemp = RsTemp("STaxCode")
                .Item(.Row, 57) = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DealerTagID") Is System.DBNull.Value) Then StrTemp = RsTemp("DealerTagID")
                .Item(.Row, 58) = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Remarks") Is System.DBNull.Value) Then StrTemp = RsTemp("Remarks")
                .Item(.Row, 59) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Tagpieces") Is System.DBNull.Value) Then StrTemp = RsTemp("Tagpieces")
                ' As in the list, the tag values in columns 60 to 71 are trimmed text, not
                ' numbers, so a null leaves the cell blank.
                .Item(.Row, 60) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagGrsweight") Is System.DBNull.Value) Then StrTemp = RsTemp("TagGrsweight")
                .Item(.Row, 61) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Tagnetweight") Is System.DBNull.Value) Then StrTemp = RsTemp("Tagnetweight")
                .Item(.Row, 62) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagRateid") Is System.DBNull.Value) Then StrTemp = RsTemp("TagRateid")
                .Item(.Row, 63) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagDiaWt") Is System.DBNull.Value) Then StrTemp = RsTemp("TagDiaWt")
                .Item(.Row, 64) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagDiamondAmt") Is System.DBNull.Value) Then StrTemp = RsTemp("TagDiamondAmt")
                .Item(.Row, 65) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagStnWt") Is System.DBNull.Value) Then StrTemp = RsTemp("TagStnWt")
                .Item(.Row, 66) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagStoneAmt") Is System.DBNull.Value) Then StrTemp = RsTemp("TagStoneAmt")
                .Item(.Row, 67) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagDiamondPcs") Is System.DBNull.Value) Then StrTemp = RsTemp("TagDiamondPcs")
                .Item(.Row, 68) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagStonePcs") Is System.DBNull.Value) Then StrTemp = RsTemp("TagStonePcs")
                .Item(.Row, 69) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DiamondPcs") Is System.DBNull.Value) Then StrTemp = RsTemp("DiamondPcs")
                .Item(.Row, 70) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("StonePcs") Is System.DBNull.Value) Then StrTemp = RsTemp("StonePcs")
                .Item(.Row, 71) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Maker") Is System.DBNull.Value) Then StrTemp = RsTemp("Maker")
                ' Maker is kept as text here, while the sales-return grid stores it through Val in
                ' the same column 72.
                .Item(.Row, 72) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagNo") Is System.DBNull.Value) Then StrTemp = RsTemp("TagNo")
                .Item(.Row, 73) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Certificate") Is System.DBNull.Value) Then StrTemp = RsTemp("Certificate")
                .Item(.Row, 74) = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("PC") Is System.DBNull.Value) Then StrTemp = RsTemp("PC")
                .Item(.Row, 75) = Format(Val(StrTemp), "0.00")


                ' Columns 105 to 124 carry the P-prefixed purchase rate, wastage, making and HM
                ' values plus stock dates and age. Sales-return rows fill the same columns.
                .Item(.Row, 105) = UCase(Trim(RsTemp("PPrg") & ""))
                ' These purchase fields are read without a null test. & "" makes a null empty, Val
                ' then gives 0, and UCase(Trim()) gives an empty string.
                .Item(.Row, 106) = Val(RsTemp("PurRate") & "")
                .Item(.Row, 107) = Val(RsTemp("PPurity") & "")
                .Item(.Row, 108) = Val(RsTemp("PRate") & "")

                .Item(.Row, 109) = Val(RsTemp("PWasPer") & "")
                .Item(.Row, 110) = Val(RsTemp("PWasGm") & "")
                .Item(.Row, 111) = Val(RsTemp("PWasFix") & "")
                .Item(.Row, 112) = Val(RsTemp("PWasPcs") & "")

                .Item(.Row, 113) = Val(RsTemp("PMCPer") & "")
                .Item(.Row, 114) = Val(RsTemp("PMCGm") & "")
                .Item(.Row, 115) = Val(RsTemp("PMCFix") & "")
                .Item(.Row, 116) = Val(RsTemp("PMCPcs") & "")

                .Item(.Row, 117) = Val(RsTemp("PHMPer") & "")
                .Item(.Row, 118) = Val(RsTemp("PHMGm") & "")
                .Item(.Row, 119) = Val(RsTemp("PHMFix") & "")
                .Item(.Row, 120) = Val(RsTemp("PHMPcs") & "")

                ' A null StockDate or PlusDate leaves its column untouched.
                If Trim(RsTemp("StockDate") & "") <> "" Then .Item(.Row, 121) = Format(RsTemp("StockDate"), "dd/MMM/yyyy")
                If Trim(RsTemp("PlusDate") & "") <> "" Then .Item(.Row, 122) = Format(RsTemp("PlusDate"), "dd/MMM/yyyy")
                ' StockDays is the value the query computed from the stored dates, so it does not
                ' change with the bill date on the screen.
                .Item(.Row, 123) = Val(RsTemp("StockDays") & "")
                ' WholeSale3 goes through Val, so a null or blank value is stored as 0.
                .Item(.Row, 124) = Val(RsTemp("WholeSale3") & "")

                StrTemp = ""
                If Not (RsTemp.Item("StoneLine") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneLine")
                ' Column 76 repeats the stone line held in column 13.
                .Item(.Row, 76) = Val(StrTemp)
                ' Columns 77 and 79 are cleared for every loaded row, so nothing left there
                ' earlier survives the reload.
                .Item(.Row, 77) = ""
                .Item(.Row, 79) = ""  ' Baserate
                StrTemp = ""
                If Not (RsTemp.Item("SubShName") Is System.DBNull.Value) Then StrTemp = RsTemp("SubShName")
                ' The sub-product short name goes to column 80 as read, untrimmed, and a null
                ' leaves it blank.
                .Item(.Row, 80) = StrTemp
                StrTemp = ""
                If Not (RsTemp.Item("Pieces") Is System.DBNull.Value) Then StrTemp = RsTemp("Pieces")
                ' Columns 81 to 84 repeat the pieces, gross, less and net weight from columns 6,
                ' 3, 4 and 5.
                .Item(.Row, 81) = IIf(Val(StrTemp) = 0, 0, Val(StrTemp))
                StrTemp = ""
                If Not (RsTemp.Item("GrsWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("GrsWeight")
                .Item(.Row, 82) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                StrTemp = ""
                If Not (RsTemp.Item("LessWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("LessWeight")
                .Item(.Row, 83) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                ' This replaces the StoneWt written to column 30 earlier, so column 30 ends up
                ' holding the less weight, as it does for sales-return rows.
                .Item(.Row, 30) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                StrTemp = ""
                If Not (RsTemp.Item("NetWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("NetWeight")
                .Item(.Row, 84) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                ' Column 85 is the tag's gross weight less the gross weight on the estimate. For
                ' example, tag 10.500 and gross 10.250 give "0.250". When the tag weight is 0 or
                ' null, the column is not written at all.
                StrTemp = Val(RsTemp("TagGrsWeight") & "") - Val(RsTemp("GrsWeight") & "")
                ' The test looks at the tag weight alone, so a nonzero tag weight equal to the
                ' gross weight still writes 0 to column 85.
                If Val(RsTemp("TagGrsWeight") & "") <> 0 Then
                    .Item(.Row, 85) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                End If

                StrTemp = ""
                If Not (RsTemp.Item("StoneAmt") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneAmt")
                ' The stone amount goes to column 86 and again to column 32, the same value
                ' written earlier.
                .Item(.Row, 86) = Val(StrTemp)
                .Item(.Row, 32) = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("HM") Is System.DBNull.Value) Then StrTemp = RsTemp("HM")
                ' HM goes to column 87 as well as column 9, with the same rule that a zero shows
                ' as 0.
                .Item(.Row, 87) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))

                StrTemp = ""
                If Not (RsTemp.Item("Rate") Is System.DBNull.Value) Then StrTemp = RsTemp("Rate")
                ' Column 89 repeats the rate from column 34 as a plain number without fixed
                ' decimals.
                .Item(.Row, 89) = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Amount") Is System.DBNull.Value) Then StrTemp = RsTemp("Amount")
                .Item(.Row, 90) = Format(Val(StrTemp), "0.00")
                ' The amount goes to columns 90, 92 and 36. Tax and total below likewise go to 93
                ' and 38, and to 94 and 39. Columns 36, 38 and 39 must hold their values before
                ' the before-discount fallbacks further down read them.
                .Item(.Row, 92) = Format(Val(StrTemp), "0.00")
                .Item(.Row, 36) = Format(Val(StrTemp), "0.00")

                StrTemp = ""
                If Not (RsTemp.Item("Tax") Is System.DBNull.Value) Then StrTemp = RsTemp("Tax")
                .Item(.Row, 93) = Format(Val(StrTemp), "0.00")
                .Item(.Row, 38) = Format(Val(StrTemp), "0.00")

                StrTemp = ""
                If Not (RsTemp.Item("Total") Is System.DBNull.Value) Then StrTemp = RsTemp("Total")
                .Item(.Row, 94) = Format(Val(StrTemp), "0.00")
                .Item(.Row, 39) = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("SalesMan") Is System.DBNull.Value) Then StrTemp = RsTemp("SalesMan")
                ' Column 95 repeats the salesman code already held in column 16.
                .Item(.Row, 95) = Val(StrTemp)
                ' The operator name comes from a TOP 1 lookup on the salesman code, and a null
                ' salesman is looked up as code 0. When no operator matches, the subquery returns
                ' null and the cell is blank.
                .Item(.Row, 97) = Trim(RsTemp("OperShName") & "")
                ' The discount flag is trimmed and upper-cased, so "y " and "Y" both end up as
                ' "Y". Column 99 holds the discount value as a number.
                .Item(.Row, 98) = UCase(Trim(RsTemp("DiscFlag") & ""))
                .Item(.Row, 99) = Val(RsTemp("DiscVal") & "")

                ' Column 103 holds this row's own discount, the same amount that is added to
                ' TxtDisc on the next step.
                .Item(.Row, 103) = Val(RsTemp("Discount") & "")
                ' Each row's discount is added to whatever the box already shows, and the
                ' issued-stone loop adds more. The box must therefore start blank or 0 for the sum
                ' to equal the estimate's discount. Val reads a blank box as 0.
                TxtDisc.Text = Val(TxtDisc.Text) + Val(RsTemp("Discount") & "")

                ' StrTemp holds Val's number as text here, so the tests below compare numbers, and
                ' a null stored value counts as 0.
                StrTemp = Val(RsTemp("AmtBeforeDisc") & "")
                ' When AmtBeforeDisc is 0 or null, the before-discount amount is taken as the
                ' current amount in column 36, so a row saved without it shows equal before and
                ' after values. For example, amount 1500.00 with nothing stored gives 1500 in
                ' column 102.
                If Val(StrTemp) <> 0 Then .Item(.Row, 102) = Val(StrTemp) Else .Item(.Row, 102) = .Item(.Row, 36)

                StrTemp = Val(RsTemp("TaxBeforeDisc") & "")
                ' Same fallback for tax before discount (column 100 from column 38) and, on the
                ' next test, total before discount (column 101 from column 39).
                If Val(StrTemp) <> 0 Then .Item(.Row, 100) = Val(StrTemp) Else .Item(.Row, 100) = .Item(.Row, 38)

                StrTemp = Val(RsTemp("TotalBeforeDisc") & "")
                If Val(StrTemp) <> 0 Then .Item(.Row, 101) = Val(StrTemp) Else .Item(.Row, 101) = .Item(.Row, 39)
            End With
            ' r is counted here but set back to 0 before the stone loop, so the number of sales
            ' rows is not kept.
            r = r + 1
        Loop
        ' code for Stones  begin

        RsTemp = conset.SKDATA("select DATEDIFF(d,isnull(StockDate,isnull(PlusDate,EstDate)),EstDate) StockDays,(Select top 1 Oper_ShName from " & MAINDB & ".dbo.Operator with (nolock) where Oper_Code=isnull(E.SalesMan,0)) OperShName,E.EStNo,E.EstDate,P.ProName,P.Metal,(Select SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where Procode=E.StoneProcode and SubCode=E.StoneSubCode) SubProName,(Select ProName from " & MAINDB & ".dbo.Product with (nolock) where Procode=E.StoneProcode) ProName,E.* from " & StrEstimate & "EstimateStone E inner join " & MAINDB & ".dbo.Product P with (nolock) on P.Procode=E.StoneProCode where EstNo='" & Replace(MsfView.Rows(MsfView.Row).Item("BillNos") & "", "'", "''") & "'  and isnull(RefNo,0)=" & Val(MsfView.Rows(MsfView.Row).Item("RefNo") & "") & " and EstDate='" & Format(MsfView.Rows(MsfView.Row).Item("RDate"), "dd/MMM/yyyy") & "' and RecIss='I'   and isnull(de,'')<>'Y'  order by stoneline", TranCon)
        ' r restarts so that the stone count is kept apart from the sales count.
        r = 0
        ' Stones of the issued lines, picked with the same keys and filters as the sales query and
        ' ordered by stoneline. Both ProName columns here read the Product row of StoneProCode, so
        ' either one gives the same name.
        Do While RsTemp.Read
            ' Stones supply the customer code only when no sales row gave one.
            If Val(cuscode & "") = 0 Then cuscode = Val(RsTemp("cuscode") & "")
            ' The order number follows the same first-one-wins rule in each loop that reads it, so
            ' a stone row fills it only when no sales row did.
            If Trim(OrderNo) = "" Then OrderNo = Trim(RsTemp("OrderNo") & "")
            ' Each stone row adds one LstStone item. No grid row is created for issued stones.
            With LstStone
                ' As in LstSales, each SubItems.Add(n) lands at index n + 1.
                .Items.Add(.Items.Count + 1)
                StrTemp = ""
                If Not (RsTemp.Item("TagID") Is System.DBNull.Value) Then StrTemp = RsTemp("TagID")
                ' The first entry holds TagID here, whereas LstSales puts TagNo in that place.
                ' TagNo appears later in this item, as the entry added as 34.
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Home") Is System.DBNull.Value) Then StrTemp = RsTemp("Home")
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("ProCode") Is System.DBNull.Value) Then StrTemp = RsTemp("ProCode")
                ' ProCode and SubCode are stored as trimmed text, not through Val, so a null shows
                ' as blank. The received-stone list stores the same fields through Val.
                .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SubCode") Is System.DBNull.Value) Then StrTemp = RsTemp("SubCode")
                .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Pieces") Is System.DBNull.Value) Then StrTemp = RsTemp("Pieces")
                ' Format with "0" rounds to whole pieces, so 2.6 would show as "3", and a zero or
                ' null count shows as "0".
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(StrTemp), "0")

                StrTemp = ""
                If Not (RsTemp.Item("GrsWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("GrsWeight")
                ' Weights here always show three decimals, so a zero stone weight reads "0.000",
                ' unlike the bare "0" used in LstSales.
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Format(Val(StrTemp), "0.000")

                StrTemp = ""
                If Not (RsTemp.Item("Rate") Is System.DBNull.Value) Then StrTemp = RsTemp("Rate")
                .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(StrTemp), "0.00")

                StrTemp = ""
                If Not (RsTemp.Item("Amount") Is System.DBNull.Value) Then StrTemp = RsTemp("Amount")
                .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(Val(StrTemp), "0.00")

                StrTemp = ""
                ' Trim removes only the outer spaces, so the cell reads name, 100 spaces,
                ' backtick, code. A null StoneProcode leaves the cell empty.
                If Not (RsTemp.Item("StoneProcode") Is System.DBNull.Value) Then StrTemp = RsTemp("ProName") & Space(100) & "`" & RsTemp("stoneProcode")
                ' When ProName is null but the code is present, the text is 100 spaces, a backtick
                ' and the code, and Trim leaves "`5" for code 5.
                .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StoneSubcode") Is System.DBNull.Value) Then StrTemp = RsTemp("SubProName") & Space(100) & "`" & RsTemp("stoneSubcode")
                .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SalesMan") Is System.DBNull.Value) Then StrTemp = RsTemp("SalesMan")
                .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StoneCalc") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneCalc")
                .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Stoneline") Is System.DBNull.Value) Then StrTemp = RsTemp("Stoneline")
                .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Metal") Is System.DBNull.Value) Then StrTemp = RsTemp("Metal")
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("CategoryCode") Is System.DBNull.Value) Then StrTemp = RsTemp("CategoryCode")
                .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TaxPer") Is System.DBNull.Value) Then StrTemp = RsTemp("TaxPer")
                .Items(.Items.Count - 1).SubItems.Add(15).Text = Format(Val(StrTemp), "0.00")

                StrTemp = ""
                If Not (RsTemp.Item("Tax") Is System.DBNull.Value) Then StrTemp = RsTemp("Tax")
                .Items(.Items.Count - 1).SubItems.Add(16).Text = Format(Val(StrTemp), "0.00")

                StrTemp = ""
                If Not (RsTemp.Item("Total") Is System.DBNull.Value) Then StrTemp = RsTemp("Total")
                .Items(.Items.Count - 1).SubItems.Add(17).Text = Format(Val(StrTemp), "0.00")

                StrTemp = ""
                If Not (RsTemp.Item("BillType") Is System.DBNull.Value) Then StrTemp = RsTemp("BillType")
                .Items(.Items.Count - 1).SubItems.Add(18).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("RecIss") Is System.DBNull.Value) Then StrTemp = RsTemp("RecIss")
                ' Because the query keeps only RecIss 'I' rows, this entry holds "I" after Trim.
                .Items(.Items.Count - 1).SubItems.Add(19).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DiaStnWt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiaStnWt")
                .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DiaStnWtCt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiaStnWtCt")
                .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DiaStnWtGm") Is System.DBNull.Value) Then StrTemp = RsTemp("DiaStnWtGm")
                .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(StrTemp)


                StrTemp = ""
                If Not (RsTemp.Item("OpenCloseSet") Is System.DBNull.Value) Then StrTemp = RsTemp("OpenCloseSet")
                .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SalesCode") Is System.DBNull.Value) Then StrTemp = RsTemp("SalesCode")
                .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("STaxCode") Is System.DBNull.Value) Then StrTemp = RsTemp("STaxCode")
                .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Counter") Is System.DBNull.Value) Then StrTemp = RsTemp("Counter")
                .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SizeCode") Is System.DBNull.Value) Then StrTemp = RsTemp("SizeCode")
                .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StSizeCode") Is System.DBNull.Value) Then StrTemp = RsTemp("StSizeCode")
                .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagType") Is System.DBNull.Value) Then StrTemp = RsTemp("TagType")
                .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StTagType") Is System.DBNull.Value) Then StrTemp = RsTemp("StTagType")
                .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DealerTagID") Is System.DBNull.Value) Then StrTemp = RsTemp("DealerTagID")
                .Items(.Items.Count - 1).SubItems.Add(31).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Remarks") Is System.DBNull.Value) Then StrTemp = RsTemp("Remarks")
                .Items(.Items.Count - 1).SubItems.Add(32).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Maker") Is System.DBNull.Value) Then StrTemp = RsTemp("Maker")
                .Items(.Items.Count - 1).SubItems.Add(33).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("TagNo") Is System.DBNull.Value) Then StrTemp = RsTemp("TagNo")
                .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Certificate") Is System.DBNull.Value) Then StrTemp = RsTemp("Certificate")
                .Items(.Items.Count - 1).SubItems.Add(35).Text = Trim(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("PC") Is System.DBNull.Value) Then StrTemp = RsTemp("PC")
                .Items(.Items.Count - 1).SubItems.Add(36).Text = Format(Val(StrTemp), "0.00")
                ' These three blanks are added twice, so from here on the number passed no longer
                ' matches the position. The six blanks fill indices 38 to 43, the discount lands
                ' at 44, and the before-discount amount, tax and total land at 45, 46 and 47.
                .Items(.Items.Count - 1).SubItems.Add(37).Text = ""  ' Temp
                .Items(.Items.Count - 1).SubItems.Add(38).Text = ""  ' Temp
                .Items(.Items.Count - 1).SubItems.Add(39).Text = ""  ' Temp
                .Items(.Items.Count - 1).SubItems.Add(37).Text = ""  ' Temp
                .Items(.Items.Count - 1).SubItems.Add(38).Text = ""  ' Temp
                .Items(.Items.Count - 1).SubItems.Add(39).Text = ""  ' Temp
                .Items(.Items.Count - 1).SubItems.Add(40).Text = Val(RsTemp("Discount") & "")
                ' Stone discounts are added on top of the sales discounts already summed. For
                ' example, starting from 0, sales rows with 100 and a stone with 20 leave TxtDisc
                ' at 120.
                TxtDisc.Text = Val(TxtDisc.Text) + Val(RsTemp("Discount") & "")
                ' StrTemp takes Val's number, so a null or zero stored value selects the fallback
                ' on the next line.
                StrTemp = Val(RsTemp("AmtBeforeDisc") & "")
                ' The fallbacks read SubItems(8), (17) and (18), the entries added as 7, 16 and
                ' 17: the amount, tax and total of this stone.
                If Val(StrTemp) <> 0 Then .Items(.Items.Count - 1).SubItems.Add(41).Text = Val(StrTemp) Else .Items(.Items.Count - 1).SubItems.Add(41).Text = .Items(.Items.Count - 1).SubItems(8).Text

                StrTemp = Val(RsTemp("TaxBeforeDisc") & "")
                If Val(StrTemp) <> 0 Then .Items(.Items.Count - 1).SubItems.Add(42).Text = Val(StrTemp) Else .Items(.Items.Count - 1).SubItems.Add(42).Text = .Items(.Items.Count - 1).SubItems(17).Text

                StrTemp = Val(RsTemp("TotalBeforeDisc") & "")
                ' A stored total before discount of 0 cannot be told apart from a missing one, so
                ' it is replaced by the current total too, the same as a null.
                If Val(StrTemp) <> 0 Then .Items(.Items.Count - 1).SubItems.Add(43).Text = Val(StrTemp) Else .Items(.Items.Count - 1).SubItems.Add(43).Text = .Items(.Items.Count - 1).SubItems(18).Text
                StrTemp = ""
            End With
            ' r counts the stone rows, but it is reset before the next query reads it.
            r = r + 1
        Loop
        ' code for Stones end

        r = 0
        'Customer thing begin
        RsTemp = conset.SKDATA("select P.ProName,(Select SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where Procode=E.Procode and SubCode=E.SubCode)SubProName,E.* from EstJewelCustRecd E inner join " & MAINDB & ".dbo.Product P with (nolock) on P.Procode=E.ProCode where BillNo='" & Replace(MsfView.Rows(MsfView.Row).Item("BillNos") & "", "'", "''") & "'  and isnull(RefNo,0)=" & Val(MsfView.Rows(MsfView.Row).Item("RefNo") & "") & " and RDate='" & Format(MsfView.Rows(MsfView.Row).Item("RDate"), "dd/MMM/yyyy") & "'   and isnull(de,'')<>'Y'  order by intlineset,stoneline ", TranCon)
        ' The customer's own articles are matched on BillNo and RDate rather than EstNo and
        ' EstDate, with no RecIss filter, and ordered by intlineset and then stoneline.
        Do While RsTemp.Read
            ' The customer's articles go only to LstCustomerThings. No grid row is made for them,
            ' and none of them sets cuscode, StrDueDate or OrderNo.
            With LstCustomerThings
                ' Blank-text rows are removed only when the first record arrives, so if this query
                ' returns nothing those rows stay. The scan restarts at 0 after each removal
                ' because removing a row shifts the indices of the rows after it.
                If r = 0 Then
                    ' i restarts for the single cleanup pass that runs before the first article is
                    ' added.
                    i = 0
                    ' The bound is worked out again on each pass, so the scan ends correctly as
                    ' rows are removed and the count shrinks.
                    Do While i <= .Items.Count - 1
                        ' SubItems(0) is the item's own text. Items added by this method carry a
                        ' serial number there, so this test never removes one of them.
                        If .Items.Item(i).SubItems(0).Text = "" Then
                            .Items.Item(i).Selected = True
                            ' Removal goes through the selection. The row is selected, then
                            ' SelectedItems(0), the lowest-indexed selected row, is removed.
                            .SelectedItems(0).Remove()
                            ' Restarting from 0 means extra passes, but no row that moves into a
                            ' removed row's place is ever skipped.
                            i = 0
                        Else
                            i = i + 1
                        End If
                    Loop
                End If
                ' The serial counts whatever remains after the cleanup. For example, two kept rows
                ' give the first new article the text "3".
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(RsTemp("ProName") & "")
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(RsTemp("SubProName") & "")
                ' The codes go through Trim and then Val, so a null gives 0 rather than blank,
                ' unlike the names above.
                .Items(.Items.Count - 1).SubItems.Add(2).Text = Val(Trim(RsTemp("ProCode") & ""))
                .Items(.Items.Count - 1).SubItems.Add(3).Text = Val(Trim(RsTemp("SubCode") & ""))
                ' Unlike the other lists, zeros show as blank here. Weights keep three decimals
                ' and the amount two.
                .Items(.Items.Count - 1).SubItems.Add(4).Text = IIf(Val(Trim(RsTemp("Pieces") & "")) = 0, "", Val(Trim(RsTemp("Pieces") & "")))
                .Items(.Items.Count - 1).SubItems.Add(5).Text = IIf(Val(Trim(RsTemp("Weight") & "")) = 0, "", Format(Val(Trim(RsTemp("Weight") & "")), "0.000"))
                .Items(.Items.Count - 1).SubItems.Add(6).Text = IIf(Val(Trim(RsTemp("DiamondPcs") & "")) = 0, "", Val(Trim(RsTemp("DiamondPcs") & "")))
                .Items(.Items.Count - 1).SubItems.Add(7).Text = IIf(Val(Trim(RsTemp("DiamondWt") & "")) = 0, "", Format(Val(Trim(RsTemp("DiamondWt") & "")), "0.000"))
                .Items(.Items.Count - 1).SubItems.Add(8).Text = IIf(Val(Trim(RsTemp("StonePcs") & "")) = 0, "", Val(Trim(RsTemp("StonePcs") & "")))
                .Items(.Items.Count - 1).SubItems.Add(9).Text = IIf(Val(Trim(RsTemp("StoneWt") & "")) = 0, "", Format(Val(RsTemp("StoneWt") & ""), "0.000"))
                .Items(.Items.Count - 1).SubItems.Add(10).Text = IIf(Val(Trim(RsTemp("Amount") & "")) = 0, "", Format(Val(Trim(RsTemp("Amount") & "")), "0.00"))
                ' Remarks keep their text, trimmed, and a null gives blank.
                .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(RsTemp("Remarks") & "")
                ' The last entry always starts at 0.
                .Items(.Items.Count - 1).SubItems.Add(12).Text = 0

            End With
            ' r grows with each article, so the cleanup above runs only before the first one.
            r = r + 1
        Loop

        ' CusTotal runs whether or not any customer article was read.
        Call CusTotal()
        'Customer thing end
        ' Purchased begin
        RsTemp = conset.SKDATA("select DATEDIFF(d,isnull(StockDate,isnull(PlusDate,EstDate)),EstDate) StockDays,(Select top 1 Oper_ShName from " & MAINDB & ".dbo.Operator with (nolock) where Oper_Code=isnull(E.SalesMan,0)) OperShName,(Select SubShName from " & MAINDB & ".dbo.SubProduct with (nolock) where Procode=E.Procode and SubCode=E.SubCode)SubShName,(Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=E.ProCode) StockType,P.StockType ProName,(Select SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where Procode=E.Procode and SubCode=E.SubCode)SubProName,E.* from " & StrEstimate & "Estimate E left outer join " & MAINDB & ".dbo.StockType P on P.StockTypecode=E.ProCode where EstNo='" & Replace(MsfView.Rows(MsfView.Row).Item("BillNos") & "", "'", "''") & "'  and isnull(RefNo,0)=" & Val(MsfView.Rows(MsfView.Row).Item("RefNo") & "") & " and EstDate='" & Format(MsfView.Rows(MsfView.Row).Item("RDate"), "dd/MMM/yyyy") & "'  and RecIss='R' and isnull(de,'')<>'Y'  order by stoneline", TranCon)
        ' r restarts for the received rows, so its count covers both the sales-return and purchase
        ' rows of this query.
        r = 0
        ' Received lines come from the same estimate table. The StockType join is a left outer
        ' join, so rows with no matching stock type still load, with ProName null. In this query
        ' ProName is the stock type name, not a product name.
        Do While RsTemp.Read
            ' Received rows supply a customer code only when neither the sales rows nor the issued
            ' stones gave one.
            If Val(cuscode & "") = 0 Then cuscode = Val(RsTemp("cuscode") & "")
            If Trim(StrDueDate) = "" Then
                StrDueDate = Trim(RsTemp("DueDate") & "")
                If Trim(StrDueDate) <> "" Then
                    StrDueDate = Format(RsTemp("duedate"), "dd/MMM/yyyy")
                End If
            End If
            If Trim(OrderNo) = "" Then OrderNo = Trim(RsTemp("OrderNo") & "")
            ' Bill type SR, in any letter case and with spaces trimmed, goes to the sales-return
            ' grid. Every other received row, a blank bill type included, goes to the purchase
            ' grid.
            If UCase(Trim(RsTemp("BillType") & "")) = "SR" Then
                With MsfSR
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    StrTemp = ""
                    ' StrTemp keeps the tag ID through the next line, which reads TagNo directly,
                    ' so columns 78 and 1 still receive the tag ID.
                    If Not (RsTemp.Item("TagID") Is System.DBNull.Value) Then StrTemp = RsTemp("TagId")
                    ' The tag number is stored as a number here, while the sales grid keeps it as
                    ' text in the same column 73.
                    .Item(.Row, 73) = Val(RsTemp("TagNo") & "")
                    .Item(.Row, 78) = StrTemp
                    .Item(.Row, 1) = StrTemp
                    ' These three are read without a null test. & "" and Val turn a null into 0,
                    ' which then shows as 0.
                    .Item(.Row, 7) = IIf(Val(RsTemp("Wastage") & "") = 0, 0, Format(Val(RsTemp("Wastage") & ""), "0.000"))
                    .Item(.Row, 8) = IIf(Val(RsTemp("making") & "") = 0, 0, Format(Val(RsTemp("making") & ""), "0.00"))
                    .Item(.Row, 9) = IIf(Val(RsTemp("HM") & "") = 0, 0, Format(Val(RsTemp("HM") & ""), "0.00"))
                    StrTemp = ""
                    ' ProName can be null here because of the outer join, and the null test then
                    ' leaves it blank. For ProCode 7, the cell becomes "`7".
                    If Not (RsTemp.Item("ProName") Is System.DBNull.Value) Then StrTemp = RsTemp("ProName")
                    ' Same "name`code" form as the sales grid, with the stock type name in place
                    ' of the product name.
                    .Item(.Row, 10) = StrTemp & "`" & Val(RsTemp("ProCode") & "")
                    StrTemp = ""
                    If Not (RsTemp.Item("SubShName") Is System.DBNull.Value) Then StrTemp = RsTemp("SubShName")
                    ' Column 80 takes the sub-product short name as read, as in the sales grid.
                    .Item(.Row, 80) = StrTemp
                    ' SubProName is joined without a null test. & treats a null as empty, so a
                    ' missing name leaves just "`" and the code.
                    .Item(.Row, 11) = RsTemp("SubProName") & "`" & Val(RsTemp("SubCode") & "")
                    .Item(.Row, 12) = Val(RsTemp("Counter") & "")
                    .Item(.Row, 13) = Val(RsTemp("StoneLine") & "")
                    .Item(.Row, 14) = Format(Val(RsTemp("RateID") & ""), "0.00")
                    .Item(.Row, 15) = Val(RsTemp("TagType") & "")
                    .Item(.Row, 16) = Val(RsTemp("SalesMan") & "")
                    .Item(.Row, 17) = Val(RsTemp("SizeCode") & "")
                    .Item(.Row, 18) = Val(RsTemp("MCfix") & "")
                    .Item(.Row, 19) = Val(RsTemp("MCgm") & "")
                    .Item(.Row, 20) = Val(RsTemp("MCpcs") & "")
                    .Item(.Row, 21) = Val(RsTemp("MCper") & "")
                    .Item(.Row, 22) = Val(RsTemp("HMfix") & "")
                    .Item(.Row, 23) = Val(RsTemp("HMgm") & "")
                    .Item(.Row, 24) = Val(RsTemp("HMpcs") & "")
                    .Item(.Row, 25) = Val(RsTemp("HMper") & "")
                    .Item(.Row, 26) = Val(RsTemp("WasFix") & "")
                    .Item(.Row, 27) = Val(RsTemp("Wasgm") & "")
                    .Item(.Row, 28) = Val(RsTemp("WasPcs") & "")
                    .Item(.Row, 29) = Val(RsTemp("WasPer") & "")
                    ' Column 31 takes DiaWt here, whereas the sales grid fills column 31 with
                    ' DiamondWt.
                    .Item(.Row, 31) = Val(RsTemp("DiaWt") & "")
                    StrTemp = ""
                    If Not (RsTemp.Item("Pieces") Is System.DBNull.Value) Then StrTemp = RsTemp("Pieces")
                    .Item(.Row, 81) = IIf(Val(StrTemp) = 0, 0, Val(StrTemp))
                    ' Pieces go to column 6 as well as column 81, so both hold the same count.
                    .Item(.Row, 6) = IIf(Val(StrTemp) = 0, 0, Val(StrTemp))
                    StrTemp = ""
                    If Not (RsTemp.Item("GrsWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("GrsWeight")
                    .Item(.Row, 82) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                    .Item(.Row, 3) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                    StrTemp = ""
                    If Not (RsTemp.Item("LessWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("LessWeight")
                    .Item(.Row, 83) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                    .Item(.Row, 30) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                    .Item(.Row, 4) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                    StrTemp = ""
                    If Not (RsTemp.Item("NetWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("NetWeight")
                    .Item(.Row, 84) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                    .Item(.Row, 5) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                    ' The tag-minus-gross difference and its nonzero-tag test work the same as in
                    ' the sales grid, so a zero tag weight leaves column 85 unwritten.
                    StrTemp = Val(RsTemp("TagGrsWeight") & "") - Val(RsTemp("GrsWeight") & "")
                    If Val(RsTemp("TagGrsWeight") & "") <> 0 Then
                        .Item(.Row, 85) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                    End If
                    StrTemp = ""
                    If Not (RsTemp.Item("StoneAmt") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneAmt")
                    .Item(.Row, 86) = Val(StrTemp)
                    .Item(.Row, 32) = Val(StrTemp)
                    StrTemp = ""
                    If Not (RsTemp.Item("DiamondAmt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiamondAmt")
                    ' Column 33 takes DiamondAmt as a plain number, and a null gives 0.
                    .Item(.Row, 33) = Val(StrTemp)
                    .Item(.Row, 34) = Val(RsTemp("Rate") & "")
                    .Item(.Row, 35) = Trim(RsTemp("CategoryCode") & "")
                    ' GRate and SRate show two decimals, as in the sales grid, so a null reads
                    ' "0.00".
                    .Item(.Row, 40) = Format(Val(RsTemp("GRate") & ""), "0.00")
                    .Item(.Row, 41) = Format(Val(RsTemp("SRate") & ""), "0.00")
                    .Item(.Row, 42) = UCase(Trim(RsTemp("Metal") & ""))
                    .Item(.Row, 43) = Format(Val(RsTemp("StoneTax") & ""), "0.00")
                    .Item(.Row, 44) = Format(Val(RsTemp("DiamondTax") & ""), "0.00")
                    ' Column 45 is always SR, since only SR rows reach this branch.
                    .Item(.Row, 45) = "SR"

                    StrTemp = ""
                    If Not (RsTemp.Item("HM") Is System.DBNull.Value) Then StrTemp = RsTemp("HM")
                    .Item(.Row, 87) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))

                    StrTemp = ""
                    If Not (RsTemp.Item("Rate") Is System.DBNull.Value) Then StrTemp = RsTemp("Rate")
                    .Item(.Row, 89) = Val(StrTemp)
                    StrTemp = ""
                    If Not (RsTemp.Item("Amount") Is System.DBNull.Value) Then StrTemp = RsTemp("Amount")
                    .Item(.Row, 90) = Format(Val(StrTemp), "0.00")
                    .Item(.Row, 92) = Format(Val(StrTemp), "0.00")
                    .Item(.Row, 36) = Format(Val(StrTemp), "0.00")
                    ' TaxPer is stored as a plain number, placed between the amount and tax
                    ' columns as in the sales grid.
                    .Item(.Row, 37) = Val(RsTemp("TaxPer") & "")
                    StrTemp = ""
                    If Not (RsTemp.Item("Tax") Is System.DBNull.Value) Then StrTemp = RsTemp("Tax")
                    .Item(.Row, 93) = Format(Val(StrTemp), "0.00")
                    .Item(.Row, 38) = Format(Val(StrTemp), "0.00")
                    StrTemp = ""
                    If Not (RsTemp.Item("Total") Is System.DBNull.Value) Then StrTemp = RsTemp("Total")
                    .Item(.Row, 94) = Format(Val(StrTemp), "0.00")
                    .Item(.Row, 39) = Format(Val(StrTemp), "0.00")
                    StrTemp = ""
                    If Not (RsTemp.Item("SalesMan") Is System.DBNull.Value) Then StrTemp = RsTemp("SalesMan")
                    .Item(.Row, 95) = Val(StrTemp)
                    ' The operator name uses the same TOP 1 lookup as the sales grid, so an
                    ' unknown salesman leaves column 97 blank.
                    .Item(.Row, 97) = Trim(RsTemp("OperShName") & "")
                    StrTemp = ""
                    If Not (RsTemp.Item("RecIss") Is System.DBNull.Value) Then StrTemp = RsTemp("RecIss")
                    ' This is always R, because the query keeps only RecIss 'R' rows.
                    .Item(.Row, 46) = UCase(Trim(StrTemp))

                    .Item(.Row, 47) = Val(RsTemp("Purity") & "")
                    .Item(.Row, 48) = Val(RsTemp("PureWeight") & "")

                    .Item(.Row, 49) = Val(RsTemp("DiaWt") & "")
                    .Item(.Row, 50) = Val(RsTemp("DiaWtCt") & "")
                    .Item(.Row, 51) = Val(RsTemp("DiaWtGm") & "")

                    .Item(.Row, 52) = Val(RsTemp("StnWt") & "")
                    .Item(.Row, 53) = Val(RsTemp("StnWtCt") & "")
                    .Item(.Row, 54) = Val(RsTemp("StnWtGm") & "")

                    ' OpenCloseSet is upper-cased here, so "y" and "Y" both end up as "Y", while
                    ' the sales grid keeps the stored case.
                    .Item(.Row, 55) = UCase(Trim(RsTemp("OpenCloseSet") & ""))
                    .Item(.Row, 56) = Val(RsTemp("SalesCode") & "")
                    .Item(.Row, 57) = Val(RsTemp("STaxCode") & "")
                    .Item(.Row, 58) = Trim(RsTemp("DealerTagID") & "")
                    .Item(.Row, 59) = Trim(RsTemp("Remarks") & "")

                    ' Maker goes through Val here, so a value with no leading digits shows as 0
                    ' rather than its text.
                    .Item(.Row, 72) = Val(RsTemp("Maker") & "")
                    ' Certificate is upper-cased in this grid, while the sales grid keeps its
                    ' stored case.
                    .Item(.Row, 74) = UCase(Trim(RsTemp("Certificate") & ""))
                    ' PC is stored as a plain number here, not in the "0.00" form used in the
                    ' sales grid.
                    .Item(.Row, 75) = Val(RsTemp("PC") & "")


                    ' The purchase-rate block fills columns 105 to 124 with the same fields and
                    ' null handling as the sales grid.
                    .Item(.Row, 105) = UCase(Trim(RsTemp("PPrg") & ""))
                    .Item(.Row, 106) = Val(RsTemp("PurRate") & "")
                    .Item(.Row, 107) = Val(RsTemp("PPurity") & "")
                    .Item(.Row, 108) = Val(RsTemp("PRate") & "")

                    .Item(.Row, 109) = Val(RsTemp("PWasPer") & "")
                    .Item(.Row, 110) = Val(RsTemp("PWasGm") & "")
                    .Item(.Row, 111) = Val(RsTemp("PWasFix") & "")
                    .Item(.Row, 112) = Val(RsTemp("PWasPcs") & "")

                    .Item(.Row, 113) = Val(RsTemp("PMCPer") & "")
                    .Item(.Row, 114) = Val(RsTemp("PMCGm") & "")
                    .Item(.Row, 115) = Val(RsTemp("PMCFix") & "")
                    .Item(.Row, 116) = Val(RsTemp("PMCPcs") & "")

                    .Item(.Row, 117) = Val(RsTemp("PHMPer") & "")
                    .Item(.Row, 118) = Val(RsTemp("PHMGm") & "")
                    .Item(.Row, 119) = Val(RsTemp("PHMFix") & "")
                    .Item(.Row, 120) = Val(RsTemp("PHMPcs") & "")

                    ' As in the sales grid, a null stock or plus date leaves its column as it was.
                    If Trim(RsTemp("StockDate") & "") <> "" Then .Item(.Row, 121) = Format(RsTemp("StockDate"), "dd/MMM/yyyy")
                    If Trim(RsTemp("PlusDate") & "") <> "" Then .Item(.Row, 122) = Format(RsTemp("PlusDate"), "dd/MMM/yyyy")
                    .Item(.Row, 123) = Val(RsTemp("StockDays") & "")
                    .Item(.Row, 124) = Val(RsTemp("WholeSale3") & "")
                    ' Column 76 repeats the stone line from column 13.
                    .Item(.Row, 76) = Val(RsTemp("StoneLine") & "")
                    .Item(.Row, 98) = UCase(Trim(RsTemp("DiscFlag") & ""))
                    .Item(.Row, 99) = Val(RsTemp("DiscVal") & "")
                    ' In this grid column 100 holds the customer code, whereas in MsfSA the same
                    ' column holds tax before discount.
                    .Item(.Row, 100) = Val(RsTemp("CusCode") & "")
                End With
            Else
                With MsfPU
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    StrTemp = ""
                    ' StockType here comes from the TOP 1 subquery, not from the joined row, so it
                    ' is filled whenever any stock type has this code.
                    If Not (RsTemp.Item("StockType") Is System.DBNull.Value) Then StrTemp = RsTemp("StockType")
                    ' Column 1 takes the stock type name from the TOP 1 lookup and stays blank
                    ' when none matches.
                    .Item(.Row, 1) = Trim(StrTemp)
                    StrTemp = ""
                    ' Only the trimmed, upper-cased bill type chooses the two labels, so "pup" and
                    ' "PUP " both give cash by %.
                    If Not (RsTemp.Item("BillType") Is System.DBNull.Value) Then StrTemp = RsTemp("BillType")
                    ' The bill type sets the mode and the basis: PUP is cash by %, PUR cash by
                    ' rate, EXP exchange by %, and EXR exchange by rate. Any other value, blank
                    ' included, falls back to cash by rate.
                    If UCase(Trim(StrTemp)) = "PUP" Then
                        ' Column 2 holds the mode and column 3 the basis. Both are set together on
                        ' every branch, so neither is ever left from an earlier row.
                        .Item(.Row, 2) = "CASH" : .Item(.Row, 3) = "By %"
                    ElseIf UCase(Trim(StrTemp)) = "PUR" Then
                        .Item(.Row, 2) = "CASH" : .Item(.Row, 3) = "By Rate"
                    ElseIf UCase(Trim(StrTemp)) = "EXP" Then
                        .Item(.Row, 2) = "EXCHANGE" : .Item(.Row, 3) = "By %"
                    ElseIf UCase(Trim(StrTemp)) = "EXR" Then
                        .Item(.Row, 2) = "EXCHANGE" : .Item(.Row, 3) = "By Rate"
                    Else
                        ' An unknown or blank bill type still gives a complete row, labelled cash
                        ' by rate.
                        .Item(.Row, 2) = "CASH" : .Item(.Row, 3) = "By Rate"
                    End If
                    StrTemp = ""
                    If Not (RsTemp.Item("Pieces") Is System.DBNull.Value) Then StrTemp = RsTemp("Pieces")
                    ' Pieces round to a whole number, so 2.6 would show as "3", and a zero shows
                    ' as 0.
                    .Item(.Row, 5) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0"))
                    StrTemp = ""
                    If Not (RsTemp.Item("GrsWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("GrsWeight")
                    .Item(.Row, 6) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                    StrTemp = ""
                    If Not (RsTemp.Item("LessWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("LessWeight")
                    .Item(.Row, 7) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                    StrTemp = ""
                    If Not (RsTemp.Item("StoneWt") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneWt")
                    ' Columns follow the purchase grid's layout rather than the query's order:
                    ' stone weight in 26, purity in 8, pure weight in 9 and net weight in 11.
                    .Item(.Row, 26) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                    StrTemp = ""
                    If Not (RsTemp.Item("Purity") Is System.DBNull.Value) Then StrTemp = RsTemp("Purity")
                    ' Purity shows two decimals, so 91.6 becomes "91.60".
                    .Item(.Row, 8) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))
                    StrTemp = ""
                    If Not (RsTemp.Item("PureWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("PureWeight")
                    .Item(.Row, 9) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))
                    StrTemp = ""
                    If Not (RsTemp.Item("NetWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("NetWeight")
                    .Item(.Row, 11) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.000"))

                    StrTemp = ""
                    If Not (RsTemp.Item("Making") Is System.DBNull.Value) Then StrTemp = RsTemp("Making")
                    .Item(.Row, 12) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))

                    StrTemp = ""
                    If Not (RsTemp.Item("Rate") Is System.DBNull.Value) Then StrTemp = RsTemp("Rate")
                    .Item(.Row, 13) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))

                    StrTemp = ""
                    If Not (RsTemp.Item("Amount") Is System.DBNull.Value) Then StrTemp = RsTemp("Amount")
                    ' As with the weights, zero amounts, tax and totals show as 0 rather than
                    ' "0.00".
                    .Item(.Row, 14) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))

                    StrTemp = ""
                    If Not (RsTemp.Item("Tax") Is System.DBNull.Value) Then StrTemp = RsTemp("Tax")
                    .Item(.Row, 15) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))

                    StrTemp = ""
                    If Not (RsTemp.Item("Total") Is System.DBNull.Value) Then StrTemp = RsTemp("Total")
                    .Item(.Row, 16) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))

                    StrTemp = ""
                    ' The operator's short name goes to column 17, and the salesman code to column
                    ' 27.
                    If Not (RsTemp.Item("OperShName") Is System.DBNull.Value) Then StrTemp = RsTemp("OperShName")
                    .Item(.Row, 17) = Trim(StrTemp)

                    StrTemp = ""
                    If Not (RsTemp.Item("Metal") Is System.DBNull.Value) Then StrTemp = RsTemp("Metal")
                    ' Metal keeps its stored case here, unlike the upper-cased metal in the sales
                    ' and return grids.
                    .Item(.Row, 18) = StrTemp

                    StrTemp = ""
                    If Not (RsTemp.Item("CateGoryCode") Is System.DBNull.Value) Then StrTemp = RsTemp("CateGoryCode")
                    .Item(.Row, 19) = StrTemp

                    StrTemp = ""
                    If Not (RsTemp.Item("TaxPer") Is System.DBNull.Value) Then StrTemp = RsTemp("TaxPer")
                    .Item(.Row, 20) = IIf(Val(StrTemp) = 0, 0, Format(Val(StrTemp), "0.00"))

                    StrTemp = ""
                    If Not (RsTemp.Item("SalesCode") Is System.DBNull.Value) Then StrTemp = RsTemp("SalesCode")
                    .Item(.Row, 21) = Val(StrTemp)
                    StrTemp = ""
                    If Not (RsTemp.Item("STaxCode") Is System.DBNull.Value) Then StrTemp = RsTemp("STaxCode")
                    .Item(.Row, 22) = Val(StrTemp)
                    StrTemp = ""
                    If Not (RsTemp.Item("ProCode") Is System.DBNull.Value) Then StrTemp = RsTemp("ProCode")
                    ' Column 23 holds ProCode, the same code the StockType lookup and join matched
                    ' on.
                    .Item(.Row, 23) = Val(StrTemp)

                    StrTemp = ""
                    If Not (RsTemp.Item("Remarks") Is System.DBNull.Value) Then StrTemp = RsTemp("Remarks")
                    .Item(.Row, 24) = Trim(StrTemp)
                    StrTemp = ""
                    If Not (RsTemp.Item("SalesMan") Is System.DBNull.Value) Then StrTemp = RsTemp("SalesMan")
                    .Item(.Row, 27) = Val(StrTemp)

                End With
            End If
            ' r counts every received row, whichever grid it went to.
            r = r + 1
        Loop
        ' Like the issued-stone query, this one returns two ProName columns, and both read the
        ' Product row of StoneProCode. Unlike that query, it asks for no operator name, so these
        ' rows carry no OperShName.
        RsTemp = conset.SKDATA("select DATEDIFF(d,isnull(StockDate,isnull(PlusDate,EstDate)),EstDate) StockDays,P.ProName,P.Metal,(Select SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where Procode=E.StoneProcode and SubCode=E.StoneSubCode)SubProName,(Select ProName from " & MAINDB & ".dbo.Product with (nolock) where Procode=E.StoneProcode) ProName,E.* from " & StrEstimate & "EstimateStone E Left Outer join " & MAINDB & ".dbo.Product P with (nolock) on P.Procode=E.StoneProCode where EstNo='" & Replace(MsfView.Rows(MsfView.Row).Item("BillNos") & "", "'", "''") & "'  and isnull(RefNo,0)=" & Val(MsfView.Rows(MsfView.Row).Item("RefNo") & "") & " and EstDate='" & Format(MsfView.Rows(MsfView.Row).Item("RDate"), "dd/MMM/yyyy") & "'  and RecIss='R'   and isnull(de,'')<>'Y'  order by stoneline", TranCon)
        ' r restarts for the received stones.
        r = 0
        ' Stones of the received lines. The left outer join keeps stones whose StoneProCode has no
        ' product, leaving their name and metal empty.
        Do While RsTemp.Read
            ' Received stones are the last source for the customer code, due date and order
            ' number, so they fill these only when every earlier query left them blank.
            If Val(cuscode & "") = 0 Then cuscode = Val(RsTemp("cuscode") & "")
            If Trim(StrDueDate) = "" Then
                StrDueDate = Trim(RsTemp("DueDate") & "")
                If Trim(StrDueDate) <> "" Then
                    StrDueDate = Format(RsTemp("duedate"), "dd/MMM/yyyy")
                End If
            End If

            If Trim(OrderNo) = "" Then OrderNo = Trim(RsTemp("OrderNo") & "")
            ' Each received stone adds one LstPurStone item, laid out like LstStone up to the
            ' entry added as 36.
            With LstPurStone
                .Items.Add(.Items.Count + 1)
                StrTemp = ""
                ' The tag number is written both here and again as the entry added as 34.
                If Not (RsTemp.Item("TagNo") Is System.DBNull.Value) Then StrTemp = RsTemp("TagNo")
                ' The first entry holds TagNo here, as in LstSales, not TagID as in LstStone.
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Home") Is System.DBNull.Value) Then StrTemp = RsTemp("Home")
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("ProCode") Is System.DBNull.Value) Then StrTemp = RsTemp("ProCode")
                ' Codes go through Val here, so a null gives 0, while LstStone keeps the same
                ' fields as text.
                .Items(.Items.Count - 1).SubItems.Add(2).Text = Val(Trim(StrTemp))
                StrTemp = ""
                If Not (RsTemp.Item("SubCode") Is System.DBNull.Value) Then StrTemp = RsTemp("SubCode")
                .Items(.Items.Count - 1).SubItems.Add(3).Text = Val(Trim(StrTemp))
                StrTemp = ""
                If Not (RsTemp.Item("Pieces") Is System.DBNull.Value) Then StrTemp = RsTemp("Pieces")
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(StrTemp), "0")
                StrTemp = ""
                If Not (RsTemp.Item("GrsWeight") Is System.DBNull.Value) Then StrTemp = RsTemp("GrsWeight")
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Format(Val(StrTemp), "0.000")
                StrTemp = ""
                If Not (RsTemp.Item("Rate") Is System.DBNull.Value) Then StrTemp = RsTemp("Rate")
                .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("Amount") Is System.DBNull.Value) Then StrTemp = RsTemp("Amount")
                .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                ' When no product matches StoneProCode, ProName is null, so the entry reads "`"
                ' and the code after Trim.
                If Not (RsTemp.Item("StoneProcode") Is System.DBNull.Value) Then StrTemp = RsTemp("ProName") & Space(100) & "`" & RsTemp("stoneProcode")
                .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StoneSubcode") Is System.DBNull.Value) Then StrTemp = RsTemp("SubProName") & Space(100) & "`" & RsTemp("stoneSubcode")
                .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SalesMan") Is System.DBNull.Value) Then StrTemp = RsTemp("SalesMan")
                .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StoneCalc") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneCalc")
                .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Stoneline") Is System.DBNull.Value) Then StrTemp = RsTemp("Stoneline")
                .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("Metal") Is System.DBNull.Value) Then StrTemp = RsTemp("Metal")
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("CategoryCode") Is System.DBNull.Value) Then StrTemp = RsTemp("CategoryCode")
                .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("TaxPer") Is System.DBNull.Value) Then StrTemp = RsTemp("TaxPer")
                .Items(.Items.Count - 1).SubItems.Add(15).Text = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("Tax") Is System.DBNull.Value) Then StrTemp = RsTemp("Tax")
                .Items(.Items.Count - 1).SubItems.Add(16).Text = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("Total") Is System.DBNull.Value) Then StrTemp = RsTemp("Total")
                .Items(.Items.Count - 1).SubItems.Add(17).Text = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("BillType") Is System.DBNull.Value) Then StrTemp = RsTemp("BillType")
                .Items(.Items.Count - 1).SubItems.Add(18).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("RecIss") Is System.DBNull.Value) Then StrTemp = RsTemp("RecIss")
                ' Because of the RecIss 'R' filter, this entry holds "R" after Trim.
                .Items(.Items.Count - 1).SubItems.Add(19).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("DiaStnWt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiaStnWt")
                .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DiaStnWtCt") Is System.DBNull.Value) Then StrTemp = RsTemp("DiaStnWtCt")
                .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DiaStnWtGm") Is System.DBNull.Value) Then StrTemp = RsTemp("DiaStnWtGm")
                .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("OpenCloseSet") Is System.DBNull.Value) Then StrTemp = RsTemp("OpenCloseSet")
                .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SalesCode") Is System.DBNull.Value) Then StrTemp = RsTemp("SalesCode")
                .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("STaxCode") Is System.DBNull.Value) Then StrTemp = RsTemp("STaxCode")
                .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Counter") Is System.DBNull.Value) Then StrTemp = RsTemp("Counter")
                .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("SizeCode") Is System.DBNull.Value) Then StrTemp = RsTemp("SizeCode")
                .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StSizeCode") Is System.DBNull.Value) Then StrTemp = RsTemp("StSizeCode")
                .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(StrTemp)
                StrTemp = ""

                If Not (RsTemp.Item("TagType") Is System.DBNull.Value) Then StrTemp = RsTemp("TagType")
                .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("StTagType") Is System.DBNull.Value) Then StrTemp = RsTemp("StTagType")
                .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(StrTemp)

                StrTemp = ""
                If Not (RsTemp.Item("DealerTagID") Is System.DBNull.Value) Then StrTemp = RsTemp("DealerTagID")
                .Items(.Items.Count - 1).SubItems.Add(31).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Remarks") Is System.DBNull.Value) Then StrTemp = RsTemp("Remarks")
                .Items(.Items.Count - 1).SubItems.Add(32).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Maker") Is System.DBNull.Value) Then StrTemp = RsTemp("Maker")
                .Items(.Items.Count - 1).SubItems.Add(33).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("TagNo") Is System.DBNull.Value) Then StrTemp = RsTemp("TagNo")
                .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("Certificate") Is System.DBNull.Value) Then StrTemp = RsTemp("Certificate")
                .Items(.Items.Count - 1).SubItems.Add(35).Text = Trim(StrTemp)
                StrTemp = ""
                If Not (RsTemp.Item("PC") Is System.DBNull.Value) Then StrTemp = RsTemp("PC")
                .Items(.Items.Count - 1).SubItems.Add(36).Text = Format(Val(StrTemp), "0.00")
                StrTemp = ""
                If Not (RsTemp.Item("StoneLine") Is System.DBNull.Value) Then StrTemp = RsTemp("StoneLine")
                ' The entry added as 37 repeats the stone line. The entries added as 38 and 40
                ' start blank, and the one added as 39 starts at 0.
                .Items(.Items.Count - 1).SubItems.Add(37).Text = Val(StrTemp)
                .Items(.Items.Count - 1).SubItems.Add(38).Text = ""
                ' This entry starts at 0, while its neighbours start blank.
                .Items(.Items.Count - 1).SubItems.Add(39).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(40).Text = ""
                StrTemp = ""
                If Not (RsTemp.Item("AmtBeforeDisc") Is System.DBNull.Value) Then StrTemp = RsTemp("AmtBeforeDisc")
                ' Only the amount has a stored before-discount value here, and it falls back to
                ' SubItems(8), the amount. Tax and total before discount are always copied from
                ' the current tax and total in SubItems(17) and (18) and are never read from the
                ' table.
                If Val(StrTemp) = 0 Then StrTemp = Val(.Items(.Items.Count - 1).SubItems(8).Text)
                ' The value is written through Val, so it loses trailing decimals. Both a stored
                ' 1200.00 and the fallback 250.00 come out without them, as "1200" and "250".
                .Items(.Items.Count - 1).SubItems.Add(41).Text = Val(StrTemp)
                .Items(.Items.Count - 1).SubItems.Add(42).Text = .Items(.Items.Count - 1).SubItems(17).Text
                .Items(.Items.Count - 1).SubItems.Add(43).Text = .Items(.Items.Count - 1).SubItems(18).Text
                StrTemp = ""
            End With
            ' r counts the received stones and is not read again in this method.
            r = r + 1
        Loop
        ' Purchased end
        TxtCusCode.Text = cuscode
        ' Serial numbers are refreshed once all rows are in, for the sales and purchase grids.
        ' MsfSR is not passed here.
        SnoFill(MsfSA)
        SnoFill(MsfPU)
        ' Totals are computed once, after every list and grid is loaded, with calc1 before calcS.
        Call calc1()
        Call calcS()

        ' ViewAddress is False only for this call of the customer-code key handler. It is set True
        ' afterwards, whatever it held before.
        ViewAddress = False
        ' The key handler is called directly rather than through a key press, after TxtCusCode
        ' already holds the loaded customer code.
        TxtCusCode_KeyDown(TxtCusCode, E1)
        ViewAddress = True
        ' The bill date, number and staff name come from the view row, not from the estimate rows.
        ' The formatted date string is converted back into the picker's date.
        DtpBillDate.Value = Format(MsfView.Rows(MsfView.Row).Item("RDate"), "dd/MMM/yyyy")
        ' The number comes from the BillNo column through Val, separate from the BillNos value
        ' used as the query key.
        TxtRecIssNo.Text = Val(MsfView.Rows(MsfView.Row).Item("BillNo") & "")
        ' The staff name is trimmed, and a null cell gives blank.
        TxtStaffName.Text = Trim(MsfView.Rows(MsfView.Row).Item("StaffName") & "")
        ' Row and Col are set to their own values before focus returns, leaving the same cell
        ' current.
        MsfView.Row = MsfView.Row
        MsfView.Col = MsfView.Col
        ' Focus goes back to the view grid rather than staying on the fields just filled.
        MsfView.Focus()
    End Sub

End Class
