Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports OBVITO

' The main window as the program joins it, behind the licence check (StartTests.MainWindow): its
' menu, the address lookup lists, its side buttons, the logout and the rights counts that the
' menu hands its screens.
Public Class MainWindowTests

    ''' <summary>
    ''' Every menu item that a handler of MainForm's files handles and that shows a screen
    ''' (X.Show()) opens, from the main window, a screen of one of the types that its handler
    ''' shows. The handlers are read from src; message boxes on the way are answered No.
    ''' </summary>
    <Fact>
    Public Sub EveryMenuItemOpensTheScreenOfItsHandler()
        Dim f As MainForm = StartTests.MainWindow()
        Dim src As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src"))
        Dim failed As New List(Of String)
        Dim opened As Integer = 0
        Using New Answers("No")
            For Each file As String In IO.Directory.GetFiles(src, "MainForm*.vb").Where(Function(n) Not n.ToLower().Contains("designer"))
                For Each h As Match In Regex.Matches(IO.File.ReadAllText(file), "Sub (\w+)\([^)]*\)\s+Handles ([^\r\n]+)(.*?)\bEnd Sub", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
                    Dim screens As List(Of String) = Regex.Matches(h.Groups(3).Value, "(\w+)\.Show\(\)").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToList()
                    If screens.Count = 0 Then Continue For
                    For Each item As Match In Regex.Matches(h.Groups(2).Value, "(Mnu\w+)\.Click")
                        Dim menu As MenuItem = CType(GetType(MainForm).GetProperty(item.Groups(1).Value, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase).GetValue(f), MenuItem)
                        Try
                            menu.PerformClick()
                            Application.DoEvents()
                        Catch ex As Exception
                            failed.Add(item.Groups(1).Value & ": " & ex.Message)
                            Continue For
                        End Try
                        Dim screen As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.Visible AndAlso screens.Contains(o.GetType().Name, StringComparer.OrdinalIgnoreCase))
                        If screen Is Nothing Then
                            failed.Add(item.Groups(1).Value & " opened no " & String.Join("/", screens))
                        Else
                            opened += 1
                            screen.Close()
                        End If
                    Next
                Next
            Next
        End Using
        Assert.True(failed.Count = 0, String.Join(vbLf, failed))
        Assert.True(opened > 20, opened & " screens opened")
    End Sub

    ''' <summary>
    ''' MnuCity opens the city list that the customer screens' CityBox fills; a city added there is
    ''' in CityBox's list, and once deleted it is gone from it.
    ''' </summary>
    <Fact>
    Public Sub AnAddressLookupListAddsAndDeletesItsNames()
        Dim f As MainForm = StartTests.MainWindow()
        Dim city As String = "CITY" & Unique()
        f.MnuCity.PerformClick()
        Dim screen As FrmAddressMaster = Global.OBVITO.My.MyProject.Forms.FrmAddressMaster
        Assert.True(screen.Visible)
        Assert.Equal("CITY MASTER", screen.Text)
        Using New Answers("Yes")
            screen.CboName.Text = city
            screen.CmdAdd.PerformClick()
            Assert.Contains(city, conset.CityBox(New ComboBox).Items.Cast(Of String))
            screen.CboName.Text = city
            screen.CmdDelete.PerformClick()
        End Using
        Assert.DoesNotContain(city, conset.CityBox(New ComboBox).Items.Cast(Of String))
        screen.Close()
    End Sub

    ''' <summary>
    ''' A side button of the right-hand side, set with the side-button screen (FrmButViews), takes
    ''' its text and menu item from the user's ButViews row (MenuVisible), and its click opens that
    ''' item's screen.
    ''' </summary>
    <Fact>
    Public Sub ASideButtonSetInButViewsOpensItsScreen()
        Dim f As MainForm = StartTests.MainWindow()
        Exec("DDDDDMAIN", "delete from ButViews where ButID='TblRcmd3' and oper_code=1")
        Try
            Dim setup As FrmButViews = Global.OBVITO.My.MyProject.Forms.FrmButViews
            OpenAsMenu(f, setup)
            setup.CboOperator.SelectedIndex = setup.CboOperator.Items.Add("ME`" & conset.UserCode)
            Assert.Contains("TblRcmd3", setup.CboButton.Items.Cast(Of String))
            setup.CboButton.Text = "TblRcmd3"
            setup.CboMenu.SelectedIndex = Enumerable.Range(0, setup.CboMenu.Items.Count).Single(Function(i) CStr(setup.CboMenu.Items(i)).EndsWith("`MnuStockSummary"))
            setup.TxtMnuText.Text = "STOCK SUMMARY"
            setup.CmdSave.PerformClick()
            setup.Close()
            conset.MenuVisible(conset.UserCode)
            Assert.Equal("STOCK SUMMARY", f.TblRcmd3.Text)
            f.TblRcmd3.PerformClick()
            Dim screen As FrmStockSummary = Global.OBVITO.My.MyProject.Forms.FrmStockSummary
            Assert.True(screen.Visible)
            Assert.Same(f, screen.MdiParent)
            screen.Close()
        Finally
            Exec("DDDDDMAIN", "delete from ButViews where ButID='TblRcmd3' and oper_code=1")
        End Try
    End Sub

    ''' <summary>
    ''' The smith receipt opened from the menu gets the first user's Add, Edit, Delete and View
    ''' counts, so it may save.
    ''' </summary>
    <Fact>
    Public Sub AScreenOpenedFromTheMenuGetsTheUsersRightsCounts()
        Dim f As MainForm = StartTests.MainWindow()
        f.MnuSmithReceipt.PerformClick()
        Dim screen As FrmSmithReceipt = Global.OBVITO.My.MyProject.Forms.FrmSmithReceipt
        Assert.True(screen.Visible)
        Assert.Equal({1.0, 1.0, 1.0, 1.0}, {screen.AddCnt, screen.EditCnt, screen.DeleteCnt, screen.ViewCnt})
        screen.Close()
    End Sub

    ''' <summary>
    ''' Exit ends the process, so it runs in a process of its own: this test run again by the test
    ''' runner with OBVITO_EXIT set signs the first user in and clicks MnuEXIT. The logout's 'O' row
    ''' is written and the operator unlocked.
    ''' </summary>
    <Fact>
    Public Sub ExitWritesTheLogoutRowAndUnlocksTheOperator()
        If Environ("OBVITO_EXIT") <> "" Then
            StartTests.MainWindow().MnuEXIT.PerformClick()
            Exit Sub
        End If
        Dim logouts As Integer = CInt(Scalar("DDDDDMAIN", "select count(*) from OperatorLog where Oper_Code=1 and INOUT='O'"))
        Dim run As New ProcessStartInfo("mono", "xunit.console.exe OBVITO.Tests.dll -noshadow -noappdomain -method " & GetType(MainWindowTests).FullName & ".ExitWritesTheLogoutRowAndUnlocksTheOperator") With {.UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory}
        run.EnvironmentVariables("OBVITO_EXIT") = "1"
        Using child As Process = Process.Start(run)
            If Not child.WaitForExit(120000) Then child.Kill()
        End Using
        Assert.Equal(logouts + 1, CInt(Scalar("DDDDDMAIN", "select count(*) from OperatorLog where Oper_Code=1 and INOUT='O'")))
        Assert.Equal("", Trim(Scalar("DDDDDMAIN", "select isnull(Lok,'') from Operator where Oper_Code=1") & ""))
    End Sub

    ''' <summary>
    ''' Login ends the process and starts the program again from its folder as OBVITO.EXE, so it
    ''' runs in a process of its own, as Exit does. The program it starts is found and ended (it
    ''' waits at its login).
    ''' </summary>
    <Fact>
    Public Sub LoginStartsTheProgramAgain()
        If Environ("OBVITO_LOGIN") <> "" Then
            StartTests.MainWindow().MnuLogin.PerformClick()
            Exit Sub
        End If
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        Dim run As New ProcessStartInfo("mono", "xunit.console.exe OBVITO.Tests.dll -noshadow -noappdomain -method " & GetType(MainWindowTests).FullName & ".LoginStartsTheProgramAgain") With {.UseShellExecute = False, .WorkingDirectory = folder}
        run.EnvironmentVariables("OBVITO_LOGIN") = "1"
        Using child As Process = Process.Start(run)
            If Not child.WaitForExit(120000) Then child.Kill()
        End Using
        ' The program started again runs from the tests' folder; it is given time to load its
        ' libraries and reach its login, where it waits.
        Dim started = IO.Directory.GetDirectories("/proc").Where(Function(p) IsNumeric(IO.Path.GetFileName(p)) AndAlso ReadCommandLine(p).Contains(folder & "/OBVITO.EXE")).ToList()
        Threading.Thread.Sleep(5000)
        started = started.Where(Function(p) ReadCommandLine(p) <> "").ToList()
        For Each p As String In started
            Process.GetProcessById(CInt(IO.Path.GetFileName(p))).Kill()
        Next
        Assert.Equal(1, started.Count)
    End Sub

    Private Shared Function ReadCommandLine(ByVal proc As String) As String
        Try
            Return IO.File.ReadAllText(proc & "/cmdline")
        Catch ex As IO.IOException
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' MnuClear's Product UpDate gives the stones of TagStone and NonTagStone the product of their
    ''' own sub-product, as it does the tags.
    ''' </summary>
    <Fact>
    Public Sub ProductUpDateRealignsTheStonesProducts()
        Dim f As MainForm = StartTests.MainWindow()
        Dim u As Integer = Unique()
        Exec("DDDDDMAIN", "insert into SubProduct (SubCode,Procode,SubProName) values (@u,@u,'CLRSTONE')", P("@u", u))
        Exec("DDDDD2627", "insert into TagStone (TagId,SubCode,Procode) values (@t,@u,@u+1); insert into NonTagStone (TagId,SubCode,Procode) values (@t,@u,@u+1)", P("@t", "CLR" & u), P("@u", u))
        Try
            Using New Answers("No", "Yes", "No")
                f.MnuClear.PerformClick()
            End Using
            Assert.Equal(u, CInt(Scalar("DDDDD2627", "select Procode from TagStone where TagId=@t", P("@t", "CLR" & u))))
            Assert.Equal(u, CInt(Scalar("DDDDD2627", "select Procode from NonTagStone where TagId=@t", P("@t", "CLR" & u))))
        Finally
            Exec("DDDDD2627", "delete from TagStone where TagId=@t; delete from NonTagStone where TagId=@t", P("@t", "CLR" & u))
            Exec("DDDDDMAIN", "delete from SubProduct where SubCode=@u", P("@u", u))
        End Try
    End Sub
End Class
