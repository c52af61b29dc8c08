' Loads one finished bill and prints it. The bill's reference number, bill number, type, year
' control and date are read from SupSalPrint.txt, and the queries against the bill's item, stone,
' collection, outstanding and gift-coupon rows all filter on those values. Collection rows and
' item rows are copied by SELECT ... INTO into two work tables whose names end in Node_ID. Those
' tables are then read back over separate connections and bound to the grids DataColl, MsfC,
' DataSalView, MsfS and MsfP. The company code chooses between laser printing through
' print-document components and a text bill written to SKBill.txt by CompanyHead and DetailsPrint.
' Shared Prn fields, tax arrays and flags are reset and filled here before any Print call, so they
' hold this bill's values when printing starts.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits Form

#Region "Print"
    ''' <summary>
    ''' Works through one bill in a fixed order: choose laser or text output, read the bill keys
    ''' from file, rebuild and show the two work tables, gather totals and tax lines, then print. A
    ''' failed SELECT ... INTO stops the run after a message. In the laser path, cancelling the
    ''' print dialog exits before anything is printed.
    ''' </summary>
    Private Sub RecPrint()
        Dim Dsql As SqlConnection, Dsql1 As SqlConnection
        Dim DaSalView1 As SqlDataAdapter, DaSalViewS As SqlDataAdapter, DaSalViewP1 As SqlDataAdapter, DaSalViewP As SqlDataAdapter, DaSalViewS1 As SqlDataAdapter
        Dim DsSalView1 As DataSet, DsSalViewS As DataSet, DsSalViewP1 As DataSet, DsSalViewP As DataSet, DsSalViewS1 As DataSet
        Dim FileLine As Integer
        Dim MyDataReader As SqlDataReader, Str As String, Capty As String
        ' Reference and bill numbers are parsed with CDbl, so a non-numeric value in the file
        ' raises an error before any query runs.
        Dim TxtPrnRefNo As Double, TxtPrnBillNo As Double
        Dim TxtPrnBillType As String, TxtPrnYearControl As String
        Dim StrDate As Date
        Dim StoneDetailss() As String
        Dim Wts As Double, VAs As Double, MCs As Double, Discs As Double, HMs As Double, Tots As Double
        Dim i As Integer, ii As Integer, r As Integer, s As Integer, cnt1 As Integer
        Dim HCell, HCell1 As DataGridViewCellStyle
        Dim QR As Color
        ' LazerPrint and BillRem live outside this method and are reset on each call, so a choice
        ' or remark from the previous bill cannot carry over.
        LazerPrint = False
        BillRem = ""
        ' Codes in this first list always print by laser with no question asked.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            LazerPrint = True
        Else
            ' Codes in this list take the empty branch and keep LazerPrint False, so they always
            ' get the text bill. Because this test runs before the next one, a code that also
            ' appears in the next list (IIIII, RRRRR, JJJJJ) is settled here.
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                ' Codes in this second list also print by laser without asking.
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
                    LazerPrint = True
                Else
                    ' Any other code lets the operator choose, and answering No leaves the text
                    ' bill path.
                    If MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + vbYesNo, "J.Doe") = MsgBoxResult.Yes Then
                        LazerPrint = True
                    End If
                End If
            End If
        End If
        Str = ""
        ' StoneDetailss gets six slots, indexes 0 to 5.
        ReDim StoneDetailss(5)
        ' The running totals start at zero for each bill.
        Wts = 0.0
        VAs = 0.0
        MCs = 0.0
        Discs = 0.0
        HMs = 0.0
        Wts = 0.0
        VAs = 0.0
        MCs = 0.0
        Discs = 0.0
        Tots = 0.0
        ' SupSalPrint.txt in SKCurDir carries the keys of the bill to print, one per line, with
        ' each value after the first colon. The file must exist. It is read on file number 1,
        ' which is closed again before the text bill path reuses that number.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        FileLine = 0
        TxtPrnYearControl = ""
        SALES = False
        PURCHASE = False
        Do While Not EOF(1)
            ' Only the first five lines are used, and any further lines are read and ignored. If a
            ' line has no colon, InStr returns 0 and Mid starts at 1, so the whole line becomes
            ' the value.
            FileLine = FileLine + 1
            ap = LineInput(1)
            If FileLine = 1 Then
                TxtPrnRefNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
                PrnRefNo = TxtPrnRefNo
            ElseIf FileLine = 2 Then
                TxtPrnBillNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
                PrnBillNo = TxtPrnBillNo
            ElseIf FileLine = 3 Then
                TxtPrnBillType = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillType = TxtPrnBillType
            ElseIf FileLine = 4 Then
                TxtPrnYearControl = Mid(ap, InStr(1, ap, ":") + 1)
                PrnYearControl = TxtPrnYearControl
                ' The raw year control goes to PrnYearControl first. Only the local copy has its
                ' single quotes doubled, because that copy is pasted inside quoted SQL literals
                ' below.
                TxtPrnYearControl = Replace(TxtPrnYearControl, "'", "''")
            ElseIf FileLine = 5 Then
                ' The bill date is parsed with CDate and stored in PrnBillDate as dd/MMM/yyyy
                ' text. StrDate is assigned that text, which converts back to a Date, and every
                ' query formats it the same way again for its rdate filter.
                StrDate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
                PrnBillDate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        Loop
        ' Closing here frees file number 1 for SKBill.txt in the text bill path.
        FileClose(1)
        ' PrnBillUpTime stays empty unless the branch query below returns a row.
        PrnBillUpTime = ""
        ' Only these two codes check for gift coupons on the same bill. The coupon print runs only
        ' if a row exists, the operator answers Yes and then confirms the print dialog.
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Then
            Str = "select * from GiftCoupon C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' "
            MyDataReader = SKDATA(Str, TranCon)
            If MyDataReader.Read Then
                ' AndAlso skips the print dialog entirely after a No.
                If MsgBox("Do You Want Gift Coupon Print", MsgBoxStyle.Question + vbYesNo, "J.Doe") = MsgBoxResult.Yes AndAlso SKPrintDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    SKGiftCouponPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                    SKGiftCouponPrint.PrinterSettings.Copies = 1
                    SKGiftCouponPrint.Print()
                End If
            End If
        End If

        ' Capty names the item table for the later queries: JewelOrder for order or repair
        ' booking, Sales otherwise. The stone query appends 'Stone' to it. The leading space does
        ' no harm because the name is always pasted after 'from '.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            Capty = " JewelOrder"
        Else
            Capty = " Sales"
        End If
        ' One row comes back per YearControl and Branch pair on the bill, carrying the latest
        ' UpTime and that branch's company prefix from the main database.
        Str = "select distinct max(UpTime) UpTime,YearControl,Branch,(Select Top 1 CompanyPreFix from " & MAINDB & ".Dbo.Branch with (nolock) where Branchcode=C.Branch) CompPreFix from " & Capty & " C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' group by YearControl,Branch"
        Dim StartYearPrefix As String = ""
        MyDataReader = SKDATA(Str, TranCon)
        Dim BrCount As Integer = 0
        While MyDataReader.Read
            ' The loop counts rows and keeps the last row's values. PrnBillUpTime is formatted as
            ' 12-hour time, so 14:05 becomes 02:05 PM.
            BrCount += 1
            StrCompanyPrefix = UCase(Trim(MyDataReader("CompPreFix") & ""))
            StartYearPrefix = UCase(Trim(MyDataReader("YearControl") & ""))
            PrnBillUpTime = Format(MyDataReader("UpTime"), "hh:mm tt")
        End While
        ' A company prefix is used only when the bill sits in exactly one branch and year; zero
        ' rows or several rows clear it.
        If BrCount <> 1 Then
            StrCompanyPrefix = ""
        End If
        If Trim(StrCompanyPrefix) <> "" Then
            ' The year part is characters 3 and 4 of the year control, then a dash, then that
            ' number plus one. For example, characters '23' give '23-24', and a prefix 'AB'
            ' becomes 'AB/23-24/'. With an empty prefix this step is skipped, and the empty text
            ' is later pasted into the SQL as a blank StrCompanyPrefix column.
            StartYearPrefix = Mid(Trim(StartYearPrefix), 3, 2) & "-" & Format(Val(Mid(Trim(StartYearPrefix), 3, 2)) + 1, "##")
            StrCompanyPrefix = StrCompanyPrefix & "/" & StartYearPrefix & "/"
        End If
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            Str = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' and flag not in('RO','LS','S','T') group By RecIss,Flag Order by Details "
        Else
            Str = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "'  and flag not in('RO','S','T','LS','P','SA','SR')  group By RecIss,Flag Order by Details "
        End If
        ' Cash denomination printing stays off unless the operator asks for it in the laser path
        ' below. CashDenominationStr holds the same bill filter, starting with ' and ', so it can
        ' be appended to another WHERE clause.
        PrintCashDenomination = 0
        PrnCashDenomination = False
        CashDenominationStr = " and refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' "
        ' Each workstation has its own pair of work tables, named with Node_ID. These calls run
        ' before the SELECT ... INTO statements below; in SQL Server, SELECT ... INTO fails when
        ' the target table already exists.
        SKCLEAR("SKOrdSPrint" & Trim(Node_ID), RepTranCon)
        SKCLEAR("SKOrdCPrint" & Trim(Node_ID), RepTranCon)
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            ' For bookings, collection rows are summed per RecIss and flag. RO and LS are left out
            ' because they are read separately further down for round-off and discount; S and T
            ' are left out as well. Sno fixes the display order: CH 0, R 1, Q 2, O 3, any other
            ' flag 998, C 999. For example, rows for C, Q and CH list as CH, Q, C.
            Str = "select (case when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details  into " & RepTranDB & ".Dbo.SKOrdCPrint" & Trim(Node_ID) & " from collection C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' and flag not in('RO','LS','S','T') group By RecIss,Flag Order by sno,Details "
        Else
            ' For sales, the collection table is built as a UNION ALL of five parts with the same
            ' columns, led by the company prefix. This first part sums every flag that no later
            ' part handles, and CR gets Sno 1000 so it lists after C. The INTO on this first
            ' SELECT creates the work table from the whole union.
            Str = "select '" & StrCompanyPrefix & "' StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details  into " & RepTranDB & ".Dbo.SKOrdCPrint" & Trim(Node_ID) & " from collection C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "'  and flag not in('RO','S','T','LS','P','SA','SR','CH','R','O','Q','OR')  group By RecIss,Flag  "
            Str = Str + " Union All "
            ' CH rows are grouped per SavNo instead of per flag, so each SavNo gets its own line,
            ' shown as the flag detail, a dash and the SavNo.
            Str = Str & " select '" & StrCompanyPrefix & "' StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) + '-' + isnull(SavNo,'')  COLLATE Latin1_General_CI_AI Details from collection C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "'  and flag in('CH')  group By RecIss,Flag,isnull(SavNo,'') "
            Str = Str + " Union All "
            ' OR rows are grouped per OrderNo. The detail adds the RecIssNo and RDate (style 103,
            ' dd/mm/yyyy) of a JewelOrder row with that OrderNo that is not marked deleted, or
            ' nothing if no such row exists.
            Str = Str & " select '" & StrCompanyPrefix & "' StrCompanyPrefix,(case when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) + ' ADVANCE NO : ' +  isnull((select Top 1 cast(isnull(RecIssNo,0) as varchar(50)) + ' DT : ' + convert(varchar,RDate,103) from JewelOrder where OrderNo=isnull(C.OrderNo,'') and isnull(de,'')<>'Y'),'') Details from collection C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "'  and flag in('OR')  group By RecIss,Flag,isnull(OrderNo,'') "
            Str = Str + " Union All "
            ' Q rows become one line per cheque number and remarks, shown as 'CHEQUE
            ' <remarks>-<number>'.
            Str = Str & " select '" & StrCompanyPrefix & "' StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CHEQUE' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details from collection C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "'  and flag in('Q')  group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
            Str = Str + " Union All "
            ' R and O rows are grouped the same way. R rows get a 'CARD' prefix, while O rows
            ' start with a blank because the CASE gives '' for O.
            Str = Str & " select '" & StrCompanyPrefix & "' StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CARD' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details from collection C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "'  and flag in('R','O')  group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,'') "
            ' This ORDER BY applies to the whole union, so lines follow Sno and then Details.
            Str = Str + " Order by sno,Details "
        End If
        ' SKCREATE is given the statement and TranCon. The target is qualified with RepTranDB, so
        ' the table is created in that database. A False result only shows a message, and the rest
        ' of the print is skipped.
        If Not SKCREATE(Str, TranCon) Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe")
        Else
            ' The work table is read back over a new connection built from RepTranStr. The
            ' unqualified table name relies on that connection opening in the database the table
            ' was created in.
            Str = "Select * from SKOrdCPrint" & Trim(Node_ID) & "  Order by sno,Details"
            Dsql = New SqlConnection
            Dsql.ConnectionString = RepTranStr
            Dsql.Open()
            DataSalView.Visible = True
            DataColl.Visible = True
            DaSalView1 = New SqlDataAdapter(Str, Dsql)
            DsSalView1 = New DataSet
            DaSalView1.Fill(DsSalView1, "SKOnlColView" & Node_ID)
            ' Header and cell fonts become 10 point bold, keeping the current family and adding
            ' bold to the current style.
            HCell = DataColl.ColumnHeadersDefaultCellStyle
            With HCell
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            HCell = Nothing
            HCell1 = DataColl.DefaultCellStyle
            With HCell1
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            HCell1 = Nothing
            ' DataSource is cleared before the new table is bound, so the grid rebuilds its
            ' columns from the fresh table. Widths and visibility are set by position, so they
            ' follow the column order of the SELECT ... INTO above. In the sales layout the prefix
            ' column comes first, which shifts every index by one compared with bookings.
            With DataColl
                .DataSource = Nothing
                .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                .DataSource = DsSalView1.Tables("SKOnlColView" & Node_ID)
                .Refresh()
                .Columns(0).Width = 100
                .Columns(1).Width = 35
                .Columns(2).Visible = False
                .Columns(3).Width = 200
                ' Scrolls the grid so its last row is in view.
                .FirstDisplayedScrollingRowIndex = .RowCount - 1
            End With

            ' The same rows are loaded a second time into MsfC. Its row count later decides
            ' whether a collection part is printed.
            Str = "Select * from SKOrdCPrint" & Trim(Node_ID) & "  Order by sno,Details"

            DaSalViewP1 = New SqlDataAdapter(Str, Dsql)
            DsSalViewP1 = New DataSet
            DaSalViewP1.Fill(DsSalViewP1, "SKOnlColView" & Node_ID)
            ' Dsql is closed once both reads are done; the DataSets keep the rows after that.
            Dsql.Close()
            With MsfC
                .DataSource = Nothing
                .DataSource = DsSalViewP1.Tables("SKOnlColView" & Node_ID)
                .Refresh()
            End With

            If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
                Str = "select (case when reciss='I' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans from " & Capty & " C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "
            Else
                Str = "select isnull(DealerTagId,'') DealerTagId,(case when reciss='R' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans from " & Capty & " C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "'  Order by RecIss,StoneLine "
            End If
            If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
                Str = "select Stoneline,C.RecIss,0 Sno,Null StoneCalc,Null DiaStone,serno,(case when reciss='I' then (select Top 1 CategoryName from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=C.categorycode COLLATE Latin1_General_CI_AI) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) end) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,(case when RecIss='R' then 'I' else 'R' end) RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime from " & Capty & " C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "
            Else
                ' For sales, item rows go into the SKOrdSPrint work table. The leading constant
                ' columns start as blanks or zeros, and the casts give PrnHead and RndOff fixed
                ' types instead of types inferred from a literal. StockType comes straight from
                ' ProCode for received rows; for other rows it is found by walking SubProduct,
                ' Product, ProductGroup and StockGroup, and KaratName walks the same chain to
                ' Karat. PSWt is TagGrsWeight minus Weight. Received rows that are not BillType SR
                ' show the stock type as ItemName and an empty HSNCode.
                Str = "select isnull(DealerTagId,'') DealerTagId,'" & StrCompanyPrefix & "' StrCompanyPrefix,(select top 1 RecISsNo from JewelOrder where OrderNo=C.BillNo and isnull(de,'')<>'Y' and DeliveryRefNo=C.RefNo ) OrderNos,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,cast(0.00 as decimal(15,2)) RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode))))) end) StockType,(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat with (nolock) where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType with (nolock) where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,0 Sno,Null StoneCalc,Null DiaStone,serno,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product with (nolock) where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,DiamondTax,StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime"
                ' ValueAdd is set only for issued rows with non-zero rate and net weight. It takes
                ' (Total - MakCharge - HM) / NetWeight - Rate; gold rows express this as a
                ' percentage of Rate, while other metals keep the per-unit amount. For example,
                ' Total 66000, MakCharge 5000, HM 1000, NetWeight 10 and Rate 5500 give 500, which
                ' is 9.09 for gold and 500.00 for silver.
                Str = Str + ",cast((Case when RecIss='I' and isnull(Rate,0)<>0 and isnull(NetWeight,0)<>0 then "
                Str = Str + "(case when isnull(Metal,'')='G' then "
                Str = Str + "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))/isnull(Rate,0))*100 "
                Str = Str + " else "
                Str = Str + "((((isnull(Total,0)-(ISNULL(MakCharge,0)+ISNULL(HM,0)))/isnull(NetWeight,0))-isnull(Rate,0))) "
                Str = Str + " end)  else 0 end) as decimal(15,2))"
                Str = Str + " ValueAdd "
                ' Customer fields come from the main database by TCusCode, with one lookup per
                ' column.
                Str = Str + ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Salutation,"
                ' PartyName uses the salutation followed by a dot, or 'Mr/Ms.' when Salutation is
                ' empty.
                Str = Str + "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) PartyName,"
                Str = Str + "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) DoorNo,"
                ' Add1 is rebuilt as the full address from DoorNo, Add1, Add2, Add3 and Area,
                ' skipping empty parts. For example, DoorNo 12 and Area North give '12, North,'.
                Str = Str + "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Add1,"
                Str = Str + "(Select Top 1 Add2 from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Add2,"
                Str = Str + "(Select Top 1 Add3 from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Add3,"
                Str = Str + "(Select Top 1 Area from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Area,"
                ' City carries the pin code after a dash when one exists, so City 'Town' and
                ' PinCode '123456' give 'Town - 123456'.
                Str = Str + "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) City,"
                Str = Str + "(Select Top 1 PinCode from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) PinCode,"
                ' GstNos becomes 'GSTIN : <gst> | PAN : <pan>' when both exist, 'GSTIN : <gst>' or
                ' 'PAN : <pan>' when only one does, and empty when neither does.
                Str = Str + "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) GstNos,"
                Str = Str + "(Select Top 1 PanNo from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) PanNo,"
                Str = Str + "(Select Top 1 Phone from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Phone,"
                ' Cell joins phone and mobile as 'Ph : <phone>  Cell : <cell>', leaving out any
                ' part that is missing.
                Str = Str + "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Cell, "
                ' The TCS columns start at zero. Tax is split by TaxType: OTHERSTATE rows put the
                ' whole tax in IGST and leave CGST and SGST null, and every other row halves it.
                ' For example, Tax 300.00 gives CGST 150.00 and SGST 150.00, with IGST null.
                Str = Str + "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
                ' INTO applies to the whole UNION ALL, so item and stone rows land in one table.
                Str = Str + " into " & RepTranDB & ".Dbo.SKOrdSPrint" & Trim(Node_ID) & " from " & Capty & " C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "'"
                Str = Str + " union all "
                ' Stone rows come from the stone table of the same bill. They must list the same
                ' columns in the same order as the item part, because UNION ALL pairs columns by
                ' position. They get Sno 1, their own StoneCalc and DiaStone, a name and HSN code
                ' from StoneSubCode, DiaStnWtCt as DiaWtCt, GrsWeight as StnWt, and zero stone
                ' taxes and ValueAdd.
                Str = Str + " select isnull(DealerTagId,'') DealerTagId,'" & StrCompanyPrefix & "' StrCompanyPrefix,(select top 1 RecISsNo from JewelOrder where OrderNo=C.BillNo and isnull(de,'')<>'Y' and DeliveryRefNo=C.RefNo ) OrderNos,cast('' as varchar(100)) PrnHead,0 SR,0 Ex,0 Sal,0 Pur,0.00 PrnDiscount,cast(0.00 as decimal(15,2)) RndOff,(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=C.Metal) MetalName,BillRemarks,RecIssNo,Amtbeforedisc,taxbeforedisc,RDate,(case when C.RecIss='R' then (Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode) else (select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode))))) end) StockType,(Select Top 1 KaratName from " & MAINDB & ".Dbo.Karat with (nolock) where Karat_Code=(select top 1 Karat_Code from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=(select top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where stockgroupcode=(select top 1 StockGroupCode from " & MAINDB & ".dbo.ProductGroup with (nolock) where productgroupcode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(Select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.Subcode)))))) KaratName,(select Top 1 Type from " & MAINDB & ".Dbo.TagType with (nolock) where TagTypeCode=C.TagType) TagTypeName,isnull(TagGrsWeight,0)-isnull(weight,0) PSWt,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan and RecIss='I') SalesSHName,TaxType,Stoneline,C.RecIss,1 Sno,StoneCalc,DiaStone,serno,(case when reciss='R'  and ISNULL(BillType,'') not in ('SR') then (Select top 1 StockType from " & MAINDB & ".dbo.StockType with (nolock) where StockTypeCode=C.ProCode) else (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.StoneSubCode) COLLATE Latin1_General_CI_AI end) ItemName,(case when reciss='R' and ISNULL(BillType,'') not in ('SR') then '' else (select Top 1 isnull(ShName,'') from " & MAINDB & ".Dbo.Product with (nolock) where ProCode=(Select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.StoneSubCode)) COLLATE Latin1_General_CI_AI end) HSNCode,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaStnWtCt DiaWtCt,GrsWeight StnWt,DiamondAmt,StoneAmt,0 DiamondTax,0 StoneTax,BillType,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,TCusCode,Remarks,Discount,Metal,(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=C.SalesMan) SalesMans,C.SubCode,C.UpTime,0 ValueAdd "
                Str = Str + ",(Select Top 1 Salutation from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Salutation,"
                Str = Str + "(Select Top 1 (Case when isnull(Salutation,'')<>'' then isnull(Salutation,'') + '.' else 'Mr/Ms.' end) + isnull(CusName,'') from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) PartyName,"
                Str = Str + "(Select Top 1 DoorNo from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) DoorNo,"
                Str = Str + "(Select Top 1 (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') + ', ' else '' end) + (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ',' else '' end) + (Case when isnull(Add2,'')<>'' then isnull(Add2,'') + ',' else '' end)  + (Case when isnull(Add3,'')<>'' then isnull(Add3,'') + ',' else '' end) + (Case when isnull(Area,'')<>'' then isnull(Area,'') + ',' else '' end) from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Add1,"
                Str = Str + "(Select Top 1 Add2 from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Add2,"
                Str = Str + "(Select Top 1 Add3 from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Add3,"
                Str = Str + "(Select Top 1 Area from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Area,"
                Str = Str + "(Select Top 1 isnull(City,'') + (Case when isnull(PinCode,'')<>'' then ' - ' + isnull(PinCode,'') else '' end)  from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) City,"
                Str = Str + "(Select Top 1 PinCode from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) PinCode,"
                Str = Str + "(Select Top 1 (Case when isnull(GstNos,'')<>'' then 'GSTIN : ' + isnull(GstNos,'') + isnull((Case when isnull(PanNo,'')<>'' then ' | PAN : ' + isnull(PanNo,'') else '' end),'') else (Case when isnull(PanNo,'')<>'' then 'PAN : ' + isnull(PanNo,'') else '' end) end) from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) GstNos,"
                Str = Str + "(Select Top 1 PanNo from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) PanNo,"
                Str = Str + "(Select Top 1 Phone from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Phone,"
                Str = Str + "(Select Top 1 (Case when isnull(Phone,'')<>'' then 'Ph : ' + isnull(Phone,'') + '  ' else '' end) + (Case when isnull(Cell,'')<>'' then 'Cell : ' + isnull(Cell,'') else '' end)  Cell from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=C.TCusCode) Cell, "
                Str = Str + "0.000 TcsPer,0.00 Tcs,TaxPer,(case when isnull(TaxType,'')='OTHERSTATE' then Tax end) IGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) CGST,(case when isnull(TaxType,'') not in('OTHERSTATE') then isnull(Tax,0)/2 end) SGST"
                Str = Str + " from " & Capty & "Stone C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' "
                ' Sorting by RecIss, StoneLine and Sno puts each stone row (Sno 1) right after the
                ' item row (Sno 0) that shares its StoneLine. For example, the item at StoneLine 2
                ' comes first, then its stones, then the item at StoneLine 3.
                Str = Str + " Order by C.RecIss,StoneLine,Sno "
            End If
            ' A failure here stops before the item grids are filled, so nothing is printed.
            If Not SKCREATE(Str, TranCon) Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe")
            Else
                ' For these four codes, received rows are collapsed into summary rows while issued
                ' rows stay as they are. The summary column list must follow the column order of
                ' SKOrdSPrint, because it is unioned with SELECT * by position.
                If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                    Str = "Select * from SKOrdSPrint" & Trim(Node_ID) & " C  where isnull(reciss,'')<>'R' "
                    Str = Str + " union all"
                    Str = Str & " Select Null DealerTagId,'" & StrCompanyPrefix & "' StrCompanyPrefix,OrderNos,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff,MetalName,BillRemarks,RecIssNo,sum(Amtbeforedisc) Amtbeforedisc,sum(taxbeforedisc) taxbeforedisc,RDate,Null StockType,KaratName,TagTypeName,"
                    ' StoneLine 999999999 keeps each summary row after every real line when
                    ' sorting. Quantities, weights and amounts are summed, per-item texts are
                    ' null, and rates and charge splits are zero.
                    Str = Str & "sum(PSWt) PSWt,Null SalesSHName,TaxType,999999999 Stoneline,RecIss,0 Sno,Null StoneCalc,DiaStone,serno,Null ItemName,"
                    Str = Str & "Null HSNCode,Null TagId,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,0 Rate,"
                    Str = Str & "sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,sum(DiaWtCt) DiaWtCt,sum(StnWt) StnWt,sum(DiamondAmt) DiamondAmt,sum(StoneAmt) StoneAmt,"
                    Str = Str & "sum(DiamondTax) DiamondTax,sum(StoneTax) StoneTax,Null BillType,Null Purity,sum(Wastage) Wastage,sum(LessWeight) LessWeight,sum(MakCharge) MakCharge,"
                    Str = Str & "sum(HM) HM,sum(Others) Others,0 WasFix,0 WasGm,0 WasPcs,0 WasPer,0 McFix,0 McGm,0 McPcs,0 McPer,0 HMFix,0 HMGm,0 HMPcs,0 HMPer,GRate,SRate,"
                    Str = Str & "Null OpenCloseSet,TCusCode,Null Remarks,sum(Discount) Discount,Metal,Null SalesMans,0 SubCode,Max(UpTime) UpTime,sum(ValueAdd) ValueAdd"
                    Str = Str & ",Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,sum(TCSPer) TCSPer,sum(TCS) TCS,TaxPer,sum(IGST) IGST,sum(CGST) CGST,sum(SGST) SGST"
                    Str = Str & " from SKOrdSPrint" & Trim(Node_ID) & " C where isnull(reciss,'')='R' "
                    ' Received rows fall into one summary only when every grouped field matches,
                    ' so rows with different rates, tax rates or customers still give separate
                    ' lines.
                    Str = Str & " group by OrderNos,MetalName,BillRemarks,RecIssNo,RDate,KaratName,TagTypeName,TaxType,RecIss,DiaStone,SerNo,GRate,SRate,TCusCode,Metal"
                    Str = Str & ",TaxPer ,Salutation,PartyNAme,DoorNo,Add1,Add2,Add3,Area,City,PinCode,GstNos,PanNo,Phone,Cell,PrnHead,SR,Ex,Sal,Pur,PrnDiscount,RndOff"
                    Str = Str & " Order by C.RecIss,StoneLine,Sno "
                Else
                    ' Other codes read every row of the work table.
                    Str = "Select * from SKOrdSPrint" & Trim(Node_ID) & " C Order by C.RecIss,StoneLine,Sno "
                End If

                ' A second connection reads all item rows, then the sales-side and received-side
                ' subsets, and is closed after the last read.
                Dsql1 = New SqlConnection
                Dsql1.ConnectionString = RepTranStr
                Dsql1.Open()
                DaSalViewS = New SqlDataAdapter(Str, Dsql1)
                DsSalViewS = New DataSet
                DaSalViewS.Fill(DsSalViewS, "SKOnlSalView" & Node_ID)
                HCell = DataSalView.ColumnHeadersDefaultCellStyle
                With HCell
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                HCell = Nothing
                HCell1 = DataSalView.DefaultCellStyle
                With HCell1
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                HCell1 = Nothing

                With DataSalView
                    .DataSource = Nothing
                    .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                    .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                    .DataSource = Nothing
                    .DataSource = DsSalViewS.Tables("SKOnlSalView" & Node_ID)
                    .Refresh()
                    ' Only column 0 gets a width, set by position; in the sales layout that is
                    ' DealerTagId.
                    .Columns(0).Width = 250
                    .FirstDisplayedScrollingRowIndex = .RowCount - 1
                End With

                ' MsfS gets every row whose RecIss is not R, including rows with an empty RecIss,
                ' and MsfP below gets the R rows. Their row counts later decide whether a sales or
                ' purchase part is printed.
                Str = "Select * from SKOrdSPrint" & Trim(Node_ID) & " C where isnull(RecIss,'')<>'R' Order by C.RecIss,StoneLine,Sno "
                DaSalViewS1 = New SqlDataAdapter(Str, Dsql1)
                DsSalViewS1 = New DataSet
                DaSalViewS1.Fill(DsSalViewS1, "SKOnlSalViewS" & Node_ID)
                With MsfS
                    .DataSource = Nothing
                    .DataSource = DsSalViewS1.Tables("SKOnlSalViewS" & Node_ID)
                    .Refresh()
                End With

                Str = "Select * from SKOrdSPrint" & Trim(Node_ID) & " C where isnull(RecIss,'')='R' Order by C.RecIss,StoneLine,Sno "
                DaSalViewP = New SqlDataAdapter(Str, Dsql1)
                DsSalViewP = New DataSet
                DaSalViewP.Fill(DsSalViewP, "SKOnlSalViewP" & Node_ID)
                Dsql1.Close()
                With MsfP
                    .DataSource = Nothing
                    .DataSource = DsSalViewP.Tables("SKOnlSalViewP" & Node_ID)
                    .Refresh()
                End With
                ' The shared print totals are zeroed before this bill is summed, and the print
                ' head is set to ORDER DELIVERY.
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                PrnDiscount = 0
                PrnRndOff = 0
                PrnSGrsWt = 0
                PrnSNetWt = 0
                PrnSLessWt = 0
                PrnSQty = 0
                PrnPGrsWt = 0
                PrnPNetWt = 0
                PrnPLessWt = 0
                PrnPQty = 0
                PrintHead = "ORDER DELIVERY"
                AdvWt = 0

                ' AdvWt is the bill's net outstanding weight: issued weight minus received weight.
                ' For example, 12.500 issued and 2.000 received give 10.500. With no rows, SUM
                ' returns NULL and Val of the empty text gives 0.
                Str = "select sum(case when RecIss='I' then Weight else -Weight end) Weight from Outstanding C where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' "
                MyDataReader = SKDATA(Str, TranCon)
                If MyDataReader.Read Then
                    AdvWt = Val(MyDataReader("Weight") & "")
                End If

                Str = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' and flag in('LS','RO') group By RecIss,Flag Order by Details "
                MyDataReader = SKDATA(Str, TranCon)
                While MyDataReader.Read
                    If UCase(Trim(MyDataReader("flags") & "")) = "LS" Then
                        If UCase(Trim(MyDataReader("RecIss") & "")) = "R" Then
                            PrnDiscount = Val(MyDataReader("amounts") & "")
                        Else
                            PrnDiscount = Val(MyDataReader("amounts") & "") * -1
                        End If
                    Else
                        If UCase(Trim(MyDataReader("flags") & "")) = "RO" Then
                            If UCase(Trim(MyDataReader("RecIss") & "")) = "R" Then
                                PrnRndOff = Val(MyDataReader("amounts") & "")
                            Else
                                PrnRndOff = Val(MyDataReader("amounts") & "") * -1
                            End If
                        End If
                    End If
                End While
                ' This query only tests whether the bill has item rows on one side: issued rows,
                ' or received rows when the view is ORDER BOOKING. The second SELECT repeats the
                ' first. Only the first Read is used, and only in the text bill path.
                Str = "select refno from " & Capty & " C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' "
                If Not Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    Str = Str & " and reciss='I' "
                Else
                    Str = Str & " and reciss='R' "
                End If
                Str = Str & " UNION ALL select refno from " & Capty & " C with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' "
                If Not Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    Str = Str & " and reciss='I' "
                Else
                    Str = Str & " and reciss='R' "
                End If
                ' Sales and purchase totals restart at zero for this bill.
                TotSalesAmount = 0
                TotPurchaseAmount = 0
                ' Laser path. The first scan sets BillRem from the first non-empty BillRemarks and
                ' raises the sales or purchase flags according to RecIss.
                If LazerPrint Then
                    StartLine = 0
                    With DataSalView
                        ' The loop stops at RowCount - 2, leaving out the last grid row.
                        For i = StartLine To .RowCount - 2
                            If Trim(BillRem) = "" Then
                                BillRem = Trim(.Item("BillRemarks", i).Value & "")
                            End If
                            If Not UCase(Trim(.Item("RecIss", i).Value & "")) = "R" Then
                                SALES = True
                                SalesP = True
                            Else
                                PURCHASE = True
                                PurchaseP = True
                            End If
                        Next
                    End With
                    ' Gold and silver rates start from the first row's GRate and SRate, stored as
                    ' two-decimal text. Reading row 0 needs at least one grid row.
                    PrnGRate = Format(Val(DataSalView.Item("GRate", 0).Value & ""), "0.00")
                    PrnSRate = Format(Val(DataSalView.Item("SRate", 0).Value & ""), "0.00")
                    IGST = False
                    With DataSalView
                        ' This scan covers every grid row. Any OTHERSTATE row switches the tax
                        ' layout to IGST. Each issued gold or silver row overwrites the printed
                        ' rate with its own Rate, so the last such row wins. The six listed codes
                        ' are the exception and keep GRate and SRate.
                        For ii = 0 To .Rows.Count - 1
                            If Trim(BillRem) = "" Then
                                BillRem = Trim(.Item("BillRemarks", ii).Value & "")
                            End If
                            If UCase(Trim(.Item("TaxType", ii).Value & "")) = "OTHERSTATE" Then
                                IGST = True
                            End If
                            If UCase(Trim(.Item("Metal", ii).Value & "")) = "G" And UCase(Trim(.Item("RecIss", ii).Value & "")) = "I" Then
                                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                                Else
                                    PrnGRate = Format(Val(DataSalView.Item("Rate", ii).Value & ""), "0.00")
                                End If
                            Else
                                If UCase(Trim(.Item("Metal", ii).Value & "")) = "S" And UCase(Trim(.Item("RecIss", ii).Value & "")) = "I" Then
                                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                                    Else
                                        PrnSRate = Format(Val(DataSalView.Item("Rate", ii).Value & ""), "0.00")
                                    End If
                                End If
                            End If
                        Next
                    End With

                    ' Slots 0 to 5 of every tax text array are cleared, and the slot counters
                    ' reset, so lines from a previous bill do not print.
                    TaxArray(0) = ""
                    TaxArray(1) = ""
                    TaxArray(2) = ""
                    TaxArray(3) = ""
                    TaxArray(4) = ""
                    TaxArray(5) = ""
                    TaxArrayP(0) = ""
                    TaxArrayP(1) = ""
                    TaxArrayP(2) = ""
                    TaxArrayP(3) = ""
                    TaxArrayP(4) = ""
                    TaxArrayP(5) = ""
                    TaxArraySPer(0) = ""
                    TaxArraySPer(1) = ""
                    TaxArraySPer(2) = ""
                    TaxArraySPer(3) = ""
                    TaxArraySPer(4) = ""
                    TaxArraySPer(5) = ""
                    TaxArraySAmt(0) = ""
                    TaxArraySAmt(1) = ""
                    TaxArraySAmt(2) = ""
                    TaxArraySAmt(3) = ""
                    TaxArraySAmt(4) = ""
                    TaxArraySAmt(5) = ""
                    TaxArraySTax(0) = ""
                    TaxArraySTax(1) = ""
                    TaxArraySTax(2) = ""
                    TaxArraySTax(3) = ""
                    TaxArraySTax(4) = ""
                    TaxArraySTax(5) = ""

                    TaxArrayPPer(0) = ""
                    TaxArrayPPer(1) = ""
                    TaxArrayPPer(2) = ""
                    TaxArrayPPer(3) = ""
                    TaxArrayPPer(4) = ""
                    TaxArrayPPer(5) = ""
                    TaxArrayPAmt(0) = ""
                    TaxArrayPAmt(1) = ""
                    TaxArrayPAmt(2) = ""
                    TaxArrayPAmt(3) = ""
                    TaxArrayPAmt(4) = ""
                    TaxArrayPAmt(5) = ""
                    TaxArrayPTax(0) = ""
                    TaxArrayPTax(1) = ""
                    TaxArrayPTax(2) = ""
                    TaxArrayPTax(3) = ""
                    TaxArrayPTax(4) = ""
                    TaxArrayPTax(5) = ""
                    TaxSCnt = 0
                    TaxPCnt = 0
                    TaxPurchaseSep = False
                    ' The tax breakup is built only when TaxBreakUpPrint is set. These five codes
                    ' get separate sales and purchase breakups; all other codes get one combined
                    ' table.
                    If TaxBreakUpPrint Then
                        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                            TaxPurchaseSep = True
                        End If
                        If TaxPurchaseSep Then
                            ' Issued rows with a non-zero tax rate are summed per rate into the S
                            ' arrays, one slot per rate, and TaxSCnt counts the slots. Because the
                            ' query keeps only RecIss I, the CASE always adds, so the sums are
                            ' positive.
                            Str = "select Sum(case when RecIss='I' then Tax else -Tax end) Tax,Sum(case when RecIss='I' then Amount else -Amount end) Amount,isnull(TaxPer,0) TaxPer from " & Capty & " S  with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' and RecIss='I' and isnull(TaxPer,0)<>0 group by isnull(TaxPer,0)  "
                            MyDataReader = SKDATA(Str, TranCon)
                            r = 0
                            While MyDataReader.Read
                                TaxSCnt = TaxSCnt + 1
                                TaxArraySPer(r) = Val(MyDataReader("TaxPer") & "")
                                TaxArraySAmt(r) = Format(Val(MyDataReader("Amount") & ""), "0.00")
                                TaxArraySTax(r) = Format(Val(MyDataReader("Tax") & ""), "0.00")
                                r = r + 1
                            End While
                            ' Received rows are summed per rate into the P arrays the same way,
                            ' this time including rate 0.
                            Str = "select Sum(case when RecIss='R' then Tax else -Tax end) Tax,Sum(case when RecIss='R' then Amount else -Amount end) Amount,isnull(TaxPer,0) TaxPer from " & Capty & " S  with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' and RecIss='R' group by isnull(TaxPer,0)  "
                            MyDataReader = SKDATA(Str, TranCon)
                            r = 0
                            While MyDataReader.Read
                                TaxPCnt = TaxPCnt + 1
                                TaxArrayPPer(r) = Val(MyDataReader("TaxPer") & "")
                                TaxArrayPAmt(r) = Format(Val(MyDataReader("Amount") & ""), "0.00")
                                TaxArrayPTax(r) = Format(Val(MyDataReader("Tax") & ""), "0.00")
                                r = r + 1
                            End While
                        Else
                            ' The combined breakup sums all rows per tax rate, whatever their
                            ' direction. Slot 0 holds the header and each rate fills the next
                            ' slot, so s ends equal to the number of rates.
                            Str = "select Sum(Tax) Tax,Sum(Amount) Amount,isnull(TaxPer,0) TaxPer from " & Capty & " S  with (nolock) where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' group by isnull(TaxPer,0)  "
                            MyDataReader = SKDATA(Str, TranCon)
                            s = 0
                            ' IGST must already be set by the grid scan above, because it chooses
                            ' both the header and the row layout.
                            If Not IGST Then
                                TaxArray(s) = LSet("TAX  %", 6) + " " + RSet("AMOUNT", 13) + " " + RSet("TAX", 11) + " " + RSet("CGST %", 6) + " " + RSet("CGST AMT", 11) + " " + RSet("SGST %", 6) + " " + RSet("SGST AMT", 11)
                            Else
                                TaxArray(s) = LSet("TAX  %", 6) + " " + RSet("AMOUNT", 13) + " " + RSet("TAX", 11) + " " + RSet("IGST %", 6) + " " + RSet("IGST AMT", 11)
                            End If
                            While MyDataReader.Read
                                s = s + 1
                                If Not IGST Then
                                    ' Within the state, the rate and the tax are halved for CGST
                                    ' and again for SGST. For example, rate 3, amount 10000 and
                                    ' tax 300 give 3 %, 10000.00 and 300.00, then 1.5 % and 150.00
                                    ' twice. LSet and RSet pad or cut each field to its width.
                                    TaxArray(s) = LSet(Val(MyDataReader("TaxPer") & ""), 4) + " % " + RSet(Format(Val(MyDataReader("Amount") & ""), "0.00"), 13) + " " + RSet(Format(Val(MyDataReader("Tax") & ""), "0.00"), 11) + " " + RSet(Format(Val(MyDataReader("TaxPer") & "") / 2, "") + " %", 6) + " " + RSet(Format(Val(MyDataReader("Tax") & "") / 2, "0.00"), 11) + " " + RSet(Format(Val(MyDataReader("TaxPer") & "") / 2, "") + " %", 6) + " " + RSet(Format(Val(MyDataReader("Tax") & "") / 2, "0.00"), 11)
                                Else
                                    ' Across states, the full rate and tax appear once as IGST,
                                    ' for example 3 % and 300.00.
                                    TaxArray(s) = LSet(Val(MyDataReader("TaxPer") & ""), 4) + " % " + RSet(Format(Val(MyDataReader("Amount") & ""), "0.00"), 13) + " " + RSet(Format(Val(MyDataReader("Tax") & ""), "0.00"), 11) + " " + RSet(Format(Val(MyDataReader("TaxPer") & ""), "") + " %", 6) + " " + RSet(Format(Val(MyDataReader("Tax") & ""), "0.00"), 11)
                                End If
                            End While
                        End If
                    End If

                    ' For the listed codes the operator chooses the number of copies. A blank,
                    ' non-numeric or non-positive answer becomes 1, since Val returns 0 for text
                    ' it cannot read.
                    If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRA7" Then
                        StartLine = 0
                        cnt1 = Val(InputBox("Enter The Copys", "J.Doe", 1))
                        If cnt1 <= 0 Then
                            cnt1 = 1
                        End If
                        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                        End If
                        ' Cancelling the print dialog ends the method with nothing printed.
                        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                        PrintSales = False
                        PrintPurchase = False
                        PrintCollection = False
                        ' Each part prints only when its grid holds more than one row, so a grid
                        ' with a single row counts as empty.
                        If MsfS.Rows.Count > 1 Then
                            PrintSales = True
                        End If
                        If MsfP.Rows.Count > 1 Then
                            PrintPurchase = True
                        End If
                        If MsfC.Rows.Count > 1 Then
                            PrintCollection = True
                        End If
                        PrintSalesAmount = False
                        ' These five codes print through SKSalPrint with print format 1 and may
                        ' add a cash denomination section. Every other code in the list prints
                        ' through SKPrint2. Both use the chosen printer and copy count.
                        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                            Printformats = 1
                            If MsgBox("Cash Denomination Print", MsgBoxStyle.Question + vbYesNo, "J.Doe") = MsgBoxResult.Yes Then
                                PrnCashDenomination = True
                            End If
                            SKSalPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                            SKSalPrint.PrinterSettings.Copies = cnt1
                            SKSalPrint.Print()
                        Else
                            SKPrint2.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                            SKPrint2.PrinterSettings.Copies = cnt1
                            SKPrint2.Print()
                        End If
                    Else
                        ' Laser codes outside the list print a single copy through SKPrint after
                        ' the dialog.
                        StartLine = 0
                        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                        SKPrint.PrinterSettings.Copies = 1
                        SKPrint.Print()
                    End If

                Else
                    ' Text bill path. The existence query above decides whether a sales part is
                    ' written; if so, SKBill.txt is opened for output on file number 1 and filled
                    ' by CompanyHead and DetailsPrint.
                    MyDataReader = SKDATA(Str, TranCon)
                    If MyDataReader.Read Then
                        SALES = True
                        StartLine = 0
                        If Not LazerPrint Then
                            FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                            CompanyHead()
                            DetailsPrint()
                        Else
                            StartLine = 0
                            SKPrintDialog.ShowDialog()
                            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                            SKPrint.PrinterSettings.Copies = 1
                            SKPrint.Print()
                        End If
                    Else
                        ' With no matching rows, SALES stays False and no sales part is written.
                        SALES = False
                    End If

                    ' Received rows are always looked up in the sales table here, whatever Capty
                    ' holds.
                    Str = "select refno from sales C where refno=" & Val(TxtPrnRefNo) & " and RecIssNo=" & Val(TxtPrnBillNo) & " and yearcontrol='" & Trim(TxtPrnYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "'  and reciss='R' "
                    MyDataReader = SKDATA(Str, TranCon)
                    If MyDataReader.Read Then
                        ' Amount, tax and total restart for the purchase part. Discount and
                        ' round-off are zeroed only when a sales part was written first, so a bill
                        ' with only a purchase part keeps them.
                        PrnAmount = 0
                        PrnTax = 0
                        PrnTotal = 0
                        PURCHASE = True
                        PrnTax = 0
                        If SALES Then
                            PrnDiscount = 0
                            PrnRndOff = 0
                        End If
                        StartLine = 0
                        If Not LazerPrint Then
                            ' The message holds execution until the operator confirms. Opening
                            ' SKBill.txt for output again replaces what the sales part wrote.
                            MsgBox("Purchase Print Wait")
                            FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                            CompanyHead()
                            DetailsPrint()
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
    End Sub
#End Region

End Class
