Imports System.Data.SqlClient
Imports OBVITO

' The start (conset.SKStart and its parts, MainForm's menu and MenuVisible) against the databases
' that src/Database/load.sh creates from the shipped settings (company DDDDD, year 2026-27) and
' the first user's rights (src/Database/Rights.sql; password admin). Everything runs behind the
' licence check: the start is set up as the program sets it up, without MainForm.Load.
Public Class StartTests

    ''' <summary>
    ''' What the start sets up before the main window: the settings in the program's folder (the
    ''' tests' output folder holds the shipped ones, SKID names the workstation), the connections
    ''' and, with a password, the signed-in user.
    ''' </summary>
    Public Shared Function Start(Optional ByVal Password As String = "admin") As Boolean
        ChDir(AppDomain.CurrentDomain.BaseDirectory)
        If Len(Trim(Environ("SKID"))) < 4 Then Environment.SetEnvironmentVariable("SKID", "TEST0001")
        conset.UserCode = 0 : conset.UserName = ""
        conset.SKStartSettings()
        If Password = "" Then Return conset.DbAttach
        Return conset.SKLogin(Password)
    End Function

    ''' <summary>
    ''' The start up to a shown main window, behind the licence check: Start, then what
    ''' MainForm.Load does besides the licence (rights, workstation, branch), and the main window
    ''' shown without its Load. The screens' constructors show MainForm; as it is shown already,
    ''' its Load does not run. Tests of the screens begin here and open a screen as its menu
    ''' handler does.
    ''' </summary>
    Public Shared Function MainWindow() As MainForm
        Dim f As MainForm = NewMainForm()
        Assert.True(Start())
        conset.ComputerName = Environment.MachineName
        conset.ComputerID = Replace(Replace(Replace(Trim(conset.ComputerName), "-", ""), ".", ""), " ", "")
        conset.MenuVisible(conset.UserCode)
        Dim rd As SqlDataReader = conset.SKDATA("Select Branch from .dbo.Branch with (nolock) where compcode='" & Replace(UCase(Trim(conset.compcode)), "'", "''") & "'", conset.MainCon)
        If rd.Read Then conset.DefaultBranchName = CStr(rd.Item("Branch") & "")
        rd.Close()
        Dim load As Reflection.MethodInfo = GetType(MainForm).GetMethod("mainform_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        RemoveHandler f.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), f, load), EventHandler)
        f.Show()
        f.Picture1.Visible = False
        StartWatchdog()
        Return f
    End Function

    Private Shared Watchdog As Timer

    ''' <summary>
    ''' Under Xvfb nobody answers a message box that a test does not expect, and the whole run
    ''' would wait there. One left open for 20 seconds is answered No, and its text written out.
    ''' </summary>
    Private Shared Sub StartWatchdog()
        If Watchdog IsNot Nothing Then Watchdog.Dispose()
        Dim seen As New Dictionary(Of Form, Date)
        Watchdog = New Timer With {.Interval = 1000}
        AddHandler Watchdog.Tick, Sub()
                                      For Each box As Form In Application.OpenForms
                                          If box.GetType().Name.Contains("MessageBox") AndAlso box.Visible Then
                                              If Not seen.ContainsKey(box) Then seen(box) = Now
                                              If Now.Subtract(seen(box)).TotalSeconds > 20 Then
                                                  Console.WriteLine("Unanswered message box closed: " & TaggingTests.BoxText(box))
                                                  box.DialogResult = DialogResult.No
                                              End If
                                              Exit For
                                          End If
                                      Next
                                  End Sub
        Watchdog.Start()
    End Sub

    ''' <summary>A fresh main window (default instance), as the start makes it.</summary>
    Private Shared Function NewMainForm() As MainForm
        Global.OBVITO.My.MyProject.Forms.MainForm = Nothing
        Return conset.frmSKSUNMAIN
    End Function

    <Fact>
    Public Sub LoginAcceptsTheRightPasswordAndRefusesAWrongOne()
        NewMainForm()
        Assert.True(Start(""))
        Dim logins As Integer = CInt(Scalar("DDDDDMAIN", "select count(*) from OperatorLog where Oper_Code=1 and INOUT='I'"))

        Assert.False(conset.SKLogin("wrong"))
        Assert.Equal(0.0, conset.UserCode)
        Assert.Equal("", conset.frmSKSUNMAIN.lblUserName.Text)
        Assert.Equal(logins, CInt(Scalar("DDDDDMAIN", "select count(*) from OperatorLog where Oper_Code=1 and INOUT='I'")))

        ' The password is taken as the approval screens take it, from the keys: case does not count.
        Assert.True(conset.SKLogin("Admin"))
        Assert.Equal(1.0, conset.UserCode)
        Assert.Equal("ADMIN", conset.UserName)
        Assert.Equal("1", conset.frmSKSUNMAIN.lblusercode.Text)
        Assert.Equal("ADMIN", conset.frmSKSUNMAIN.LBLUSERNAME.Text)
        ' The log row that the logout's 'O' row pairs with, and the operator marked logged in.
        Assert.Equal(logins + 1, CInt(Scalar("DDDDDMAIN", "select count(*) from OperatorLog where Oper_Code=1 and INOUT='I'")))
        Assert.Equal("Y", CStr(Scalar("DDDDDMAIN", "select Lok from Operator where Oper_Code=1")))
    End Sub

    <Fact>
    Public Sub ConsettGivesConnectionStringsThatReachTheReplacement()
        NewMainForm()
        Assert.True(Start(""))
        Assert.Equal("DDDDDMAIN", conset.MAINDB)
        Assert.Equal("DDDDD2627", conset.TRANDB)
        Assert.Equal("DDDDDBK2026", conset.BACKDB)
        Assert.Equal("DDDDDREP", conset.RepTranDB)
        ' No database of the year before exists, so none is named.
        Assert.Equal("", conset.PYTranDB)
        ' A branch server swapped into the template as the estimate and branch screens do it.
        Dim branchMain As String = Replace(conset.TmpStrConnectionString, "=!=" & Trim(conset.server), "127.0.0.1,14330")
        Dim branchTran As String = Replace(conset.BranchTranStr, "=!=" & Trim(conset.server), "127.0.0.1,14330")
        For Each c In {({conset.MainStr, "DDDDDMAIN"}), ({conset.TranStr, "DDDDD2627"}), ({conset.BackStr, "DDDDDBK2026"}),
                       ({conset.RepTranStr, "DDDDDREP"}), ({conset.HeadMainStr, "DDDDDMAIN"}), ({branchMain, "DDDDDMAIN"}), ({branchTran, "DDDDD2627"})}
            Using con As New SqlConnection(c(0))
                con.Open()
                Assert.Equal(c(1), CStr(New SqlCommand("select db_name()", con).ExecuteScalar()), ignoreCase:=True)
            End Using
        Next
        ' The shared connections answer through the program's own reader.
        Dim rd As SqlDataReader = conset.SKDATA("select getdate() CurDate from .dbo.Code with (nolock)", conset.MainCon)
        Assert.True(rd.Read())
        rd.Close()
        ' A statement that fails and is answered No at the retry prompt hands its error on.
        Using New Answers("No")
            Assert.Contains("NoSuchTable", Assert.ThrowsAny(Of Exception)(Function() conset.SKDATA("select * from NoSuchTable", conset.MainCon)).Message, StringComparison.OrdinalIgnoreCase)
        End Using
        Assert.Equal(Date.Today, conset.ServerDate)
        Assert.Equal(New Date(2026, 4, 1), conset.frmSKSUNMAIN.DtpFinancialYearFrDate.Value.Date)
    End Sub

    <Fact>
    Public Sub MenuVisibleHidesTheItemsTheUserHasNoRightsTo()
        Dim f As MainForm = NewMainForm()
        Assert.True(Start(""))
        Exec("DDDDDMAIN", "delete from SecurityMast where Oper_Code=77")
        Exec("DDDDDMAIN", "insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuTransaction',77,'Y','Y','Y'),('MnuSales',77,'Y','Y','Y'),('MnuEstimate',77,'Y','Y','N'),('MnuReport',77,'Y','Y','y ')")
        Try
            conset.MenuVisible(77)
            Assert.True(f.MnuTransaction.Visible)
            Assert.True(f.MnuSales.Visible)
            Assert.False(f.MnuEstimate.Visible)       ' a row, but not visible
            Assert.False(f.MnuCashSales.Visible)      ' no row
            Assert.False(f.MnuTools.Visible)          ' no row: the whole menu goes
            Assert.True(f.MnuReport.Visible)          ' "y " counts as Y
            Assert.False(f.MnuSalesReports.Visible)   ' but its items have no rows
        Finally
            Exec("DDDDDMAIN", "delete from SecurityMast where Oper_Code=77")
        End Try
    End Sub

    <Fact>
    Public Sub TheStartReachesTheMainWindowWithTheUserSet()
        Dim f As MainForm = NewMainForm()
        ChDir(AppDomain.CurrentDomain.BaseDirectory)
        conset.UserCode = 0
        ' The operator types the password into the login dialog and presses Enter.
        Dim answer As New Timer With {.Interval = 300}
        AddHandler answer.Tick, Sub()
                                    Dim box As FrmMsgBox = Global.OBVITO.My.MyProject.Forms.FrmMsgBox
                                    If box.Visible Then
                                        answer.Stop()
                                        box.TxtInput.Text = "admin"
                                        conset.MsgReturn = box.TxtInput.Text
                                        box.Close()
                                    End If
                                End Sub
        answer.Start()
        Assert.True(conset.SKStart())
        answer.Dispose()
        Assert.Equal(1.0, conset.UserCode)
        ' MainForm.Load next hides the menu items the user has no rights to; the first user has all.
        conset.MenuVisible(conset.UserCode)
        Assert.Same(f.SKMainMenu, f.Menu)
        Assert.True(f.IsMdiContainer)
        Assert.Equal(11, f.SKMainMenu.MenuItems.Count)
        Assert.True(f.MnuTransaction.Visible And f.MnuSales.Visible And f.MnuReport.Visible And f.MnuSalesReports.Visible)
        Assert.Equal("MnuSales", f.MnuSales.Tag)
        Assert.Equal("Sales", f.MnuSales.Text)
        Assert.Equal(9, f.SKBotMenu.Panels.Count)
        Assert.Equal("1", f.lblUserCode.Text)
        Assert.Equal("ADMIN", f.lblUserName.Text)
    End Sub

    ''' <summary>
    ''' The message dialog lays itself out for what it is asked when it is shown (Mono raises no
    ''' Activated for a dialog): the login asks for the password in its text box, and a question
    ''' shows its Yes and No.
    ''' </summary>
    <Fact>
    Public Sub TheMessageDialogShowsTheLoginAndAQuestion()
        NewMainForm()
        Assert.True(Start(""))
        Dim box As FrmMsgBox = Global.OBVITO.My.MyProject.Forms.FrmMsgBox
        Dim seen As New List(Of String)
        Dim answer As New Timer With {.Interval = 300}
        AddHandler answer.Tick, Sub()
                                    If Not box.Visible Then Exit Sub
                                    seen.Add(box.Text & "/" & box.Label1.Text & "/" & box.TxtInput.Visible & "/" & box.DtpFrDate.Visible & "/" & box.PanelYesNo.Visible)
                                    If box.PanelYesNo.Visible Then
                                        box.CmdYes.PerformClick()
                                    Else
                                        box.TxtInput.Text = "admin"
                                        Run(box, "TxtInput_KeyDown", box.TxtInput, Enter())
                                    End If
                                End Sub
        answer.Start()
        Try
            Assert.True(conset.SKLoginShow())
            conset.SKMsgBox("Do You Want Save?", "0", "1", "2", "No", "S.Solsatro")
            box.ShowDialog()
        Finally
            answer.Dispose()
        End Try
        Assert.Equal({"Login  DDDDD/Enter the Password/True/False/False", "S.Solsatro/Do You Want Save?/False/False/True"}, seen.ToArray())
        Assert.Equal("Yes", conset.MsgReturn)
    End Sub

    <Fact>
    Public Sub OldItemSummaryMenuItemOpensItsScreenInTheMainWindow()
        Dim f As MainForm = MainWindow()
        ' An item whose handler shows its screen as the menu's others do.
        f.MnuOldItemSummary.PerformClick()
        Dim screen As FrmOldItemSummary = Global.OBVITO.My.MyProject.Forms.FrmOldItemSummary
        Assert.True(screen.Visible)
        Assert.Same(f, screen.MdiParent)
        Assert.False(f.Picture1.Visible)
        screen.Close()
    End Sub
End Class
