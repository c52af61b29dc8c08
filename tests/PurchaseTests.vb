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

End Class
