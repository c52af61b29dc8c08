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
        Exec(Main, "insert into MarketRate (IDate,StockTypeCode,SRate,de) values (@d,@n,5000,'N')", P("@d", Today()), P("@n", n))
        Exec(Main, "insert into Operator (Oper_Code,Oper_ShName,OperName,CusCode,de,Retd) values (@n,@s,@s,@n,'N','N')", P("@n", n), P("@s", "S" & n))
        For Each code As String In New String() {"CASHCODE", "CREDITCODE"}
            If Exec(Main, "update PARAMCONTROL set paramlong=9 where paramcode=@c", P("@c", code)) = 0 Then Exec(Main, "insert into PARAMCONTROL (paramcode,paramlong) values (@c,9)", P("@c", code))
        Next
        Exec(Tran, "insert into Taged (TagId,SubCode,Procode,Branch,Pieces,GrsWeight,NetWeight,RDate,de) values (@t,@n,@n,1,1,10,10,@d,'N')", P("@t", "T" & n), P("@n", n), P("@d", Today()))
        Return "T" & n
    End Function

    ''' <summary>The sales bill as the menu opens it (answering its date message).</summary>
    Private Shared Function Bill(ByVal f As MainForm) As FrmSales
        TaggingTests.PhotosForNativeGdi()
        Dim s As FrmSales = Global.OBVITO.My.MyProject.Forms.FrmSales
        Using New Answers("OK")
            OpenAsMenu(f, s)
        End Using
        Return s
    End Function

    ''' <summary>Enters the tag on a sales line and the staff, then saves (no print).</summary>
    Private Shared Function Sell(ByVal s As FrmSales, ByVal tag As String, ByVal staff As String) As Answers
        Dim a As New Answers("OK")
        ' F6 opens a new sales line at its tag column; Enter there looks the tag up.
        Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, New KeyEventArgs(Keys.F6))
        s.MsfSA(s.MsfSA.Row, 78) = tag
        Run(s, "MsfSalEstimate_KeyDown", s.MsfSA, Enter())
        a.Dispose()
        s.TxtStaffName.Text = staff
        Dim b As New Answers("Yes", "No")
        Run(s, "cmdSave_Click", s.cmdSave, EventArgs.Empty)
        b.Dispose()
        b.Shown.InsertRange(0, a.Shown)
        Return b
    End Function

    <Fact>
    Public Sub TaggedItemSoldForCashIsReadBackByShow()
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
        Finally
            Using New Answers("Yes")
                s.Close()
            End Using
        End Try
    End Sub
End Class

