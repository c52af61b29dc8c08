' Drives the savings screens end to end. Each test seeds rows through the shared SQL helpers,
' opens a screen the way its menu does, feeds it keys, clicks and message-box answers, and checks
' both the controls and the rows written back. Account is the common fixture, and Code resolves
' the posting codes that it and NewScheme write under before any row exists. Check, Pick, FindRow
' and View imitate operator gestures on ticked list views, combo boxes and flex grids. Several
' tests change process-wide state (conset.HeadOffice, compcode, ReturnText, the main window's user
' code, PARAMCONTROL rows) and put it back in Finally, so the set, act, restore order matters when
' tests share one process.
Imports System.Data.SqlClient
Imports OBVITO

' Savings schemes and gifts: each screen opened as its menu handler opens it, behind the
' licence check (StartTests.MainWindow), against the shared databases DDDDD*. Every test makes its
' own scheme, customer and savings account with unique codes and reads back only its own rows.
Public Class SavingsTests

    ''' <summary>
    ''' One generator for the whole class. System.Random is not thread-safe, so every draw from it
    ''' is made under SyncLock Rnd; without the lock, tests running in parallel could corrupt its
    ''' state or draw repeated values.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>The account code a parameter names (the savings codes the screens post under),
    ''' set to the given value when the installation has none yet.</summary>
    Private Shared Function Code(ByVal param As String, ByVal value As Integer) As Integer
        ' Inserts the parameter only when it is missing, so a value the installation already holds
        ' is never overwritten. The same number goes into both paramlong and paramdouble, and
        ' calling this again for the same parameter changes nothing.
        Exec(conset.MAINDB, "if not exists (select * from ParamControl where paramcode=@c) insert into ParamControl (paramcode,paramlong,paramdouble) values (@c,@v,@v)", P("@c", param), P("@v", value))
        ' Returns the stored value, which can differ from the default passed in. If SAVINGSCODE
        ' already holds another number, that number is what receipts post under. Passing 0
        ' therefore only reads an existing code, as the new-savings test does for the cash code.
        Return CInt(Scalar(conset.MAINDB, "select paramlong from ParamControl where paramcode=@c", P("@c", param)))
    End Function

    ''' <summary>A scheme, a customer and an open savings account of it joined on the day given,
    ''' with one receipt a month of the amount given under the savings code.</summary>
    Private Class Account
        ''' <summary>
        ''' Filled once by the constructor and read by the tests to find their own rows. CusCode is
        ''' a Long but is drawn from the Integer range of Rnd.Next.
        ''' </summary>
        Public Scheme As Integer, SchemeName As String, CusCode As Long, SavNo As String, CusName As String
        ''' <summary>
        ''' Resolved through Code before anything is inserted, because AddReceipt posts under one of
        ''' these and the tests pass BonusCode as the account of a bonus row.
        ''' </summary>
        Public SavCode As Integer, BonusCode As Integer, DiffCode As Integer
        ''' <summary>
        ''' joined is both the join date on the master and the date of the first receipt. receipts
        ''' may be 0, which leaves the account with no SavTran rows at all; the agent-abstract and
        ''' name-wise pending tests rely on that.
        ''' </summary>
        Public Sub New(ByVal joined As Date, ByVal amount As Decimal, ByVal receipts As Integer)
            SavCode = Code("SAVINGSCODE", 9101) : BonusCode = Code("SAVINGSBONUSCODE", 9102) : DiffCode = Code("SAVINGSDIFFCODE", 9103)
            ' The two draws happen under one lock, so a scheme code and its customer code always
            ' come from the same uninterrupted step of the generator.
            SyncLock Rnd
                ' Scheme is a six-digit number in 100000..899999 and CusCode a nine-digit one in
                ' 100000000..899999999. Both bounds are half-open, as Rnd.Next's upper limit is
                ' exclusive.
                Scheme = Rnd.Next(100000, 900000) : CusCode = Rnd.Next(100000000, 900000000)
            End SyncLock
            ' Every name derives from the scheme code. For scheme 123456 this gives SchemeName
            ' "VSCHEME 123456", SavNo "V123456" and, for customer 100000001, CusName "V CUSTOMER
            ' 100000001". The grids are searched for these exact texts.
            SchemeName = "VSCHEME " & Scheme : CusName = "V CUSTOMER " & CusCode : SavNo = "V" & Scheme
            ' An active cash ('C') scheme of 11 instalments whose instalment amount equals the
            ' account amount. Its YearControl is a fixed text, unlike NewScheme, which gives each
            ' scheme its own series.
            Exec(conset.MAINDB, "insert into Scheme (schemecode,SchemeName,Active,No_Ins,WeightCash,Ins_Amount,YearControl) values (@s,@n,'Y',11,'C',@a,'2627')", P("@s", Scheme), P("@n", SchemeName), P("@a", amount))
            ' Master data (scheme, customer) lives in MAINDB, while the account and its receipts
            ' go to TRANDB. Tests that read one side must query the matching connection.
            Exec(conset.MAINDB, "insert into Customer (cuscode,CusName,Cell,City) values (@c,@n,'9000000001','MADURAI')", P("@c", CusCode), P("@n", CusName))
            ' Booked at branch 1 with agent 0, not deleted ('N') and not closed ('N'). Tests
            ' needing a closed, undated or other-branch account change this row after
            ' construction.
            Exec(conset.TRANDB, "insert into SavMaster (SavNo,SchemeCode,Cuscode,branch,Jdate,Amount,AgentCode,de,closed) values (@v,@s,@c,1,@j,@a,0,'N','N')", P("@v", SavNo), P("@s", Scheme), P("@c", CusCode), P("@j", joined), P("@a", amount))
            ' Receipt i is dated i - 1 months after joining and numbered i. A 5th-of-the-month
            ' join with 3 receipts gives rows on the 5th of three consecutive months, numbered 1,
            ' 2 and 3, each of the full amount.
            For i As Integer = 1 To receipts
                AddReceipt(joined.AddMonths(i - 1), amount, i, SavCode, "")
            Next
        End Sub
        ''' <summary>
        ''' Posts one receipt row (RecIss 'R'). account is the posting code, stored in CusCode,
        ''' while the customer goes in TCuscode. RecIssNo and RefNo are both 800000 + no, so receipt
        ''' 3 gets 800003; these numbers repeat across accounts and only SavNo tells them apart.
        ''' UpDated takes the receipt day and UpTime a fixed 10 AM, which the daily report's last
        ''' column shows.
        ''' </summary>
        Public Sub AddReceipt(ByVal day As Date, ByVal amount As Decimal, ByVal no As Integer, ByVal account As Integer, ByVal remarks As String)
            Exec(conset.TRANDB, "insert into SavTran (SavNo,schemecode,RecDate,Amount,Weight,RecIss,CusCode,TCuscode,Branch,RecIssNo,RefNo,No_Ins,Remarks,Flag,de,UpDated,UpTime) values (@v,@s,@d,@a,0,'R',@k,@c,1,@r,@r,@n,@m,'C','N',@d,'10:00:00')",
                 P("@v", SavNo), P("@s", Scheme), P("@d", day), P("@a", amount), P("@k", account), P("@c", CusCode), P("@r", 800000 + no), P("@n", no), P("@m", remarks))
        End Sub
    End Class

    ''' <summary>
    ''' Ticks only the items whose code (the number after the backtick in "name`code") equals code,
    ''' and unticks all others. A choice left by an earlier test on the same list therefore never
    ''' widens the selection. "VSCHEME 123456`123456" is ticked for 123456.
    ''' </summary>
    Private Shared Sub Check(ByVal list As ListView, ByVal code As Long)
        For Each item As ListViewItem In list.Items
            ' The InStr test excludes items without a backtick. For those, InStr returns 0 and
            ' Mid(text, 1) is the whole text, whose Val could otherwise match a plain numeric
            ' item.
            item.Checked = Val(Mid(item.Text, InStr(item.Text, "`") + 1)) = code And InStr(item.Text, "`") > 0
        Next
    End Sub

    ''' <summary>Chooses an entry of a list box as the operator does, adding it when the list
    ''' lacks it.</summary>
    Private Shared Sub Pick(ByVal box As ComboBox, ByVal entry As String)
        ' Adding a missing entry first guarantees that SelectedItem finds it, even when the screen
        ' loaded its list before this test's scheme or counter existed. Setting the selection then
        ' raises the box's change events as an operator's choice would.
        If Not box.Items.Contains(entry) Then box.Items.Add(entry)
        box.SelectedItem = entry
    End Sub

    ''' <summary>
    ''' Scans from row 0, so the fixed header rows are included, and returns the first row whose
    ''' trimmed text in column col equals text, or -1. Concatenating "" turns an empty (Nothing)
    ''' cell into an empty string before Trim. Callers assert row &gt; 0 so that a header match does
    ''' not count.
    ''' </summary>
    Private Shared Function FindRow(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As Integer, ByVal text As String) As Integer
        For r As Integer = 0 To grid.Rows.Count - 1
            If Trim(grid.Item(r, col) & "") = text Then Return r
        Next
        Return -1
    End Function

    ' ---- Savings customer ledger (MnuSavingsCustomerLedger) ----

    Private Shared Function OpenLedger(ByVal f As MainForm) As FrmSavCustomerLedger
        ' The same two steps the menu handler runs on the main window before opening a screen:
        ' hide the picture and let VISIBLES adjust the window.
        f.Picture1.Visible = False
        f.VISIBLES()
        ' The My.Forms default instance: the same object on every call until it is closed and
        ' disposed, after which a fresh one is created. OpenLedger can therefore meet it already
        ' visible when a test opens it twice.
        Dim screen As FrmSavCustomerLedger = Global.OBVITO.My.MyProject.Forms.FrmSavCustomerLedger
        ' On a single-line If, both statements after Else (restore and BringToFront) belong to the
        ' Else. Show runs only for a hidden form, and an already visible one is brought back
        ' instead of being shown again.
        If screen.Visible = False Then screen.Show() Else screen.WindowState = FormWindowState.Normal : screen.BringToFront()
        Return screen
    End Function

    ''' <summary>
    ''' Three monthly receipts of 1500 make three grid rows, an instalment total of 3 and an amount
    ''' total of 3 × 1500 = 4500.00.
    ''' </summary>
    <Fact>
    Public Sub LedgerListsTheInstalmentsOfASavingsNumberWithTheirTotals()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 6, 5), 1500D, 3)
        Dim screen As FrmSavCustomerLedger = OpenLedger(f)
        Try
            screen.CboSavNo.Text = acc.SavNo
            ' The screen loads a savings number from the KeyDown handler when Enter is pressed, so
            ' the test calls that handler directly with an Enter KeyEventArgs rather than sending
            ' a key to the window.
            screen.CboSavNo_KeyDown(screen.CboSavNo, New KeyEventArgs(Keys.Enter))
            ' The DataGridView's placeholder new row is excluded, so only the loaded instalment
            ' rows are counted.
            Assert.Equal(3, screen.DataProduct.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            Assert.Equal("3", screen.TxtTotIns.Text)
            Assert.Equal("4500.00", screen.TxtTotAmount.Text)
            ' Contains rather than Equal, because the scheme box can hold more than the bare
            ' scheme name.
            Assert.Contains(acc.SchemeName, screen.CboScheme.Text)
            ' The customer's name is shown as the text of the first column header of LstAdd, not
            ' as an item.
            Assert.Equal(acc.CusName, screen.LstAdd.Columns(0).Text)
        Finally
            screen.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Two instalments of 1000, then a 1000 bonus row under the bonus code and a 2000 closing
    ''' entry. All four rows are listed, but the totals stay at 2 instalments and 2 × 1000 =
    ''' 2000.00, because the bonus and closing amounts are left out.
    ''' </summary>
    <Fact>
    Public Sub LedgerTotalsLeaveOutBonusRowsAndTheClosingEntry()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 5, 2), 1000D, 2)
        ' A bonus row shows in the ledger but is not an instalment; nor is the closing entry.
        acc.AddReceipt(New Date(2026, 7, 2), 1000D, 3, acc.BonusCode, "")
        ' Posted as an ordinary receipt under the savings code, so only the "Savings Closed"
        ' remark marks it as the closing entry for the ledger's totals.
        acc.AddReceipt(New Date(2026, 7, 3), 2000D, 4, acc.SavCode, "Savings Closed")
        Dim screen As FrmSavCustomerLedger = OpenLedger(f)
        Try
            screen.CboSavNo.Text = acc.SavNo
            screen.CboSavNo_KeyDown(screen.CboSavNo, New KeyEventArgs(Keys.Enter))
            Assert.Equal(4, screen.DataProduct.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            Assert.Equal("2", screen.TxtTotIns.Text)
            Assert.Equal("2000.00", screen.TxtTotAmount.Text)
        Finally
            screen.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The savings number is unknown both in this year's database and in any earlier year's, so
    ''' loading it must stop with one message and fill nothing.
    ''' </summary>
    <Fact>
    Public Sub LedgerRefusesASavingsNumberNoYearHolds()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmSavCustomerLedger = OpenLedger(f)
        Try
            ' NewCode gives a fresh suffix, so no savings number in the shared database can equal
            ' this one.
            screen.CboSavNo.Text = "VNONE" & TaggingTests.NewCode()
            ' Not in this year's database, and there is no database of the year before to look in.
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() screen.CboSavNo_KeyDown(screen.CboSavNo, New KeyEventArgs(Keys.Enter)))
            ' Exactly one message: the refusal. Answering it OK lets the handler return without
            ' asking anything further.
            Assert.Equal({"Invalid Savings No"}, seen.ToArray())
            ' The totals box stays empty because loading stopped at the refusal.
            Assert.Equal("", screen.TxtTotAmount.Text)
        Finally
            screen.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Typing a name and pressing Enter on the customer list before any row is chosen must not
    ''' throw. Record.Exception returns Nothing when the call completes.
    ''' </summary>
    <Fact>
    Public Sub LedgerNameListTakesEnterBeforeARowIsChosen()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 6, 6), 1000D, 1)
        Dim screen As FrmSavCustomerLedger = OpenLedger(f)
        Try
            screen.TxtName.Text = acc.CusName
            Assert.Null(Record.Exception(Sub() TaggingTests.Key(screen, "cusflx_KeyDown", screen.cusflx, Keys.Enter)))
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- Savings daily transaction report (MnuSavingsDailyTransaction) ----

    <Fact>
    Public Sub DailyTransactionListsTheReceiptsOfTheSchemeInTheDateRange()
        ' The daily report is opened with Show after the menu's main-window steps, because the
        ' report screen is not opened through TestSupport.OpenAsMenu here.
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 8, 10), 2500D, 3)   ' receipts on 10 Aug, Sep, Oct
        f.Picture1.Visible = False
        f.VISIBLES()
        ' As at the head office: the branch list holds every branch.
        conset.HeadOffice = True
        Dim screen As frmSavingsDailyTransaction = Global.OBVITO.My.MyProject.Forms.frmSavingsDailyTransaction
        screen.Show()
        Try
            ' The scheme and branch pickers are ticked list views, so Check narrows them to this
            ' test's scheme and branch 1 alone.
            Check(screen.CboScheme, acc.Scheme)
            Check(screen.CboBranch, 1)
            ' A range from the first of September to the end of October leaves out the August
            ' receipt, so exactly two receipt rows follow the scheme's heading.
            screen.DtpFrDate.Value = New Date(2026, 9, 1)
            screen.DtpToDate.Value = New Date(2026, 10, 31)
            screen.CmdOk.PerformClick()
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.MsfReport
            ' Column 0 holds the scheme name on the heading row. The receipt rows sit directly
            ' below it, and the scheme's TOTAL row comes after them.
            Dim head As Integer = FindRow(g, 0, acc.SchemeName)
            Assert.True(head > 0)
            ' Only the two receipts inside the range, then the scheme's total.
            Assert.Equal(acc.SavNo, g.Item(head + 1, 0))
            ' Dates read back as day/abbreviated month/year and amounts with two decimals, so the
            ' asserted texts depend on that formatting.
            Assert.Equal("10/Sep/2026", g.Item(head + 1, 2))
            Assert.Equal("2500.00", g.Item(head + 1, 3))
            Assert.Equal(acc.CusName, g.Item(head + 1, 6))
            ' The last checked column shows the receipt's UpDated day combined with the fixed
            ' 10:00:00 UpTime that AddReceipt writes, in a day/month/year 12-hour format.
            Assert.Equal("10/09/2026 10:00 AM", g.Item(head + 1, 10))
            Assert.Equal("10/Oct/2026", g.Item(head + 2, 2))
            Assert.Equal("TOTAL", g.Item(head + 3, 0))
            ' The scheme total covers only the rows in the range: 2 × 2500 = 5000.00.
            Assert.Equal("5000.00", g.Item(head + 3, 3))
        Finally
            screen.Close()
            ' HeadOffice is shared by every screen in the process, so it is reset here even when
            ' an assertion failed.
            conset.HeadOffice = False
        End Try
    End Sub

    <Fact>
    Public Sub DailyTransactionBranchEnterFillsTheLatestReceiptOfEachAccount()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 8, 12), 2500D, 3)   ' receipts on 12 Aug, Sep, Oct
        f.Picture1.Visible = False
        f.VISIBLES()
        conset.HeadOffice = True
        Dim screen As frmSavingsDailyTransaction = Global.OBVITO.My.MyProject.Forms.frmSavingsDailyTransaction
        screen.Show()
        Try
            ' Enter in the branch list remakes the work table of each account's last receipt.
            TaggingTests.Key(screen, "CboBranch_KeyDown", screen.CboBranch, Keys.Enter)
            ' The work table's name is SKSavTranPD followed by this node's ID, so each node works
            ' on its own copy. With receipts in August, September and October, the latest row kept
            ' is the October one.
            Assert.Equal(New Date(2026, 10, 12), CDate(Scalar(conset.RepTranDB, "select RecDate from SKSavTranPD" & conset.Node_ID & " where SAVNO=@v", P("@v", acc.SavNo))))
        Finally
            screen.Close()
            conset.HeadOffice = False
        End Try
    End Sub

    ' ---- Savings abstract report (MnuAbstructReport) ----

    <Fact>
    Public Sub AbstractCountsTheSchemesAccountsBookedAndRunning()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 9, 15), 1000D, 1)
        f.Picture1.Visible = False
        f.VISIBLES()
        ' As at the head office: the branch list holds every branch.
        conset.HeadOffice = True
        Dim screen As frmSavingsAbstruct = Global.OBVITO.My.MyProject.Forms.frmSavingsAbstruct
        screen.Show()
        Try
            ' Narrowing to this test's scheme keeps other schemes' counts in the shared database
            ' out of the row being asserted.
            Check(screen.CboScheme, acc.Scheme)
            Check(screen.CboBranch, 1)
            screen.DtpFrDate.Value = New Date(2026, 9, 1)
            screen.DtpToDate.Value = New Date(2026, 9, 30)
            screen.ChkAbstruct.Checked = True
            ' Any message that OK raises is answered No, and the report is then read from the grid
            ' that OK filled.
            TaggingTests.Answering(Function(t) DialogResult.No, Sub() screen.CmdOk.PerformClick())
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.MsfReport
            ' The abstract has one row per scheme, found by the scheme name in column 0.
            Dim row As Integer = FindRow(g, 0, acc.SchemeName)
            Assert.True(row > 0)
            Assert.Equal("1", Trim(g.Item(row, 2) & ""))   ' booked by the shop, no agent
            Assert.Equal("1", Trim(g.Item(row, 5) & ""))   ' still running at the end of the range
        Finally
            screen.Close()
            conset.HeadOffice = False
        End Try
    End Sub

    <Fact>
    Public Sub AbstractCountsAnAccountClosedInTheRangeAsClosedNotRunning()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 15), 1000D, 1)
        ' The account is closed by editing the master row directly. The report works from the
        ' closed flag and closeddate, not from any closing entry in SavTran.
        Exec(conset.TRANDB, "update SavMaster set closed='Y',closeddate='2026-09-20' where SavNo=@v", P("@v", acc.SavNo))
        f.Picture1.Visible = False
        f.VISIBLES()
        conset.HeadOffice = True
        Dim screen As frmSavingsAbstruct = Global.OBVITO.My.MyProject.Forms.frmSavingsAbstruct
        screen.Show()
        Try
            Check(screen.CboScheme, acc.Scheme)
            Check(screen.CboBranch, 1)
            screen.DtpFrDate.Value = New Date(2026, 9, 1)
            screen.DtpToDate.Value = New Date(2026, 9, 30)
            screen.ChkAbstruct.Checked = True
            TaggingTests.Answering(Function(t) DialogResult.No, Sub() screen.CmdOk.PerformClick())
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.MsfReport
            Dim row As Integer = FindRow(g, 0, acc.SchemeName)
            Assert.True(row > 0)
            Assert.Equal("1", Trim(g.Item(row, 1) & ""))   ' open when the range began
            Assert.Equal("", Trim(g.Item(row, 2) & ""))    ' not booked in the range
            Assert.Equal("1", Trim(g.Item(row, 4) & ""))   ' closed in the range
            Assert.Equal("", Trim(g.Item(row, 5) & ""))    ' so no longer running
        Finally
            screen.Close()
            conset.HeadOffice = False
        End Try
    End Sub

    <Fact>
    Public Sub AmountWiseAbstractHeadsEachBranchOnceWithItsOwnRows()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 9, 15), 1000D, 1)
        ' The same scheme booked at a second branch too.
        Dim other As Integer = acc.Scheme
        ' A second active branch is registered under the same company code the fixture's other
        ' rows use. It is deleted again in Finally.
        Exec(conset.MAINDB, "insert into Branch (BranchCode,Branch,compcode,active) values (@b,@n,'DDDDD','Y')", P("@b", other), P("@n", "ZZ BRANCH " & other))
        ' A second account in the same scheme for the same customer, numbered SavNo + "B" and
        ' booked at the new branch the day after the first account joined.
        Exec(conset.TRANDB, "insert into SavMaster (SavNo,SchemeCode,Cuscode,branch,Jdate,Amount,AgentCode,de,closed) values (@v,@s,@c,@b,'2026-09-16',1000,0,'N','N')", P("@v", acc.SavNo & "B"), P("@s", acc.Scheme), P("@c", acc.CusCode), P("@b", other))
        f.Picture1.Visible = False
        f.VISIBLES()
        conset.HeadOffice = True
        Dim screen As frmSavingsAbstruct = Global.OBVITO.My.MyProject.Forms.frmSavingsAbstruct
        screen.Show()
        Try
            Check(screen.CboScheme, acc.Scheme)
            ' Only branch 1 is ticked, yet the assertions below still expect the new branch's
            ' heading exactly once. The amount-wise abstract is therefore expected to head every
            ' branch with bookings in the range.
            Check(screen.CboBranch, 1)
            screen.DtpFrDate.Value = New Date(2026, 9, 1)
            screen.DtpToDate.Value = New Date(2026, 9, 30)
            screen.ChkAbstruct.Checked = True
            ' CheckBox1 selects the amount-wise layout the test is named after, on top of the
            ' abstract option.
            screen.CheckBox1.Checked = True
            TaggingTests.Answering(Function(t) DialogResult.No, Sub() screen.CmdOk.PerformClick())
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.MsfReport
            Dim heads As Integer = 0
            ' Counts every row headed with the new branch's name, because a repeated heading is
            ' exactly what this test must catch.
            For r As Integer = 0 To g.Rows.Count - 1
                If Trim(g.Item(r, 0) & "") = "ZZ BRANCH " & other Then heads += 1
            Next
            Assert.Equal(1, heads)
            ' Under its heading: the scheme, its amount and its total of one booking.
            Dim row As Integer = FindRow(g, 0, "ZZ BRANCH " & other)
            ' Checks the three rows under the heading: the scheme name, the instalment amount read
            ' through Val (so "1000" and "1000.00" both compare as 1000), and "Total".
            Assert.Equal({acc.SchemeName, "1000", "Total"}, {Trim(g.Item(row + 1, 0) & ""), Val(g.Item(row + 2, 0) & "").ToString(), Trim(g.Item(row + 3, 0) & "")})
            ' The total row's column 2 holds the number of bookings at that branch: one.
            Assert.Equal("1", Trim(g.Item(row + 3, 2) & ""))
        Finally
            screen.Close()
            conset.HeadOffice = False
            ' Only the branch row is removed. The extra account stays in TRANDB under its unique
            ' SavNo + "B".
            Exec(conset.MAINDB, "delete from Branch where BranchCode=@b", P("@b", other))
        End Try
    End Sub

    ' ---- Savings gift issue (MnuGiftIssueNew) ----

    Private Shared Function OpenGiftIssue(ByVal f As MainForm) As FrmGiftIssueT
        ' Runs the same main-window steps as the ledger, but always calls Show, since the gift
        ' issue screen is not expected to be open already.
        f.Picture1.Visible = False
        f.VISIBLES()
        Dim screen As FrmGiftIssueT = Global.OBVITO.My.MyProject.Forms.FrmGiftIssueT
        screen.Show()
        Return screen
    End Function

    <Fact>
    Public Sub GiftIssueSavesAGiftRowForTheSavingsNumber()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 20), 1000D, 4)
        ' The last issue number handed out before the test runs. The save should use before + 1
        ' and report it in its message.
        Dim before As Integer = CInt(Scalar(conset.TRANDB, "select GiftIssueNo from BControl"))
        Dim screen As FrmGiftIssueT = OpenGiftIssue(f)
        Try
            ' A counter entry in "name`code" form, added when missing, because an issue needs a
            ' cash counter chosen.
            Pick(screen.CboCashCounter, "COUNTER 1`C1")
            screen.CboSavNo.Text = acc.SavNo
            ' Every prompt is answered Yes, so a single Enter on the savings number carries
            ' through loading and saving. The returned list holds the messages shown meanwhile.
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.Yes, Sub() TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter))
            Assert.Contains("Issue No : " & (before + 1), seen)
            ' Counts only live issues: RecIss 'I' and a deleted flag other than 'Y'. isnull makes
            ' a missing flag count as live.
            Assert.Equal(1, CInt(Scalar(conset.TRANDB, "select count(*) from GiftTrans where Savno=@v and SchemeCode=@s and isnull(de,'')<>'Y' and RecIss='I'", P("@v", acc.SavNo), P("@s", acc.Scheme))))
            Assert.Equal(CDec(acc.CusCode), CDec(Scalar(conset.TRANDB, "select CusCode from GiftTrans where Savno=@v", P("@v", acc.SavNo))))
            ' The stored RecIssNo matches the number the message announced, so the control counter
            ' and the saved row agree.
            Assert.Equal(before + 1, CInt(Scalar(conset.TRANDB, "select RecIssNo from GiftTrans where Savno=@v", P("@v", acc.SavNo))))
            ' The screen is ready for the next issue.
            Assert.Equal(0, screen.LstSavings.Items.Count)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GiftIssueRefusesASecondGiftForTheSameSavingsNumber()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 21), 1000D, 2)
        ' The earlier issue holds only the fields the check needs: savings number, scheme, kind
        ' 'I', date and a live deleted flag.
        Exec(conset.TRANDB, "insert into GiftTrans (Savno,SchemeCode,No_Ins,TranDate,RecIss,de) values (@v,@s,0,'2026-05-01','I','N')", P("@v", acc.SavNo), P("@s", acc.Scheme))
        Dim screen As FrmGiftIssueT = OpenGiftIssue(f)
        Try
            Pick(screen.CboCashCounter, "COUNTER 1`C1")
            screen.CboSavNo.Text = acc.SavNo
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter))
            ' The message carries the first issue's date in day/abbreviated month/year form.
            Assert.Contains("This Savings No " & acc.SavNo & " Already Gift Issue On 01/May/2026", seen)
            ' Still one row, so the refusal came before any insert, and the savings list was
            ' cleared rather than filled.
            Assert.Equal(1, CInt(Scalar(conset.TRANDB, "select count(*) from GiftTrans where Savno=@v", P("@v", acc.SavNo))))
            Assert.Equal(0, screen.LstSavings.Items.Count)
        Finally
            screen.Close()
        End Try
    End Sub
    <Fact>
    Public Sub GiftIssueViewListsTheIssuesOfTheBranchInTheRange()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 22), 1000D, 1)
        ' A live issue at branch 1 numbered 7. Pieces, amount and reference are filled so that the
        ' view's row can be built.
        Exec(conset.TRANDB, "insert into GiftTrans (Savno,SchemeCode,No_Ins,TranDate,RecIss,Branch,Pieces,Amount,RecIssNo,RefNo,de) values (@v,@s,0,'2026-06-14','I',1,1,0,7,7,'N')", P("@v", acc.SavNo), P("@s", acc.Scheme))
        ' The same issue under SavNo + "D", marked deleted ('Y'). It must not appear in the grid.
        Exec(conset.TRANDB, "insert into GiftTrans (Savno,SchemeCode,No_Ins,TranDate,RecIss,Branch,Pieces,Amount,RecIssNo,RefNo,de) values (@v,@s,0,'2026-06-14','I',1,1,0,8,8,'Y')", P("@v", acc.SavNo & "D"), P("@s", acc.Scheme))
        Dim screen As FrmGiftIssueT = OpenGiftIssue(f)
        Try
            screen.DtpFrDate.Value = New Date(2026, 6, 14)
            screen.DtpToDate.Value = New Date(2026, 6, 14)
            screen.CmdView.PerformClick()
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.Msf
            Assert.True(g.Visible)
            ' Savings numbers are in column 1 of the issue grid. The scheme name is then read by
            ' the column's key rather than its index.
            Dim row As Integer = FindRow(g, 1, acc.SavNo)
            Assert.True(row > 0)
            Assert.Equal(acc.SchemeName, g.Item(row, "SchemeName"))
            Assert.Equal(-1, FindRow(g, 1, acc.SavNo & "D"))        ' a deleted issue is left out
            ' The last grid row is the total, labelled in the SubProName column.
            Assert.Equal("TOTAL", g.Item(g.Rows.Count - 1, "SubProName"))
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- New savings account (MnuNewSavings) ----

    ''' <summary>A scheme numbered in its own series (year control V + code) and a customer.</summary>
    Private Shared Function NewScheme(ByVal amount As Decimal, ByRef cusCode As Long) As Integer
        ' The new-savings screen posts the first instalment's cash side and can take a bank side,
        ' so the savings, cash and bank codes are made sure of before any scheme is saved.
        Code("SAVINGSCODE", 9101) : Code("SAVCASHCODE", 9104) : Code("SAVBANKCODE", 9105)
        Dim scheme As Integer
        SyncLock Rnd
            ' Same ranges and locking as Account, so a NewScheme code and an Account code come
            ' from one generator.
            scheme = Rnd.Next(100000, 900000) : cusCode = Rnd.Next(100000000, 900000000)
        End SyncLock
        ' SeperateNo 'Y' with CurrentNo 0 and a YearControl of "V" + code gives the scheme its own
        ' series starting from zero. The tests therefore expect the first account to be numbered
        ' "1/V" + code + "-1".
        Exec(conset.MAINDB, "insert into Scheme (schemecode,SchemeName,Active,No_Ins,WeightCash,Ins_Amount,YearControl,SeperateNo,CurrentNo) values (@s,@n,'Y',11,'C',@a,@y,'Y',0)", P("@s", scheme), P("@n", "VSCHEME " & scheme), P("@a", amount), P("@y", "V" & scheme))
        Exec(conset.MAINDB, "insert into Customer (cuscode,CusName,Cell,City) values (@c,@n,'9000000002','MADURAI')", P("@c", cusCode), P("@n", "V CUSTOMER " & cusCode))
        Return scheme
    End Function

    Private Shared Function OpenNewSavings(ByVal f As MainForm, ByVal cusCode As Long) As frmSavNewSavings
        ' ReturnText carries the customer code into the screen while it opens and is reset to 0
        ' right after, so the next screen opened does not pick up this customer.
        conset.ReturnText = cusCode
        Dim screen As frmSavNewSavings = Global.OBVITO.My.MyProject.Forms.frmSavNewSavings
        TestSupport.OpenAsMenu(f, screen)
        conset.ReturnText = 0
        Return screen
    End Function

    ''' <summary>The customer taken from the list, the scheme picked and the amount entered.</summary>
    Private Shared Sub EnterNewSavings(ByVal screen As frmSavNewSavings, ByVal scheme As Integer, ByVal amount As String)
        ' The first entry of the customer list is taken. The later assertions on Cuscode expect it
        ' to be the customer passed through ReturnText.
        screen.LstAll.Items(0).Selected = True
        screen.LstAll_KeyDown(screen.LstAll, New KeyEventArgs(Keys.Enter))
        ' The scheme entry is in the same "name`code" form the screen's list uses, so Pick either
        ' selects the existing entry or adds an identical one.
        Pick(screen.CboScheme, "VSCHEME " & scheme & "`" & scheme)
        screen.TxtAmount.Text = amount
        ' Enter on the amount moves the screen on as the cashier's Enter does. The save is left to
        ' the caller's Enter on the instalment count, so the caller can capture that step's
        ' messages.
        TaggingTests.Key(screen, "TxtAmount_KeyDown", screen.TxtAmount, Keys.Enter)
        screen.TxtNo_Ins.Text = "1"
    End Sub

    <Fact>
    Public Sub NewSavingsOpensTheAccountWithItsFirstInstalment()
        Dim f As MainForm = StartTests.MainWindow()
        Dim cus As Long
        Dim scheme As Integer = NewScheme(2000D, cus)
        Dim screen As frmSavNewSavings = OpenNewSavings(f, cus)
        Try
            EnterNewSavings(screen, scheme, "2000")
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "TxtNo_Ins_KeyDown", screen.TxtNo_Ins, Keys.Enter))
            ' For scheme 123456 this is "1/V123456-1": the series' first number, the year control
            ' and a trailing -1.
            Dim savNo As String = "1/V" & scheme & "-1"
            Assert.Contains("SavingsNo : " & savNo, seen)
            Dim m As DataTable = TestSupport.Rows(conset.TRANDB, "select * from SavMaster where SavNo=@v", P("@v", savNo))
            Assert.Equal(1, m.Rows.Count)
            Assert.Equal(CDec(cus), CDec(m.Rows(0)("Cuscode")))
            Assert.Equal(2000D, CDec(m.Rows(0)("Amount")))
            ' The same master row must also reach BACKDB, which is checked through a separate
            ' connection.
            Assert.Equal(1, CInt(TestSupport.Scalar(conset.BACKDB, "select count(*) from SavMaster where SavNo=@v", P("@v", savNo))))
            ' The first instalment: the receipt on the savings code, its cash side on the cash code.
            Dim tr As DataTable = TestSupport.Rows(conset.TRANDB, "select RecIss,CusCode,TCusCode,Amount,No_Ins,RecIssNo from SavTran where SavNo=@v order by RecIss desc", P("@v", savNo))
            Assert.Equal(2, tr.Rows.Count)
            ' The receipt carries the savings code in CusCode (expected to be 9101, the default
            ' given to Code) and the customer in TCusCode.
            Assert.Equal("R", tr.Rows(0)("RecIss")) : Assert.Equal(9101D, CDec(tr.Rows(0)("CusCode"))) : Assert.Equal(CDec(cus), CDec(tr.Rows(0)("TCusCode")))
            Assert.Equal(2000D, CDec(tr.Rows(0)("Amount"))) : Assert.Equal(1, CInt(tr.Rows(0)("No_Ins")))
            ' Code is called with 0 only to read the cash code, which NewScheme already made sure
            ' of.
            Assert.Equal(CDec(Code("SAVCASHCODE", 0)), CDec(tr.Rows(1)("CusCode")))
            ' The receipt number in the message is the RecIssNo stored on the receipt row.
            Assert.Contains("Receipt No : " & tr.Rows(0)("RecIssNo"), seen)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NewSavingsRefusesACollectionThatDoesNotTallyWithTheAmount()
        Dim f As MainForm = StartTests.MainWindow()
        Dim cus As Long
        Dim scheme As Integer = NewScheme(1000D, cus)
        Dim screen As frmSavNewSavings = OpenNewSavings(f, cus)
        Try
            EnterNewSavings(screen, scheme, "1000")
            ' Cash is entered below the amount, so the collection cannot tally: 900 against 1000.
            screen.TxtCash.Text = "900"
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "TxtNo_Ins_KeyDown", screen.TxtNo_Ins, Keys.Enter))
            Assert.Equal({"Amount : 1000 Not Tally Collection Amt : 900"}, seen.ToArray())
            ' No master row exists for the scheme at all, so the refusal came before any insert.
            Assert.Equal(0, CInt(TestSupport.Scalar(conset.TRANDB, "select count(*) from SavMaster where SchemeCode=@s", P("@s", scheme))))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NewSavingsNewButtonEntersACustomerWhomTheAccountTakes()
        Dim f As MainForm = StartTests.MainWindow()
        ' A unique number for the name and cell number, so the customer's list entries belong to
        ' this test alone.
        Dim n As Integer = TestSupport.Unique()
        ' Customer code 0 opens the screen with no customer preset.
        Dim screen As frmSavNewSavings = OpenNewSavings(f, 0)
        Dim kyc As FrmKYC = Global.OBVITO.My.MyProject.Forms.FrmKYC
        ' The customer entry adds only with the customers' picture folder (PICTUREPATH) set.
        Exec(conset.MAINDB, "insert into PARAMCONTROL (paramcode,paramtext) values ('PICTUREPATH',@p)", P("@p", AppDomain.CurrentDomain.BaseDirectory & "photos"))
        Try
            TestSupport.Run(screen, "cmdNewAddress_Click", screen.cmdNewAddress, EventArgs.Empty)
            ' The picture-folder parameter is removed as soon as the customer screen is open. It
            ' is removed again in Finally in case the click threw first.
            Exec(conset.MAINDB, "delete from PARAMCONTROL where paramcode='PICTUREPATH'")
            Assert.True(kyc.Visible)
            ' The name, address, cell number, salutation and category are filled as an operator
            ' would before saving.
            kyc.CboSalutation.Text = "Mr" : kyc.TxtName.Text = "SAVER" & n : kyc.TxtAddress1.Text = "EAST STREET"
            kyc.TxtCellNo.Text = "9200" & n : kyc.CboCategory.Text = "CUSTOMER"
            ' Answers queues Yes then No for the save's prompts within this Using block.
            Using New Answers("Yes", "No")
                TestSupport.Run(kyc, "CmdSave_Click", kyc.CmdSave, EventArgs.Empty)
            End Using
            ' The new customer comes back to the account, as one picked from its list.
            Assert.Equal("SAVER" & n, screen.cusflx.Columns(0).Text)
            ' The cell number is among the items of the customer list the account takes.
            Assert.Contains("9200" & n, screen.cusflx.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Finally
            Exec(conset.MAINDB, "delete from PARAMCONTROL where paramcode='PICTUREPATH'")
            kyc.Close()
            screen.Close()
        End Try
    End Sub

    ' ---- Savings transaction (MnuSavingsTransaction) ----

    ''' <summary>One instalment of the amount given, entered as the cashier enters it.</summary>
    Private Shared Function PayInstalment(ByVal screen As frmSavTransaction, ByVal savNo As String, ByVal amount As String) As List(Of String)
        screen.CboSavNo.Text = savNo
        screen.CboSavNo_KeyDown(screen.CboSavNo, New KeyEventArgs(Keys.Enter))
        screen.TxtAmount.Text = amount
        TaggingTests.Key(screen, "TxtAmount_KeyDown", screen.TxtAmount, Keys.Enter)
        Return TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "TxtNo_Ins_KeyDown", screen.TxtNo_Ins, Keys.Enter))
    End Function

    <Fact>
    Public Sub TransactionTakesTwoMoreInstalmentsThatTheLedgerReadsBack()
        Dim f As MainForm = StartTests.MainWindow()
        ' Makes sure the cash and bank codes exist and keeps the cash code for the query on the
        ' cash-side rows.
        Dim cash As Integer = Code("SAVCASHCODE", 9104) : Code("SAVBANKCODE", 9105)
        Dim acc As New Account(New Date(2026, 3, 1), 1500D, 1)
        Dim screen As frmSavTransaction = Global.OBVITO.My.MyProject.Forms.frmSavTransaction
        TestSupport.OpenAsMenu(f, screen)
        Try
            Dim seen As List(Of String) = PayInstalment(screen, acc.SavNo, "1500")
            ' Exactly one receipt message for the first payment.
            Assert.Single(seen.Where(Function(m) m.StartsWith("Receipt No : ")))
            ' The savings box is emptied after a save, so the second payment must type the number
            ' again.
            Assert.Equal("", screen.CboSavNo.Text)
            PayInstalment(screen, acc.SavNo, "1500")
            Dim rows As DataTable = TestSupport.Rows(conset.TRANDB, "select No_Ins,RecIssNo from SavTran where SavNo=@v and RecIss='R' and CusCode=@c order by No_Ins", P("@v", acc.SavNo), P("@c", acc.SavCode))
            ' The screen numbers each instalment after the last one, so the two new receipts
            ' follow the seeded one.
            Assert.Equal({1, 2, 3}, rows.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("No_Ins"))).ToArray())
            ' Each receipt's cash side.
            Assert.Equal(3000D, CDec(TestSupport.Scalar(conset.TRANDB, "select sum(Amount) from SavTran where SavNo=@v and RecIss='I' and CusCode=@k", P("@v", acc.SavNo), P("@k", cash))))
        Finally
            screen.Close()
        End Try
        ' The ledger is opened after the transaction screen has closed, and its totals include the
        ' screen's two receipts.
        Dim ledger As FrmSavCustomerLedger = OpenLedger(f)
        Try
            ledger.CboSavNo.Text = acc.SavNo
            ledger.CboSavNo_KeyDown(ledger.CboSavNo, New KeyEventArgs(Keys.Enter))
            Assert.Equal("3", ledger.TxtTotIns.Text)
            Assert.Equal("4500.00", ledger.TxtTotAmount.Text)
        Finally
            ledger.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TransactionRefusesAClosedAccount()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 3, 2), 1000D, 2)
        ' Closed with a date, which the refusal message quotes.
        Exec(conset.TRANDB, "update SavMaster set closed='Y',closeddate='2026-06-30' where SavNo=@v", P("@v", acc.SavNo))
        Dim screen As frmSavTransaction = Global.OBVITO.My.MyProject.Forms.frmSavTransaction
        TestSupport.OpenAsMenu(f, screen)
        Try
            screen.CboSavNo.Text = acc.SavNo
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() screen.CboSavNo_KeyDown(screen.CboSavNo, New KeyEventArgs(Keys.Enter)))
            Assert.Equal({"This Savings No " & acc.SavNo & " Closed On 30/Jun/2026"}, seen.ToArray())
            ' Still the two seeded receipts, so nothing was posted.
            Assert.Equal(2, CInt(TestSupport.Scalar(conset.TRANDB, "select count(*) from SavTran where SavNo=@v", P("@v", acc.SavNo))))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TransactionHandExportOffersTheCellDatabaseToItsCompany()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As frmSavTransaction = Global.OBVITO.My.MyProject.Forms.frmSavTransaction
        TestSupport.OpenAsMenu(f, screen)
        ' The company code is kept so Finally can put it back, since every screen reads it.
        Dim company As String = conset.compcode
        Try
            ' The cell database is that company's own; No goes on to the agent pick.
            conset.compcode = "SOLRERA"
            ' The click handler is invoked by name. No declines the export and lets the handler go
            ' on without further messages.
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.No, Sub() TaggingTests.Invoke(screen, "CmdHandExport_Click", screen.CmdHandExport, EventArgs.Empty))
            Assert.Equal({"Do You Want Export Cell Database"}, seen.ToArray())
        Finally
            conset.compcode = company
            screen.Close()
        End Try
    End Sub

    ' ---- Savings closing (MnuSavingsClosing) and its estimate (MnuEstSavClosing) ----

    Private Shared Function OpenClosing(ByVal f As MainForm, ByVal caption As String) As FrmSavClosing
        ' One form serves both closing and its estimate. LblTrans's caption, set after opening,
        ' selects which one runs, and a test may change it later on the same form.
        Dim screen As FrmSavClosing = Global.OBVITO.My.MyProject.Forms.FrmSavClosing
        TestSupport.OpenAsMenu(f, screen)
        screen.LblTrans.Text = caption
        Return screen
    End Function

    <Fact>
    Public Sub ClosingTakesUpADrawSchemeAccountWithoutAJoinDate()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 13), 1000D, 3)
        ' The scheme is marked as a draw scheme on the master data side.
        Exec(conset.MAINDB, "update Scheme set DrawScheme='Y' where schemecode=@s", P("@s", acc.Scheme))
        ' The join date is removed on the account side, leaving the account undated.
        Exec(conset.TRANDB, "update SavMaster set Jdate=null where SavNo=@v", P("@v", acc.SavNo))
        Dim screen As FrmSavClosing = OpenClosing(f, "SAVINGS CLOSING")
        Try
            screen.CboSavNo.Text = acc.SavNo
            ' Every prompt raised while loading is answered OK.
            TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter))
            Assert.Equal("3000.00", screen.TxtAmount.Text)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingClosesTheAccountWithItsClosingEntry()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 3), 1000D, 3)
        ' Closed by the first user, with the closing right (SK7) that the installation gives him.
        Dim screen As FrmSavClosing = OpenClosing(f, "SAVINGS CLOSING")
        Try
            screen.CboSavNo.Text = acc.SavNo
            TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter))
            Assert.Equal("3000.00", screen.TxtAmount.Text)
            ' Enter on the remarks saves the closing, with every confirmation answered Yes.
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.Yes, Sub() TaggingTests.Key(screen, "TxtRemarks_KeyDown", screen.TxtRemarks, Keys.Enter))
            Dim m As DataTable = TestSupport.Rows(conset.TRANDB, "select closed,CRecIssNo,CAmount from SavMaster where SavNo=@v", P("@v", acc.SavNo))
            Assert.Equal("Y", m.Rows(0)("closed"))
            Assert.Equal(3000D, CDec(m.Rows(0)("CAmount")))
            ' The number in the message is the CRecIssNo stored on the master.
            Assert.Contains("Closed No : " & m.Rows(0)("CRecIssNo"), seen)
            ' The same remark the ledger test uses to leave the closing entry out of its totals.
            Dim c As DataTable = TestSupport.Rows(conset.TRANDB, "select Amount,RecIssNo from SavTran where SavNo=@v and RecIss='I' and CusCode=@k and Remarks='Savings Closed'", P("@v", acc.SavNo), P("@k", acc.SavCode))
            Assert.Equal(1, c.Rows.Count)
            Assert.Equal(3000D, CDec(c.Rows(0)("Amount")))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingTakesUpAnAccountWithoutAJoinDate()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 11), 1000D, 3)
        Exec(conset.TRANDB, "update SavMaster set Jdate=null where SavNo=@v", P("@v", acc.SavNo))
        Dim screen As FrmSavClosing = OpenClosing(f, "SAVINGS CLOSING")
        Try
            screen.CboSavNo.Text = acc.SavNo
            TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter))
            Assert.Equal("3000.00", screen.TxtAmount.Text)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingRefusesAUserWithoutTheClosingRight()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 6), 1000D, 2)
        Dim screen As FrmSavClosing = OpenClosing(f, "SAVINGS CLOSING")
        ' Saved so Finally can restore the signed-in user for the tests that follow.
        Dim user As String = f.lblUserCode.Text
        Try
            screen.CboSavNo.Text = acc.SavNo
            ' Loading happens under the real user, so only the save step sees the rightless one.
            TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter))
            ' A signed-in user who has no rights (SecurityMast rows) at all.
            f.lblUserCode.Text = CStr(TaggingTests.NewCode())
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.Yes, Sub() TaggingTests.Key(screen, "TxtRemarks_KeyDown", screen.TxtRemarks, Keys.Enter))
            Assert.Equal({"Access Not Allow"}, seen.ToArray())
            ' The closed flag is still 'N', so the refusal came before any update.
            Assert.Equal("N", TestSupport.Scalar(conset.TRANDB, "select closed from SavMaster where SavNo=@v", P("@v", acc.SavNo)))
        Finally
            f.lblUserCode.Text = user
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingPutsBackABonusIncreaseThatIsNotAllowed()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 8), 1000D, 3)
        Dim screen As FrmSavClosing = OpenClosing(f, "SAVINGS CLOSING")
        Try
            screen.CboSavNo.Text = acc.SavNo
            TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter))
            ' A 500 bonus on the 3000 the three instalments make.
            screen.TxtBonusAmt.Text = "500"
            ' Leaving the bonus box asks whether to allow the increase. Answering No puts the
            ' bonus back, so the total is unchanged.
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.No, Sub() TaggingTests.Invoke(screen, "TxtBonusAmt_Leave", screen.TxtBonusAmt, EventArgs.Empty))
            Assert.Equal({"Bonus Amount Not Allow Increase Are You Allow"}, seen.ToArray())
            Assert.Equal("3000.00", screen.TxtTotalAmt.Text)
            ' The increase takes the password its setting holds, and no longer the word it held.
            Dim word As Object = TestSupport.Scalar(conset.MAINDB, "select ParamText from PARAMCONTROL where ParamCode='SAVBONUSPASSWORD2'")
            ' The setting is changed to a known word, so the old value must no longer work.
            Exec(conset.MAINDB, "update PARAMCONTROL set ParamText='BONUSUP' where ParamCode='SAVBONUSPASSWORD2'")
            Try
                screen.TxtBonusAmt.Text = "500"
                ' Password supplies the text typed at the password prompt within this block. Here
                ' it is the setting's old value, which must now fail.
                Using Password(CStr(word))
                    seen = TaggingTests.Answering(Function(t) DialogResult.Yes, Sub() TaggingTests.Invoke(screen, "TxtBonusAmt_Leave", screen.TxtBonusAmt, EventArgs.Empty))
                End Using
                Assert.Equal({"Bonus Amount Not Allow Increase Are You Allow", "Invalid Password"}, seen.ToArray())
                Assert.Equal("3000.00", screen.TxtTotalAmt.Text)
                screen.TxtBonusAmt.Text = "500"
                ' The new word typed in lower case is accepted, so the comparison with the stored
                ' value ignores case.
                Using Password("bonusup")
                    seen = TaggingTests.Answering(Function(t) DialogResult.Yes, Sub() TaggingTests.Invoke(screen, "TxtBonusAmt_Leave", screen.TxtBonusAmt, EventArgs.Empty))
                End Using
                Assert.Equal({"Bonus Amount Not Allow Increase Are You Allow"}, seen.ToArray())
                Assert.Equal("3500.00", screen.TxtTotalAmt.Text)
            Finally
                ' The setting is restored whatever happened, because other tests and the
                ' installation read the same row.
                Exec(conset.MAINDB, "update PARAMCONTROL set ParamText=@w where ParamCode='SAVBONUSPASSWORD2'", P("@w", word))
            End Try
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingRefusesASavingsNumberThatIsNotOpen()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmSavClosing = OpenClosing(f, "SAVINGS CLOSING")
        Try
            screen.CboSavNo.Text = "VNONE" & TaggingTests.NewCode()
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter))
            Assert.Equal({"This SavNo Not Exist"}, seen.ToArray())
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingChangeNeedsTheSchemeToChangeTo()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 10), 1000D, 2)
        Dim screen As FrmSavClosing = OpenClosing(f, "SAVINGS CLOSING")
        Try
            screen.CboSavNo.Text = acc.SavNo
            TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter))
            ' SelectedIndex -1 clears any scheme the load may have chosen, so the target scheme is
            ' empty.
            screen.CboChangeScheme.SelectedIndex = -1
            ' Enter on the change remarks is the change's save step, with every confirmation
            ' answered Yes.
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.Yes, Sub() TaggingTests.Key(screen, "TxtCRemarks_KeyDown", screen.TxtCRemarks, Keys.Enter))
            Assert.Equal({"Please Fill Scheme"}, seen.ToArray())
            Assert.Equal("N", TestSupport.Scalar(conset.TRANDB, "select closed from SavMaster where SavNo=@v", P("@v", acc.SavNo)))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingEstimateIsSavedAndTheClosingTakesItBack()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 4), 1200D, 2)
        Dim screen As FrmSavClosing = OpenClosing(f, "SAVINGS CLOSING ESTIMATE")
        Try
            screen.CboSavNo.Text = acc.SavNo
            TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter))
            ' Enter on the remarks saves an estimate instead of a closing, because the caption was
            ' set to the estimate mode.
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "TxtRemarks_KeyDown", screen.TxtRemarks, Keys.Enter))
            Dim est As DataTable = TestSupport.Rows(conset.TRANDB, "select RecIssNo,RecDate,Amount from EstSavTran where savno=@v and cuscode=@k", P("@v", acc.SavNo), P("@k", acc.SavCode))
            Assert.Equal(1, est.Rows.Count)
            ' The estimate amount is the paid total: 2 instalments of 1200.
            Assert.Equal(2400D, CDec(est.Rows(0)("Amount")))
            Assert.Contains("Estimate No : " & est.Rows(0)("RecIssNo"), seen)
            Assert.Equal("N", TestSupport.Scalar(conset.TRANDB, "select closed from SavMaster where SavNo=@v", P("@v", acc.SavNo)))
            ' The closing screen takes the estimate back by its number.
            screen.LblTrans.Text = "SAVINGS CLOSING"
            ' The receipt date is set to the estimate's own date before its number is typed in.
            screen.DtpRecDate.Value = CDate(est.Rows(0)("RecDate"))
            screen.TxtEstNo.Text = est.Rows(0)("RecIssNo").ToString()
            TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "TxtEstNo_KeyDown", screen.TxtEstNo, Keys.Enter))
            ' Loading the estimate fills the savings number and the same 2400.00 total back into
            ' the closing screen.
            Assert.Equal(acc.SavNo, screen.CboSavNo.Text)
            Assert.Equal("2400.00", screen.TxtTotalAmt.Text)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingChangeTakesATypedNumberOfAClosedAccount()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 7), 1000D, 1)
        ' Closed with no closing date, so any use of that date in the handler meets a null.
        Exec(conset.TRANDB, "update SavMaster set closed='Y' where SavNo=@v", P("@v", acc.SavNo))
        Dim screen As FrmSavClosing = OpenClosing(f, "SAVINGS CLOSING")
        Try
            Pick(screen.CboChangeScheme, acc.SchemeName & "`" & acc.Scheme)
            screen.CmbCSavNo.Text = acc.SavNo
            Assert.Null(Record.Exception(Sub() TaggingTests.Key(screen, "CmbCSavNo_KeyDown", screen.CmbCSavNo, Keys.Enter)))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingChangeToAWeightSchemeNeedsTheDaysRates()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 14), 1000D, 2)
        ' A fresh scheme code from NewCode, so the weight scheme is this test's own.
        Dim weight As Integer = TaggingTests.NewCode()
        ' A weight ('W') scheme of metal 'G', of 11 instalments of 1000.
        Exec(conset.MAINDB, "insert into Scheme (schemecode,SchemeName,Active,No_Ins,WeightCash,Metal,Ins_Amount,YearControl) values (@s,@n,'Y',11,'W','G',1000,'2627')", P("@s", weight), P("@n", "VWEIGHT " & weight))
        Dim screen As FrmSavClosing = OpenClosing(f, "SAVINGS CLOSING")
        Try
            screen.CboSavNo.Text = acc.SavNo
            TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter))
            ' A day with no gold or silver rate: the cash account goes into a gold weight scheme.
            screen.DtpRecDate.Value = New Date(2026, 6, 23)
            Pick(screen.CboChangeScheme, "VWEIGHT " & weight & "`" & weight)
            ' Leaving the change-scheme box is what checks the day's rate.
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.Yes, Sub() TaggingTests.Invoke(screen, "CboChangeScheme_Leave", screen.CboChangeScheme, EventArgs.Empty))
            Assert.Equal({"Fill Gold Rate"}, seen.ToArray())
            seen = TaggingTests.Answering(Function(t) DialogResult.Yes, Sub() TaggingTests.Key(screen, "TxtCRemarks_KeyDown", screen.TxtCRemarks, Keys.Enter))
            ' The save step refuses on the missing rate too.
            Assert.Equal({"Please GoldRate Fix"}, seen.ToArray())
            Assert.Equal("N", TestSupport.Scalar(conset.TRANDB, "select closed from SavMaster where SavNo=@v", P("@v", acc.SavNo)))
            ' No account was opened in the weight scheme, and the old one is still open.
            Assert.Equal(0, CInt(TestSupport.Scalar(conset.TRANDB, "select count(*) from SavMaster where SchemeCode=@s", P("@s", weight))))
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- Gift issue against savings (MnuGiftIssues) ----

    <Fact>
    Public Sub GiftIssuedTakesATaggedGiftOutOfStockForTheSavings()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 5), 1000D, 4)
        ' NewCode is folded into 100000..899999 to serve as both the product and sub-product code.
        Dim n As Integer = TaggingTests.NewCode() Mod 800000 + 100000
        ' Item makes the product and sub-product numbered n that the updates and the tag below
        ' refer to.
        SalesReportTests.Item(n)
        ' The product is put in category 'G' so that it can be taken as a gift.
        Exec(conset.MAINDB, "update Product set Category='G' where Procode=@n", P("@n", n))
        Exec(conset.MAINDB, "update SubProduct set Rate=300 where SubCode=@n", P("@n", n))
        ' Gift value 500 for any amount from 0 to 100000, which covers this account's 4 × 1000 =
        ' 4000.
        Exec(conset.MAINDB, "insert into GiftFixMaster (schemecode,Fr_Amount,To_Amount,GiftValue,de) values (@s,0,100000,500,'N')", P("@s", acc.Scheme))
        Dim tag As String = "VG" & n
        ' A live tag at branch 1 carrying one piece of 2.5 weight.
        Exec(conset.TRANDB, "insert into Taged (TagId,Procode,SubCode,Pieces,GrsWeight,RateID,Branch,de) values (@t,@n,@n,1,2.5,0,1,'N')", P("@t", tag), P("@n", n))
        Dim screen As FrmGiftIssued = Global.OBVITO.My.MyProject.Forms.FrmGiftIssued
        TestSupport.OpenAsMenu(f, screen)
        Try
            screen.CboSavNo.Text = acc.SavNo
            TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter)
            Assert.Equal("500", screen.TxtSavGiftValue.Text)
            screen.TxtTagNo.Text = tag
            TaggingTests.Key(screen, "TxtTagNo_KeyDown", screen.TxtTagNo, Keys.Enter)
            ' The weight is cleared before the rate step, so the amount comes from the sub-product
            ' rate alone: 300.00.
            screen.TxtWt.Text = ""
            TaggingTests.Key(screen, "TxtRate_KeyDown", screen.TxtRate, Keys.Enter)
            Assert.Equal("300.00", screen.TxtAmount.Text)
            ' Enter on the amount adds the tag as one line in the gift list.
            TaggingTests.Key(screen, "TxtAmount_KeyDown", screen.TxtAmount, Keys.Enter)
            Assert.Equal(1, screen.LstGift.Items.Count)
            ' Escape in the tag box finishes the entry and saves, with every prompt answered Yes.
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.Yes, Sub() TaggingTests.Key(screen, "TxtTagNo_KeyDown", screen.TxtTagNo, Keys.Escape))
            Dim g As DataTable = TestSupport.Rows(conset.TRANDB, "select RecIssNo,TagId,Amount,CusCode from GiftTrans where Savno=@v", P("@v", acc.SavNo))
            Assert.Equal(1, g.Rows.Count)
            Assert.Equal(tag, g.Rows(0)("TagId"))
            Assert.Equal(300D, CDec(g.Rows(0)("Amount")))
            Assert.Contains("Issue No : " & g.Rows(0)("RecIssNo"), seen)
            ' IDate on the tag is filled, marking it as issued out of stock.
            Assert.False(IsDBNull(TestSupport.Scalar(conset.TRANDB, "select IDate from Taged where TagId=@t", P("@t", tag))))
            ' The account's GiftIssueDate is filled too, recording that the gift was given.
            Assert.False(IsDBNull(TestSupport.Scalar(conset.TRANDB, "select GiftIssueDate from SavMaster where SavNo=@v", P("@v", acc.SavNo))))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GiftIssuedRefusesAGiftWorthMoreThanTheSavingsGiftValue()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 6), 1000D, 2)
        Dim n As Integer = TaggingTests.NewCode() Mod 800000 + 100000
        SalesReportTests.Item(n)
        ' A sub-product rate of 900 against the scheme's gift value of 500.
        Exec(conset.MAINDB, "update SubProduct set Rate=900 where SubCode=@n", P("@n", n))
        Exec(conset.MAINDB, "insert into GiftFixMaster (schemecode,Fr_Amount,To_Amount,GiftValue,de) values (@s,0,100000,500,'N')", P("@s", acc.Scheme))
        ' A tag with zero weight, so the amount rests on the rate alone.
        Exec(conset.TRANDB, "insert into Taged (TagId,Procode,SubCode,Pieces,GrsWeight,RateID,Branch,de) values (@t,@n,@n,1,0,0,1,'N')", P("@t", "VG" & n), P("@n", n))
        Dim screen As FrmGiftIssued = Global.OBVITO.My.MyProject.Forms.FrmGiftIssued
        TestSupport.OpenAsMenu(f, screen)
        Try
            screen.CboSavNo.Text = acc.SavNo
            TaggingTests.Key(screen, "CboSavNo_KeyDown", screen.CboSavNo, Keys.Enter)
            screen.TxtTagNo.Text = "VG" & n
            TaggingTests.Key(screen, "TxtTagNo_KeyDown", screen.TxtTagNo, Keys.Enter)
            TaggingTests.Key(screen, "TxtRate_KeyDown", screen.TxtRate, Keys.Enter)
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "TxtAmount_KeyDown", screen.TxtAmount, Keys.Enter))
            Assert.Equal({"Gift Value of 900 Greater than 500"}, seen.ToArray())
            Assert.Equal(0, screen.LstGift.Items.Count)
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- Scheme master (MnuScheme) ----

    <Fact>
    Public Sub SchemeMasterSavesANewScheme()
        ' Saving a new scheme reports its new code as the only message and stores the entered
        ' fields as an active scheme. The scheme then appears in the screen's grid.
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As frmSavScheme = Global.OBVITO.My.MyProject.Forms.frmSavScheme
        TestSupport.OpenAsMenu(f, screen)
        ' A unique name, so the saved row can be found by name alone.
        Dim name As String = "VSCHEME MADE " & TaggingTests.NewCode()
        Try
            screen.TxtSchemeName.Text = name
            screen.TxtNoIns.Text = "11" : screen.TxtInsAmount.Text = "2500" : screen.TxtYearControl.Text = "MADE"
            ' The weight/cash box takes the "WEIGHT`W" form. The stored WeightCash is the code
            ' after the backtick, 'W'.
            screen.CboWeightCash.Text = "WEIGHT`W"
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() screen.CmdSave.PerformClick())
            Dim s As DataTable = TestSupport.Rows(conset.MAINDB, "select schemecode,No_Ins,Ins_Amount,WeightCash,Active from Scheme where SchemeName=@n", P("@n", name))
            Assert.Equal(1, s.Rows.Count)
            Assert.Equal({"Scheme Code : " & s.Rows(0)("schemecode")}, seen.ToArray())
            Assert.Equal(11, CInt(s.Rows(0)("No_Ins"))) : Assert.Equal(2500D, CDec(s.Rows(0)("Ins_Amount")))
            Assert.Equal("W", s.Rows(0)("WeightCash")) : Assert.Equal("Y", s.Rows(0)("Active"))
            ' The grid's column 2 holds scheme names, and the new scheme is listed below the
            ' header.
            Assert.True(FindRow(screen.Msf, 2, name) > 0)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SchemeMasterRefusesASchemeWithoutAName()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As frmSavScheme = Global.OBVITO.My.MyProject.Forms.frmSavScheme
        TestSupport.OpenAsMenu(f, screen)
        Try
            ' The nameless schemes are counted before and after the save, since the shared
            ' database may already hold some.
            Dim before As Integer = CInt(TestSupport.Scalar(conset.MAINDB, "select count(*) from Scheme where isnull(SchemeName,'')=''"))
            screen.TxtNoIns.Text = "11"
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() screen.CmdSave.PerformClick())
            Assert.Equal({"Please Fill SchemeName"}, seen.ToArray())
            Assert.Equal(before, CInt(TestSupport.Scalar(conset.MAINDB, "select count(*) from Scheme where isnull(SchemeName,'')=''")))
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- Gift fix master (MnuGiftFixMaster) and draw denominations (MnuDrawDenomination) ----

    <Fact>
    Public Sub GiftMasterSavesTheSchemesGiftValueForAnAmountRange()
        ' A gift value is saved for a scheme and an amount range and appears in the grid. A range
        ' whose end is below its start is then refused without a second row.
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 7), 1000D, 1)
        Dim screen As FrmGiftMaster = Global.OBVITO.My.MyProject.Forms.FrmGiftMaster
        TestSupport.OpenAsMenu(f, screen)
        Try
            Pick(screen.CboScheme, acc.SchemeName & "`" & acc.Scheme)
            ' A range from 500 to 1500 with a gift value of 250.
            screen.TxtFrAmount.Text = "500" : screen.TxtToAmount.Text = "1500" : screen.TxtGiftValue.Text = "250"
            screen.CmdSave.PerformClick()
            Assert.Equal(250D, CDec(TestSupport.Scalar(conset.MAINDB, "select GiftValue from GiftFixMaster where schemecode=@s and Fr_Amount=500 and To_Amount=1500 and de='N'", P("@s", acc.Scheme))))
            ' Two rows: the grid header plus the one saved range.
            Assert.Equal(2, screen.Msf.Rows.Count)
            ' Refused: a range that ends below its start.
            screen.TxtFrAmount.Text = "2000" : screen.TxtToAmount.Text = "1000" : screen.TxtGiftValue.Text = "100"
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() screen.CmdSave.PerformClick())
            Assert.Equal({"Invalid Amount Range"}, seen.ToArray())
            ' Still one row for the scheme, so the refused range wrote nothing.
            Assert.Equal(1, CInt(TestSupport.Scalar(conset.MAINDB, "select count(*) from GiftFixMaster where schemecode=@s", P("@s", acc.Scheme))))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DrawDenominationSavesTheDrawOfAScheme()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 8), 1000D, 1)
        Dim screen As FrmDrawDenomination = Global.OBVITO.My.MyProject.Forms.FrmDrawDenomination
        TestSupport.OpenAsMenu(f, screen)
        Try
            Pick(screen.CboScheme, acc.SchemeName & "`" & acc.Scheme)
            ' The draw date is stored and read back unchanged.
            screen.DtpDrawDate.Value = New Date(2026, 12, 1)
            screen.TxtInsAmount.Text = "1000" : screen.TxtNoIns.Text = "11" : screen.TxtDrawAmount.Text = "12000"
            screen.CmdSave.PerformClick()
            Dim d As DataTable = TestSupport.Rows(conset.MAINDB, "select DrawDate,Ins_Amount,No_Ins,Draw_Amount from DrawFixMaster where schemecode=@s and de='N'", P("@s", acc.Scheme))
            Assert.Equal(1, d.Rows.Count)
            Assert.Equal(New Date(2026, 12, 1), CDate(d.Rows(0)("DrawDate")))
            Assert.Equal(12000D, CDec(d.Rows(0)("Draw_Amount")))
            ' Refused: a draw with no instalments.
            screen.TxtInsAmount.Text = "1000" : screen.TxtNoIns.Text = "" : screen.TxtDrawAmount.Text = "12000"
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() screen.CmdSave.PerformClick())
            Assert.Equal({"Invalid Denomination"}, seen.ToArray())
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- Savings reports: pending due, pending gift issue, purchase weight, chit collector ----

    ''' <summary>Views a report for the scheme and dates given and answers its message boxes.</summary>
    Private Shared Function View(ByVal screen As Form, ByVal scheme As String, ByVal frDate As Date, ByVal toDate As Date) As List(Of String)
        Dim box As ComboBox = CType(screen.Controls("CboScheme"), ComboBox)
        ' An empty scheme leaves the list as the screen set it. A scheme given in "name`code" form
        ' is added and chosen through Pick.
        If scheme <> "" Then Pick(box, scheme)
        CType(screen.Controls("DtpFrDate"), DateTimePicker).Value = frDate
        CType(screen.Controls("DtpToDate"), DateTimePicker).Value = toDate
        Return TaggingTests.Answering(Function(t) DialogResult.OK, Sub() CType(screen.Controls("CmdView"), Button).PerformClick())
    End Function

    <Fact>
    Public Sub PendingDueListsTheInstalmentsAnAccountStillOwes()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 5, 9), 1000D, 2)   ' paid May and June
        Dim screen As FrmSavPendingDueReport = Global.OBVITO.My.MyProject.Forms.FrmSavPendingDueReport
        TestSupport.OpenAsMenu(f, screen)
        Try
            ' A range starting the day after the join date finds nothing, so the report selects
            ' accounts by join date within the range.
            Assert.Equal({"No Records Found"}, View(screen, acc.SchemeName & "`" & acc.Scheme, New Date(2026, 5, 10), New Date(2026, 9, 30)).ToArray())
            ' An empty scheme keeps the screen's own choice, and no message means rows were found.
            Assert.Empty(View(screen, "", New Date(2026, 5, 9), New Date(2026, 9, 30)))
            Dim row As Integer = FindRow(screen.Msf, 1, acc.SavNo)
            Assert.True(row > 0)
            Assert.Equal(2, CInt(screen.Msf.Item(row, "PaidIns")))
            Assert.Equal(5, CInt(screen.Msf.Item(row, "DueIns")))                 ' May to September
            ' Pending is (5 due - 2 paid) × 1000 = 3000.
            Assert.Equal(3000D, CDec(screen.Msf.Item(row, "PendingAmount")))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PendingGiftIssueLeavesOutTheAccountsGivenAGift()
        Dim f As MainForm = StartTests.MainWindow()
        Dim waiting As New Account(New Date(2026, 5, 11), 1000D, 3)
        Dim given As New Account(New Date(2026, 5, 11), 1000D, 3)
        ' A live gift issue for the second account only.
        Exec(conset.TRANDB, "insert into GiftTrans (Savno,SchemeCode,TranDate,RecIss,de) values (@v,@s,'2026-08-01','I','N')", P("@v", given.SavNo), P("@s", given.Scheme))
        Dim screen As FrmSavPendingGiftIssueReport = Global.OBVITO.My.MyProject.Forms.FrmSavPendingGiftIssueReport
        TestSupport.OpenAsMenu(f, screen)
        Try
            ' The given account is the only one in its scheme, so filtering to that scheme finds
            ' nothing to list.
            Assert.Equal({"No Records Found"}, View(screen, given.SchemeName & "`" & given.Scheme, New Date(2026, 5, 11), New Date(2026, 5, 11)).ToArray())
            ' "ALL" is picked as the scheme entry to list every scheme.
            Assert.Empty(View(screen, "ALL", New Date(2026, 5, 11), New Date(2026, 5, 11)))
            Dim row As Integer = FindRow(screen.Msf, 1, waiting.SavNo)
            Assert.True(row > 0)
            Assert.Equal(3000D, CDec(screen.Msf.Item(row, "PaidAmount")))
            Assert.Equal(-1, FindRow(screen.Msf, 1, given.SavNo))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub WeightReportTotalsTheWeightBoughtInTheRange()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 5, 12), 1200D, 3)
        ' Each of the account's three receipts gets a weight of 0.2.
        Exec(conset.TRANDB, "update SavTran set Weight=0.2 where SavNo=@v", P("@v", acc.SavNo))
        Dim screen As FrmSavWeightReport = Global.OBVITO.My.MyProject.Forms.FrmSavWeightReport
        TestSupport.OpenAsMenu(f, screen)
        Try
            ' September holds no receipt of this account, so the report has nothing to show.
            Assert.Equal({"No Records Found"}, View(screen, acc.SchemeName & "`" & acc.Scheme, New Date(2026, 9, 1), New Date(2026, 9, 30)).ToArray())
            Assert.Empty(View(screen, acc.SchemeName & "`" & acc.Scheme, New Date(2026, 6, 1), New Date(2026, 7, 31)))   ' June and July only
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.Msf
            Assert.Equal(acc.SavNo, g.Item(1, "SavNo"))
            Assert.Equal(2, CInt(g.Item(1, "Ins")))
            Assert.Equal(0.4D, CDec(g.Item(1, "Weight")))
            Assert.Equal(6000D, CDec(g.Item(1, "AvgRate")))
            ' The single account's row is followed directly by the TOTAL row.
            Assert.Equal("TOTAL", g.Item(2, "SavNo"))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ChitCollectorReportListsTheCollectorsReceipts()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 5, 13), 700D, 2)
        ' Every receipt of the account is tagged with collector ID 77.
        Exec(conset.TRANDB, "update SavTran set ChitCollectorID=77 where SavNo=@v", P("@v", acc.SavNo))
        Dim screen As FrmChitCollectorReport = Global.OBVITO.My.MyProject.Forms.FrmChitCollectorReport
        TestSupport.OpenAsMenu(f, screen)
        Try
            ' September holds none of the May and June receipts.
            Assert.Equal({"No Records Found"}, View(screen, acc.SchemeName & "`" & acc.Scheme, New Date(2026, 9, 1), New Date(2026, 9, 30)).ToArray())
            Assert.Empty(View(screen, acc.SchemeName & "`" & acc.Scheme, New Date(2026, 5, 1), New Date(2026, 6, 30)))
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.Msf
            Assert.Equal(77, CInt(g.Item(1, "CollectorID")))
            Assert.Equal(acc.CusName, g.Item(1, "Name"))
            ' Rows 1 and 2 are the two receipts and row 3 is their TOTAL.
            Assert.Equal("TOTAL", g.Item(3, "SavNo"))
            Assert.Equal(1400D, CDec(g.Item(3, "Amount")))
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- Savings transaction edit (MnuSavTransactionEdit) and online accept (MnuSavingsOnlineAccept) ----

    <Fact>
    Public Sub TranEditCorrectsAReceiptTheLedgerReadsBack()
        ' Editing the second instalment from 1000 to 1250 marks the row as edited. The ledger's
        ' total then becomes 1000 + 1250 = 2250.00.
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 5, 14), 1000D, 2)
        Dim screen As FrmSavTranEdit = Global.OBVITO.My.MyProject.Forms.FrmSavTranEdit
        TestSupport.OpenAsMenu(f, screen)
        Try
            screen.TxtSavNo.Text = acc.SavNo
            TaggingTests.Key(screen, "TxtSavNo_KeyDown", screen.TxtSavNo, Keys.Enter)
            ' Row 2 is the second instalment, as row 0 is the grid's header.
            screen.Msf.Row = 2
            TaggingTests.Key(screen, "Msf_KeyDown", screen.Msf, Keys.Enter)
            ' Enter on the grid loads the chosen row into the edit boxes, with its instalment
            ' number.
            Assert.Equal("2", screen.TxtNoIns.Text)
            screen.TxtAmount.Text = "0"
            ' A zero amount is refused before any update.
            Assert.Equal({"Invalid Amount"}, TaggingTests.Answering(Function(t) DialogResult.OK, Sub() screen.CmdSave.PerformClick()).ToArray())
            screen.TxtAmount.Text = "1250"
            Assert.Equal({"Edit Success"}, TaggingTests.Answering(Function(t) DialogResult.OK, Sub() screen.CmdSave.PerformClick()).ToArray())
            ' The edited row carries the new amount and edi 'Y'.
            Assert.Equal(1250D, CDec(TestSupport.Scalar(conset.TRANDB, "select Amount from SavTran where SavNo=@v and No_Ins=2 and edi='Y'", P("@v", acc.SavNo))))
        Finally
            screen.Close()
        End Try
        Dim ledger As FrmSavCustomerLedger = OpenLedger(f)
        Try
            ledger.CboSavNo.Text = acc.SavNo
            ledger.CboSavNo_KeyDown(ledger.CboSavNo, New KeyEventArgs(Keys.Enter))
            Assert.Equal("2250.00", ledger.TxtTotAmount.Text)
        Finally
            ledger.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OnlineAcceptLinksAClosedAccountToTheBillThatTookIt()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 5, 15), 1000D, 2)
        Exec(conset.TRANDB, "update SavMaster set closed='Y',closeddate='2026-07-01' where SavNo=@v", P("@v", acc.SavNo))
        ' A collection of kind 'CH' with RecIssNo 4321 and RefNo 8765, at branch 1, dated the day
        ' after closing.
        Exec(conset.TRANDB, "insert into Collection (SavNo,Flag,RDate,RecIssNo,RefNo,Branch,YearControl,Node_Id,Amount,updated,de) values (@v,'CH','2026-07-02',4321,8765,1,'2627','0001',2000,'2026-07-02','N')", P("@v", acc.SavNo))
        Dim screen As FrmSavingsOnlineAccept = Global.OBVITO.My.MyProject.Forms.FrmSavingsOnlineAccept
        TestSupport.OpenAsMenu(f, screen)
        Try
            ' The day after the collection finds nothing.
            Assert.Equal({"No Records Found"}, View(screen, "", New Date(2026, 7, 3), New Date(2026, 7, 3)).ToArray())
            View(screen, "", New Date(2026, 7, 2), New Date(2026, 7, 2))
            ' Selects the account's row, so Accept acts on it.
            screen.Msf.Row = FindRow(screen.Msf, 1, acc.SavNo)
            TaggingTests.Answering(Function(t) DialogResult.OK, Sub() screen.CmdAccept.PerformClick())
            Dim m As DataTable = TestSupport.Rows(conset.TRANDB, "select OnLineAdjt,OnRefNo,OnRecIssNo from SavMaster where SavNo=@v", P("@v", acc.SavNo))
            Assert.Equal("Y", m.Rows(0)("OnLineAdjt"))
            ' The master takes the collection's numbers: RefNo 8765 and RecIssNo 4321.
            Assert.Equal(8765, CInt(m.Rows(0)("OnRefNo"))) : Assert.Equal(4321, CInt(m.Rows(0)("OnRecIssNo")))
            ' An accepted row no longer appears in the list.
            Assert.Equal(-1, FindRow(screen.Msf, 1, acc.SavNo))
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- The screens' key handling: self-close lines, the closing's sign-in, the name-wise filter ----

    <Fact>
    Public Sub NewSavingsSelfCloseLineIsWorkedOutAndTotalled()
        ' A self-close line is worked out as pure weight = (gross - less) × touch / 100 = (10 - 1)
        ' × 91.6 / 100 = 8.244 and amount = 8.244 × 6000 = 49464. Enter adds it and clears the
        ' boxes, and a second Enter on the empty line is refused.
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As frmSavNewSavings = OpenNewSavings(f, 0)
        Try
            screen.TxtGrosswt.Text = "10" : screen.TxtLessWt.Text = "1"
            screen.TxtTouch.Text = "91.6" : screen.TxtRate.Text = "6000"
            Assert.Equal("8.244", screen.TxtPureWt.Text)
            Assert.Equal("49464", screen.TxtAmt.Text)
            ' Enter on the amount adds the line to the grid and adds its pure weight to the
            ' running total.
            TaggingTests.Key(screen, "SelfClose_KeyDown", screen.TxtAmt, Keys.Enter)
            ' Two rows: the header plus the one line.
            Assert.Equal(2, screen.C1FlexGrid3.Rows.Count)
            Assert.Equal("8.244", screen.TxtGPureWt.Text)
            ' The entry boxes are cleared for the next line.
            Assert.Equal("", screen.TxtGrosswt.Text)
            ' Refused: a line with no pure weight.
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "SelfClose_KeyDown", screen.TxtAmt, Keys.Enter))
            Assert.Equal({"Invalid Pure Weight"}, seen.ToArray())
            ' Still two rows, so the refused line was not added.
            Assert.Equal(2, screen.C1FlexGrid3.Rows.Count)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NewSavingsRefusedBillLeavesTheSharedConnectionFree()
        Dim f As MainForm = StartTests.MainWindow()
        Dim cus As Long
        ' Only the customer NewScheme creates is needed here, so the scheme code it returns is not
        ' kept.
        NewScheme(1000D, cus)
        Dim screen As frmSavNewSavings = OpenNewSavings(f, cus)
        Dim comp As String = conset.compcode
        Try
            screen.LstAll.Items(0).Selected = True
            screen.TxtBillNo.Text = "1"
            ' The customer has no exchange bill: refused by the lines found (any company), and by
            ' the weight check first (the companies that have it).
            For Each company As String In New String() {comp, "SRRH0"}
                ' compcode is switched for each pass. Finally restores the original whether the
                ' loop ends or an assertion fails.
                conset.compcode = company
                Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "TxtBillNo_KeyDown", screen.TxtBillNo, Keys.Enter))
                Assert.Equal({"Invalid BillNo"}, seen.ToArray())
                ' The next command on TranCon as it stands, as FrmDeaPurchase's view opens its reader.
                Assert.Equal(1, CInt(New SqlCommand("select 1", conset.TranCon).ExecuteScalar()))
            Next
        Finally
            conset.compcode = comp
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingSignsTheOperatorInByPassword()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmSavClosing = OpenClosing(f, "SAVINGS CLOSING")
        Try
            ' The clear button is invoked by name, which empties the password and locks the panel.
            TaggingTests.Invoke(screen, "cmdPwdClear_Click", screen.cmdPwdClear, EventArgs.Empty)
            Assert.False(screen.PanelSavMast.Enabled)
            ' The focus handler runs first, as it would when the operator enters the box.
            TaggingTests.Invoke(screen, "Field_GotFocus", screen.TxtOper_Pass, EventArgs.Empty)
            ' The keys are sent one at a time through the KeyDown handler, which builds the
            ' password from them.
            For Each k As Keys In {Keys.A, Keys.D, Keys.M, Keys.I, Keys.X}
                TaggingTests.Key(screen, "TxtOper_Pass_KeyDown", screen.TxtOper_Pass, k)
            Next
            ' Enter on the wrong word brings a single refusal.
            Assert.Equal({"Invalid Password"}, TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "TxtOper_Pass_KeyDown", screen.TxtOper_Pass, Keys.Enter)).ToArray())
            ' The second attempt differs from the first only in its last letter and is accepted.
            For Each k As Keys In {Keys.A, Keys.D, Keys.M, Keys.I, Keys.N, Keys.Enter}
                TaggingTests.Key(screen, "TxtOper_Pass_KeyDown", screen.TxtOper_Pass, k)
            Next
            Assert.True(screen.PanelSavMast.Enabled)
            ' The user code the sign-in sets.
            Assert.Equal("1", screen.lblUserCode.Text)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingTakesAPasswordCorrectedWithBackspace()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmSavClosing = OpenClosing(f, "SAVINGS CLOSING")
        Try
            TaggingTests.Invoke(screen, "cmdPwdClear_Click", screen.cmdPwdClear, EventArgs.Empty)
            TaggingTests.Invoke(screen, "Field_GotFocus", screen.TxtOper_Pass, EventArgs.Empty)
            ' X is typed and then removed with Back, leaving the same letters the previous test
            ' signs in with.
            For Each k As Keys In {Keys.A, Keys.D, Keys.M, Keys.X, Keys.Back, Keys.I, Keys.N}
                TaggingTests.Key(screen, "TxtOper_Pass_KeyDown", screen.TxtOper_Pass, k)
            Next
            Assert.Empty(TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "TxtOper_Pass_KeyDown", screen.TxtOper_Pass, Keys.Enter)))
            Assert.True(screen.PanelSavMast.Enabled)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NameWiseFilterListsTheValuesOfTheChosenColumn()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 5, 16), 1000D, 1)
        ' A city unique to this test, so its entry can be found in the list.
        Exec(conset.MAINDB, "update Customer set City=@c where cuscode=@k", P("@c", "VCITY" & acc.Scheme), P("@k", acc.CusCode))
        Dim screen As FrmSavNameWiseReport = Global.OBVITO.My.MyProject.Forms.FrmSavNameWiseReport
        TestSupport.OpenAsMenu(f, screen)
        Try
            ' Enter before any column is chosen is refused.
            Assert.Equal({"Invalid Selection"}, TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "CboFilter_KeyDown", screen.CboFilter, Keys.Enter)).ToArray())
            ' F1 loads the filter columns into the box.
            TaggingTests.Key(screen, "CboFilter_KeyDown", screen.CboFilter, Keys.F1)
            ' The column is matched by name ignoring case, so the test does not depend on how the
            ' screen spells it.
            screen.CboFilter.SelectedItem = screen.CboFilter.Items.Cast(Of Object).First(Function(i) String.Equals(CStr(i), "City", StringComparison.OrdinalIgnoreCase))
            TaggingTests.Key(screen, "CboFilter_KeyDown", screen.CboFilter, Keys.Enter)
            Assert.Equal("ALL", screen.LstCell.Items(0).Text)
            Assert.Contains(screen.LstCell.Items.Cast(Of ListViewItem), Function(i) i.Text.StartsWith("VCITY" & acc.Scheme))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NameWisePendingCountsAnUnpaidAccountAsFullyDue()
        Dim f As MainForm = StartTests.MainWindow()
        ' Joined three months ago at 1000 a month and never paid: 4000 due, 4 instalments pending.
        Dim acc As New Account(Date.Today.AddMonths(-3), 1000D, 0)
        Exec(conset.MAINDB, "update Scheme set FixedScheme='Y' where schemecode=@s", P("@s", acc.Scheme))
        Dim screen As FrmSavNameWiseReport = Global.OBVITO.My.MyProject.Forms.FrmSavNameWiseReport
        TestSupport.OpenAsMenu(f, screen)
        Try
            ' F1 loads the scheme list, so Check has items to tick.
            TaggingTests.Key(screen, "CboScheme_KeyDown", screen.CboScheme, Keys.F1)
            Check(screen.CboScheme, acc.Scheme)
            TaggingTests.Key(screen, "CboFilter_KeyDown", screen.CboFilter, Keys.F1)
            screen.CboFilter.SelectedItem = screen.CboFilter.Items.Cast(Of Object).First(Function(i) String.Equals(CStr(i), "City", StringComparison.OrdinalIgnoreCase))
            ' Accounts pending from 1 to 99 instalments.
            screen.TxtPendingMonths.Text = "1" : screen.TxtPendTo.Text = "99"
            TaggingTests.Key(screen, "LstSavName_KeyDown", screen.LstSavName, Keys.Enter)
            ' The items hold the savings number before the backtick. Math.Max turns a missing
            ' backtick's 0 - 1 into 0, so Mid returns an empty string instead of throwing.
            Assert.Contains(screen.LstSavNo.Items.Cast(Of ListViewItem), Function(i) Trim(Mid(i.Text, 1, Math.Max(InStr(i.Text, "`") - 1, 0))) = acc.SavNo)
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- Savings closed report (MnuSavingsClosed) ----

    <Fact>
    Public Sub SavingsClosedBlankMobileTakesTheAccountsOfCustomersWithoutOne()
        ' A closed account whose customer has no cell number is found when only the blank-mobile
        ' entry is ticked.
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 14), 1000D, 3)
        ' Closed inside the one-day range with its closing amounts and closing branch 1.
        Exec(conset.TRANDB, "update SavMaster set closed='Y',closeddate='2026-08-18',CAmount=3000,CTotAmount=3000,CBranch=1 where SavNo=@v", P("@v", acc.SavNo))
        ' The customer's cell number is set to null on the master data side.
        Exec(conset.MAINDB, "update Customer set Cell=null where cuscode=@k", P("@k", acc.CusCode))
        Dim screen As FrmSavingsClosed = Global.OBVITO.My.MyProject.Forms.FrmSavingsClosed
        TestSupport.OpenAsMenu(f, screen)
        Try
            screen.DtpFrDate.Value = New Date(2026, 8, 18) : screen.DtpToDate.Value = New Date(2026, 8, 18)
            Check(screen.CboScheme, acc.Scheme)
            Check(screen.CboBranch, 1)
            ' F1 loads the mobile numbers.
            TaggingTests.Key(screen, "LstCell_KeyDown", screen.LstCell, Keys.F1)
            For Each item As ListViewItem In screen.LstCell.Items
                ' Only the "`0" entry is ticked, the one the blank-mobile case rests on.
                item.Checked = Trim(item.Text) = "`0"
            Next
            TaggingTests.Answering(Function(t) DialogResult.No, Sub() screen.CmdOk.PerformClick())
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.MSF
            Dim found As Boolean = False
            ' Searches every column below the header for the savings number, since the test does
            ' not fix which column holds it.
            For r As Integer = 1 To g.Rows.Count - 1
                For c As Integer = 0 To g.Cols.Count - 1
                    If Trim(g.Item(r, c) & "") = acc.SavNo Then found = True
                Next
            Next
            Assert.True(found)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SavingsClosedListsTheAccountsClosedInTheRange()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 9), 1000D, 3)
        Exec(conset.TRANDB, "update SavMaster set closed='Y',closeddate='2026-08-17',CAmount=3000,CTotAmount=3000,CBranch=1 where SavNo=@v", P("@v", acc.SavNo))
        Dim screen As FrmSavingsClosed = Global.OBVITO.My.MyProject.Forms.FrmSavingsClosed
        TestSupport.OpenAsMenu(f, screen)
        Try
            screen.DtpFrDate.Value = New Date(2026, 8, 17) : screen.DtpToDate.Value = New Date(2026, 8, 17)
            ' Unticks every branch, so the first OK has no branch at all.
            For Each item As ListViewItem In screen.CboBranch.Items
                item.Checked = False
            Next
            ' A branch (not the head office) must pick one.
            conset.HeadOffice = False
            Assert.Equal({"Invalid Branch Selection"}, TaggingTests.Answering(Function(t) DialogResult.OK, Sub() screen.CmdOk.PerformClick()).ToArray())
            ' At the head office, the same report runs with branch 1 and the scheme ticked.
            conset.HeadOffice = True
            Check(screen.CboScheme, acc.Scheme)
            Check(screen.CboBranch, 1)
            TaggingTests.Answering(Function(t) DialogResult.No, Sub() screen.CmdOk.PerformClick())
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.MSF
            Dim row As Integer = -1
            ' Keeps the last row holding the savings number in any column, then requires it to lie
            ' below the header.
            For r As Integer = 0 To g.Rows.Count - 1
                For c As Integer = 0 To g.Cols.Count - 1
                    If Trim(g.Item(r, c) & "") = acc.SavNo Then row = r
                Next
            Next
            Assert.True(row > 0)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SavingsClosedBlankMobileListsTheAreaAndCityOfCustomersWithoutOne()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 4, 12), 1000D, 1)
        ' The cell number is cleared, and the area and city are set to texts unique to this test.
        Exec(conset.MAINDB, "update Customer set Cell=null,Area=@a,City=@c where cuscode=@k", P("@a", "VAREA" & acc.Scheme), P("@c", "VCITY" & acc.Scheme), P("@k", acc.CusCode))
        Dim screen As FrmSavingsClosed = Global.OBVITO.My.MyProject.Forms.FrmSavingsClosed
        TestSupport.OpenAsMenu(f, screen)
        Try
            Check(screen.CboScheme, acc.Scheme)
            TaggingTests.Key(screen, "LstCell_KeyDown", screen.LstCell, Keys.F1)
            For Each item As ListViewItem In screen.LstCell.Items
                item.Checked = Trim(item.Text) = "`0"
            Next
            ' Enter on the mobile list fills the area list from the ticked entries.
            TaggingTests.Key(screen, "LstCell_KeyDown", screen.LstCell, Keys.Enter)
            Assert.Contains(screen.LstArea.Items.Cast(Of ListViewItem), Function(i) i.Text.StartsWith("VAREA" & acc.Scheme))
            TaggingTests.Key(screen, "LstArea_KeyDown", screen.LstArea, Keys.Enter)
            Assert.Contains(screen.LstCity.Items.Cast(Of ListViewItem), Function(i) i.Text.StartsWith("VCITY" & acc.Scheme))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NewSavingsTakesTheFirstInstalmentOfAFixedSchemeWithoutABonusRow()
        Dim f As MainForm = StartTests.MainWindow()
        Dim cus As Long
        Dim scheme As Integer = NewScheme(1500D, cus)
        Exec(conset.MAINDB, "update Scheme set FixedScheme='Y' where schemecode=@s", P("@s", scheme))
        Dim screen As frmSavNewSavings = OpenNewSavings(f, cus)
        Try
            EnterNewSavings(screen, scheme, "1500")
            TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "TxtNo_Ins_KeyDown", screen.TxtNo_Ins, Keys.Enter))
            ' No FixedAmount row gives the scheme's amount a bonus: the receipt is posted with none.
            Dim tr As DataTable = TestSupport.Rows(conset.TRANDB, "select RecIss,Amount,BonusAmt,RecDate from SavTran where SavNo=@v order by RecIss desc", P("@v", "1/V" & scheme & "-1"))
            Assert.Equal(2, tr.Rows.Count)
            Assert.Equal(1500D, CDec(tr.Rows(0)("Amount"))) : Assert.Equal(0D, CDec(tr.Rows(0)("BonusAmt")))
            ' Only the date part is compared, so a time on the stored value does not matter.
            Assert.Equal(screen.DtpRecDate.Value.Date, CDate(tr.Rows(0)("RecDate")).Date)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NewSavingsTakesACashAndCardSplitWithPaise()
        Dim f As MainForm = StartTests.MainWindow()
        Dim cus As Long
        Dim scheme As Integer = NewScheme(300.3D, cus)
        Dim screen As frmSavNewSavings = OpenNewSavings(f, cus)
        Try
            EnterNewSavings(screen, scheme, "300.30")
            ' 100.10 in cash and a card row of 200.20 (amount in sub-item 2, charge in 7).
            screen.TxtCash.Text = "100.10"
            ' A card row with the number "1" as its text.
            Dim card As ListViewItem = screen.LstCreditCard.Items.Add("1")
            ' Eleven empty sub-items are added, so the indexes 2 and 7 that the screen reads
            ' exist.
            For i As Integer = 1 To 11 : card.SubItems.Add("") : Next
            card.SubItems(2).Text = "200.20" : card.SubItems(7).Text = "0"
            Dim seen As List(Of String) = TaggingTests.Answering(Function(t) DialogResult.OK, Sub() TaggingTests.Key(screen, "TxtNo_Ins_KeyDown", screen.TxtNo_Ins, Keys.Enter))
            ' 100.10 + 200.20 = 300.30, so no tally message is expected.
            Assert.DoesNotContain(seen, Function(t) t.Contains("Not Tally"))
            Assert.Equal(300.3D, CDec(TestSupport.Scalar(conset.TRANDB, "select Amount from SavMaster where SavNo=@v", P("@v", "1/V" & scheme & "-1"))))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TransactionAdvanceTakenWithEnterCountsInTheAdvanceTotal()
        Dim f As MainForm = StartTests.MainWindow()
        Dim acc As New Account(New Date(2026, 3, 4), 1000D, 1)
        ' A receipt-side OutStanding row flagged 'AD' for 750, under a bill number unique to this
        ' test.
        Exec(conset.TRANDB, "insert into OutStanding (BillNo,CusCode,RDate,BillDate,RecIss,Amount,Flag,de) values (@b,@c,'2026-06-01','2026-06-01','R',750,'AD','N')", P("@b", "VADV" & acc.Scheme), P("@c", acc.CusCode))
        Dim screen As frmSavTransaction = Global.OBVITO.My.MyProject.Forms.frmSavTransaction
        TestSupport.OpenAsMenu(f, screen)
        Try
            screen.CboSavNo.Text = acc.SavNo
            screen.CboSavNo_KeyDown(screen.CboSavNo, New KeyEventArgs(Keys.Enter))
            ' Double-clicking the advance box opens its grid.
            TaggingTests.Invoke(screen, "TxtAdvance_DoubleClick", screen.TxtAdvance, EventArgs.Empty)
            ' Row 1 is the first advance below the header.
            screen.MsfAdvance.Row = 1
            TaggingTests.Key(screen, "MsfAdvance_KeyDown", screen.MsfAdvance, Keys.Enter)
            Assert.Equal("750.00", screen.MsfAdvance.Item(1, 6))
            ' The total box shows the whole number without decimals, unlike the grid cell.
            Assert.Equal("750", screen.TxtAdvance.Text)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NewAbstractListsTheAgentCollectionsOfTheCheckedBranch()
        Dim f As MainForm = StartTests.MainWindow()
        ' No seeded receipts, so the only receipt is the one posted by hand at the other branch.
        Dim acc As New Account(New Date(2026, 9, 15), 1000D, 0)
        ' A branch other than 1, an agent, and the agent's receipt booked at that branch.
        Dim other As Integer = acc.Scheme
        ' One batch creates both the branch and an agent whose code equals the branch code. Both
        ' are deleted together in Finally.
        Exec(conset.MAINDB, "insert into Branch (BranchCode,Branch,compcode,active) values (@b,@n,'DDDDD','Y'); insert into AgentMaster (AgentCode,AgentName,de) values (@b,@a,'N')", P("@b", other), P("@n", "ZZ BRANCH " & other), P("@a", "ZZ AGENT " & other))
        ' A receipt at the other branch carrying the agent's code, numbered 800001.
        Exec(conset.TRANDB, "insert into SavTran (SavNo,schemecode,RecDate,Amount,Weight,RecIss,CusCode,TCuscode,Branch,RecIssNo,RefNo,No_Ins,Remarks,Flag,de,UpDated,UpTime,AgentCode) values (@v,@s,'2026-09-15',1000,0,'R',@k,@c,@b,800001,800001,1,'','C','N','2026-09-15','10:00:00',@b)",
             P("@v", acc.SavNo), P("@s", acc.Scheme), P("@k", acc.SavCode), P("@c", acc.CusCode), P("@b", other))
        f.Picture1.Visible = False
        f.VISIBLES()
        conset.HeadOffice = True
        Dim screen As frmSavingsAbstruct = Global.OBVITO.My.MyProject.Forms.frmSavingsAbstruct
        screen.Show()
        Try
            Check(screen.CboScheme, acc.Scheme)
            ' Only the new branch is ticked, so the agent list comes from it alone.
            Check(screen.CboBranch, other)
            screen.DtpFrDate.Value = New Date(2026, 9, 1)
            screen.DtpToDate.Value = New Date(2026, 9, 30)
            ' ChkNew selects the new layout, in which the agent list sits under the total.
            screen.ChkNew.Checked = True
            screen.ChkAbstruct.Checked = True
            TaggingTests.Answering(Function(t) DialogResult.No, Sub() screen.CmdOk.PerformClick())
            ' The agent list under the total names the checked branch's agent with his receipt.
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.MsfReport
            ' Agent names are in column 11 of the agent list.
            Dim row As Integer = FindRow(g, 11, "ZZ AGENT " & other)
            Assert.True(row > 0)
            ' Columns 14 and 15 hold the receipt count and the amount: 1 and 1000.
            Assert.Equal({"1", "1000"}, {Trim(g.Item(row, 14) & ""), Trim(g.Item(row, 15) & "")})
        Finally
            screen.Close()
            conset.HeadOffice = False
            ' Removes the branch and the agent in one batch. The receipt row stays in TRANDB under
            ' this test's savings number.
            Exec(conset.MAINDB, "delete from Branch where BranchCode=@b; delete from AgentMaster where AgentCode=@b", P("@b", other))
        End Try
    End Sub
End Class
