' Drives the estimate, order estimate, estimate report and estimate delete screens through their
' own key and click handlers, then checks the rows those screens write to the transaction
' database. Tests that need data draw a fresh number from Unique and build every code from it, so
' one test's tags, products, categories and bills never meet another's. GoldTag is the shared
' fixture: a gold item with one stone and a tag, priced on BillDate. OpenEstimate and
' OpenOrderEstimate open the screens, Run sends keys, and prompts are answered inside Answers
' scopes whose Shown list records which messages appeared. BillDate must not move while a test
' runs, so the extra date session added for deletion is removed in a Finally block.
Imports System.Data.SqlClient
Imports OBVITO

' Estimates and order estimates: FrmEstimate and FrmOrderEstimate opened as their menu
' handlers open them, behind the licence check (StartTests.MainWindow), each test on rows of its
' own numbers.
Public Class EstimateTests

    ''' <summary>The date the screens bill on: the jewellery date session.</summary>
    Private Shared Function BillDate() As Date
        ' Takes the latest CurDate of project 4, so adding a later session moves this date for
        ' every test that calls it afterwards.
        Return CDate(Scalar(conset.TRANDB, "Select Max(CurDate) from DateSession where ProjectCode=4"))
    End Function

    ''' <summary>
    ''' A gold item of its own (stock type with a selling rate on the bill date, stock group,
    ''' product group, product, category with its accounts, sub-product) and a tag of it in the
    ''' branch of this workstation, with one stone. Returns the tag number.
    ''' </summary>
    Private Shared Function GoldTag(ByVal n As Integer) As String
        ' Master rows go to MAINDB and stock rows to TRANDB. Every code is built from n, and the
        ' stone takes n + 1, so callers that need a second item must skip a number.
        Dim m As String = conset.MAINDB, t As String = conset.TRANDB
        Exec(m, "insert into StockType (StockTypeCode,Metal_Code,StockType,Active,Purity,Purchase) values (@n,1,@s,'Y',91.6,'Y')", P("@n", n), P("@s", "EST GOLD " & n))
        ' The selling rate of 6000 is stored for the bill date itself. The screens price the tag
        ' at this rate, so 10 net × 6000 gives the 60000 gold value the tests expect.
        Exec(m, "insert into MarketRate (IDate,StockTypeCode,Metal_Code,SRate,Rno) values (@d,@n,1,6000,@n)", P("@d", BillDate()), P("@n", n))
        Exec(m, "insert into StockGroup (StockTypeCode,StockGroupCode,Active,StockGroup) values (@n,@n,'Y',@s)", P("@n", n), P("@s", "ESG" & n))
        Exec(m, "insert into ProductGroup (StockGroupCode,Productgroupcode,Active,ProductGroup) values (@n,@n,'Y',@s)", P("@n", n), P("@s", "EPG" & n))
        ' Tax 3 is the rate the totals bear out: 60500 plus 3 percent is 62315. The six account
        ' codes only have to be present.
        Exec(m, "insert into Category (Categorycode,Category,CategoryName,Tax,PTax,SalesCode,SalTaxCode,PurchaseCode,PurTaxCode,SalReturnCode,SalRetTaxCode,Active) values (@c,@c,@c,3,3,11,12,13,14,15,16,'Y')", P("@c", "E" & n))
        Exec(m, "insert into Product (Procode,ProductGroupCode,StockGroupCode,Active,Metal,ProName,Category) values (@n,@n,@n,'Y','G',@s,@c)", P("@n", n), P("@s", "EPR" & n), P("@c", "E" & n))
        ' Taged 'Y' marks the sub-product as one sold by tag, which is what lets EnterTag look the
        ' item up.
        Exec(m, "insert into SubProduct (SubCode,Procode,SubProName,SubShName,Active,Taged,metal) values (@n,@n,@s,@s,'Y','Y','G')", P("@n", n), P("@s", "EST RING " & n))
        ' The stone: a product of metal T with a sub-product, in a category of its own.
        Exec(m, "insert into Product (Procode,ProductGroupCode,StockGroupCode,Active,Metal,ProName,Category) values (@n,@n,@n,'Y','T',@s,@c)", P("@n", n + 1), P("@s", "EST STONE " & n), P("@c", "E" & n))
        ' The stone shares the item's category "E" & n and is keyed by n + 1 for both product and
        ' sub-product. TagStone refers to it through that same number.
        Exec(m, "insert into SubProduct (SubCode,Procode,SubProName,SubShName,Active,Taged,metal) values (@n,@n,@s,@s,'Y','Y','T')", P("@n", n + 1), P("@s", "EST RUBY " & n))
        Dim tag As String = "E" & n
        ' Gross 10.5 less 0.5 leaves 10 net, and StoneLine 1 links the tag to the one TagStone row
        ' below. Branch 1 is the branch the other fixtures also use.
        Exec(t, "insert into Taged (TagId,Procode,SubCode,Branch,Pieces,GrsWeight,LessWeight,NetWeight,RDate,de,StoneLine) values (@t,@n,@n,1,1,10.5,0.5,10,@d,'N',1)", P("@t", tag), P("@n", n), P("@d", BillDate()))
        ' Two stone pieces weighing 0.5 at a rate of 1000 give 500. That amount is added to the
        ' 60000 gold value to make the 60500 line amount.
        Exec(t, "insert into TagStone (TagId,Procode,SubCode,StoneProcode,StoneSubcode,Branch,Pieces,GrsWeight,Rate,Amount,RDate,De,DiaStone) values (@t,@n,@n,@s,@s,1,2,0.5,1000,500,@d,'N','S')", P("@t", tag), P("@n", n), P("@s", n + 1), P("@d", BillDate()))
        Return tag
    End Function

    ''' <summary>The estimate screen as its menu opens it, with the workstation's branch picked.</summary>
    Private Shared Function OpenEstimate(ByVal f As MainForm) As FrmEstimate
        ' Uses the project's default form instance, so each test gets whatever instance My.Forms
        ' holds until that form is closed.
        Dim screen As FrmEstimate = Global.OBVITO.My.MyProject.Forms.FrmEstimate
        ' Opening raises a prompt that the "OK" answer dismisses. DoEvents lets the load finish
        ' before the branch is set.
        Using New Answers("OK")
            OpenAsMenu(f, screen)
            Application.DoEvents()
        End Using
        ' The first entry of the branch list is chosen. The tag fixtures are all in branch 1.
        screen.CboBranch.Text = screen.CboBranch.Items(0)
        Return screen
    End Function

    ''' <summary>Types a tag into the sale grid's current row and presses Enter, as the operator does.</summary>
    Private Shared Sub EnterTag(ByVal screen As FrmEstimate, ByVal tag As String)
        With screen.MsfSA
            ' A grid holding a single row first gets an Enter so there is a line to type into.
            ' Later calls skip this, because the previous line's Enter has already left a fresh
            ' row.
            If .Rows.Count = 1 Then Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, Enter())
            ' Column 78 is the tag column. The tag is written into whichever row is current, and
            ' the next Enter looks it up.
            .Col = 78 : .Item(.Row, 78) = tag
            Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, Enter())
        End With
    End Sub

    ''' <summary>The order estimate screen as its menu opens it, with the workstation's branch picked.</summary>
    Private Shared Function OpenOrderEstimate(ByVal f As MainForm) As FrmOrderEstimate
        ' Same opening sequence as OpenEstimate, applied to the order estimate form's default
        ' instance.
        Dim screen As FrmOrderEstimate = Global.OBVITO.My.MyProject.Forms.FrmOrderEstimate
        Using New Answers("OK")
            OpenAsMenu(f, screen)
            Application.DoEvents()
        End Using
        screen.CboBranch.Text = screen.CboBranch.Items(0)
        Return screen
    End Function

    <Fact>
    Public Sub AnEstimateOfATaggedItemWithAStoneIsSavedListedAndDeleted()
        ' StartTests.MainWindow passes the licence check and returns the main window that
        ' OpenAsMenu opens screens from.
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim tag As String = GoldTag(n)
        Dim screen As FrmEstimate = OpenEstimate(f)
        ' The tag, then the staff's short name; Escape goes on to the purchase tab, Escape there saves.
        EnterTag(screen, tag)
        ' Row 1 is the first line. Once the tag is loaded, the staff short name in column 97
        ' completes it.
        screen.MsfSA.Item(1, 97) = "ADMIN"
        Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, Enter())
        ' Loading the tag brought its single TagStone row into the stone list.
        Assert.Equal(1, screen.LstStone.Items.Count)
        Using a As New Answers("Yes", "No")
            Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, New KeyEventArgs(Keys.Escape))
            Run(screen, "MsfPU_KeyDown", screen.MsfPU, New KeyEventArgs(Keys.Escape))
            ' Two prompts were shown: the save, answered Yes, and the print question, answered No.
            ' AnEstimatePrintedAtItsSaveShowsItsLineAndItsStone answers that second prompt Yes
            ' instead.
            Assert.Equal(2, a.Shown.Count)
        End Using
        Dim est As DataTable = Rows(conset.TRANDB, "select EstNo,EstDate,GrsWeight,NetWeight,Amount,Total,RecIss,SalesMan from Estimate where TagID=@t", P("@t", tag))
        Assert.Equal(1, est.Rows.Count)
        Dim estNo As Integer = CInt(est.Rows(0)("EstNo"))
        Assert.Equal(10.5, CDbl(est.Rows(0)("GrsWeight")))
        ' 10 net × 6000 = 60000 for the gold, plus the 500 stone, gives 60500 before tax.
        Assert.Equal(60500.0, CDbl(est.Rows(0)("Amount")))
        ' 60500 × 1.03 = 62315, matching Tax 3 on the fixture's category.
        Assert.Equal(62315.0, CDbl(est.Rows(0)("Total")))
        ' "I" marks a sale (issue) line. The old-gold test checks for "R" on a purchase line.
        Assert.Equal("I", CStr(est.Rows(0)("RecIss")))
        ' The short name "ADMIN" is stored as the staff code 1.
        Assert.Equal(1, CInt(est.Rows(0)("SalesMan")))
        ' The saved stone amount is the same 500 as the tag's stone, keyed by the new estimate
        ' number.
        Assert.Equal(500.0, CDbl(Scalar(conset.TRANDB, "select sum(Amount) from EstimateStone where EstNo=@e and TagID=@t", P("@e", estNo), P("@t", tag))))
        ' The screen is ready for the next estimate: no line and no stone left on it.
        Assert.Equal("", CStr(screen.MsfSA.Item(screen.MsfSA.Rows.Count - 1, 78) & ""))
        Assert.Equal(0, screen.LstStone.Items.Count)
        screen.Close()

        ' The estimate report lists it for its date.
        Dim report As FrmEstimateReport = Global.OBVITO.My.MyProject.Forms.FrmEstimateReport
        ' The report's own default instance is opened the menu way. It has no Answers scope
        ' because no prompt is expected.
        OpenAsMenu(f, report)
        report.DtpFrDate.Value = CDate(est.Rows(0)("EstDate"))
        report.DtpToDate.Value = report.DtpFrDate.Value
        report.RadioSales.Checked = True
        report.CmdView.PerformClick()
        Dim listed As Integer = 0
        For r As Integer = report.MsfReport.Rows.Fixed To report.MsfReport.Rows.Count - 1
            ' A row counts only when both the sub-product name and the estimate number match.
            ' Other estimates of the same day therefore cannot satisfy the check.
            If CStr(report.MsfReport(r, "Details") & "") = "EST RING " & n AndAlso Val(report.MsfReport(r, "EstNo") & "") = estNo Then listed += 1
        Next
        Assert.Equal(1, listed)
        report.Close()

        ' Estimates are deleted up to a day that is closed: the next day's session is opened for it.
        Dim closed As Date = CDate(est.Rows(0)("EstDate"))
        ' The added session is the day after the estimate, so BillDate returns that day until the
        ' Finally block deletes it.
        Exec(conset.TRANDB, "insert into DateSession (ProjectCode,CurDate) values (4,@d)", P("@d", closed.AddDays(1)))
        Try
            Dim del As FrmEstimateDelete = Global.OBVITO.My.MyProject.Forms.FrmEstimateDelete
            OpenAsMenu(f, del)
            ' The delete screen proposes the day before the newest session, which is the
            ' estimate's own date.
            Assert.Equal(closed, del.DtpDate.Value.Date)
            Using a As New Answers("Yes")
                del.cmdSave.PerformClick()
                ' Only the last prompt is checked. It must be the completion message after the Yes
                ' to the confirmation.
                Assert.Equal("Finished", a.Shown.Last())
            End Using
            del.Close()
        Finally
            ' Removing the extra session puts BillDate back, so market rates stored for the old
            ' bill date still apply to later tests.
            Exec(conset.TRANDB, "delete from DateSession where ProjectCode=4 and CurDate=@d", P("@d", closed.AddDays(1)))
        End Try
        ' Both the estimate and its stone rows are gone for this tag.
        Assert.Equal(0, CInt(Scalar(conset.TRANDB, "select count(*) from Estimate where TagID=@t", P("@t", tag))))
        Assert.Equal(0, CInt(Scalar(conset.TRANDB, "select count(*) from EstimateStone where TagID=@t", P("@t", tag))))
    End Sub

    <Fact>
    Public Sub AnEstimateOfOldGoldIsSavedAsReceived()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        ' Only the stock type, rate and product are needed here. The returned tag is not used.
        GoldTag(n)
        ' GWOUT is shared across runs, so it is inserted only when missing and never removed.
        If CInt(Scalar(conset.MAINDB, "select count(*) from Category where Categorycode='GWOUT'")) = 0 Then
            Exec(conset.MAINDB, "insert into Category (Categorycode,Category,CategoryName,Tax,PTax,SalesCode,SalTaxCode,PurchaseCode,PurTaxCode,Active) values ('GWOUT','GOLD WORN OUT','GOLD WORN OUT',3,3,21,22,23,24,'Y')")
        End If
        Dim screen As FrmEstimate = OpenEstimate(f)
        ' Escape in the empty sale grid goes to the purchase tab; Enter starts its first line.
        Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, New KeyEventArgs(Keys.Escape))
        ' Index 1 is the purchase tab, reached by Escape from an empty sale grid.
        Assert.Equal(1, screen.TabEstimate.SelectedIndex)
        Dim pu As C1.Win.C1FlexGrid.C1FlexGrid = screen.MsfPU
        Run(screen, "MsfPU_KeyDown", pu, Enter())
        ' Column 1 takes the stock type by name, column 2 the kind of purchase, column 6 the
        ' weight of 5 and column 8 the purity.
        pu.Item(1, 1) = "EST GOLD " & n : pu.Item(1, 2) = "EXCHANGE" : pu.Item(1, 5) = 1 : pu.Item(1, 6) = 5 : pu.Item(1, 8) = 91.6
        Using New Answers("No")
            ' Purity entered: the weight is taken whole, not as pure weight.
            pu.Col = 8 : Run(screen, "MsfPU_KeyDown", pu, Enter())
        End Using
        ' Column 13 is the rate. 5 × 5500 = 27500, with the purity not reducing the weight.
        pu.Item(1, 13) = 5500
        Run(screen, "MsfPU_KeyDown", pu, Enter())
        pu.Item(1, 17) = "ADMIN" : Run(screen, "MsfPU_KeyDown", pu, Enter())
        pu.Item(1, 24) = "OLD CHAIN " & n : Run(screen, "MsfPU_KeyDown", pu, Enter())
        ' The last two Enters carry the line past its remaining cells so the purchase total is
        ' updated.
        Run(screen, "MsfPU_KeyDown", pu, Enter())
        Run(screen, "MsfPU_KeyDown", pu, Enter())
        Assert.Equal(27500.0, Val(screen.TxtEstPAmount.Text))
        Using a As New Answers("Yes", "No")
            Run(screen, "MsfPU_KeyDown", pu, New KeyEventArgs(Keys.Escape))
            ' Two prompts again: the save answered Yes, then the print question answered No.
            Assert.Equal(2, a.Shown.Count)
        End Using
        ' The remark is unique to this test, so it finds the saved purchase line without knowing
        ' the estimate number.
        Dim est As DataTable = Rows(conset.TRANDB, "select RecIss,GrsWeight,Purity,Rate,Amount,ProCode,Remarks from Estimate where Remarks=@r", P("@r", "OLD CHAIN " & n))
        Assert.Equal(1, est.Rows.Count)
        Assert.Equal("R", CStr(est.Rows(0)("RecIss")))
        Assert.Equal(5.0, CDbl(est.Rows(0)("GrsWeight")))
        Assert.Equal(91.6, CDbl(est.Rows(0)("Purity")))
        Assert.Equal(27500.0, CDbl(est.Rows(0)("Amount")))
        ' ProCode n is the fixture product of stock type n, which is the type named in column 1.
        Assert.Equal(n, CInt(est.Rows(0)("ProCode")))
        screen.Close()
    End Sub

    <Fact>
    Public Sub AnEstimateRefusesATagThatIsAlreadyOnIt()
        Dim f As MainForm = StartTests.MainWindow()
        Dim tag As String = GoldTag(Unique())
        Dim screen As FrmEstimate = OpenEstimate(f)
        EnterTag(screen, tag)
        screen.MsfSA.Item(1, 97) = "ADMIN"
        Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, Enter())
        Using a As New Answers("OK")
            ' The second entry of the same tag is refused with exactly one message, whose wording
            ' is checked in full.
            EnterTag(screen, tag)
            Assert.Equal({"This TagNo " & tag & " Already Exist"}, a.Shown.ToArray())
        End Using
        ' Row 2 stays empty because the refused tag was not loaded.
        Assert.Equal("", CStr(screen.MsfSA.Item(2, 1) & ""))
        screen.Close()
    End Sub
    <Fact>
    Public Sub TheSalesReturnSearchListsBillsUpToItsOwnToDate()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim sold As Date = BillDate().AddDays(-10)
        ' The bill is dated 10 days before BillDate. 5 × 6000 = 30000 with 900 tax, 3 percent,
        ' gives 30900. BillNo holds n as text.
        Exec(conset.TRANDB, "insert into Sales (RecIss,RDate,de,SubCode,BillType,Branch,RecIssNo,RefNo,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,BillNo,TCusCode) values ('I',@d,'N',0,'SA',1,@n,@n,1,5,5,6000,30000,900,30900,@b,0)", P("@d", sold), P("@n", n), P("@b", CStr(n)))
        Dim screen As FrmEstimate = OpenEstimate(f)
        ' The order panel's to-date lies before the bill; the sales return search has its own.
        screen.DtpToDate.Value = sold.AddDays(-5)
        ' One day on either side of the bill date keeps it inside the search range. The order
        ' panel's earlier to-date excludes it, so a match proves the search uses these two
        ' pickers.
        screen.DtpSRFrDate.Value = sold.AddDays(-1)
        screen.DtpSRToDate.Value = sold.AddDays(1)
        screen.TxtSRBillNo.Text = CStr(n)
        Run(screen, "cmdSR_Click", screen.cmdSR, EventArgs.Empty)
        Dim listed As Integer = 0
        For r As Integer = screen.MsfSRDetails.Rows.Fixed To screen.MsfSRDetails.Rows.Count - 1
            ' Val reads the BillNo cell as a number so it can be compared with n.
            If Val(screen.MsfSRDetails(r, "BillNo") & "") = n Then listed += 1
        Next
        Assert.Equal(1, listed)
        screen.Close()
    End Sub

    ''' <summary>
    ''' A sales-return row dropped with Delete takes its stones (the returned bill's SalesStone
    ''' rows, listed in LstPurStone) out with it.
    ''' </summary>
    <Fact>
    Public Sub ASalesReturnRowDeletedTakesItsStonesOut()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim tag As String = GoldTag(n)
        Dim sold As Date = BillDate().AddDays(-10)
        ' The sold line carries the fixture's tag and StoneLine 1 and has the same bill, reference
        ' and number keys as its stone row.
        Exec(conset.TRANDB, "insert into Sales (RecIss,RDate,de,SubCode,TagId,BillType,Branch,RecIssNo,RefNo,StoneLine,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,BillNo,TCusCode) values ('I',@d,'N',@n,@t,'SA',1,@n,@n,1,1,5,5,6000,30000,900,30900,@b,0)", P("@d", sold), P("@n", n), P("@t", tag), P("@b", CStr(n)))
        ' One 0.5 stone of 300, of the fixture's stone product n + 1, belongs to the bill through
        ' BillNo, TagId and RecIssNo.
        Exec(conset.TRANDB, "insert into SalesStone (BillNo,RefNo,RDate,RecIss,StoneLine,StoneProCode,TagId,RecIssNo,Pieces,GrsWeight,Amount,Total,de) values (@b,@n,@d,'I',1,@s,@t,@n,1,0.5,300,300,'N')", P("@b", CStr(n)), P("@n", n), P("@d", sold), P("@s", n + 1), P("@t", tag))
        Dim screen As FrmEstimate = OpenEstimate(f)
        screen.DtpSRFrDate.Value = sold.AddDays(-1)
        screen.DtpSRToDate.Value = sold.AddDays(1)
        screen.TxtSRBillNo.Text = CStr(n)
        Run(screen, "cmdSR_Click", screen.cmdSR, EventArgs.Empty)
        ' The last row of the search result is the bill inserted above. Space on it, then Enter,
        ' brings it into the sales return grid with its stone.
        screen.MsfSRDetails.Row = screen.MsfSRDetails.Rows.Count - 1
        Run(screen, "MsfSRDetails_KeyDown", screen.MsfSRDetails, New KeyEventArgs(Keys.Space))
        Run(screen, "MsfSRDetails_KeyDown", screen.MsfSRDetails, Enter())
        ' The bill's single SalesStone row is now listed.
        Assert.Single(screen.LstPurStone.Items)
        Dim rows As Integer = screen.MsfSR.Rows.Count
        screen.MsfSR.Row = rows - 1
        ' Delete on the last return row removes exactly one row, and the stone list must empty
        ' with it.
        Run(screen, "MsfSR_KeyDown", screen.MsfSR, New KeyEventArgs(Keys.Delete))
        Assert.Equal(rows - 1, screen.MsfSR.Rows.Count)
        Assert.Empty(screen.LstPurStone.Items)
        screen.Close()
    End Sub

    <Fact>
    Public Sub AStoneOfAProductWithoutACategoryIsAddedToTheSale()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        ' The product row has no Category value, which is the case under test.
        Exec(conset.MAINDB, "insert into Product (Procode,ProductGroupCode,StockGroupCode,Active,Metal,ProName) values (@n,@n,@n,'Y','T',@s)", P("@n", n), P("@s", "EST PEARL " & n))
        Dim screen As FrmEstimate = OpenEstimate(f)
        ' The combo text is "name`code". The handler reads the code after the backquote.
        screen.CboStProcode.Text = "EST PEARL " & n & "`" & n
        screen.TxtStPcs.Text = "2" : screen.TxtStWt.Text = "0.5" : screen.TxtStRate.Text = "1000" : screen.TxtStAmtWOTax.Text = "500"
        Run(screen, "TxtStAmt_KeyDown", screen.TxtStAmt, Enter())
        Assert.Equal(1, screen.LstSt.Items.Count)
        ' Sub-item 8 shows the amount without tax, formatted to two decimals. Sub-item 15 stays
        ' empty because the product has no category.
        Assert.Equal("500.00", screen.LstSt.Items(0).SubItems(8).Text)
        Assert.Equal("", screen.LstSt.Items(0).SubItems(15).Text)
        screen.Close()
    End Sub

    <Fact>
    Public Sub AnEstimateAddsUpTheSaleAmountWithoutStonesOverAllItsLines()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        ' n + 2 is used because GoldTag(n) already took n + 1 for its stone.
        Dim tag1 As String = GoldTag(n), tag2 As String = GoldTag(n + 2)
        Dim screen As FrmEstimate = OpenEstimate(f)
        EnterTag(screen, tag1)
        screen.MsfSA.Item(1, 97) = "ADMIN"
        Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, Enter())
        EnterTag(screen, tag2)
        ' The second line is row 2 and needs its own staff name before its Enter.
        screen.MsfSA.Item(2, 97) = "ADMIN"
        Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, Enter())
        ' Each line is 60500 with a stone of 500, so 60000 each without stones.
        Assert.Equal(120000.0, Val(screen.TxtSalAmtWODiaSt.Text))
        screen.Close()
    End Sub

    <Fact>
    Public Sub AnOrderEstimateIsSavedAndShown()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim tag As String = GoldTag(n)
        ' The short name "C" & n is what TxtCusID takes below, and CusName is what the Show view
        ' lists.
        Exec(conset.MAINDB, "insert into Customer (CusCode,CusName,Oper_ShName) values (@n,@c,@s)", P("@n", n), P("@c", "EST CUSTOMER " & n), P("@s", "C" & n))
        ' The order "JO" & n is made for customer n and for product and sub-product n, in branch
        ' 1, on the bill date.
        Exec(conset.TRANDB, "insert into JewelOrder (OrderNo,RecIssNo,RefNo,RDate,TCusCode,SubCode,ProCode,Pieces,Weight,NetWeight,StoneLine,Branch,de) values (@o,@n,@n,@d,@n,@n,@n,1,10,10,1,1,'N')", P("@o", "JO" & n), P("@n", n), P("@d", BillDate()))
        Dim screen As FrmOrderEstimate = Global.OBVITO.My.MyProject.Forms.FrmOrderEstimate
        Using New Answers("OK")
            OpenAsMenu(f, screen)
            Application.DoEvents()
        End Using
        screen.CboBranch.Text = screen.CboBranch.Items(0)
        ' The order is called by its number and picked from the list; its tag goes into the grid.
        screen.TxtOrderNo.Text = "JO" & n
        Run(screen, "TxtOrderNo_KeyDown", screen.TxtOrderNo, Enter())
        screen.MsfOrder.Row = 1
        Run(screen, "MsfOrder_KeyDown", screen.MsfOrder, Enter())
        With screen.MsfSA
            ' The tag goes into the current row of the sale grid, as EnterTag does, but without
            ' the first-row Enter.
            .Col = 78 : .Item(.Row, 78) = tag
            Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, Enter())
            .Item(1, 97) = "ADMIN"
            Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, Enter())
        End With
        screen.TxtStaffName.Text = "ADMIN"
        screen.TxtCusID.Text = "C" & n
        Using a As New Answers("Yes", "No")
            ' Saving through the button is refused without a customer. The next test checks that
            ' refusal.
            screen.cmdSave.PerformClick()
            Assert.Equal(2, a.Shown.Count)
        End Using
        Dim est As DataTable = Rows(conset.TRANDB, "select RecIssNo,RecIss,Total,TCusCode,BillType,BillNo from EstSales where TagId=@t", P("@t", tag))
        Assert.Equal(1, est.Rows.Count)
        Assert.Equal("I", CStr(est.Rows(0)("RecIss")))
        ' BillType "OD" marks an order estimate, and BillNo keeps the order number, not the
        ' estimate number.
        Assert.Equal("OD", CStr(est.Rows(0)("BillType")))
        Assert.Equal(62315.0, CDbl(est.Rows(0)("Total")))
        Assert.Equal(n, CInt(est.Rows(0)("TCusCode")))
        Assert.Equal("JO" & n, CStr(est.Rows(0)("BillNo")))
        Dim estNo As Integer = CInt(est.Rows(0)("RecIssNo"))
        ' The select has no filter, so it reads BControl's counter, which must equal the number
        ' just given to the estimate.
        Assert.Equal(estNo, CInt(Scalar(conset.TRANDB, "select OrderDeliveryEstNo from BControl")))
        Assert.Equal(500.0, CDbl(Scalar(conset.TRANDB, "select sum(Amount) from EstSalesStone where RecIssNo=@e and TagId=@t", P("@e", estNo), P("@t", tag))))
        ' Show lists the estimate of the day with its customer and total.
        screen.DtpView.Value = BillDate() : screen.DtpViewTo.Value = BillDate()
        screen.RadioShow.PerformClick()
        Dim shown As Integer = 0
        For Each r As DataGridViewRow In screen.DataView.Rows
            ' The view's BillNo column shows the estimate number, which differs from the order
            ' number stored in EstSales.BillNo.
            If CStr(r.Cells("CusName").Value & "") = "EST CUSTOMER " & n AndAlso Val(r.Cells("BillNo").Value & "") = estNo AndAlso Val(r.Cells("Total").Value & "") = 62315 Then shown += 1
        Next
        Assert.Equal(1, shown)
        screen.Close()
    End Sub

    <Fact>
    Public Sub AnOrderEstimateRefusesToSaveWithoutACustomer()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmOrderEstimate = Global.OBVITO.My.MyProject.Forms.FrmOrderEstimate
        Using New Answers("OK")
            OpenAsMenu(f, screen)
            Application.DoEvents()
        End Using
        ' The row count is taken before the attempt. An equal count afterwards proves nothing was
        ' written.
        Dim before As Integer = CInt(Scalar(conset.TRANDB, "select count(*) from EstSales"))
        screen.TxtStaffName.Text = "ADMIN"
        ' An empty customer id is what triggers the "Invalid Customer" refusal.
        screen.TxtCusID.Text = ""
        Using a As New Answers("OK")
            screen.cmdSave.PerformClick()
            Assert.Equal({"Invalid Customer"}, a.Shown.ToArray())
        End Using
        Assert.Equal(before, CInt(Scalar(conset.TRANDB, "select count(*) from EstSales")))
        screen.Close()
    End Sub

    <Fact>
    Public Sub AnOrderEstimateRefusesASavingAlreadyPaidInCash()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        ' The closing code is added only when missing, with 1 as its value.
        Exec(conset.MAINDB, "if not exists (select * from PARAMCONTROL where ParamCode='SAVINGSCLOSINGCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('SAVINGSCLOSINGCODE',1)")
        Dim screen As FrmOrderEstimate = OpenOrderEstimate(f)
        ' Takes the number after the backquote of the branch text, so "X`1" gives 1. A text
        ' without a backquote is read from its start.
        Dim branch As Integer = CInt(Val(Mid(screen.CboBranch.Text, InStr(screen.CboBranch.Text, "`") + 1)))
        ' A saving closed on slip n and already paid out in cash.
        Exec(conset.TRANDB, "insert into SavMaster (SavNo,SchemeCode,Cuscode,branch,de,closed,CashPaid,CBranch,CRecIssNo,CTotAmount) values (@v,0,0,@b,'N','Y','Y',@b,@n,5000)", P("@v", "EST" & n), P("@b", branch), P("@n", n))
        ' The slip number n equals the saving's CRecIssNo, so the saving is matched to this slip
        ' and refused only because its cash was paid.
        screen.TxtSlipNo.Text = CStr(n)
        screen.TxtSavNo.Text = "EST" & n
        Using a As New Answers("OK")
            Run(screen, "TxtSavNo_KeyDown", screen.TxtSavNo, Enter())
            Assert.Equal({"Invalid Savings"}, a.Shown.ToArray())
        End Using
        ' The refused saving is not added to the chit list.
        Assert.Equal(0, screen.LstChit.Items.Count)
        screen.Close()
    End Sub
    <Fact>
    Public Sub AnOrderEstimateRefusesAStoneTagOfAnotherBranch()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        GoldTag(n)
        ' A loose stone tag of the item's stone, held at branch 2.
        Exec(conset.TRANDB, "insert into TagStone (TagId,Procode,SubCode,StoneProcode,StoneSubcode,Branch,Pieces,GrsWeight,Rate,Amount,RDate,De,DiaStone) values (@t,@s,@s,@s,@s,2,2,0.5,1000,500,@d,'N','S')", P("@t", "S" & n), P("@s", n + 1), P("@d", BillDate()))
        Dim screen As FrmOrderEstimate = OpenOrderEstimate(f)
        screen.TxtOrderNo.Text = "JO" & n
        ' The stone tag exists, but its branch 2 differs from the branch 1 the fixtures use, and
        ' the message names the tag as not valid.
        screen.TxtTagNo.Text = "S" & n
        Using a As New Answers("OK")
            Run(screen, "TxtTagNo_KeyDown", screen.TxtTagNo, Enter())
            Assert.Equal({"TagNo is Not Valid One"}, a.Shown.ToArray())
        End Using
        screen.Close()
    End Sub

    <Fact>
    Public Sub AStoneOfAProductWithoutACategoryIsAddedToTheOrderEstimate()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Exec(conset.MAINDB, "insert into Product (Procode,ProductGroupCode,StockGroupCode,Active,Metal,ProName) values (@n,@n,@n,'Y','T',@s)", P("@n", n), P("@s", "EST PEARL " & n))
        Dim screen As FrmOrderEstimate = OpenOrderEstimate(f)
        ' F1 lists the stone products; the pearl is picked from the list.
        Run(screen, "CboStProcode_KeyDown", screen.CboStProcode, New KeyEventArgs(Keys.F1))
        For Each item As Object In screen.CboStProcode.Items
            ' The loop keeps the last item ending in "`" & n, and only this test's pearl has that
            ' code.
            If CStr(item).EndsWith("`" & n) Then screen.CboStProcode.Text = CStr(item)
        Next
        screen.TxtStPcs.Text = "2" : screen.TxtStWt.Text = "0.5" : screen.TxtStRate.Text = "1000" : screen.TxtStAmtWOTax.Text = "500"
        Run(screen, "TxtStAmt_KeyDown", screen.TxtStAmt, Enter())
        Assert.Equal(1, screen.LstSt.Items.Count)
        ' The stone is listed just as on the estimate screen: 500.00 without tax and no category.
        Assert.Equal("500.00", screen.LstSt.Items(0).SubItems(8).Text)
        Assert.Equal("", screen.LstSt.Items(0).SubItems(15).Text)
        screen.Close()
    End Sub

    <Fact>
    Public Sub AnEstimatePrintedAtItsSaveShowsItsLineAndItsStone()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim tag As String = GoldTag(n)
        Dim screen As FrmEstimate = OpenEstimate(f)
        EnterTag(screen, tag)
        screen.MsfSA.Item(1, 97) = "ADMIN"
        Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, Enter())
        ' Yes to the save and Yes to its print: the printed view holds the line and its stone.
        Using a As New Answers("Yes", "Yes", "OK")
            Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, New KeyEventArgs(Keys.Escape))
            Run(screen, "MsfPU_KeyDown", screen.MsfPU, New KeyEventArgs(Keys.Escape))
            Assert.Equal(2, a.Shown.Count)
        End Using
        ' The printed view holds two rows with this tag, one for the gold line and one for its
        ' stone.
        Assert.Equal(2, screen.DataSalView.Rows.Cast(Of DataGridViewRow)().Count(Function(r) CStr(r.Cells("TagId").Value & "") = tag))
        screen.Close()
    End Sub
End Class
