Imports System.Data.SqlClient
Imports OBVITO

' Area P (purchase): the screens opened as their menu handlers open them, behind the licence check
' (StartTests.MainWindow), against the shared databases, with the helpers of TaggingTests.
Public Class PurchaseTests

    ' ---- FrmPurSalesCompareReport: purchase against sales per supplier ----

    <Fact>
    Public Sub PurchaseSalesCompareShowsTheSuppliersPurchasesAgainstItsSales()
        Dim main As MainForm = StartTests.MainWindow()
        Dim code As Integer = TaggingTests.NewCode()
        TaggingTests.NewProduct(code, "PSCTEST" & code)
        TaggingTests.Exec(conset.MAINDB, "insert into Customer (CusCode,CusName,Category) values (@c,@n,'VENDOR')", TaggingTests.P("@c", code), TaggingTests.P("@n", "VENDOR" & code))
        Dim day As New Date(2026, 6, 15)
        ' Received 5 pieces, 20 g; returned (PR) 1 piece, 2 g; sold 2 pieces, 7.5 g.
        TaggingTests.Exec(conset.TRANDB, "insert into DPurchase (CusCode,SubCode,RecIss,Trantype,flag,Pieces,Weight,RDate,Branch) values (@c,@c,'R','PU','D',5,20,@d,1)", TaggingTests.P("@c", code), TaggingTests.P("@d", day))
        TaggingTests.Exec(conset.TRANDB, "insert into DPurchase (CusCode,SubCode,RecIss,Trantype,flag,Pieces,Weight,RDate,Branch) values (@c,@c,'I','PR','D',1,2,@d,1)", TaggingTests.P("@c", code), TaggingTests.P("@d", day))
        TaggingTests.Exec(conset.TRANDB, "insert into Sales (maker,SubCode,RecIss,BillType,Pieces,Weight,RDate,Branch) values (@c,@c,'I','SA',2,7.5,@d,1)", TaggingTests.P("@c", code), TaggingTests.P("@d", day))
        ' MnuPurSalCompareReport_Click
        main.Picture1.Visible = False
        Dim Forms = Global.OBVITO.My.MyProject.Forms
        If Forms.FrmPurSalesCompareReport.Visible = False Then Forms.FrmPurSalesCompareReport.Show() Else Forms.FrmPurSalesCompareReport.WindowState = FormWindowState.Normal
        Dim f As FrmPurSalesCompareReport = Forms.FrmPurSalesCompareReport
        Try
            f.DtpFrDate.Value = day
            f.DtpToDate.Value = day
            f.CmbParty.Text = "VENDOR" & code & "`" & code
            TaggingTests.Invoke(f, "CmdView_Click", f.CmdView, EventArgs.Empty)
            Dim m = f.Msf
            Dim item As Integer = -1
            For r As Integer = 1 To m.Rows.Count - 1
                If Val(m.Item(r, 0)) = 1 Then item = r
            Next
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
        TaggingTests.Exec(conset.MAINDB, "insert into Customer (CusCode,CusName,Category) values (@c,@n,'SMITH')", TaggingTests.P("@c", code), TaggingTests.P("@n", "SUPPLIER" & code))
        TaggingTests.Exec(conset.TRANDB, "insert into AcHeadMaster (CusCode,Metals,de) values (@c,'GOLD','N')", TaggingTests.P("@c", code))
        TaggingTests.NewProduct(code, "ORN" & code)
        TaggingTests.Exec(conset.MAINDB, "insert into Category (Categorycode,CategoryName,PurchaseCode,PurTaxCode) values (@c,@c,1,2)", TaggingTests.P("@c", "C" & code))
        TaggingTests.Exec(conset.MAINDB, "update Product set Category=@c where ProCode=@p", TaggingTests.P("@c", "C" & code), TaggingTests.P("@p", code))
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
                TaggingTests.Key(f, "CmbProduct_KeyDown", f.CmbProduct, Keys.Escape)
                Assert.Equal({"Invalid Party Name"}, a.Shown.ToArray())
            End Using
            f.CmbParty.Text = "SUPPLIER" & code & "`" & code
            f.CboTrantype.Text = "PURCHASE`PU"
            f.TxtBillNo.Text = "INV" & code
            f.CmbProduct.Text = "ORN" & code & "`" & code
            f.CmbSubProduct.Text = "ORN" & code & " SUB`" & code
            f.TxtPieces.Text = "2" : f.TxtWeight.Text = "10" : f.TxtNetWt.Text = "10"
            f.TxtPurity.Text = "91.6" : f.TxtPureWeight.Text = "9.16"
            f.TxtRate.Text = "50" : f.TxtAmount.Text = "458" : f.TxtTotal.Text = "458"
            TaggingTests.Key(f, "TxtRemarks_KeyDown", f.TxtRemarks, Keys.Enter)
            Assert.Equal(1, f.LstAdd.Items.Count)
            Using a As New Answers("Yes", "OK", "No")
                TaggingTests.Key(f, "CmbProduct_KeyDown", f.CmbProduct, Keys.Escape)
                Assert.Contains(a.Shown, Function(t) t.StartsWith("Receipt No : "))
            End Using
            Dim d As DataRow = Rows(conset.TRANDB, "select * from DPurchase where CusCode=@c", P("@c", code)).Rows(0)
            Assert.Equal({"R", "D", "ORNAMENTS RECEIPTS / ISSUE", "PU", "INV" & code}, {d("RecIss"), d("flag"), d("EntryPoint"), d("Trantype"), d("InvoiceNo")})
            Assert.Equal({2D, 10D, 9.16D, 458D}, {CDec(d("Pieces")), CDec(d("Weight")), CDec(d("PureWeight")), CDec(d("TotalAmt"))})
            Assert.Equal(CDbl(d("RecIssNo")), CDbl(Scalar(conset.TRANDB, "select DPurRecNo from BControl")))
            Assert.Equal(458D, CDec(Scalar(conset.TRANDB, "select sum(Amount) from OutStanding where CusCode=@c and RecIss='R' and BillNo=@b", P("@c", code), P("@b", d("BillNo")))))
            ' The entry as FrmSmithDetails opens it: the view narrowed to it.
            f.TxtFilters.Text = " and isnull(D.CusCode,0)=" & code & " "
            f.CmdView_Click(f.CmdView, EventArgs.Empty)
            Assert.Equal("SUPPLIER" & code, CStr(f.Msf.Item(1, "CusName")))
            Assert.Equal(458.0, Val(f.Msf.Item(1, "BalanceAmt")))
        Finally
            f.Close()
        End Try
    End Sub

End Class
