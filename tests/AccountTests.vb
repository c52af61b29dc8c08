' Drives the accounts screens end to end through the main window. Each test makes rows under a
' number from Unique, opens a screen with OpenAsMenu and calls its handlers by name through Run to
' stand for keys and clicks. It then checks what the screen wrote to the DDDDD2627 tables or put
' in its grid. Message boxes get their replies from an Answers object, whose Shown list of
' messages the tests assert on. The data helpers come in pairs, one making rows and one deleting
' them, and the delete runs in Finally even when an assertion fails.
Imports System.Data.SqlClient
Imports OBVITO

' The accounts screens: contra and journal vouchers (save, show, read back) and the day
' abstract, each opened as its menu handler opens it, behind the licence check.
Public Class AccountTests

    ''' <summary>Two ledgers of the test's own (cash/bank when Bank is set) and a staff customer.</summary>
    Private Shared Sub Ledgers(ByVal code As Integer, ByVal bank As Boolean)
        ' Customers code, code+1 and code+2 go into DDDDDMAIN. Only the first two get account
        ' heads in DDDDD2627, so the staff member (code+2) can be named on a voucher line but is
        ' not an account. The cusname column holds D for the head the tests pick as the bank side
        ' (code) and C for the one they put on the lines (code+1).
        Exec("DDDDDMAIN", "insert into Customer (CusCode,CusName,de) values (@c,@n1,'N'),(@c+1,@n2,'N'),(@c+2,@n3,'N')",
             P("@c", code), P("@n1", "ZZ DEBIT " & code), P("@n2", "ZZ CREDIT " & code), P("@n3", "ZZ STAFF " & code))
        ' Bank chooses the AcSubGroup of both heads: BANK for the contra tests, EXPENSES for the
        ' journal and ledger tests.
        Exec("DDDDD2627", "insert into AcHeadMaster (cuscode,de,AcSubGroup,cusname) values (@c,'N',@g,'D'),(@c+1,'N',@g,'C')",
             P("@c", code), P("@g", If(bank, "BANK", "EXPENSES")))
        ' The counter's code is T followed by the number, so Pick with a backtick, T and the
        ' number matches this counter alone among those F1 lists.
        Exec("DDDDDMAIN", "insert into CashCounter (CashCounterCode,CashcounterName,Cashcounter,Active,BranchCode) values (@k,@n,@n,'Y',1)", P("@k", "T" & code), P("@n", "ZZ COUNTER " & code))
    End Sub

    Private Shared Sub DropLedgers(ByVal code As Integer)
        ' The DDDDD2627 rows go first. That means Collection rows where either ledger is the line
        ' or the debit ledger is the other side, then the staff member's OutStanding rows, then
        ' the two heads. The deletes find nothing when the test saved nothing, so the method can
        ' run in Finally whatever the test reached.
        Exec("DDDDD2627", "delete from Collection where CusCode in(@c,@c+1) or AgainstCusCode=@c; delete from OutStanding where CusCode=@c+2 or AgainstCusCode=@c; delete from AcHeadMaster where cuscode in(@c,@c+1)", P("@c", code))
        ' Then the three customers and the test's counter in DDDDDMAIN.
        Exec("DDDDDMAIN", "delete from Customer where CusCode in(@c,@c+1,@c+2); delete from CashCounter where CashCounterCode=@k", P("@c", code), P("@k", "T" & code))
    End Sub

    ''' <summary>
    ''' Sets the combo's text to the first listed item ending in codeEnd, as typing it would. Items
    ''' read as a name, a backtick, then a code, so passing the backtick keeps a short code from
    ''' matching the tail of a longer one: "`12" matches "X`12" but not "X`112".
    ''' </summary>
    Private Shared Sub Pick(ByVal box As ComboBox, ByVal codeEnd As String)
        For Each it As Object In box.Items
            If CStr(it).EndsWith(codeEnd) Then box.Text = CStr(it) : Return
        Next
        ' With no match the test fails at once, naming the missing code, instead of leaving the
        ' old text for the screen to act on.
        Throw New Xunit.Sdk.XunitException(codeEnd & " is not listed")
    End Sub

    ''' <summary>One voucher line as the account and staff pickers leave it.</summary>
    Private Shared Sub Line(ByVal msf As C1.Win.C1FlexGrid.C1FlexGrid, ByVal row As Integer, ByVal account As Double, ByVal amount As Double, ByVal staffCusCode As Integer)
        ' The grid grows only when it is too short for row; a longer grid keeps its extra rows.
        If msf.Rows.Count <= row Then msf.Rows.Count = row + 1
        ' Column 7 is the amount, 11 the account code, 14 the staff customer and 6 the remark; the
        ' contra test reads 6, 7 and 11 back after FillDatas. Column 8 is the line's date as
        ' day/month/year text, which the journal test finds again as the staff outstanding's
        ' DueDate.
        msf.Item(row, 1) = "LEDGER"
        msf.Item(row, 5) = "ADMIN"
        msf.Item(row, 6) = "TEST LINE " & row
        msf.Item(row, 7) = amount
        msf.Item(row, 8) = "15/05/2026"
        msf.Item(row, 11) = account
        msf.Item(row, 13) = 1
        msf.Item(row, 14) = staffCusCode
    End Sub

    ''' <summary>
    ''' Saves a contra of 500 from ledger code+1 against bank code. It then reads the voucher back
    ''' through Show and deletes it from the same screen, checking the database after each step.
    ''' </summary>
    <Fact>
    Public Sub ContraSavesTheVoucherAndShowsItBack()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Ledgers(code, True)
        Try
            Dim screen As FrmContra = Global.OBVITO.My.MyProject.Forms.FrmContra
            OpenAsMenu(f, screen)
            Assert.True(screen.Visible)
            ' F1 on the counter lists every active counter.
            Run(screen, "CboCashCounter_KeyDown", screen.CboCashCounter, New KeyEventArgs(Keys.F1))
            ' The bank picked is code and the line below uses code+1, so the two sides differ.
            Pick(screen.CboCashCounter, "`T" & code)
            Pick(screen.CboBank, "`" & code)
            Line(screen.Msf, 1, code + 1, 500, code + 2)
            ' The cheque number and date go in columns 9 and 10. They come back on the line's
            ' Collection row as ChqNo and ChqDate.
            screen.Msf.Item(1, 9) = "CHQ" & code
            screen.Msf.Item(1, 10) = "14/05/2026"
            ' Yes answers the save question and OK the message after it.
            Dim box As New Answers("Yes", "OK")
            Using box
                Run(screen, "cmdSave_Click", screen.cmdSave, EventArgs.Empty)
            End Using
            ' Ordered by intline: row 0 is the line (intline 1) and row 1 the bank's own row
            ' (intline 9999). The de filter skips rows marked deleted.
            Dim t As DataTable = Rows("DDDDD2627", "select * from Collection where EntryPoint='CONTRA' and (CusCode=@c+1 or CusCode=@c) and isnull(de,'')<>'Y' order by intline", P("@c", code))
            Assert.Equal(2, t.Rows.Count)
            Assert.Equal(1, CInt(t.Rows(0)("intline")))
            ' The line's ledger receives (R) 500 and names the bank as AgainstCusCode. The bank's
            ' row issues (I), and the last assertion ties the two halves together by their shared
            ' BillNo.
            Assert.Equal("R", CStr(t.Rows(0)("RecIss")))
            Assert.Equal(500D, CDec(t.Rows(0)("Amount")))
            Assert.Equal(CDec(code), CDec(t.Rows(0)("AgainstCusCode")))
            Assert.Equal("CHQ" & code, CStr(t.Rows(0)("ChqNo")))
            Assert.Equal(New Date(2026, 5, 14), CDate(t.Rows(0)("ChqDate")))
            Assert.Equal(9999, CInt(t.Rows(1)("intline")))
            Assert.Equal("I", CStr(t.Rows(1)("RecIss")))
            Assert.Equal(CDec(code), CDec(t.Rows(1)("CusCode")))
            Assert.Equal(CStr(t.Rows(0)("BillNo")), CStr(t.Rows(1)("BillNo")))
            ' A plain ledger writes no outstanding row.
            Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from OutStanding where AgainstCusCode=@c", P("@c", code))))

            ' Show lists the voucher; picking it reads its line back into the grid.
            Dim shown As New Answers("OK")
            Using shown
                Run(screen, "RadioShow_Click", screen.RadioShow, EventArgs.Empty)
                ' -1 stays when no listed row carries the voucher's bill. Row 0 is the header, so
                ' found > 0 means the voucher was listed. When several rows match, the loop keeps
                ' the last one.
                Dim found As Integer = -1
                For r As Integer = 1 To screen.MsfShow.Rows.Count - 1
                    If CStr(screen.MsfShow.Item(r, "BillNos") & "") = CStr(t.Rows(0)("BillNo")) Then found = r
                Next
                Assert.True(found > 0)
                Assert.Equal(500.0, Val(screen.MsfShow.Item(found, "Amount") & ""))
                ' FillDatas reads the row selected in MsfShow, so Row is set before it is called.
                screen.MsfShow.Row = found
                Run(screen, "FillDatas")
            End Using
            ' Listing and reading back raised no message at all.
            Assert.Empty(shown.Shown)
            ' Two grid rows: the header and the voucher's one line.
            Assert.Equal(2, screen.Msf.Rows.Count)
            Assert.Equal(500.0, Val(screen.Msf.Item(1, 7) & ""))
            Assert.Equal(CDbl(code + 1), Val(screen.Msf.Item(1, 11) & ""))
            Assert.Equal("TEST LINE 1", CStr(screen.Msf.Item(1, 6)))

            ' Delete takes the picked voucher out.
            Using New Answers("OK")
                ' Show is run again to list the vouchers afresh before one is picked for deletion.
                Run(screen, "RadioShow_Click", screen.RadioShow, EventArgs.Empty)
            End Using
            ' RadioShow is also checked by hand, so Button3 runs with the screen in its Show
            ' state.
            screen.RadioShow.Checked = True
            For r As Integer = 1 To screen.MsfShow.Rows.Count - 1
                ' Selects the listed row of the voucher's bill; with no match the current row
                ' stays.
                If CStr(screen.MsfShow.Item(r, "BillNos") & "") = CStr(t.Rows(0)("BillNo")) Then screen.MsfShow.Row = r
            Next
            Dim deleted As New Answers("Yes", "OK")
            Using deleted
                Run(screen, "Button3_Click", screen.Button3, EventArgs.Empty)
            End Using
            Assert.Contains("Deleted", deleted.Shown)
            ' No live row is left under the bill, yet one still carries DelReason DELETE. Deleting
            ' marks the rows rather than removing them.
            Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from Collection where EntryPoint='CONTRA' and BillNo=@b and isnull(de,'')<>'Y'", P("@b", CStr(t.Rows(0)("BillNo"))))))
            Assert.Equal("DELETE", CStr(Scalar("DDDDD2627", "select top 1 DelReason from Collection where EntryPoint='CONTRA' and BillNo=@b", P("@b", CStr(t.Rows(0)("BillNo"))))))
            screen.Close()
        Finally
            ' DropLedgers also takes out the deleted voucher's rows, since they still name the
            ' test's ledgers.
            DropLedgers(code)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the same ledger on both sides: the line's account and the bank picked are both code.
    ''' </summary>
    <Fact>
    Public Sub ContraRefusesTheSameAccountOnBothSides()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Ledgers(code, True)
        Try
            Dim screen As FrmContra = Global.OBVITO.My.MyProject.Forms.FrmContra
            OpenAsMenu(f, screen)
            ' F1 on the counter lists every active counter.
            Run(screen, "CboCashCounter_KeyDown", screen.CboCashCounter, New KeyEventArgs(Keys.F1))
            Pick(screen.CboCashCounter, "`T" & code)
            Pick(screen.CboBank, "`" & code)
            ' Ledger code on the line while code is also the bank.
            Line(screen.Msf, 1, code, 200, code + 2)
            Dim box As New Answers("OK")
            Using box
                Run(screen, "cmdSave_Click", screen.cmdSave, EventArgs.Empty)
            End Using
            ' Exactly one message, and no Collection row names the ledger on either side, so
            ' nothing was written before the refusal.
            Assert.Equal({"Debit And Credit Account Same"}, box.Shown.ToArray())
            Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from Collection where CusCode=@c or AgainstCusCode=@c", P("@c", code))))
            screen.Close()
        Finally
            DropLedgers(code)
        End Try
    End Sub

    ''' <summary>
    ''' A second line on an account with no customer named must stop the save even though the first
    ''' line is valid.
    ''' </summary>
    <Fact>
    Public Sub ContraRefusesACustomerAccountLineWithoutTheCustomer()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Ledgers(code, True)
        Try
            Dim screen As FrmContra = Global.OBVITO.My.MyProject.Forms.FrmContra
            OpenAsMenu(f, screen)
            Run(screen, "CboCashCounter_KeyDown", screen.CboCashCounter, New KeyEventArgs(Keys.F1))
            Pick(screen.CboCashCounter, "`T" & code)
            Pick(screen.CboBank, "`" & code)
            ' The first line is valid: ledger code+1 against bank code.
            Line(screen.Msf, 1, code + 1, 200, code + 2)
            ' The second line is on the customer account but names no customer; the first is selected.
            Line(screen.Msf, 2, 547.00004, 100, code + 2)
            ' Row 1 is selected while row 2 is the bad one, so the refusal shows that the check
            ' reads lines other than the selected one.
            screen.Msf.Row = 1
            Dim box As New Answers("OK")
            Using box
                Run(screen, "cmdSave_Click", screen.cmdSave, EventArgs.Empty)
            End Using
            Assert.Equal({"Invalid Customer"}, box.Shown.ToArray())
            Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from Collection where CusCode=@c or AgainstCusCode=@c", P("@c", code))))
            screen.Close()
        Finally
            DropLedgers(code)
        End Try
    End Sub

    ''' <summary>
    ''' A CREDIT journal. The bank picked receives and the lines issue, the reverse of the contra,
    ''' and the staff line also writes an OutStanding row for the staff member.
    ''' </summary>
    <Fact>
    Public Sub JournalCreditTurnsTheSidesAndWritesTheStaffOutstanding()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Ledgers(code, False)
        Try
            Dim screen As FrmJournal = Global.OBVITO.My.MyProject.Forms.FrmJournal
            OpenAsMenu(f, screen)
            Assert.True(screen.Visible)
            ' The screen opens on DEBIT, so CREDIT has to be set before the save.
            Assert.Equal("DEBIT", screen.CboTranType.Text)
            ' F1 on the counter lists every active counter.
            Run(screen, "CboCashCounter_KeyDown", screen.CboCashCounter, New KeyEventArgs(Keys.F1))
            Pick(screen.CboCashCounter, "`T" & code)
            Pick(screen.CboBank, "`" & code)
            screen.CboTranType.Text = "CREDIT"
            ' 300 on ledger code+1 and 120 on the second line, so the head is expected to carry
            ' 300 + 120 = 420.
            Line(screen.Msf, 1, code + 1, 300, code + 2)
            ' The staff account: its line is also owed by the staff member (customer code + 2).
            Line(screen.Msf, 2, 429.00004, 120, code + 2)
            Dim box As New Answers("Yes", "OK")
            Using box
                Run(screen, "cmdSave_Click", screen.cmdSave, EventArgs.Empty)
            End Using
            ' The bank's own row is the one at intline 9999.
            Dim head As DataTable = Rows("DDDDD2627", "select * from Collection where EntryPoint='JOURNAL' and CusCode=@c and intline=9999", P("@c", code))
            Assert.Equal(1, head.Rows.Count)
            Assert.Equal("R", CStr(head.Rows(0)("RecIss")))
            ' 420 = 300 + 120, the sum of both lines, received (R) by the bank under CREDIT.
            Assert.Equal(420D, CDec(head.Rows(0)("Amount")))
            Dim bill As String = CStr(head.Rows(0)("BillNo"))
            ' The bill's other rows are the lines, ordered so the 300 line comes first. It issues
            ' (I), the side turned from the head.
            Dim lines As DataTable = Rows("DDDDD2627", "select * from Collection where EntryPoint='JOURNAL' and BillNo=@b and intline<>9999 order by intline", P("@b", bill))
            Assert.Equal(2, lines.Rows.Count)
            Assert.Equal("I", CStr(lines.Rows(0)("RecIss")))
            Assert.Equal(300D, CDec(lines.Rows(0)("Amount")))
            ' Staff member code+2 owes the 120 line. That gives one OutStanding row under the
            ' voucher's bill, marked R, with intlines 2 for the grid line it came from. Its
            ' DueDate equals the date text Line put in column 8.
            Dim owed As DataTable = Rows("DDDDD2627", "select * from OutStanding where CusCode=@s and BillNo=@b", P("@s", code + 2), P("@b", bill))
            Assert.Equal(1, owed.Rows.Count)
            Assert.Equal("R", CStr(owed.Rows(0)("RecIss")))
            Assert.Equal(120D, CDec(owed.Rows(0)("Amount")))
            Assert.Equal(2, CInt(owed.Rows(0)("intlines")))
            Assert.Equal(New Date(2026, 5, 15), CDate(owed.Rows(0)("DueDate")))
        Finally
            ' Runs before DropLedgers because it finds the journal's bills through the staff
            ' OutStanding rows, which DropLedgers deletes. It also removes the staff line's
            ' Collection row, whose account is not one of the test's ledgers.
            Exec("DDDDD2627", "delete from Collection where EntryPoint='JOURNAL' and BillNo in(select BillNo from OutStanding where CusCode=@s)", P("@s", code + 2))
            DropLedgers(code)
        End Try
    End Sub

    ''' <summary>
    ''' Four Collection rows under one flag and day of the test's own: issues of 700 and 50, a
    ''' receipt of 200, and an issue of 999 marked deleted.
    ''' </summary>
    <Fact>
    Public Sub DayAbstractSumsTheCollectionByMode()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        ' Z plus the number's last four digits, e.g. 123457 gives Z3457, so the grid row the test
        ' looks for is its own.
        Dim flag As String = "Z" & (code Mod 10000)
        ' The day of the month is 1 + code Mod 28, so it lies between 1 and 28 and is valid in any
        ' month; code 123457 gives 1 + 5 = 6.
        Dim day As New Date(2026, 6, 1 + code Mod 28)
        Exec("DDDDD2627", "insert into Collection (Flag,rdate,RecIss,de,Amount,Branch,BillNo,EntryPoint) values (@f,@d,'I','N',700,1,@b,'TEST'),(@f,@d,'I','N',50,1,@b,'TEST'),(@f,@d,'R','N',200,1,@b,'TEST'),(@f,@d,'I','Y',999,1,@b,'TEST')",
             P("@f", flag), P("@d", day), P("@b", "DAY" & code))
        Try
            Dim screen As FrmDayAbstruct = Global.OBVITO.My.MyProject.Forms.FrmDayAbstruct
            OpenAsMenu(f, screen)
            Assert.True(screen.Visible)
            screen.DtpFrDate.Value = day
            screen.DtpToDate.Value = day
            ' Collection only and no chit or credit card break-up, so the flag's row is the plain
            ' sum of its rows.
            screen.ChkCollectionOnly.Checked = True
            screen.ChkChitCreditCardBreakUp.Checked = False
            For Each it As ListViewItem In screen.CboBranch.Items
                ' Checks only the branch whose text after the backtick reads as 1, the branch of
                ' the inserted rows. Items without a backtick get InStr 0 and are unchecked.
                it.Checked = InStr(it.Text, "`") > 0 AndAlso Val(Mid(it.Text, InStr(it.Text, "`") + 1)) = 1
            Next
            screen.CmdView.Enabled = True
            Run(screen, "CmdView_Click", screen.CmdView, EventArgs.Empty)
            Dim row As Integer = -1
            For r As Integer = 1 To screen.Msf.Rows.Count - 1
                ' The row whose column 1 is the flag; -1 when it is absent.
                If CStr(screen.Msf.Item(r, 1) & "") = flag Then row = r
            Next
            Assert.True(row > 0)
            ' Column 2 sums the issues, 700 + 50 = 750; column 3 holds the receipt, 200; column 4
            ' the difference, 750 - 200 = 550. The deleted 999 counts in none of them.
            Assert.Equal(750.0, Val(screen.Msf.Item(row, 2) & ""))
            Assert.Equal(200.0, Val(screen.Msf.Item(row, 3) & ""))
            Assert.Equal(550.0, Val(screen.Msf.Item(row, 4) & ""))
            Assert.Equal("COLLECTION TOTAL", CStr(screen.Msf.Item(screen.Msf.Rows.Count - 1, 1)))
            screen.Close()
        Finally
            ' All four rows share the bill DAY plus the number, so one delete takes them out.
            Exec("DDDDD2627", "delete from Collection where BillNo=@b", P("@b", "DAY" & code))
        End Try
    End Sub

    ''' <summary>
    ''' Three live Collection rows: a receipt of 1000 before the period, then an issue of 300 and a
    ''' receipt of 50 within it. A deleted receipt of 999 must not count.
    ''' </summary>
    <Fact>
    Public Sub LedgerListsTheOpeningAndThePeriodWithARunningBalance()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Ledgers(code, False)
        Exec("DDDDD2627", "insert into Collection (CusCode,rdate,RecIss,de,Amount,Branch,BillNo,EntryPoint,Remarks) values " &
             "(@c,'2026-04-02','R','N',1000,1,'L1','TEST','BEFORE'),(@c,'2026-04-12','I','N',300,1,'L2','TEST','PAID'),(@c,'2026-04-15','R','N',50,1,'L3','TEST','BACK'),(@c,'2026-04-16','R','Y',999,1,'L4','TEST','DELETED')",
             P("@c", code))
        Try
            Dim screen As Ledgerfrm = Global.OBVITO.My.MyProject.Forms.Ledgerfrm
            ' An OK reply is on hand for any message while the screen opens.
            Using New Answers("OK")
                OpenAsMenu(f, screen)
            End Using
            Assert.True(screen.Visible)
            ' As the trial balance opens it on an account row.
            screen.CmbLedger = conset.FillComboBoxSet1(screen.CmbLedger, "select (select CusName from DDDDDMAIN.dbo.customer where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster a where isnull(de,'')<>'Y' and a.CusCode=" & code, conset.TranCon, "", 1)
            screen.DtpFrDate.Value = New Date(2026, 4, 10)
            screen.DtpToDate.Value = New Date(2026, 4, 30)
            ' With the opening on, rows before the from date fold into one opening line.
            screen.ChkOpening.Checked = True
            ' Enter on the to date is passed as conset.E1, the same argument later given to
            ' CmdOk_Click. Both handlers are called directly as members of the screen.
            screen.DtpToDate_KeyDown(screen.DtpToDate, conset.E1)
            Dim box As New Answers("OK")
            Using box
                screen.CmdOk_Click(screen.CmdOk, conset.E1)
            End Using
            Assert.Empty(box.Shown)
            With screen.Msf
                ' Header, opening, the two period rows and the total: 5 rows.
                Assert.Equal(5, .Rows.Count)
                Assert.Equal("OPENING BALANCE", CStr(.Item(1, 3)))
                ' The opening of 1000 comes from the earlier receipt. Column 6 runs the balance,
                ' with issues in column 5 taking from it: 1000 - 300 = 700, then 700 + 50 = 750.
                Assert.Equal(1000.0, Val(.Item(1, 6) & ""))
                Assert.Equal("L2", CStr(.Item(2, 2)))
                Assert.Equal(300.0, Val(.Item(2, 5) & ""))
                Assert.Equal(700.0, Val(.Item(2, 6) & ""))
                Assert.Equal(750.0, Val(.Item(3, 6) & ""))
                Assert.Equal("TOTAL", CStr(.Item(4, 3)))
            End With
            ' 750 more received than issued shows as Cr.
            Assert.Equal("Closing Balance : 750.00 Cr", screen.LblBalance.Text)

            ' Between the dates only: no opening, the balance of the period alone.
            screen.ChkOpening.Checked = False
            screen.CmdOk_Click(screen.CmdOk, conset.E1)
            ' No opening row now: the header, the two period rows and the total.
            Assert.Equal(4, screen.Msf.Rows.Count)
            ' The period alone: 50 - 300 = -250, shown as 250.00 Dr.
            Assert.Equal("Closing Balance : 250.00 Dr", screen.LblBalance.Text)
            screen.Close()
        Finally
            DropLedgers(code)
        End Try
    End Sub

    ''' <summary>
    ''' A party (code) owing a bill of 1000 at branch 1 and a second branch (code) of the same
    ''' company.
    ''' </summary>
    Private Shared Sub OwingParty(ByVal code As Integer)
        ' The branch takes the party's own number as its code, with compcode DDDDD, so the
        ' transfer tests can pick it by that number as the other branch.
        Exec("DDDDDMAIN", "insert into Customer (CusCode,CusName,de) values (@c,@n,'N'); insert into Branch (BranchCode,Branch,compcode,active) values (@c,@b,'DDDDD','Y')",
             P("@c", code), P("@n", "ZZ PARTY " & code), P("@b", "ZZ BRANCH " & code))
        ' One issued bill, OB plus the number, under project 4 at branch 1. The transfer screens
        ' list it with a balance of -1000.
        Exec("DDDDD2627", "insert into OutStanding (CusCode,Branch,BillNo,RecIss,Amount,RDate,BillDate,ProjectCode,RecIssNo,refno,yearcontrol,de,AgainstCusCode) values (@c,1,@b,'I',1000,'2026-04-01','2026-04-01',4,1,1,'A','N',0)",
             P("@c", code), P("@b", "OB" & code))
    End Sub

    ''' <summary>Sets a ParamControl code the test needs when it is missing; True when the test added it.</summary>
    Private Shared Function NeedParam(ByVal param As String, ByVal value As Object, Optional ByVal column As String = "ParamLong") As Boolean
        ' An existing ParamControl row is left as it is, whatever its value; only a missing code
        ' is added.
        If CInt(Scalar("DDDDDMAIN", "select count(*) from ParamControl where ParamCode=@p", P("@p", param))) > 0 Then Return False
        ' The column name is joined into the SQL text while the value goes as a parameter, so
        ' column must be one of the callers' fixed names.
        Exec("DDDDDMAIN", "insert into ParamControl (ParamCode," & column & ") values (@p,@v)", P("@p", param), P("@v", value))
        ' True tells DropParam that this test owns the row.
        Return True
    End Function

    Private Shared Sub DropParam(ByVal param As String, ByVal added As Boolean)
        ' Deletes only when NeedParam added the row, so a code that was already configured
        ' outlives the test.
        If added Then Exec("DDDDDMAIN", "delete from ParamControl where ParamCode=@p", P("@p", param))
    End Sub

    Private Shared Sub DropOwingParty(ByVal code As Integer)
        ' Collection rows that name the party as the line or as TCusCode, the column the transfer
        ' and receipt tests find the party in, then its OutStanding and OutStandingBranch rows.
        Exec("DDDDD2627", "delete from OutStanding where CusCode=@c; delete from OutStandingBranch where CusCode=@c; delete from Collection where CusCode=@c or TCusCode=@c", P("@c", code))
        Exec("DDDDDMAIN", "delete from Customer where CusCode=@c; delete from Branch where BranchCode=@c", P("@c", code))
    End Sub

    ''' <summary>
    ''' Moves the whole bill to the party's second branch. It checks that this branch's rows net to
    ''' zero and that a branch row tells the other branch the company and type.
    ''' </summary>
    <Fact>
    Public Sub OutstandingTransferMovesTheBillToTheOtherBranch()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        OwingParty(code)
        Dim discount As Boolean = NeedParam("DISCOUNTCODE", 9)
        Try
            Dim screen As FrmOutStandingsTransfer = Global.OBVITO.My.MyProject.Forms.FrmOutStandingsTransfer
            OpenAsMenu(f, screen)
            Assert.True(screen.Visible)
            ' CmdAdd starts a new transfer before anything is chosen.
            Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
            ' Nothing taken from the bills yet.
            Dim refused As New Answers("OK")
            Using refused
                Run(screen, "CmdSave_Click", screen.CmdSave, EventArgs.Empty)
            End Using
            ' While no bill has been taken the save stops with this one message.
            Assert.Equal({"Amount Not Tally"}, refused.Shown.ToArray())
            screen.CboColl.Text = "OUTSTANDING"
            ' The party is typed as name, backtick and code, the form the screen lists, and Enter
            ' loads its bills.
            screen.CmbParty.Text = "ZZ PARTY " & code & "`" & code
            Run(screen, "CmbParty_KeyDown", screen.CmbParty, Enter())
            Assert.Equal(2, screen.Msf.Rows.Count)
            Assert.Equal("OB" & code, CStr(screen.Msf.Item(1, 7)))
            ' Column 7 holds the bill and column 5 its balance, negative while the party owes it.
            Assert.Equal(-1000.0, Val(screen.Msf.Item(1, 5) & ""))
            ' Enter on the bill takes its whole balance.
            screen.Msf.Row = 1
            Run(screen, "Msf_KeyDown", screen.Msf, Enter())
            Assert.Equal(1000.0, Val(screen.TxtAmount.Text))
            Run(screen, "CboBranchTo_KeyDown", screen.CboBranchTo, New KeyEventArgs(Keys.F1))
            Pick(screen.CboBranchTo, "`" & code)
            ' The replies in the order the prompts come. The fourth is No here and Yes in the
            ' print test below, where the receipt is printed.
            Dim box As New Answers("Yes", "Yes", "OK", "No")
            Using box
                Run(screen, "CmdSave_Click", screen.CmdSave, EventArgs.Empty)
            End Using
            ' The bill is settled here and owed at the other branch, which is told the company.
            Dim here As DataTable = Rows("DDDDD2627", "select * from OutStanding where CusCode=@c and isnull(de,'')<>'Y' and BType='TROU'", P("@c", code))
            ' The bill is closed here by one live R row of 1000 under the same bill number, with
            ' BType TROU.
            Assert.Equal(1, here.Rows.Count)
            Assert.Equal("R", CStr(here.Rows(0)("RecIss")))
            Assert.Equal(1000D, CDec(here.Rows(0)("Amount")))
            Assert.Equal("OB" & code, CStr(here.Rows(0)("BillNo")))
            Dim there As DataTable = Rows("DDDDD2627", "select * from OutStandingBranch where CusCode=@c and isnull(de,'')<>'Y'", P("@c", code))
            Assert.Equal(1, there.Rows.Count)
            ' The other branch's row names that branch (code), the company code DDDDD and the TROU
            ' type.
            Assert.Equal(code, CInt(there.Rows(0)("TransBranch")))
            Assert.Equal("DDDDD", CStr(there.Rows(0)("TransCompCode")))
            Assert.Equal("TROU", CStr(there.Rows(0)("TransType")))
            Assert.Equal(0D, CDec(Scalar("DDDDD2627", "select sum(case when RecIss='R' then Amount else -Amount end) from OutStanding where CusCode=@c and isnull(de,'')<>'Y'", P("@c", code))))
            screen.Close()
        Finally
            DropOwingParty(code)
            DropParam("DISCOUNTCODE", discount)
        End Try
    End Sub

    <Fact>
    Public Sub OutstandingTransferReceiptPrintsForACompanyNameOverThirtySevenCharacters()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        OwingParty(code)
        Dim discount As Boolean = NeedParam("DISCOUNTCODE", 9)
        ' The company name is saved and put back in Finally, since conset.COM is shared with every
        ' test that runs later.
        Dim company As String = conset.COM
        ' A company name longer than thirty-seven characters, the length this test's name refers
        ' to.
        conset.COM = "SRI LAKSHMI NARASIMHA JEWELLERY PALACE PRIVATE LIMITED"
        Try
            Dim screen As FrmOutStandingsTransfer = Global.OBVITO.My.MyProject.Forms.FrmOutStandingsTransfer
            OpenAsMenu(f, screen)
            Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
            screen.CboColl.Text = "OUTSTANDING"
            screen.CmbParty.Text = "ZZ PARTY " & code & "`" & code
            Run(screen, "CmbParty_KeyDown", screen.CmbParty, Enter())
            screen.Msf.Row = 1
            Run(screen, "Msf_KeyDown", screen.Msf, Enter())
            Run(screen, "CboBranchTo_KeyDown", screen.CboBranchTo, New KeyEventArgs(Keys.F1))
            Pick(screen.CboBranchTo, "`" & code)
            ' The receipt file is deleted first so the lines read below come from this save alone.
            IO.File.Delete(conset.SKCurDir & "/SupSales.txt")
            ' Saved, then printed: the receipt is written in full, the long name unpadded.
            Using New Answers("Yes", "Yes", "OK", "Yes", "No")
                Run(screen, "CmdSave_Click", screen.CmdSave, EventArgs.Empty)
            End Using
            Dim text As String() = IO.File.ReadAllLines(conset.SKCurDir & "/SupSales.txt")
            ' Chr(27) is the escape character. The first line is that character, "! " and then the
            ' whole name, uncut.
            Assert.StartsWith(Chr(27) & "! " & conset.COM, text(0))
            ' One line of the file states exactly the 1000 received, with two decimals.
            Assert.Contains("Received Rs 1000.00 /-", text)
            screen.Close()
        Finally
            conset.COM = company
            DropOwingParty(code)
            DropParam("DISCOUNTCODE", discount)
        End Try
    End Sub

    ''' <summary>
    ''' One bill with rows under two projects must list once per project, each with its own balance.
    ''' </summary>
    <Fact>
    Public Sub OutstandingTransferListsABillOnceForEachOfItsProjects()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        OwingParty(code)
        ' The bill (project 4) was paid 200 under project 5, then 300 under project 4.
        Exec("DDDDD2627", "insert into OutStanding (CusCode,Branch,BillNo,RecIss,Amount,RDate,BillDate,ProjectCode,RecIssNo,refno,yearcontrol,de,AgainstCusCode) values (@c,1,@b,'R',200,'2026-04-02','2026-04-01',5,2,2,'A','N',0),(@c,1,@b,'R',300,'2026-04-03','2026-04-01',4,3,3,'A','N',0)",
             P("@c", code), P("@b", "OB" & code))
        Try
            Dim screen As FrmOutStandingsTransfer = Global.OBVITO.My.MyProject.Forms.FrmOutStandingsTransfer
            OpenAsMenu(f, screen)
            Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
            screen.CboColl.Text = "OUTSTANDING"
            screen.CmbParty.Text = "ZZ PARTY " & code & "`" & code
            Run(screen, "CmbParty_KeyDown", screen.CmbParty, Enter())
            ' One row for each project, with the project's balance.
            Assert.Equal(3, screen.Msf.Rows.Count)
            ' Project 4: 1000 issued less 300 received = -700. Project 5: the 200 received, with
            ' nothing issued, = +200.
            Assert.Equal(-700.0, Val(screen.Msf.Item(1, 5) & ""))
            Assert.Equal(200.0, Val(screen.Msf.Item(2, 5) & ""))
            screen.Close()
        Finally
            DropOwingParty(code)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the owing bill into an advance on the same branch. The advance row and the advance
    ''' account's Collection row must both carry the 1000.
    ''' </summary>
    <Fact>
    Public Sub OutstandingInternalTransferTurnsTheBillIntoAnAdvance()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        OwingParty(code)
        ' ADVANCECODE is set to 8 only when missing, and the assertions below name 8 as the
        ' advance account.
        Dim discount As Boolean = NeedParam("DISCOUNTCODE", 9), advanceAdded As Boolean = NeedParam("ADVANCECODE", 8)
        Try
            Dim screen As FrmOutStandingsInternalTransfer = Global.OBVITO.My.MyProject.Forms.FrmOutStandingsInternalTransfer
            OpenAsMenu(f, screen)
            Assert.True(screen.Visible)
            Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
            screen.CboColl.Text = "OUTSTANDING"
            screen.CboCollTo.Text = "ADVANCE"
            ' Nothing taken from the bills yet.
            Dim refused As New Answers("OK")
            Using refused
                Run(screen, "CmdSave_Click", screen.CmdSave, EventArgs.Empty)
            End Using
            ' As on the branch transfer, the save is refused while no bill has been taken.
            Assert.Equal({"Amount Not Tally"}, refused.Shown.ToArray())
            screen.CmbParty.Text = "ZZ PARTY " & code & "`" & code
            Run(screen, "CmbParty_KeyDown", screen.CmbParty, Enter())
            Assert.Equal(2, screen.Msf.Rows.Count)
            screen.Msf.Row = 1
            Run(screen, "Msf_KeyDown", screen.Msf, Enter())
            Assert.Equal(1000.0, Val(screen.TxtAmount.Text))
            Run(screen, "CboBranchTo_KeyDown", screen.CboBranchTo, New KeyEventArgs(Keys.F1))
            ' Branch 1, the branch the bill is at.
            Pick(screen.CboBranchTo, "`1")
            Dim box As New Answers("Yes", "Yes", "OK", "No")
            Using box
                Run(screen, "CmdSave_Click", screen.CmdSave, EventArgs.Empty)
            End Using
            ' The bill is settled and the party holds its amount as an advance on the advance account.
            Assert.Equal(0D, CDec(Scalar("DDDDD2627", "select sum(case when RecIss='R' then Amount else -Amount end) from OutStanding where CusCode=@c and BillNo=@b and isnull(de,'')<>'Y'", P("@c", code), P("@b", "OB" & code))))
            ' One live advance row for the party: Flag AD, BType TRAD, against account 8.
            Dim advance As DataTable = Rows("DDDDD2627", "select * from OutStanding where CusCode=@c and Flag='AD' and isnull(de,'')<>'Y'", P("@c", code))
            Assert.Equal(1, advance.Rows.Count)
            Assert.Equal(1000D, CDec(advance.Rows(0)("Amount")))
            Assert.Equal("TRAD", CStr(advance.Rows(0)("BType")))
            Assert.Equal(8D, CDec(advance.Rows(0)("AgainstCusCode")))
            ' Advance account 8 issues 1000 with the party as TCusCode.
            Assert.Equal(1000D, CDec(Scalar("DDDDD2627", "select Amount from Collection where TCusCode=@c and CusCode=8 and RecIss='I' and isnull(de,'')<>'Y'", P("@c", code))))
            screen.Close()
        Finally
            DropOwingParty(code)
            DropParam("ADVANCECODE", advanceAdded)
            DropParam("DISCOUNTCODE", discount)
        End Try
    End Sub

    ''' <summary>
    ''' The internal transfer's bill list, like the branch transfer's, gives one row per project.
    ''' </summary>
    <Fact>
    Public Sub OutstandingInternalTransferShowsABillOncePerProject()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        OwingParty(code)
        ' The bill's later rows: 300 more under project 7, then 100 paid under project 4.
        Exec("DDDDD2627", "insert into OutStanding (CusCode,Branch,BillNo,RecIss,Amount,RDate,ProjectCode,RecIssNo,refno,yearcontrol,de,AgainstCusCode) values (@c,1,@b,'I',300,'2026-04-02',7,2,2,'A','N',0),(@c,1,@b,'R',100,'2026-04-03',4,3,3,'A','N',0)",
             P("@c", code), P("@b", "OB" & code))
        Try
            Dim screen As FrmOutStandingsInternalTransfer = Global.OBVITO.My.MyProject.Forms.FrmOutStandingsInternalTransfer
            OpenAsMenu(f, screen)
            Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
            screen.CboColl.Text = "OUTSTANDING"
            screen.CmbParty.Text = "ZZ PARTY " & code & "`" & code
            Run(screen, "CmbParty_KeyDown", screen.CmbParty, Enter())
            ' One row per project: 1000 less the 100 paid, and the 300.
            Assert.Equal(3, screen.Msf.Rows.Count)
            ' Project 4: -1000 + 100 = -900. Project 7: the 300 issued, -300.
            Assert.Equal({-900.0, -300.0}, {Val(screen.Msf.Item(1, 5)), Val(screen.Msf.Item(2, 5))})
            screen.Close()
        Finally
            DropOwingParty(code)
        End Try
    End Sub

    <Fact>
    Public Sub OutstandingTransferReceivedBooksTheBillHere()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        ' Another branch of the company sent party code+1's bill here (branch 1); code+2 is the
        ' account head that takes it.
        Exec("DDDDDMAIN", "insert into Branch (BranchCode,Branch,compcode,active,ServerName) values (@c,@b,'DDDDD','Y',@s); insert into Customer (CusCode,CusName,de) values (@c+1,@n1,'N'),(@c+2,@n2,'N')",
             P("@c", code), P("@b", "ZZ BRANCH " & code), P("@s", conset.server), P("@n1", "ZZ PARTY " & code), P("@n2", "ZZ HEAD " & code))
        ' Set before Try so that Finally's DropParam has False to work with when NeedParam has not
        ' run.
        Dim estimate As Boolean = False
        Exec("DDDDD2627", "insert into AcHeadMaster (cuscode,de,cusname) values (@c+2,'N','D'); insert into OutStandingBranch (CusCode,Branch,TransBranch,CompCode,TransCompCode,TransType,BillNo,RecIss,Amount,RDate,BillDate,ProjectCode,RecIssNo,refno,yearcontrol,de) values (@c+1,@c,1,'DDDDD','DDDDD','TROU',@b,'I',1000,'2026-04-01','2026-04-01',4,1,1,'A','N')",
             P("@c", code), P("@b", "OB" & code))
        Try
            Dim screen As FrmOutstandingsTransferReceived = Global.OBVITO.My.MyProject.Forms.FrmOutstandingsTransferReceived
            ' ESTIMATECODE is added in ParamText when missing and dropped in Finally only if it
            ' was added.
            estimate = NeedParam("ESTIMATECODE", "", "ParamText")
            OpenAsMenu(f, screen)
            Assert.True(screen.Visible)
            ' No receipt type chosen yet.
            Dim refused As New Answers("OK")
            Using refused
                Run(screen, "CmdView_Click", screen.CmdView, EventArgs.Empty)
            End Using
            ' CmdView refuses before a receipt type is chosen.
            Assert.Equal({"Invalid Receipt Type"}, refused.Shown.ToArray())
            screen.cboOnlineType.Text = "OUTSTANDING"
            ' Enter on OUTSTANDING fills the receiving branch, which ends in `1, this branch.
            Run(screen, "cboOnlineType_KeyDown", screen.cboOnlineType, Enter())
            Assert.EndsWith("`1", screen.CboToBranch.Text)
            ' Enter on the receiving branch lists the sending branches, and code is picked.
            Run(screen, "CboToBranch_KeyDown", screen.CboToBranch, Enter())
            Pick(screen.CboBranch, "`" & code)
            ' The period is the bill's one day, the RDate and BillDate of the inserted row.
            screen.DtpFrDate.Value = New Date(2026, 4, 1)
            screen.DtpToDate.Value = New Date(2026, 4, 1)
            ' A receiving branch typed without its code is refused, not cut at a missing backtick.
            Dim toBranch As String = screen.CboToBranch.Text
            ' A branch name with no backtick and no code.
            screen.CboToBranch.Text = "MAIN BRANCH"
            Dim noCode As New Answers("OK")
            Using noCode
                Run(screen, "CmdView_Click", screen.CmdView, EventArgs.Empty)
            End Using
            Assert.Equal({"Invalid Branch Selection"}, noCode.Shown.ToArray())
            screen.CboToBranch.Text = toBranch
            Run(screen, "CmdView_Click", screen.CmdView, EventArgs.Empty)
            ' Three rows, with the bill on the first.
            Assert.Equal(3, screen.Msf.Rows.Count)
            Assert.Equal("OB" & code, CStr(screen.Msf.Item(1, "BillNo")))
            ' A bill-number list with a trailing comma still lists the bill.
            screen.TxtBillNo.Text = "1,"
            Using typo As New Answers("No", "OK")
                Run(screen, "CmdView_Click", screen.CmdView, EventArgs.Empty)
                ' No message at all, so neither reply was used.
                Assert.Empty(typo.Shown)
            End Using
            Assert.Equal(3, screen.Msf.Rows.Count)
            screen.TxtBillNo.Text = ""
            ' F1 lists the account heads, code+2 is picked, and Enter on it posts the bill.
            Run(screen, "CmbPartyP_KeyDown", screen.CmbPartyP, New KeyEventArgs(Keys.F1))
            Pick(screen.CmbPartyP, "`" & (code + 2))
            Dim box As New Answers("Yes", "OK")
            Using box
                Run(screen, "CmbPartyP_KeyDown", screen.CmbPartyP, Enter())
            End Using
            Assert.Equal("UpDate Over", box.Shown.Last())
            ' The party owes the bill at this branch now, the account head holds it, and the
            ' sender's row is marked received.
            Dim here As DataTable = Rows("DDDDD2627", "select * from OutStanding where CusCode=@c+1 and Branch=1 and isnull(de,'')<>'Y'", P("@c", code))
            Assert.Equal(1, here.Rows.Count)
            Assert.Equal("BR", CStr(here.Rows(0)("BType")))
            Assert.Equal("I", CStr(here.Rows(0)("RecIss")))
            Assert.Equal(1000D, CDec(here.Rows(0)("Amount")))
            ' Head code+2 carries the 1000 in Collection under the entry point named for this
            ' screen and type.
            Assert.Equal(1000D, CDec(Scalar("DDDDD2627", "select Amount from Collection where CusCode=@c+2 and EntryPoint='TransferRecd(OUTSTANDING)'", P("@c", code))))
            ' The sender's row gets a nonzero BRecdRefNo; isnull turns an unset one into 0, which
            ' fails the check.
            Assert.True(CInt(Scalar("DDDDD2627", "select isnull(BRecdRefNo,0) from OutStandingBranch where CusCode=@c+1", P("@c", code))) > 0)
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from Branch where BranchCode=@c; delete from Customer where CusCode in(@c+1,@c+2)", P("@c", code))
            DropParam("ESTIMATECODE", estimate)
            Exec("DDDDD2627", "delete from AcHeadMaster where CusCode=@c+2; delete from OutStandingBranch where CusCode=@c+1; delete from OutStanding where CusCode in(@c+1,@c+2); delete from Collection where CusCode in(@c+1,@c+2)", P("@c", code))
        End Try
    End Sub

    ''' <summary>
    ''' Pays the owing bill in cash. The bill's receipt row and the cash account's Collection row
    ''' must both hold the 1000.
    ''' </summary>
    <Fact>
    Public Sub OutstandingReceiptSettlesTheBillInCash()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        OwingParty(code)
        Dim discount As Boolean = NeedParam("DISCOUNTCODE", 9), cashAdded As Boolean = NeedParam("CASHCODE", 1)
        ' Read back after NeedParam, so an existing CASHCODE is the account the last assertion
        ' checks.
        Dim cash As Integer = CInt(Scalar("DDDDDMAIN", "select ParamLong from ParamControl where ParamCode='CASHCODE'"))
        Try
            Dim screen As FrmSuperMarketOutStanding = Global.OBVITO.My.MyProject.Forms.FrmSuperMarketOutStanding
            OpenAsMenu(f, screen)
            Assert.True(screen.Visible)
            Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
            ' No party chosen yet (the date question first).
            Dim refused As New Answers("Yes", "OK")
            Using refused
                Run(screen, "CmdSave_Click", screen.CmdSave, EventArgs.Empty)
            End Using
            Assert.Equal("Invalid Party Name", refused.Shown.Last())
            screen.CboColl.Text = "CASH"
            screen.CmbParty.Text = "ZZ PARTY " & code & "`" & code
            Run(screen, "CmbParty_KeyDown", screen.CmbParty, Enter())
            Assert.Equal(2, screen.Msf.Rows.Count)
            screen.Msf.Row = 1
            Run(screen, "Msf_KeyDown", screen.Msf, Enter())
            ' Enter on the bill takes its whole 1000.
            Assert.Equal(1000.0, Val(screen.TxtAmount.Text))
            ' F1 on the discount puts the cash line in the payment list.
            Run(screen, "TxtDiscount_KeyDown", screen.TxtDiscount, New KeyEventArgs(Keys.F1))
            Assert.Equal(1, screen.LstAdd.Items.Count)
            Dim box As New Answers("Yes", "Yes", "OK", "No")
            Using box
                Run(screen, "CmdSave_Click", screen.CmdSave, EventArgs.Empty)
            End Using
            ' The third message carries the receipt number; the first two replies answered the
            ' save's questions.
            Assert.StartsWith("ReceiptNo", box.Shown(2))
            ' The bill is paid off, and the cash account received the amount from the party.
            Dim paid As DataTable = Rows("DDDDD2627", "select * from OutStanding where CusCode=@c and RecIss='R' and isnull(de,'')<>'Y'", P("@c", code))
            Assert.Equal(1, paid.Rows.Count)
            Assert.Equal("OB" & code, CStr(paid.Rows(0)("BillNo")))
            Assert.Equal("OutStandingReceipts", CStr(paid.Rows(0)("EntryPoint")))
            Assert.Equal(0D, CDec(Scalar("DDDDD2627", "select sum(case when RecIss='R' then Amount else -Amount end) from OutStanding where CusCode=@c and isnull(de,'')<>'Y'", P("@c", code))))
            ' The cash account issues 1000 with the party as TCusCode.
            Assert.Equal(1000D, CDec(Scalar("DDDDD2627", "select Amount from Collection where CusCode=@k and TCusCode=@c and RecIss='I' and isnull(de,'')<>'Y'", P("@k", cash), P("@c", code))))
            screen.Close()
        Finally
            DropOwingParty(code)
            DropParam("CASHCODE", cashAdded)
            DropParam("DISCOUNTCODE", discount)
        End Try
    End Sub

    ''' <summary>The row whose account code (column 0 or 5) is code.</summary>
    Private Shared Function ReportRow(ByVal msf As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As Integer, ByVal code As Integer) As Integer
        ' Skips the header at row 0. The first row whose cell reads as code through Val wins, and
        ' -1 means none. Val reads a blank cell as 0.
        For r As Integer = 1 To msf.Rows.Count - 1
            If Val(msf.Item(r, col) & "") = code Then Return r
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Three ledgers whose sub groups belong to the trading account, the profit and loss account
    ''' and the balance sheet. It checks where each lands and that every section's sides total
    ''' equally.
    ''' </summary>
    <Fact>
    Public Sub FinalAccountPlacesEachLedgerAndBalancesTheSides()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Exec("DDDDDMAIN", "insert into Customer (CusCode,CusName,de) values (@c,'ZZ SALES','N'),(@c+1,'ZZ RENT','N'),(@c+2,'ZZ TILL','N')", P("@c", code))
        Exec("DDDDD2627", "insert into AcHeadMaster (cuscode,de,AcSubGroup) values (@c,'N','SALES ACCOUNTS'),(@c+1,'N','EXPENSES-INDIRECT'),(@c+2,'N','CASH-IN-HAND');" &
             "insert into Collection (CusCode,rdate,RecIss,de,Amount,Branch,ProjectCode,BillNo,EntryPoint) values (@c,'2026-04-10','R','N',5000,1,4,@b,'TEST'),(@c+1,'2026-04-10','I','N',1200,1,4,@b,'TEST'),(@c+2,'2026-04-10','I','N',3800,1,4,@b,'TEST'),(@c+2,'2026-04-11','I','Y',999,1,4,@b,'TEST')",
             P("@c", code), P("@b", "FA" & code))
        Try
            Dim screen As FrmFinalAc = Global.OBVITO.My.MyProject.Forms.FrmFinalAc
            OpenAsMenu(f, screen)
            Assert.True(screen.Visible)
            Dim refused As New Answers("OK")
            Using refused
                Run(screen, "CmdOk_Click", screen.CmdOk, EventArgs.Empty)
            End Using
            ' With no branch checked, the one refusal.
            Assert.Equal({"Invalid Branch"}, refused.Shown.ToArray())
            For Each it As ListViewItem In screen.CboBranch.Items
                ' Only branch 1, the branch of the inserted rows.
                it.Checked = it.Text.EndsWith("`1")
            Next
            screen.CboProject.Items(0).Checked = True
            screen.DtpFrDate.Value = New Date(2026, 4, 1)
            screen.DtpToDate.Value = New Date(2026, 4, 30)
            ' A manual closing stock of 250, shown as CLOSING STOCK [M].
            screen.TxtCloStock.Text = "250"
            Run(screen, "CmdOk_Click", screen.CmdOk, EventArgs.Empty)
            With screen.MsfReport
                ' Sales on the trading account's credit side, rent on the profit and loss debit
                ' side, the till among the balance sheet's assets; the deleted row counts nowhere.
                Dim sales As Integer = ReportRow(screen.MsfReport, 5, code)
                Assert.Equal(5000.0, Val(.Item(sales, 4) & ""))
                Assert.Equal("ZZ SALES", CStr(.Item(sales, 3)))
                Dim rent As Integer = ReportRow(screen.MsfReport, 0, code + 1)
                Assert.Equal(1200.0, Val(.Item(rent, 2) & ""))
                ' Rows run trading, then profit and loss, then balance sheet, so each later
                ' section's row sits lower.
                Assert.True(rent > sales)
                Dim till As Integer = ReportRow(screen.MsfReport, 5, code + 2)
                Assert.Equal(3800.0, Val(.Item(till, 4) & ""))
                Assert.True(till > rent)
                ' heads gathers the section titles from column 1 in order. totals counts the TOTAL
                ' rows, each of which must have column 2 equal to column 4.
                Dim heads As New List(Of String), totals As Integer = 0
                For r As Integer = 1 To .Rows.Count - 1
                    If CStr(.Item(r, 3) & "") = "CLOSING STOCK [M]" Then Assert.Equal(250.0, Val(.Item(r, 4) & ""))
                    If CStr(.Item(r, 1) & "") = "TOTAL" Then
                        totals += 1
                        Assert.Equal(Val(.Item(r, 2) & ""), Val(.Item(r, 4) & ""))
                    End If
                    If CStr(.Item(r, 1) & "").EndsWith("ACCOUNT") Or CStr(.Item(r, 1) & "") = "BALANCE SHEET" Then heads.Add(CStr(.Item(r, 1)))
                Next
                ' Exactly these three sections in this order, each closed by one TOTAL.
                Assert.Equal({"TRADING ACCOUNT", "PROFIT AND LOSS ACCOUNT", "BALANCE SHEET"}, heads.ToArray())
                Assert.Equal(3, totals)
            End With
            ' With STOCK, the tags' stock at the screen's rates takes the manual figures' place.
            screen.ChkStock.Checked = True
            ' With STOCK checked and a rate filled in, the view must raise no message.
            screen.TxtGoldRate.Text = "5000"
            Dim box As New Answers("OK")
            Using box
                Run(screen, "CmdOk_Click", screen.CmdOk, EventArgs.Empty)
            End Using
            Assert.Empty(box.Shown)
            For r As Integer = 1 To screen.MsfReport.Rows.Count - 1
                ' No row keeps a manual [M] figure in either title column.
                Assert.DoesNotContain("[M]", CStr(screen.MsfReport.Item(r, 3) & "") & CStr(screen.MsfReport.Item(r, 1) & ""))
            Next
            ' The sales figure does not change with the stock choice.
            Assert.Equal(5000.0, Val(screen.MsfReport.Item(ReportRow(screen.MsfReport, 5, code), 4) & ""))
            screen.Close()
        Finally
            ' The Collection rows share the bill FA plus the number.
            Exec("DDDDD2627", "delete from Collection where BillNo=@b; delete from AcHeadMaster where cuscode in(@c,@c+1,@c+2)", P("@c", code), P("@b", "FA" & code))
            Exec("DDDDDMAIN", "delete from Customer where CusCode in(@c,@c+1,@c+2)", P("@c", code))
        End Try
    End Sub

    ''' <summary>
    ''' A cash account (code), a bank account (code+1), an income ledger (code+2) and a party
    ''' (code+3) of the test's own.
    ''' </summary>
    Private Shared Sub VoucherAccounts(ByVal code As Integer)
        ' Four customers. Party code+3 gets no account head here, so it is named only as a party
        ' unless a test adds one.
        Exec("DDDDDMAIN", "insert into Customer (CusCode,CusName,de) values (@c,@n0,'N'),(@c+1,@n1,'N'),(@c+2,@n2,'N'),(@c+3,@n3,'N')",
             P("@c", code), P("@n0", "ZZ CASH " & code), P("@n1", "ZZ BANK " & code), P("@n2", "ZZ INCOME " & code), P("@n3", "ZZ PARTY " & code))
        ' The sub groups make code the cash account, code+1 the bank and code+2 the income ledger.
        Exec("DDDDD2627", "insert into AcHeadMaster (cuscode,de,AcSubGroup) values (@c,'N','CASH-IN-HAND'),(@c+1,'N','BANK ACCOUNTS'),(@c+2,'N','INCOMES-INDIRECT')", P("@c", code))
    End Sub

    Private Shared Sub DropVoucherAccounts(ByVal code As Integer)
        ' Collection rows of any of the four, or naming the party as TCusCode, then the party's
        ' OutStanding rows, then the heads.
        Exec("DDDDD2627", "delete from Collection where CusCode between @c and @c+3 or TCusCode=@c+3; delete from OutStanding where CusCode=@c+3; delete from AcHeadMaster where cuscode between @c and @c+3", P("@c", code))
        Exec("DDDDDMAIN", "delete from Customer where CusCode between @c and @c+3", P("@c", code))
    End Sub

    ''' <summary>One voucher line entered and the voucher saved, as the screen's buttons do; the messages shown.</summary>
    Private Shared Function SaveVoucher(ByVal screen As FrmVoucher, ByVal type As String, ByVal account As Integer, ByVal ledger As Integer, ByVal amount As Double, Optional ByVal party As Integer = 0, Optional ByVal bill As String = "") As List(Of String)
        ' The callers pass RECEIPT, PAYMENT, CREDIT NOTE, DEBIT NOTE or DEBIT as the type.
        screen.CboType.Text = type
        Pick(screen.CboAccount, "`" & account)
        Pick(screen.CboLedger, "`" & ledger)
        If party <> 0 Then
            ' F1 on the party combo goes through Field_KeyDown and fills the parties before one is
            ' picked; a bill is typed only when one is given.
            Run(screen, "Field_KeyDown", screen.CboParty, New KeyEventArgs(Keys.F1))
            Pick(screen.CboParty, "`" & party)
            If bill <> "" Then screen.CboBill.Text = bill
        End If
        screen.TxtAmount.Text = CStr(amount)
        screen.TxtRemarks.Text = "TEST " & type
        ' The cheque number is CHQ plus the ledger's code, so a test can find it again; ledger
        ' code+2 gives CHQ and that number.
        screen.TxtChqNo.Text = "CHQ" & ledger
        ' CmdAdd puts the line on the voucher; the save then gets Yes to its question and OK to
        ' its message.
        Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
        Dim box As New Answers("Yes", "OK")
        Using box
            Run(screen, "CmdSave_Click", screen.CmdSave, EventArgs.Empty)
        End Using
        ' The messages in order; the callers check that the last starts with Voucher No.
        Return box.Shown
    End Function

    ''' <summary>The ledger of an account over the test's day, as the ledger screen shows its closing balance.</summary>
    Private Shared Function LedgerBalance(ByVal f As MainForm, ByVal account As Integer) As String
        ' Limits the ledger to one account, runs it over conset.ServerDate alone and returns the
        ' label text, e.g. Closing Balance : 750.00 Cr. The screen is closed so the next call
        ' opens it fresh.
        Dim ledger As Ledgerfrm = Global.OBVITO.My.MyProject.Forms.Ledgerfrm
        Using New Answers("OK")
            OpenAsMenu(f, ledger)
        End Using
        ledger.CmbLedger = conset.FillComboBoxSet1(ledger.CmbLedger, "select (select CusName from DDDDDMAIN.dbo.customer where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster a where isnull(de,'')<>'Y' and a.CusCode=" & account, conset.TranCon, "", 1)
        ledger.DtpFrDate.Value = conset.ServerDate
        ledger.DtpToDate.Value = conset.ServerDate
        ledger.CmdOk_Click(ledger.CmdOk, conset.E1)
        Dim text As String = ledger.LblBalance.Text
        ledger.Close()
        Return text
    End Function

    ''' <summary>A voucher's debit and credit as the day book (MnuDayBook) lists them on its day, and its last line.</summary>
    Private Shared Function DayBookOf(ByVal f As MainForm, ByVal bill As String) As String
        Dim book As frmCashBook = Global.OBVITO.My.MyProject.Forms.frmCashBook
        OpenAsMenu(f, book)
        ' The day is the latest RDate of the bill's rows, so the report covers the voucher's own
        ' day.
        book.DtpFrDate.Value = CDate(Scalar("DDDDD2627", "select max(RDate) from Collection where BillNo=@b", P("@b", bill)))
        book.DtpToDate.Value = book.DtpFrDate.Value
        Run(book, "CmdView_Click", book.CmdView, EventArgs.Empty)
        Dim debit As Double = 0, credit As Double = 0
        For r As Integer = 1 To book.Msf.Rows.Count - 1
            ' Sums Debit and Credit over this bill's rows only, so other vouchers on that day do
            ' not count.
            If CStr(book.Msf.Item(r, "BillNo") & "") = bill Then debit += Val(book.Msf.Item(r, "Debit") & "") : credit += Val(book.Msf.Item(r, "Credit") & "")
        Next
        ' The last row's Account text, which the callers expect to be TOTAL.
        Dim last As String = CStr(book.Msf.Item(book.Msf.Rows.Count - 1, "Account"))
        book.Close()
        ' Whole Doubles join without decimals: 750 and 750 give 750|750|TOTAL.
        Return debit & "|" & credit & "|" & last
    End Function

    ''' <summary>
    ''' A cash receipt of 750 from the income ledger, read back by both ledgers, the day book and
    ''' the trial balance.
    ''' </summary>
    <Fact>
    Public Sub CashReceiptIsReadBackByTheLedgerAndTheDayBook()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        VoucherAccounts(code)
        Try
            Dim screen As FrmReceipts = Global.OBVITO.My.MyProject.Forms.FrmReceipts
            OpenAsMenu(f, screen)
            Assert.True(screen.Visible)
            Dim refused As New Answers("OK")
            Using refused
                ' CmdAdd with no ledger chosen is refused with one message.
                Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
            End Using
            Assert.Equal({"Invalid Ledger"}, refused.Shown.ToArray())
            ' A receipt of 750 into cash (code) from income (code+2).
            Dim shown As List(Of String) = SaveVoucher(screen, "RECEIPT", code, code + 2, 750)
            Assert.StartsWith("Voucher No", shown.Last())
            ' In IntLine order: the income line first, then the cash row.
            Dim lines As DataTable = Rows("DDDDD2627", "select * from Collection where EntryPoint='RECEIPTS' and CusCode in(@c,@c+2) order by IntLine", P("@c", code))
            Assert.Equal(2, lines.Rows.Count)
            Assert.Equal("R", CStr(lines.Rows(0)("RecIss")))
            Assert.Equal(750D, CDec(lines.Rows(0)("Amount")))
            ' The income ledger receives 750 and the cash issues it, with Flag CA.
            Assert.Equal(CDec(code + 2), CDec(lines.Rows(0)("CusCode")))
            Assert.Equal("I", CStr(lines.Rows(1)("RecIss")))
            Assert.Equal(CDec(code), CDec(lines.Rows(1)("CusCode")))
            Assert.Equal("CA", CStr(lines.Rows(1)("Flag")))
            screen.Close()
            ' The ledgers read the voucher back: 750 Cr on the income, 750 Dr on the cash.
            Assert.Equal("Closing Balance : 750.00 Cr", LedgerBalance(f, code + 2))
            Assert.Equal("Closing Balance : 750.00 Dr", LedgerBalance(f, code))

            ' The day book lists both sides of the voucher.
            Assert.Equal("750|750|TOTAL", DayBookOf(f, CStr(lines.Rows(0)("BillNo"))))

            ' The trial balance, which reads each branch's database on the server its Branch row
            ' names: the income credited, the till debited.
            Dim trial As FrmSavTrialBalance = Global.OBVITO.My.MyProject.Forms.FrmSavTrialBalance
            OpenAsMenu(f, trial)
            ' CmdOk fills MsfReport, and each account's row is found through its cuscode column.
            Run(trial, "CmdOk_Click", trial.CmdOk, EventArgs.Empty)
            With trial.MsfReport
                Assert.Equal(750.0, Val(.Item(ReportRow(trial.MsfReport, .Cols("cuscode").Index, code + 2), "CreditAmt") & ""))
                Assert.Equal(750.0, Val(.Item(ReportRow(trial.MsfReport, .Cols("cuscode").Index, code), "DebitAmt") & ""))
            End With
            trial.Close()
        Finally
            DropVoucherAccounts(code)
        End Try
    End Sub

    ''' <summary>
    ''' A bank payment carries its cheque number onto the ledger's row and reads back as a credit on
    ''' the bank.
    ''' </summary>
    <Fact>
    Public Sub BankPaymentCarriesTheChequeAndIsReadBackByTheLedger()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        VoucherAccounts(code)
        Try
            Dim screen As FrmPayments = Global.OBVITO.My.MyProject.Forms.FrmPayments
            OpenAsMenu(f, screen)
            ' The account is blanked so the save meets no account.
            screen.CboAccount.Text = ""
            Dim refused As New Answers("OK")
            Using refused
                Run(screen, "CmdSave_Click", screen.CmdSave, EventArgs.Empty)
            End Using
            Assert.Equal({"Invalid Account"}, refused.Shown.ToArray())
            ' A payment of 300 from bank code+1 to income code+2.
            Assert.StartsWith("Voucher No", SaveVoucher(screen, "PAYMENT", code + 1, code + 2, 300).Last())
            ' A payment: the ledger debited with the cheque, the bank credited; the payment report's entry point.
            Dim line As DataRow = Rows("DDDDD2627", "select * from Collection where CusCode=@c+2", P("@c", code)).Rows(0)
            Assert.Equal("I", CStr(line("RecIss")))
            Assert.Equal("PAYMENTS", CStr(line("EntryPoint")))
            Assert.Equal("CHQ" & (code + 2), CStr(line("ChqNo")))
            ' The bank's head row (IntLine 9999) receives, the reverse of the receipt's cash row.
            Assert.Equal("R", CStr(Scalar("DDDDD2627", "select RecIss from Collection where CusCode=@c+1 and IntLine=9999", P("@c", code))))
            screen.Close()
            Assert.Equal("Closing Balance : 300.00 Cr", LedgerBalance(f, code + 1))
            Assert.Equal("300|300|TOTAL", DayBookOf(f, CStr(line("BillNo"))))
        Finally
            DropVoucherAccounts(code)
        End Try
    End Sub

    ''' <summary>
    ''' An advance receipt for party code+3 on the advance account leaves the party holding 500 as
    ''' an advance.
    ''' </summary>
    <Fact>
    Public Sub AdvanceReceiptLeavesTheCustomerAnAdvance()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        VoucherAccounts(code)
        Dim advanceAdded As Boolean = NeedParam("ADVANCECODE", 8)
        Dim advance As Integer = CInt(Scalar("DDDDDMAIN", "select ParamLong from ParamControl where ParamCode='ADVANCECODE'"))
        ' Exec's result counts the rows inserted. It is positive only when the advance customer
        ' was missing and the test made it, and Finally drops that customer only then.
        Dim added As Integer = Exec("DDDDDMAIN", "if not exists (select * from Customer where CusCode=@a) insert into Customer (CusCode,CusName,de) values (@a,'ADVANCE','N')", P("@a", advance))
        Try
            Dim screen As FrmAdvanceReceipt = Global.OBVITO.My.MyProject.Forms.FrmAdvanceReceipt
            OpenAsMenu(f, screen)
            ' A line without its customer.
            Pick(screen.CboLedger, "`" & advance)
            screen.TxtAmount.Text = "500"
            Dim refused As New Answers("OK")
            Using refused
                Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
            End Using
            Assert.Equal({"Invalid Party"}, refused.Shown.ToArray())
            ' A RECEIPT of 500 into cash (code) on the advance ledger, for party code+3.
            Assert.StartsWith("Voucher No", SaveVoucher(screen, "RECEIPT", code, advance, 500, code + 3).Last())
            ' The party holds 500 as an advance: Flag AD, received (R), against the advance
            ' account.
            Dim owed As DataRow = Rows("DDDDD2627", "select * from OutStanding where CusCode=@c+3", P("@c", code)).Rows(0)
            Assert.Equal("AD", CStr(owed("Flag")))
            Assert.Equal("R", CStr(owed("RecIss")))
            Assert.Equal(500D, CDec(owed("Amount")))
            Assert.Equal(CDec(advance), CDec(owed("AgainstCusCode")))
            ' The advance account's Collection row names the party as TCusCode and shares the
            ' advance's BillNo.
            Assert.Equal(CStr(owed("BillNo")), CStr(Scalar("DDDDD2627", "select BillNo from Collection where CusCode=@a and TCusCode=@c+3", P("@a", advance), P("@c", code))))
            screen.Close()
            Assert.Equal("Closing Balance : 500.00 Dr", LedgerBalance(f, code))
            Assert.Equal("500|500|TOTAL", DayBookOf(f, CStr(owed("BillNo"))))
        Finally
            ' Removes the advance account's rows for the party and the cash rows of entry point
            ' ADVANCE before DropVoucherAccounts runs.
            Exec("DDDDD2627", "delete from Collection where TCusCode=@c+3 or (CusCode=@c and EntryPoint='ADVANCE')", P("@c", code))
            If added > 0 Then Exec("DDDDDMAIN", "delete from Customer where CusCode=@a", P("@a", advance))
            DropParam("ADVANCECODE", advanceAdded)
            DropVoucherAccounts(code)
        End Try
    End Sub

    ''' <summary>
    ''' A credit note and a debit note on the party each write an OutStanding row and two Collection
    ''' sides.
    ''' </summary>
    <Fact>
    Public Sub CreditAndDebitNotesMoveThePartysOutstanding()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        VoucherAccounts(code)
        Try
            Dim credit As FrmCreditNote = Global.OBVITO.My.MyProject.Forms.FrmCreditNote
            OpenAsMenu(f, credit)
            ' The party cannot stand on both sides.
            Pick(credit.CboAccount, "`" & (code + 3))
            ' One line is put in the grid by hand on the same party (column 11) with amount 10
            ' (column 7) and a matching total.
            credit.Msf.Rows.Count = 2 : credit.Msf.Item(1, 11) = code + 3 : credit.Msf.Item(1, 7) = 10 : credit.TxtTotal.Text = "10"
            Dim refused As New Answers("OK")
            Using refused
                Run(credit, "CmdSave_Click", credit.CmdSave, EventArgs.Empty)
            End Using
            Assert.Equal({"Debit And Credit Account Same"}, refused.Shown.ToArray())
            ' CmdClear empties the screen before the real note.
            Run(credit, "CmdClear_Click", credit.CmdClear, EventArgs.Empty)
            ' A credit note of 100 on party code+3 against income code+2; the debit note below is
            ' 40.
            Assert.StartsWith("Voucher No", SaveVoucher(credit, "CREDIT NOTE", code + 3, code + 2, 100).Last())
            credit.Close()
            Dim debit As FrmDebitNote = Global.OBVITO.My.MyProject.Forms.FrmDebitNote
            OpenAsMenu(f, debit)
            Assert.StartsWith("Voucher No", SaveVoucher(debit, "DEBIT NOTE", code + 3, code + 2, 40).Last())
            debit.Close()
            ' The credit note lessens what the party owes (R), the debit note adds to it (I).
            Dim owed As DataTable = Rows("DDDDD2627", "select * from OutStanding where CusCode=@c+3 order by Flag", P("@c", code))
            Assert.Equal(2, owed.Rows.Count)
            Assert.Equal("CN", CStr(owed.Rows(0)("Flag"))) : Assert.Equal("R", CStr(owed.Rows(0)("RecIss"))) : Assert.Equal(100D, CDec(owed.Rows(0)("Amount")))
            Assert.Equal("DN", CStr(owed.Rows(1)("Flag"))) : Assert.Equal("I", CStr(owed.Rows(1)("RecIss"))) : Assert.Equal(40D, CDec(owed.Rows(1)("Amount")))
            ' The ledger: debited 100 by the credit note, credited 40 by the debit note.
            Assert.Equal("Closing Balance : 60.00 Dr", LedgerBalance(f, code + 2))
            ' The day book: each note's two sides.
            Dim notes As DataTable = Rows("DDDDD2627", "select BillNo,Amount from Collection where CusCode=@c+2", P("@c", code))
            ' Two Collection rows on code+2, one per note. Each note's day book shows its own
            ' amount on both sides.
            Assert.Equal(2, notes.Rows.Count)
            For Each note As DataRow In notes.Rows
                Assert.Equal(CDbl(note("Amount")) & "|" & CDbl(note("Amount")) & "|TOTAL", DayBookOf(f, CStr(note("BillNo"))))
            Next
        Finally
            DropVoucherAccounts(code)
        End Try
    End Sub

    ''' <summary>The trial balance's Difference (debit less credit) and the row of an account (-1 for none).</summary>
    Private Shared Function TrialOf(ByVal f As MainForm, ByVal account As Integer, ByRef row As Integer) As Double
        ' Runs the trial balance and returns the Sno 999 row's DebitAmt less CreditAmt. The
        ' account's row is passed back through row, -1 when absent. With no 999 row the result is
        ' 0, and with several the last one wins.
        Dim trial As FrmSavTrialBalance = Global.OBVITO.My.MyProject.Forms.FrmSavTrialBalance
        OpenAsMenu(f, trial)
        Run(trial, "CmdOk_Click", trial.CmdOk, EventArgs.Empty)
        Dim difference As Double = 0
        With trial.MsfReport
            row = ReportRow(trial.MsfReport, .Cols("cuscode").Index, account)
            For r As Integer = 1 To .Rows.Count - 1
                If Val(.Item(r, "Sno") & "") = 999 Then difference = Val(.Item(r, "DebitAmt") & "") - Val(.Item(r, "CreditAmt") & "")
            Next
        End With
        trial.Close()
        Return difference
    End Function

    <Fact>
    Public Sub DebitNoteSettledInCashClearsThePartysOwnLedger()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        VoucherAccounts(code)
        ' The party gets a SUNDRY DEBTORS head, so it has a ledger of its own.
        Exec("DDDDD2627", "insert into AcHeadMaster (cuscode,de,AcSubGroup) values (@c+3,'N','SUNDRY DEBTORS')", P("@c", code))
        Dim discount As Boolean = NeedParam("DISCOUNTCODE", 9), cashAdded As Boolean = NeedParam("CASHCODE", 1)
        Dim row As Integer
        ' The difference is taken before the test and compared after, so whatever other data adds
        ' to it cancels out.
        Dim before As Double = TrialOf(f, code + 3, row)
        Try
            ' Rent 180 and power 45.75 charged to the party.
            Dim note As FrmDebitNote = Global.OBVITO.My.MyProject.Forms.FrmDebitNote
            OpenAsMenu(f, note)
            Pick(note.CboAccount, "`" & (code + 3))
            ' Each pair is a ledger code and an amount: code+2 with 180, code+1 with 45.75. A
            ' whole Double code joins without decimals, so Pick matches the backtick and the code.
            For Each charge As Double() In {New Double() {code + 2, 180}, New Double() {code + 1, 45.75}}
                Pick(note.CboLedger, "`" & charge(0))
                note.TxtAmount.Text = CStr(charge(1))
                ' Each CmdAdd adds one line, and one save below covers both.
                Run(note, "CmdAdd_Click", note.CmdAdd, EventArgs.Empty)
            Next
            Using New Answers("Yes", "OK")
                Run(note, "CmdSave_Click", note.CmdSave, EventArgs.Empty)
            End Using
            note.Close()
            ' The outstanding row names the party itself as AgainstCusCode.
            Assert.Equal(CDec(code + 3), CDec(Scalar("DDDDD2627", "select AgainstCusCode from OutStanding where CusCode=@c+3", P("@c", code))))
            ' 180 + 45.75 = 225.75 owed by the party.
            Assert.Equal("Closing Balance : 225.75 Dr", LedgerBalance(f, code + 3))

            ' Settled in cash through the outstanding receipts.
            Dim screen As FrmSuperMarketOutStanding = Global.OBVITO.My.MyProject.Forms.FrmSuperMarketOutStanding
            OpenAsMenu(f, screen)
            Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
            screen.CboColl.Text = "CASH"
            screen.CmbParty.Text = "ZZ PARTY " & (code + 3) & "`" & (code + 3)
            Run(screen, "CmbParty_KeyDown", screen.CmbParty, Enter())
            screen.Msf.Row = 1
            Run(screen, "Msf_KeyDown", screen.Msf, Enter())
            ' Enter on the bill takes its whole 225.75.
            Assert.Equal(225.75, Val(screen.TxtAmount.Text))
            Run(screen, "TxtDiscount_KeyDown", screen.TxtDiscount, New KeyEventArgs(Keys.F1))
            Dim box As New Answers("Yes", "Yes", "OK", "No")
            Using box
                Run(screen, "CmdSave_Click", screen.CmdSave, EventArgs.Empty)
            End Using
            Assert.StartsWith("ReceiptNo", box.Shown(2))
            screen.Close()
            ' Both are dated the working day (DateSession), not the server's clock.
            Assert.Equal(1, CInt(Scalar("DDDDD2627", "select count(distinct RDate) from OutStanding where CusCode=@c+3", P("@c", code))))

            ' The party owes nothing, in its outstanding and in its own ledger; the charges keep
            ' their credits, and the trial balance has the party square and no new difference.
            Assert.Equal(0D, CDec(Scalar("DDDDD2627", "select sum(case when RecIss='R' then Amount else -Amount end) from OutStanding where CusCode=@c+3 and isnull(de,'')<>'Y'", P("@c", code))))
            ' The party's ledger nets to 0, shown as Cr, while the income keeps its credit of 180.
            Assert.Equal("Closing Balance : 0.00 Cr", LedgerBalance(f, code + 3))
            Assert.Equal("Closing Balance : 180.00 Cr", LedgerBalance(f, code + 2))
            ' The difference is the same as before, and the party, now square, has no trial
            ' balance row.
            Assert.Equal(before, TrialOf(f, code + 3, row))
            Assert.Equal(-1, row)
        Finally
            DropVoucherAccounts(code)
            DropParam("CASHCODE", cashAdded)
            DropParam("DISCOUNTCODE", discount)
        End Try
    End Sub

    ''' <summary>
    ''' Every mistake shares one Answers box, so the final assertion checks all the screens'
    ''' messages in the order the screens ran.
    ''' </summary>
    <Fact>
    Public Sub AccountsScreensRefuseHarmlessMistakes()
        Dim f As MainForm = StartTests.MainWindow()
        ' The logged-in user's code is kept and put back in Finally, since the day abstract step
        ' blanks it.
        Dim user As String = conset.frmSKSUNMAIN.lblusercode.Text
        Dim box As New Answers("OK")
        Try
            Using box
                ' The journal: a line, but no debit account.
                Dim journal As FrmJournal = Global.OBVITO.My.MyProject.Forms.FrmJournal
                OpenAsMenu(f, journal)
                ' The bank is blanked and a line put on account 1, so the save finds no debit
                ' account.
                journal.CboBank.Text = "" : Line(journal.Msf, 1, 1, 300, 1)
                Run(journal, "cmdSave_Click", journal.cmdSave, EventArgs.Empty)
                journal.Close()
                ' The ledger: none chosen.
                Dim ledger As Ledgerfrm = Global.OBVITO.My.MyProject.Forms.Ledgerfrm
                OpenAsMenu(f, ledger)
                ' SelectedIndex -1 and blank text mean no ledger is chosen.
                ledger.CmbLedger.SelectedIndex = -1 : ledger.CmbLedger.Text = ""
                ledger.CmdOk_Click(ledger.CmdOk, conset.E1)
                ledger.Close()
                ' The day book and GSTR3 (whose summary lines always stand): the from date after the
                ' to date; GSTR1, GSTR2 and the HSN summary: a day without bills.
                Dim day As New Date(2001, 1, 1)
                ' Each report is used as an FrmPeriodReport, through its date pickers and CmdView.
                For Each report As FrmPeriodReport In {Global.OBVITO.My.MyProject.Forms.frmCashBook, Global.OBVITO.My.MyProject.Forms.FrmGSTR3, Global.OBVITO.My.MyProject.Forms.FrmGSTR1, Global.OBVITO.My.MyProject.Forms.FrmGSTR2, Global.OBVITO.My.MyProject.Forms.FrmHSNSummary}
                    OpenAsMenu(f, report)
                    report.DtpToDate.Value = day
                    ' From is a day after To for the day book and GSTR3, and equal to To for the
                    ' other three.
                    report.DtpFrDate.Value = If(TypeOf report Is frmCashBook OrElse TypeOf report Is FrmGSTR3, day.AddDays(1), day)
                    Run(report, "CmdView_Click", report.CmdView, EventArgs.Empty)
                    report.Close()
                Next
                ' The day abstract: no one logged in.
                Dim abstract As FrmDayAbstruct = Global.OBVITO.My.MyProject.Forms.FrmDayAbstruct
                OpenAsMenu(f, abstract)
                conset.frmSKSUNMAIN.lblusercode.Text = ""
                Run(abstract, "CmdView_Click", abstract.CmdView, EventArgs.Empty)
                abstract.Close()
            End Using
        Finally
            conset.frmSKSUNMAIN.lblusercode.Text = user
        End Try
        ' Asserted after Finally, so the user code is already restored if it fails. The eight
        ' messages are the journal's, the ledger's, two date refusals, three empty reports and the
        ' login refusal.
        Assert.Equal({"Invalid Debit Account", "Invalid Ledger", "Invalid Date", "Invalid Date", "No Records", "No Records", "No Records", "Invalid Login Kindly Re_Login"}, box.Shown.ToArray())
    End Sub

    ''' <summary>The report's row whose column col holds text.</summary>
    Private Shared Function RowOf(ByVal msf As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As String, ByVal text As String) As Integer
        ' Matches the cell's text exactly. A missing row throws, which the cash-only check in the
        ' daily report test relies on.
        For r As Integer = 1 To msf.Rows.Count - 1
            If CStr(msf.Item(r, col) & "") = text Then Return r
        Next
        Throw New Xunit.Sdk.XunitException(text & " is not listed")
    End Function

    ''' <summary>A report screen opened, set to the test's branch and day, and viewed.</summary>
    Private Shared Function View(Of T As FrmPeriodReport)(ByVal f As MainForm, ByVal screen As T, ByVal code As Integer, ByVal day As Date) As T
        ' Generic so the caller gets the concrete screen back and reads its own Msf.
        OpenAsMenu(f, screen)
        Pick(screen.CboBranch, "`" & code)
        screen.DtpFrDate.Value = day
        screen.DtpToDate.Value = day
        Run(screen, "CmdView_Click", screen.CmdView, EventArgs.Empty)
        Return screen
    End Function

    ''' <summary>
    ''' A sale and a purchase of the test's own at one branch and day, read back by the three GST
    ''' returns, the HSN summary and the tax-wise sales report.
    ''' </summary>
    <Fact>
    Public Sub GstReturnsAndHsnSummaryShowTheSaleAndThePurchase()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Dim day As New Date(2026, 5, 10)
        ' A branch of the test's own, with a sale of 10000 at 3% (HSN 7108 from the product's
        ' short name) to a registered customer and a purchase of 4000 at 3%.
        Exec("DDDDDMAIN", "insert into Branch (BranchCode,Branch,compcode,active) values (@c,@b,'DDDDD','Y'); insert into Customer (CusCode,CusName,GstNos,de) values (@c,'ZZ BUYER','33GST' + cast(@c as varchar(10)),'N'),(@c+1,'ZZ SELLER','','N');" &
             "insert into Product (Procode,ProName,ShName) values (@c,'ZZ GOLD','7108'); insert into SubProduct (SubCode,Procode) values (@c,@c)", P("@c", code), P("@b", "ZZ BRANCH " & code))
        ' A sale of 10000 with tax 300 (3%) and a purchase of 4000 with tax 120 (3%), both at
        ' branch code on the test's day.
        Exec("DDDDD2627", "insert into Sales (RecIss,RDate,de,Branch,BillNo,TCusCode,SubCode,Pieces,Weight,Amount,Tax,TaxPer) values ('I',@d,'N',@c,@s,@c,@c,1,5,10000,300,3);" &
             "insert into DPurchase (RecIss,RDate,de,Branch,BillNo,CusCode,Amount,Tax,TaxPer) values ('R',@d,'N',@c,@p,@c+1,4000,120,3)", P("@c", code), P("@d", day), P("@s", "S" & code), P("@p", "P" & code))
        Try
            Using box As New Answers("OK")
                ' Nothing in a day with no bills.
                Dim empty As FrmGSTR1 = Global.OBVITO.My.MyProject.Forms.FrmGSTR1
                ' The next day has no bill, giving one No Records message.
                View(f, empty, code, day.AddDays(1))
                Assert.Equal({"No Records"}, box.Shown.ToArray())
                empty.Close()
            End Using
            Dim g1 As C1.Win.C1FlexGrid.C1FlexGrid = View(f, Global.OBVITO.My.MyProject.Forms.FrmGSTR1, code, day).Msf
            With g1
                Dim r As Integer = RowOf(g1, "BillNo", "S" & code)
                Assert.Equal("33GST" & code, CStr(.Item(r, "GSTIN")))
                Assert.Equal(10000.0, Val(.Item(r, "Taxable") & ""))
                ' The 300 tax splits evenly, so CGST is 150; the total is 10000 + 300 = 10300.
                Assert.Equal(150.0, Val(.Item(r, "CGST") & ""))
                Assert.Equal(10300.0, Val(.Item(r, "Total") & ""))
            End With
            Dim g2 As C1.Win.C1FlexGrid.C1FlexGrid = View(f, Global.OBVITO.My.MyProject.Forms.FrmGSTR2, code, day).Msf
            With g2
                Dim r As Integer = RowOf(g2, "BillNo", "P" & code)
                Assert.Equal("ZZ SELLER", CStr(.Item(r, "Party")))
                Assert.Equal(120.0, Val(.Item(r, "Tax") & ""))
            End With
            Dim g3 As C1.Win.C1FlexGrid.C1FlexGrid = View(f, Global.OBVITO.My.MyProject.Forms.FrmGSTR3, code, day).Msf
            With g3
                Assert.Equal(300.0, Val(.Item(RowOf(g3, "Particulars", "OUTWARD SUPPLIES"), "Tax") & ""))
                Assert.Equal(120.0, Val(.Item(RowOf(g3, "Particulars", "INPUT TAX CREDIT"), "Tax") & ""))
                ' 300 outward tax less 120 input credit = 180 payable.
                Assert.Equal(180.0, Val(.Item(RowOf(g3, "Particulars", "TAX PAYABLE"), "Tax") & ""))
            End With
            Dim g4 As C1.Win.C1FlexGrid.C1FlexGrid = View(f, Global.OBVITO.My.MyProject.Forms.FrmHSNSummary, code, day).Msf
            With g4
                Dim r As Integer = RowOf(g4, "HSN", "7108")
                ' The weight 5 comes from the sale, and SGST is the other half of the 300.
                Assert.Equal(5.0, Val(.Item(r, "Weight") & ""))
                Assert.Equal(150.0, Val(.Item(r, "SGST") & ""))
                Assert.Equal("TOTAL", CStr(.Item(.Rows.Count - 1, "HSN")))
            End With
            Dim g5 As C1.Win.C1FlexGrid.C1FlexGrid = View(f, Global.OBVITO.My.MyProject.Forms.FrmSalesReportsT, code, day).Msf
            With g5
                ' The tax rate cell holds text with three decimals.
                Assert.Equal(10000.0, Val(.Item(RowOf(g5, "TaxPer", "3.000"), "Taxable") & ""))
            End With
        Finally
            Exec("DDDDD2627", "delete from Sales where BillNo=@s; delete from DPurchase where BillNo=@p", P("@s", "S" & code), P("@p", "P" & code))
            Exec("DDDDDMAIN", "delete from Branch where BranchCode=@c; delete from Customer where CusCode in(@c,@c+1); delete from Product where Procode=@c; delete from SubProduct where SubCode=@c", P("@c", code))
        End Try
    End Sub

    ''' <summary>
    ''' A GST journal puts the tax on a line of its own, posted to the tax account.
    ''' </summary>
    <Fact>
    Public Sub GstJournalPutsTheTaxOnALineOfItsOwn()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        VoucherAccounts(code)
        Exec("DDDDD2627", "insert into AcHeadMaster (cuscode,de,AcSubGroup) values (@c+3,'N','DUTIES AND TAXES')", P("@c", code))
        Try
            ' The tax account is the lowest-coded live DUTIES AND TAXES head. That may be code+3
            ' or a head already present, so the test reads it.
            Dim tax As Double = CDbl(Scalar("DDDDD2627", "select top 1 CusCode from AcHeadMaster where isnull(de,'')<>'Y' and AcSubGroup='DUTIES AND TAXES' order by CusCode"))
            Dim screen As FrmJournalGST = Global.OBVITO.My.MyProject.Forms.FrmJournalGST
            OpenAsMenu(f, screen)
            Pick(screen.CboLedger, "`" & (code + 2))
            Dim refused As New Answers("OK")
            Using refused
                Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
            End Using
            ' A ledger with no amount is refused.
            Assert.Equal({"Invalid Amount"}, refused.Shown.ToArray())
            ' At 3% the tax is 1000 × 3 / 100 = 30.
            screen.TxtTaxPer.Text = "3"
            Assert.StartsWith("Voucher No", SaveVoucher(screen, "DEBIT", code, code + 2, 1000).Last())
            ' DEBIT: the account debited with 1030, the ledger credited 1000 and the tax account 30.
            Dim bill As String = CStr(Scalar("DDDDD2627", "select BillNo from Collection where CusCode=@c and IntLine=9999", P("@c", code)))
            ' In IntLine order: the ledger's 1000, the tax 30, then the account's 1030 at 9999.
            Dim lines As DataTable = Rows("DDDDD2627", "select * from Collection where BillNo=@b and EntryPoint='GST JOURNAL' order by IntLine", P("@b", bill))
            Assert.Equal(3, lines.Rows.Count)
            Assert.Equal(1000D, CDec(lines.Rows(0)("Amount")))
            Assert.Equal(CDec(tax), CDec(lines.Rows(1)("CusCode")))
            Assert.Equal(30D, CDec(lines.Rows(1)("Amount")))
            Assert.Equal("R", CStr(lines.Rows(1)("RecIss")))
            Assert.Equal(1030D, CDec(lines.Rows(2)("Amount")))
            Assert.Equal("I", CStr(lines.Rows(2)("RecIss")))
            screen.Close()
        Finally
            ' Removes the journal's rows by the bill found through the account's rows, before
            ' DropVoucherAccounts deletes those.
            Exec("DDDDD2627", "delete from Collection where EntryPoint='GST JOURNAL' and BillNo in(select BillNo from (select BillNo from Collection where CusCode=@c) x)", P("@c", code))
            DropVoucherAccounts(code)
        End Try
    End Sub

    ''' <summary>
    ''' A receipt against one bill and a payment against the other bring every bill of the party to
    ''' zero.
    ''' </summary>
    <Fact>
    Public Sub OutstandingGeneralAndPaymentSettleThePartysBills()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        VoucherAccounts(code)
        ' The party owes a bill of 1000 and is owed one of 400.
        Exec("DDDDD2627", "insert into OutStanding (CusCode,Branch,BillNo,RecIss,Amount,RDate,ProjectCode,de) values (@c+3,1,@s,'I',1000,'2026-04-01',4,'N'),(@c+3,1,@p,'R',400,'2026-04-01',4,'N')",
             P("@c", code), P("@s", "OS" & code), P("@p", "OP" & code))
        Try
            Dim general As FrmOutStandingMulty = Global.OBVITO.My.MyProject.Forms.FrmOutStandingMulty
            OpenAsMenu(f, general)
            ' A party line without a party.
            Pick(general.CboLedger, "`" & (code + 2))
            general.TxtAmount.Text = "1000"
            Dim refused As New Answers("OK")
            Using refused
                Run(general, "CmdAdd_Click", general.CmdAdd, EventArgs.Empty)
            End Using
            Assert.Equal({"Invalid Party"}, refused.Shown.ToArray())
            Run(general, "Field_KeyDown", general.CboParty, New KeyEventArgs(Keys.F1))
            Pick(general.CboParty, "`" & (code + 3))
            ' The party's two bills are listed, OP before OS.
            Assert.Equal({"OP" & code, "OS" & code}, general.CboBill.Items.Cast(Of Object).Select(Function(x) CStr(x)).ToArray())
            ' A receipt of 1000 on OS, into cash.
            Assert.StartsWith("Voucher No", SaveVoucher(general, "RECEIPT", code, code + 2, 1000, code + 3, "OS" & code).Last())
            general.Close()
            Dim payment As FrmOutStandingPayment = Global.OBVITO.My.MyProject.Forms.FrmOutStandingPayment
            OpenAsMenu(f, payment)
            ' A payment of 400 on OP, out of cash.
            Assert.StartsWith("Voucher No", SaveVoucher(payment, "PAYMENT", code, code + 2, 400, code + 3, "OP" & code).Last())
            payment.Close()
            ' Both bills are settled; the cash took 1000 in and paid 400 out.
            Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from (select BillNo from OutStanding where CusCode=@c+3 and isnull(de,'')<>'Y' group by BillNo having sum(case when RecIss='R' then Amount else -Amount end)<>0) x", P("@c", code))))
            Assert.Equal("OutStandingGeneral", CStr(Scalar("DDDDD2627", "select EntryPoint from OutStanding where CusCode=@c+3 and BillNo=@s and RecIss='R'", P("@c", code), P("@s", "OS" & code))))
            ' Cash: 1000 in (I) less 400 out (R) = 600.
            Assert.Equal(600D, CDec(Scalar("DDDDD2627", "select sum(case when RecIss='I' then Amount else -Amount end) from Collection where CusCode=@c", P("@c", code))))
        Finally
            DropVoucherAccounts(code)
        End Try
    End Sub

    ''' <summary>
    ''' A receipt booked to a counter shows in the receipt report, the counter detail and the
    ''' transactions by entry point.
    ''' </summary>
    <Fact>
    Public Sub CashReportsListTheCountersReceipt()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        VoucherAccounts(code)
        ' The first active counter by code; the receipt below is booked to it.
        Dim counter As String = CStr(Scalar("DDDDDMAIN", "select top 1 CashCounterCode from CashCounter where isnull(Active,'')<>'N' order by CashCounterCode"))
        ' A receipt of 750: the cash head row (IntLine 9999) and the income line naming party
        ' code+3, dated conset.ServerDate.
        Exec("DDDDD2627", "insert into Collection (CusCode,TCusCode,rdate,RecIss,de,Amount,Branch,BillNo,EntryPoint,CashCounterCode,IntLine,RefNo) values (@c,0,@d,'I','N',750,1,@b,'RECEIPTS',@k,9999,1),(@c+2,@c+3,@d,'R','N',750,1,@b,'RECEIPTS',@k,1,1)",
             P("@c", code), P("@d", conset.ServerDate), P("@b", "RC" & code), P("@k", counter))
        Try
            Dim receipts As FrmReceiptReport = Global.OBVITO.My.MyProject.Forms.FrmReceiptReport
            OpenAsMenu(f, receipts)
            Pick(receipts.CboFilter, "`" & counter)
            Run(receipts, "CmdView_Click", receipts.CmdView, EventArgs.Empty)
            Dim r As Integer = RowOf(receipts.Msf, "BillNo", "RC" & code)
            Assert.Equal("ZZ PARTY " & code, CStr(receipts.Msf.Item(r, "Party")))
            Assert.Equal(750.0, Val(receipts.Msf.Item(r, "Amount") & ""))
            receipts.Close()
            Dim detail As FrmCashCounterDetail = Global.OBVITO.My.MyProject.Forms.FrmCashCounterDetail
            OpenAsMenu(f, detail)
            Run(detail, "CmdView_Click", detail.CmdView, EventArgs.Empty)
            Assert.Equal(750.0, Val(detail.Msf.Item(RowOf(detail.Msf, "BillNo", "RC" & code), "Receipt") & ""))
            detail.Close()
            Dim kinds As FrmCashCounterTransactions = Global.OBVITO.My.MyProject.Forms.FrmCashCounterTransactions
            OpenAsMenu(f, kinds)
            ' To before From.
            kinds.DtpFrDate.Value = conset.ServerDate.AddDays(1)
            Dim refused As New Answers("OK")
            Using refused
                Run(kinds, "CmdView_Click", kinds.CmdView, EventArgs.Empty)
            End Using
            Assert.Equal({"Invalid Date"}, refused.Shown.ToArray())
            kinds.DtpFrDate.Value = conset.ServerDate
            Run(kinds, "CmdView_Click", kinds.CmdView, EventArgs.Empty)
            ' At least 750, since other receipts on the counter that day add to the same entry
            ' point.
            Assert.True(Val(kinds.Msf.Item(RowOf(kinds.Msf, "EntryPoint", "RECEIPTS"), "Receipt") & "") >= 750)
            kinds.Close()
        Finally
            DropVoucherAccounts(code)
        End Try
    End Sub

    ''' <summary>
    ''' One day's sales, purchase and collections at a branch of the test's own, summed by type.
    ''' </summary>
    <Fact>
    Public Sub DailyTransactionReportsSumTheDaysSalesPurchasesAndCollections()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Dim day As New Date(2026, 5, 20)
        Exec("DDDDDMAIN", "insert into Branch (BranchCode,Branch,compcode,active) values (@c,@b,'DDDDD','Y')", P("@c", code), P("@b", "ZZ BRANCH " & code))
        ' A sale of 20000 plus tax 600 with net weight 9, a deleted sale of 999, a purchase of
        ' 8000, and collections of 5000 (C) and 15600 (Q).
        Exec("DDDDD2627", "insert into Sales (RecIss,RDate,de,Branch,BillNo,Pieces,Weight,NetWeight,Amount,Tax) values ('I',@d,'N',@c,@s,2,10,9,20000,600),('I',@d,'Y',@c,@s,1,1,1,999,0);" &
             "insert into DPurchase (RecIss,RDate,de,Branch,BillNo,Pieces,Weight,NetWeight,Amount,Tax) values ('R',@d,'N',@c,@p,1,4,4,8000,0);" &
             "insert into Collection (Flag,RDate,RecIss,de,Amount,Branch,BillNo) values ('C',@d,'R','N',5000,@c,@s),('Q',@d,'R','N',15600,@c,@s)",
             P("@c", code), P("@d", day), P("@s", "S" & code), P("@p", "P" & code))
        Try
            Dim screen As FrmDailyTransactionReports = Global.OBVITO.My.MyProject.Forms.FrmDailyTransactionReports
            OpenAsMenu(f, screen)
            For Each it As ListViewItem In screen.CboBranch.Items
                ' With all branches unchecked the view is refused.
                it.Checked = False
            Next
            Dim refused As New Answers("OK")
            Using refused
                Run(screen, "CmdView_Click", screen.CmdView, EventArgs.Empty)
            End Using
            Assert.Equal({"Invalid Branch"}, refused.Shown.ToArray())
            For Each it As ListViewItem In screen.CboBranch.Items
                it.Checked = it.Text.EndsWith("`" & code)
            Next
            screen.DtpFrDate.Value = day : screen.DtpToDate.Value = day
            screen.ChkSalesBill.Checked = True : screen.ChkPurchaseBill.Checked = True : screen.ChkSalesNetWeight.Checked = True
            screen.CboCollType.Text = "ALL"
            Run(screen, "CmdView_Click", screen.CmdView, EventArgs.Empty)
            With screen.Msf
                ' The sales amount includes tax, 20000 + 600 = 20600, without the deleted sale.
                ' The weight is the net 9 because ChkSalesNetWeight is on.
                Assert.Equal(20600.0, Val(.Item(RowOf(screen.Msf, "Type", "SALES"), "Amount") & ""))
                Assert.Equal(9.0, Val(.Item(RowOf(screen.Msf, "Type", "SALES"), "Weight") & ""))
                Assert.Equal(8000.0, Val(.Item(RowOf(screen.Msf, "Type", "PURCHASE"), "Amount") & ""))
                Assert.Equal(5000.0, Val(.Item(RowOf(screen.Msf, "Type", "COLLECTION C"), "Amount") & ""))
                Assert.Equal(15600.0, Val(.Item(RowOf(screen.Msf, "Type", "COLLECTION Q"), "Amount") & ""))
            End With
            ' Cash alone.
            screen.CboCollType.Text = "CASH"
            Run(screen, "CmdView_Click", screen.CmdView, EventArgs.Empty)
            ' With CASH alone there is no Q collection row, so RowOf throws and Assert.Throws
            ' catches it.
            Assert.Throws(Of Xunit.Sdk.XunitException)(Function() RowOf(screen.Msf, "Type", "COLLECTION Q"))
            screen.Close()
        Finally
            Exec("DDDDD2627", "delete from Sales where BillNo=@s; delete from DPurchase where BillNo=@p; delete from Collection where BillNo=@s", P("@s", "S" & code), P("@p", "P" & code))
            Exec("DDDDDMAIN", "delete from Branch where BranchCode=@c", P("@c", code))
        End Try
    End Sub

    ''' <summary>
    ''' Enter and then F1 on a discount of 100 must take it off the bill of 1000 once.
    ''' </summary>
    <Fact>
    Public Sub OutstandingReceiptTakesTheDiscountOffOnceWhenF1FollowsEnter()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        OwingParty(code)
        Dim cashAdded As Boolean = NeedParam("CASHCODE", 1)
        Try
            Dim screen As FrmSuperMarketOutStanding = Global.OBVITO.My.MyProject.Forms.FrmSuperMarketOutStanding
            OpenAsMenu(f, screen)
            Run(screen, "CmdAdd_Click", screen.CmdAdd, EventArgs.Empty)
            screen.CboColl.Text = "CASH"
            screen.CmbParty.Text = "ZZ PARTY " & code & "`" & code
            Run(screen, "CmbParty_KeyDown", screen.CmbParty, Enter())
            screen.Msf.Row = 1
            Run(screen, "Msf_KeyDown", screen.Msf, Enter())
            ' A discount of 100 on the bill of 1000: Enter, then F1 puts 900 in the payment list.
            screen.TxtDiscount.Text = "100"
            ' Enter first, then F1: the list gets one line of 1000 - 100 = 900, so the discount
            ' was taken once.
            Run(screen, "TxtDiscount_KeyDown", screen.TxtDiscount, Enter())
            Run(screen, "TxtDiscount_KeyDown", screen.TxtDiscount, New KeyEventArgs(Keys.F1))
            Assert.Equal(1, screen.LstAdd.Items.Count)
            Assert.Equal(900.0, Val(screen.LstAdd.Items(0).SubItems(2).Text))
            screen.Close()
        Finally
            DropOwingParty(code)
            DropParam("CASHCODE", cashAdded)
        End Try
    End Sub

    ''' <summary>Two cash counters of the test's own: one of this workstation's, one of another's.</summary>
    Private Shared Sub Counters(ByVal code As Integer)
        ' The from counter, F plus the number, is at this workstation (conset.Node_ID). The to
        ' counter, G plus the number, names another node, X plus the number.
        Exec("DDDDDMAIN", "insert into CashCounter (CashCounterCode,CashcounterName,Cashcounter,Active,Node_ID,BranchCode) values (@f,@fn,@fn,'Y',@node,1),(@t,@tn,@tn,'Y',@other,1)",
             P("@f", "F" & code), P("@fn", "ZZ FROM " & code), P("@node", conset.Node_ID), P("@t", "G" & code), P("@tn", "ZZ TO " & code), P("@other", "X" & code))
    End Sub

    Private Shared Sub DropCounters(ByVal code As Integer)
        ' The from counter's CollTran rows go before both counters.
        Exec("DDDDD2627", "delete from CollTran where CashCounterCode=@f", P("@f", "F" & code))
        Exec("DDDDDMAIN", "delete from CashCounter where CashCounterCode in(@f,@t)", P("@f", "F" & code), P("@t", "G" & code))
    End Sub

    Private Shared Sub Transfer(ByVal screen As FrmCashTransfer, ByVal code As Integer, ByVal amount As String)
        ' From F, to G, with the amount as text.
        Pick(screen.CboCashCounter, "`F" & code)
        Pick(screen.CboToCashCounter, "`G" & code)
        screen.TxtAmount.Text = amount
    End Sub

    ''' <summary>
    ''' A modified transfer keeps its number, the next one gets a new number, and a transfer typed
    ''' when the screen closes is saved on Yes.
    ''' </summary>
    <Fact>
    Public Sub CashTransferModifiedThenANewOneAndOneSavedOnClose()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Counters(code)
        Try
            Dim screen As FrmCashTransfer = Global.OBVITO.My.MyProject.Forms.FrmCashTransfer
            OpenAsMenu(f, screen)
            Transfer(screen, code, "1500")
            Using New Answers("Yes", "OK")
                ' Run calls the screen's SAVE with no event arguments.
                Run(screen, "SAVE")
            End Using
            ' Modify: the transfer picked from the counter's list is saved again at 1750.
            Pick(screen.CboCashCounter, "`F" & code)
            ' RadioModify lists the from counter's transfers: the header and the one saved.
            Run(screen, "RadioModify_Click", screen.RadioModify, EventArgs.Empty)
            Assert.Equal(2, screen.Msf.Rows.Count)
            screen.Msf.Row = 1
            ' A left double-click on row 1 loads that transfer for editing.
            Run(screen, "Msf_MouseDoubleClick", screen.Msf, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
            screen.TxtAmount.Text = "1750"
            Using New Answers("Yes", "OK")
                Run(screen, "SAVE")
            End Using
            ' Scalar expects one live row, the modified transfer.
            Dim first As Integer = CInt(Scalar("DDDDD2627", "select RecIssNo from CollTran where CashCounterCode=@f and isnull(de,'')<>'Y'", P("@f", "F" & code)))
            ' The next transfer typed is a new one, under numbers of its own.
            Transfer(screen, code, "300")
            Dim box As New Answers("Yes", "OK")
            Using box
                Run(screen, "SAVE")
            End Using
            Assert.Equal("Do You Want Save", box.Shown(0))
            Dim t As DataTable = Rows("DDDDD2627", "select * from CollTran where CashCounterCode=@f and isnull(de,'')<>'Y' order by RecIssNo", P("@f", "F" & code))
            ' Two live rows: the modified one under its old number and the new one under another.
            Assert.Equal(2, t.Rows.Count)
            Assert.Equal(first, CInt(t.Rows(0)("RecIssNo")))
            Assert.Equal(1750D, CDec(t.Rows(0)("Amount")))
            Assert.NotEqual(first, CInt(t.Rows(1)("RecIssNo")))
            Assert.Equal(300D, CDec(t.Rows(1)("Amount")))
            Assert.Equal("G" & code, CStr(t.Rows(1)("CashCounterCodeTo")))
            ' Closed with a transfer typed and Yes to saving it: it is saved and the screen closes.
            Transfer(screen, code, "400")
            Using New Answers("Yes", "Yes", "OK")
                ' Closing with a transfer typed asks to save; Yes, Yes and OK answer that and the
                ' save's own prompts.
                screen.Close()
            End Using
            Assert.False(screen.Visible)
            Assert.Equal(1, CInt(Scalar("DDDDD2627", "select count(*) from CollTran where CashCounterCode=@f and isnull(de,'')<>'Y' and Amount=400", P("@f", "F" & code))))
        Finally
            DropCounters(code)
        End Try
    End Sub

    ''' <summary>
    ''' A save whose connection cannot read its numbers asks whether to go on; Yes retries and No
    ''' stops with nothing written.
    ''' </summary>
    <Fact>
    Public Sub CashTransferThatCannotReadItsNumbersRetriesOnYesAndStopsOnNo()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        Counters(code)
        Dim tran As String = conset.TranStr
        Try
            Dim screen As FrmCashTransfer = Global.OBVITO.My.MyProject.Forms.FrmCashTransfer
            OpenAsMenu(f, screen)
            Transfer(screen, code, "250")
            ' The save's own connection reaches a database without Bcontrol: the read fails before
            ' the transaction begins. Yes to going on retries and fails the same way; No ends the save.
            Dim main As New SqlConnectionStringBuilder(tran)
            main.InitialCatalog = conset.MAINDB
            conset.TranStr = main.ConnectionString
            Dim box As New Answers("Yes", "Yes", "No")
            Using box
                Run(screen, "SAVE")
            End Using
            conset.TranStr = tran
            ' Three messages: the save question and then one continue prompt per failed read.
            Assert.Equal(3, box.Shown.Count)
            Assert.EndsWith("Are You Continue", box.Shown(1))
            Assert.EndsWith("Are You Continue", box.Shown(2))
            ' No CollTran row was written for the counter.
            Assert.Equal(0, CInt(Scalar("DDDDD2627", "select count(*) from CollTran where CashCounterCode=@f", P("@f", "F" & code))))
            Using New Answers("No")
                screen.Close()
            End Using
        Finally
            conset.TranStr = tran
            DropCounters(code)
        End Try
    End Sub

    ''' <summary>
    ''' With range limits of 30 and 60 days, the summary puts each bill in a band by its age at the
    ''' to-date.
    ''' </summary>
    <Fact>
    Public Sub OutstandingSummaryRangeDaysWiseAgesEachBill()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        OwingParty(code)
        ' A second bill of 400, six days before the to-date; the first (1000) is sixty days old.
        Exec("DDDDD2627", "insert into OutStanding (CusCode,Branch,BillNo,RecIss,Amount,RDate,BillDate,ProjectCode,RecIssNo,refno,yearcontrol,de,AgainstCusCode) values (@c,1,@b,'I',400,'2026-05-25','2026-05-25',4,2,2,'A','N',0)",
             P("@c", code), P("@b", "OC" & code))
        Try
            Dim screen As FrmOutStandingReports = Global.OBVITO.My.MyProject.Forms.FrmOutStandingReports
            OpenAsMenu(f, screen)
            screen.CmbParty.Text = "ZZ PARTY " & code & "`" & code
            screen.DtpToDate.Value = New Date(2026, 5, 31)
            screen.ChkSummary.Checked = True
            screen.ChkRange.Checked = True
            ' Each limit is typed and entered with Enter.
            For Each limit As String In {"30", "60"}
                screen.TxtRange.Text = limit
                Run(screen, "TxtRange_KeyDown", screen.TxtRange, Enter())
            Next
            ' No to the prompt: days-wise.
            Using New Answers("No")
                Run(screen, "CmdView_Click", screen.CmdView, EventArgs.Empty)
            End Using
            Dim r As Integer = RowOf(screen.MsfDetail, "CusName", "ZZ PARTY " & code)
            ' 1000 + 400 = 1400. The 6-day bill falls under 30 and the 60-day one in 60 and Above,
            ' not Under 60, so a bill exactly 60 days old goes to the upper band.
            Assert.Equal(1400.0, Val(screen.MsfDetail.Item(r, "Amount") & ""))
            Assert.Equal(400.0, Val(screen.MsfDetail.Item(r, "Under 30") & ""))
            Assert.Equal(0.0, Val(screen.MsfDetail.Item(r, "Under 60") & ""))
            Assert.Equal(1000.0, Val(screen.MsfDetail.Item(r, "60 and Above") & ""))
            screen.Close()
        Finally
            DropOwingParty(code)
        End Try
    End Sub
End Class
