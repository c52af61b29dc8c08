Imports System.Data.SqlClient
Imports System.Linq
Imports OBVITO

' Customer, staff & CRM: each screen opened as its menu handler opens it, behind the
' licence check (StartTests.MainWindow), against the shared databases. Each test writes rows with
' its own numbers (a branch, staff or customer of its own) and reads back only those.
Public Class CustomerTests

    ''' <summary>A sale (RecIss I) or sales return (R, bill type SR) of gold by a staff member in branch n.</summary>
    Private Shared Sub Sale(ByVal n As Integer, ByVal staff As Integer, ByVal bill As Integer, ByVal day As Date, ByVal pcs As Double, ByVal wt As Double, ByVal total As Double,
                            Optional ByVal recIss As String = "I")
        Exec(Tran, "insert into Sales (RecIss,RDate,Branch,Pieces,Weight,NetWeight,Amount,Total,RecIssNo,BillNo,BillType,Metal,SalesMan,YearControl) " &
             "values (@ri,@d,@n,@p,@w,@w,@t,@t,@b,@bn,@bt,'G',@s,'2627')",
             P("@ri", recIss), P("@d", day), P("@n", n), P("@p", pcs), P("@w", wt), P("@t", total), P("@b", bill), P("@bn", "B" & bill),
             P("@bt", If(recIss = "R", "SR", "SA")), P("@s", staff))
    End Sub

    ''' <summary>The grid rows with a cell in column col equal to text.</summary>
    Private Shared Function RowsWith(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As Integer, ByVal text As String) As List(Of Integer)
        Dim rows As New List(Of Integer)
        For i As Integer = 0 To g.Rows.Count - 1
            If Trim(CStr(g(i, col) & "")) = text Then rows.Add(i)
        Next
        Return rows
    End Function

    Private Const Tran As String = "DDDDD2627"

    ''' <summary>Customer n: code n, ID C{n}, name CUS{n}, mobile 9{n}, of category CUSTOMER.</summary>
    Private Shared Sub Customer(ByVal n As Integer)
        Exec("DDDDDMAIN", "insert into Customer (cuscode,CusName,Category,Cell,Oper_ShName,Add1,de) values (@n,@c,'CUSTOMER',@m,@i,'MAIN ROAD','N')",
             P("@n", n), P("@c", "CUS" & n), P("@m", "9" & n), P("@i", "C" & n))
    End Sub

    ''' <summary>
    ''' A line of customer n's account (Outstanding) on bill B{bill} of branch 1, as the sales bill
    ''' writes it: an issue (I, a credit sale) or a receipt (R).
    ''' </summary>
    Private Shared Sub Due(ByVal n As Integer, ByVal bill As Integer, ByVal day As Date, ByVal recIss As String, ByVal amount As Double, Optional ByVal dueDate As Object = Nothing)
        Exec(Tran, "insert into OutStanding (BillNo,CusCode,RDate,RecIss,Amount,RecIssNo,refno,yearcontrol,Branch,Flag,EntryPoint,DueDate,de) " &
             "values (@b,@n,@d,@r,@a,@no,@no,'2627',1,'CR',@e,@dd,'N')",
             P("@b", "B" & bill), P("@n", n), P("@d", day), P("@r", recIss), P("@a", amount), P("@no", bill),
             P("@e", If(recIss = "I", "SALES", "RECEIPT")), P("@dd", If(dueDate, day)))
    End Sub

    ' ---- FrmCustomerDetail ---------------------------------------------------------------------

    <Fact>
    Public Sub CustomerDetailListsTheCustomersBillAndOpensItInTheSalesBill()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim day As New Date(2026, 6, 9)
        Customer(n)
        Exec(Tran, "insert into Sales (RecIss,RDate,Branch,Pieces,Weight,NetWeight,Total,RecIssNo,RefNo,BillNo,TagId,TCusCode,BillType,EntryPoint,YearControl,de) " &
             "values ('I',@d,1,1,10,10,5000,@n,@n,@b,@t,@n,'SA','SALES','2627','N')", P("@d", day), P("@n", n), P("@b", "B" & n), P("@t", "T" & n))
        Due(n, n - 1, day.AddDays(-3), "I", 1000)
        Due(n, n, day, "I", 5000)
        Due(n, n, day.AddDays(1), "R", 2000)
        Dim screen As FrmCustomerDetail = Global.OBVITO.My.MyProject.Forms.FrmCustomerDetail
        OpenAsMenu(f, screen)
        Try
            ' An empty customer ID is refused.
            Using a As New Answers("OK")
                screen.TxtCusID.Text = ""
                screen.CmdView.PerformClick()
                Assert.Contains("Invalid Customer ID", a.Shown)
            End Using
            screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day.AddDays(5)
            screen.TxtCusID.Text = "C" & n
            screen.CmdView.PerformClick()
            Assert.Contains("CUS" & n, screen.LstAddress.Items.Cast(Of String))
            ' The earlier bill is the opening balance; the bill of the period and its receipt follow.
            Assert.Equal("1000.00", CStr(screen.Msf(RowsWith(screen.Msf, 6, "Opening Balance")(0), 7)))
            Dim sale As Integer = RowsWith(screen.Msf, 6, "SALES")(0)
            Assert.Equal("5000.00", CStr(screen.Msf(sale, 7)))
            Assert.Equal("6000.00 Dr", CStr(screen.Msf(sale, 9)))
            Assert.Equal("4000.00 Dr", CStr(screen.Msf(RowsWith(screen.Msf, 1, "TOTAL")(0), 9)))
            ' A double-click on the bill opens it in the sales bill (which the menu has opened).
            Dim s As FrmSales = Global.OBVITO.My.MyProject.Forms.FrmSales
            Using New Answers("OK")
                OpenAsMenu(f, s)
            End Using
            Try
                screen.Msf.Row = sale
                Run(screen, "Msf_MouseDoubleClick", screen.Msf, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                Assert.True(s.RadioShow.Checked)
                Assert.Equal(1, s.MsfView.Rows.Count - 1)
                Assert.Equal(CDbl(n), Val(s.MsfView(1, "RefNo") & ""))
                Assert.Equal("B" & n, CStr(s.MsfView(1, "BillNos")))
                ' Closed, the sales bill brings the detail back through MainForm's handler.
                Assert.Equal("CUSTOMER DETAILS", conset.ReturnSet4)
            Finally
                conset.ReturnSet4 = ""
                Using New Answers("Yes")
                    s.Close()
                End Using
            End Try
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CustomerDetailOpeningCountsAnEntryWithoutRecIssAsADebitAsThePeriodDoes()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim day As New Date(2026, 6, 9)
        Customer(n)
        Due(n, n - 1, day.AddDays(-3), "", 300)
        Due(n, n, day, "I", 500)
        Dim screen As FrmCustomerDetail = Global.OBVITO.My.MyProject.Forms.FrmCustomerDetail
        OpenAsMenu(f, screen)
        Try
            screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day.AddDays(5)
            screen.TxtCusID.Text = "C" & n
            screen.CmdView.PerformClick()
            Assert.Equal("300.00", CStr(screen.Msf(RowsWith(screen.Msf, 6, "Opening Balance")(0), 7)))
            Assert.Equal("800.00 Dr", CStr(screen.Msf(RowsWith(screen.Msf, 1, "TOTAL")(0), 9)))
        Finally
            screen.Close()
        End Try
    End Sub

    ''' <summary>Answers the next date dialog (FrmMsgBox) with the given day, as Enter in its date does.</summary>
    Private Shared Function DateAnswer(ByVal day As Date) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               Dim box As FrmMsgBox = Global.OBVITO.My.MyProject.Forms.FrmMsgBox
                               If box.Visible Then
                                   t.Stop()
                                   box.DtpFrDate.Value = day
                                   Run(box, "DtpFrDate_KeyDown", box.DtpFrDate, Enter())
                               End If
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>FrmCustomerDetail as a report's drill left it (the menu item that shows it is in MainForm's handler files).</summary>
    Private Shared Function DrilledDetail(ByVal n As Integer) As FrmCustomerDetail
        Dim detail As FrmCustomerDetail = Global.OBVITO.My.MyProject.Forms.FrmCustomerDetail
        Assert.Equal("C" & n, detail.TxtCusID.Text)
        Assert.Contains("CUS" & n, detail.LstAddress.Items.Cast(Of String))
        Return detail
    End Function

    ' ---- FrmCustomerFollowUpManual, FrmCustomerFollowUpReport ---------------------------------

    <Fact>
    Public Sub FollowUpDueDateEnteredIsReportedOnThatDayAndDrillsIntoTheDetail()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim day As New Date(2026, 6, 9)
        Customer(n)
        Due(n, n, day, "I", 5000)
        Dim manual As FrmCustomerFollowUpManual = Global.OBVITO.My.MyProject.Forms.FrmCustomerFollowUpManual
        OpenAsMenu(f, manual)
        Try
            ' An unknown customer ID is refused.
            Using a As New Answers("OK")
                manual.TxtCusID.Text = "X" & n
                manual.TxtCusID_KeyDown(manual.TxtCusID, Enter())
                Assert.Contains("Invalid CustomerID", a.Shown)
            End Using
            manual.DtpToDate.Value = day.AddDays(10)
            manual.TxtCusID.Text = "C" & n
            manual.CmdView.PerformClick()
            Dim row As Integer = RowsWith(manual.Msf, 1, "C" & n)(0)
            Assert.Equal("5000.00", CStr(manual.Msf(row, 6)))
            ' F3 sets the bill's next due date.
            manual.Msf.Row = row
            Using DateAnswer(day.AddDays(5))
                Run(manual, "Msf_KeyDown", manual.Msf, New KeyEventArgs(Keys.F3))
            End Using
            Assert.Equal(day.AddDays(5), CDate(Scalar(Tran, "select max(DueDate) from OutStanding where CusCode=@n", P("@n", n))))
            ' F3 on the total line is refused.
            manual.Msf.Row = RowsWith(manual.Msf, 3, "Total")(0)
            Using a As New Answers("OK")
                Using DateAnswer(day)
                    Run(manual, "Msf_KeyDown", manual.Msf, New KeyEventArgs(Keys.F3))
                End Using
                Assert.Contains("Invaid Data", a.Shown)
            End Using
        Finally
            manual.Close()
        End Try
        Dim report As FrmCustomerFollowUpReport = Global.OBVITO.My.MyProject.Forms.FrmCustomerFollowUpReport
        OpenAsMenu(f, report)
        Try
            report.DtpToDate.Value = day.AddDays(4)
            report.CmdView.PerformClick()
            Assert.Empty(RowsWith(report.Msf, 0, "C" & n))
            report.DtpToDate.Value = day.AddDays(5)
            report.CmdView.PerformClick()
            Dim row As Integer = RowsWith(report.Msf, 0, "C" & n)(0)
            Assert.Equal("14/Jun/2026", CStr(report.Msf(row, 4)))
            Assert.Equal("5000.00", CStr(report.Msf(row, 5)))
            ' F3 on the total line is refused.
            report.Msf.Row = RowsWith(report.Msf, 2, "Total")(0)
            Using a As New Answers("OK")
                Run(report, "Msf_KeyDown", report.Msf, New KeyEventArgs(Keys.F3))
                Assert.Contains("Invaid Data", a.Shown)
            End Using
            ' A double-click shows the customer's account from the bill date.
            report.Msf.Row = row
            Run(report, "Msf_MouseDoubleClick", report.Msf, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
            Dim detail As FrmCustomerDetail = DrilledDetail(n)
            Assert.Equal("5000.00 Dr", CStr(detail.Msf(RowsWith(detail.Msf, 1, "TOTAL")(0), 9)))
        Finally
            report.Close()
        End Try
    End Sub

    ' ---- FrmCustomerSummary, FrmCustomerTransaction --------------------------------------------

    <Fact>
    Public Sub SummaryAndTransactionsForAPeriodShowOpeningIssuesReceiptsAndClosing()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim day As New Date(2026, 6, 9)
        Customer(n)
        Due(n, n, day.AddDays(-10), "I", 1000)
        Due(n, n, day, "R", 400)
        Due(n, n + 1, day.AddDays(1), "I", 200)
        Dim summary As FrmCustomerSummary = Global.OBVITO.My.MyProject.Forms.FrmCustomerSummary
        OpenAsMenu(f, summary)
        conset.ReturnSet4 = ""
        Try
            summary.DtpFrDate.Value = day : summary.DtpToDate.Value = day.AddDays(5)
            summary.CmdView.PerformClick()
            ' One line for the customer (Summary is ticked as the screen opens).
            Dim line As Integer = RowsWith(summary.Msf, 0, "C" & n).Single()
            Assert.Equal({"1000.00", "", "200.00", "400.00", "800.00"}, Enumerable.Range(6, 5).Select(Function(c) CStr(summary.Msf(line, c) & "")))
            ' With the customer's branch ticked the line stays.
            summary.CboBranch.Items.Add("BR1`1").Checked = True
            summary.CmdView.PerformClick()
            line = RowsWith(summary.Msf, 0, "C" & n).Single()
            Assert.Equal("800.00", CStr(summary.Msf(line, 10)))
            ' Enter on the total line opens nothing; on the customer's line, the detail.
            summary.Msf.Row = RowsWith(summary.Msf, 1, "TOTAL")(0)
            Run(summary, "Msf_KeyDown", summary.Msf, Enter())
            Assert.Equal("", conset.ReturnSet4)
            summary.Msf.Row = line
            Run(summary, "Msf_KeyDown", summary.Msf, Enter())
            Assert.Equal("CUSTOMER SUMMARY", conset.ReturnSet4)
            Assert.Equal("800.00 Dr", CStr(DrilledDetail(n).Msf(RowsWith(DrilledDetail(n).Msf, 1, "TOTAL")(0), 9)))
        Finally
            conset.ReturnSet4 = ""
            summary.Close()
        End Try
        Dim trans As FrmCustomerTransaction = Global.OBVITO.My.MyProject.Forms.FrmCustomerTransaction
        OpenAsMenu(f, trans)
        Try
            trans.DtpFrDate.Value = day : trans.DtpToDate.Value = day.AddDays(5)
            trans.CmdView.PerformClick()
            Dim line As Integer = RowsWith(trans.Msf, 0, "C" & n).Single()
            Assert.Equal({"1000.00", "", "200.00", "400.00", "800.00"}, Enumerable.Range(5, 5).Select(Function(c) CStr(trans.Msf(line, c) & "")))
            trans.Msf.Row = line
            Run(trans, "Msf_MouseDoubleClick", trans.Msf, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
            Assert.Equal("CUSTOMER TRANSACTION", conset.ReturnSet4)
            Assert.Equal("800.00 Dr", CStr(DrilledDetail(n).Msf(RowsWith(DrilledDetail(n).Msf, 1, "TOTAL")(0), 9)))
        Finally
            conset.ReturnSet4 = ""
            trans.Close()
        End Try
    End Sub

    ' ---- FrmCustomerTurnOverDetail ------------------------------------------------------------

    <Fact>
    Public Sub TurnOverDetailListsTheCustomersBillsOfThePeriodAndOpensOneInTheSalesBill()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim day As New Date(2026, 6, 9)
        Customer(n)
        For Each b As Object() In {New Object() {n, day, 10.5, 60000}, New Object() {n + 1, day.AddDays(2), 4.25, 25000}, New Object() {n + 2, day.AddDays(20), 1, 5000}}
            Exec(Tran, "insert into Sales (RecIss,RDate,Branch,Pieces,Weight,NetWeight,Total,RecIssNo,RefNo,BillNo,TCusCode,Metal,BillType,EntryPoint,YearControl,de) " &
                 "values ('I',@d,1,1,@w,@w,@t,@b,@b,@bn,@n,'G','SA','SALES','2627','N')", P("@d", b(1)), P("@w", b(2)), P("@t", b(3)), P("@b", b(0)), P("@bn", "B" & b(0)), P("@n", n))
        Next
        ' As MnuCustomerTurnOverDetail_Click opens it.
        Dim screen As FrmCustomerTurnOverDetail = Global.OBVITO.My.MyProject.Forms.FrmCustomerTurnOverDetail
        OpenAsMenu(f, screen)
        conset.ReturnSet4 = ""
        Try
            ' No customer picked is refused.
            Using a As New Answers("OK")
                screen.CmdView.PerformClick()
                Assert.Contains("Invalid Customer", a.Shown)
            End Using
            Assert.Equal("GOLD", screen.CboMetal.Text)
            screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day.AddDays(5)
            screen.TxtCusID.Text = "C" & n
            Run(screen, "TxtCusID_KeyDown", screen.TxtCusID, Enter())
            screen.CmdView.PerformClick()
            Assert.Equal(2, RowsWith(screen.Msf, 2, "SALES").Count)
            Dim first As Integer = RowsWith(screen.Msf, 1, CStr(n)).Single()
            Assert.Equal({"SALES", "10.500", "60000.00"}, {CStr(screen.Msf(first, 2)), CStr(screen.Msf(first, 3)), CStr(screen.Msf(first, 4))})
            Dim total As Integer = RowsWith(screen.Msf, 2, "TOTAL ( 2 )")(0)
            Assert.Equal({"14.750", "85000.00"}, {CStr(screen.Msf(total, 3)), CStr(screen.Msf(total, 4))})
            ' A double-click on the second bill opens it in the sales bill.
            Dim s As FrmSales = Global.OBVITO.My.MyProject.Forms.FrmSales
            Using New Answers("OK")
                OpenAsMenu(f, s)
            End Using
            Try
                screen.Msf.Row = RowsWith(screen.Msf, 1, CStr(n + 1)).Single()
                Run(screen, "Msf_MouseDoubleClick", screen.Msf, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                Assert.Equal(1, s.MsfView.Rows.Count - 1)
                Assert.Equal("B" & (n + 1), CStr(s.MsfView(1, "BillNos")))
                Assert.Equal("CUSTOMER TURN OVER DETAILS", conset.ReturnSet4)
            Finally
                conset.ReturnSet4 = ""
                Using New Answers("Yes")
                    s.Close()
                End Using
            End Try
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- reportform (the customer lists) ------------------------------------------------------

    ''' <summary>The customer list as MainForm's list handlers open it: rep set, the list closed and shown again.</summary>
    Private Shared Function CustomerList(ByVal f As MainForm, ByVal rep As Short) As reportform
        f.rep = rep
        Global.OBVITO.My.MyProject.Forms.reportform.Close()
        Dim list As reportform = Global.OBVITO.My.MyProject.Forms.reportform
        OpenAsMenu(f, list)
        Return list
    End Function

    <Fact>
    Public Sub CustomerListsByNameAndByOccupationKeepEqualValuesTogether()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        For Each c As Object() In {New Object() {n, "ZZLIST" & n & "B"}, New Object() {n + 1, "ZZLIST" & n & "A"}}
            Exec("DDDDDMAIN", "insert into Customer (cuscode,CusName,Category,Oper_ShName,City,de) values (@n,@c,'CUSTOMER',@i,'MADURAI','N')", P("@n", c(0)), P("@c", c(1)), P("@i", "C" & c(0)))
        Next
        For Each d As Object() In {New Object() {n, "PERSON", "ZZLIST" & n & "B", "OCC" & n}, New Object() {n + 1, "WIFE", "MEMBER" & n, "OCC" & n}, New Object() {n, "SON", "SON" & n, "ZOCC" & n}}
            Exec("DDDDDMAIN", "insert into CustomerDetails (CusCode,Person,PersonName,Occupation,de) values (@n,@p,@m,@o,'N')", P("@n", d(0)), P("@p", d(1)), P("@m", d(2)), P("@o", d(3)))
        Next
        Dim list As reportform = CustomerList(f, 6)
        Try
            Assert.Equal("CUSTOMER LIST - NAME WISE", list.Text)
            Dim a As Integer = RowsWith(list.Msf, 3, "ZZLIST" & n & "A").Single(), b As Integer = RowsWith(list.Msf, 3, "ZZLIST" & n & "B").Single()
            Assert.Equal(a + 1, b)
            Assert.Equal({"ZZLIST" & n & "A", "C" & (n + 1), "MADURAI"}, {CStr(list.Msf(a, 1)), CStr(list.Msf(a, 2)), CStr(list.Msf(a, 8))})
            list = CustomerList(f, 20)
            Assert.Equal("CUSTOMER LIST - OCCUPATION WISE", list.Text)
            ' The two persons of that occupation stand together, the son under his own.
            Dim same As List(Of Integer) = RowsWith(list.Msf, 1, "OCC" & n)
            Assert.Equal(1, same(1) - same(0))
            Assert.Equal({"PERSON", "WIFE"}, same.Select(Function(r) CStr(list.Msf(r, 4))).OrderBy(Function(p) p))
            Assert.Equal("SON" & n, CStr(list.Msf(RowsWith(list.Msf, 1, "ZOCC" & n).Single(), 5)))
        Finally
            list.Close()
        End Try
    End Sub

    ' ---- FrmCustomerDetailsMaster -------------------------------------------------------------

    <Fact>
    Public Sub CustomerDetailsMasterAddsEditsAndDeletesAPersonOfTheCustomer()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Customer(n)
        Dim screen As FrmCustomerDetailsMaster = Global.OBVITO.My.MyProject.Forms.FrmCustomerDetailsMaster
        OpenAsMenu(f, screen)
        Dim live As String = "select count(*) from CustomerDetails where CusCode=@n and isnull(de,'')<>'Y'"
        Try
            screen.TxtCusID.Text = "C" & n
            Run(screen, "TxtCusID_KeyDown", screen.TxtCusID, Enter())
            Assert.StartsWith("CUS" & n, screen.LblCustomer.Text)
            ' A person with no name is refused.
            Using a As New Answers("OK")
                screen.CboPerson.Text = "WIFE"
                screen.CmdSave.PerformClick()
                Assert.Contains("Invalid Name", a.Shown)
            End Using
            screen.TxtPersonName.Text = "Meena" & n
            screen.DtpDob.Checked = True : screen.DtpDob.Value = New Date(1990, 3, 4)
            screen.CboBloodGroup.Text = "O+" : screen.CboOccupation.Text = "TEACHER"
            Using New Answers("OK")
                screen.CmdSave.PerformClick()
            End Using
            Dim row As DataRow = Rows("DDDDDMAIN", "select Person,PersonName,DateOfBirth,WeddingDate,BloodGroup,Occupation from CustomerDetails where CusCode=@n", P("@n", n)).Rows.Cast(Of DataRow).Single()
            Assert.Equal({"WIFE", "MEENA" & n, "O+", "TEACHER"}, {row("Person"), row("PersonName"), row("BloodGroup"), row("Occupation")})
            Assert.Equal(New Date(1990, 3, 4), row("DateOfBirth"))
            Assert.Equal(DBNull.Value, row("WeddingDate"))
            ' Brought up from the list, the person is edited in place.
            screen.Msf.Row = 1
            Run(screen, "Msf_DoubleClick", screen.Msf, EventArgs.Empty)
            Assert.Equal("MEENA" & n, screen.TxtPersonName.Text)
            screen.CboOccupation.Text = "DOCTOR"
            Using New Answers("OK")
                screen.CmdSave.PerformClick()
            End Using
            Assert.Equal(1, CInt(Scalar("DDDDDMAIN", live, P("@n", n))))
            Assert.Equal("DOCTOR", Scalar("DDDDDMAIN", "select Occupation from CustomerDetails where CusCode=@n", P("@n", n)))
            Assert.Equal("DOCTOR", CStr(screen.Msf(1, "Occupation")))
            ' And deleted.
            screen.Msf.Row = 1
            Run(screen, "Msf_DoubleClick", screen.Msf, EventArgs.Empty)
            Using New Answers("Yes")
                screen.CmdDelete.PerformClick()
            End Using
            Assert.Equal(0, CInt(Scalar("DDDDDMAIN", live, P("@n", n))))
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- FrmCustomerPointsTran -----------------------------------------------------------------

    <Fact>
    Public Sub PointsOfACustomerAreReadBackWithTheirRunningBalance()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Customer(n)
        For Each pt As Object() In {New Object() {"R", 500, New Date(2026, 6, 9)}, New Object() {"I", 200, New Date(2026, 6, 12)}, New Object() {"R", 50, New Date(2026, 6, 15)}}
            Exec(Tran, "insert into CustomerPoints (RecIss,Amount,CusCode,RDate,Branch,RecIssNo,refno,YearControl,BillNo,de) values (@r,@a,@n,@d,1,@n,@n,'2627',@b,'N')",
                 P("@r", pt(0)), P("@a", pt(1)), P("@n", n), P("@d", pt(2)), P("@b", "B" & n))
        Next
        Exec(Tran, "insert into CustomerPoints (RecIss,Amount,CusCode,RDate,Branch,BillNo,de) values ('R',1000,@n,@d,1,'X','Y')", P("@n", n), P("@d", New Date(2026, 6, 10)))
        Dim screen As FrmCustomerPointsTran = Global.OBVITO.My.MyProject.Forms.FrmCustomerPointsTran
        OpenAsMenu(f, screen)
        Try
            Using a As New Answers("OK")
                screen.TxtCusID.Text = "X" & n
                Run(screen, "TxtCusID_KeyDown", screen.TxtCusID, Enter())
                Assert.Contains("Invalid Customer ID", a.Shown)
            End Using
            ' By mobile; the deleted line stays out.
            screen.TxtCusID.Text = "9" & n
            Run(screen, "TxtCusID_KeyDown", screen.TxtCusID, Enter())
            Assert.Equal(5, screen.Msf.Rows.Count)
            Assert.Equal({"500.00", "300.00", "350.00"}, Enumerable.Range(1, 3).Select(Function(r) CStr(screen.Msf(r, 4))))
            Assert.Equal({"TOTAL", "550.00", "200.00", "350.00"}, Enumerable.Range(1, 4).Select(Function(c) CStr(screen.Msf(4, c))))
            Assert.Equal("Balance Points 350.00", screen.LblBalance.Text)
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- FrmGeneralSms, FrmCustomerVisitReport ------------------------------------------------

    <Fact>
    Public Sub GeneralSmsQueuesTheMessageForTheTickedCustomersMobile()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Exec("DDDDDMAIN", "insert into Customer (cuscode,CusName,Category,Cell,Oper_ShName,de) values (@n,@c,'CUSTOMER',@m,@i,'N')", P("@n", n), P("@c", "SMS" & n), P("@m", "9000" & n), P("@i", "C" & n))
        Dim screen As FrmGeneralSms = Global.OBVITO.My.MyProject.Forms.FrmGeneralSms
        OpenAsMenu(f, screen)
        Try
            ' Enter in the categories (ALL ticked) loads the customers with a mobile; all are unticked, then this one ticked.
            Run(screen, "LstCategory_KeyDown", screen.LstCategory, Enter())
            Run(screen, "LstAll_KeyDown", screen.LstAll, New KeyEventArgs(Keys.Control Or Keys.R))
            Dim mine As ListViewItem = screen.LstAll.Items.Cast(Of ListViewItem).Single(Function(it) it.SubItems(9).Text = "9000" & n)
            Assert.Equal("SMS" & n, mine.SubItems(1).Text)
            mine.Checked = True
            ' No message is refused.
            Using a As New Answers("OK")
                screen.cmdSMS.PerformClick()
                Assert.Contains("Invalid Message", a.Shown)
            End Using
            screen.TxtSMSmsg.Text = "Festival offer " & n
            Using a As New Answers("Yes", "OK")
                screen.cmdSMS.PerformClick()
                Assert.Contains("1 SMS Send Kindly Check SMS Start in File Menu", a.Shown)
            End Using
            Dim sms As DataRow = Rows("DDDDDMAIN", "select Message,Send,CUSCODE from SMSTable where Mobile=@m", P("@m", "9000" & n)).Rows.Cast(Of DataRow).Single()
            Assert.Equal({"Festival offer " & n, "N"}, {sms("Message"), sms("Send")})
            Assert.Equal(CDec(n), CDec(sms("CUSCODE")))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GeneralSmsWhatsAppHandsTheChatAddressWithNumberAndMessageOn()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Exec("DDDDDMAIN", "insert into Customer (cuscode,CusName,Category,Cell,Oper_ShName,de) values (@n,@c,'CUSTOMER',@m,@i,'N')", P("@n", n), P("@c", "WA" & n), P("@m", "9000" & n), P("@i", "C" & n))
        ' With no desktop to open it, xdg-open hands the address to the command in BROWSER, which writes it down.
        Dim got As String = IO.Path.Combine(IO.Path.GetTempPath(), "wa" & n)
        IO.File.WriteAllText(got & ".sh", "printf '%s' ""$1"" > " & got & ".tmp && mv " & got & ".tmp " & got & vbLf)
        Environment.SetEnvironmentVariable("BROWSER", "sh " & got & ".sh")
        Dim screen As FrmGeneralSms = Global.OBVITO.My.MyProject.Forms.FrmGeneralSms
        OpenAsMenu(f, screen)
        Try
            Run(screen, "LstCategory_KeyDown", screen.LstCategory, Enter())
            screen.LstAll.Items.Cast(Of ListViewItem).Single(Function(it) it.SubItems(9).Text = "9000" & n).Selected = True
            screen.TxtSMSmsg.Text = "Offer & 10% off"
            Run(screen, "PictWhatsApp_Click", screen.PictWhatsApp, EventArgs.Empty)
            Dim until As Date = Now.AddSeconds(20)
            Do Until IO.File.Exists(got) OrElse Now > until : Threading.Thread.Sleep(100) : Loop
            Assert.Equal("https://wa.me/919000" & n & "?text=Offer%20%26%2010%25%20off", IO.File.ReadAllText(got))
        Finally
            Environment.SetEnvironmentVariable("BROWSER", Nothing) : IO.File.Delete(got) : IO.File.Delete(got & ".sh")
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub VisitReportPrintsAnAddressStickerForEachCustomerVisited()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        ' A day on which no other test sells: the page holds the day's customers only while they are few.
        Dim day As New Date(2026, 6, 18)
        Exec("DDDDDMAIN", "insert into Customer (cuscode,CusName,Category,Cell,DoorNo,Add1,City,de) values (@n,@c,'CUSTOMER',@m,'12','MAIN ROAD','MADURAI','N')", P("@n", n), P("@c", "VISIT" & n), P("@m", "9000" & n))
        For Each bill As Integer In {n, n + 1}
            Exec(Tran, "insert into Sales (RecIss,RDate,Branch,Pieces,Weight,Amount,Total,RecIssNo,RefNo,BillNo,SerNo,TCusCode,Metal,BillType,YearControl,de) values ('I',@d,1,1,5,30000,30900,@b,@b,@bn,@b,@n,'G','SA','2627','N')",
                 P("@d", day), P("@b", bill), P("@bn", "B" & bill), P("@n", n))
        Next
        ' As MnuCustomerVisitReport_Click opens it.
        Dim screen As FrmCustomerVisitReport = Global.OBVITO.My.MyProject.Forms.FrmCustomerVisitReport
        OpenAsMenu(f, screen)
        Try
            screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
            screen.CmdView.PerformClick()
            Run(screen, "Msf_KeyDown", screen.Msf, New KeyEventArgs(Keys.Control Or Keys.S))
            Assert.True(screen.PanelStickerPrint.Visible)
            ' This machine has no printer: the print reports it once the stickers are listed.
            Assert.Throws(Of Printing.InvalidPrinterException)(Sub() screen.CmdStickerPrint.PerformClick())
            ' Two bills, one sticker: name, door and street, city, mobile.
            Dim sticker As ListViewItem = screen.LstSticker.Items.Cast(Of ListViewItem).Single(Function(it) it.Text = "VISIT" & n)
            Assert.Equal({"VISIT" & n, "12 MAIN ROAD", "", "MADURAI", "9000" & n}, sticker.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
            ' The page drawn on a picture of an A4 sheet holds them all.
            Using page As New Bitmap(827, 1169), g As Graphics = Graphics.FromImage(page)
                g.Clear(Color.White)
                Dim e As New Printing.PrintPageEventArgs(g, New Rectangle(0, 0, 827, 1169), New Rectangle(0, 0, 827, 1169), Nothing)
                Run(screen, "SKPrint1_PrintPage", screen.SKPrint1, e)
                Assert.False(e.HasMorePages)
                Assert.NotEqual(Color.White.ToArgb(), Enumerable.Range(0, 300).Select(Function(x) page.GetPixel(x, 8).ToArgb()).Min())
            End Using
            screen.cmdClose.PerformClick()
            Assert.False(screen.PanelStickerPrint.Visible)
        Finally
            screen.Close()
            ' The next run finds the day as this one did.
            Exec(Tran, "delete from Sales where TCusCode=@n", P("@n", n))
            Exec("DDDDDMAIN", "delete from Customer where cuscode=@n", P("@n", n))
        End Try
    End Sub

    ' ---- The reports' refusals ------------------------------------------------------------------

    ''' <summary>Cancels the file dialogs that open (Mono's common dialog form), as their Cancel button does.</summary>
    Private Shared Function DialogCancelled() As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If d.Visible AndAlso d.GetType().Name = "DialogForm" Then d.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub CustomerReportsRefuseACancelledExportFileAndAnEmptyMetal()
        Dim f As MainForm = StartTests.MainWindow()
        ' F4 (to Excel) with the file dialog cancelled, on the follow-up, the summary and the transactions.
        For Each screen As Form In New Form() {Global.OBVITO.My.MyProject.Forms.FrmCustomerFollowUpReport, Global.OBVITO.My.MyProject.Forms.FrmCustomerSummary, Global.OBVITO.My.MyProject.Forms.FrmCustomerTransaction}
            OpenAsMenu(f, screen)
            Try
                Using t As Timer = DialogCancelled(), a As New Answers("OK")
                    Run(screen, "Msf_KeyDown", Nothing, New KeyEventArgs(Keys.F4))
                    Assert.Equal({"InValid File"}, a.Shown)
                End Using
            Finally
                screen.Close()
            End Try
        Next
        Dim visit As FrmCustomerVisitReport = Global.OBVITO.My.MyProject.Forms.FrmCustomerVisitReport
        OpenAsMenu(f, visit)
        Try
            visit.CboMetal.SelectedIndex = -1 : visit.CboMetal.Text = ""
            Using a As New Answers("OK")
                Run(visit, "CboMetal_KeyDown", visit.CboMetal, Enter())
                Assert.Equal({"Invalid Metal"}, a.Shown)
            End Using
        Finally
            visit.Close()
        End Try
    End Sub

    ' ---- FrmKYC -------------------------------------------------------------------------------

    <Fact>
    Public Sub KycEntersACustomerWithTheFamilyWhomTheDetailFindsAndTheViewBringsBackToEdit()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        ' Adding needs the customers' picture folder (PICTUREPATH), a new one, which the screen reads as it loads.
        Dim photos As String = IO.Path.Combine(IO.Path.GetTempPath(), "obvito-photos" & n)
        Exec("DDDDDMAIN", "insert into PARAMCONTROL (paramcode,paramtext) values ('PICTUREPATH',@p)", P("@p", photos))
        Dim screen As FrmKYC = Global.OBVITO.My.MyProject.Forms.FrmKYC
        Try
            OpenAsMenu(f, screen)
        Finally
            Exec("DDDDDMAIN", "delete from PARAMCONTROL where paramcode='PICTUREPATH'")
        End Try
        Try
            screen.CmdAdd.PerformClick()
            screen.CboSalutation.Text = "Mr" : screen.TxtName.Text = "KYC" & n : screen.TxtSo.Text = "RAMAN"
            screen.TxtDoorNo.Text = "7" : screen.TxtAddress1.Text = "O'BRIEN STREET" : screen.TxtCellNo.Text = "9000" & n
            screen.CboCategory.Text = "CUSTOMER"
            ' A person of the family with no name is refused; with one, listed.
            Run(screen, "ChkCredit_KeyDown", screen.ChkCredit, Enter())
            screen.cbomember.Text = "WIFE"
            Using a As New Answers("OK")
                Run(screen, "CboOccupation_KeyDown", screen.CboOccupation, Enter())
                Assert.Contains("Please fill Member Name", a.Shown)
            End Using
            screen.TxtChildName.Text = "Latha" & n : screen.DtpChildDob.Text = "04-03-1990" : screen.CboBloodGroup.Text = "O+" : screen.CboOccupation.Text = "TEACHER"
            Run(screen, "CboOccupation_KeyDown", screen.CboOccupation, Enter())
            Assert.Equal(1, screen.ChildBirth.Items.Count)
            ' A birth date that is no date (31 February) leaves its column blank, the relation in its own.
            screen.cbomember.Text = "SON" : screen.TxtChildName.Text = "D'Cruz" & n : screen.DtpChildDob.Text = "31-02-2001"
            Run(screen, "CboOccupation_KeyDown", screen.CboOccupation, Enter())
            Assert.Equal({"", "SON"}, {screen.ChildBirth.Items(1).SubItems(2).Text, screen.ChildBirth.Items(1).SubItems(3).Text})
            ' The photo is picked through the file button: its name typed in the file dialog, then Open.
            Dim picked As String = photos & "-picked.jpg"
            Using b As New Bitmap(8, 6)
                b.Save(picked, Imaging.ImageFormat.Jpeg)
            End Using
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick, Sub()
                                       Dim field = Function(name As String) GetType(FileDialog).GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(screen.SKOpenFileDialog)
                                       If Not CType(field("form"), Form).Visible Then Return
                                       CType(field("fileNameComboBox"), ComboBox).Text = picked
                                       CType(field("openSaveButton"), Button).PerformClick()
                                   End Sub
                ' The dialog opens in the folder of its last use, kept in ~/.mono; where that folder is gone
                ' it falls back to a Desktop folder this machine lacks, and refuses every name. So it opens in a
                ' new folder with no pictures: Mono's dialog draws their thumbnails on a thread of its own, and
                ' closing it while that thread waits for the screen deadlocks both.
                screen.SKOpenFileDialog.InitialDirectory = IO.Directory.CreateDirectory(photos & "-pick").FullName
                t.Start()
                Run(screen, "cmdFile_Click", screen.cmdFile, EventArgs.Empty)
            End Using
            Using New Answers("Yes", "No")
                Run(screen, "CmdSave_Click", screen.CmdSave, EventArgs.Empty)
            End Using
            ' The address and the son's name are kept with their apostrophes.
            Dim cus As DataRow = Rows("DDDDDMAIN", "select cuscode,Cell,add1,KYCNo from Customer where CusName=@c", P("@c", "KYC" & n)).Rows.Cast(Of DataRow).Single()
            Dim code As Decimal = CDec(cus("cuscode"))
            Assert.Equal({"9000" & n, "O'BRIEN STREET"}, {cus("Cell"), cus("add1")})
            Assert.Equal(screen.TxtKYCNo.Text, CStr(cus("KYCNo")))
            Dim member As DataRow = Rows("DDDDDMAIN", "select Person,PersonName,DateOfBirth,Occupation from CustomerDetails where CusCode=@c and PersonName=@m", P("@c", code), P("@m", "LATHA" & n)).Rows.Cast(Of DataRow).Single()
            Assert.Equal({"WIFE", "LATHA" & n, "TEACHER"}, {member("Person"), member("PersonName"), member("Occupation")})
            Assert.Equal(New Date(1990, 3, 4), member("DateOfBirth"))
            Assert.Equal("SON", Scalar("DDDDDMAIN", "select Person from CustomerDetails where CusCode=@c and PersonName=@m", P("@c", code), P("@m", "D'CRUZ" & n)))

            ' In view the name lists the customer; picked, they come back to be edited, family and all.
            screen.CmdView.PerformClick()
            screen.TxtName.Text = "KYC" & n
            Run(screen, "TxtName_KeyDown", screen.TxtName, Enter())
            Assert.Equal(CStr(code), screen.cusflx.Items(0).SubItems(6).Text)
            Run(screen, "cusflx_KeyDown", screen.cusflx, Enter())
            Assert.Equal("9000" & n, screen.TxtCellNo.Text)
            ' The save kept the photo in the folder as <cuscode>.jpg, and the pick shows it.
            Assert.Equal(New Size(8, 6), screen.PhotoPicture.Image.Size)
            screen.TxtCellNo.Text = "9100" & n
            ' A new photo from the camera (no device: the stand-in's blank 320 x 240 frame), snapped
            ' into this node's photo file, here none yet: the camera button, Snap and Close show it.
            IO.File.Delete(conset.SKCurDir & "/" & conset.Node_ID & "CustImg.jpg")
            Run(screen, "cmdCamara_Click", screen.cmdCamara, EventArgs.Empty)
            Run(screen, "cmdSnap_Click", screen.cmdSnap, EventArgs.Empty)
            Run(screen, "cmdCloseCamara_Click", screen.cmdCloseCamara, EventArgs.Empty)
            Assert.Equal(New Size(320, 240), screen.PhotoPicture.Image.Size)
            ' Editing a customer is the right SK6.
            Exec("DDDDDMAIN", "if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK6') insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK6',1,'Y','Y','Y')")
            ' The main window's clock (Timer1, every six seconds) also ticks while the replace question
            ' waits inside the save's transaction on MainCon: a tick leaves such a transaction usable.
            conset.MainCon.Close() : conset.MainCon.Open()
            Dim pending As SqlTransaction = conset.MainCon.BeginTransaction()
            Run(f, "Timer1_Tick", f.Timer1, EventArgs.Empty)
            pending.Rollback()
            ' Edit, replace the photo kept, no print.
            Using New Answers("Yes", "Yes", "No")
                Run(screen, "CmdSave_Click", screen.CmdSave, EventArgs.Empty)
            End Using
            Assert.Equal("9100" & n, Scalar("DDDDDMAIN", "select Cell from Customer where cuscode=@c", P("@c", code)))
            Assert.Equal(1, CInt(Scalar("DDDDDMAIN", "select count(*) from CustomerDetails where CusCode=@c and PersonName=@m and isnull(de,'')<>'Y'", P("@c", code), P("@m", "LATHA" & n))))
            ' Reopened, the customer shows the snapped photo.
            screen.CmdView.PerformClick()
            screen.TxtName.Text = "KYC" & n
            Run(screen, "TxtName_KeyDown", screen.TxtName, Enter())
            Run(screen, "cusflx_KeyDown", screen.cusflx, Enter())
            Assert.Equal(New Size(320, 240), screen.PhotoPicture.Image.Size)
        Finally
            screen.Close()
            ' The pick leaves MainForm's reader open on MainCon for the next screen that uses it to
            ' close; the screens of the later tests do not all do so.
            If f.RSS IsNot Nothing Then f.RSS.Close()
        End Try
        ' The customer detail finds the new customer by code, with a bill of theirs.
        Dim code2 As Integer = CInt(Scalar("DDDDDMAIN", "select cuscode from Customer where CusName=@c", P("@c", "KYC" & n)))
        Due(code2, n, New Date(2026, 6, 9), "I", 5000)
        Dim detail As FrmCustomerDetail = Global.OBVITO.My.MyProject.Forms.FrmCustomerDetail
        OpenAsMenu(f, detail)
        Try
            detail.DtpFrDate.Value = New Date(2026, 6, 1) : detail.DtpToDate.Value = New Date(2026, 6, 30)
            detail.TxtCusID.Text = CStr(code2)
            detail.CmdView.PerformClick()
            Assert.Contains("KYC" & n, detail.LstAddress.Items.Cast(Of String))
            Assert.Equal("5000.00", CStr(detail.Msf(RowsWith(detail.Msf, 6, "SALES").Single(), 7)))
        Finally
            detail.Close()
        End Try
    End Sub

    ' ---- FrmStaffTurnOverSummary ---------------------------------------------------------------

    <Fact>
    Public Sub StaffTurnOverSummaryTotalsEachStaffMembersSalesLessReturnsWhenTicked()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Exec("DDDDDMAIN", "insert into Branch (BranchCode,active,Branch) values (@n,'Y',@s)", P("@n", n), P("@s", "BR" & n))
        Exec("DDDDDMAIN", "insert into Operator (Oper_Code,Oper_ShName,OperName,active) values (@n,@i,@s,'Y')", P("@n", n), P("@i", "ID" & n), P("@s", "STAFF" & n))
        Dim day As New Date(2026, 6, 9)
        Sale(n, n, n, day, 2, 10.5, 60000)
        Sale(n, n, n + 1, day, 1, 4.25, 25000)
        Sale(n, n, n + 2, day, 1, 3, 18000, recIss:="R")
        ' As MnuStaffTurnOverSummary_Click opens it.
        f.Picture1.Visible = False : f.VISIBLES()
        Dim screen As FrmStaffTurnOverSummary = Global.OBVITO.My.MyProject.Forms.FrmStaffTurnOverSummary
        screen.Show()
        screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
        screen.CboMetal.Text = "GOLD"
        screen.CboWeight.Text = "GRSWEIGHT"
        For Each it As ListViewItem In screen.LstBranch.Items
            it.Checked = False
        Next
        screen.LstBranch.Items.Add("BR" & n & "`" & n).Checked = True
        ' Sales returns are ticked as the screen opens (unticking asks a password): the
        ' staff member's return comes off.
        Assert.True(screen.ChkSR.Checked)
        screen.CmdView.PerformClick()
        Dim lines As List(Of Integer) = RowsWith(screen.Msf, 1, "STAFF" & n)
        Assert.Equal(1, lines.Count)
        Assert.Equal("ID" & n, CStr(screen.Msf(lines(0), 2)))
        Assert.Equal("2", CStr(screen.Msf(lines(0), 4)))
        Assert.Equal("11.750", CStr(screen.Msf(lines(0), 5)))
        Assert.Equal("67000.00", CStr(screen.Msf(lines(0), 6)))
        ' The staff member's code goes with the line for the incentive save.
        Assert.Equal(CDbl(n), Val(screen.Msf(lines(0), 11)))
        Assert.Single(RowsWith(screen.Msf, 1, "TOTAL"))
        screen.Close()
    End Sub

    ' ---- FrmStaffDetail --------------------------------------------------------------------------

    <Fact>
    Public Sub StaffDetailOfAStaffMemberWithoutEntriesKeepsNoRowsOfTheOneShownBefore()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim day As New Date(2026, 6, 9)
        For Each c As Integer In {n, n + 1}
            Exec("DDDDDMAIN", "insert into Customer (cuscode,CusName,Category,Oper_ShName,de) values (@n,@c,'STAFF',@i,'N')", P("@n", c), P("@c", "STAFF" & c), P("@i", "ST" & c))
        Next
        Due(n, n, day, "I", 500)
        ' As MnuStaffDetail_Click opens it.
        Dim screen As FrmStaffDetail = Global.OBVITO.My.MyProject.Forms.FrmStaffDetail
        OpenAsMenu(f, screen)
        Try
            screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day.AddDays(5)
            screen.TxtCusID.Text = "ST" & n
            screen.CmdView.PerformClick()
            Assert.Single(RowsWith(screen.Msf, 6, "SALES"))
            ' The next staff member has no entries: the first one's bill is not shown under him.
            screen.TxtCusID.Text = "ST" & (n + 1)
            screen.CmdView.PerformClick()
            Assert.Empty(RowsWith(screen.Msf, 6, "SALES"))
        Finally
            screen.Close()
        End Try
    End Sub

    ' ---- FrmStaffTurnOverDetails ---------------------------------------------------------------

    <Fact>
    Public Sub StaffTurnOverDetailIsRefusedForAnUnknownStaffIDAfterAKnownOne()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Exec("DDDDDMAIN", "insert into Customer (cuscode,CusName,Category,Oper_ShName,de) values (@n,@c,'STAFF',@i,'N')", P("@n", n), P("@c", "STAFF" & n), P("@i", "ST" & n))
        ' As MnuStaffTurnOverDetail_Click opens it.
        Dim screen As FrmStaffTurnOverDetails = Global.OBVITO.My.MyProject.Forms.FrmStaffTurnOverDetails
        OpenAsMenu(f, screen)
        Try
            Using a As New Answers("OK")
                screen.TxtCusID.Text = "ST" & n
                screen.CmdView.PerformClick()
                Assert.Empty(a.Shown)
                ' The code of the staff member shown before does not let an unknown ID through.
                screen.TxtCusID.Text = "NOBODY" & n
                screen.CmdView.PerformClick()
                Assert.Contains("Invalid Staff ID", a.Shown)
                Assert.Contains("Invalid Staff", a.Shown)
            End Using
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub WalkInRegisterModifyOnASummaryRowWritesNoEntry()
        Dim f As MainForm = StartTests.MainWindow()
        Dim n As Integer = Unique()
        Dim screen As FrmWalkInRegister = Global.OBVITO.My.MyProject.Forms.FrmWalkInRegister
        OpenAsMenu(f, screen)
        screen.RadioModify.Checked = True
        Run(screen, "RadioModify_Click", screen.RadioModify, EventArgs.Empty)
        ' The first summary line (Total-Family) is picked, with the entry fields filled.
        Dim summary As Integer = -1
        For r As Integer = 1 To screen.Msf.Rows.Count - 1
            If Val(screen.Msf(r, "Sno") & "") = 990 Then summary = r
        Next
        Assert.True(summary > 0)
        screen.Msf.Row = summary
        screen.CboMetal.Text = "GOLD" : screen.CboVisitType.Text = "FAMILY" : screen.CboPurchased.Text = "YES"
        screen.TxtNos.Text = "2" : screen.CboRemarks.Text = "W" & n
        Using a As New Answers("Yes", "No")
            screen.cmdSave.PerformClick()
            Assert.Contains("Invalid Entry", a.Shown)
        End Using
        Assert.Equal(0, CInt(Scalar(Tran, "select count(*) from WalkInRegister where Remarks=@r", P("@r", "W" & n))))
        screen.Close()
    End Sub
End Class
