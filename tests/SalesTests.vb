Imports System.Data.SqlClient
Imports OBVITO

' The sales bill (FrmSales), opened as MnuSales and MnuCashSales open it, behind the licence
' check (StartTests.MainWindow). Each test makes its own item, tag, staff and accounts, bills
' them and reads back only its own bill.
Public Class SalesTests
    Private Const Tran As String = "DDDDD2627"
    Private Const Main As String = "DDDDDMAIN"

    ''' <summary>The bill date: the date session the screen takes its date from.</summary>
    Private Shared Function Today() As Date
        Return CDate(Scalar(Tran, "select max(CurDate) from DateSession where ProjectCode=4"))
    End Function

    ''' <summary>
    ''' A gold item n (category, rate of the day 5000 a gram) with tag T{n} of 10 g in stock at
    ''' branch 1, a staff S{n}, and the cash account; returns the tag.
    ''' </summary>
    Private Shared Function Stock(ByVal n As Integer) As String
        SalesReportTests.Item(n)
        Exec(Main, "insert into Category (Categorycode,CategoryName,Tax,SalesCode,SalTaxCode,PurchaseCode,PurTaxCode,SalReturnCode,SalRetTaxCode,Active) values (@c,@c,3,@n,@n,@n,@n,@n,@n,'Y')", P("@c", "C" & n), P("@n", n))
        Exec(Main, "update Product set Category=@c where Procode=@n", P("@c", "C" & n), P("@n", n))
        Exec(Main, "update StockType set Purchase='Y' where StockTypeCode=@n", P("@n", n))
        Exec(Main, "insert into MarketRate (IDate,StockTypeCode,SRate,CRate,de) values (@d,@n,5000,4500,'N')", P("@d", Today()), P("@n", n))
        Exec(Main, "insert into Operator (Oper_Code,Oper_ShName,OperName,CusCode,de,Retd) values (@n,@s,@s,@n,'N','N')", P("@n", n), P("@s", "S" & n))
        For Each code As String In New String() {"CASHCODE", "CREDITCODE"}
            If Exec(Main, "update PARAMCONTROL set paramlong=9 where paramcode=@c", P("@c", code)) = 0 Then Exec(Main, "insert into PARAMCONTROL (paramcode,paramlong) values (@c,9)", P("@c", code))
        Next
        If Scalar(Main, "select count(*) from Category where Categorycode='GWOUT'") = 0 Then
            Exec(Main, "insert into Category (Categorycode,CategoryName,Tax,PurchaseCode,PurTaxCode,Active) values ('GWOUT','OLD GOLD',0,9,9,'Y')")
        End If
        Exec(Tran, "insert into Taged (TagId,SubCode,Procode,Branch,Pieces,GrsWeight,NetWeight,RDate,de) values (@t,@n,@n,1,1,10,10,@d,'N')", P("@t", "T" & n), P("@n", n), P("@d", Today()))
        Return "T" & n
    End Function

    ''' <summary>The sales bill as the menu opens it (answering its date message).</summary>
    Private Shared Function Bill(ByVal f As MainForm) As FrmSales
        Dim s As FrmSales = Global.OBVITO.My.MyProject.Forms.FrmSales
        Using New Answers("OK")
            OpenAsMenu(f, s)
        End Using
        Return s
    End Function

    ''' <summary>Enters the tag on a new sales line, as F6 and Enter in the grid do.</summary>
    Private Shared Sub Line(ByVal s As FrmSales, ByVal tag As String)
        Using New Answers("OK")
            Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, New KeyEventArgs(Keys.F6))
            s.MsfSA(s.MsfSA.Row, 78) = tag
            Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, Enter())
        End Using
    End Sub

    ''' <summary>Enters the tag on a sales line and the staff, then saves (no print).</summary>
    Private Shared Function Sell(ByVal s As FrmSales, ByVal tag As String, ByVal staff As String) As Answers
        Line(s, tag)
        s.TxtStaffName.Text = staff
        Dim b As New Answers("Yes", "No")
        Run(s, "cmdSave_Click", s.cmdSave, EventArgs.Empty)
        b.Dispose()
        Return b
    End Function

    ''' <summary>
    ''' The cash-sales menu item opens the bill as the sales menu item does (MnuCashSales and
    ''' MnuSales both show FrmSales): a tagged item sold for cash, then read back by Show.
    ''' </summary>
    <Fact>
    Public Sub CashSaleOfATaggedItemIsReadBackByShow()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim tag As String = Stock(n)
        Dim s As FrmSales = Bill(f)
        Try
            Dim a As Answers = Sell(s, tag, "S" & n)
            Dim sale As DataTable = Rows(Tran, "select RefNo,RecIssNo,Total,RecIss,EntryPoint from Sales where TagId=@t and isnull(de,'')<>'Y'", P("@t", tag))
            Assert.True(sale.Rows.Count = 1, String.Join(" | ", a.Shown))
            Dim refNo As Object = sale.Rows(0)("RefNo")
            Assert.Equal("I", CStr(sale.Rows(0)("RecIss")))
            ' 10 g at 5000 with 3% tax, paid in cash; the tag has left the stock.
            Assert.Equal(51500D, CDec(sale.Rows(0)("Total")))
            Assert.Equal(51500D, CDec(Scalar(Tran, "select sum(Amount) from Collection where RefNo=@r and Flag='C' and RecIss='I'", P("@r", refNo))))
            Assert.Equal(refNo, Scalar(Tran, "select IRefNo from Taged where TagId=@t", P("@t", tag)))

            ' Show lists the bill; moving to it shows its line and its cash.
            s.RadioShow.Checked = True
            Run(s, "RadioShow_Click", s.RadioShow, EventArgs.Empty)
            Dim row As Integer = -1
            For i As Integer = 1 To s.MsfView.Rows.Count - 1
                If Val(s.MsfView(i, "RefNo") & "") = CDbl(refNo) Then row = i
            Next
            Assert.True(row > 0)
            s.MsfView.Row = row
            Assert.Equal(tag, CStr(s.DataSalView.Item("TagId", 0).Value))
            Assert.Equal(51500D, CDec(s.DataColl.Item("Amounts", 0).Value))
            ' An amount range that leaves its total out does not list it.
            s.TxtFrAmt.Text = "1" : s.TxtToAmt.Text = "100"
            Run(s, "RadioShow_Click", s.RadioShow, EventArgs.Empty)
            For i As Integer = 1 To s.MsfView.Rows.Count - 1
                Assert.NotEqual(CDbl(refNo), Val(s.MsfView(i, "RefNo") & ""))
            Next
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' A loose (non-tagged) item held in two branches: its line on this branch's bill shows the
    ''' pieces and weight that this branch holds, not both branches' together.
    ''' </summary>
    <Fact>
    Public Sub LooseItemLineShowsOnlyThisBranchsStock()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Stock(n)
        For Each b As Integer In New Integer() {1, 2}
            Exec(Tran, "insert into NonTaged (TagId,SubCode,Procode,Branch,Pieces,GrsWeight,NetWeight,RecIss,RDate,de) values (@t,@n,@n,@b,@b*2,@b*4,@b*4,'R',@d,'N')", P("@t", "N" & n), P("@n", n), P("@b", b), P("@d", Today()))
        Next
        Dim s As FrmSales = Bill(f)
        Try
            Line(s, "N" & n)
            Assert.Equal("2", s.TxtPcs.Text)
            Assert.Equal("4.000", s.TxtGrsWt.Text)
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' A bill saved with Print = Yes: the bill's text is written to SKBill.txt and handed to the
    ''' printer (SKBill.Bat, whose run the printer's stand-in lets return), and the screen is
    ''' cleared for the next bill.
    ''' </summary>
    <Fact>
    Public Sub ABillPrintedOnSavingLeavesItsTextAndANewBill()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim tag As String = Stock(n)
        Dim s As FrmSales = Bill(f)
        Try
            IO.File.Delete(conset.SKCurDir & "/SKBill.txt")
            Line(s, tag)
            s.TxtStaffName.Text = "S" & n
            Using a As New Answers("Yes", "Yes", "No")
                Run(s, "cmdSave_Click", s.cmdSave, EventArgs.Empty)
                Assert.Equal(2, a.Shown.Count)
                Assert.StartsWith("Saved Bill No", a.Shown(1))
            End Using
            ' The bill's line (item T{n}, 10 g at 5000) and its total with 3% tax.
            Dim text As String() = IO.File.ReadAllLines(conset.SKCurDir & "/SKBill.txt")
            Assert.Contains(text, Function(l) l.Contains(tag) And l.Contains("10.000") And l.EndsWith(" 50000.00"))
            Assert.Contains(text, Function(l) l.EndsWith(Space(20) & "51500.00"))
            ' A new bill: no lines, no staff.
            Assert.Equal(1, s.MsfSA.Rows.Count)
            Assert.Equal("", s.TxtStaffName.Text)
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub BillWithOldGoldPurchaseAndSalesReturnSaves()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim first As String = Stock(n)
        Dim s As FrmSales = Bill(f)
        Try
            Sell(s, first, "S" & n)
            Dim firstBill As Object = Scalar(Tran, "select RecIssNo from Sales where TagId=@t and isnull(de,'')<>'Y'", P("@t", first))
            Exec(Tran, "insert into Taged (TagId,SubCode,Procode,Branch,Pieces,GrsWeight,NetWeight,RDate,de) values (@t,@n,@n,1,1,10,10,@d,'N')", P("@t", "U" & n), P("@n", n), P("@d", Today()))
            Line(s, "U" & n)
            ' Old gold taken in exchange: 4 g at the day's buying rate of 4500.
            Run(s, "MsfPU_KeyDown", s.MsfPU, New KeyEventArgs(Keys.F3))
            s.MsfPU(s.MsfPU.Row, 1) = "ST" & n : s.MsfPU(s.MsfPU.Row, 2) = "EXCHANGE" : s.MsfPU(s.MsfPU.Row, 3) = "By Rate"
            s.CboMethod.Text = "By Rate"
            s.MsfPU.Col = 3 : Run(s, "MsfPU_KeyDown", s.MsfPU, Enter())
            s.MsfPU(s.MsfPU.Row, 5) = 1 : s.MsfPU(s.MsfPU.Row, 6) = 4 : s.MsfPU(s.MsfPU.Row, 8) = 91.6
            Using New Answers("No")
                s.MsfPU.Col = 8 : Run(s, "MsfPU_KeyDown", s.MsfPU, Enter())
            End Using
            Run(s, "MsfPU_Leave", s.MsfPU, EventArgs.Empty)
            ' The first bill's item comes back: listed by its bill number, picked with Space.
            s.TxtSRBillNo.Text = CStr(firstBill)
            s.DtpSRFrDate.Value = Today() : s.DtpSRToDate.Value = Today()
            Run(s, "cmdSR_Click", s.cmdSR, EventArgs.Empty)
            s.MsfSRDetails.Row = s.MsfSRDetails.Rows.Count - 1
            Run(s, "MsfSRDetails_KeyDown", s.MsfSRDetails, New KeyEventArgs(Keys.Space))
            Run(s, "MsfSRDetails_KeyDown", s.MsfSRDetails, Enter())
            Run(s, "MsfSR_Leave", s.MsfSR, EventArgs.Empty)
            s.TxtStaffName.Text = "S" & n
            Using a As New Answers("Yes", "No")
                Run(s, "cmdSave_Click", s.cmdSave, EventArgs.Empty)
                Dim refNo As Object = Scalar(Tran, "select RefNo from Sales where TagId=@t and RecIss='I' and isnull(de,'')<>'Y'", P("@t", "U" & n))
                Assert.True(refNo IsNot Nothing, String.Join(" | ", a.Shown))
                Dim lines As DataTable = Rows(Tran, "select BillType,RecIss,Total,TagId from Sales where RefNo=@r and RecIss='R' order by BillType", P("@r", refNo))
                Assert.Equal(2, lines.Rows.Count)
                Assert.Equal(18000D, CDec(lines.Rows(0)("Total")))
                Assert.Equal("SR", CStr(lines.Rows(1)("BillType")))
                Assert.Equal(first, CStr(lines.Rows(1)("TagId")))
                ' 51500 sold less 18000 of old gold and 51500 returned: 18000 paid out in cash.
                Assert.Equal(18000D, CDec(Scalar(Tran, "select sum(Amount) from Collection where RefNo=@r and Flag='C' and RecIss='R'", P("@r", refNo))))
            End Using
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    ''' <summary>Picks the item of a code list ("name`code") with the given code.</summary>
    Private Shared Sub Pick(ByVal c As ComboBox, ByVal code As Integer)
        For i As Integer = 0 To c.Items.Count - 1
            If Trim(Mid(c.Items(i).ToString(), InStr(c.Items(i).ToString(), "`") + 1)) = CStr(code) Then c.SelectedIndex = i : Exit Sub
        Next
        Assert.True(False, "no item " & code & " in " & c.Name)
    End Sub

    <Fact>
    Public Sub BillPaidByCardAndChequeWritesTheOutstandingBalance()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim tag As String = Stock(n)
        Exec(Main, "insert into BankMaster (Code,BankAcCode,BankName,Active,flag,CommissionAcCode) values (@n,@n,@c,'Y','R',9),(@m,@m,@b,'Y','Q',9)", P("@n", n), P("@c", "CARD" & n), P("@m", n + 1), P("@b", "BANK" & n))
        Exec(Main, "insert into Customer (cuscode,CusName,Cell,PrivilegeId,de) values (@n,@c,@p,@v,'N')", P("@n", n), P("@c", "CUSTOMER" & n), P("@p", "9" & n), P("@v", "P" & n))
        Dim s As FrmSales = Bill(f)
        Try
            Line(s, tag)
            s.TxtCell.Text = "9" & n
            Run(s, "TxtCell_KeyDown", s.TxtCell, Enter())
            ' 20000 by card, 20000 by cheque, the rest (11500) on credit.
            Pick(s.CboCreditCard, n)
            Run(s, "CboCreditCard_KeyDown", s.CboCreditCard, Enter())
            s.TxtCreditCardNo.Text = "4111" : s.TxtCreditCardAmt.Text = "20000"
            Run(s, "TxtCreditCardAmt_KeyDown", s.TxtCreditCardAmt, Enter())
            Run(s, "CboCreditCard_KeyDown", s.CboCreditCard, New KeyEventArgs(Keys.Escape))
            Pick(s.CboBank, n + 1)
            Run(s, "CboBank_KeyDown", s.CboBank, Enter())
            s.TxtChqNo.Text = "C" & n : s.TxtChqAmt.Text = "20000"
            Run(s, "TxtChqAmt_KeyDown", s.TxtChqAmt, Enter())
            Run(s, "CboBank_KeyDown", s.CboBank, New KeyEventArgs(Keys.Escape))
            s.TxtCreditBalance.Text = "11500"
            s.TxtStaffName.Text = "S" & n : s.TxtCrStaff.Text = "S" & n
            Using a As New Answers("Yes", "No")
                Run(s, "cmdSave_Click", s.cmdSave, EventArgs.Empty)
                Dim refNo As Object = Scalar(Tran, "select RefNo from Sales where TagId=@t and isnull(de,'')<>'Y'", P("@t", tag))
                Assert.True(refNo IsNot Nothing, String.Join(" | ", a.Shown))
                Dim pay As DataTable = Rows(Tran, "select Flag,Amount,ChqNo from Collection where RefNo=@r and RecIss='I' order by Flag", P("@r", refNo))
                Assert.Equal(3, pay.Rows.Count)
                Assert.Equal("CR|11500.00|", pay.Rows(0)("Flag") & "|" & pay.Rows(0)("Amount") & "|" & pay.Rows(0)("ChqNo"))
                Assert.Equal("Q|20000.00|C" & n, pay.Rows(1)("Flag") & "|" & pay.Rows(1)("Amount") & "|" & pay.Rows(1)("ChqNo"))
                Assert.Equal("R|20000.00|4111", pay.Rows(2)("Flag") & "|" & pay.Rows(2)("Amount") & "|" & pay.Rows(2)("ChqNo"))
                ' The credit is the customer's outstanding balance.
                Assert.Equal(11500D, CDec(Scalar(Tran, "select sum(case when RecIss='I' then Amount else -Amount end) from OutStanding where CusCode=@c and isnull(de,'')<>'Y'", P("@c", n))))
            End Using
            ' The sale earns the customer its total in points, as the privilege lookup reads them.
            s.TxtPrivilegeID.Text = "P" & n
            Using New Answers("No")
                Run(s, "TxtPrivilegeID_KeyDown", s.TxtPrivilegeID, Enter())
            End Using
            Assert.Equal("51500.00", s.LblPrivilege.Text)
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub TagAlreadySoldIsRefusedOnTheNextBill()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim tag As String = Stock(n)
        Dim s As FrmSales = Bill(f)
        Try
            Sell(s, tag, "S" & n)
            Using a As New Answers("OK")
                Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, New KeyEventArgs(Keys.F6))
                s.MsfSA(s.MsfSA.Row, 78) = tag
                Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, Enter())
                Assert.Contains("TagNo is Not Valid One", a.Shown)
            End Using
            Run(s, "MsfSA_Leave", s.MsfSA, EventArgs.Empty)
            Assert.Equal(0, s.LstSales.Items.Count)
            Assert.Equal(1, CInt(Scalar(Tran, "select count(*) from Sales where TagId=@t", P("@t", tag))))
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' The customer's ID shows the stored time of the last visit, and F3 totals the customer's
    ''' bills to the grams' three places.
    ''' </summary>
    <Fact>
    Public Sub CustomerIdShowsTheLastVisitAndTheBillsWeight()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim visit As New Date(2026, 5, 4, 9, 15, 0)
        Exec(Main, "insert into Customer (cuscode,CusName,Oper_ShName,LastVisitTime,de) values (@n,@c,@c,@v,'N')", P("@n", n), P("@c", "C" & n), P("@v", visit))
        For Each w As Decimal In {1.234D, 2.345D}
            Exec(Tran, "insert into Sales (RecIss,RDate,de,RefNo,RecIssNo,BillNo,EntryPoint,YearControl,Branch,TCusCode,Pieces,Weight,Total) values ('I',@d,'N',@r,@r,@r,'SALES','2627',1,@n,1,@w,100)", P("@d", Today()), P("@r", n + CInt(w)), P("@n", n), P("@w", w))
        Next
        Dim s As FrmSales = Bill(f)
        Try
            s.TxtCusID.Text = "C" & n
            Using New Answers("OK")
                Run(s, "TxtCusID_KeyDown", s.TxtCusID, Enter())
                Assert.Equal(Format(visit, "dd/MMM/yyyy hh:mm tt"), s.TxtLastVisitDate.Text)
                Run(s, "TxtCusID_KeyDown", s.TxtCusID, New KeyEventArgs(Keys.F3))
            End Using
            Dim g As C1.Win.C1FlexGrid.C1FlexGrid = s.MsfCustomerDetails
            Assert.Equal("TOTAL ( 2 )|3.579", g(g.Rows.Count - 1, 2) & "|" & g(g.Rows.Count - 1, 3))
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub NewCustomerFromTheBillIsSavedAndHandedBack()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim s As FrmSales = Bill(f)
        Try
            Run(s, "cmdNewAddress_Click", s.cmdNewAddress, EventArgs.Empty)
            Dim c As frmCustomerForm = Global.OBVITO.My.MyProject.Forms.frmCustomerForm
            ' A customer without a name is refused.
            Using a As New Answers("OK")
                Run(c, "CmdSave_Click", c.CmdSave, EventArgs.Empty)
                Assert.Contains("Invalid Customer Name", a.Shown)
            End Using
            c.TxtName.Text = "NEW" & n : c.TxtAddress1.Text = "MAIN ROAD" : c.TxtCellNo.Text = "8" & n
            Using New Answers("OK")
                Run(c, "CmdSave_Click", c.CmdSave, EventArgs.Empty)
            End Using
            Dim code As Object = Scalar(Main, "select cuscode from Customer where Cell=@c and CusName=@n and Add1='MAIN ROAD'", P("@c", "8" & n), P("@n", "NEW" & n))
            Assert.NotNull(code)
            Assert.Equal(CStr(code), s.TxtCusCode.Text)
            Assert.Equal("8" & n, s.TxtCell.Text)
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub StoneLineOfAStoneWithoutACategoryIsAddedToTheBill()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim tag As String = Stock(n)
        ' A stone product whose category has no Category record.
        Exec(Main, "insert into Product (Procode,Active,Metal,ProName) values (@n,'Y','T',@s)", P("@n", n + 300000), P("@s", "STONE" & n))
        Dim s As FrmSales = Bill(f)
        Try
            Line(s, tag)
            Dim before As Integer = s.LstSt.Items.Count
            s.CboStProcode.Text = "STONE" & n & "`" & (n + 300000)
            s.TxtStPcs.Text = "2" : s.TxtStWt.Text = "0.5" : s.CboPCW.Text = "GRAM" : s.TxtStAmtWOTax.Text = "300"
            Run(s, "TxtStAmt_KeyDown", s.TxtStAmt, Enter())
            Assert.Equal(before + 1, s.LstSt.Items.Count)
            Assert.Equal("300.00", s.LstSt.Items(before).SubItems(18).Text)
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' A sales-return row dropped with Delete takes its stones (the returned bill's SalesStone
    ''' rows, listed in LstPurStone) out with it.
    ''' </summary>
    <Fact>
    Public Sub SalesReturnRowDeletedTakesItsStonesOut()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim tag As String = Stock(n)
        Exec(Main, "insert into Product (Procode,Active,Metal,ProName) values (@n,'Y','T',@s)", P("@n", n + 300000), P("@s", "STONE" & n))
        Dim s As FrmSales = Bill(f)
        Try
            Sell(s, tag, "S" & n)
            Dim sale As DataRow = Rows(Tran, "select BillNo,RefNo,RDate,StoneLine,RecIssNo,SerNo from Sales where TagId=@t and isnull(de,'')<>'Y'", P("@t", tag)).Rows(0)
            Exec(Tran, "insert into SalesStone (BillNo,RefNo,RDate,RecIss,StoneLine,StoneProCode,TagId,RecIssNo,SerNo,Pieces,GrsWeight,Amount,Total,de) values (@b,@r,@d,'I',@l,@p,@t,@i,@s,1,0.5,300,300,'N')",
                 P("@b", sale("BillNo")), P("@r", sale("RefNo")), P("@d", sale("RDate")), P("@l", sale("StoneLine")), P("@p", n + 300000), P("@t", tag), P("@i", sale("RecIssNo")), P("@s", sale("SerNo")))
            s.TxtSRBillNo.Text = CStr(sale("RecIssNo"))
            s.DtpSRFrDate.Value = Today() : s.DtpSRToDate.Value = Today()
            Run(s, "cmdSR_Click", s.cmdSR, EventArgs.Empty)
            s.MsfSRDetails.Row = s.MsfSRDetails.Rows.Count - 1
            Run(s, "MsfSRDetails_KeyDown", s.MsfSRDetails, New KeyEventArgs(Keys.Space))
            Run(s, "MsfSRDetails_KeyDown", s.MsfSRDetails, Enter())
            Assert.Equal(1, s.LstPurStone.Items.Count)
            s.MsfSR.Row = s.MsfSR.Rows.Count - 1
            Run(s, "MsfSR_KeyDown", s.MsfSR, New KeyEventArgs(Keys.Delete))
            Assert.Equal(1, s.MsfSR.Rows.Count)
            Assert.Equal(0, s.LstPurStone.Items.Count)
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' A chit discount on a cash bill, with no chit discount account set in ParamControl, is
    ''' refused; it is not posted to the cash account.
    ''' </summary>
    <Fact>
    Public Sub ChitDiscountWithoutItsAccountIsNotPostedToCash()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim tag As String = Stock(n)
        Assert.Equal(0, CInt(Scalar(Main, "select count(*) from PARAMCONTROL where paramcode='CHITDISCOUNTCODE' and isnull(paramlong,0)<>0")))
        Dim s As FrmSales = Bill(f)
        Try
            Line(s, tag)
            s.TxtChitDiscount.Text = "500"
            Run(s, "calcS")
            Run(s, "CashFill")
            Using a As New Answers("OK")
                Run(s, "TxtBalance_KeyDown", s.TxtBalance, Enter())
                Assert.Contains("Please Fill ParamControl Set CHIT DISCOUNT Account Code", a.Shown)
            End Using
            For Each It As ListViewItem In s.LstCollection.Items
                Assert.NotEqual("CHD", It.SubItems(3).Text)
            Next
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    ''' <summary>An advance picked with Enter counts in the bill's advance at once.</summary>
    <Fact>
    Public Sub AdvancePickedWithEnterCountsInTheAdvance()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Exec(Tran, "insert into OutStanding (CusCode,Flag,RecIss,Amount,BillNo,RecIssNo,RDate,de) values (@n,'AD','R',1500,@b,1,@d,'N')", P("@n", n), P("@b", "A" & n), P("@d", Today()))
        Dim s As FrmSales = Bill(f)
        Try
            s.TxtCusCode.Text = CStr(n)
            Run(s, "TxtAdvance_DoubleClick", s.TxtAdvance, EventArgs.Empty)
            Assert.Equal(2, s.MsfAdvance.Rows.Count)
            s.MsfAdvance.Row = 1
            Run(s, "MsfAdvance_KeyDown", s.MsfAdvance, Enter())
            Assert.Equal(1500.0, Val(s.TxtAdvance.Text))
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    ''' <summary>Enter on the stone list with no line selected changes nothing.</summary>
    <Fact>
    Public Sub EnterOnTheStoneListWithoutASelectedLineChangesNothing()
        Dim f As MainForm = StartTests.MainWindow()
        Dim s As FrmSales = Bill(f)
        Try
            Run(s, "LstSt_KeyDown", s.LstSt, Enter())
            Assert.Equal(0, s.LstSt.Items.Count)
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    ''' <summary>The coins counted in the cash denominations go into the coin line and the total.</summary>
    <Fact>
    Public Sub CoinsCountedGoIntoTheDenominationTotal()
        Dim f As MainForm = StartTests.MainWindow()
        Dim s As FrmSales = Bill(f)
        Try
            s.TxtQtyCoin.Text = "25"
            Run(s, "TxtQtyCoin_Leave", s.TxtQtyCoin, EventArgs.Empty)
            Assert.Equal("25.00", s.TxtTotCoins.Text)
            Assert.Equal("25.00", s.TxtTotalAmt.Text)
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' F7 on the estimate time shows the bill's purchase-cost total after the password of its
    ''' setting (PURCHASECOSTPASSWORD): a changed word is taken and the old one refused.
    ''' </summary>
    <Fact>
    Public Sub CostTotalTakesThePasswordOfItsSetting()
        Dim f As MainForm = StartTests.MainWindow()
        Dim s As FrmSales = Bill(f)
        Dim old As Object = Scalar(Main, "select ParamText from PARAMCONTROL where ParamCode='PURCHASECOSTPASSWORD'")
        Try
            Exec(Main, "update PARAMCONTROL set ParamText='NEWCOST' where ParamCode='PURCHASECOSTPASSWORD'")
            Using a As New Answers("OK")
                Using pass As Timer = Password("newcost")
                    Run(s, "TxtEstTime_KeyDown", s.TxtEstTime, New KeyEventArgs(Keys.F7))
                End Using
                Using pass As Timer = Password(CStr(old))
                    Run(s, "TxtEstTime_KeyDown", s.TxtEstTime, New KeyEventArgs(Keys.F7))
                End Using
                Assert.Equal(New String() {"Total : 0.00", "Invalid Password"}, a.Shown.ToArray())
            End Using
        Finally
            Exec(Main, "update PARAMCONTROL set ParamText=@t where ParamCode='PURCHASECOSTPASSWORD'", P("@t", old))
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub
End Class
