' Integration tests for the stock reports: each test inserts its own master chain and tags under
' fresh numeric codes, opens a report screen, sets its filters, clicks View and checks the figures
' in the grid. Masters builds one branch with a stock type, stock group, section, product group,
' product and sub-product, all sharing one code. Tag and Transfers add stock movements for that
' code. Answering wraps every button click, answers No to any message box the click raises and
' collects the box texts, so most tests assert that no message appeared. Each test adds its own
' offset to Base, so report totals cover only that test's rows even though nothing is deleted
' afterwards.
Imports System.Data.SqlClient
Imports OBVITO

' The stock reports behind the licence check: each screen is opened as its menu handler
' opens it, on tags of a branch and masters made for the test alone (codes from a per-run base),
' so other tests' rows do not count.
Public Class StockReportTests

    ''' <summary>
    ''' Computed once, when the class is first used, and shared by every test. The offsets added to
    ''' it run up to 231, so one run's codes all lie above the highest existing code and below the
    ''' next run's Base.
    ''' </summary>
    Private Shared ReadOnly Base As Integer = FreeCode()

    ''' <summary>A code above every branch, stock type, stock group, product group, product, section and sub-product code.</summary>
    Private Shared Function FreeCode() As Integer
        ' Takes the largest code across all seven master tables, with 700000 as a floor so empty
        ' tables still give a number, then adds 100. Example: if no code exceeds 700000, Base is
        ' 700100 and the tests use 700100 to 700331. The next run then sees 700331 as the maximum
        ' and starts at 700431.
        Return CInt(Scalar("DDDDDMAIN", "select max(c) from (select max(BranchCode) c from Branch union all select max(StockTypeCode) from StockType union all select max(StockGroupCode) from StockGroup union all select max(Productgroupcode) from ProductGroup union all select max(Procode) from Product union all select max(SubCode) from SubProduct union all select max(Sectioncode) from SectionMaster union all select 700000) x")) + 100
    End Function

    ''' <summary>
    ''' A branch, and a chain stock type > stock group (in a section) > product group > product >
    ''' sub-product under GOLD, all named after the code; returns the sub-product code.
    ''' </summary>
    Private Shared Function Masters(ByVal Code As Integer) As Integer
        ' Every row in the chain reuses the same code, so each level links to its parent by that
        ' code (the stock group's StockTypeCode, the product's ProductGroupCode and so on). Tests
        ' can therefore name any level as a prefix plus the code, such as "PG" & Code or "SP" &
        ' Code.
        Exec("DDDDDMAIN", "insert into Branch (BranchCode,Branch,active,compcode) values (@c,@n,'Y',NULL)", New SqlParameter("@c", Code), New SqlParameter("@n", "BR" & Code))
        Exec("DDDDDMAIN", "insert into StockType (StockTypeCode,Metal_Code,StockType,Active) values (@c,1,@n,'Y')", New SqlParameter("@c", Code), New SqlParameter("@n", "ST" & Code))
        Exec("DDDDDMAIN", "insert into StockGroup (StockGroupCode,StockTypeCode,StockGroup,Active) values (@c,@c,@n,'Y')", New SqlParameter("@c", Code), New SqlParameter("@n", "SG" & Code))
        Exec("DDDDDMAIN", "insert into SectionMaster (Sectioncode,SectionName,Active) values (@c,@n,'Y')", New SqlParameter("@c", Code), New SqlParameter("@n", "SEC" & Code))
        ' Links the section to the stock group. Section-wise reports find the group through this
        ' link, and the section test relies on it.
        Exec("DDDDDMAIN", "insert into SectionDetail (SectionCode,StockGroupCode) values (@c,@c)", New SqlParameter("@c", Code))
        Exec("DDDDDMAIN", "insert into ProductGroup (Productgroupcode,StockGroupCode,ProductGroup,Active) values (@c,@c,@n,'Y')", New SqlParameter("@c", Code), New SqlParameter("@n", "PG" & Code))
        Exec("DDDDDMAIN", "insert into Product (Procode,ProductGroupCode,ProName,Active) values (@c,@c,@n,'Y')", New SqlParameter("@c", Code), New SqlParameter("@n", "PR" & Code))
        ' SubProName and SubShName both take the "SP" name. Reports that show either one therefore
        ' show the same text.
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubProName,SubShName,Active) values (@c,@c,@n,@n,'Y')", New SqlParameter("@c", Code), New SqlParameter("@n", "SP" & Code))
        Return Code
    End Function

    ''' <summary>
    ''' Inserts one tag into the year database for the given branch and sub-product. Pass Nothing as
    ''' IDate for a tag that is still held. The TagId is "K", the sub-product code, the receipt date
    ''' as MMdd and the piece count, so K700100-0505-2 is the two-piece tag received on 5 May. Two
    ''' tags of one sub-product must differ in date or pieces to get distinct ids.
    ''' </summary>
    Private Shared Sub Tag(ByVal Branch As Integer, ByVal SubCode As Integer, ByVal RDate As Date, ByVal IDate As Object, ByVal Pieces As Double,
                           ByVal Grs As Double, ByVal Net As Double, Optional ByVal De As String = "")
        ' Branch and IBranch both take the branch, and Procode takes the sub-product code. This
        ' works only because Masters gives the product and the sub-product the same code. A
        ' Nothing IDate is passed as DBNull.
        Exec("DDDDD2627", "insert into Taged (TagId,Branch,IBranch,SubCode,Procode,RDate,IDate,Pieces,GrsWeight,NetWeight,RateID,de) values (@t,@b,@b,@s,@s,@r,@i,@p,@g,@n,100,@d)",
             New SqlParameter("@t", "K" & SubCode & "-" & RDate.ToString("MMdd") & "-" & Pieces), New SqlParameter("@b", Branch), New SqlParameter("@s", SubCode),
             New SqlParameter("@r", RDate), New SqlParameter("@i", If(IDate, DBNull.Value)), New SqlParameter("@p", Pieces),
             New SqlParameter("@g", Grs), New SqlParameter("@n", Net), New SqlParameter("@d", De))
    End Sub

    ''' <summary>
    ''' Tags of one product: one in stock before May and sold in May, two pieces received in May,
    ''' and three that do not count: one received after May, one sold before May, one deleted.
    ''' </summary>
    Private Shared Function StockOfMay(ByVal Code As Integer) As Integer
        Masters(Code)
        ' For May this gives, as pieces and gross weight: opening 1 and 10 from this tag, receipt
        ' 2 and 5.5 from the next, issue 1 and 10 from this tag's sale, and closing 1+2-1 = 2
        ' pieces and 10+5.5-10 = 5.5. Net weight gives 9 and 5 in place of 10 and 5.5.
        Tag(Code, Code, #4/10/2026#, #5/10/2026#, 1, 10, 9)
        Tag(Code, Code, #5/5/2026#, Nothing, 2, 5.5, 5)
        ' Received in June, so it lies outside the period and is not held on 31 May.
        Tag(Code, Code, #6/5/2026#, Nothing, 4, 40, 40)
        Tag(Code, Code, #4/1/2026#, #4/20/2026#, 8, 80, 80)
        ' The last argument fills the de column with "Y". Every report is expected to leave this
        ' tag out, even though it was received in May.
        Tag(Code, Code, #5/6/2026#, Nothing, 16, 160, 160, "Y")
        Return Code
    End Function

    ''' <summary>
    ''' Scans the data rows, starting at row 1, for the first row whose Name cell matches. It
    ''' returns -1 when there is none. Appending "" lets an empty cell compare as an empty string.
    ''' </summary>
    Private Shared Function Row(ByVal Grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal Name As String) As Integer
        For r As Integer = 1 To Grid.Rows.Count - 1
            If CStr(Grid.Item(r, "Name") & "") = Name Then Return r
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Checks twelve numeric columns, starting at grid column 3, as four groups of three. Each
    ''' group is pieces, weight and a third figure. The weights passed in fill the opening and issue
    ''' groups (Wt) and the receipt and closing groups (RWt). r &gt; 0 also rejects the -1 that Row
    ''' returns for a missing row.
    ''' </summary>
    Private Shared Sub AssertMay(ByVal Grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal r As Integer, ByVal Wt As Double, ByVal RWt As Double)
        Assert.True(r > 0)
        Dim Expected As Double() = {1, Wt, 100, 2, RWt, 200, 1, Wt, 100, 2, RWt, 200}
        For c As Integer = 0 To 11
            Assert.Equal(Expected(c), CDbl(Grid.Item(r, c + 3)), 3)
        Next
    End Sub

    <Fact>
    Public Sub StockSummaryShowsOpeningReceiptIssueAndClosingOfTheBranch()
        ' Each test's StockOfMay uses a different offset, so the branch picked below holds only
        ' this test's six tags.
        Dim Code As Integer = StockOfMay(Base + 0)
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False
        f.VISIBLES()
        Dim s As FrmStockSummary = Global.OBVITO.My.MyProject.Forms.FrmStockSummary
        s.Show()
        Try
            ' Branch entries read as the name, a backtick, then the code. Setting the text to this
            ' form selects the test's branch.
            s.CboBranch.Text = "BR" & Code & "`" & Code
            s.cboMetal.Text = "ALL"
            s.CboWeight.Text = "GRSWEIGHT"
            s.DtpFrDate.Value = #5/1/2026# : s.DtpToDate.Value = #5/31/2026#
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            ' The product group's row, its metal's total and the grand total.
            Assert.Equal(4, s.Msf.Rows.Count)
            ' The product group row's Group cell names the metal it sits under. The two rows after
            ' it are the metal total and the grand total.
            Dim r As Integer = Row(s.Msf, "PG" & Code)
            Assert.Equal("GOLD", s.Msf.Item(r, "Group"))
            AssertMay(s.Msf, r, 10, 5.5)
            Assert.Equal("GOLD TOTAL", s.Msf.Item(r + 1, "Name"))
            Assert.Equal("GRAND TOTAL", s.Msf.Item(r + 2, "Name"))
            ' The grand total's closing weight equals the one product group's closing weight, 10 +
            ' 5.5 - 10 = 5.5.
            Assert.Equal(5.5, CDbl(s.Msf.Item(r + 2, "BalWt")), 3)
            Assert.Equal(0, CInt(s.Msf.Item(r + 2, "Rno")))
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StockSummaryWeighsByTheChosenWeightAndHidesNilRowsUnlessAsked()
        ' Uses a separate offset. The Nil masters sit at Base+11, one code above this chain, so
        ' they cannot collide with any other test's codes.
        Dim Code As Integer = StockOfMay(Base + 10)
        ' A second product group whose only tag was sold before May: nothing in any column.
        Dim Nil As Integer = Masters(Base + 11)
        ' The tag is placed in the first chain's branch so that it falls under the chosen branch.
        ' It was received on 1 April and sold on 2 April, so every May column is zero.
        Tag(Code, Nil, #4/1/2026#, #4/2/2026#, 1, 1, 1)
        Dim f As MainForm = StartTests.MainWindow()
        Dim s As FrmStockSummary = Global.OBVITO.My.MyProject.Forms.FrmStockSummary
        s.Show()
        Try
            s.CboBranch.Text = "BR" & Code & "`" & Code
            ' With net weight chosen, the expected weights become 9 for opening and issue and 5
            ' for receipt and closing.
            s.CboWeight.Text = "NETWEIGHT"
            s.DtpFrDate.Value = #5/1/2026# : s.DtpToDate.Value = #5/31/2026#
            s.ChkNil.Checked = False
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            AssertMay(s.Msf, Row(s.Msf, "PG" & Code), 9, 5)
            ' The zero row is absent while ChkNil is cleared, and the second View shows it once
            ' ChkNil is ticked. The same data is viewed twice, so only the checkbox changes the
            ' result.
            Assert.Equal(-1, Row(s.Msf, "PG" & Nil))
            s.ChkNil.Checked = True
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            Assert.True(Row(s.Msf, "PG" & Nil) > 0)
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SectionWiseStockSummaryShowsTheStockGroupsOfTheChosenSection()
        Dim Code As Integer = StockOfMay(Base + 20)
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False
        f.VISIBLES()
        Dim s As FrmSectionWiseStockSummary = Global.OBVITO.My.MyProject.Forms.FrmSectionWiseStockSummary
        s.Show()
        Try
            s.CboBranch.Text = "BR" & Code & "`" & Code
            ' Section names are "SEC" plus the code, so this section holds only this test's stock
            ' group.
            s.CboSectionName.Text = "SEC" & Code
            s.DtpFrDate.Value = #5/1/2026# : s.DtpToDate.Value = #5/31/2026#
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            Dim r As Integer = Row(s.Msf, "SG" & Code)
            Assert.Equal("SEC" & Code, s.Msf.Item(r, "Group"))
            AssertMay(s.Msf, r, 10, 5.5)
            ' Another section has none of these tags.
            s.CboSectionName.Text = "SEC" & Code & "X"
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            ' No section has this name, so only the fixed heading row is left and the grid count
            ' is 1.
            Assert.Equal(1, s.Msf.Rows.Count)
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StockStatementGroupsTheCheckedBranchesAsTicked()
        Dim Code As Integer = StockOfMay(Base + 30)
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False
        f.VISIBLES()
        Dim s As FrmStockStatement = Global.OBVITO.My.MyProject.Forms.FrmStockStatement
        s.Show()
        Try
            ' Branches here are a checked list. Ticking only the item that ends in the test's code
            ' selects just this branch.
            For Each it As ListViewItem In s.CboBranch.Items
                it.Checked = it.Text.EndsWith("`" & Code)
            Next
            s.CboWeight.Text = "GRSWEIGHT"
            s.DtpFrDate.Value = #5/1/2026# : s.DtpToDate.Value = #5/31/2026#
            s.ChkStockType.Checked = True
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            Dim r As Integer = Row(s.Msf, "ST" & Code)
            Assert.Equal("GOLD", s.Msf.Item(r, "Group"))
            AssertMay(s.Msf, r, 10, 5.5)
            ' The branch-wise break-up heads the rows with the branch instead of the metal.
            s.ChkStockType.Checked = False : s.ChkProductGroup.Checked = False : s.ChkSubProduct.Checked = True
            ' The stock type, product group and sub-product checkboxes choose the row level. The
            ' rows are then looked up as "ST" at first and "SP" after the change.
            s.ChkBranchWiseBreakUp.Checked = True
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            r = Row(s.Msf, "SP" & Code)
            Assert.Equal("BR" & Code, s.Msf.Item(r, "Group"))
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TreeViewBarcodedSummaryTotalsTheTagsReceivedInThePeriod()
        Dim Code As Integer = StockOfMay(Base + 40)
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False : f.VISIBLES()
        Dim s As FrmTreeViewReports = Global.OBVITO.My.MyProject.Forms.FrmTreeViewReports
        s.Show()
        Try
            s.RadioBarcodedSummary.Checked = True
            ' This screen's branch text carries no backtick and code.
            s.CboBranch.Text = "BR" & Code
            s.DtpFrDate.Value = #5/1/2026# : s.DtpToDate.Value = #5/31/2026#
            s.TxtFrWt.Text = "" : s.TxtToWt.Text = ""
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = s.MsfReport
            Dim r As Integer = -1
            ' The grid is read from row 0, and the last row whose first cell is the sub-product
            ' name is kept.
            For i As Integer = 0 To g.Rows.Count - 1
                If CStr(g.Item(i, 0) & "") = "SP" & Code Then r = i
            Next
            ' Only the two pieces received in May that are not deleted.
            Assert.True(r > 0)
            Assert.Equal(2.0, CDbl(g.Item(r, 1)))
            ' The weight arrives as text with three decimals. Only the two-piece May tag counts,
            ' so the total is 5.5.
            Assert.Equal("5.500", g.Item(r, 2))
            Assert.Equal("Grand Total", g.Item(g.Rows.Count - 1, 0))
        Finally
            s.Close()
        End Try
    End Sub
    ''' <summary>The rows of a tag report's grid that list a tag (Sno 10), as TagId.</summary>
    Private Shared Function TagsListed(ByVal Grid As C1.Win.C1FlexGrid.C1FlexGrid) As List(Of String)
        Dim Tags As New List(Of String)
        For r As Integer = 1 To Grid.Rows.Count - 1
            ' Val turns the Sno cell into a number, so heading and total rows that carry other Sno
            ' values are skipped.
            If Val(Grid.Item(r, "Sno") & "") = 10 Then Tags.Add(CStr(Grid.Item(r, "TagId")))
        Next
        Return Tags
    End Function

    <Fact>
    Public Sub StockMinusReportListsTheTagsIssuedFromTheBranchInThePeriod()
        Dim Code As Integer = StockOfMay(Base + 50)
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False : f.VISIBLES()
        Dim s As FrmTagedMinusReport = Global.OBVITO.My.MyProject.Forms.FrmTagedMinusReport
        s.Show()
        Try
            For Each it As ListViewItem In s.CboIBranch.Items
                it.Checked = it.Text.EndsWith("`" & Code)
            Next
            s.DtpFrDate.Value = #5/1/2026# : s.DtpToDate.Value = #5/31/2026#
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            ' Only the tag received on 10 April and sold on 10 May is issued in May. The April
            ' sale is outside the period, and the grand total weight is that tag's 10.
            Assert.Equal({"K" & Code & "-0410-1"}, TagsListed(s.Msf).ToArray)
            Dim Last As Integer = s.Msf.Rows.Count - 1
            Assert.Equal("GRAND TOTAL", s.Msf.Item(Last, "SubProName"))
            Assert.Equal(10.0, CDbl(s.Msf.Item(Last, "GrsWeight")), 3)
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StockMinusReportStopsWithoutAnIssueBranch()
        Dim f As MainForm = StartTests.MainWindow()
        Dim s As FrmTagedMinusReport = Global.OBVITO.My.MyProject.Forms.FrmTagedMinusReport
        s.Show()
        Try
            ' Unticking every branch makes the screen reject the View click.
            For Each it As ListViewItem In s.CboIBranch.Items
                it.Checked = False
            Next
            Dim Messages As List(Of String) = Answering(Sub() s.CmdView.PerformClick())
            ' Exactly one message box is expected, and FrameView staying hidden shows that no
            ' report was built.
            Assert.Single(Messages)
            Assert.Contains("Branch Name Empty", Messages(0))
            Assert.False(s.FrameView.Visible)
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StockPlusReportListsTheTagsReceivedInTheBranchInThePeriod()
        Dim Code As Integer = StockOfMay(Base + 60)
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False : f.VISIBLES()
        Dim p As FrmTagedPlusReport = Global.OBVITO.My.MyProject.Forms.FrmTagedPlusReport
        p.Show()
        Try
            ' Shown from the main window, the plus report becomes its MDI child.
            Assert.Same(f, p.MdiParent)
            For Each it As ListViewItem In p.CboBranch.Items
                it.Checked = it.Text.EndsWith("`" & Code)
            Next
            p.DtpFrDate.Value = #5/1/2026# : p.DtpToDate.Value = #5/31/2026#
            Assert.Empty(Answering(Sub() p.CmdView.PerformClick()))
            ' Not the deleted tag, nor those received before or after May.
            Assert.Equal({"K" & Code & "-0505-2"}, TagsListed(p.Msf).ToArray)
            ' The grand total counts the two pieces of the only tag received in May that is not
            ' deleted.
            Dim Last As Integer = p.Msf.Rows.Count - 1
            Assert.Equal("GRAND TOTAL", p.Msf.Item(Last, "SubProName"))
            Assert.Equal(2.0, CDbl(p.Msf.Item(Last, "Pieces")), 3)
        Finally
            p.Close()
        End Try
    End Sub
    ''' <summary>Answers No to every message box the screen shows while Run runs, and returns their texts.</summary>
    Private Shared Function Answering(ByVal Run As Action) As List(Of String)
        Dim Seen As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread. While a message box is modal its message
        ' loop still runs the ticks, so the box can be found and closed from inside Run.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each fm As Form In Application.OpenForms
                                   ' Message boxes are recognised only by a type name containing
                                   ' "MessageBox". Other modal dialogs are left open.
                                   If fm.GetType.Name.Contains("MessageBox") Then
                                       Dim txt As String = ""
                                       ' Reads every private string field of the box through
                                       ' reflection and joins them with spaces to capture its
                                       ' text. Callers therefore test with Contains, not equality.
                                       For Each fi As Reflection.FieldInfo In fm.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           If fi.FieldType Is GetType(String) Then txt &= CStr(fi.GetValue(fm)) & " "
                                       Next
                                       Seen.Add(fm.Text & ": " & txt)
                                       ' Each box is answered No, so a question such as "print?"
                                       ' or "continue?" takes its negative path.
                                       fm.DialogResult = DialogResult.No
                                       fm.Close()
                                       ' Closing a form changes Application.OpenForms, so
                                       ' enumeration stops here. A second box is caught on a later
                                       ' tick.
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            Run()
        Finally
            ' The timer is disposed even when Run throws, so it cannot close boxes belonging to a
            ' later test.
            t.Dispose()
        End Try
        Return Seen
    End Function

    ''' <summary>A transfer of three pieces in May and one of five in June, in and out of the branch.</summary>
    Private Shared Function Transfers(ByVal Code As Integer) As Integer
        Masters(Code)
        ' Both tables get the same two rows, so the inward and outward reports can be checked by
        ' one helper.
        For Each t In {"InWardTrans", "OutWardTrans"}
            ' The May row has 3 pieces, 12 gross, 11 net and voucher 77. The June row has 5
            ' pieces, 50 weight and voucher 78, and a May period must exclude it. Branch,
            ' TransBranch, SubCode and ProCode all take the one code.
            Exec("DDDDD2627", "insert into " & t & " (RDate,Branch,TransBranch,SubCode,ProCode,Metal,Pieces,Weight,NetWeight,RecIss,RecIssNo,RefNo,YearControl,de) values ('2026-05-10',@b,@b,@b,@b,'G',3,12,11,'I',77,77,'2627',''),('2026-06-10',@b,@b,@b,@b,'G',5,50,50,'I',78,78,'2627','')", New SqlParameter("@b", Code))
        Next
        Return Code
    End Function

    Private Shared Sub AssertTransfersOfMay(ByVal Grid As C1.Win.C1FlexGrid.C1FlexGrid)
        ' The three rows are the heading, the May transfer and its TOTAL row. The TOTAL's 3 pieces
        ' come from the May row alone.
        Assert.Equal(3, Grid.Rows.Count)
        Assert.Equal(77.0, CDbl(Grid.Item(1, "VoucherNo")))
        Assert.Equal(12.0, CDbl(Grid.Item(1, "GrsWeight")), 3)
        Assert.Equal("TOTAL", Grid.Item(2, "Particulars"))
        Assert.Equal(3.0, CDbl(Grid.Item(2, "Pieces")), 3)
    End Sub

    <Fact>
    Public Sub StockInwardReportListsTheInwardsOfTheBranchInThePeriod()
        Dim Code As Integer = Transfers(Base + 80)
        Dim f As MainForm = StartTests.MainWindow()
        Dim s As FrmStockInWardReport = Global.OBVITO.My.MyProject.Forms.FrmStockInWardReport
        s.Show()
        Try
            s.CboBranch.Text = "BR" & Code & "`" & Code
            s.DtpFrDate.Value = #5/1/2026# : s.DtpToDate.Value = #5/31/2026#
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            AssertTransfersOfMay(s.Msf)
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StockOutwardReportListsTheOutwardsOfTheBranchInThePeriod()
        Dim Code As Integer = Transfers(Base + 90)
        Dim f As MainForm = StartTests.MainWindow()
        Dim o As FrmStockOutWardReport = Global.OBVITO.My.MyProject.Forms.FrmStockOutWardReport
        o.Show()
        Try
            o.CboBranch.Text = "BR" & Code & "`" & Code
            o.DtpFrDate.Value = #5/1/2026# : o.DtpToDate.Value = #5/31/2026#
            Assert.Empty(Answering(Sub() o.CmdView.PerformClick()))
            AssertTransfersOfMay(o.Msf)
        Finally
            o.Close()
        End Try
    End Sub
    <Fact>
    Public Sub StockDetailListsTheTagsInStockAtTheToDate()
        Dim Code As Integer = StockOfMay(Base + 100)
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False : f.VISIBLES()
        Dim s As FrmTagedReport = Global.OBVITO.My.MyProject.Forms.FrmTagedReport
        s.Show()
        Try
            For Each it As ListViewItem In s.CboBranch.Items
                it.Checked = it.Text.EndsWith("`" & Code)
            Next
            ' Only the to-date is set. The screen lists what is held on that date, whatever the
            ' receipt date.
            s.DtpToDate.Value = #5/31/2026#
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            ' Only the tag received in May and still held: not those sold in April or May, the
            ' one received in June, nor the deleted one.
            Assert.Equal({"K" & Code & "-0505-2"}, TagsListed(s.Msf).ToArray)
        Finally
            s.Close()
        End Try
    End Sub
    ''' <summary>The tree view's report for the option, on the branch of the test, in May.</summary>
    Private Shared Function TreeReport(ByVal Code As Integer, ByVal Opt As Func(Of FrmTreeViewReports, RadioButton)) As List(Of String)
        ' Shared by the tree-view tests. It selects the option the delegate returns, views May on
        ' the test's branch, and flattens every row into columns 0, 1, 3 and 5 joined by "|".
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False : f.VISIBLES()
        Dim s As FrmTreeViewReports = Global.OBVITO.My.MyProject.Forms.FrmTreeViewReports
        s.Show()
        Try
            Opt(s).Checked = True
            s.CboBranch.Text = "BR" & Code
            s.DtpFrDate.Value = #5/1/2026# : s.DtpToDate.Value = #5/31/2026#
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            Dim Rows As New List(Of String)
            For r As Integer = 0 To s.MsfReport.Rows.Count - 1
                Rows.Add(s.MsfReport.Item(r, 0) & "|" & s.MsfReport.Item(r, 1) & "|" & s.MsfReport.Item(r, 3) & "|" & s.MsfReport.Item(r, 5))
            Next
            ' The list is built before the Finally closes the screen, so the rows outlive the
            ' form.
            Return Rows
        Finally
            s.Close()
        End Try
    End Function

    <Fact>
    Public Sub TreeViewStockDetailListsTheTagsHeldUnderTheirGroups()
        Dim Code As Integer = StockOfMay(Base + 110)
        Dim Rows As List(Of String) = TreeReport(Code, Function(s) s.RadioStockDetail)
        ' Column 5 shows 5.000, the held tag's net weight, not its gross 5.5.
        Assert.Contains("K" & Code & "-0505-2|SP" & Code & "|2|5.000", Rows)
        Assert.Equal("|Grand Total|2|5.000", Rows(Rows.Count - 1))
    End Sub

    <Fact>
    Public Sub TreeViewStockSummaryTotalsTheTagsHeldPerProduct()
        Dim Code As Integer = StockOfMay(Base + 120)
        Dim Rows As List(Of String) = TreeReport(Code, Function(s) s.RadioStockSummary)
        ' In the summary the first column is empty, because the row totals a sub-product rather
        ' than a tag.
        Assert.Contains("|SP" & Code & "|2|5.000", Rows)
        Assert.Equal("|Grand Total|2|5.000", Rows(Rows.Count - 1))
    End Sub
    <Fact>
    Public Sub ReOrderLevelListsTheSavedLevelsOfTheCheckedBranch()
        Dim Code As Integer = Masters(Base + 130)
        Dim Other As Integer = Masters(Base + 131)
        ' The ReOrder rows are a live level for the branch (min 3, max 9), a level for the same
        ' branch with de set to "Y", and a level for the other branch with max 5. Only the first
        ' should be listed.
        Exec("DDDDDMAIN", "insert into ReOrder (SubCode,Branch,Ranges,FromWeight,ToWeight,MinPcs,MaxPcs,de) values (@c,@c,1,2,4,3,9,''),(@c,@c,1,4,8,1,2,'Y'),(@c,@o,1,2,4,5,5,'')",
             New SqlParameter("@c", Code), New SqlParameter("@o", Other))
        Dim f As MainForm = StartTests.MainWindow()
        Dim s As FrmReOrderLevelJewellers = Global.OBVITO.My.MyProject.Forms.FrmReOrderLevelJewellers
        s.Show()
        Try
            For Each it As ListViewItem In s.LstBranch.Items
                it.Checked = it.Text.EndsWith("`" & Code)
            Next
            ' The list is loaded by the branch list's Enter key handler, a private method invoked
            ' here through reflection.
            Dim KeyDown As Reflection.MethodInfo = GetType(FrmReOrderLevelJewellers).GetMethod("LstBranch_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.Empty(Answering(Sub() KeyDown.Invoke(s, {s.LstBranch, New KeyEventArgs(Keys.Enter)})))
            ' Only the live level of the branch: not the deleted one, nor the other branch's.
            Assert.Equal(2, s.Msf.Rows.Count)
            Assert.Equal("SP" & Code, s.Msf.Item(1, "SubProductName"))
            Assert.Equal("BR" & Code, s.Msf.Item(1, "BranchName"))
            ' MaxPcs 9 identifies the live level and rules out the other branch's 5. Column 0 is
            ' expected to hold 1.
            Assert.Equal(9.0, CDbl(s.Msf.Item(1, "MaxPcs")))
            Assert.Equal(1, CInt(s.Msf.Item(1, 0)))
        Finally
            s.Close()
        End Try
    End Sub
    <Fact>
    Public Sub StockCategoryReportShowsEachProductsStockOfTheBranchAndItsMovesOnDrill()
        Dim Code As Integer = StockOfMay(Base + 140)
        ' Sets the product's Metal and Category, which this report needs before it lists the
        ' product.
        Exec("DDDDDMAIN", "update Product set Metal='G',Category='G' where Procode=@c", New SqlParameter("@c", Code))
        Dim f As MainForm = StartTests.MainWindow()
        Dim s As FrmStockCategoryReport = Global.OBVITO.My.MyProject.Forms.FrmStockCategoryReport
        OpenAsMenu(f, s)
        Try
            ' Clearing both the text and the selection makes View stop with a message box, not an
            ' empty report.
            s.CboBranch.Text = "" : s.CboBranch.SelectedIndex = -1
            Assert.Contains(Answering(Sub() s.CmdView.PerformClick()), Function(m) m.Contains("Invalid Branch Selection"))
            s.CboBranch.Text = "BR" & Code & "`" & Code
            s.RadioProduct.Checked = True
            s.DtpFrDate.Value = #5/1/2026# : s.DtpToDate.Value = #5/31/2026#
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            ' The metal's heading, the product and the metal's total.
            Assert.Equal(4, s.Msf.Rows.Count)
            ' The rows are the metal heading, the product and the metal TOTAL. With one product,
            ' the two checks in the loop below must agree.
            Assert.Equal("GOLD (GM)", s.Msf.Item(1, 1))
            Assert.Equal("PR" & Code, s.Msf.Item(2, 1))
            Assert.Equal("TOTAL", s.Msf.Item(3, 1))
            ' The figures are gross weights: opening 10, receipt 5.5, issue 10, closing 10 + 5.5 -
            ' 10 = 5.5, with 2 closing pieces.
            For Each r As Integer In {2, 3}
                Assert.Equal(10.0, CDbl(s.Msf.Item(r, "Opening")), 3)
                Assert.Equal(5.5, CDbl(s.Msf.Item(r, "Receipt")), 3)
                Assert.Equal(10.0, CDbl(s.Msf.Item(r, "Issue")), 3)
                Assert.Equal(5.5, CDbl(s.Msf.Item(r, "Closing")), 3)
                Assert.Equal(2.0, CDbl(s.Msf.Item(r, "ClosingPcs")), 3)
            Next
            ' The product's closing drilled into: the opening, the receipt and the sale, in date
            ' order, each carrying the balance on.
            s.Msf.Row = 2 : s.Msf.Col = 19
            ' Column 19 of the product row is the cell drilled into. The double-click handler is
            ' called directly, with Nothing as its event arguments.
            Answering(Sub() Run(s, "Msf_MouseDoubleClick", s.Msf, Nothing))
            Dim Closing As New List(Of Double)
            For r As Integer = 1 To s.MsfDetail.Rows.Count - 1
                If Val(s.MsfDetail.Item(r, "Sno") & "") = 1 Then Closing.Add(Val(s.MsfDetail.Item(r, "Closing") & ""))
            Next
            ' Each movement row (Sno 1) carries a running balance: 10 opening, plus the 5.5
            ' received on 5 May gives 15.5, minus the 10 sold on 10 May gives 5.5.
            Assert.Equal({10.0, 15.5, 5.5}, Closing.ToArray())
            ' A period with no stock shows nothing.
            s.DtpFrDate.Value = #1/1/2020# : s.DtpToDate.Value = #1/31/2020#
            Answering(Sub() s.CmdView.PerformClick())
            ' The result of Answering is ignored here. The check is only that the grid falls back
            ' to its heading row.
            Assert.Equal(1, s.Msf.Rows.Count)
        Finally
            s.Close()
        End Try
    End Sub
    <Fact>
    Public Sub ReOrderLevelSavedOnTheScreenReportsThePiecesToOrderFromTheStock()
        Dim Code As Integer = Masters(Base + 150)
        ' Two pieces at 5.5 g fall inside the 0-20 g range saved below. The 30 g piece falls
        ' outside it.
        Tag(Code, Code, #5/5/2026#, Nothing, 2, 5.5, 5)
        Tag(Code, Code, #5/6/2026#, Nothing, 1, 30, 30)
        Dim f As MainForm = StartTests.MainWindow()
        Dim s As FrmReOrderLevelJewellers = Global.OBVITO.My.MyProject.Forms.FrmReOrderLevelJewellers
        s.Show()
        Try
            For Each it As ListViewItem In s.LstBranch.Items
                it.Checked = it.Text.EndsWith("`" & Code)
            Next
            ' Saving needs a sub-product. None is ticked yet, so the first Save must stop with a
            ' message.
            s.TxtFrWt.Text = "0" : s.TxtToWt.Text = "20" : s.TxtMinPcs.Text = "3" : s.TxtMaxPcs.Text = "5"
            Assert.Contains(Answering(Sub() s.CmdSave.PerformClick()), Function(m) m.Contains("Please Select Any SubProduct"))
            ' Adds the test's sub-product to the list in the name`code form, already ticked.
            s.LstSubProduct.Items.Add("SP" & Code & "`" & Code).Checked = True
            Assert.Empty(Answering(Sub() s.CmdSave.PerformClick()))
            ' The saved level is read back from ReOrder by sub-product, branch and the upper
            ' weight 20.
            Assert.Equal(5.0, CDbl(Scalar("DDDDDMAIN", "select MaxPcs from ReOrder where SubCode=@c and Branch=@c and ToWeight=20", P("@c", Code))))
            Assert.Equal(2, s.Msf.Rows.Count)

            ' Two pieces held within 0-20 g (the 30 g tag is outside): three to order up to five.
            s.DtpToDate.Value = #5/31/2026#
            ' The F1 key handler of the brand list is called before the report, with the to-date
            ' already set.
            Run(s, "LstBrand_KeyDown", s.LstBrand, New KeyEventArgs(Keys.F1))
            Assert.Empty(Answering(Sub() s.CmdReport.PerformClick()))
            Assert.Equal(2, s.MsfReport.Rows.Count)
            Assert.Equal(Code, CInt(s.MsfReport.Item(1, 1)))
            Assert.Equal(Code, CInt(Val(s.MsfReport.Item(0, 7) & "")))
            Assert.Equal(2.0, CDbl(s.MsfReport.Item(1, 9)))
            Assert.Equal(5.5, CDbl(s.MsfReport.Item(1, 10)), 3)
            ' Pieces to order are the maximum minus those held in range: 5 - 2 = 3. The header of
            ' column 7 starts with the branch code, and Val reads it.
            Assert.Equal(3.0, CDbl(s.MsfReport.Item(1, 12)))
            ' A double-click on the sub-product's own columns, left of the branches', drills nothing.
            s.MsfReport.Row = 1 : s.MsfReport.Col = 1
            ' Column 1 is one of the sub-product's own columns, so this double-click must leave
            ' the details frame hidden.
            Run(s, "MsfReport_MouseDoubleClick", s.MsfReport, Nothing)
            Assert.False(s.FrameDetails.Visible)
            ' The order column drilled into: the branch's tags of the sub-product and their total.
            s.MsfReport.Row = 1 : s.MsfReport.Col = 12
            Run(s, "MsfReport_MouseDoubleClick", s.MsfReport, Nothing)
            ' The drill lists both tags of the branch and their total, 2 + 1 = 3 pieces. This
            ' includes the 30 g tag that the order figure left out.
            Assert.Equal(4, s.MsfDetails.Rows.Count)
            Assert.Equal(3.0, CDbl(s.MsfDetails.Item(3, "Pieces")))
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CheckListAndPurchasePlusMinusShowTheBranchsTagsOfThePeriod()
        StartTests.MainWindow()
        Dim Code As Integer = StockOfMay(Base + 160)
        ' The one tag held at the end of May, and the total.
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = SalesReportTests.Viewed(Global.OBVITO.My.MyProject.Forms.CheckList, Code, Nothing, #5/31/2026#)
        ' The rows are the heading, the one tag held on 31 May and the total, whose gross weight
        ' is that tag's 5.5.
        Assert.Equal(3, g.Rows.Count)
        Assert.Equal("K" & Code & "-0505-2", g.Item(1, "TagId"))
        Assert.Equal("PR" & Code, g.Item(1, "Product"))
        Assert.Equal(5.5, CDbl(g.Item(2, "GrsWeight")), 3)
        ' The supplier's tags received (plus) and sold (minus) in May, and held at its end.
        g = SalesReportTests.Viewed(Global.OBVITO.My.MyProject.Forms.FrmStocks, Code, #5/1/2026#, #5/31/2026#)
        Assert.Equal(3, g.Rows.Count)
        ' These cover six columns from column 2 of the sub-product row: plus 2 pieces and 5.5,
        ' minus 1 piece and 10, held 2 pieces and 5.5.
        Dim Expected As Double() = {2, 5.5, 1, 10, 2, 5.5}
        For c As Integer = 0 To 5
            Assert.Equal(Expected(c), CDbl(g.Item(1, c + 2)), 3)
        Next
    End Sub

    <Fact>
    Public Sub SectionWiseStockQtySummaryCountsThePiecesOfEachStockGroup()
        StartTests.MainWindow()
        Dim Code As Integer = StockOfMay(Base + 170)
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = SalesReportTests.Viewed(Global.OBVITO.My.MyProject.Forms.FrmSectionWiseStockQtySummary, Code, #5/1/2026#, #5/31/2026#)
        ' The stock group's row, its section's total and the grand total; pieces only.
        Assert.Equal(4, g.Rows.Count)
        Assert.Equal("SG" & Code, g.Item(1, "Name"))
        ' Opening 1, received 2, issued 1 and balance 1 + 2 - 1 = 2 pieces. The balance weight
        ' column is hidden on this screen.
        Assert.Equal({1.0, 2.0, 1.0, 2.0}, {CDbl(g.Item(1, "OpPcs")), CDbl(g.Item(1, "RPcs")), CDbl(g.Item(1, "IPcs")), CDbl(g.Item(1, "BalPcs"))})
        Assert.False(g.Cols("BalWt").Visible)
    End Sub
    <Fact>
    Public Sub StockInwardReceiptPrintCarriesEveryCollectionLinePastTheTenth()
        Dim Code As Integer = Masters(Base + 180)
        ' RecIssNo and RefNo take the test's code. The collection rows below match the inward on
        ' these fields.
        Exec("DDDDD2627", "insert into InWardTrans (RDate,Branch,TransBranch,SubCode,ProCode,Metal,Pieces,Weight,NetWeight,RecIss,RecIssNo,RefNo,YearControl,de) values ('2026-05-10',@b,@b,@b,@b,'G',3,12,11,'I',@b,@b,'2627','')", New SqlParameter("@b", Code))
        For q As Integer = 1 To 11
            ' Eleven cheque lines of 10 each, numbered Q1 to Q11, so the print must carry more
            ' than ten lines.
            Exec("DDDDD2627", "insert into Collection (Flag,rdate,RecIss,de,Amount,RecIssNo,refno,yearcontrol,Branch,ChqNo) values ('Q','2026-05-10','R','',10,@b,@b,'2627',@b,@q)", New SqlParameter("@b", Code), New SqlParameter("@q", "Q" & q))
        Next
        Dim f As MainForm = StartTests.MainWindow()
        Dim s As FrmStockInWardReport = Global.OBVITO.My.MyProject.Forms.FrmStockInWardReport
        s.Show()
        Try
            s.CboBranch.Text = "BR" & Code & "`" & Code
            s.DtpFrDate.Value = #5/1/2026# : s.DtpToDate.Value = #5/31/2026#
            Answering(Sub() s.CmdView.PerformClick())
            s.Msf.Row = 1
            ' No print dialog (as for a batch print); this machine has no printer to print on.
            GetType(FrmStockInWardReport).GetField("MultyPrint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(s, True)
            ' Setting the private MultyPrint flag skips the print dialog. A missing printer can
            ' still throw InvalidPrinterException from the D key handler, and the test ignores it
            ' so that only the print table is checked.
            Dim Seen As List(Of String) = Answering(Sub()
                                                        Try
                                                            Run(s, "Msf_KeyDown", s.Msf, New KeyEventArgs(Keys.D))
                                                        Catch ex As Printing.InvalidPrinterException
                                                        End Try
                                                    End Sub)
            ' No box may report a failure to build the print table.
            Assert.DoesNotContain(Seen, Function(m) m.Contains("Create Error"))
            ' The eleventh cheque line (received, so negated) is in the receipt's print table.
            Assert.Equal(-10D, CDec(Scalar(conset.RepTranDB, "select ColPr11Amt from SKSalsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID))))
        Finally
            s.Close()
        End Try
    End Sub
    <Fact>
    Public Sub StockInwardReceiptPrintOfTheFourSummingCompaniesBuildsItsPrintTable()
        Dim Code As Integer = Masters(Base + 190)
        Exec("DDDDD2627", "insert into InWardTrans (RDate,Branch,TransBranch,SubCode,ProCode,Metal,Pieces,Weight,NetWeight,RecIss,RecIssNo,RefNo,YearControl,de) values ('2026-05-10',@b,@b,@b,@b,'G',3,12,11,'I',@b,@b,'2627','')", New SqlParameter("@b", Code))
        Dim f As MainForm = StartTests.MainWindow()
        Dim s As FrmStockInWardReport = Global.OBVITO.My.MyProject.Forms.FrmStockInWardReport
        s.Show()
        ' The company code is shared state, so it is saved here and restored in the Finally.
        Dim Company As String = conset.compcode
        ' The copies box and the print dialog are cancelled.
        Dim Cancel As New Timer With {.Interval = 200}
        ' A second timer closes, with Cancel, any visible modal form that is not a message box.
        ' Message boxes are left to Answering to answer No.
        AddHandler Cancel.Tick, Sub()
                                    For Each d As Form In Application.OpenForms
                                        If d.Visible AndAlso d.Modal AndAlso Not d.GetType.Name.Contains("MessageBox") Then
                                            d.DialogResult = DialogResult.Cancel : d.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        Try
            s.CboBranch.Text = "BR" & Code & "`" & Code
            s.DtpFrDate.Value = #5/1/2026# : s.DtpToDate.Value = #5/31/2026#
            Answering(Sub() s.CmdView.PerformClick())
            s.Msf.Row = 1
            ' Switches the shared company code for the print only. The View above still runs under
            ' the original code.
            conset.compcode = "SRRD0"
            ' The cancel timer starts only after the View, so it closes only forms opened by the
            ' print.
            Cancel.Start()
            Assert.Empty(Answering(Sub() Run(s, "Msf_KeyDown", s.Msf, New KeyEventArgs(Keys.D))))
            ' The print table's weights sum to the single inward's 12. The table name ends with
            ' the trimmed node and computer ids.
            Assert.Equal(12D, CDec(Scalar(conset.RepTranDB, "select sum(Weight) from SKSalsPrint" & Trim(conset.Node_ID) & Trim(conset.ComputerID))))
        Finally
            Cancel.Dispose()
            conset.compcode = Company
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StockDetailRangeWiseTotalCountsThePiecesOfEachRangeAsTheDetailRows()
        Dim Code As Integer = StockOfMay(Base + 200)
        ' Adds a three-piece 6.2 g tag, so two held tags fall into different ranges: 5.5 g and 6.2
        ' g.
        Tag(Code, Code, #5/7/2026#, Nothing, 3, 6.2, 6)
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False : f.VISIBLES()
        Dim s As FrmTagedReport = Global.OBVITO.My.MyProject.Forms.FrmTagedReport
        s.Show()
        Try
            For Each it As ListViewItem In s.CboBranch.Items
                it.Checked = it.Text.EndsWith("`" & Code)
            Next
            s.DtpToDate.Value = #5/31/2026#
            ' Ranges up to 5.5 g and up to 10 g: the 6.2 g tag falls in the second.
            s.ChkRange.Checked = True
            ' The range grid gets a heading row and two limits. Its columns then appear in the
            ' report named "Range" plus each limit.
            s.MsfRange.Rows.Count = 3
            s.MsfRange.Item(1, 0) = 5.5
            s.MsfRange.Item(2, 0) = 10
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            Dim Detail As Integer = -1, Total As Integer = -1
            ' The last row carrying the sub-product name is taken as its detail row, and the row
            ' with Rno 1 as the total.
            For r As Integer = 1 To s.Msf.Rows.Count - 1
                If CStr(s.Msf.Item(r, "SubProName") & "") = "SP" & Code Then Detail = r
                If Val(s.Msf.Item(r, "Rno") & "") = 1 Then Total = r
            Next
            ' The 6.2 g tag adds its 3 pieces under the 10 g range, and the 5.5 g tag adds 2 under
            ' the 5.5 g range. The total row must show the same counts as the detail rows.
            Assert.Equal(3, CInt(s.Msf.Item(Detail, "Range 10")))
            Assert.Equal(3, CInt(s.Msf.Item(Total, "Range 10")))
            Assert.Equal(2, CInt(s.Msf.Item(Total, "Range 5.5")))
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StockDetailBranchWiseShowsTheBranchHeadingAndTotal()
        Dim Code As Integer = StockOfMay(Base + 210)
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False : f.VISIBLES()
        Dim s As FrmTagedReport = Global.OBVITO.My.MyProject.Forms.FrmTagedReport
        s.Show()
        Try
            For Each it As ListViewItem In s.CboBranch.Items
                it.Checked = it.Text.EndsWith("`" & Code)
            Next
            s.DtpToDate.Value = #5/31/2026#
            s.ChkBranchWise.Checked = True
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            Assert.Equal({"K" & Code & "-0505-2"}, TagsListed(s.Msf).ToArray)
            ' The branch's heading and its total of the one tag held.
            Dim Heading As Integer = -1, Total As Integer = -1
            For r As Integer = 1 To s.Msf.Rows.Count - 1
                ' The heading is the row whose Sno is -1, and the branch total is the row whose
                ' Sno is 9998.
                If Val(s.Msf.Item(r, "Sno") & "") = -1 Then Heading = r
                If Val(s.Msf.Item(r, "Sno") & "") = 9998 Then Total = r
            Next
            ' The heading row shows the branch name in the TagId column. The total shows the 2
            ' pieces and 5.5 g of the one tag held.
            Assert.Equal("BR" & Code, CStr(s.Msf.Item(Heading, "TagId")))
            Assert.Equal(2, CInt(s.Msf.Item(Total, "Pieces")))
            Assert.Equal(5.5, CDbl(s.Msf.Item(Total, "GrsWeight")), 3)
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StockDetailDeleteOnAnEmptyRangeListKeepsItsHeading()
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False : f.VISIBLES()
        Dim s As FrmTagedReport = Global.OBVITO.My.MyProject.Forms.FrmTagedReport
        s.Show()
        Try
            ' Leaves only the heading row, so the Delete key has no data row to remove.
            s.MsfRange.Rows.Count = 1
            s.MsfRange.Item(0, 0) = "RANGE VALUE"
            ' The key handler runs through the tagging tests' helper. Afterwards the heading row
            ' and its text must both still be there.
            TaggingTests.Key(s, "MsfRange_KeyDown", s.MsfRange, Keys.Delete)
            Assert.Equal(1, s.MsfRange.Rows.Count)
            Assert.Equal("RANGE VALUE", CStr(s.MsfRange.Item(0, 0)))
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TreeViewStockSummaryHeadsEachBranchWithItsMetal()
        Dim Code As Integer = Masters(Base + 220)
        Masters(Base + 221)
        ' The same product held in two branches: the second branch opens its own metal heading.
        Tag(Code, Code, #5/5/2026#, Nothing, 2, 5.5, 5)
        ' The second tag sits in branch Base+221 but uses the first chain's sub-product, so one
        ' product is held in two branches.
        Tag(Base + 221, Code, #5/5/2026#, Nothing, 1, 3, 3)
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False : f.VISIBLES()
        Dim s As FrmTreeViewReports = Global.OBVITO.My.MyProject.Forms.FrmTreeViewReports
        s.Show()
        Try
            s.RadioStockSummary.Checked = True
            s.CboBranch.Text = "ALL"
            ' Sets the private node fields directly to the product table and the test's code. Only
            ' the branch is then chosen, as ALL.
            GetType(FrmTreeViewReports).GetField("NodeTable", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(s, "PRODUCT")
            GetType(FrmTreeViewReports).GetField("NodeCodes", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(s, Code)
            s.DtpFrDate.Value = #5/1/2026# : s.DtpToDate.Value = #5/31/2026#
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            Dim r As Integer = -1
            ' Finds the row heading the second branch. The metal heading must follow it, and the
            ' sub-product must appear four rows below that heading.
            For i As Integer = 0 To s.MsfReport.Rows.Count - 1
                If CStr(s.MsfReport.Item(i, 0) & "") = "BR" & (Base + 221) Then r = i
            Next
            Assert.True(r > 0)
            Assert.Equal("GOLD", s.MsfReport.Item(r + 1, 0))
            Assert.Equal("SP" & Code, s.MsfReport.Item(r + 4, 1))
        Finally
            s.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TreeViewSmithWastageShowsTheMakingChargePerPiece()
        Dim Code As Integer = Masters(Base + 230)
        ' Adds a smith customer named "SM" plus the code. The smith's list entry ends with "`"
        ' plus the code, and the loop below matches it that way.
        Exec("DDDDDMAIN", "insert into Customer (CusCode,CusName,de,Category) values (@c,@n,'N','SMITH')", New SqlParameter("@c", Code), New SqlParameter("@n", "SM" & Code))
        ' One wastage range, 1 to 5 g, with McFix 75 and MCPcs 150. The report must show 150 under
        ' MCPcs.
        Exec("DDDDDMAIN", "insert into SmithHMMCWastage (CusCode,SubCode,FromWeight,ToWeight,McFix,MCPcs,de) values (@c,@c,1,5,75,150,'')", New SqlParameter("@c", Code))
        Dim f As MainForm = StartTests.MainWindow()
        f.Picture1.Visible = False : f.VISIBLES()
        Dim s As FrmTreeViewReports = Global.OBVITO.My.MyProject.Forms.FrmTreeViewReports
        s.Show()
        Try
            s.RadioSmithWastage.Checked = True
            For Each it As String In s.CboSmith.Items
                If it.EndsWith("`" & Code) Then s.CboSmith.Text = it
            Next
            Assert.Empty(Answering(Sub() s.CmdView.PerformClick()))
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = s.MsfReport
            Dim Last As Integer = g.Rows.Count - 1
            ' The last row shows the range's from-weight, 1, formatted to three decimals.
            Assert.Equal("1.000", g.Item(Last, 0))
            ' The column headed MCPcs shows the making charge per piece, not the fixed one.
            Assert.Equal("MCPcs", g.Item(3, 6))
            ' 150.00 is the per-piece charge. It appears in the column headed MCPcs, not the fixed
            ' 75.
            Assert.Equal("150.00", g.Item(Last, 6))
        Finally
            s.Close()
        End Try
    End Sub
End Class
