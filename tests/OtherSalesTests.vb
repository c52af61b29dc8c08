' Exercises the other-sales screens: complimentary issue, report and receipt; delivery challan and
' its party ledger; the dealer sale voucher; other issue; and approval issue and receipt on the
' sales bill. Each test fills controls, calls the screens' private key and click handlers by name
' through Run, then checks the rows written and the grid cells shown. Every test takes its own
' number from Unique() and names all its codes from it, so its rows can be found again by that
' number. NewGift, NewDealerAndProduct and TaggedItem write the master and stock rows a screen
' needs, so they run before the screen opens. BillTags and OutOnApproval drive the sales bill and
' the approval report for the approval test.
Imports System.Data.SqlClient
Imports OBVITO

' Other sales documents: each screen opened as its menu handler opens it, behind the
' licence check (StartTests.MainWindow), on the test's own rows.
Public Class OtherSalesTests

    ''' <summary>
    ''' A gift of metal GOLD: stock type (purity 91.6), stock group, product group, product
    ''' (category G) and sub-product "GIFT n" with rate 100, all under code n.
    ''' </summary>
    Private Shared Sub NewGift(ByVal n As Integer)
        ' Every level of the chain uses the same code n and points at the level above by n. For n
        ' = 7, sub-product 7 "GIFT 7" sits under product 7, product group 7, stock group 7 and
        ' stock type 7. The rate of 100 set on the sub-product is what turns 2.5 g into 250 in the
        ' issue test.
        Exec("DDDDDMAIN", "insert into StockType (StockTypeCode,Metal_Code,StockType,Purity,Active) values (@n,1,@s,91.6,'Y')", P("@n", n), P("@s", "ST" & n))
        Exec("DDDDDMAIN", "insert into StockGroup (StockGroupCode,StockTypeCode,StockGroup,Active) values (@n,@n,@s,'Y')", P("@n", n), P("@s", "SG" & n))
        Exec("DDDDDMAIN", "insert into ProductGroup (Productgroupcode,StockGroupCode,ProductGroup,Active) values (@n,@n,@s,'Y')", P("@n", n), P("@s", "PG" & n))
        Exec("DDDDDMAIN", "insert into Product (Procode,ProductGroupCode,ProName,Metal,Category,Active) values (@n,@n,@s,'Y','G','Y')", P("@n", n), P("@s", "PR" & n))
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubProName,SubShName,Rate,Active) values (@n,@n,@s,@s,100,'Y')", P("@n", n), P("@s", "GIFT " & n))
    End Sub

    ''' <summary>
    ''' Runs one gift through its whole life: an issue against a sales bill, the report line it
    ''' makes, and its receipt back. Between these steps it checks that a second issue on the same
    ''' bill and a second receipt of the same issue are both refused.
    ''' </summary>
    <Fact>
    Public Sub ComplimentaryIssueIsSavedReportedAndReceivedBack()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        NewGift(n)
        ' The tag is the gift to issue: one piece of 2.5 g for product and sub-product n at branch
        ' 1. Its de value of 'N' passes the isnull(de,'')<>'Y' filters used elsewhere in these
        ' tests.
        Exec(conset.TRANDB, "insert into Taged (TagId,Procode,SubCode,Pieces,GrsWeight,RateID,RDate,Branch,de) values (@t,@n,@n,1,2.5,100,'2026-04-01',1,'N')", P("@t", "CT" & n), P("@n", n))
        Exec(conset.MAINDB, "insert into Customer (CusCode,CusName,Cell) values (@n,@c,'9000000000')", P("@n", n), P("@c", "CUST" & n))
        ' The sales row joins bill "CB n" to customer n. This is how Enter on the bill number can
        ' fill TxtNames with "CUST n".
        Exec(conset.TRANDB, "insert into Sales (BillNo,TCusCode,RDate,de) values (@b,@n,'2026-04-01','N')", P("@b", "CB" & n), P("@n", n))
        ' This is the form's default instance from My.Forms. Closing it in the Finally block means
        ' it never stays open after the test, even when an assertion fails.
        Dim screen As FrmComplementoryIssue = Global.OBVITO.My.MyProject.Forms.FrmComplementoryIssue
        OpenAsMenu(f, screen)
        Dim IssueNo As Integer
        Try
            screen.TxtBillNo.Text = "1`CB" & n   ' as the F1 list gives it: sales number`bill number
            ' Enter on the bill number looks up the bill and its customer. The name check that
            ' follows proves the backticked value was split and found.
            Run(screen, "TxtBillNo_KeyDown", screen.TxtBillNo, Enter())
            Assert.Equal("CUST" & n, screen.TxtNames.Text)
            screen.TxtTagNo.Text = "CT" & n
            Run(screen, "TxtTagNo_KeyDown", screen.TxtTagNo, Enter())
            ' Pieces, then weight: Enter on the pieces goes on to the weight and the rate (2.5 x 100).
            screen.TxtWt.Text = "2.5"
            screen.TxtPieces.Text = "1"
            Run(screen, "TxtPieces_KeyDown", screen.TxtPieces, Enter())
            ' Enter on the amount puts the line into the gift list and updates the total. With 1
            ' piece of 2.5 g at rate 100, that total is 250.
            Run(screen, "TxtAmount_KeyDown", screen.TxtAmount, Enter())
            Assert.Equal("250", screen.TxtTotGiftValue.Text)
            Using a As New Answers("Yes")
                ' The "Yes" answers the save confirmation. The message that starts with "Issue No
                ' : " reports the number given to the issue.
                screen.CmdSave.PerformClick()
                Assert.Contains(a.Shown, Function(s) s.StartsWith("Issue No : "))
            End Using
            ' Issue rows carry RecIss 'I' and keep the bill number in SavNo. RecIssNo is the issue
            ' number that the receipt screen takes and that the refusal message quotes.
            Dim Issue As DataTable = Rows(conset.TRANDB, "select RecIssNo,Pieces,GrsWeight,Amount,CusCode,TagId,Metal from ComplementTrans where SavNo=@b and RecIss='I'", P("@b", "CB" & n))
            Assert.Equal(1, Issue.Rows.Count)
            Assert.Equal(250D, CDec(Issue.Rows(0)("Amount")))
            ' CusCode comes back numeric, so both sides are compared as Decimal rather than as
            ' text.
            Assert.Equal(CDec(n), CDec(Issue.Rows(0)("CusCode")))
            Assert.Equal("CT" & n, Issue.Rows(0)("TagId"))
            IssueNo = CInt(Issue.Rows(0)("RecIssNo"))
            ' An empty gift list after the save shows the screen was cleared for the next entry.
            Assert.Equal(0, screen.LstGift.Items.Count)
            ' A second issue against the same bill is refused.
            screen.TxtBillNo.Text = "1`CB" & n   ' as the F1 list gives it: sales number`bill number
            Using a As New Answers("OK")
                Run(screen, "TxtBillNo_KeyDown", screen.TxtBillNo, Enter())
                ' The refusal is the first message shown, and the "OK" answer dismisses it.
                Assert.StartsWith("Complement Already Issue in this BillNo", a.Shown(0))
            End Using
            ' Typed as the bill number alone, without the backtick, it is refused the same way.
            screen.TxtBillNo.Text = "CB" & n
            Using a As New Answers("OK")
                Run(screen, "TxtBillNo_KeyDown", screen.TxtBillNo, Enter())
                ' Without the backtick, the refusal also names the bill and the issue number it is
                ' held under. This is why IssueNo was read before this point.
                Assert.StartsWith("Complement Already Issue in this BillNo CB" & n & " at IssueNo " & IssueNo, a.Shown(0))
            End Using
        Finally
            screen.Close()
        End Try

        ' The report range is taken from the TranDate the screen saved rather than from today, so
        ' the issue is sure to fall inside it.
        Dim IssueDate As Date = CDate(Scalar(conset.TRANDB, "select TranDate from ComplementTrans where SavNo=@b", P("@b", "CB" & n)))
        Dim rep As FrmComplementoryReport = Global.OBVITO.My.MyProject.Forms.FrmComplementoryReport
        OpenAsMenu(f, rep)
        Try
            rep.DtpFrDate.Value = IssueDate : rep.DtpToDate.Value = IssueDate
            ' Branch and metal are left blank by the test. Only the one-day range and the gift's
            ' own name pick out the row.
            rep.CboBranch.Text = "" : rep.cboMetal.Text = ""
            rep.CmdView.PerformClick()
            Dim row As Integer = -1
            ' Grid row 0 is the header, so the scan starts at 1. If no row matches, row stays -1
            ' and the next assertion fails.
            For r As Integer = 1 To rep.Msf.Rows.Count - 1
                If CStr(rep.Msf(r, "Name") & "") = "GIFT " & n Then row = r
            Next
            Assert.True(row > 0)
            Assert.Equal(1.0, CDbl(rep.Msf(row, "IPcs")))
            Assert.Equal(250.0, CDbl(rep.Msf(row, "IAmt")))
            ' One piece has been issued and none received yet, so the balance in pieces reads -1
            ' (0 received less 1 issued).
            Assert.Equal(-1.0, CDbl(rep.Msf(row, "BalPcs")))
        Finally
            rep.Close()
        End Try

        Dim rec As FrmComplementoryReceipt = Global.OBVITO.My.MyProject.Forms.FrmComplementoryReceipt
        OpenAsMenu(f, rec)
        Try
            rec.TxtIssueNo.Text = CStr(IssueNo)
            ' Enter on the issue number loads that issue's line into the receipt's gift list, and
            ' the count of 1 confirms it.
            Run(rec, "TxtIssueNo_KeyDown", rec.TxtIssueNo, Enter())
            Assert.Equal(1, rec.LstGift.Items.Count)
            Using a As New Answers("Yes")
                rec.CmdSave.PerformClick()
            End Using
            ' The receipt is a row with RecIss 'R' whose AgainstNo is the issue number. It carries
            ' the same amount of 250.
            Assert.Equal(250D, CDec(Scalar(conset.TRANDB, "select Amount from ComplementTrans where RecIss='R' and AgainstNo=@i", P("@i", IssueNo))))
            ' The same issue cannot be received twice.
            rec.TxtIssueNo.Text = CStr(IssueNo)
            Using a As New Answers("OK")
                Run(rec, "TxtIssueNo_KeyDown", rec.TxtIssueNo, Enter())
                Assert.StartsWith("Already Received", a.Shown(0))
            End Using
            ' After the refusal, nothing is loaded into the list.
            Assert.Equal(0, rec.LstGift.Items.Count)
        Finally
            rec.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Saving with no gift entered must show "Invalid Gift" as its last message and write nothing.
    ''' The "Yes" and "OK" answers cover the confirmation and the refusal.
    ''' </summary>
    <Fact>
    Public Sub ComplimentaryIssueRefusesToSaveWithoutAGift()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmComplementoryIssue = Global.OBVITO.My.MyProject.Forms.FrmComplementoryIssue
        OpenAsMenu(f, screen)
        Try
            ' The count covers the whole table, because no rows of this test's own exist to filter
            ' by. The count after the click must equal this one.
            Dim before As Integer = CInt(Scalar(conset.TRANDB, "select count(*) from ComplementTrans"))
            Using a As New Answers("Yes", "OK")
                screen.CmdSave.PerformClick()
                Assert.Equal("Invalid Gift", a.Shown(a.Shown.Count - 1))
            End Using
            Assert.Equal(before, CInt(Scalar(conset.TRANDB, "select count(*) from ComplementTrans")))
        Finally
            screen.Close()
        End Try
    End Sub
    ''' <summary>
    ''' A dealer n (Customer of category DEALER with its account head) and a product n whose category
    ''' has a purchase ledger code, with sub-product "SP n".
    ''' </summary>
    Private Shared Sub NewDealerAndProduct(ByVal n As Integer)
        ' A DEALER customer is what the dealer screens list as a party. Its account head row sits
        ' in the transaction database, with purity 100.
        Exec(conset.MAINDB, "insert into Customer (CusCode,CusName,Category) values (@n,@c,'DEALER')", P("@n", n), P("@c", "PARTY " & n))
        Exec(conset.TRANDB, "insert into AcHeadMaster (CusCode,Purity,de) values (@n,100,'N')", P("@n", n))
        ' Category "C n" carries purchase, purchase-tax, sales and sales-tax codes 1 to 4 and PTax
        ' 3. Product n is linked to it by that category name.
        Exec(conset.MAINDB, "insert into Category (CategoryCode,CategoryName,PurchaseCode,PurTaxCode,SalesCode,SalTaxCode,PTax,Active) values (@c,@c,1,2,3,4,3,'Y')", P("@c", "C" & n))
        Exec(conset.MAINDB, "insert into Product (Procode,ProName,Metal,Category,SubPro,Active) values (@n,@p,'G',@c,'Y','Y')", P("@n", n), P("@p", "PR" & n), P("@c", "C" & n))
        Exec(conset.MAINDB, "insert into SubProduct (SubCode,Procode,SubProName,SubShName,Active) values (@n,@n,@s,@s,'Y')", P("@n", n), P("@s", "SP " & n))
    End Sub

    ''' <summary>
    ''' Saves one issue challan line, checks the stored row, then views the party ledger for the
    ''' challan's day. Finally it checks that ending an entry with no lines saves nothing more.
    ''' </summary>
    <Fact>
    Public Sub DeliveryChallanIsSavedAndShownInThePartyLedger()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        NewDealerAndProduct(n)
        Dim screen As FrmDeliveryChallan = Global.OBVITO.My.MyProject.Forms.FrmDeliveryChallan
        OpenAsMenu(f, screen)
        Try
            ' Party, product and sub-product are typed as "name`code", the form the screen's lists
            ' give them in.
            screen.CmbParty.Text = "PARTY " & n & "`" & n
            Run(screen, "CmbParty_KeyDown", screen.CmbParty, Enter())
            screen.CboRecIss.Text = "ISSUE"
            screen.TxtBillNo.Text = "INV" & n
            screen.CmbProduct.Text = "PR" & n & "`" & n
            screen.CmbSubProduct.Text = "SP " & n & "`" & n
            screen.TxtPieces.Text = "1" : screen.TxtWeight.Text = "10" : screen.TxtLessWt.Text = "0.5"
            ' Enter on the less weight works out net weight as 10 − 0.5 = 9.5, shown to three
            ' places as "9.500".
            Run(screen, "TxtLessWt_KeyDown", screen.TxtLessWt, Enter())
            Assert.Equal("9.500", screen.TxtNetWt.Text)
            ' These values are typed in by the test, not worked out here: pure weight 9.5 × 92% =
            ' 8.740, and amount 8.740 × 5000 = 43700.
            screen.TxtPurity.Text = "92" : screen.TxtPureWeight.Text = "8.740" : screen.TxtRate.Text = "5000" : screen.TxtAmount.Text = "43700"
            ' Enter on the remarks adds the line to LstAdd, which must then hold one item.
            Run(screen, "TxtRemarks_KeyDown", screen.TxtRemarks, Enter())
            Assert.Equal(1, screen.LstAdd.Items.Count)
            Using a As New Answers("Yes")
                ' Escape on the product ends the entry. With "Yes" to the confirmation, it saves
                ' the challan and reports its number.
                Run(screen, "CmbProduct_KeyDown", screen.CmbProduct, New KeyEventArgs(Keys.Escape))
                Assert.Contains(a.Shown, Function(s) s.StartsWith("Challan No : "))
            End Using
            ' rdate is read back so the ledger can be viewed for exactly the day the challan was
            ' saved under.
            Dim Row As DataTable = Rows(conset.TRANDB, "select RecIss,InvoiceNo,NetWeight,PureWeight,Amount,flag,rdate from DeliveryChallan where cuscode=@n", P("@n", n))
            Assert.Equal(1, Row.Rows.Count)
            Assert.Equal("I", Row.Rows(0)("RecIss"))
            Assert.Equal("INV" & n, Row.Rows(0)("InvoiceNo"))
            Assert.Equal(9.5D, CDec(Row.Rows(0)("NetWeight")))
            Assert.Equal(43700D, CDec(Row.Rows(0)("Amount")))
            ' The saved line has left the list, so the screen is empty for the next challan.
            Assert.Equal(0, screen.LstAdd.Items.Count)

            ' The party ledger of the day lists the challan under the party.
            screen.CmbParty.Text = "PARTY " & n & "`" & n
            screen.DtpFrDate.Value = CDate(Row.Rows(0)("rdate")) : screen.DtpToDate.Value = CDate(Row.Rows(0)("rdate"))
            Using a As New Answers("Yes", "No")
                screen.cmdReport.PerformClick()
                ' Only "Filter Party" is shown, and it takes the first answer, "Yes", so the
                ' ledger is limited to this party. Any statement error would add a message and
                ' fail this check.
                Assert.Equal({"Filter Party"}, a.Shown)   ' and no error of its statements
            End Using
            Dim Found As Boolean = False
            For r As Integer = 1 To screen.Msf.Rows.Count - 1
                ' Column 0 holds the sub-product name and column 7 the pure weight. The challan's
                ' 8.740 must appear on its line.
                If CStr(screen.Msf(r, 0) & "") = "SP " & n Then Found = True : Assert.Equal("8.740", screen.Msf(r, 7))
            Next
            Assert.True(Found)

            ' Ending an entry with nothing in it saves nothing.
            Using a As New Answers("OK")
                Run(screen, "CmbProduct_KeyDown", screen.CmbProduct, New KeyEventArgs(Keys.Escape))
                ' The last message must be "No Items To Save", and the count after it stays at the
                ' single challan saved earlier.
                Assert.Equal("No Items To Save", a.Shown(a.Shown.Count - 1))
            End Using
            Assert.Equal(1, CInt(Scalar(conset.TRANDB, "select count(*) from DeliveryChallan where cuscode=@n", P("@n", n))))
        Finally
            screen.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Enter on the line list when it is empty and no line is selected must neither fail nor add a
    ''' line.
    ''' </summary>
    <Fact>
    Public Sub DeliveryChallanEnterOnTheLineListWithNoLineChosenDoesNothing()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmDeliveryChallan = Global.OBVITO.My.MyProject.Forms.FrmDeliveryChallan
        OpenAsMenu(f, screen)
        Try
            Run(screen, "LstAdd_KeyDown", screen.LstAdd, Enter())
            Assert.Equal(0, screen.LstAdd.Items.Count)
        Finally
            screen.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Views the ledger for one day that has an opening balance and one receipt, and checks both
    ''' the Opening and the Closing rows.
    ''' </summary>
    <Fact>
    Public Sub DeliveryChallanLedgerCountsTheOpeningBalanceInPiecesAndWeight()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        NewDealerAndProduct(n)
        ' An opening balance of 2 pieces, 5 g, and a receipt of 1 piece, 10 g on the day.
        Exec(conset.TRANDB, "insert into OpeningBal (cuscode,metal,Pieces,Weight,Pureweight,RecIss,de) values (@n,'G',2,5,4.5,'R','N')", P("@n", n))
        ' The receipt is dated 2026-05-04, the day the ledger is viewed. It brings 1 piece, 10 g
        ' and 9 g pure.
        Exec(conset.TRANDB, "insert into DeliveryChallan (cuscode,metal,SubCode,Pieces,Weight,NetWeight,PureWeight,Amount,RecIss,Flag,de,rdate) values (@n,'G',@n,1,10,10,9,0,'R','D','N','2026-05-04')", P("@n", n))
        Dim screen As FrmDeliveryChallan = Global.OBVITO.My.MyProject.Forms.FrmDeliveryChallan
        OpenAsMenu(f, screen)
        Try
            screen.CmbParty.Text = "PARTY " & n & "`" & n
            screen.DtpFrDate.Value = New Date(2026, 5, 4) : screen.DtpToDate.Value = New Date(2026, 5, 4)
            Using a As New Answers("Yes", "No")
                ' The report is viewed without first pressing Enter on the party. This shows the
                ' typed "name`code" text alone is enough for the ledger.
                screen.cmdReport.PerformClick()
            End Using
            Dim Opening As Integer = -1, Closing As Integer = -1
            For r As Integer = 1 To screen.Msf.Rows.Count - 1
                If CStr(screen.Msf(r, 0) & "") = "Opening" Then Opening = r
                If CStr(screen.Msf(r, 0) & "") = "Closing" Then Closing = r
            Next
            ' Both rows must exist. The scan keeps the last row of each name, with row 0 skipped
            ' as the header.
            Assert.True(Opening > 0 And Closing > 0)
            Assert.Equal({"2", "5.000", "4.500"}, {CStr(screen.Msf(Opening, 1)), CStr(screen.Msf(Opening, 2)), CStr(screen.Msf(Opening, 7))})
            ' Closing adds the receipt to the opening: 2 + 1 = 3 pieces, 5 + 10 = 15.000 g, 4.5 +
            ' 9 = 13.500 g pure.
            Assert.Equal({"3", "15.000", "13.500"}, {CStr(screen.Msf(Closing, 1)), CStr(screen.Msf(Closing, 2)), CStr(screen.Msf(Closing, 7))})
        Finally
            screen.Close()
        End Try
    End Sub
    <Fact>
    Public Sub DeliveryChallanRoundOffIsAddedToTheAmountOnce()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmDeliveryChallan = Global.OBVITO.My.MyProject.Forms.FrmDeliveryChallan
        OpenAsMenu(f, screen)
        Try
            ' Pure weight 10 at 100 is 1000, and Calc adds the round-off 0.40 once.
            screen.TxtPureWeight.Text = "10" : screen.TxtRate.Text = "100" : screen.TxtRndOff.Text = "0.40"
            ' Calc is public, so it is called directly without any key handler in between.
            screen.Calc()
            Assert.Equal("1000.40", screen.TxtAmount.Text)
            ' Enter in the round-off, and again on coming back to it, keeps it added once.
            Run(screen, "TxtRndOff_KeyDown", screen.TxtRndOff, Enter())
            ' The second Enter stands for coming back to the round-off. Had it added again, the
            ' amount would read 1000.80 rather than 1000.40.
            Run(screen, "TxtRndOff_KeyDown", screen.TxtRndOff, Enter())
            Assert.Equal("1000.40", screen.TxtAmount.Text)
            Assert.Equal("1000.40", screen.TxtTotal.Text)
        Finally
            screen.Close()
        End Try
    End Sub
    ''' <summary>
    ''' A tag from the tagged stock fills the line. A tag that only the non-tagged stone rows hold
    ''' is refused.
    ''' </summary>
    <Fact>
    Public Sub DeliveryChallanTagNumberTakesATaggedItemAndRefusesAStoneOnlyTag()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        NewDealerAndProduct(n)
        ' A tagged item in stock at branch 1, and a tag that only the untagged stones hold.
        Exec(conset.TRANDB, "insert into Taged (TagId,Procode,SubCode,Branch,Pieces,GrsWeight,LessWeight,NetWeight,de) values (@t,@n,@n,1,1,12.5,0.5,12,'N')", P("@t", "DT" & n), P("@n", n))
        ' The stone rows are a receipt of 2 pieces under tag "DS n", with no row in Taged for that
        ' tag.
        Exec(conset.TRANDB, "insert into NonTagStone (TagId,Procode,SubCode,Branch,RecIss,Pieces,GrsWeight,RDate,de) values (@t,@n,@n,1,'R',2,0.4,'2026-04-01','N')", P("@t", "DS" & n), P("@n", n))
        Dim screen As FrmDeliveryChallan = Global.OBVITO.My.MyProject.Forms.FrmDeliveryChallan
        OpenAsMenu(f, screen)
        Try
            screen.TxtTagNo.Text = "DT" & n
            Using a As New Answers("No")
                Run(screen, "TxtTagNo_KeyDown", screen.TxtTagNo, Enter())
                ' A valid tag raises no message at all.
                Assert.Empty(a.Shown)
            End Using
            ' The product box is filled in the same "name`code" form the lists use.
            Assert.Equal("PR" & n & "`" & n, screen.CmbProduct.Text)
            Assert.Equal({"1", "12.500", "12.000"}, {screen.TxtPieces.Text, screen.TxtWeight.Text, screen.TxtNetWt.Text})
            screen.TxtTagNo.Text = "DS" & n
            Using a As New Answers("OK")
                Run(screen, "TxtTagNo_KeyDown", screen.TxtTagNo, Enter())
                Assert.Equal({"TagNo is Not Valid One"}, a.Shown)
            End Using
        Finally
            screen.Close()
            ' Both rows made for this test are deleted once the screen is closed, whatever the
            ' assertions did.
            Exec(conset.TRANDB, "delete from Taged where TagId=@t; delete from NonTagStone where TagId=@s", P("@t", "DT" & n), P("@s", "DS" & n))
        End Try
    End Sub
    ''' <summary>
    ''' Saves a one-line dealer sale and checks the stock issue, the non-tagged stock balance and
    ''' the party's outstanding row. Then checks that an unknown size is refused.
    ''' </summary>
    <Fact>
    Public Sub DealerSaleVoucherIsSavedWithItsStockIssue()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        NewDealerAndProduct(n)
        ' Style and size masters are both named "D n", the names the style and size boxes are set
        ' to.
        Exec(conset.MAINDB, "insert into StyleMaster (StyleCode,StyleName,Active) values (@n,@s,'Y'); insert into SizeMaster (SizeCode,SizeName,Active) values (@n,@s,'Y')", P("@n", n), P("@s", "D" & n))
        ' CASHCODE is inserted only when no row for it exists, so any value already there is kept.
        Exec(conset.MAINDB, "if not exists (select * from PARAMCONTROL where ParamCode='CASHCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('CASHCODE',1)")
        Dim screen As FrmDeaSales = Global.OBVITO.My.MyProject.Forms.FrmDeaSales
        OpenAsMenu(f, screen)
        Try
            screen.CmbParty.Text = "PARTY " & n & "`" & n
            Run(screen, "CmbParty_KeyDown", screen.CmbParty, Enter())
            ' Enter on the party fills the address list, with the party's name in its first
            ' column.
            Assert.Equal("PARTY " & n, screen.LstAddress.Columns(0).Text)
            screen.CmbProduct.Text = "PR" & n & "`" & n
            screen.CmbSubProduct.Text = "SP " & n & "`" & n
            screen.CboStyle.Text = "D" & n : screen.CboSize.Text = "D" & n
            screen.TxtPieces.Text = "2" : screen.TxtWeight.Text = "12.5"
            ' Enter on the weight adds the line. The grid then has 2 rows (header plus one), and
            ' the closing weight reads 12.500.
            Run(screen, "TxtWeight_KeyDown", screen.TxtWeight, Enter())
            Assert.Equal(2, screen.Msf.Rows.Count)
            Assert.Equal("12.500", screen.TxtCloWt.Text)
            Using a As New Answers("Yes")
                screen.cmdSave.PerformClick()
                Assert.Contains(a.Shown, Function(s) s.StartsWith("Issue No : "))
                ' Saved at the first pass, with no error to retry.
                Assert.DoesNotContain(a.Shown, Function(s) s.EndsWith("Are You Continue"))
            End Using
            ' Rows with de 'Y' are left out by the isnull filter. The first row left must be the
            ' issue of 12.5 g.
            Dim Row As DataTable = Rows(conset.TRANDB, "select RecIss,Weight,Pieces,flag,EntryPoint from DPurchase where CusCode=@n and isnull(de,'')<>'Y'", P("@n", n))
            Assert.True(Row.Rows.Count >= 1)
            Assert.Equal("I", Row.Rows(0)("RecIss"))
            Assert.Equal(12.5D, CDec(Row.Rows(0)("Weight")))
            ' Receipts count as plus and issues as minus. The 2 pieces issued leave the
            ' sub-product at −2.
            Assert.Equal(-2D, CDec(Scalar(conset.TRANDB, "select sum(case when RecIss='R' then Pieces else -Pieces end) from NonTaged where SubCode=@n and isnull(de,'')<>'Y'", P("@n", n))))
            ' The party's outstanding row, under the voucher's numbers.
            Dim Out As DataRow = Rows(conset.TRANDB, "select O.RecIss,O.Weight,O.EntryPoint from OutStanding O join DPurchase D on D.RefNo=O.RefNo and D.RecIssNo=O.RecIssNo and D.BillNo=O.BillNo and D.CusCode=O.CusCode where O.CusCode=@n and isnull(O.de,'')<>'Y'", P("@n", n)).Rows(0)
            Assert.Equal({"I", "DEASALES"}, {Out("RecIss"), Out("EntryPoint")})
            Assert.Equal(12.5D, CDec(Out("Weight")))
            ' A size that is not in the size master is refused.
            screen.CboSize.Text = "NO SUCH SIZE " & n
            Using a As New Answers("OK")
                Run(screen, "TxtWeight_KeyDown", screen.TxtWeight, Enter())
                Assert.Equal("Invalid Size", a.Shown(a.Shown.Count - 1))
            End Using
            ' Only the header row is left, so the refused size added no line to the grid cleared
            ' by the save.
            Assert.Equal(1, screen.Msf.Rows.Count)
        Finally
            screen.Close()
        End Try
    End Sub
    ''' <summary>
    ''' A party with no lines must be refused with "Invalid Details", and no outstanding row may be
    ''' written for it.
    ''' </summary>
    <Fact>
    Public Sub DealerSaleVoucherRefusesToSaveWithoutARow()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        NewDealerAndProduct(n)
        Exec(conset.MAINDB, "if not exists (select * from PARAMCONTROL where ParamCode='CASHCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('CASHCODE',1)")
        Dim screen As FrmDeaSales = Global.OBVITO.My.MyProject.Forms.FrmDeaSales
        OpenAsMenu(f, screen)
        Try
            screen.CmbParty.Text = "PARTY " & n & "`" & n
            Run(screen, "CmbParty_KeyDown", screen.CmbParty, Enter())
            ' After Enter on the party, the grid holds only its header row.
            Assert.Equal(1, screen.Msf.Rows.Count)
            Using a As New Answers("Yes", "OK")
                screen.cmdSave.PerformClick()
                Assert.Equal("Invalid Details", a.Shown(a.Shown.Count - 1))
            End Using
            Assert.Equal(0, CInt(Scalar(conset.TRANDB, "select count(*) from OutStanding where CusCode=@n", P("@n", n))))
        Finally
            screen.Close()
        End Try
    End Sub
    ''' <summary>
    ''' A gold item n (SalesReportTests.Item) whose category has its ledger codes, the rate of the
    ''' day 5000 a gram, a staff S{n}, and its tag T{n} of 10 g in stock at branch 1.
    ''' </summary>
    Friend Shared Function TaggedItem(ByVal n As Integer, ByVal day As Date) As String
        ' Category "C n" has tax 3 and uses n for all four ledger codes. It is then set as product
        ' n's category.
        SalesReportTests.Item(n)
        Exec(conset.MAINDB, "insert into Category (Categorycode,CategoryName,Tax,SalesCode,SalTaxCode,PurchaseCode,PurTaxCode,Active) values (@c,@c,3,@n,@n,@n,@n,'Y')", P("@c", "C" & n), P("@n", n))
        Exec(conset.MAINDB, "update Product set Category=@c where Procode=@n", P("@c", "C" & n), P("@n", n))
        ' The rate row is dated the given day and keyed by stock type n: 5000 in SRate and 4500 in
        ' CRate.
        Exec(conset.MAINDB, "insert into MarketRate (IDate,StockTypeCode,SRate,CRate,de) values (@d,@n,5000,4500,'N')", P("@d", day), P("@n", n))
        ' Staff "S n" is the name the tests type into TxtStaffName, with CusCode n.
        Exec(conset.MAINDB, "insert into Operator (Oper_Code,Oper_ShName,OperName,CusCode,de,Retd) values (@n,@s,@s,@n,'N','N')", P("@n", n), P("@s", "S" & n))
        ' Tag "T n" is one piece of 10 g, dated the given day, at branch 1. Its id is what the
        ' function returns.
        Exec(conset.TRANDB, "insert into Taged (TagId,SubCode,Procode,Branch,Pieces,GrsWeight,NetWeight,RDate,de) values (@t,@n,@n,1,1,10,10,@d,'N')", P("@t", "T" & n), P("@n", n), P("@d", day))
        Return "T" & n
    End Function

    ''' <summary>
    ''' Refuses an empty save, then saves an issue of one tag. Checks the row, that the tag left
    ''' stock, and that Show lists the issue only within its date.
    ''' </summary>
    <Fact>
    Public Sub OtherIssueIsSavedAndShownAgain()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        ' The day is the latest session date for project code 4. Both the tag and the rate carry
        ' it, and the issue is later expected to be listed under it.
        Dim day As Date = CDate(Scalar(conset.TRANDB, "select max(CurDate) from DateSession where ProjectCode=4"))
        Dim tag As String = TaggedItem(n, day)
        Dim s As FrmOtherIssue = Global.OBVITO.My.MyProject.Forms.FrmOtherIssue
        ' Opening the screen shows a message, which is answered "OK".
        Using New Answers("OK")
            OpenAsMenu(f, s)
        End Using
        Try
            ' Saving with no line is refused.
            s.TxtStaffName.Text = "S" & n
            Using a As New Answers("OK")
                ' The click handler is called directly, with the staff filled in but no line
                ' entered.
                Run(s, "cmdSave_Click", s.cmdSave, EventArgs.Empty)
                Assert.Equal("Invalid Details", a.Shown(a.Shown.Count - 1))
            End Using
            Using New Answers("OK")
                ' F6 opens a new grid line and column 78 takes the tag. Enter on the grid then
                ' loads the tag's details onto the line.
                Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, New KeyEventArgs(Keys.F6))
                s.MsfSA(s.MsfSA.Row, 78) = tag
                Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, Enter())
            End Using
            Using a As New Answers("Yes", "No")
                Run(s, "cmdSave_Click", s.cmdSave, EventArgs.Empty)
                Assert.Contains(a.Shown, Function(t) t.StartsWith("Saved Issue No "))
            End Using
            Dim Issue As DataTable = Rows(conset.TRANDB, "select RefNo,RecIss,BillType,Weight,SalesMan from OthIssue where TagId=@t and isnull(de,'')<>'Y'", P("@t", tag))
            Assert.Equal(1, Issue.Rows.Count)
            Assert.Equal("I", Issue.Rows(0)("RecIss"))
            ' BillType "OI" marks the row as an other issue.
            Assert.Equal("OI", Issue.Rows(0)("BillType"))
            Assert.Equal(10D, CDec(Issue.Rows(0)("Weight")))
            ' The tag has left the stock under the issue's reference.
            Assert.Equal(CDbl(Issue.Rows(0)("RefNo")), CDbl(Scalar(conset.TRANDB, "select IRefNo from Taged where TagId=@t", P("@t", tag))))
            ' Show lists the issue again for its day's dates, and not for the next day's.
            s.RadioShow.Checked = True
            ' Listed sets the from and to dates to one day, clicks Show and scans the view grid
            ' for the issue's RefNo. The cell text is converted with Val so it can be compared as
            ' a number.
            Dim Listed = Function(d As Date) As Boolean
                             s.DtpView.Value = d : s.DtpViewTo.Value = d
                             Run(s, "RadioShow_Click", s.RadioShow, EventArgs.Empty)
                             For r As Integer = 1 To s.MsfView.Rows.Count - 1
                                 If Val(s.MsfView(r, "RefNo") & "") = CDbl(Issue.Rows(0)("RefNo")) Then Return True
                             Next
                             Return False
                         End Function
            Assert.True(Listed(day))
            ' The day after is empty, so the view does not ignore the upper date.
            Assert.False(Listed(day.AddDays(1)))
        Finally
            ' Closing asks one question, which is answered "Yes".
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub
    ''' <summary>
    ''' Opening the charges on a new line before any tag is entered must show the charges frame with
    ''' an empty product label, with no failure.
    ''' </summary>
    <Fact>
    Public Sub OtherIssueChargesOfANewLineOpenBeforeItsTag()
        Dim f As MainForm = StartTests.MainWindow()
        Dim s As FrmOtherIssue = Global.OBVITO.My.MyProject.Forms.FrmOtherIssue
        Using New Answers("OK")
            OpenAsMenu(f, s)
        End Using
        Try
            ' A new line's charges column (88), opened before any tag is on the line.
            Using New Answers("OK")
                Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, New KeyEventArgs(Keys.F6))
                ' Column 88 is the charges column of the line F6 just opened.
                s.MsfSA.Col = 88
                ' The handler receives Nothing as its event arguments.
                Run(s, "MsfSA_MouseDoubleClick", s.MsfSA, Nothing)
            End Using
            Assert.True(s.FrameWastage.Visible)
            Assert.Equal("", s.LblProduct.Text)
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub
    ''' <summary>Enters the tags on new lines of the sales bill and the staff, then saves (no print).</summary>
    Private Shared Function BillTags(ByVal s As FrmSales, ByVal staff As String, ParamArray tags() As String) As List(Of String)
        For Each tag As String In tags
            Using New Answers("OK")
                Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, New KeyEventArgs(Keys.F6))
                s.MsfSA(s.MsfSA.Row, 78) = tag
                Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, Enter())
            End Using
        Next
        s.TxtStaffName.Text = staff
        Using a As New Answers("Yes", "No")
            Run(s, "cmdSave_Click", s.cmdSave, EventArgs.Empty)
            Return a.Shown
        End Using
    End Function

    ''' <summary>
    ''' The approval report as MnuApprovalReport opens it, viewed tag by tag for item n on the day:
    ''' each tag still out with its pieces, weight and issue number.
    ''' </summary>
    Private Shared Function OutOnApproval(ByVal f As MainForm, ByVal n As Integer, ByVal day As Date) As Dictionary(Of String, Double())
        ' The menu handler is called directly, as the menu would call it, and it opens
        ' FrmInspectionReport's default instance.
        f.MnuApprovalReport_Click(f.MnuApprovalReport, EventArgs.Empty)
        Dim r As FrmInspectionReport = Global.OBVITO.My.MyProject.Forms.FrmInspectionReport
        r.CboProName.Text = "PR" & n & "`" & n
        r.DtpFrDate.Value = day : r.DtpToDate.Value = day
        ' ChkDetails gives the report tag by tag. Enter on the to-date comes before View, as a
        ' user would press it.
        r.ChkDetails.Checked = True
        Run(r, "DtpToDate_KeyDown", r.DtpToDate, Enter())
        r.CmdView.PerformClick()
        Dim Out As New Dictionary(Of String, Double())
        For i As Integer = 1 To r.Msf.Rows.Count - 1
            ' Rows without a TagID are skipped. Each tag maps to {pieces, weight, issue number},
            ' and a tag on two rows keeps the later one.
            If Trim(r.Msf(i, "TagID") & "") <> "" Then Out(CStr(r.Msf(i, "TagID"))) = {Val(r.Msf(i, "Pieces") & ""), Val(r.Msf(i, "Weight") & ""), Val(r.Msf(i, "InspNo") & "")}
        Next
        ' The report is closed here, so the next call gets a fresh instance.
        r.Close()
        Return Out
    End Function

    ''' <summary>
    ''' The approval issue menu item opens the sales bill as an approval issue: two tags go out of
    ''' stock on issue rows (InspTrans, RecIss I) with no payment; the approval report lists them
    ''' out with their weights and the sales report does not count them. The approval receipt
    ''' takes one back (a return row against the issue, the tag in stock again, no payment): the
    ''' report shows only the other still out. A tag that is not out is refused on the receipt.
    ''' </summary>
    <Fact>
    Public Sub ApprovalIssueAndReceiptAreWhatTheApprovalReportShows()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim day As Date = CDate(Scalar(conset.TRANDB, "select max(CurDate) from DateSession where ProjectCode=4"))
        Dim a As String = TaggedItem(n, day), b As String = "U" & n
        ' The two tags get different weights, 3.64 g and 8.1 g, so the report's weights show which
        ' tag is which.
        Exec(conset.TRANDB, "update Taged set GrsWeight=3.64,NetWeight=3.64 where TagId=@t", P("@t", a))
        Exec(conset.TRANDB, "insert into Taged (TagId,SubCode,Procode,Branch,Pieces,GrsWeight,NetWeight,RDate,de) values (@t,@n,@n,1,1,8.1,8.1,@d,'N')", P("@t", b), P("@n", n), P("@d", day))
        ' CASHCODE is added with 9 only when no row for it exists.
        Exec(conset.MAINDB, "if not exists (select * from PARAMCONTROL where ParamCode='CASHCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('CASHCODE',9)")
        ' The Collection count before any issue is taken so the test can show that neither the
        ' issue nor the receipt records a payment.
        Dim Payments As Object = Scalar(conset.TRANDB, "select count(*) from Collection")
        Dim s As FrmSales = Global.OBVITO.My.MyProject.Forms.FrmSales
        Try
            Using New Answers("OK")
                ' The menu handler puts the shared FrmSales into approval issue mode. The Finally
                ' block sets it back to SALES, so later users of the same form are not left in
                ' approval mode.
                f.MnuApprovalIssue_Click(f.MnuApprovalIssue, EventArgs.Empty)
            End Using
            Dim Shown As List(Of String) = BillTags(s, "S" & n, a, b)
            Dim Issue As DataTable = Rows(conset.TRANDB, "select TagId,BillNo,RecIssNo,Weight,Branch from InspTrans where TagId in (@a,@b) and RecIss='I' order by TagId", P("@a", a), P("@b", b))
            ' The messages shown during the save are put in the failure text, to explain a missing
            ' row.
            Assert.True(Issue.Rows.Count = 2, String.Join(" | ", Shown))
            ' Both tags went out on the same bill.
            Assert.Equal(Issue.Rows(0)("BillNo"), Issue.Rows(1)("BillNo"))
            For Each t As String In {a, b}
                ' Out on approval (OIDate), not sold (IDate), as the tag screens tell them apart.
                Assert.Equal({False, True}, {IsDBNull(Scalar(conset.TRANDB, "select OIDate from Taged where TagId=@t", P("@t", t))), IsDBNull(Scalar(conset.TRANDB, "select IDate from Taged where TagId=@t", P("@t", t)))})
            Next
            Assert.Equal(Payments, Scalar(conset.TRANDB, "select count(*) from Collection"))
            Dim Out As Dictionary(Of String, Double()) = OutOnApproval(f, n, day)
            ' Both tags are checked against the first row's RecIssNo, so both must be under one
            ' issue number.
            Assert.Equal({1.0, 3.64, CDbl(Issue.Rows(0)("RecIssNo"))}, Out(a))
            Assert.Equal({1.0, 8.1, CDbl(Issue.Rows(0)("RecIssNo"))}, Out(b))
            ' The sales report of the day and branch has no sale of the item.
            f.Picture1.Visible = False : f.VISIBLES()
            Dim sr As FrmSalesReport = Global.OBVITO.My.MyProject.Forms.FrmSalesReport
            sr.Show()
            sr.DtpFrDate.Value = day : sr.DtpToDate.Value = day
            ' Every listed branch is unchecked, then only the issue's branch is added and checked
            ' in the "BR`code" form.
            For Each it As ListViewItem In sr.CboBranch.Items
                it.Checked = False
            Next
            sr.CboBranch.Items.Add("BR`" & CInt(Issue.Rows(0)("Branch"))).Checked = True
            sr.ChkStock.Checked = False
            sr.CmdView.PerformClick()
            ' Column 4 holds the tag. No row may carry "T n", because an approval issue is not a
            ' sale.
            Assert.Empty(SalesReportTests.RowsWith(sr.Msf, 4, "T" & n))
            sr.Close()

            Using New Answers("OK")
                ' The same FrmSales instance s is switched into approval receipt mode and takes
                ' back tag a only.
                f.MnuApprovalReceipt_Click(f.MnuApprovalReceipt, EventArgs.Empty)
            End Using
            Shown = BillTags(s, "S" & n, a)
            Dim Back As DataTable = Rows(conset.TRANDB, "select BillNo,Weight from InspTrans where TagId=@t and RecIss='R'", P("@t", a))
            Assert.True(Back.Rows.Count = 1, String.Join(" | ", Shown))
            ' The return row carries the issue's bill number.
            Assert.Equal(Issue.Rows(0)("BillNo"), Back.Rows(0)("BillNo"))
            Assert.True(IsDBNull(Scalar(conset.TRANDB, "select OIDate from Taged where TagId=@t", P("@t", a))))
            ' Tag b was not received, so it keeps its OIDate and is still out.
            Assert.False(IsDBNull(Scalar(conset.TRANDB, "select OIDate from Taged where TagId=@t", P("@t", b))))
            Assert.Equal(Payments, Scalar(conset.TRANDB, "select count(*) from Collection"))
            Out = OutOnApproval(f, n, day)
            Assert.False(Out.ContainsKey(a))
            ' Index 1 of each entry is the weight, and tag b still shows 8.1 g out.
            Assert.Equal(8.1, Out(b)(1))
            ' The tag received is in stock: the receipt does not take it again.
            Using m As New Answers("OK")
                Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, New KeyEventArgs(Keys.F6))
                s.MsfSA(s.MsfSA.Row, 78) = a
                ' Tag a is back in stock and no longer out, so the receipt refuses it.
                Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, Enter())
                Assert.Contains("TagNo is Not Valid One", m.Shown)
            End Using
            ' The refusal leaves no line on the bill.
            Assert.Equal(0, s.LstSales.Items.Count)
        Finally
            ' The sales mode is reset before the close, whether the assertions passed or not.
            conset.SKSalesMode(s, "SALES")
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub
End Class
