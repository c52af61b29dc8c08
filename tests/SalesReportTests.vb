' Drives the sales and MIS report screens end to end and checks the numbers they put in their
' grids. Item writes the master chain for a code n, and Sale writes bill lines for it into the
' year database. Each test then sets a screen's dates and branch and clicks View, either directly
' or through Viewed. It reads cells back with RowsWith and compares them with totals worked out
' from its own lines. Boxes answers the message boxes a screen raises during a click and records
' their text.
Imports System.Data.SqlClient
Imports OBVITO

' Sales & MIS reports: each screen opened as its menu handler opens it, behind the
' licence check (StartTests.MainWindow), against the shared databases. Each test writes its own
' masters and sales under numbers no other test uses (a branch of its own) and reads back only
' those.
Public Class SalesReportTests


    ''' <summary>
    ''' A gold sub-product with its chain of masters (stock type, stock group in a section,
    ''' product group, product), all under code n; returns the sub-product's short name.
    ''' </summary>
    Friend Shared Function Item(ByVal n As Integer) As String
        ' Every master gets the same code n, so Sale can pass n as SubCode, Procode and Branch at
        ' once and the joins a report makes from a sale line lead back to these rows.
        Dim name As String = "T" & n
        ' The stock type is tied to the first metal row whose MetalCode is G, matching the 'G'
        ' written on the product, sub-product and sale lines.
        Dim metal As Integer = CInt(Scalar("DDDDDMAIN", "select top 1 Metal_Code from Metal where MetalCode='G'"))
        ' Each insert points at the one before it through code n: stock type, then stock group,
        ' product group, product and sub-product. The ST, SG, PG, PR and T prefixes give names the
        ' tests can look for in the grids.
        Exec("DDDDDMAIN", "insert into StockType (StockTypeCode,Metal_Code,Active,StockType) values (@n,@m,'Y',@s)", P("@n", n), P("@m", metal), P("@s", "ST" & n))
        Exec("DDDDDMAIN", "insert into StockGroup (StockTypeCode,StockGroupCode,Active,StockGroup) values (@n,@n,'Y',@s)", P("@n", n), P("@s", "SG" & n))
        Exec("DDDDDMAIN", "insert into ProductGroup (StockGroupCode,Productgroupcode,Active,ProductGroup) values (@n,@n,'Y',@s)", P("@n", n), P("@s", "PG" & n))
        Exec("DDDDDMAIN", "insert into Product (Procode,ProductGroupCode,Active,Metal,ProName,StockGroupCode) values (@n,@n,'Y','G',@s,@n)", P("@n", n), P("@s", "PR" & n))
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubProName,SubShName,Active,metal) values (@n,@n,@s,@s,'Y','G')", P("@n", n), P("@s", name))
        ' The section only groups stock group n through the SectionDetail row below, which is what
        ' puts SEC n headings on the section-wise screens.
        Exec("DDDDDMAIN", "insert into SectionMaster (SectionName,Sectioncode,Active) values (@s,@n,'Y')", P("@n", n), P("@s", "SEC" & n))
        Exec("DDDDDMAIN", "insert into SectionDetail (SectionCode,StockGroupCode) values (@n,@n)", P("@n", n))
        ' The branch row gives the BR n name the screens show as a heading and that the tests type
        ' into the branch pickers.
        Exec("DDDDDMAIN", "insert into Branch (BranchCode,active,Branch) values (@n,'Y',@s)", P("@n", n), P("@s", "BR" & n))
        Return name
    End Function

    ''' <summary>A sale (RecIss I) or sales return (R) line of sub-product n in branch n.</summary>
    Friend Shared Sub Sale(ByVal n As Integer, ByVal bill As Integer, ByVal day As Date, ByVal pcs As Double, ByVal wt As Double, ByVal amount As Double,
                           Optional ByVal recIss As String = "I", Optional ByVal salesMan As Integer = 0, Optional ByVal upTime As String = "10:30:00",
                           Optional ByVal billType As String = "SA")
        Exec("DDDDD2627", "insert into Sales (RecIss,RDate,SubCode,Procode,Branch,Pieces,Weight,NetWeight,Amount,Tax,Total,Discount,RecIssNo,BillNo,BillType,Metal,SalesMan,RefNo,YearControl,EntryPoint,UpTime) " &
             "values (@ri,@d,@n,@n,@n,@p,@w,@w,@a,0,@a,0,@b,@bn,@bt,'G',@sm,@b,'2627','SALES',@t)",
             P("@ri", recIss), P("@d", day), P("@n", n), P("@p", pcs), P("@w", wt), P("@a", amount), P("@b", bill), P("@bn", "B" & bill), P("@bt", billType), P("@sm", salesMan), P("@t", upTime))
    End Sub

    ''' <summary>The grid rows with a cell in column col equal to text.</summary>
    Friend Shared Function RowsWith(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As Integer, ByVal text As String) As List(Of Integer)
        ' The scan starts at row 0, so fixed heading rows match too. Several tests depend on this
        ' when they look up headings or column titles.
        Dim rows As New List(Of Integer)
        For i As Integer = 0 To g.Rows.Count - 1
            ' Concatenating "" turns an empty cell into an empty string before CStr, and Trim
            ' drops the padding a screen may add, so only the visible text is compared.
            If Trim(CStr(g(i, col) & "")) = text Then rows.Add(i)
        Next
        Return rows
    End Function

    ''' <summary>
    ''' Answers the program's message boxes while a screen runs: records each text and presses OK,
    ''' or No where the box asks Yes/No.
    ''' </summary>
    Private Class Boxes
        Implements IDisposable
        ''' <summary>
        ''' Texts holds the boxes in the order they appeared. Tests compare the whole array when the
        ''' exact count of boxes matters.
        ''' </summary>
        Public ReadOnly Texts As New List(Of String)
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread. It still fires while a modal message box
        ''' pumps messages, which is how boxes opened inside a PerformClick get answered.
        ''' </summary>
        Private WithEvents Ticker As New Timer With {.Interval = 150}
        Public Sub New()
            Ticker.Start()
        End Sub
        ''' <summary>
        ''' Each tick answers at most one visible box, because of the Exit For, so a chain of boxes
        ''' is answered one per 150 ms tick.
        ''' </summary>
        Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
            For Each f As Form In Application.OpenForms
                If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible Then
                    ' The text comes from the form's non-public msgbox_text field when that field
                    ' exists. Otherwise the form's caption is recorded.
                    Dim field As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Texts.Add(If(field Is Nothing, f.Text, CStr(field.GetValue(f))))
                    ' A button reading Yes, with any & accelerator removed, marks a Yes/No box.
                    ' That box gets No, and every other box gets OK.
                    Dim yesNo As Boolean = False
                    For Each c As Control In f.Controls
                        If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = "Yes" Then yesNo = True
                    Next
                    ' Setting DialogResult on a form shown modally closes it, which lets the
                    ' screen's code after the box carry on.
                    f.DialogResult = If(yesNo, DialogResult.No, DialogResult.OK)
                    Exit For
                End If
            Next
        End Sub
        ''' <summary>
        ''' Stopping the timer ends the answering, so boxes raised after the Using block are left
        ''' for the test to meet.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Ticker.Stop() : Ticker.Dispose()
        End Sub
    End Class

    ' ---- FrmSalesSectionWise -------------------------------------------------------------------

    <Fact>
    Public Sub SectionWiseListsTheBillsOfTheBranchUnderItsSectionAndStockGroup()
        ' MainWindow brings up the main form behind the licence check. Every screen below is
        ' opened from it.
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim name As String = Item(n)
        Dim day As New Date(2026, 5, 11)
        ' Two bills of one line each on the same day. The later asserts expect the bill n line
        ' first and the bill n + 1 line second.
        Sale(n, n, day, 2, 10.5, 60000)
        Sale(n, n + 1, day, 1, 4.25, 25000)
        ' As MnuSalesSectionWise_Click opens it.
        f.Picture1.Visible = False : f.VISIBLES()
        ' The screen is taken from the My.Forms default instance, the same instance the menu
        ' handler would show.
        Dim screen As FrmSalesSectionWise = Global.OBVITO.My.MyProject.Forms.FrmSalesSectionWise
        screen.Show()
        screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
        ' The branch entry is typed as name, backtick and code.
        screen.CboBranch.Text = "BR" & n & "`" & n
        screen.ChkBranchBreakUp.Checked = True
        screen.CmdView.PerformClick()
        ' Column 2 holds the sub-product name, so only this test's two lines match.
        Dim lines As List(Of Integer) = RowsWith(screen.Msf, 2, name)
        Assert.Equal(2, lines.Count)
        ' Column 1 carries the bill number and column 4 the weight with three decimals, so 10.5
        ' shows as 10.500.
        Assert.Equal(CStr(n), CStr(screen.Msf(lines(0), 1)))
        Assert.Equal("10.500", CStr(screen.Msf(lines(0), 4)))
        Assert.Equal(CStr(n + 1), CStr(screen.Msf(lines(1), 1)))
        ' The headings above the lines: branch, section, stock group.
        Assert.NotEmpty(RowsWith(screen.Msf, 0, "BR" & n))
        ' Each heading level appears in column 0 above the lines, which is why RowsWith searches
        ' column 0 here.
        Assert.NotEmpty(RowsWith(screen.Msf, 0, "SEC" & n))
        Assert.NotEmpty(RowsWith(screen.Msf, 0, "SG" & n))
        screen.Close()
    End Sub

    <Fact>
    Public Sub SectionWiseHeadsEachBranchWithItsMetalThoughTheBranchBeforeEndedOnIt()
        ' Two items, and so two branches n and n + 1, each with one gold sale on the day.
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Item(n) : Item(n + 1)
        Dim day As New Date(2026, 8, 21)
        Sale(n, n, day, 1, 2, 10000)
        Sale(n + 1, n + 1, day, 1, 3, 15000)
        f.Picture1.Visible = False : f.VISIBLES()
        Dim screen As FrmSalesSectionWise = Global.OBVITO.My.MyProject.Forms.FrmSalesSectionWise
        screen.Show()
        screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
        ' An empty branch text leaves the report to cover every branch, so both test branches show
        ' up with their own headings.
        screen.CboBranch.Text = ""
        screen.ChkBranchBreakUp.Checked = True
        screen.CmdView.PerformClick()
        ' Both branches sell gold: each branch heading is followed by the gold heading.
        For Each b As Integer In {n, n + 1}
            Dim head As List(Of Integer) = RowsWith(screen.Msf, 0, "BR" & b)
            Assert.NotEmpty(head)
            ' The row straight after each branch heading must be the GOLD metal heading. The
            ' second branch gets one too, even though the first branch's lines also ended on gold.
            Assert.Equal("GOLD", CStr(screen.Msf(head(0) + 1, 0)))
        Next
        screen.Close()
    End Sub

    ' ---- FrmSalesSectionWiseSummary ------------------------------------------------------------

    <Fact>
    Public Sub SectionWiseSummaryTotalsEachProductAndNetsReturnsWhenAsked()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim name As String = Item(n)
        Dim day As New Date(2026, 5, 12)
        ' Two sales, 2 pieces of 10.5 and 1 piece of 4.25, plus a sales return of 1 piece of 3
        ' with billType SR.
        Sale(n, n, day, 2, 10.5, 60000)
        Sale(n, n + 1, day, 1, 4.25, 25000)
        Sale(n, n + 2, day, 1, 3, 18000, recIss:="R", billType:="SR")
        ' As MnuSalesSectionWiseSummary_Click opens it.
        f.Picture1.Visible = False : f.VISIBLES()
        Dim screen As FrmSalesSectionWiseSummary = Global.OBVITO.My.MyProject.Forms.FrmSalesSectionWiseSummary
        screen.Show()
        screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
        screen.CboBranch.Text = "BR" & n & "`" & n
        ' Without ChkSR the return is left out, so the product line shows 2 + 1 = 3 pieces and
        ' 10.5 + 4.25 = 14.750 weight.
        screen.CmdView.PerformClick()
        Dim lines As List(Of Integer) = RowsWith(screen.Msf, 0, name)
        Assert.Equal(1, lines.Count)
        Assert.Equal("3", CStr(screen.Msf(lines(0), 1)))
        Assert.Equal("14.750", CStr(screen.Msf(lines(0), 2)))
        ' With sales returns ticked the return is taken off the product's line.
        screen.ChkSR.Checked = True
        ' With returns ticked the return is netted off: 3 − 1 = 2 pieces and 14.75 − 3 = 11.750
        ' weight, still on one line.
        screen.CmdView.PerformClick()
        lines = RowsWith(screen.Msf, 0, name)
        Assert.Equal(1, lines.Count)
        Assert.Equal("2", CStr(screen.Msf(lines(0), 1)))
        Assert.Equal("11.750", CStr(screen.Msf(lines(0), 2)))
        screen.Close()
    End Sub

    ' ---- FrmSalesTimeBySummary -----------------------------------------------------------------

    <Fact>
    Public Sub TimeBySummaryCountsOnlyTheSalesBilledWithinTheHours()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Item(n)
        Dim day As New Date(2026, 5, 13)
        ' Only UpTime tells the two bills apart: one at half past ten and one in the afternoon.
        Sale(n, n, day, 2, 10.5, 60000, upTime:="10:30:00")
        Sale(n, n + 1, day, 1, 4.25, 25000, upTime:="16:15:00")
        ' As MnuSalesByTimeSummary_Click opens it.
        f.Picture1.Visible = False : f.VISIBLES()
        Dim screen As FrmSalesTimeBySummary = Global.OBVITO.My.MyProject.Forms.FrmSalesTimeBySummary
        screen.Show()
        ' The pickers carry the time of day as well, so this window runs from 10:00 to 11:00 on
        ' the day and holds only the morning bill.
        screen.DtpFrDate.Value = day.AddHours(10) : screen.DtpToDate.Value = day.AddHours(11)
        screen.CboBranch.Text = "BR" & n & "`" & n
        screen.CmdView.PerformClick()
        Dim lines As List(Of Integer) = RowsWith(screen.Msf, 1, "ST" & n)
        Assert.Equal(1, lines.Count)
        ' The morning bill alone gives 2 pieces and 10.500, found on the row whose column 1 shows
        ' stock type ST n.
        Assert.Equal("2", CStr(screen.Msf(lines(0), 2)))
        Assert.Equal("10.500", CStr(screen.Msf(lines(0), 3)))
        ' The whole day takes in the afternoon bill too.
        screen.DtpToDate.Value = day.AddHours(23)
        ' Moving the end to 23:00 takes in the 16:15 bill as well, giving 2 + 1 = 3 pieces.
        screen.CmdView.PerformClick()
        lines = RowsWith(screen.Msf, 1, "ST" & n)
        Assert.Equal("3", CStr(screen.Msf(lines(0), 2)))
        screen.Close()
    End Sub

    ' ---- FrmSalesReportSalesManWise ------------------------------------------------------------

    ''' <summary>As MnuSalesReportSalesManDivision_Click opens it when "New Format" is answered No.</summary>
    Private Shared Function OpenSalesManWise(ByVal f As MainForm) As FrmSalesReportSalesManWise
        ' Shared by the sales-man tests, so every one of them opens the screen the same way before
        ' setting its own options.
        f.Picture1.Visible = False : f.VISIBLES()
        Dim screen As FrmSalesReportSalesManWise = Global.OBVITO.My.MyProject.Forms.FrmSalesReportSalesManWise
        screen.Show()
        Return screen
    End Function

    <Fact>
    Public Sub SalesManWiseGivesEachSalesManHisSales()
        ' The sales man is an Operator row with code n, and both sales are passed salesMan n.
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim name As String = Item(n)
        Exec("DDDDDMAIN", "insert into Operator (Oper_Code,Oper_ShName,OperName,active) values (@n,@s,@s,'Y')", P("@n", n), P("@s", "SM" & n))
        Dim day As New Date(2026, 5, 14)
        Sale(n, n, day, 2, 10.5, 60000, salesMan:=n)
        Sale(n, n + 1, day, 1, 4.25, 25000, salesMan:=n)
        ' The screen refuses to run without a SAVINGSCODE parameter. One is added only when
        ' missing, and added records this, so Finally deletes only what this test inserted.
        Dim added As Boolean = CInt(Scalar("DDDDDMAIN", "select count(*) from ParamControl where ParamCode='SAVINGSCODE'")) = 0
        If added Then Exec("DDDDDMAIN", "insert into ParamControl (ParamCode,ParamLong) values ('SAVINGSCODE',1)")
        ' At the head office the branch list holds every branch (a branch sees only its own).
        conset.HeadOffice = True
        ' Finally resets HeadOffice and removes the parameter even when an assert fails, so later
        ' tests start in branch mode.
        Try
            Dim screen As FrmSalesReportSalesManWise = OpenSalesManWise(f)
            screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
            ' Add returns the new ListViewItem, and ticking it selects branch n.
            screen.CboBranch.Items.Add("BR" & n & "`" & n).Checked = True
            screen.ChkSalesMan.Checked = True
            Using boxes As New Boxes
                ' Answered No: the plain report, not the commission one.
                screen.CmdView.PerformClick()
                ' Exactly one box, the commission question. Boxes answers it No, so the plain
                ' report is built.
                Assert.Equal({"Do You Want Commission Report"}, boxes.Texts.ToArray())
            End Using
            ' The sales man's line holds his short name in column 5, pieces in column 6 and weight
            ' in column 7: 2 + 1 = 3 pieces and 10.5 + 4.25 = 14.75.
            Dim man As List(Of Integer) = RowsWith(screen.Msf, 5, "SM" & n)
            Assert.Equal(1, man.Count)
            Assert.Equal(3.0, Val(screen.Msf(man(0), 6)))
            Assert.Equal(14.75, Val(screen.Msf(man(0), 7)))
            ' The item's line, its details marked HOME (sold without a tag).
            Dim item As List(Of Integer) = RowsWith(screen.Msf, 4, name)
            Assert.Equal(1, item.Count)
            ' The sale lines carry no TagId, so the item's text in column 5 ends with (HOME).
            Assert.Equal(name & "(HOME)", CStr(screen.Msf(item(0), 5)))
            ' Column 13 holds the amount for both bills, 60000 + 25000 = 85000.
            Assert.Equal(85000.0, Val(screen.Msf(item(0), 13)))
            screen.Close()
        Finally
            ' Only the flag is reset here. This branch of the test added no parameter unless added
            ' is True.
            conset.HeadOffice = False
            If added Then Exec("DDDDDMAIN", "delete from ParamControl where ParamCode='SAVINGSCODE'")
        End Try
    End Sub

    <Fact>
    Public Sub SalesManWiseBranchBreakUpDatesEveryItemSoldOnTheDay()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        ' Two items give two branches, each selling one line on the same day.
        Item(n) : Item(n + 1)
        Dim day As New Date(2026, 5, 14)
        Sale(n, n, day, 1, 2, 10000)
        Sale(n + 1, n + 1, day, 1, 3, 15000)
        ' This test does not add SAVINGSCODE. When the database has none, the screen's refusal
        ' leaves the grid without the dated lines and the count below fails.
        conset.HeadOffice = True
        Try
            Dim screen As FrmSalesReportSalesManWise = OpenSalesManWise(f)
            screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
            screen.CboBranch.Items.Add("BR" & n & "`" & n).Checked = True
            ' Both branches are ticked, so the branch break-up has to cover two branches.
            screen.CboBranch.Items.Add("BR" & (n + 1) & "`" & (n + 1)).Checked = True
            ' Branch and date break-ups together put a dated line under each item.
            screen.ChkBranch.Checked = True : screen.ChkDate.Checked = True
            ' Any box is answered without checking its text. Only the grid matters here.
            Using New Boxes
                screen.CmdView.PerformClick()
            End Using
            ' Under each item's line, a line for the day it was sold.
            For Each code As Integer In {n, n + 1}
                Dim dated As Integer = 0
                For r As Integer = 1 To screen.Msf.Rows.Count - 1
                    ' Column 3 holds the item code and column 18 the date as day/month/year, so
                    ' each code must have exactly one line for the test's day. Both sides of And
                    ' are always evaluated.
                    If CStr(screen.Msf(r, 3) & "") = CStr(code) And CStr(screen.Msf(r, 18) & "").StartsWith("14/05/2026") Then dated += 1
                Next
                Assert.Equal(1, dated)
            Next
            screen.Close()
        Finally
            conset.HeadOffice = False
        End Try
    End Sub

    <Fact>
    Public Sub SalesManWiseAsksForTheSavingsCodeFirst()
        Dim f As MainForm = StartTests.MainWindow()
        ' The refusal only happens when SAVINGSCODE is absent, so with it present the test returns
        ' without checking anything.
        If CInt(Scalar("DDDDDMAIN", "select count(*) from ParamControl where ParamCode='SAVINGSCODE'")) > 0 Then Return
        conset.HeadOffice = True
        ' HeadOffice is set only while the screen opens, since opening is where the branch list is
        ' filled, and it is reset at once.
        Dim screen As FrmSalesReportSalesManWise = OpenSalesManWise(f)
        conset.HeadOffice = False
        ' Clearing the grid first means the zero-row check proves that the refused click wrote
        ' nothing.
        screen.Msf.Rows.Count = 0
        Using boxes As New Boxes
            screen.CmdView.PerformClick()
            ' Contains rather than Equal, because other boxes may appear around the refusal.
            Assert.Contains("Please Set SAVINGSCODE in ParamControl", boxes.Texts)
        End Using
        Assert.Equal(0, screen.Msf.Rows.Count)
        screen.Close()
    End Sub

    ' ---- FrmSalesSummary -----------------------------------------------------------------------

    <Fact>
    Public Sub SalesSummarySumsTheDaysSalesPerSectionWithReturnsAndPurchasesWhenTicked()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Item(n)
        Dim day As New Date(2026, 5, 15)
        ' Two sales, a sales return (SR) of 1 piece of 3 worth 18000, and a purchase (PU) of 1
        ' piece of 8 worth 40000, all on one day.
        Sale(n, n, day, 2, 10.5, 60000)
        Sale(n, n + 1, day, 1, 4.25, 25000)
        Sale(n, n + 2, day, 1, 3, 18000, recIss:="R", billType:="SR")
        Sale(n, n + 3, day, 1, 8, 40000, recIss:="R", billType:="PU")
        ' As MnuSalesSummary_Click opens it.
        f.Picture1.Visible = False : f.VISIBLES()
        Dim screen As FrmSalesSummary = Global.OBVITO.My.MyProject.Forms.FrmSalesSummary
        screen.Show()
        screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
        ' Unticking every listed branch leaves only the branch added next, so other branches'
        ' sales on the day stay out of the totals.
        For Each it As ListViewItem In screen.CboBranch.Items
            it.Checked = False
        Next
        screen.CboBranch.Items.Add("BR" & n & "`" & n).Checked = True
        screen.CmdView.PerformClick()
        Dim lines As List(Of Integer) = RowsWith(screen.Msf, 2, "SEC" & n)
        Assert.Equal(1, lines.Count)
        Assert.Equal("SALES", CStr(screen.Msf(lines(0), 1)))
        ' Without the ticks the SALES line shows 2 bills in column 3 and 2 + 1 = 3 pieces in
        ' column 4, and column 9 the amount 85000.00.
        Assert.Equal("2", CStr(screen.Msf(lines(0), 3)))
        Assert.Equal("3", CStr(screen.Msf(lines(0), 4)))
        Assert.Equal("85000.00", CStr(screen.Msf(lines(0), 9)))
        ' Returns and purchases come in as their own lines when ticked.
        screen.ChkSR.Checked = True : screen.ChkPurchase.Checked = True
        ' With returns and purchases ticked, the same section gets three lines in this order:
        ' SALES, SALES RETURN, PURCHASE.
        screen.CmdView.PerformClick()
        lines = RowsWith(screen.Msf, 2, "SEC" & n)
        Assert.Equal({"SALES", "SALES RETURN", "PURCHASE"}, lines.Select(Function(r) CStr(screen.Msf(r, 1))).ToArray())
        ' The return line's weight in column 5 is the returned 3.000, and the purchase line's
        ' amount in column 9 is 40000.00.
        Assert.Equal("3.000", CStr(screen.Msf(lines(1), 5)))
        Assert.Equal("40000.00", CStr(screen.Msf(lines(2), 9)))
        ' A PURCHASE TOTAL row appears once, in column 1.
        Assert.Single(RowsWith(screen.Msf, 1, "PURCHASE TOTAL"))
        screen.Close()
    End Sub

    <Fact>
    Public Sub SalesSummaryWantsABranch()
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False : f.VISIBLES()
        Dim screen As FrmSalesSummary = Global.OBVITO.My.MyProject.Forms.FrmSalesSummary
        screen.Show()
        ' With no branch ticked the click should stop at the refusal box.
        For Each it As ListViewItem In screen.CboBranch.Items
            it.Checked = False
        Next
        Using boxes As New Boxes
            screen.CmdView.PerformClick()
            ' Equal on the whole array: the refusal is the only box.
            Assert.Equal({"Invalid Branch Selection"}, boxes.Texts.ToArray())
        End Using
        screen.Close()
    End Sub

    ' ---- FrmSalesReport ------------------------------------------------------------------------

    <Fact>
    Public Sub SalesReportSumsEachItemsSalesLessReturnsUnderItsMetal()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim name As String = Item(n)
        Dim day As New Date(2026, 5, 16)
        ' Sales of 2 and 1 pieces, less a 1-piece return, are what the report is expected to net.
        Sale(n, n, day, 2, 10.5, 60000)
        Sale(n, n + 1, day, 1, 4.25, 25000)
        Sale(n, n + 2, day, 1, 3, 18000, recIss:="R", billType:="SR")
        ' As MnuSalesReport_Click opens it, at the head office (which lists every branch).
        f.Picture1.Visible = False : f.VISIBLES()
        ' HeadOffice matters only while Show fills the branch list, so it is reset straight after
        ' opening.
        conset.HeadOffice = True
        Dim screen As FrmSalesReport = Global.OBVITO.My.MyProject.Forms.FrmSalesReport
        screen.Show()
        conset.HeadOffice = False
        ' The screen must open as an MDI child of the main window, the way the menu opens it.
        Assert.Same(f, screen.MdiParent)
        screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
        For Each it As ListViewItem In screen.CboBranch.Items
            it.Checked = False
        Next
        screen.CboBranch.Items.Add("BR" & n & "`" & n).Checked = True
        ' ChkStock is cleared so the report shows sales only.
        screen.ChkStock.Checked = False
        screen.CmdView.PerformClick()
        Dim lines As List(Of Integer) = RowsWith(screen.Msf, 4, name)
        Assert.Equal(1, lines.Count)
        Assert.Equal("GOLD", CStr(screen.Msf(lines(0), 1)))
        ' Pieces are shown with one decimal: 2 + 1 − 1 = 2.0. The weight is 10.5 + 4.25 − 3 =
        ' 11.750.
        Assert.Equal("2.0", CStr(screen.Msf(lines(0), 6)))
        Assert.Equal("11.750", CStr(screen.Msf(lines(0), 7)))
        ' The amount is 60000 + 25000 − 18000 = 67000.00. With the one ticked branch the grand
        ' total equals it.
        Assert.Equal("67000.00", CStr(screen.Msf(lines(0), 13)))
        Dim grand As List(Of Integer) = RowsWith(screen.Msf, 4, "GRAND TOTAL")
        Assert.Equal("67000.00", CStr(screen.Msf(grand(0), 13)))
        screen.Close()
    End Sub

    ' ---- FrmMainReport -------------------------------------------------------------------------

    <Fact>
    Public Sub MainReportBuildsThePeriodsAbstractAndShowsItInTheViewer()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim name As String = Item(n)
        Dim day As New Date(2026, 5, 18)
        ' The RecIss R line below uses the default billType SA, and the test treats it as the
        ' period's purchase.
        Sale(n, n, day, 2, 10.5, 60000)
        ' A purchase in the period.
        Sale(n, n + 1, day, 1, 2.5, 15000, "R")
        ' The savings accounts the report reads, where the database has none yet.
        Dim added As New List(Of String)
        ' Each missing savings code gets a value counting up from 9101 with added.Count, and only
        ' those inserted codes are deleted at the end.
        For Each code As String In {"SAVINGSCODE", "SAVINGSBONUSCODE", "SAVINGSDIFFCODE"}
            If CInt(Scalar("DDDDDMAIN", "select count(*) from ParamControl where ParamCode=@c", P("@c", code))) = 0 Then
                Exec("DDDDDMAIN", "insert into ParamControl (ParamCode,ParamLong) values (@c,@v)", P("@c", code), P("@v", 9101 + added.Count))
                added.Add(code)
            End If
        Next
        ' A tag received before the period and sold in it, and one received in it and kept.
        Exec("DDDDD2627", "insert into Taged (TagId,SubCode,Procode,Branch,Pieces,GrsWeight,NetWeight,RateID,RDate,IDate) values (@t,@n,@n,@n,1,5,5,1000,@r,@i)",
             P("@t", "A" & n), P("@n", n), P("@r", day.AddDays(-10)), P("@i", day))
        ' Tag A was received ten days before and issued on the day, while tag B is received on the
        ' day with no issue date.
        Exec("DDDDD2627", "insert into Taged (TagId,SubCode,Procode,Branch,Pieces,GrsWeight,NetWeight,RateID,RDate) values (@t,@n,@n,@n,1,7,7,1000,@r)",
             P("@t", "B" & n), P("@n", n), P("@r", day))
        ' Three untagged pieces at 100 each sent out to a branch in the period.
        Exec("DDDDD2627", "insert into NonTagedBranch (TagId,SubCode,Procode,Branch,Pieces,GrsWeight,NetWeight,RateID,IDate,RecIss,IType) values (@t,@n,@n,@n,3,6,6,100,@i,'I','BI')",
             P("@t", "U" & n), P("@n", n), P("@i", day))
        ' As MnuMainReport_Click opens it.
        f.Picture1.Visible = False : f.VISIBLES()
        ' The report is built on CmdView and shown in a separate viewer form,
        ' RepBranchIssueReport.
        Dim screen As FrmMainReport = Global.OBVITO.My.MyProject.Forms.FrmMainReport
        screen.Show()
        screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
        ' As in the other summaries, only branch n stays ticked.
        For Each it As ListViewItem In screen.CboBranch.Items
            it.Checked = False
        Next
        screen.CboBranch.Items.Add("BR" & n & "`" & n).Checked = True
        Using boxes As New Boxes
            screen.CmdView.PerformClick()
            ' No box at all is expected while the report is built.
            Assert.Empty(boxes.Texts)
        End Using
        Dim viewer As RepBranchIssueReport = Global.OBVITO.My.MyProject.Forms.RepBranchIssueReport
        Assert.True(viewer.Visible)
        ' The viewer's heading holds the branch name and the period in day/month/year form.
        Assert.Equal("MAIN REPORT [BR" & n & "] FROM 18/05/2026 - 18/05/2026", viewer.LblDate.Text)
        Assert.Contains("SKMainSalSum", viewer.CboPart.Items.Cast(Of String)())
        Assert.Equal("SKMainSalSum", viewer.CboPart.Text)
        ' CboPart picks which part of the report the viewer's grid shows. The sales summary's
        ' first row totals the single sale, 60000.
        Assert.Equal(60000.0, Val(viewer.Msf(1, "Total")))
        ' The purchases per tax rate come to the purchase's own amount.
        viewer.CboPart.Text = "SKMainPurTaxSum"
        ' The purchase tax summary's first row carries the purchase's amount, 15000.
        Assert.Equal(15000.0, Val(viewer.Msf(1, "Amount")))
        ' The stock summary part (per metal, the screen's summary being ticked): the old tag opens
        ' the day and is issued, the new one received and kept.
        viewer.CboPart.Text = "SKMAINStockSum"
        ' The stock summary row is found by branch code, because other branches' rows share the
        ' grid.
        Dim line As Integer = -1
        For r As Integer = 1 To viewer.Msf.Rows.Count - 1
            If Val(viewer.Msf(r, "Branch")) = n Then line = r
        Next
        Assert.True(line > 0)
        ' Tag A gives opening 1 and issued 1, tag B gives received 1, and the balance is 1 − 1 + 1
        ' = 1 piece.
        Assert.Equal({1.0, 1.0, 1.0, 1.0}, {Val(viewer.Msf(line, "OpPieces")), Val(viewer.Msf(line, "RPieces")), Val(viewer.Msf(line, "IPieces")), Val(viewer.Msf(line, "BalPieces"))})
        Assert.Equal("GOLD", CStr(viewer.Msf(line, "Details")))
        ' The balance gross weight is tag B's 7 alone, since tag A's 5 went out on the day.
        Assert.Equal(7.0, Val(viewer.Msf(line, "BalGrsWeight")))
        ' The outward part: the untagged pieces come to pieces times their rate.
        viewer.CboPart.Text = "SKTagOutWardRepPrint"
        ' Cols("Branch").Index turns the named column into the index RowsWith needs.
        Dim outward As List(Of Integer) = RowsWith(viewer.Msf, viewer.Msf.Cols("Branch").Index, CStr(n))
        ' The branch has just one outward row: 3 untagged pieces at a rate of 100 give 300.
        Assert.Equal({300.0}, outward.Select(Function(r) Val(viewer.Msf(r, "Amount"))).ToArray())
        viewer.Close()
        screen.Close()
        ' The inserted parameters are removed only when the test reaches this point, unlike the
        ' Finally used in the sales-man test.
        For Each code As String In added
            Exec("DDDDDMAIN", "delete from ParamControl where ParamCode=@c", P("@c", code))
        Next
    End Sub

    ' ---- FrmSalesReportWithStockT --------------------------------------------------------------

    <Fact>
    Public Sub SalesReportWithStockBreaksTheSalesUpByBranch()
        ' Two bills of 2 and 1 pieces, worth 60000 and 25000, in branch n.
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim name As String = Item(n)
        Dim day As New Date(2026, 5, 19)
        Sale(n, n, day, 2, 10.5, 60000)
        Sale(n, n + 1, day, 1, 4.25, 25000)
        ' As MnuSalesReportWithStock_Click opens it, at the head office (which lists every branch).
        f.Picture1.Visible = False : f.VISIBLES()
        ' HeadOffice is set only while the screen opens and fills its branch list.
        conset.HeadOffice = True
        Dim screen As FrmSalesReportWithStockT = Global.OBVITO.My.MyProject.Forms.FrmSalesReportWithStockT
        screen.Show()
        conset.HeadOffice = False
        screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
        For Each it As ListViewItem In screen.CboBranch.Items
            it.Checked = False
        Next
        screen.CboBranch.Items.Add("BR" & n & "`" & n).Checked = True
        ' DtpStock is unchecked so no stock date is applied.
        screen.DtpStock.Checked = False
        ' ChkBranch gives each branch its own columns, which the header search below depends on.
        screen.ChkBranch.Checked = True
        Using boxes As New Boxes
            screen.CmdView.PerformClick()
            ' The summary question is the only box, and it is answered OK.
            Assert.Equal({"Do Youn Want  Summary"}, boxes.Texts.ToArray())
        End Using
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = screen.MsfReport
        ' The branch's QTY and AMOUNT columns, headed by its name and code.
        Dim qty As Integer = -1, amount As Integer = -1
        ' The branch's columns are found in the fixed header: the row above holds the branch code
        ' and the row below holds QTY or AMOUNT.
        For c As Integer = 0 To g.Cols.Count - 1
            For r As Integer = 2 To g.Rows.Fixed - 1
                ' Row r − 1 is the branch heading and row r the column title, so r starts at 2 and
                ' both stay inside the fixed rows.
                If CStr(g(r - 1, c) & "") = CStr(n) And CStr(g(r, c) & "") = "QTY" Then qty = c
                If CStr(g(r - 1, c) & "") = CStr(n) And CStr(g(r, c) & "") = "AMOUNT" Then amount = c
            Next
        Next
        ' Both columns must be found. Index 0 would mean the search failed.
        Assert.True(qty > 0 And amount > 0)
        Dim line As Integer = -1
        ' The item's name may sit in column 4 or 5, so both are checked. The last matching row
        ' wins.
        For r As Integer = g.Rows.Fixed To g.Rows.Count - 1
            If CStr(g(r, 4) & "") = name Or CStr(g(r, 5) & "") = name Then line = r
        Next
        Assert.True(line > 0)
        ' The branch's columns show 2 + 1 = 3 pieces and 60000 + 25000 = 85000.
        Assert.Equal(3.0, Val(g(line, qty)))
        Assert.Equal(85000.0, Val(g(line, amount)))
        screen.Close()
    End Sub

    ' ---- The plain reports: FrmSalesRep, FrmSalesReportSK, FrmSpecialReport, FrmHomeSalesReport,
    ' FrmCancelReport, FrmDashBoard, and the stock ones of StockReportTests --------------------

    ''' <summary>
    ''' Opens a report as its menu handler does; it refuses to run without a branch, shows no row
    ''' for a period with nothing (a year before), then is viewed for the branch (or what the
    ''' picker picks) and the period
    ''' (fr Nothing: a report of one date) and its grid returned.
    ''' </summary>
    Friend Shared Function Viewed(ByVal screen As Form, ByVal branch As Integer, ByVal fr As Date, ByVal [to] As Date,
                                  Optional ByVal picker As String = "CboBranch", Optional ByVal refusal As String = "Invalid Branch Selection") As C1.Win.C1FlexGrid.C1FlexGrid
        ' Ctl reads a control through a non-public instance property by name, so Viewed works on
        ' any form that has the named controls.
        Dim Ctl As Func(Of String, Object) = Function(name) screen.GetType().GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(screen)
        ' OpenAsMenu opens the screen from the main window the way its menu does.
        OpenAsMenu(StartTests.MainWindow(), screen)
        ' Dates shifts both pickers by y years, and it leaves the from date alone when fr is
        ' Nothing, for one-date screens.
        Dim Dates As Action(Of Integer) = Sub(y)
                                              If fr <> Nothing Then CType(Ctl("DtpFrDate"), DateTimePicker).Value = fr.AddYears(y)
                                              CType(Ctl("DtpToDate"), DateTimePicker).Value = [to].AddYears(y)
                                          End Sub
        ' View, Msf and the picker are taken by name, so each screen must name its controls this
        ' way.
        Dim View As Button = Ctl("CmdView"), Grid As C1.Win.C1FlexGrid.C1FlexGrid = Ctl("Msf")
        Dim Branches As ComboBox = Ctl(picker)
        ' Clearing both the selection and the text leaves the picker with no branch, so the first
        ' click must raise refusal.
        Branches.SelectedIndex = -1 : Branches.Text = ""
        Using b As New Boxes
            ' The click handler is invoked by name through Run instead of PerformClick.
            Run(screen, "CmdView_Click", View, EventArgs.Empty)
            Assert.Contains(refusal, b.Texts)
        End Using
        ' Items.Add returns the new index, so the added branch entry becomes the selection.
        Branches.SelectedIndex = Branches.Items.Add("BR" & branch & "`" & branch)
        ' The same period a year earlier has no sales of branch n, so the grid must keep only its
        ' one fixed row.
        Dates(-1)
        Run(screen, "CmdView_Click", View, EventArgs.Empty)
        ' One row means the empty period produced no data rows, only the fixed heading.
        Assert.Equal(1, Grid.Rows.Count)
        Dates(0)
        ' With the real period restored, the grid returned holds the report's rows.
        Run(screen, "CmdView_Click", View, EventArgs.Empty)
        Return Grid
    End Function

    ''' <summary>
    ''' Two bills of the branch in May (one of two lines) and one in June, with the main window up
    ''' (behind the licence check) for the screens to open in.
    ''' </summary>
    Private Shared Function SalesOfMayAndJune() As Integer
        ' Only the main window is needed here. Viewed fetches it again itself.
        StartTests.MainWindow()
        Dim n As Integer = Unique()
        Item(n)
        ' Bill n gets two lines on the 3rd of May: 1 + 2 = 3 pieces, 10 + 4 = 14 weight and 60000
        ' + 24000 = 84000.
        Sale(n, n, #5/3/2026#, 1, 10, 60000)
        Sale(n, n, #5/3/2026#, 2, 4, 24000)
        ' Bill n + 1 on the 20th adds 1 piece, 2 weight and 12000.
        Sale(n, n + 1, #5/20/2026#, 1, 2, 12000)
        ' A June bill of 30000 sits outside the May periods but inside the two-month one.
        Sale(n, n + 2, #6/2/2026#, 1, 5, 30000)
        Return n
    End Function

    <Fact>
    Public Sub SalesReportsListTheBillsMonthsAndDaysOfTheBranch()
        Dim n As Integer = SalesOfMayAndJune()
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = Viewed(Global.OBVITO.My.MyProject.Forms.FrmSalesRep, n, #5/1/2026#, #5/31/2026#)
        ' The two May bills and the total.
        Assert.Equal(4, g.Rows.Count)
        ' The bill-wise report folds bill n's two lines into row 1: 3 pieces and 84000.
        Assert.Equal("B" & n, g.Item(1, "BillNo"))
        Assert.Equal(3.0, CDbl(g.Item(1, "Pieces")))
        ' Four rows in all: the heading, bill n, bill n + 1 and the total.
        Assert.Equal(84000.0, CDbl(g.Item(1, "Amount")))
        Assert.Equal("TOTAL", g.Item(3, "BillNo"))
        ' The May total is 84000 + 12000 = 96000, while the June bill stays out.
        Assert.Equal(96000.0, CDbl(g.Item(3, "Amount")))
        ' Month by month: May and June.
        g = Viewed(Global.OBVITO.My.MyProject.Forms.FrmSalesReportSK, n, #5/1/2026#, #6/30/2026#)
        ' Month-wise rows show May and June, then a last row.
        Assert.Equal(4, g.Rows.Count)
        Assert.Equal("2026-05", g.Item(1, "Months"))
        ' May has 2 bills and weighs 10 + 4 + 2 = 16.
        Assert.Equal(2, CInt(g.Item(1, "Bills")))
        Assert.Equal(16.0, CDbl(g.Item(1, "Weight")))
        Assert.Equal("2026-06", g.Item(2, "Months"))
        ' Day by day: the 3rd and the 20th of May.
        g = Viewed(Global.OBVITO.My.MyProject.Forms.FrmSpecialReport, n, #5/1/2026#, #5/31/2026#)
        ' Day-wise rows: the 3rd of May with 84000, then the 20th.
        Assert.Equal(4, g.Rows.Count)
        Assert.Equal("03/05/2026", g.Item(1, "Dates"))
        Assert.Equal(84000.0, CDbl(g.Item(1, "Total")))
        Assert.Equal("20/05/2026", g.Item(2, "Dates"))
    End Sub

    <Fact>
    Public Sub HomeMinusReportSumsTheUntaggedItemsSoldAndDashBoardTheDaysMetals()
        Dim n As Integer = SalesOfMayAndJune()
        ' A tagged sale does not count among the home items.
        Exec("DDDDD2627", "update Sales set TagId=@t where BillNo=@b", P("@t", "TG" & n), P("@b", "B" & (n + 1)))
        ' Bill n + 1 was given a tag above, so the home report counts only bill n's untagged
        ' lines.
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = Viewed(Global.OBVITO.My.MyProject.Forms.FrmHomeSalesReport, n, #5/1/2026#, #5/31/2026#)
        ' Three rows in all, with the sub-product's home line in row 1.
        Assert.Equal(3, g.Rows.Count)
        Assert.Equal("T" & n, g.Item(1, "SubProduct"))
        Assert.Equal(3.0, CDbl(g.Item(1, "Pieces")))
        ' Bill n's lines together give 1 + 2 = 3 pieces and 10 + 4 = 14 weight.
        Assert.Equal(14.0, CDbl(g.Item(1, "Weight")))
        Dim d As FrmDashBoard = Global.OBVITO.My.MyProject.Forms.FrmDashBoard
        ' Passing Nothing as fr makes Viewed leave the from picker untouched, giving a dashboard
        ' for the 3rd of May alone.
        g = Viewed(d, n, Nothing, #5/3/2026#)
        Assert.Equal(3, g.Rows.Count)
        Assert.Equal("GOLD", g.Item(1, "Metal"))
        ' On that day there is one gold bill, bill n, worth 84000. The chart's SALES series shows
        ' the same amount as its first point.
        Assert.Equal(1, CInt(g.Item(1, "Bills")))
        Assert.Equal(84000.0, CDbl(g.Item(1, "Amount")))
        Assert.Equal(84000.0, d.Chart1.Series("SALES").Points(0).YValues(0))
    End Sub

    <Fact>
    Public Sub DeletedReportListsOnlyTheDeletedBillsWithWhoAndWhy()
        Dim n As Integer = SalesOfMayAndJune()
        ' Bill n + 1 is marked deleted with a date, a staff code and a reason. The other bills
        ' stay live.
        Exec("DDDDD2627", "update Sales set de='Y',dedated='2026-05-21',DeStaff='7',DelReason='WRONG RATE' where BillNo=@b", P("@b", "B" & (n + 1)))
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = Viewed(Global.OBVITO.My.MyProject.Forms.FrmCancelReport, n, #5/1/2026#, #5/31/2026#)
        ' Three rows in all: the heading, the deleted bill and the row after it.
        Assert.Equal(3, g.Rows.Count)
        Assert.Equal("B" & (n + 1), g.Item(1, "BillNo"))
        Assert.Equal("21/05/2026", g.Item(1, "DeletedOn"))
        Assert.Equal("WRONG RATE", g.Item(1, "Reason"))
        ' Row 2 carries 12000, bill n + 1's amount.
        Assert.Equal(12000.0, CDbl(g.Item(2, "Amount")))
    End Sub

    <Fact>
    Public Sub PartlySalesTextPrintListsTheTagsOfTheCounterLayout()
        Dim n As Integer = Unique()
        Dim name As String = Item(n)
        Sale(n, n, #5/12/2026#, 1, 8.25, 40000)
        ' The single sale line gets a tag with a tag weight of 10.5, while its sale weight stays
        ' 8.25.
        Exec("DDDDD2627", "update Sales set TagId=@t,TagGrsWeight=10.5,TagNetWeight=10.5 where Branch=@n", P("@t", "PT" & n), P("@n", n))
        ' The company DDDDD reads the counter-grouped layout, whose columns are Details,
        ' TagGrsWeight and GrsWeight, not the standard ItemName, TagWeight and SalesWt.
        Dim screen As FrmPartlySalesReport = Global.OBVITO.My.MyProject.Forms.FrmPartlySalesReport
        ' The screen is opened as its menu opens it, and its handlers are called through Run.
        OpenAsMenu(StartTests.MainWindow(), screen)
        screen.DtpFrDate.Value = #5/12/2026# : screen.DtpToDate.Value = #5/12/2026#
        screen.CboBranch.Text = "BR" & n & "`" & n
        Run(screen, "CmdView_Click", screen.CmdView, EventArgs.Empty)
        ' The old EstPrint.txt is deleted first, so the file read below must come from this print.
        IO.File.Delete(conset.SKCurDir & "/EstPrint.txt")
        ' Answers("No") is active while Ctrl+P is handled.
        Using New Answers("No")
            ' Ctrl+P on the grid writes the text print.
            Run(screen, "Msf_KeyDown", screen.Msf, New KeyEventArgs(Keys.P Or Keys.Control))
        End Using
        ' The print must hold the sub-product name and the line's tag weight and sale weight.
        Dim text As String = IO.File.ReadAllText(conset.SKCurDir & "/EstPrint.txt")
        Assert.Contains(name, text)
        ' The tag weight 10.5 and sale weight 8.25 appear with three decimals, in that order,
        ' separated by five spaces.
        Assert.Contains("10.500     8.250", text)
        screen.Close()
    End Sub
End Class
