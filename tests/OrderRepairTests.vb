' Drives the order and repair screens end to end. Each test seeds rows with SQL through Scalar,
' opens a screen through Open or OpenAsMenu, and plays the operator's entries by setting controls
' and running handlers by name through Run. It then checks the rows the screen wrote, or the
' messages it showed. Shared seeding sits in private helpers: BookRepair writes a product, an item
' and a JewelOrder row, and ReadyRepair builds on it for a repair already back from the smith.
' PickRepairsForSmith and PickRepairAndCharge repeat the pick-by-number steps that several tests
' share. Message boxes the screens raise are answered inside Answers scopes, and the assertions
' read their Shown list.
Imports System.Data.SqlClient
Imports OBVITO

' Orders & repairs: each screen opened as its menu handler opens it, behind the licence
' check (StartTests.MainWindow), against the shared databases. Each test writes rows with its own
' numbers and reads back only those.
Public Class OrderRepairTests

    ''' <summary>The rows of a grid bound by a report (after its header row) with a cell equal to text.</summary>
    Private Shared Function GridRowsWith(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As String, ByVal text As String) As Integer
        ' Counts matches rather than returning a row, so a caller can assert that a row appears
        ' exactly once and also that another label, such as TOTAL, appears zero times. The loop
        ' starts at Rows.Fixed, so it skips however many header rows the grid has.
        Dim n As Integer = 0
        For i As Integer = g.Rows.Fixed To g.Rows.Count - 1
            ' Concatenating "" before CStr makes an empty cell compare as an empty string instead
            ' of failing the conversion. Trim lets a padded value such as " 123 " match the text
            ' "123".
            If Trim(CStr(g(i, col) & "")) = text Then n += 1
        Next
        Return n
    End Function

    ''' <summary>A repair (order number JR...) or an order (JO...) booked and not yet with a smith.</summary>
    Private Shared Sub BookRepair(ByVal no As Integer, ByVal day As Date, Optional ByVal weight As Double = 3.2, Optional ByVal prefix As String = "JR")
        ' Its own product and item, named after the number.
        Scalar("DDDDDMAIN", "insert into Product (ProCode,ProName) values (@n,@p)", P("@n", no), P("@p", "RP" & no))
        ' ProCode and SubCode both equal the test number, and the short and long item names carry
        ' it too. A screen that lists items by name therefore shows this test's own item.
        ' OrderLookupsShowTheCategoryOfTheItemsProduct later repoints ProCode to a second product.
        Scalar("DDDDDMAIN", "insert into SubProduct (SubCode,ProCode,SubShName,SubProName) values (@n,@n,@s,@p)", P("@n", no), P("@s", "RS" & no), P("@p", "RING " & no))
        ' OrderNo and BillNo are the prefix plus the number, for example JR1234567, while RecIssNo
        ' is the bare number that the screens take in TxtRepairNo or TxtOrderNo. Weight and
        ' NetWeight are both the given weight, with no less weight, an amount of 700 and RecIss
        ' 'R'. SIDate and SmithCode stay unset, and the tests below set those columns to move the
        ' row on to later stages.
        Scalar("DDDDD2627", "insert into JewelOrder (OrderNo,RecIssNo,BillNo,RDate,DueDate,Metal,Weight,NetWeight,LessWeight,Pieces,Amount,Total,RecIss,StoneLine,TCusCode,Branch,SubCode,ProCode,Remarks,YearControl,RefNo) values (@o,@n,@o,@d,@d,'GOLD',@w,@w,0,1,700,700,'R',1,0,1,@n,@n,'POLISH','2627',1)",
             P("@o", prefix & no), P("@n", no), P("@d", day), P("@w", weight))
    End Sub

    ''' <summary>Opens a screen as its menu handler does (OpenAsMenu) and hands it back.</summary>
    Private Shared Function Open(Of T As Form)(ByVal f As MainForm, ByVal screen As T) As T
        ' The same instance is returned, so a caller can open a My.Forms default instance and keep
        ' a typed reference to it in one statement; the T As Form constraint keeps the screen's
        ' own type.
        OpenAsMenu(f, screen)
        Return screen
    End Function

    ''' <summary>The status and advance the order report (FrmOrderReport, all orders) shows for an order booked on day.</summary>
    Private Shared Function OrderReportRow(ByVal f As MainForm, ByVal orderNo As Integer, ByVal day As Date) As String
        ' Uses the default form instance, the one the menu opens. The Close at the end means the
        ' next call gets a newly created instance rather than one still holding this call's
        ' settings.
        Dim all As FrmOrderReport = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderReport)
        ' A one-day period on the booking day, with RadioAll, keeps orders of every status in the
        ' list, so the status column itself is what the caller checks.
        all.DtpFrDate.Value = day : all.DtpToDate.Value = day : all.RadioAll.Checked = True
        Using a As New Answers("OK")
            all.CmdOK.PerformClick()
        End Using
        Dim found As String = ""
        ' Starts at row 1, taking row 0 as the only header row. The last matching row wins, and
        ' found stays "" when the order is not listed, so the caller's Assert.Equal then reports
        ' an empty actual value.
        For i As Integer = 1 To all.Msf.Rows.Count - 1
            ' Val turns the advance cell into a number, so formatting drops away: "1500.00" comes
            ' back as 1500 and an empty cell as 0. The results read like "BOOKING 1500" or "SMITH
            ' 0".
            If Trim(CStr(all.Msf.Item(i, "OrderNo") & "")) = CStr(orderNo) Then found = Trim(CStr(all.Msf.Item(i, "Status") & "")) & " " & Val(all.Msf.Item(i, "Adv_Amt") & "")
        Next
        all.Close()
        Return found
    End Function

    ' ---- FrmRepairReport -------------------------------------------------------------------

    <Fact>
    Public Sub RepairReportListsAnUndeliveredRepairBookedInThePeriod()
        Dim f As MainForm = StartTests.MainWindow()
        ' The unique number becomes both the bare RecIssNo and the JR suffix, so the grid lookups
        ' below match this row alone.
        Dim no As Integer = Unique()
        Dim day As New Date(2026, 6, 3)
        ' Inserted by hand rather than through BookRepair. There is no product, item, DueDate or
        ' Remarks, only the columns the report reads, with a weight of 4.5 and no Delivered flag.
        Scalar("DDDDD2627", "insert into JewelOrder (OrderNo,RecIssNo,BillNo,RDate,Metal,Weight,Pieces,Amount,Total,RecIss,StoneLine,TCusCode,Branch) values (@o,@n,@o,@d,'GOLD',4.5,1,700,700,'R',1,0,1)",
             P("@o", "JR" & no), P("@n", no), P("@d", day))
        ' As MnuRepairReportAll_Click opens it.
        Dim screen As FrmRepairReport = Global.OBVITO.My.MyProject.Forms.FrmRepairReport
        OpenAsMenu(f, screen)
        ' Both ends of the period are the booking day, so the report's date filter has to include
        ' the row for the counts below to be one.
        screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
        ' RadioWODelivered selects repairs without delivery; the seeded row has no Delivered
        ' value, so it falls inside that choice.
        screen.RadioWODelivered.Checked = True
        Using boxes As New Answers("OK")
            screen.CmdOK.PerformClick()
            ' Assert.Single checks that exactly one message box came up while the report was
            ' built.
            Assert.Single(boxes.Shown)
        End Using
        ' One row carries the order number and one BOOKING label row heads it, so the repair
        ' appears once, under its booking section.
        Assert.Equal(1, GridRowsWith(screen.Msf, "OrderNo", CStr(no)))
        Assert.Equal(1, GridRowsWith(screen.Msf, "CusName", "BOOKING"))
        ' Without the opening no receipt or payment section fills, so no TOTAL row stands empty.
        Assert.Equal(0, GridRowsWith(screen.Msf, "CusName", "TOTAL"))
        ' Closing the default instance leaves the next open of this report to start fresh.
        screen.Close()
    End Sub

    ' ---- FrmRepairSmithIssue (MnuRepairIssue) ------------------------------------------------

    Private Shared Function PickRepairsForSmith(ByVal f As MainForm, ByVal no As Integer, ByVal smith As Integer) As FrmRepairSmithIssue
        Dim screen As FrmRepairSmithIssue = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairSmithIssue)
        ' Checked is set and then the button is clicked, putting the screen in its New mode the
        ' way an operator's click would before any number is typed.
        screen.RadioNew.Checked = True
        screen.RadioNew.PerformClick()
        screen.TxtRepairNo.Text = CStr(no)
        ' Enter in the repair number box is what fills MsfSaProduct with the repairs matching the
        ' number; the handler is run directly with the key arguments from Enter().
        Run(screen, "TxtRepairNo_KeyDown", screen.TxtRepairNo, Enter())
        ' Two rows means the header plus exactly this one repair; a second match would fail here
        ' rather than later at the save.
        Assert.Equal(2, screen.MsfSaProduct.Rows.Count)
        ' Column 1 is the pick mark. "Y" selects the row, and Enter on the list then carries the
        ' picked repairs into MsfSA.
        screen.MsfSaProduct.Item(1, 1) = "Y"
        Run(screen, "MsfSaProduct_KeyDown", screen.MsfSaProduct, Enter())
        ' The operator picks this workstation's branch, the smith and the staff.
        Assert.Equal(1, screen.CboBranch.Items.Count)
        screen.CboBranch.Text = screen.CboBranch.Items(0)
        ' The smith goes in as name, backtick, code, the same name`code form the grid cells use
        ' elsewhere in this file.
        screen.CmbParty.Text = "SMITH `" & smith
        ' ADMIN has to be a known staff name; DeliverySmithAndReportScreensRefuse... shows an
        ' unknown name stopping the repair receipt's save.
        screen.TxtStaffName.Text = "ADMIN"
        Return screen
    End Function

    <Fact>
    Public Sub RepairIssueToSmithMarksTheRepairIssuedAndShowsTheIssue()
        Dim f As MainForm = StartTests.MainWindow()
        ' The smith code is 800000 plus the last five digits of the number, for example 834567 for
        ' 1234567. It always falls within 800000–899999.
        Dim no As Integer = Unique(), smith As Integer = 800000 + no Mod 100000
        ' Booked with the defaults: 3.2 g and the JR prefix.
        BookRepair(no, New Date(2026, 6, 4))
        Dim screen As FrmRepairSmithIssue = PickRepairsForSmith(f, no, smith)
        ' Column 14 of MsfSA holds the order number with its prefix.
        Assert.Equal("JR" & no, screen.MsfSA.Item(1, 14))
        ' BookRepair's default weight of 3.2 is shown to three decimals.
        Assert.Equal("3.200", screen.TxtWeight.Text)
        ' Two replies, one for each box the save raises.
        Using a As New Answers("Yes", "OK")
            screen.cmdSave.PerformClick()
        End Using
        ' Finds the issue line by order, entry point, issue flag, smith and the 3.2 weight, so a
        ' line saved with the wrong smith or weight is not found.
        Dim issueNo As Integer = CInt(Scalar("DDDDD2627", "select RecIssNo from JewelRepairSmith where OrderNo=@o and EntryPoint='REPAIR SMITH ISSUE' and RecIss='I' and CusCode=@s and Weight=3.2", P("@o", "JR" & no), P("@s", smith)))
        ' The order row links back to the issue: SmithCode is the smith typed, SIRecIssNo is the
        ' issue number just read, and SIDate is set.
        Assert.Equal(smith, CInt(Scalar("DDDDD2627", "select SmithCode from JewelOrder where OrderNo=@o and SIRecIssNo=@i and SIDate is not null", P("@o", "JR" & no), P("@i", issueNo))))
        ' The next number is proposed for the next issue.
        Assert.Equal(CStr(issueNo + 1), screen.TxtRecIssNo.Text)
        ' Show lists the issue; choosing it loads its items back.
        screen.RadioShow.Checked = True
        ' Clicking Show fills MsfView with saved issues, and their BillNo column carries the issue
        ' number.
        screen.RadioShow.PerformClick()
        Dim row As Integer = -1
        For i As Integer = 1 To screen.MsfView.Rows.Count - 1
            ' row starts at -1, so the Assert.True below fails when the issue is not listed.
            If CInt(screen.MsfView.Item(i, "BillNo")) = issueNo Then row = i
        Next
        Assert.True(row > 0)
        ' Setting Row on the view is what loads the chosen issue's lines back into MsfSA.
        screen.MsfView.Row = row
        Assert.Equal("JR" & no, screen.MsfSA.Item(1, 14))
        ' Column 2 holds the item's long name, which BookRepair set to RING plus the number.
        Assert.Equal("RING " & no, screen.MsfSA.Item(1, 2))
        screen.Close()
    End Sub

    <Fact>
    Public Sub RepairIssueRefusesARepairAlreadyWithASmith()
        Dim f As MainForm = StartTests.MainWindow()
        ' The same smith formula as the issue test, so each run uses its own smith code.
        Dim no As Integer = Unique(), smith As Integer = 800000 + no Mod 100000
        BookRepair(no, New Date(2026, 6, 5))
        ' The repair is picked while still free, so the check that refuses it has to run at save
        ' time, not at pick time.
        Dim screen As FrmRepairSmithIssue = PickRepairsForSmith(f, no, smith)
        ' Meanwhile another workstation issues it.
        Scalar("DDDDD2627", "update JewelOrder set SIDate='2026-06-05',SmithCode=1 where OrderNo=@o", P("@o", "JR" & no))
        Using a As New Answers("OK")
            screen.cmdSave.PerformClick()
            ' Exactly one box: the refusal, with no confirmation before it.
            Assert.Equal(1, a.Shown.Count)
        End Using
        ' No JewelRepairSmith line exists for the order at all, so the refusal comes before any
        ' line is written.
        Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from JewelRepairSmith where OrderNo=@o", P("@o", "JR" & no))))
        screen.Close()
    End Sub

    ' ---- FrmOrderIssue (MnuOrderIssue) ---------------------------------------------------------

    <Fact>
    Public Sub OrderIssueToSmithMarksTheOrderIssued()
        Dim f As MainForm = StartTests.MainWindow()
        Dim no As Integer = Unique(), smith As Integer = 800000 + no Mod 100000
        ' Weight 5.5 and the JO prefix make this an order, and the weight lets the query below
        ' pick its issue line out.
        BookRepair(no, New Date(2026, 6, 6), 5.5, "JO")
        ' The order issue saves only once the cash account (CASHCODE) is set.
        Scalar("DDDDDMAIN", "if not exists (select * from PARAMCONTROL where ParamCode='CASHCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('CASHCODE',1)")
        Dim screen As FrmOrderIssue
        ' The screen tells the session date as it opens.
        Using a As New Answers("OK")
            ' Opened inside the Answers scope because the box comes up while the screen opens.
            screen = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderIssue)
        End Using
        ' The operator opens the list of orders not yet with a smith and picks this one.
        screen.MsfSA.Rows.Count = 2 : screen.MsfSA.Row = 1 : screen.MsfSA.Col = 1
        ' Running the click handler opens the list of orders not yet with a smith in MsfSaProduct.
        Run(screen, "CboSASubName_Click", screen.CboSASubName, EventArgs.Empty)
        Dim pick As Integer = -1
        For i As Integer = 1 To screen.MsfSaProduct.Rows.Count - 1
            ' Matched by OrderNo, because the list can hold other orders as well as this one.
            If CStr(screen.MsfSaProduct.Item(i, "OrderNo")) = "JO" & no Then pick = i
        Next
        Assert.True(pick > 0)
        screen.MsfSaProduct.Item(pick, 1) = "Y"
        Run(screen, "MsfSaProduct_KeyDown", screen.MsfSaProduct, Enter())
        screen.CboBranch.Text = screen.CboBranch.Items(0)
        screen.CmbParty.Text = "SMITH `" & smith
        screen.TxtStaffName.Text = "ADMIN"
        ' Yes confirms the save and No answers the second box.
        Using a As New Answers("Yes", "No")
            screen.cmdSave.PerformClick()
        End Using
        ' Besides the checks the repair issue makes, the bill number must start with SI.
        Dim issueNo As Integer = CInt(Scalar("DDDDD2627", "select RecIssNo from JewelRepairSmith where OrderNo=@o and EntryPoint='ORDER SMITH ISSUE' and RecIss='I' and CusCode=@s and Weight=5.5 and BillNo like 'SI%'", P("@o", "JO" & no), P("@s", smith)))
        Assert.Equal(smith, CInt(Scalar("DDDDD2627", "select SmithCode from JewelOrder where OrderNo=@o and SIRecIssNo=@i and SIDate is not null", P("@o", "JO" & no), P("@i", issueNo))))
        screen.Close()
        ' After the issue the order report gives status SMITH and advance 0, since no OutStanding
        ' row was written for this order.
        Assert.Equal("SMITH 0", OrderReportRow(f, no, New Date(2026, 6, 6)))
    End Sub

    <Fact>
    Public Sub OrderLookupsShowTheCategoryOfTheItemsProduct()
        Dim f As MainForm = StartTests.MainWindow()
        ' prod is a second product code, for example 2234567 for 1234567, kept apart from the
        ' product coded no that BookRepair inserted.
        Dim no As Integer = Unique(), prod As Integer = no + 1000000
        BookRepair(no, New Date(2026, 6, 6), 5.5, "JO")
        ' The item (sub product no) belongs to product prod, whose category is CAT no.
        Scalar("DDDDDMAIN", "insert into Product (ProCode,ProName,Category) values (@p,@n,@c)", P("@p", prod), P("@n", "RP" & prod), P("@c", "CAT" & no))
        ' The item and, on the next line, the order row move to prod. The only category in play is
        ' therefore the one on the product the item now points to.
        Scalar("DDDDDMAIN", "update SubProduct set ProCode=@p where SubCode=@n", P("@p", prod), P("@n", no))
        Scalar("DDDDD2627", "update JewelOrder set ProCode=@p where OrderNo=@o", P("@p", prod), P("@o", "JO" & no))
        Dim issue As FrmOrderIssue
        Using a As New Answers("OK")
            issue = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderIssue)
        End Using
        issue.MsfSA.Rows.Count = 2 : issue.MsfSA.Row = 1 : issue.MsfSA.Col = 1
        Run(issue, "CboSASubName_Click", issue.CboSASubName, EventArgs.Empty)
        Dim pick As Integer = -1
        For i As Integer = 1 To issue.MsfSaProduct.Rows.Count - 1
            If CStr(issue.MsfSaProduct.Item(i, "OrderNo")) = "JO" & no Then pick = i
        Next
        ' Read by column name from the row just picked out; the category has to be CAT plus the
        ' number.
        Assert.Equal("CAT" & no, CStr(issue.MsfSaProduct.Item(pick, "Category") & ""))
        issue.Close()
        ' Once with a smith, the receipt's list of the order shows the same category.
        Scalar("DDDDD2627", "update JewelOrder set SIDate='2026-06-07',SmithCode=1 where OrderNo=@o", P("@o", "JO" & no))
        ' The receipt lists orders already with a smith, which the update above arranged with
        ' SmithCode 1.
        Dim receipt As FrmOrderSmithReceipt = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderSmithReceipt)
        receipt.RadioNew.Checked = True
        receipt.RadioNew.PerformClick()
        receipt.TxtOrderNo.Text = CStr(no)
        ' The bare number is typed, and Enter loads the matching order into MsfSaProduct.
        Run(receipt, "TxtOrderNo_KeyDown", receipt.TxtOrderNo, Enter())
        ' Row 1 is the only data row, the one the lookup returned for this order.
        Assert.Equal("CAT" & no, CStr(receipt.MsfSaProduct.Item(1, "Category") & ""))
        receipt.Close()
    End Sub

    ' ---- FrmRepairSmithReceipt (MnuRepairReceipt) ---------------------------------------------

    <Fact>
    Public Sub RepairReceiptFromSmithMarksTheRepairReceivedAndCreditsTheSmith()
        Dim f As MainForm = StartTests.MainWindow()
        Dim no As Integer = Unique(), smith As Integer = 800000 + no Mod 100000
        BookRepair(no, New Date(2026, 6, 7))
        ' Puts the repair with this test's smith, so the receipt's party matches the issue.
        Scalar("DDDDD2627", "update JewelOrder set SIDate='2026-06-08',SmithCode=@s where OrderNo=@o", P("@s", smith), P("@o", "JR" & no))
        Dim screen As FrmRepairSmithReceipt = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairSmithReceipt)
        screen.RadioNew.Checked = True
        screen.RadioNew.PerformClick()
        screen.TxtRepairNo.Text = CStr(no)
        Run(screen, "TxtRepairNo_KeyDown", screen.TxtRepairNo, Enter())
        ' Header plus this one repair.
        Assert.Equal(2, screen.MsfSaProduct.Rows.Count)
        screen.MsfSaProduct.Item(1, 1) = "Y"
        Run(screen, "MsfSaProduct_KeyDown", screen.MsfSaProduct, Enter())
        ' The item comes back 3.250 g: 0.050 g added; the smith charges 150 making, the customer 400.
        Dim r As Integer = screen.MsfSA.Rows.Count - 1
        Assert.Equal("JR" & no, screen.MsfSA.Item(r, 14))
        ' The returned weight 3.250 goes in column 6, and the 0.050 added (3.250 − 3.200) goes in
        ' columns 22 and 23.
        screen.MsfSA.Item(r, 6) = "3.250" : screen.MsfSA.Item(r, 22) = "0.050" : screen.MsfSA.Item(r, 23) = "0.050"
        ' Column 24 takes the smith's making of 150 and column 25 the customer's 400.
        screen.MsfSA.Item(r, 24) = "150" : screen.MsfSA.Item(r, 25) = "400" : screen.MsfSA.Item(r, 26) = "0"
        ' Column 27 repeats the 150 and column 31 the 0.050; these feed the smith's credit checked
        ' below.
        screen.MsfSA.Item(r, 27) = "150" : screen.MsfSA.Item(r, 30) = "100" : screen.MsfSA.Item(r, 31) = "0.050"
        screen.CboBranch.Text = screen.CboBranch.Items(0)
        screen.CmbParty.Text = "SMITH `" & smith
        screen.TxtStaffName.Text = "ADMIN"
        ' Yes confirms the save and OK acknowledges what follows.
        Using a As New Answers("Yes", "OK")
            screen.cmdSave.PerformClick()
        End Using
        ' The receipt line keeps NetWeight 3.25, the 0.05 added as TagGrsWeight, and 150 as both
        ' making and amount. On the order row, checked next, 3.25 lands in TagGrsWeight, 0.05 in
        ' TagNetWeight, 150 in PC and the customer's 400 in Amount. DPurchase then credits the
        ' smith 150 and 0.05 pure.
        Dim recNo As Integer = CInt(Scalar("DDDDD2627", "select RecIssNo from JewelRepairSmith where OrderNo=@o and EntryPoint='REPAIR SMITH RECEIPT' and RecIss='R' and CusCode=@s and NetWeight=3.25 and TagGrsWeight=0.05 and MakCharge=150 and Amount=150", P("@o", "JR" & no), P("@s", smith)))
        ' The repair is received, with what the repair estimate and delivery read back.
        Assert.Equal(1, CInt(Scalar("DDDDD2627", "select count(*) from JewelOrder where OrderNo=@o and SRRecIssNo=@i and SRDate is not null and TagGrsWeight=3.25 and TagNetWeight=0.05 and PC=150 and Amount=400", P("@o", "JR" & no), P("@i", recNo))))
        ' The smith is credited with the amount and the pure weight.
        Assert.Equal(1, CInt(Scalar("DDDDD2627", "select count(*) from DPurchase where CusCode=@s and RecIssNo=@i and RecIss='R' and Amount=150 and PureWeight=0.05 and ConvertString='WC' and EntryPoint='REPAIR SMITH RECEIPT'", P("@s", smith), P("@i", recNo))))
        ' Closing the default instance ends the test.
        screen.Close()
    End Sub

    <Fact>
    Public Sub RepairReceiptDeleteRefusesAReceiptWhoseRepairIsDelivered()
        Dim f As MainForm = StartTests.MainWindow()
        Dim no As Integer = Unique(), smith As Integer = 800000 + no Mod 100000
        ' The receipt day, one day after the booking.
        Dim day As New Date(2026, 6, 12)
        BookRepair(no, New Date(2026, 6, 11))
        ' Receipt no took the repair back from the smith (its line and the repair's receipt link),
        ' and the repair has since been delivered.
        Scalar("DDDDD2627", "insert into JewelRepairSmith (OrderNo,StoneLine,RecIssNo,RefNo,YearControl,RDate,Branch,CusCode,BillNo,Weight,NetWeight,RecIss,EntryPoint) values (@o,1,@n,@n,'2627',@d,1,@s,@b,3.2,3.2,'R','REPAIR SMITH RECEIPT')",
               P("@o", "JR" & no), P("@n", no), P("@d", day), P("@s", smith), P("@b", "RR" & no))
        ' Links the order to the receipt line seeded above: SRRecIssNo and SRRefNo are both no,
        ' and Delivered 'Y' is the state the delete must refuse.
        Scalar("DDDDD2627", "update JewelOrder set SIDate=@d,SmithCode=@s,SRDate=@d,SRRecIssNo=@n,SRRefNo=@n,SRYearControl='2627',Delivered='Y' where OrderNo=@o",
               P("@d", day), P("@s", smith), P("@n", no), P("@o", "JR" & no))
        Dim screen As FrmRepairSmithReceipt = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairSmithReceipt)
        ' The scope answers any box raised while switching to Modify and choosing the receipt.
        Using New Answers("OK")
            screen.RadioModify.Checked = True
            ' Running RadioModify_Click lists saved receipts in MsfView.
            Run(screen, "RadioModify_Click", screen.RadioModify, EventArgs.Empty)
            For r As Integer = 1 To screen.MsfView.Rows.Count - 1
                ' Picks the seeded receipt by BillNo and RefNo, both no. Setting Row loads it, and
                ' the last match wins.
                If Val(screen.MsfView.Item(r, "BillNo") & "") = no AndAlso Val(screen.MsfView.Item(r, "RefNo") & "") = no Then screen.MsfView.Row = r
            Next
        End Using
        Using a As New Answers("No")
            ' Button3 is the delete.
            Run(screen, "Button3_Click", screen.Button3, EventArgs.Empty)
            ' Shown holds only the refusal, so the "No" reply was never needed and no confirmation
            ' came before the check.
            Assert.Equal({"Not Allow Delete, Some Repair Delivered"}, a.Shown)
        End Using
        ' The order's receipt link is still no, so nothing was undone.
        Assert.Equal(no, CInt(Scalar("DDDDD2627", "select SRRecIssNo from JewelOrder where OrderNo=@o", P("@o", "JR" & no))))
        screen.Close()
    End Sub

    ' ---- FrmOrderSmithReceipt (MnuOrderReceipt) -----------------------------------------------

    <Fact>
    Public Sub OrderReceiptFromSmithMarksTheOrderReceivedAndCreditsTheSmith()
        Dim f As MainForm = StartTests.MainWindow()
        ' The smith code, as in the other smith tests.
        Dim no As Integer = Unique(), smith As Integer = 800000 + no Mod 100000
        ' An 8 g order, JO prefix.
        BookRepair(no, New Date(2026, 6, 9), 8, "JO")
        ' Marks the order issued to this smith, so the receipt can list it.
        Scalar("DDDDD2627", "update JewelOrder set SIDate='2026-06-10',SmithCode=@s where OrderNo=@o", P("@s", smith), P("@o", "JO" & no))
        Dim screen As FrmOrderSmithReceipt = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderSmithReceipt)
        screen.RadioNew.Checked = True
        screen.RadioNew.PerformClick()
        screen.TxtOrderNo.Text = CStr(no)
        Run(screen, "TxtOrderNo_KeyDown", screen.TxtOrderNo, Enter())
        ' Header plus this one order.
        Assert.Equal(2, screen.MsfSaProduct.Rows.Count)
        screen.MsfSaProduct.Item(1, 1) = "Y"
        Run(screen, "MsfSaProduct_KeyDown", screen.MsfSaProduct, Enter())
        ' The made item weighs 8.400 g: 0.400 g wastage; 900 making to the smith.
        Dim r As Integer = screen.MsfSA.Rows.Count - 1
        Assert.Equal("JO" & no, screen.MsfSA.Item(r, 14))
        ' The made item's 8.400 goes in column 6, and the wastage of 0.400 (8.400 − 8.000) in
        ' columns 21 and 23.
        screen.MsfSA.Item(r, 6) = "8.400" : screen.MsfSA.Item(r, 21) = "0.400" : screen.MsfSA.Item(r, 23) = "0.400"
        ' The smith's making of 900 goes in columns 24 and 27, with column 26 left at 0.
        screen.MsfSA.Item(r, 24) = "900" : screen.MsfSA.Item(r, 26) = "0" : screen.MsfSA.Item(r, 27) = "900"
        screen.CboBranch.Text = screen.CboBranch.Items(0)
        screen.CmbParty.Text = "SMITH `" & smith
        screen.TxtStaffName.Text = "ADMIN"
        Using a As New Answers("Yes", "OK")
            screen.cmdSave.PerformClick()
        End Using
        ' The receipt line holds NetWeight 8.4, Wastage 0.4 and amount 900. The order row takes
        ' 8.4 as TagGrsWeight, and the smith is credited 900 and 0.4 pure.
        Dim recNo As Integer = CInt(Scalar("DDDDD2627", "select RecIssNo from JewelRepairSmith where OrderNo=@o and EntryPoint='ORDER SMITH RECEIPT' and RecIss='R' and CusCode=@s and NetWeight=8.4 and Wastage=0.4 and Amount=900", P("@o", "JO" & no), P("@s", smith)))
        Assert.Equal(1, CInt(Scalar("DDDDD2627", "select count(*) from JewelOrder where OrderNo=@o and SRRecIssNo=@i and SRDate is not null and TagGrsWeight=8.4 and Wastage=0.4", P("@o", "JO" & no), P("@i", recNo))))
        Assert.Equal(1, CInt(Scalar("DDDDD2627", "select count(*) from DPurchase where CusCode=@s and RecIssNo=@i and Amount=900 and PureWeight=0.4 and EntryPoint='ORDER SMITH RECEIPT'", P("@s", smith), P("@i", recNo))))
        screen.Close()
        ' After the receipt the report shows READY with advance 0, since no advance was taken.
        Assert.Equal("READY 0", OrderReportRow(f, no, New Date(2026, 6, 9)))
    End Sub

    <Fact>
    Public Sub OrderReceiptDeleteRefusesAReceiptWhoseOrderIsDelivered()
        Dim f As MainForm = StartTests.MainWindow()
        Dim no As Integer = Unique(), smith As Integer = 800000 + no Mod 100000
        ' The receipt day for the seeded receipt below.
        Dim day As New Date(2026, 6, 12)
        ' Booked a day earlier as an 8 g order.
        BookRepair(no, New Date(2026, 6, 11), 8, "JO")
        ' Receipt no took the order back from the smith (its line and the order's receipt link),
        ' and the order has since been delivered.
        Scalar("DDDDD2627", "insert into JewelRepairSmith (OrderNo,StoneLine,RecIssNo,RefNo,YearControl,RDate,Branch,CusCode,BillNo,Weight,NetWeight,RecIss,EntryPoint) values (@o,1,@n,@n,'2627',@d,1,@s,@b,8,8,'R','ORDER SMITH RECEIPT')",
               P("@o", "JO" & no), P("@n", no), P("@d", day), P("@s", smith), P("@b", "OR" & no))
        ' As in the repair case, the order points at receipt no and is marked delivered.
        Scalar("DDDDD2627", "update JewelOrder set SIDate=@d,SmithCode=@s,SRDate=@d,SRRecIssNo=@n,SRRefNo=@n,SRYearControl='2627',Delivered='Y' where OrderNo=@o",
               P("@d", day), P("@s", smith), P("@n", no), P("@o", "JO" & no))
        Dim screen As FrmOrderSmithReceipt = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderSmithReceipt)
        ' Answers any box raised while switching to Modify.
        Using New Answers("OK")
            screen.RadioModify.Checked = True
            Run(screen, "RadioModify_Click", screen.RadioModify, EventArgs.Empty)
            For r As Integer = 1 To screen.MsfView.Rows.Count - 1
                ' Selects the seeded receipt by BillNo and RefNo.
                If Val(screen.MsfView.Item(r, "BillNo") & "") = no AndAlso Val(screen.MsfView.Item(r, "RefNo") & "") = no Then screen.MsfView.Row = r
            Next
        End Using
        Using a As New Answers("No")
            ' Button3 runs the delete, which must stop at the delivered order.
            Run(screen, "Button3_Click", screen.Button3, EventArgs.Empty)
            ' The only box is the refusal, worded for orders.
            Assert.Equal({"Not Allow Delete, Some Order Delivered"}, a.Shown)
        End Using
        ' SRRecIssNo still points at the receipt.
        Assert.Equal(no, CInt(Scalar("DDDDD2627", "select SRRecIssNo from JewelOrder where OrderNo=@o", P("@o", "JO" & no))))
        screen.Close()
    End Sub

    ' ---- FrmRepairSmithIssueMulty (MnuRepairReIssue) -----------------------------------------

    <Fact>
    Public Sub RepairReIssueSendsAReceivedRepairBackToASmith()
        Dim f As MainForm = StartTests.MainWindow()
        Dim no As Integer = Unique(), smith As Integer = 800000 + no Mod 100000
        BookRepair(no, New Date(2026, 6, 11))
        ' Seeds a repair already back: SIDate and SRDate are both set, and the received weight
        ' TagGrsWeight 3.3 differs from the booked 3.2. The issue's Weight=3.3 below therefore
        ' shows that the received weight goes out.
        Scalar("DDDDD2627", "update JewelOrder set SIDate='2026-06-12',SRDate='2026-06-13',SmithCode=1,TagGrsWeight=3.3 where OrderNo=@o", P("@o", "JR" & no))
        Dim screen As FrmRepairSmithIssueMulty = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairSmithIssueMulty)
        screen.RadioNew.Checked = True
        screen.RadioNew.PerformClick()
        screen.TxtRepairNo.Text = CStr(no)
        Run(screen, "TxtRepairNo_KeyDown", screen.TxtRepairNo, Enter())
        ' Header plus the one received repair.
        Assert.Equal(2, screen.MsfSaProduct.Rows.Count)
        screen.MsfSaProduct.Item(1, 1) = "Y"
        Run(screen, "MsfSaProduct_KeyDown", screen.MsfSaProduct, Enter())
        screen.CboBranch.Text = screen.CboBranch.Items(0)
        screen.CmbParty.Text = "SMITH `" & smith
        screen.TxtStaffName.Text = "ADMIN"
        Using a As New Answers("Yes", "OK")
            screen.cmdSave.PerformClick()
        End Using
        ' The re-issue line carries its own entry point and the 3.3 g.
        Dim issueNo As Integer = CInt(Scalar("DDDDD2627", "select RecIssNo from JewelRepairSmith where OrderNo=@o and EntryPoint='REPAIR SMITH ISSUE MULTY' and RecIss='I' and CusCode=@s and Weight=3.3", P("@o", "JR" & no), P("@s", smith)))
        ' The weight received back goes out; the repair is with the new smith, no longer received.
        Assert.Equal(1, CInt(Scalar("DDDDD2627", "select count(*) from JewelOrder where OrderNo=@o and SmithCode=@s and SIRecIssNo=@i and SRDate is null", P("@o", "JR" & no), P("@s", smith), P("@i", issueNo))))
        ' The reissue slip (RecPrint, the text slip): the TOTAL line shows the weight sent out, and
        ' the net and balance figures are money, of which a reissue carries none.
        Dim saved As DataTable = Rows("DDDDD2627", "select RefNo,RecIssNo,YearControl,RDate from JewelRepairSmith where OrderNo=@o and RecIssNo=@i and RecIss='I'", P("@o", "JR" & no), P("@i", issueNo))
        ' Writes SupSalPrint.txt in the working folder as key : value lines naming the saved
        ' issue: its RefNo, number, bill type I, year and date in dd/MMM/yyyy form, read from the
        ' row just saved. RecPrint is then run against it.
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output)
        PrintLine(1, "RefNo       :" & saved.Rows(0)("RefNo"))
        PrintLine(1, "RecIssNo    :" & issueNo)
        PrintLine(1, "BillType    :I")
        PrintLine(1, "YearControl :" & Trim(saved.Rows(0)("YearControl") & ""))
        PrintLine(1, "BillDate    :" & Format(CDate(saved.Rows(0)("RDate")), "dd/MMM/yyyy"))
        FileClose(1)
        ' Deleting SKBill.txt first means the lines read afterwards come from this RecPrint run
        ' and not from an earlier one; File.Delete does not fail when the file is absent.
        IO.File.Delete(conset.SKCurDir & "/SKBill.txt")
        Using a As New Answers("No")
            ' RecPrint is run with no arguments; the "No" answers the box it raises.
            Run(screen, "RecPrint")
        End Using
        Dim text As String() = IO.File.ReadAllLines(conset.SKCurDir & "/SKBill.txt")
        ' The TOTAL line is three spaces, then TOTAL padded to 21 columns, and it ends with 3.300
        ' right-aligned in 9 columns, that is "    3.300".
        Assert.Contains(text, Function(l) l.StartsWith(Space(3) & LSet("TOTAL", 21)) And l.EndsWith(RSet("3.300", 9)))
        ' No line ends in 3.30, the two-decimal money form of the same weight.
        Assert.DoesNotContain(text, Function(l) l.EndsWith("3.30"))
        Assert.DoesNotContain(text, Function(l) l.Contains("Balance"))
        screen.Close()
    End Sub

    ' ---- FrmRepairEstimate (MnuRepairEstimate) and FrmRepairDelivery (MnuRepairDelivery) ------

    ''' <summary>A repair booked for its own customer, received back from the smith (3.300 g).</summary>
    Private Shared Function ReadyRepair(ByVal no As Integer, ByVal day As Date) As Integer
        ' The customer code is 700000 plus the number modulo 290000, so it falls within
        ' 700000–989999; for example 1234567 gives 774567.
        Dim cus As Integer = 700000 + no Mod 290000
        ' Flagged de 'N'; the name carries the number so each test has its own customer.
        Scalar("DDDDDMAIN", "insert into Customer (cuscode,CusName,de) values (@c,@n,'N')", P("@c", cus), P("@n", "REPAIR CUSTOMER " & no))
        BookRepair(no, day)
        ' Moves the order to the customer and marks it issued and received on the same day with
        ' SmithCode 1. TagGrsWeight 3.3 is the weight PickRepairAndCharge asserts, and
        ' TagNetWeight is 0.1.
        Scalar("DDDDD2627", "update JewelOrder set TCusCode=@c,SIDate=@d,SRDate=@d,SmithCode=1,TagGrsWeight=3.3,TagNetWeight=0.1 where OrderNo=@o", P("@c", cus), P("@d", day), P("@o", "JR" & no))
        ' Both parameters are added only when absent, the same guard used elsewhere in this file.
        Scalar("DDDDDMAIN", "if not exists (select * from PARAMCONTROL where ParamCode='CASHCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('CASHCODE',1)")
        Scalar("DDDDDMAIN", "if not exists (select * from PARAMCONTROL where ParamCode='REPAIRCHARGESCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('REPAIRCHARGESCODE',1)")
        ' Returns the customer code, so callers can check TxtCusCode and the Collection rows.
        Return cus
    End Function

    ''' <summary>Picks the repair by its number into the screen's grid and charges 400 less 50 discount.</summary>
    Private Shared Sub PickRepairAndCharge(ByVal screen As Form, ByVal no As Integer)
        ' Controls.Find with True searches nested containers too, so one helper serves
        ' FrmRepairEstimate and FrmRepairDelivery by control name alone. The (0) index throws when
        ' a screen has no such control.
        Dim sa As C1.Win.C1FlexGrid.C1FlexGrid = CType(screen.Controls.Find("MsfSA", True)(0), C1.Win.C1FlexGrid.C1FlexGrid)
        Dim pick As C1.Win.C1FlexGrid.C1FlexGrid = CType(screen.Controls.Find("MsfSaProduct", True)(0), C1.Win.C1FlexGrid.C1FlexGrid)
        screen.Controls.Find("TxtRepairNo", True)(0).Text = CStr(no)
        ' The key handler is run with a Nothing sender; only the key arguments are passed.
        Run(screen, "TxtRepairNo_KeyDown", Nothing, Enter())
        ' Header plus the one ready repair.
        Assert.Equal(2, pick.Rows.Count)
        pick.Item(1, 1) = "Y"
        Run(screen, "MsfSaProduct_KeyDown", pick, Enter())
        Dim r As Integer = sa.Rows.Count - 1
        Assert.Equal("JR" & no, sa.Item(r, 14))
        ' 3.300 is the TagGrsWeight ReadyRepair set, not the booked 3.2, so the screens take the
        ' received weight.
        Assert.Equal("3.300", sa.Item(r, 6))
        ' Columns 25 and 27 take a charge of 400 and column 28 a discount of 50. The saved totals
        ' are 400 − 50 = 350, the figure the tests query for.
        sa.Item(r, 25) = "400" : sa.Item(r, 27) = "400" : sa.Item(r, 28) = "50"
    End Sub

    <Fact>
    Public Sub RepairEstimateCopiesTheRepairAndRecordsItsCharges()
        Dim f As MainForm = StartTests.MainWindow()
        Dim no As Integer = Unique()
        ' A ready repair for its own customer, with both parameters the saves need.
        Dim cus As Integer = ReadyRepair(no, New Date(2026, 6, 14))
        Dim screen As FrmRepairEstimate = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairEstimate)
        PickRepairAndCharge(screen, no)
        ' Picking the repair fills the customer code from the order row.
        Assert.Equal(CStr(cus), screen.TxtCusCode.Text)
        Using a As New Answers("Yes", "No")
            screen.cmdSave.PerformClick()
        End Using
        ' The estimate line: 350 after the 50 discount, with a bill number starting RD.
        Dim estNo As Integer = CInt(Scalar("DDDDD2627", "select RecIssNo from JewelRepairSmithEst where OrderNo=@o and EntryPoint='REPAIR DELIVERY ESTIMATE' and CusCode=@c and Amount=350 and Discount=50 and BillNo like 'RD%'", P("@o", "JR" & no), P("@c", cus)))
        ' The copy in JewelOrderEst is marked delivered with the estimate's number, the 350 total
        ' and the 3.3 weight.
        Assert.Equal(1, CInt(Scalar("DDDDD2627", "select count(*) from JewelOrderEst where OrderNo=@o and Delivered='Y' and DeliveryNo=@e and Total=350 and DeliveryWeight=3.3", P("@o", "JR" & no), P("@e", estNo))))
        ' The repair itself is still to deliver.
        Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from JewelOrder where OrderNo=@o and DeliveryDate is not null", P("@o", "JR" & no))))
        ' Show lists the estimate.
        screen.RadioShow.Checked = True
        ' Clicking Show fills MsfView with estimates by BillNo.
        screen.RadioShow.PerformClick()
        Dim listed As Boolean = False
        For i As Integer = 1 To screen.MsfView.Rows.Count - 1
            If CInt(screen.MsfView.Item(i, "BillNo")) = estNo Then listed = True
        Next
        Assert.True(listed)
        ' Editing it writes its lines once more in place of the old ones, not beside them.
        screen.RadioModify.Checked = True
        ' Runs the Modify handler, then selects the estimate, which loads it for editing.
        Run(screen, "RadioModify_Click", screen.RadioModify, EventArgs.Empty)
        For i As Integer = 1 To screen.MsfView.Rows.Count - 1
            If CInt(screen.MsfView.Item(i, "BillNo")) = estNo Then screen.MsfView.Row = i
        Next
        ' Re-picks the same repair and charges, so a second save writes the same line again.
        PickRepairAndCharge(screen, no)
        Using a As New Answers("Yes", "No")
            screen.cmdSave.PerformClick()
        End Using
        ' Only one line not marked de 'Y' remains for the order after the second save.
        Assert.Equal(1, CInt(Scalar("DDDDD2627", "select count(*) from JewelRepairSmithEst where OrderNo=@o and isnull(de,'')<>'Y'", P("@o", "JR" & no))))
        screen.Close()
    End Sub

    <Fact>
    Public Sub RepairEstimateRefusesAnEmptyGrid()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmRepairEstimate = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairEstimate)
        ' A customer code is filled in, so the refusal asserted concerns the empty grid.
        screen.TxtCusCode.Text = "1"
        Using a As New Answers("OK")
            screen.cmdSave.PerformClick()
            ' Contains, not Equal, so other boxes may also come up during the save.
            Assert.Contains("Invalid Details", a.Shown)
        End Using
        screen.Close()
    End Sub

    <Fact>
    Public Sub RepairDeliveryDeliversTheRepairTakesTheAdvanceAndTheCash()
        Dim f As MainForm = StartTests.MainWindow()
        Dim no As Integer = Unique()
        ' Ready repair and customer; the next line seeds the advance.
        Dim cus As Integer = ReadyRepair(no, New Date(2026, 6, 15))
        ' 100 was paid in advance against the repair's bill.
        Scalar("DDDDD2627", "insert into OutStanding (BillNo,OrderNo,CusCode,Amount,Weight,RecIss,RDate,de) values (@o,@o,@c,100,0,'R','2026-06-15','N')", P("@o", "JR" & no), P("@c", cus))
        ' The OutStanding receipt of 100 on BillNo and OrderNo JR plus the number is what the
        ' screen reads as the advance.
        Dim screen As FrmRepairDelivery = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairDelivery)
        PickRepairAndCharge(screen, no)
        ' The advance is shown to two decimals.
        Assert.Equal("100.00", screen.TxtAdvance.Text)
        Using a As New Answers("Yes", "No")
            screen.cmdSave.PerformClick()
        End Using
        ' The order row is delivered, dated and totalled 350, with the delivery number, ref number
        ' and bill number read back for the checks below.
        Dim del As DataTable = Rows("DDDDD2627", "select DeliveryNo,DeliveryRefNo,DeliveryBillNo from JewelOrder where OrderNo=@o and Delivered='Y' and DeliveryDate is not null and Total=350", P("@o", "JR" & no))
        Assert.Equal(1, del.Rows.Count)
        Dim delNo As Integer = CInt(del.Rows(0)("DeliveryNo")), refNo As Integer = CInt(del.Rows(0)("DeliveryRefNo"))
        ' The delivery's own JewelRepairSmith line carries the same numbers and total.
        Assert.Equal(1, CInt(Scalar("DDDDD2627", "select count(*) from JewelRepairSmith where OrderNo=@o and EntryPoint='REPAIR DELIVERY' and RecIssNo=@n and RefNo=@r and Total=350 and BillNo=@b", P("@o", "JR" & no), P("@n", delNo), P("@r", refNo), P("@b", del.Rows(0)("DeliveryBillNo")))))
        ' The advance is used up; the balance of 250 is taken in cash.
        Assert.Equal(0D, CDec(Scalar("DDDDD2627", "select sum(case when RecIss='R' then Amount else -Amount end) from OutStanding where BillNo=@o and isnull(de,'')<>'Y'", P("@o", "JR" & no))))
        ' The cash taken is 350 less the 100 advance, 250, under flag C on the delivery's numbers
        ' and this customer.
        Assert.Equal(250D, CDec(Scalar("DDDDD2627", "select Amount from Collection where Flag='C' and RecIssNo=@n and RefNo=@r and TCusCode=@c", P("@n", delNo), P("@r", refNo), P("@c", cus))))
        ' Show lists the delivery, newest first.
        screen.RadioShow.Checked = True
        screen.RadioShow.PerformClick()
        ' The newest delivery is on row 1, which is this one.
        Assert.Equal(delNo, CInt(screen.MsfView.Item(1, "BillNo")))
        ' Choosing it brings its lines back.
        screen.MsfView.Row = 1
        Assert.Equal("JR" & no, screen.MsfSA.Item(1, 14))
        ' Column 27 comes back as the 400 charge, to two decimals.
        Assert.Equal("400.00", screen.MsfSA.Item(1, 27))
        Assert.Equal(CStr(cus), screen.TxtCusCode.Text)
        screen.Close()
    End Sub

    ' ---- FrmOrderDelivery (MnuOrderDelivery) --------------------------------------------------

    <Fact>
    Public Sub OrderDeliveryBillsTheOrderTakesTheAdvanceAndTheCash()
        Dim f As MainForm = StartTests.MainWindow()
        Dim no As Integer = Unique()
        ' ReadyRepair supplies a customer and a received row; the next lines turn it into an
        ' order.
        Dim cus As Integer = ReadyRepair(no, New Date(2026, 6, 16))
        ' The short name set here is what TxtCusID shows once the order is picked.
        Scalar("DDDDDMAIN", "update Customer set Oper_ShName=@s where cuscode=@c", P("@s", "OC" & no), P("@c", cus))
        ' Renames OrderNo and BillNo from JR to JO, so the order screens see an order.
        Scalar("DDDDD2627", "update JewelOrder set OrderNo=@j,BillNo=@j where OrderNo=@o", P("@j", "JO" & no), P("@o", "JR" & no))
        ' An advance of 2000 held on the order's bill.
        Scalar("DDDDD2627", "insert into OutStanding (BillNo,OrderNo,CusCode,Amount,Weight,RecIss,RDate,de) values (@o,@o,@c,2000,0,'R','2026-06-16','N')", P("@o", "JO" & no), P("@c", cus))
        Dim screen As FrmOrderDelivery
        Using a As New Answers("OK")
            ' Opened inside the scope because a box comes up on opening.
            screen = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderDelivery)
        End Using
        ' The order is called up by its number and picked.
        screen.TxtOrderNo.Text = "JO" & no
        Run(screen, "TxtOrderNo_KeyDown", screen.TxtOrderNo, Enter())
        ' Header plus the one order.
        Assert.Equal(2, screen.MsfOrder.Rows.Count)
        screen.MsfOrder.Row = 1
        ' Enter on row 1 picks the order and fills the customer.
        Run(screen, "MsfOrder_KeyDown", screen.MsfOrder, Enter())
        Assert.Equal("OC" & no, screen.TxtCusID.Text)
        ' The made item, as the tag entry fills its line: 8.400 g at 6000, 3% tax.
        With screen.MsfSA
            ' Columns 3 and 5 take 8.400 g, column 6 one piece, and columns 10 and 11 the product
            ' and item in name`code form.
            .Item(1, 3) = "8.400" : .Item(1, 5) = "8.400" : .Item(1, 6) = "1" : .Item(1, 10) = "RP" & no & "`" & no : .Item(1, 11) = "RING " & no & "`" & no
            ' Column 34 is the rate 6000, and column 36 is 8.4 × 6000 = 50400. Column 37 is the
            ' tax rate 3, column 38 is 3% of 50400 = 1512, and column 39 is 50400 + 1512 = 51912.
            .Item(1, 34) = "6000" : .Item(1, 36) = "50400" : .Item(1, 37) = "3" : .Item(1, 38) = "1512" : .Item(1, 39) = "51912" : .Item(1, 42) = "GOLD"
            .Item(1, 46) = "I" : .Item(1, 76) = "1" : .Item(1, 94) = "51912"
        End With
        ' Its stones: two, 0.100 g, 500.
        Dim stone As ListViewItem = screen.LstStone.Items.Add("1")
        ' Adds 45 empty subitems, so the indexes set next (through 18) exist.
        For k As Integer = 1 To 45 : stone.SubItems.Add("") : Next
        stone.SubItems(5).Text = "2" : stone.SubItems(6).Text = "0.100" : stone.SubItems(8).Text = "500" : stone.SubItems(13).Text = "1" : stone.SubItems(14).Text = "S" : stone.SubItems(18).Text = "500"
        ' Leaving the grid totals the bill: the advance of 2000 comes off, the rest is cash.
        Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, New KeyEventArgs(Keys.Escape))
        Assert.Equal("2000.00", screen.TxtAdvance.Text)
        ' 50412 is the 51912 line plus the 500 stone less the 2000 advance.
        Assert.Equal("50412.00", screen.TxtCash.Text)
        ' Enter on the cash box posts the cash before the save.
        Run(screen, "TxtCash_KeyDown", screen.TxtCash, Enter())
        screen.CboBranch.Text = screen.CboBranch.Items(0)
        Using a As New Answers("Yes", "No")
            screen.cmdSave.PerformClick()
        End Using
        ' The sales bill is for the line total of 51912 and a net weight of 8.4, on this customer.
        Dim bill As DataTable = Rows("DDDDD2627", "select RecIssNo,RefNo from Sales where OrderNo=@o and EntryPoint='ORDER DELIVERY' and RecIss='I' and Total=51912 and NetWeight=8.4 and TCusCode=@c", P("@o", "JO" & no), P("@c", cus))
        Assert.Equal(1, bill.Rows.Count)
        Dim billNo As Integer = CInt(bill.Rows(0)("RecIssNo")), refNo As Integer = CInt(bill.Rows(0)("RefNo"))
        ' Cash of 50412 under flag C, on the bill's numbers.
        Assert.Equal(50412D, CDec(Scalar("DDDDD2627", "select Amount from Collection where Flag='C' and RecIssNo=@n and RefNo=@r", P("@n", billNo), P("@r", refNo))))
        Assert.Equal(1, CInt(Scalar("DDDDD2627", "select count(*) from SalesStone where RecIssNo=@n and RefNo=@r and Pieces=2 and Amount=500 and RecIss='I' and EntryPoint='ORDER DELIVERY'", P("@n", billNo), P("@r", refNo))))
        ' The 2000 advance is adjusted under flag OR on the same numbers.
        Assert.Equal(2000D, CDec(Scalar("DDDDD2627", "select Amount from Collection where Flag='OR' and RecIssNo=@n and RefNo=@r", P("@n", billNo), P("@r", refNo))))
        ' Net of receipts and issues on the order's bill is 0, so the advance is used up.
        Assert.Equal(0D, CDec(Scalar("DDDDD2627", "select sum(case when RecIss='R' then Amount else -Amount end) from OutStanding where BillNo=@o and isnull(de,'')<>'Y'", P("@o", "JO" & no))))
        Assert.Equal(1, CInt(Scalar("DDDDD2627", "select count(*) from JewelOrder where OrderNo=@o and Delivered='Y' and DeliveryNo=@n and DeliveryRefNo=@r", P("@o", "JO" & no), P("@n", billNo), P("@r", refNo))))
        screen.Close()
        ' The report reads DELIVERED and advance 0, since the outstanding advance is cleared.
        Assert.Equal("DELIVERED 0", OrderReportRow(f, no, New Date(2026, 6, 16)))
    End Sub

    <Fact>
    Public Sub OrderDeliveryRefusesABillWithoutItsCustomer()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmOrderDelivery
        Using a As New Answers("OK")
            ' Opened with its opening box answered, and nothing entered before the save.
            screen = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderDelivery)
        End Using
        Using a As New Answers("OK")
            screen.cmdSave.PerformClick()
            ' With no customer the save stops at the customer check.
            Assert.Contains("Invalid Customer", a.Shown)
        End Using
        screen.Close()
    End Sub

    <Fact>
    Public Sub OrderDeliveryPostsADiscountBelowOneRupee()
        Dim f As MainForm = StartTests.MainWindow()
        Scalar("DDDDDMAIN", "if not exists (select * from PARAMCONTROL where ParamCode='CASHCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('CASHCODE',1)")
        ' Records whether DISCOUNTCODE was missing, so only a value this test inserts is removed
        ' in Finally.
        Dim added As Boolean = CInt(Scalar("DDDDDMAIN", "select count(*) from PARAMCONTROL where ParamCode='DISCOUNTCODE'")) = 0
        If added Then Scalar("DDDDDMAIN", "insert into PARAMCONTROL (ParamCode,ParamLong) values ('DISCOUNTCODE',9)")
        Try
            Dim screen As FrmOrderDelivery
            Using a As New Answers("OK")
                screen = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderDelivery)
            End Using
            ' A bill of 1000 with 0.40 off and the rest in cash: both tenders are posted.
            screen.TxtTotal.Text = "1000" : screen.TxtDiscount.Text = "0.40" : screen.TxtCash.Text = "999.60"
            Using a As New Answers("OK")
                ' Enter on cash builds the tender list in LstCollection; OK answers its box.
                Run(screen, "TxtCash_KeyDown", screen.TxtCash, Enter())
            End Using
            Dim posted As New List(Of String)
            For Each row As ListViewItem In screen.LstCollection.Items
                ' Each entry reads as the tender code from SubItems(3) and the amount from
                ' SubItems(2).
                posted.Add(row.SubItems(3).Text & " " & row.SubItems(2).Text)
            Next
            ' Both entries are posted in this order, with the amount 0.4 kept even though it is
            ' below one.
            Assert.Equal({"C 999.6", "LS 0.4"}, posted.ToArray())
            screen.Close()
        Finally
            ' Runs even when an assertion fails, restoring the parameter table.
            If added Then Scalar("DDDDDMAIN", "delete from PARAMCONTROL where ParamCode='DISCOUNTCODE'")
        End Try
    End Sub

    <Fact>
    Public Sub OrderDeliveryDiscountComesOffTheBillOnce()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmOrderDelivery
        Using a As New Answers("OK")
            screen = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderDelivery)
        End Using
        ' Two made items without tax: 10000, and 200 of which 100 is the stone of line 2.
        With screen.MsfSA
            ' The header plus two lines.
            .Rows.Count = 3
            .Item(1, 13) = "1" : .Item(1, 36) = "10000" : .Item(1, 39) = "10000" : .Item(1, 46) = "I" : .Item(1, 76) = "1" : .Item(1, 94) = "10000"
            .Item(2, 13) = "2" : .Item(2, 32) = "100" : .Item(2, 36) = "200" : .Item(2, 39) = "200" : .Item(2, 46) = "I" : .Item(2, 76) = "2" : .Item(2, 94) = "200"
        End With
        Dim stone As ListViewItem = screen.LstStone.Items.Add("1")
        For k As Integer = 1 To 45 : stone.SubItems.Add("") : Next
        stone.SubItems(5).Text = "1" : stone.SubItems(6).Text = "0.100" : stone.SubItems(8).Text = "100" : stone.SubItems(13).Text = "2" : stone.SubItems(14).Text = "S" : stone.SubItems(18).Text = "100"
        Run(screen, "MsfSalEstimate_KeyDown", screen.MsfSA, New KeyEventArgs(Keys.Escape))
        Assert.Equal("10200.00", screen.TxtTotal.Text)
        ' A discount of 3: the first line's rounded share takes all of it, the second line keeps its price.
        screen.TxtDiscount.Text = "3"
        ' Enter on the discount box spreads the 3 over the lines and totals again.
        Run(screen, "TxtDiscount_KeyDown", screen.TxtDiscount, Enter())
        ' 10200 − 3 = 10197: the 3 is taken off once.
        Assert.Equal("10197.00", screen.TxtTotal.Text)
        screen.Close()
    End Sub

    ' ---- FrmOrderBooking, FrmOrderAdvance and the order reports ---------------------------------

    <Fact>
    Public Sub OrderBookedWithAdvancesShowsInTheOrderReports()
        Dim f As MainForm = StartTests.MainWindow()
        ' A second Unique call gives the customer code, so it does not follow from the order's
        ' number.
        Dim no As Integer = Unique(), cus As Integer = 700000 + Unique() Mod 290000
        Scalar("DDDDDMAIN", "insert into Customer (cuscode,CusName,Oper_ShName,de) values (@c,@n,@s,'N')", P("@c", cus), P("@n", "ORDER CUSTOMER " & no), P("@s", "OB" & no))
        ' Metal 'G' on the product is what the saved order's Metal='G' reflects.
        Scalar("DDDDDMAIN", "insert into Product (ProCode,ProName,Metal) values (@n,@p,'G')", P("@n", no), P("@p", "OP" & no))
        Scalar("DDDDDMAIN", "insert into SubProduct (SubCode,ProCode,SubProName) values (@n,@n,@p)", P("@n", no), P("@p", "CHAIN " & no))
        Scalar("DDDDDMAIN", "if not exists (select * from PARAMCONTROL where ParamCode='CASHCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('CASHCODE',1)")
        Dim booking As FrmOrderBooking = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderBooking)
        booking.TxtCusID.Text = "OB" & no
        ' Enter on the customer ID looks the customer up by the short name.
        Run(booking, "TxtCusID_KeyDown", booking.TxtCusID, Enter())
        Assert.Equal("ORDER CUSTOMER " & no, booking.LblCusName.Text)
        With booking.MsfSA
            ' Column 1 holds the item as name`code, 2 the pieces, 3 the gross 10.500, 4 the stone
            ' 0.500, 6 the rate 6000 and 8 the remark.
            .Item(1, 1) = "CHAIN " & no & "`" & no : .Item(1, 2) = "1" : .Item(1, 3) = "10.500" : .Item(1, 4) = "0.500" : .Item(1, 6) = "6000" : .Item(1, 8) = "24 INCH"
            ' Enter must come from the rate column, column 6, to work out the line.
            .Row = 1 : .Col = 6
            Run(booking, "MsfSA_KeyDown", booking.MsfSA, Enter())
            ' Net is 10.500 − 0.500 = 10.000, and the value is 10 × 6000 = 60000.00.
            Assert.Equal("10.000", .Item(1, 5)) : Assert.Equal("60000.00", .Item(1, 7))
        End With
        booking.TxtAdvance.Text = "1000"
        Using a As New Answers("Yes", "OK")
            booking.cmdSave.PerformClick()
        End Using
        ' Finds the booked order by customer, prefix and the worked figures, with the remark saved
        ' as Remarks.
        Dim order As DataTable = Rows("DDDDD2627", "select RecIssNo,OrderNo,RDate from JewelOrder where TCusCode=@c and OrderNo like 'JO%' and RecIss='R' and Weight=10.5 and NetWeight=10 and Amount=60000 and Metal='G' and Remarks='24 INCH'", P("@c", cus))
        Assert.Equal(1, order.Rows.Count)
        ' orderNo is the bare RecIssNo, which the advance screen and the reports match on.
        Dim orderNo As Integer = CInt(order.Rows(0)("RecIssNo")), day As Date = CDate(order.Rows(0)("RDate"))
        ' The 0.5 stone weight is kept in JewelOrderStone against the full order number.
        Assert.Equal(0.5D, CDec(Scalar("DDDDD2627", "select DiaStnWt from JewelOrderStone where OrderNo=@o", P("@o", order.Rows(0)("OrderNo")))))
        ' A second advance against the order number.
        Dim advance As FrmOrderAdvance = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderAdvance)
        advance.TxtOrderNo.Text = CStr(orderNo)
        Run(advance, "TxtOrderNo_KeyDown", advance.TxtOrderNo, Enter())
        ' One data row: the order found by its bare number.
        Assert.Equal(1, advance.Msf.Rows.Count - 1)
        advance.TxtAmount.Text = "500"
        Using a As New Answers("Yes", "OK")
            advance.cmdSave.PerformClick()
        End Using
        ' 1000 at booking plus 500 now makes 1500 held against the order.
        Assert.Equal(1500D, CDec(Scalar("DDDDD2627", "select sum(case when RecIss='R' then Amount else -Amount end) from OutStanding where OrderNo=@o and isnull(de,'')<>'Y'", P("@o", order.Rows(0)("OrderNo")))))
        ' Both advances came in as cash under flag C for this customer.
        Assert.Equal(1500D, CDec(Scalar("DDDDD2627", "select sum(Amount) from Collection where Flag='C' and TCusCode=@c", P("@c", cus))))
        advance.Close()
        ' The booking report lists it with the advance held; the order report shows it booked.
        Dim report As FrmOrderBookingReport = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderBookingReport)
        report.DtpFrDate.Value = day : report.DtpToDate.Value = day
        ' The booking report fills on CmdView, with no box asked for.
        report.CmdView.PerformClick()
        Dim row As Integer = -1
        For i As Integer = 1 To report.Msf.Rows.Count - 1
            If CInt(report.Msf.Item(i, "OrderNo")) = orderNo Then row = i
        Next
        Assert.True(row > 0)
        ' The Advance column shows both payments together.
        Assert.Equal(1500D, CDec(report.Msf.Item(row, "Advance")))
        report.Close()
        ' Status BOOKING with the 1500 advance.
        Assert.Equal("BOOKING 1500", OrderReportRow(f, orderNo, day))
        ' The booking screen stays open until the end.
        booking.Close()
    End Sub

    <Fact>
    Public Sub OrderScreensRefuseAMissingCustomerOrderOrDate()
        Dim f As MainForm = StartTests.MainWindow()
        Dim booking As FrmOrderBooking = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderBooking)
        booking.MsfSA.Item(1, 3) = "5"
        Using a As New Answers("OK")
            booking.cmdSave.PerformClick()
            Assert.Contains("Invalid Customer", a.Shown)
        End Using
        booking.Close()
        Dim advance As FrmOrderAdvance = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderAdvance)
        advance.TxtOrderNo.Text = "JO-NONE"
        Using a As New Answers("OK")
            ' The lookup of an unknown order and the save each show the same refusal, so exactly
            ' two boxes come up.
            Run(advance, "TxtOrderNo_KeyDown", advance.TxtOrderNo, Enter())
            advance.TxtAmount.Text = "100"
            advance.cmdSave.PerformClick()
            Assert.Equal({"Invalid Order No", "Invalid Order No"}, a.Shown.ToArray())
        End Using
        ' The screen stays open after refusing.
        Assert.True(advance.Visible)
        advance.Close()
        Dim delivered As FrmOrderDeliveredReport = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderDeliveredReport)
        ' From is after To, so the period is reversed.
        delivered.DtpFrDate.Value = New Date(2026, 7, 2) : delivered.DtpToDate.Value = New Date(2026, 7, 1)
        Using a As New Answers("OK")
            delivered.CmdView.PerformClick()
            Assert.Contains("Invalid Date", a.Shown)
        End Using
        delivered.Close()
    End Sub

    <Fact>
    Public Sub DeliverySmithAndReportScreensRefuseAMissingCustomerStaffItemOrAReversedPeriod()
        Dim f As MainForm = StartTests.MainWindow()
        Dim delivery As FrmRepairDelivery = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairDelivery)
        delivery.RadioNew.Checked = True
        delivery.RadioNew.PerformClick()
        ' Both the ID and the code are cleared.
        delivery.TxtCusID.Text = "" : delivery.TxtCusCode.Text = ""
        Using a As New Answers("OK")
            delivery.cmdSave.PerformClick()
            ' An empty ID gives exactly this one box.
            Assert.Equal({"Invalid CustomerID"}, a.Shown)
        End Using
        ' A code that matches no customer stops the save at once.
        delivery.TxtCusCode.Text = "999999999"
        Using a As New Answers("OK")
            delivery.cmdSave.PerformClick()
            ' A single box, so nothing further is checked once the code matches no customer.
            Assert.Equal({"Invalid Customer"}, a.Shown)
        End Using
        delivery.Close()
        ' A blank staff name on the order receipt, an unknown one on the repair receipt, and no
        ' item on the repair re-issue.
        Dim orderReceipt As FrmOrderSmithReceipt = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderSmithReceipt)
        orderReceipt.RadioNew.Checked = True
        orderReceipt.RadioNew.PerformClick()
        ' A blank staff name is refused with its own message.
        orderReceipt.TxtStaffName.Text = ""
        Using a As New Answers("OK")
            orderReceipt.cmdSave.PerformClick()
            Assert.Equal({"Invalid Staff Name"}, a.Shown)
        End Using
        orderReceipt.Close()
        Dim repairReceipt As FrmRepairSmithReceipt = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairSmithReceipt)
        repairReceipt.RadioNew.Checked = True
        repairReceipt.RadioNew.PerformClick()
        ' A fresh name that no staff entry holds.
        repairReceipt.TxtStaffName.Text = "NOBODY" & Unique()
        Using a As New Answers("OK")
            repairReceipt.cmdSave.PerformClick()
            Assert.Equal({"Invalid Staff Name Kindly Check"}, a.Shown)
        End Using
        repairReceipt.Close()
        Dim reIssue As FrmRepairSmithIssueMulty = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairSmithIssueMulty)
        reIssue.RadioNew.Checked = True
        reIssue.RadioNew.PerformClick()
        ' Staff is valid, so the refusal is for the empty item grid.
        reIssue.TxtStaffName.Text = "ADMIN"
        Using a As New Answers("OK")
            reIssue.cmdSave.PerformClick()
            Assert.Equal({"Invalid Details"}, a.Shown)
        End Using
        reIssue.Close()
        Dim report As FrmOrderBookingReport = Open(f, Global.OBVITO.My.MyProject.Forms.FrmOrderBookingReport)
        ' Reversed period again, on the booking report.
        report.DtpFrDate.Value = New Date(2026, 7, 2) : report.DtpToDate.Value = New Date(2026, 7, 1)
        Using a As New Answers("OK")
            report.CmdView.PerformClick()
            Assert.Equal({"Invalid Date"}, a.Shown)
        End Using
        report.Close()
    End Sub

    ' ---- FrmRepairBooking (MnuRepairBooking) --------------------------------------------------

    <Fact>
    Public Sub RepairBookedWithAnAdvanceShowsItsItemsAgain()
        Dim f As MainForm = StartTests.MainWindow()
        ' The customer code comes from a second Unique call, as in the order booking test.
        Dim no As Integer = Unique(), cus As Integer = 700000 + Unique() Mod 290000
        Scalar("DDDDDMAIN", "insert into Customer (cuscode,CusName,Oper_ShName,de) values (@c,@n,@s,'N')", P("@c", cus), P("@n", "REPAIR BOOKER " & no), P("@s", "RB" & no))
        Scalar("DDDDDMAIN", "if not exists (select * from PARAMCONTROL where ParamCode='CASHCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('CASHCODE',1)")
        Dim screen As FrmRepairBooking = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairBooking)
        screen.TxtCusID.Text = "RB" & no
        Run(screen, "TxtCusID_KeyDown", screen.TxtCusID, Enter())
        ' Enter on the short name fills the customer code.
        Assert.Equal(CStr(cus), screen.TxtCusCode.Text)
        ' The item the customer leaves, as the pick list and the grid keys fill it.
        With screen.MsfSA
            ' The header plus one item line.
            .Rows.Count = 2
            ' Column 1 holds the short name, 2 the name, 3 the pieces, and 4 to 6 the weights
            ' 4.000, 0.000 and 4.000.
            .Item(1, 1) = "RS" : .Item(1, 2) = "RING" : .Item(1, 3) = "1" : .Item(1, 4) = "4.000" : .Item(1, 5) = "0.000" : .Item(1, 6) = "4.000"
            ' Column 7 is the work POLISH, 8 the charge 300, and 12 the metal G.
            .Item(1, 7) = "POLISH" : .Item(1, 8) = "300" : .Item(1, 10) = "1" : .Item(1, 11) = "1" : .Item(1, 12) = "G"
        End With
        screen.TxtStaffName.Text = "ADMIN" : screen.TxtAdvance.Text = "100"
        Using a As New Answers("Yes", "No")
            screen.cmdSave.PerformClick()
        End Using
        ' Found by customer, JR prefix, the 4 g weight, the 300 amount and the work as Remarks.
        Dim booked As DataTable = Rows("DDDDD2627", "select RecIssNo,RefNo,OrderNo from JewelOrder where TCusCode=@c and OrderNo like 'JR%' and RecIss='R' and Weight=4 and Amount=300 and Remarks='POLISH'", P("@c", cus))
        Assert.Equal(1, booked.Rows.Count)
        ' RecIssNo is the booking number that Show lists as BillNo.
        Dim repairNo As Integer = CInt(booked.Rows(0)("RecIssNo"))
        ' The advance is held on the repair's bill, on the booking's numbers.
        Assert.Equal(100D, CDec(Scalar("DDDDD2627", "select sum(Amount) from OutStanding where OrderNo=@o and RecIss='R' and RecIssNo=@n and RefNo=@r", P("@o", booked.Rows(0)("OrderNo")), P("@n", repairNo), P("@r", booked.Rows(0)("RefNo")))))
        ' Show lists it; choosing it brings the item back.
        screen.RadioShow.Checked = True
        ' Clicking Show fills MsfView.
        screen.RadioShow.PerformClick()
        Dim row As Integer = -1
        For i As Integer = 1 To screen.MsfView.Rows.Count - 1
            If CInt(screen.MsfView.Item(i, "BillNo")) = repairNo Then row = i
        Next
        Assert.True(row > 0)
        screen.MsfSA.Rows.Count = 1
        screen.MsfView.Row = row
        Assert.Equal("POLISH", screen.MsfSA.Item(1, 7))
        ' The charge comes back to two decimals.
        Assert.Equal("300.00", screen.MsfSA.Item(1, 8))
        screen.Close()
    End Sub

    <Fact>
    Public Sub RepairBookingRefusesAnEmptyGrid()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmRepairBooking = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairBooking)
        ' A valid staff name, so the refusal is for the empty grid.
        screen.TxtStaffName.Text = "ADMIN"
        Using a As New Answers("OK")
            screen.cmdSave.PerformClick()
            Assert.Contains("Invalid Details", a.Shown)
        End Using
        screen.Close()
    End Sub

    ' ---- Shop repair: FrmOtherIssue as a REPAIR SHOP issue (MnuShopRepairIssue), FrmRepairShopReceipt ----

    ''' <summary>
    ''' A tag issued for a shop repair through the other issue, opened as the shop repair menu item
    ''' opens it, comes back on the shop repair receipt: its row is written again as received and the
    ''' tag is in stock again; the same issue cannot be received twice.
    ''' </summary>
    <Fact>
    Public Sub ShopRepairIsIssuedAndReceivedBack()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        ' A tagged item made by OtherSalesTests and dated on the latest session date in
        ' DateSession for ProjectCode 4.
        Dim tag As String = OtherSalesTests.TaggedItem(n, CDate(Scalar(conset.TRANDB, "select max(CurDate) from DateSession where ProjectCode=4")))
        Dim s As FrmOtherIssue = Global.OBVITO.My.MyProject.Forms.FrmOtherIssue
        Using New Answers("OK")
            ' Opened as the shop repair menu opens it, inside a scope for its opening box.
            OpenAsMenu(f, s)
        End Using
        Try
            ' Adds the type only when the list lacks it, so setting Text can select it.
            If Not s.CboOnlineType.Items.Contains("REPAIR SHOP") Then s.CboOnlineType.Items.Add("REPAIR SHOP")
            s.CboOnlineType.Text = "REPAIR SHOP"
            ' Staff name S plus the number.
            s.TxtStaffName.Text = "S" & n
            Using New Answers("OK")
                ' F6, then the tag in column 78 of the current row, then Enter enter the item by
                ' its tag.
                Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, New KeyEventArgs(Keys.F6))
                s.MsfSA(s.MsfSA.Row, 78) = tag
                Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, Enter())
            End Using
            Using New Answers("Yes", "No")
                ' cmdSave_Click is run directly; Yes confirms and No answers the box after it.
                Run(s, "cmdSave_Click", s.cmdSave, EventArgs.Empty)
            End Using
        Finally
            ' Closing is in Finally with a Yes reply, so the form is closed even when a step above
            ' fails.
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
        ' Active issue rows for the tag; exactly one must exist.
        Dim Issue As DataTable = Rows(conset.TRANDB, "select RecIssNo,RefNo,BillType,Weight from OthIssue where TagId=@t and isnull(de,'')<>'Y'", P("@t", tag))
        Assert.Equal(1, Issue.Rows.Count)
        ' The bill type RS marks the row as a shop repair issue.
        Assert.Equal("RS", Issue.Rows(0)("BillType"))
        ' A set IDate on the tag shows it as out of stock.
        Assert.False(IsDBNull(Scalar(conset.TRANDB, "select IDate from Taged where TagId=@t", P("@t", tag))))
        Dim r As FrmRepairShopReceipt = Open(f, Global.OBVITO.My.MyProject.Forms.FrmRepairShopReceipt)
        Try
            r.TxtIssueNo.Text = CStr(Issue.Rows(0)("RecIssNo"))
            ' Enter on the issue number loads its tags into LstItem.
            Run(r, "TxtIssueNo_KeyDown", r.TxtIssueNo, Enter())
            ' The first listed item is the tag issued.
            Assert.Equal(tag, r.LstItem.Items(0).Text)
            Using New Answers("Yes", "OK")
                r.CmdSave.PerformClick()
            End Using
            ' The receipt writes a row with RecIss 'R' under the same RecIssNo as the issue.
            Dim Back As DataTable = Rows(conset.TRANDB, "select RefNo,BillType,Weight from OthIssue where TagId=@t and RecIss='R' and RecIssNo=@n and isnull(de,'')<>'Y'", P("@t", tag), P("@n", Issue.Rows(0)("RecIssNo")))
            Assert.Equal(1, Back.Rows.Count)
            Assert.Equal("RS", Back.Rows(0)("BillType"))
            ' The weight received equals the weight issued.
            Assert.Equal(CDec(Issue.Rows(0)("Weight")), CDec(Back.Rows(0)("Weight")))
            ' The receipt row has its own RefNo, not the issue's.
            Assert.NotEqual(CDbl(Issue.Rows(0)("RefNo")), CDbl(Back.Rows(0)("RefNo")))
            ' IDate is cleared, so the tag is back in stock.
            Assert.True(IsDBNull(Scalar(conset.TRANDB, "select IDate from Taged where TagId=@t", P("@t", tag))))
            ' The issue received is refused a second time.
            r.TxtIssueNo.Text = CStr(Issue.Rows(0)("RecIssNo"))
            Using a As New Answers("OK")
                ' Entering the same issue number again brings a box starting "Already Received".
                Run(r, "TxtIssueNo_KeyDown", r.TxtIssueNo, Enter())
                Assert.Contains(a.Shown, Function(t) t.StartsWith("Already Received"))
            End Using
            ' Nothing is loaded for a received issue.
            Assert.Equal(0, r.LstItem.Items.Count)
        Finally
            ' The receipt screen closes whether or not the assertions pass.
            r.Close()
        End Try
    End Sub
End Class
