' Drives the utility screens of the shared main window: each test opens a screen as its menu
' handler would, seeds rows in the test databases, then presses buttons or calls the screen's
' handlers by name and checks the messages shown and the rows left behind. The message boxes a
' step raises are answered inside Answers scopes, and the Shown list of each scope is compared
' with the expected texts in order. Seeded rows carry a number from Unique, so a test reads and
' removes only its own rows. Several tests change a setting or create rows or databases and put
' them back in a Finally block.
Imports System.Linq
Imports OBVITO

' The utilities: the year-end purge screen's posting of the non-tagged stock, the working date,
' the master import's password, the transaction delete's reset password, the back-up,
' approvals, the sign-in log and the side buttons, through the screens as their
' menu handlers open them, behind the licence check.
Public Class UtilityTests

    <Fact>
    Public Sub YearEndPostingNetsTheNonTaggedStockUpToTheCutOff()
        Dim f As MainForm = StartTests.MainWindow()
        ' The number is used as the branch and as the sub-code. A second sub-code, one higher,
        ' gives a second item in the same branch.
        Dim code As Integer = Unique()
        ' A branch of the test's own, so the purge touches no other rows.
        Exec("DDDDD2627", "insert into NonTaged (Branch,ProCode,SubCode,RDate,RecIss,Pieces,GrsWeight,NetWeight,LessWeight,de) values " &
             "(@b,1,@b,'2026-04-05','R',10,20,18,2,'N'),(@b,1,@b,'2026-04-06','I',3,6,5.4,0.6,'N')," &
             "(@b,1,@b+1,'2026-04-07','R',2,4,4,0,'N'),(@b,1,@b+1,'2026-04-08','I',2,4,4,0,'N')," &
             "(@b,1,@b,'2026-04-20','R',1,2,2,0,'N')", P("@b", code))
        Try
            Dim screen As FrmDeleteTransaction = Global.OBVITO.My.MyProject.Forms.FrmDeleteTransaction
            ' Opening the screen can raise a message, so it is answered here. Nothing about that
            ' message is checked.
            Using New Answers("OK")
                OpenAsMenu(f, screen)
            End Using
            ' The Estimate posting wants a branch.
            screen.CboBranch.SelectedIndex = -1 : screen.CboBranch.Text = ""
            Using a As New Answers("OK")
                screen.CmdEstimateDel.PerformClick()
                Assert.Equal({"Invalid Branch"}, a.Shown)
            End Using
            ' The item text is a name and a code joined by a backtick, with the test's code after
            ' the backtick, so the posting works on the seeded branch only.
            screen.CboBranch.Items.Add("TEST BRANCH`" & code)
            screen.CboBranch.SelectedIndex = screen.CboBranch.Items.Count - 1
            screen.DtpBillDate.Value = New Date(2026, 4, 10)
            ' The prefix names the database and schema the posting runs against. The call returns
            ' a value that converts to True on success.
            Assert.True(CBool(Run(screen, "NonTagedPosting", "DDDDD2627.Dbo.")))

            Dim t As DataTable = Rows("DDDDD2627", "select * from NonTaged where Branch=@b order by RDate", P("@b", code))
            ' The first item nets to one row at the cut-off; the second nets to nothing and goes;
            ' the row after the cut-off stays as it was.
            Assert.Equal(2, t.Rows.Count)
            Assert.Equal(New Date(2026, 4, 10), CDate(t.Rows(0)("RDate")))
            Assert.Equal("R", CStr(t.Rows(0)("RecIss")))
            Assert.Equal("Y", CStr(t.Rows(0)("BckUp")))
            Assert.Equal(code, CInt(t.Rows(0)("SubCode")))
            ' Worked netting: 10 received minus 3 issued gives 7 pieces. Gross weight is 20 minus
            ' 6, giving 14, and net weight is 18 minus 5.4, giving 12.6. The second item nets 2
            ' minus 2 to zero, so no row is kept for it.
            Assert.Equal(7D, CDec(t.Rows(0)("Pieces")))
            Assert.Equal(14D, CDec(t.Rows(0)("GrsWeight")))
            Assert.Equal(12.6D, CDec(t.Rows(0)("NetWeight")))
            Assert.Equal(New Date(2026, 4, 20), CDate(t.Rows(1)("RDate")))
            Assert.Equal(1D, CDec(t.Rows(1)("Pieces")))

            ' Posting again changes nothing: the posted row is the only one up to the cut-off.
            Assert.True(CBool(Run(screen, "NonTagedPosting", "DDDDD2627.Dbo.")))
            ' A second run finds only the posted row up to the cut-off, so the sum stays 7 and the
            ' count stays 2.
            Assert.Equal(7D, CDec(Scalar("DDDDD2627", "select sum(Pieces) from NonTaged where Branch=@b and RDate<='2026-04-10'", P("@b", code))))
            Assert.Equal(2, CInt(Scalar("DDDDD2627", "select count(*) from NonTaged where Branch=@b", P("@b", code))))
            screen.Close()
        Finally
            ' Rows are removed by branch, which covers both the seeded rows and the row the
            ' posting wrote.
            Exec("DDDDD2627", "delete from NonTaged where Branch=@b", P("@b", code))
        End Try
    End Sub
    <Fact>
    Public Sub EstimateNonTagPostingMovesTheLotsOnlyWhenEveryStepRuns()
        Dim f As MainForm = StartTests.MainWindow()
        Dim code As Integer = Unique()
        ' An estimate database (ESTIMATECODE plus the year) with the lots and the untagged stock but
        ' no NonTagStone, so the third move fails after the lots and the stock have moved.
        Dim est As String = "DDDDE" & Mid(conset.TRANDB, Len(conset.TRANDB) - 3)
        ' The current value is kept so the Finally block can restore it, or delete the row if the
        ' setting did not exist.
        Dim param As Object = Scalar("DDDDDMAIN", "select ParamText from ParamControl where ParamCode='ESTIMATECODE'")
        ' Any database left over from an earlier failed run is dropped, so the create that follows
        ' cannot fail.
        Exec("master", "if exists (select * from Master.Dbo.SysDatabases where name='" & est & "') drop database " & est)
        Exec("master", "create database " & est)
        For Each t In {"Lot", "NonTaged"}
            ' The where 1=2 clause copies the columns of the main table with no rows. This gives
            ' the estimate database matching empty tables.
            Exec(est, "select * into " & t & " from " & conset.TRANDB & ".dbo." & t & " where 1=2")
        Next
        ' A lot and a stock row share the key EM plus the number, so the checks and the cleanup
        ' can find both.
        Exec(est, "insert into Lot (BillNo,IDate,Completed,de) values (@b,'2020-01-01','Y','N'); insert into NonTaged (tagid,RDate,RecIss,Pieces,Branch,de) values (@b,'2020-01-01','R',3,2,'N')", P("@b", "EM" & code))
        If param Is Nothing Then
            Exec("DDDDDMAIN", "insert into ParamControl (ParamCode,ParamText) values ('ESTIMATECODE','DDDDE')")
        Else
            Exec("DDDDDMAIN", "update ParamControl set ParamText='DDDDE' where ParamCode='ESTIMATECODE'")
        End If
        Try
            Dim screen As FrmDeleteTransaction = Global.OBVITO.My.MyProject.Forms.FrmDeleteTransaction
            Using New Answers("OK")
                OpenAsMenu(f, screen)
            End Using
            screen.CboBranch.Items.Add("ESTIMATE BRANCH`2")
            screen.CboBranch.SelectedIndex = screen.CboBranch.Items.Count - 1
            screen.DtpBillDate.Value = New Date(2020, 1, 1)
            ' The answer given here is No. The test expects a message naming the missing stone
            ' table and, as the last message, the update failure.
            Using a As New Answers("No")
                Run(screen, "CmdNonTag_Click", screen.CmdNonTag, EventArgs.Empty)
                ' The stone move is the step that fails; the ones before it have run.
                Assert.Contains(a.Shown, Function(m) m.IndexOf("nontagstone", StringComparison.OrdinalIgnoreCase) >= 0)
                Assert.Equal("UpDate Failed", a.Shown.Last())
            End Using
            ' Nothing has moved: the estimate keeps its lot and stock, the main database has no copy.
            Assert.Equal(1, CInt(Scalar(est, "select count(*) from Lot where BillNo=@b", P("@b", "EM" & code))))
            Assert.Equal(1, CInt(Scalar(est, "select count(*) from NonTaged where tagid=@b", P("@b", "EM" & code))))
            ' No lot in the main database shows that the lot and stock moves done before the
            ' failing step were undone.
            Assert.Equal(0, CInt(Scalar(conset.TRANDB, "select count(*) from Lot where BillNo=@b", P("@b", "EM" & code))))
            ' With its stones the estimate posts through to the end (the balances read the main
            ' database by its server's name), and the lot is in the main database alone.
            Exec(est, "select * into NonTagStone from " & conset.TRANDB & ".dbo.NonTagStone where 1=2")
            Using a As New Answers("OK")
                Run(screen, "CmdNonTag_Click", screen.CmdNonTag, EventArgs.Empty)
                Assert.Equal({"NonTag Posting Over"}, a.Shown)
            End Using
            Assert.Equal(0, CInt(Scalar(est, "select count(*) from Lot where BillNo=@b", P("@b", "EM" & code))))
            Assert.Equal(1, CInt(Scalar(conset.TRANDB, "select count(*) from Lot where BillNo=@b", P("@b", "EM" & code))))
            screen.Close()
        Finally
            ' The setting is put back to what it was before the test: removed if it was absent,
            ' otherwise set back to the saved text.
            If param Is Nothing Then
                Exec("DDDDDMAIN", "delete from ParamControl where ParamCode='ESTIMATECODE'")
            Else
                Exec("DDDDDMAIN", "update ParamControl set ParamText=@v where ParamCode='ESTIMATECODE'", P("@v", param))
            End If
            ' After the successful run the lot and the stock sit in the main database, so they are
            ' removed there before the estimate database is dropped.
            Exec(conset.TRANDB, "delete from Lot where BillNo=@b; delete from NonTaged where tagid=@b", P("@b", "EM" & code))
            Exec("master", "drop database " & est)
        End Try
    End Sub

    <Fact>
    Public Sub DateChangeMovesTheProjectsWorkingDate()
        Dim f As MainForm = StartTests.MainWindow()
        ' The latest working date of project 4 is the value the screen is expected to show once
        ' that project is chosen.
        Dim Old As Date = CDate(Scalar(conset.TRANDB, "select max(CurDate) from DateSession where ProjectCode=4"))
        Dim screen As FrmDateChange = Global.OBVITO.My.MyProject.Forms.FrmDateChange
        OpenAsMenu(f, screen)
        Try
            screen.CboProject.Text = ""
            Using a As New Answers("OK")
                screen.CmdSave.PerformClick()
                Assert.Equal({"Invalid Project"}, a.Shown)
            End Using
            ' Single requires exactly one project item ending in a backtick and 4, which matches
            ' the ProjectCode 4 queried above.
            screen.CboProject.Text = CStr(screen.CboProject.Items.Cast(Of Object).Single(Function(i) CStr(i).EndsWith("`4")))
            Assert.Equal(Old, screen.DtpCurDate.Value.Date)
            screen.DtpCurDate.Value = Old.AddDays(3)
            Using a As New Answers("OK")
                screen.CmdSave.PerformClick()
                ' The message shows the new date in dd/MMM/yyyy form, and the table's latest date
                ' must move by the same three days.
                Assert.Equal({"Date Changed : " & Format(Old.AddDays(3), "dd/MMM/yyyy")}, a.Shown)
            End Using
            Assert.Equal(Old.AddDays(3), CDate(Scalar(conset.TRANDB, "select max(CurDate) from DateSession where ProjectCode=4")))
        Finally
            ' This writes the saved date to every DateSession row of project 4.
            Exec(conset.TRANDB, "update DateSession set CurDate=@d where ProjectCode=4", P("@d", Old))
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ImportMastersRefusesAWrongPassword()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmImportMasters = Global.OBVITO.My.MyProject.Forms.FrmImportMasters
        OpenAsMenu(f, screen)
        Try
            Using a As New Answers("OK")
                ' A single letter followed by Enter is not accepted. The start button stays
                ' disabled.
                Run(screen, "TxtOper_Pass_KeyDown", screen.TxtOper_Pass, New KeyEventArgs(Keys.Q))
                Run(screen, "TxtOper_Pass_KeyDown", screen.TxtOper_Pass, Enter())
                Assert.Equal({"Sorry Invalid Password/User "}, a.Shown)
            End Using
            Assert.False(screen.cmdStart.Enabled)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ImportMastersTakesAPasswordCorrectedWithBackspace()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmImportMasters = Global.OBVITO.My.MyProject.Forms.FrmImportMasters
        OpenAsMenu(f, screen)
        Try
            Using a As New Answers("OK")
                ' The keys type A, D, M, X, then Backspace removes the X, and I, N follow, so
                ' Enter submits ADMIN. No message is expected.
                For Each k As Keys In {Keys.A, Keys.D, Keys.M, Keys.X, Keys.Back, Keys.I, Keys.N, Keys.Enter}
                    Run(screen, "TxtOper_Pass_KeyDown", screen.TxtOper_Pass, New KeyEventArgs(k))
                Next
                Assert.Empty(a.Shown)
            End Using
            Assert.True(screen.cmdStart.Enabled)
        Finally
            screen.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The delete screen's number reset (F11) asks for the word of its setting RENUMBERPASSWORD: once
    ''' the setting is changed, the new word reaches the confirmation and the old one is refused.
    ''' </summary>
    <Fact>
    Public Sub DeleteTransactionsResetTakesTheWordOfItsSetting()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmDeleteTransactions = Global.OBVITO.My.MyProject.Forms.FrmDeleteTransactions
        OpenAsMenu(f, screen)
        Dim old As Object = Scalar(conset.MAINDB, "select ParamText from PARAMCONTROL where ParamCode='RENUMBERPASSWORD'")
        ' The stored word changes to NEWRESET for this test only and is restored in Finally.
        Exec(conset.MAINDB, "update PARAMCONTROL set ParamText='NEWRESET' where ParamCode='RENUMBERPASSWORD'")
        Try
            ' The earlier word SKF11RES must now be refused.
            Using a As New Answers("No"), pass As Timer = Password("SKF11RES")
                Run(screen, "Msf_KeyDown", screen.Msf, New KeyEventArgs(Keys.F11))
                Assert.Equal({"Invalid Password"}, a.Shown)
            End Using
            ' Lower-case newreset reaches the confirmation, so the comparison with the setting
            ' ignores case.
            Using a As New Answers("No"), pass As Timer = Password("newreset")
                Run(screen, "Msf_KeyDown", screen.Msf, New KeyEventArgs(Keys.F11))
                Assert.Equal({"Are You Confirm ReSet"}, a.Shown)
            End Using
        Finally
            Exec(conset.MAINDB, "update PARAMCONTROL set ParamText=@t where ParamCode='RENUMBERPASSWORD'", P("@t", old))
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub BackUpWritesTheChosenDatabaseIntoThePath()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmBackUp = Global.OBVITO.My.MyProject.Forms.FrmBackUp
        OpenAsMenu(f, screen)
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "obvitobk" & Unique())
        Try
            ' Only the main database is ticked, so exactly one backup file is expected.
            For Each It As ListViewItem In screen.LstDatabase.Items
                It.Checked = String.Equals(It.Text, conset.MAINDB, StringComparison.OrdinalIgnoreCase)
            Next
            screen.TxtFile.Text = ""
            Using a As New Answers("OK")
                screen.CmdBackUp.PerformClick()
                Assert.Equal({"Please Fill Path"}, a.Shown)
            End Using
            ' The path ends in a backslash, and the folder is created by the backup itself, since
            ' the test never creates it.
            screen.TxtFile.Text = Dir & "\"
            Using a As New Answers("OK")
                screen.CmdBackUp.PerformClick()
                Assert.Equal({"BackUp Over"}, a.Shown)
            End Using
            Dim Files As String() = IO.Directory.GetFiles(Dir)
            Assert.Single(Files)
            ' The file name is Sk, a three-letter weekday, the database name and .bak, with the
            ' case ignored.
            Assert.Matches("(?i)Sk(Sun|Mon|Tue|Wed|Thu|Fri|Sat)" & conset.MAINDB & "\.bak$", Files(0))
            ' The file is read as text and must hold the create statement of the butviews table.
            Assert.Contains("CREATE TABLE `butviews`", IO.File.ReadAllText(Files(0)))
        Finally
            screen.Close()
            ' The folder has a unique name, so deleting it with its contents removes only this
            ' run's output.
            If IO.Directory.Exists(Dir) Then IO.Directory.Delete(Dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub AuthenticationApprovesTheChosenRequest()
        Dim f As MainForm = StartTests.MainWindow()
        Dim Details As String = "DISCOUNT " & Unique()
        Exec(conset.BACKDB, "insert into Authentication (InsertDate,InsertTime,Node_ID,AgentName,Oper_Code,Details,RequestTo,ModuleName,RequestType,RequestValue,BillNo,YearControl,Branch) " &
             "values ('2026-05-02','10:15:00','N1','CASHIER',2,@d,'1','SALES','DISCOUNT AUTHENTICATION',500,'B1','2627',1)", P("@d", Details))
        Dim screen As FrmAuthentication = Global.OBVITO.My.MyProject.Forms.FrmAuthentication
        OpenAsMenu(f, screen)
        Try
            screen.CmdView.PerformClick()
            ' Grid row 0 holds the headers, so rows from 1 upward are searched. Single fails
            ' unless the seeded request appears exactly once.
            screen.Msf.Row = Enumerable.Range(1, screen.Msf.Rows.Count - 1).Single(Function(r) CStr(screen.Msf.Item(r, "Details")) = Details)
            ' Rejecting wants a reason.
            Using a As New Answers("OK")
                screen.CmdReject.PerformClick()
                Assert.Equal({"Enter the Reason"}, a.Shown)
            End Using
            screen.TxtReason.Text = "FESTIVAL OFFER"
            ' Accepting stores the reason typed for the rejection in RejectReason, next to
            ' AcceptYN set to Y.
            screen.CmdAccept.PerformClick()
            Dim t As DataTable = Rows(conset.BACKDB, "select AcceptYN,RejectReason from Authentication where Details=@d", P("@d", Details))
            Assert.Equal("Y", t.Rows(0)("AcceptYN"))
            Assert.Equal("FESTIVAL OFFER", t.Rows(0)("RejectReason"))
            ' The request answered leaves the list.
            Assert.DoesNotContain(Details, Enumerable.Range(1, screen.Msf.Rows.Count - 1).Select(Function(r) CStr(screen.Msf.Item(r, "Details"))))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub InOutListsTheUsersSigningInAndOutInThePeriod()
        Dim f As MainForm = StartTests.MainWindow()
        Dim Code As Integer = Unique()
        Exec(conset.MAINDB, "insert into OperatorLog (OperName,Oper_Code,ServerDate,UpTime,Node_ID,INOUT,Remarks) values " &
             "('CASHIER',@c,'2026-05-02','09:00:00','N1','I',''),('CASHIER',@c,'2026-05-02','18:00:00','N1','O','LOGOUT'),('CASHIER',@c,'2026-06-02','09:00:00','N1','I','')", P("@c", Code))
        ' The user code and the May range are passed to the shared viewer. The last two arguments
        ' name the user combo and the message expected when no user is chosen.
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = SalesReportTests.Viewed(Global.OBVITO.My.MyProject.Forms.FrmInOut, Code, #5/1/2026#, #5/31/2026#, "CboOperator", "Invalid User Selection")
        ' Three rows are a header plus the two May entries. The June sign-in falls outside the
        ' period.
        Assert.Equal(3, g.Rows.Count)
        Assert.Equal({"IN", "OUT"}, {g.Item(1, "InOut"), g.Item(2, "InOut")})
        Assert.Equal("18:00:00", g.Item(2, "UpTime"))
    End Sub

    <Fact>
    Public Sub ButtonSetForTheUserShowsOnTheMainWindowAndOpensItsScreen()
        Dim f As MainForm = StartTests.MainWindow()
        Dim screen As FrmButViews = Global.OBVITO.My.MyProject.Forms.FrmButViews
        OpenAsMenu(f, screen)
        Try
            ' Items.Add returns the new item's index, which selects the current user by code.
            screen.CboOperator.SelectedIndex = screen.CboOperator.Items.Add("ME`" & conset.UserCode)
            screen.CboButton.Text = "TblLcmd15"
            screen.CboMenu.Text = ""
            Using a As New Answers("OK")
                screen.CmdSave.PerformClick()
                Assert.Equal({"Select Any Menu"}, a.Shown)
            End Using
            ' The menu item text ends with a backtick and the menu's name, and exactly one item
            ' must match.
            screen.CboMenu.SelectedIndex = Enumerable.Range(0, screen.CboMenu.Items.Count).Single(Function(i) CStr(screen.CboMenu.Items(i)).EndsWith("`MnuOtherIssueReport"))
            screen.TxtMnuText.Text = "ISSUES"
            screen.CmdSave.PerformClick()
            Assert.Equal(1, CInt(Scalar(conset.MAINDB, "select count(*) from ButViews where ButID='TblLcmd15' and oper_code=@o and isnull(de,'')<>'Y' and MnuName='MnuOtherIssueReport'", P("@o", conset.UserCode))))
            ' Saving also relabels the main window's button at once.
            Assert.Equal("ISSUES", f.TblLcmd15.Text)
            ' The button's menu item opens its screen, as the button's click does.
            conset.StrMenuName = CStr(f.TblLcmd15.Tag)
            ' The menu name comes from the button's Tag, so the call opens the screen the button
            ' is tied to.
            Run(f, "MenuVisibleShow", CDbl(conset.UserCode))
            Assert.True(Global.OBVITO.My.MyProject.Forms.FrmOtherIssueReport.Visible)
            Global.OBVITO.My.MyProject.Forms.FrmOtherIssueReport.Close()
        Finally
            ' Marking the row deleted rather than removing it matches the de filter used in the
            ' query above.
            Exec(conset.MAINDB, "update ButViews set de='Y' where ButID='TblLcmd15' and oper_code=@o", P("@o", conset.UserCode))
            ' The button is reloaded from the table after the row is marked deleted, so the main
            ' window drops the test label.
            conset.TblMnuView(f.TblLcmd15, conset.UserCode)
            screen.Close()
        End Try
    End Sub
End Class
