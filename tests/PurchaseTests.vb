' Drives the purchase screens through the same steps their menu handlers take, then reads the
' tables the screens write to check what was saved. Each test takes a fresh number from
' TaggingTests.NewCode and builds its supplier, product and transactions under it, so its rows can
' be told apart from other tests' rows in the shared databases. NewSupplier is the common setup
' for the receipt, dealer purchase and purchase order tests. Every test closes its form in a
' Finally block, so a failed assertion leaves no screen open for the next test. Party, product and
' sub-product boxes are filled in the "Name`Code" form the screens parse.
Imports System.Data.SqlClient
Imports OBVITO

' Purchase: the screens opened as their menu handlers open them, behind the licence check
' (StartTests.MainWindow), against the shared databases, with the helpers of TaggingTests.
Public Class PurchaseTests

    ' ---- FrmPurSalesCompareReport: purchase against sales per supplier ----

    <Fact>
    Public Sub PurchaseSalesCompareShowsTheSuppliersPurchasesAgainstItsSales()
        Dim main As MainForm = StartTests.MainWindow()
        ' The fresh number is used as customer code, sub code and part of every name, so this
        ' test's report rows can be picked out by it alone.
        Dim code As Integer = TaggingTests.NewCode()
        TaggingTests.NewProduct(code, "PSCTEST" & code)
        ' The vendor's CusName carries the code. The same text is later chosen in CmbParty and
        ' looked for in the viewer's VendorName column.
        Exec(conset.MAINDB, "insert into Customer (CusCode,CusName,Category) values (@c,@n,'VENDOR')", P("@c", code), P("@n", "VENDOR" & code))
        Dim day As New Date(2026, 6, 15)
        ' Received 5 pieces, 20 g; returned (PR) 1 piece, 2 g; sold 2 pieces, 7.5 g.
        Exec(conset.TRANDB, "insert into DPurchase (CusCode,SubCode,RecIss,Trantype,flag,Pieces,Weight,RDate,Branch) values (@c,@c,'R','PU','D',5,20,@d,1)", P("@c", code), P("@d", day))
        ' The purchase return (PR, RecIss I) nets the purchase down: 5 - 1 = 4 pieces and 20 - 2 =
        ' 18 g, the values expected in grid columns 6 and 9.
        Exec(conset.TRANDB, "insert into DPurchase (CusCode,SubCode,RecIss,Trantype,flag,Pieces,Weight,RDate,Branch) values (@c,@c,'I','PR','D',1,2,@d,1)", P("@c", code), P("@d", day))
        ' The sale carries the supplier's code in maker, which is what ties it to this vendor. Its
        ' 2 pieces and 7.5 g are expected in columns 7 and 10.
        Exec(conset.TRANDB, "insert into Sales (maker,SubCode,RecIss,BillType,Pieces,Weight,RDate,Branch) values (@c,@c,'I','SA',2,7.5,@d,1)", P("@c", code), P("@d", day))
        ' MnuPurSalCompareReport_Click
        main.Picture1.Visible = False
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        ' Mirrors the menu handler: the form is shown when hidden, otherwise only restored from
        ' minimised, so a form left open by another test is reused.
        If Forms.FrmPurSalesCompareReport.Visible = False Then Forms.FrmPurSalesCompareReport.Show() Else Forms.FrmPurSalesCompareReport.WindowState = FormWindowState.Normal
        Dim f As FrmPurSalesCompareReport = Forms.FrmPurSalesCompareReport
        Try
            f.DtpFrDate.Value = day
            f.DtpToDate.Value = day
            f.CmbParty.Text = "VENDOR" & code & "`" & code
            ' CmdView_Click is not public, so it is reached by name through TaggingTests.Invoke
            ' with the button as sender.
            TaggingTests.Invoke(f, "CmdView_Click", f.CmdView, EventArgs.Empty)
            Dim m = f.Msf
            Dim item As Integer = -1
            ' The loop keeps the last row whose column 0 reads 1. Val turns an empty cell into 0,
            ' so blank rows never match.
            For r As Integer = 1 To m.Rows.Count - 1
                If Val(m.Item(r, 0)) = 1 Then item = r
            Next
            ' Row 0 is the heading, so item > 0 means a data row was found.
            Assert.True(item > 0)
            Assert.Equal("PSCTEST" & code & " SUB", CStr(m.Item(item, 3)))
            Assert.Equal(4.0, Val(m.Item(item, 6)))
            Assert.Equal(2.0, Val(m.Item(item, 7)))
            Assert.Equal(18.0, Val(m.Item(item, 9)))
            Assert.Equal(7.5, Val(m.Item(item, 10)))
            ' C: the supplier comparison in the stock report viewer.
            TaggingTests.Key(f, "Msf_KeyDown", m, Keys.C)
            Dim rep As RepStockReport = Forms.RepStockReport
            Assert.True(rep.Visible)
            Assert.Equal("PURCHASE SALES COMPARE VENDOR WISE", rep.LblReportName.Text)
            Dim row As Integer = -1
            For r As Integer = 1 To rep.Msf.Rows.Count - 1
                ' Appending "" turns an empty cell into an empty string before CStr, so rows
                ' without a vendor name compare as unequal instead of failing.
                If CStr(rep.Msf.Item(r, "VendorName") & "") = "VENDOR" & code Then row = r
            Next
            Assert.True(row > 0)
            Assert.Equal(4.0, Val(rep.Msf.Item(row, "PurQty")))
            Assert.Equal(2.0, Val(rep.Msf.Item(row, "SalQty")))
            rep.Close()
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- TransactionRecFrm: ornament receipt from a supplier ----

    ''' <summary>A supplier (customer and account head) and a product of a purchase category, both "Name`Code".</summary>
    Friend Shared Sub NewSupplier(ByVal code As Integer)
        ' The supplier is created in two places: a Customer row in MAINDB and an account head in
        ' TRANDB with metal GOLD, both under the same code.
        Exec(conset.MAINDB, "insert into Customer (CusCode,CusName,Category) values (@c,@n,'SMITH')", P("@c", code), P("@n", "SUPPLIER" & code))
        Exec(conset.TRANDB, "insert into AcHeadMaster (CusCode,Metals,de) values (@c,'GOLD','N')", P("@c", code))
        TaggingTests.NewProduct(code, "ORN" & code)
        ' The category "C" & code carries PurchaseCode 1. That account is the CusCode 1 on which
        ' the dealer purchase test expects its second, purchase-account line.
        Exec(conset.MAINDB, "insert into Category (Categorycode,CategoryName,PurchaseCode,PurTaxCode) values (@c,@c,1,2)", P("@c", "C" & code))
        ' Linking the product to the category is what gives its sub-product a purchase account
        ' when it is bought.
        Exec(conset.MAINDB, "update Product set Category=@c where ProCode=@p", P("@c", "C" & code), P("@p", code))
    End Sub

    <Fact>
    Public Sub OrnamentReceiptSavesTheLinesAndTheBillOfTheSupplier()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = TaggingTests.NewCode()
        NewSupplier(code)
        ' MnuOrnamentMetalEntry_Click
        Dim f As TransactionRecFrm = Global.OBVITO.My.MyProject.Forms.TransactionRecFrm
        OpenAsMenu(main, f)
        Try
            ' Nothing is saved without a party.
            Using a As New Answers("OK")
                ' Escape on the product box triggers the save. With no party chosen, the only box
                ' shown is the refusal, and nothing is written.
                TaggingTests.Key(f, "CmbProduct_KeyDown", f.CmbProduct, Keys.Escape)
                Assert.Equal({"Invalid Party Name"}, a.Shown.ToArray())
            End Using
            f.CmbParty.Text = "SUPPLIER" & code & "`" & code
            f.CboTrantype.Text = "PURCHASE`PU"
            f.TxtBillNo.Text = "INV" & code
            f.CmbProduct.Text = "ORN" & code & "`" & code
            f.CmbSubProduct.Text = "ORN" & code & " SUB`" & code
            ' Worked figures: 10 g net at purity 91.6 gives 10 × 91.6 / 100 = 9.16 g pure. That is
            ' priced at 50, giving 9.16 × 50 = 458 for both amount and total.
            f.TxtPieces.Text = "2" : f.TxtWeight.Text = "10" : f.TxtNetWt.Text = "10"
            f.TxtPurity.Text = "91.6" : f.TxtPureWeight.Text = "9.16"
            f.TxtRate.Text = "50" : f.TxtAmount.Text = "458" : f.TxtTotal.Text = "458"
            ' Enter in the remarks box commits the filled fields as one line in LstAdd. The save
            ' below writes only what LstAdd holds.
            TaggingTests.Key(f, "TxtRemarks_KeyDown", f.TxtRemarks, Keys.Enter)
            Assert.Equal(1, f.LstAdd.Items.Count)
            Using a As New Answers("Yes", "OK", "No")
                ' The save raises several boxes; a.Shown is expected to include the receipt number
                ' message.
                TaggingTests.Key(f, "CmbProduct_KeyDown", f.CmbProduct, Keys.Escape)
                Assert.Contains(a.Shown, Function(t) t.StartsWith("Receipt No : "))
            End Using
            Dim d As DataRow = Rows(conset.TRANDB, "select * from DPurchase where CusCode=@c", P("@c", code)).Rows(0)
            ' The saved line is a receipt (R) with flag D, entered from the ornaments screen under
            ' transaction type PU and carrying the typed invoice number.
            Assert.Equal({"R", "D", "ORNAMENTS RECEIPTS / ISSUE", "PU", "INV" & code}, {d("RecIss"), d("flag"), d("EntryPoint"), d("Trantype"), d("InvoiceNo")})
            Assert.Equal({2D, 10D, 9.16D, 458D}, {CDec(d("Pieces")), CDec(d("Weight")), CDec(d("PureWeight")), CDec(d("TotalAmt"))})
            ' The receipt's RecIssNo equals the DPurRecNo counter in BControl after the save, so
            ' the number was taken from that counter.
            Assert.Equal(CDbl(d("RecIssNo")), CDbl(Scalar(conset.TRANDB, "select DPurRecNo from BControl")))
            ' The outstanding rows under the receipt's bill sum to the line's total of 458, so the
            ' purchase is owed to the supplier.
            Assert.Equal(458D, CDec(Scalar(conset.TRANDB, "select sum(Amount) from OutStanding where CusCode=@c and RecIss='R' and BillNo=@b", P("@c", code), P("@b", d("BillNo")))))
            ' The entry as FrmSmithDetails opens it: the view narrowed to it.
            f.TxtFilters.Text = " and isnull(D.CusCode,0)=" & code & " "
            ' CmdView_Click is called directly here, so the grid is filled at once for the
            ' assertions below.
            f.CmdView_Click(f.CmdView, EventArgs.Empty)
            Assert.Equal("SUPPLIER" & code, CStr(f.Msf.Item(1, "CusName")))
            ' Nothing has been paid, so the balance equals the full 458.
            Assert.Equal(458.0, Val(f.Msf.Item(1, "BalanceAmt")))
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- FrmDeaPurchase: dealer purchase ----

    <Fact>
    Public Sub DealerPurchaseSavesThePartysRowAndItsPurchaseAccountRow()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = TaggingTests.NewCode()
        NewSupplier(code)
        ' CASHCODE is inserted only when missing, so a database that already has it keeps its own
        ' value.
        Exec(conset.MAINDB, "if not exists (select * from PARAMCONTROL where ParamCode='CASHCODE') insert into PARAMCONTROL (ParamCode,ParamLong) values ('CASHCODE',1)")
        ' MnuPurchase_Click
        Dim f As FrmDeaPurchase = Global.OBVITO.My.MyProject.Forms.FrmDeaPurchase
        OpenAsMenu(main, f)
        Try
            f.CmbParty.Text = "SUPPLIER" & code & "`" & code
            ' Enter on the party loads its opening weight. A supplier created moments ago has
            ' none, shown to three decimals as 0.000.
            TaggingTests.Key(f, "CmbParty_KeyDown", f.CmbParty, Keys.Enter)
            Assert.Equal("0.000", f.TxtOpeGWt.Text)
            f.TxtBillNo.Text = "DP" & code
            ' A line needs pieces or a weight.
            f.CmbSubProduct.Text = "ORN" & code & " SUB`" & code
            TaggingTests.Key(f, "CmbSubProduct_KeyDown", f.CmbSubProduct, Keys.Enter)
            Using a As New Answers("OK")
                ' Enter in the weight box with neither pieces nor weight filled is refused with a
                ' single box.
                TaggingTests.Key(f, "TxtWeight_KeyDown", f.TxtWeight, Keys.Enter)
                Assert.Equal({"Invalid Weight"}, a.Shown.ToArray())
            End Using
            f.TxtPieces.Text = "3" : f.TxtWeight.Text = "15.5"
            TaggingTests.Key(f, "TxtWeight_KeyDown", f.TxtWeight, Keys.Enter)
            ' Closing weight is the opening 0 plus the line's 15.5, shown to three decimals.
            Assert.Equal("15.500", f.TxtCloWt.Text)
            Using a As New Answers("Yes", "OK")
                f.cmdSave.PerformClick()
                Assert.Contains(a.Shown, Function(t) t.StartsWith("Receipt No : "))
            End Using
            ' Rows marked de = 'Y' are left out. Ordering by AgainstCusCode is expected to put the
            ' party's own line first and the purchase-account line, which is against the party,
            ' second.
            Dim lines As DataTable = Rows(conset.TRANDB, "select CusCode,AgainstCusCode,SubCode,Pieces,Weight,RecIss,EntryPoint from DPurchase where InvoiceNo=@b and isnull(de,'')<>'Y' order by AgainstCusCode", P("@b", "DP" & code))
            Assert.Equal(2, lines.Rows.Count)
            ' The party's receipt, and the same line on the category's purchase account against the party.
            Assert.Equal({CDbl(code), 15.5, 3.0}, {CDbl(lines.Rows(0)("CusCode")), CDbl(lines.Rows(0)("Weight")), CDbl(lines.Rows(0)("Pieces"))})
            ' CusCode 1 is the category's PurchaseCode set in NewSupplier. The row's
            ' AgainstCusCode points back at the supplier.
            Assert.Equal({1.0, CDbl(code)}, {CDbl(lines.Rows(1)("CusCode")), CDbl(lines.Rows(1)("AgainstCusCode"))})
            Assert.Equal("DEAPURCHASE", lines.Rows(0)("EntryPoint"))
            ' The party's outstanding row, under the voucher's numbers.
            Dim Out As DataRow = Rows(conset.TRANDB, "select O.RecIss,O.Weight,O.EntryPoint from OutStanding O join DPurchase D on D.RefNo=O.RefNo and D.RecIssNo=O.RecIssNo and D.BillNo=O.BillNo and D.CusCode=O.CusCode where D.InvoiceNo=@b and isnull(O.de,'')<>'Y'", P("@b", "DP" & code)).Rows(0)
            Assert.Equal({"R", "DEAPURCHASE"}, {Out("RecIss"), Out("EntryPoint")})
            Assert.Equal(15.5D, CDec(Out("Weight")))
        Finally
            f.Close()
        End Try
    End Sub

    ' ---- FrmJewelleryPurchaseOrder: purchase order and its print ----

    <Fact>
    Public Sub PurchaseOrderSavesTheBranchQuantitiesAndPrintsThroughTheReportViewer()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = TaggingTests.NewCode()
        NewSupplier(code)
        ' The order has a quantity column for each active branch (BQty<code>); other tests' branches sit out.
        Dim others As DataTable = Rows(conset.MAINDB, "select BranchCode from Branch where BranchCode<>1 and isnull(active,'')<>'N'")
        ' With only branch 1 active, the order grid has a single branch quantity column (BQty1),
        ' so column positions are fixed.
        Exec(conset.MAINDB, "update Branch set active='N' where BranchCode<>1 and isnull(active,'')<>'N'")
        Dim f As FrmJewelleryPurchaseOrder = Global.OBVITO.My.MyProject.Forms.FrmJewelleryPurchaseOrder
        Try
            ' MnuPurchaseOrder_Click
            Using New Answers("OK")
                ' Opening the screen raises one box, answered with OK.
                OpenAsMenu(main, f)
            End Using
            f.CboMetal.Text = "GOLD"
            Dim g = f.Msf
            ' Grid row 2 is filled directly: sub-product name, product and sub codes, category and
            ' a weight of 2.5 per piece in column 6.
            g.Item(2, 1) = "ORN" & code & " SUB" : g.Item(2, 2) = code : g.Item(2, 3) = code : g.Item(2, 4) = "C" & code : g.Item(2, 6) = 2.5
            ' Column 9 is the branch 1 quantity, expected to be saved as BQty1.
            g.Item(2, 9) = 4
            ' CalM is run by name to recompute the totals that typing in the grid would have
            ' triggered. Only after that does TxtTotQty show 4.
            Run(f, "CalM")
            Assert.Equal("4", f.TxtTotQty.Text)
            f.CmbParty.Text = "SUPPLIER" & code & "`" & code
            f.CboDelivery.Text = "SUPPLIER" & code & "`" & code
            f.CboStaff.Text = "ADMIN`1"
            ' No order without its manager.
            Using a As New Answers("OK")
                ' Enter on the manager box is the save step. With the manager empty it stops at
                ' "Invalid Manager".
                TaggingTests.Key(f, "CboManager_KeyDown", f.CboManager, Keys.Enter)
                Assert.Equal({"Invalid Manager"}, a.Shown.ToArray())
            End Using
            f.CboManager.Text = "ADMIN`1"
            Using New Answers("Yes", "Yes", "OK")
                ' With the manager set, the same key saves; the two confirmations and the closing
                ' box are answered here.
                TaggingTests.Key(f, "CboManager_KeyDown", f.CboManager, Keys.Enter)
            End Using
            Dim po As DataRow = Rows(conset.TRANDB, "select * from PurchaseOrder where CusCode=@c", P("@c", code)).Rows(0)
            ' TotWeight is pieces times weight per piece: 4 × 2.5 = 10. The single active branch's
            ' quantity 4 lands in BQty1.
            Assert.Equal({4D, 2.5D, 10D, 4D}, {CDec(po("Pieces")), CDec(po("Weight")), CDec(po("TotWeight")), CDec(po("BQty1"))})
            ' The order's RecIssNo equals the PONO counter in BControl after the save.
            Assert.Equal(CDbl(po("RecIssNo")), CDbl(Scalar(conset.TRANDB, "select PONO from BControl")))
            ' The print: the order's lines in the report viewer.
            Dim rep As RepBranchIssueReport = Global.OBVITO.My.MyProject.Forms.RepBranchIssueReport
            Assert.Equal("PURCHASEORDERS", rep.LblReportName.Text)
            Assert.Equal("ORN" & code & " SUB", CStr(rep.Msf.Item(1, "SubProName")))
            rep.Close()
        Finally
            f.Close()
            ' Branches switched off above are switched back on even when an assertion failed.
            For Each b As DataRow In others.Rows
                Exec(conset.MAINDB, "update Branch set active='Y' where BranchCode=@b", P("@b", b(0)))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub OrnamentReceiptTakesALineFromAStockTagNumber()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = TaggingTests.NewCode()
        NewSupplier(code)
        ' A stock tag "OR" & code for the new product, with 8.25 g gross and 8 g net.
        TaggingTests.NewTag("OR" & code, code, 8.25D, 8D)
        Dim f As TransactionRecFrm = Global.OBVITO.My.MyProject.Forms.TransactionRecFrm
        OpenAsMenu(main, f)
        Try
            ' The tag number is typed in lower case, yet the tag is still found.
            f.TxtTagNo.Text = "or" & code
            TaggingTests.Key(f, "TxtTagNo_KeyDown", f.TxtTagNo, Keys.Enter)
            ' The tag fills the line: its product in "Name`Code" form, one piece, and its gross
            ' and net weights to three decimals.
            Assert.Equal({"ORN" & code & "`" & code, "1", "8.250", "8.000"}, {f.CmbProduct.Text, f.TxtPieces.Text, f.TxtWeight.Text, f.TxtNetWt.Text})
        Finally
            f.Close()
        End Try
    End Sub

End Class
