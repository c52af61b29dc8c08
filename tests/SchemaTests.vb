' Creates a fresh set of the program's databases for the schema tests: the schema loader of
' src/Database (built by load.sh, which test.sh runs first) is run twice, as load.sh runs it,
' on settings files that name company SCHTS, so other tests' rows in DDDDD* do not matter.
' The databases are dropped again afterwards.
Public Class FreshDatabases
    Implements IDisposable

    Public Const CompCode As String = "SCHTS"
    Public ReadOnly Names As String() = {CompCode & "MAIN", CompCode & "2627", CompCode & "BK2026", CompCode & "REP"}
    Public Shared ReadOnly Server As String = "Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("OBVITO_SQL_PORT"), "14330") &
        ";User ID=sa;Password=" & If(Environment.GetEnvironmentVariable("OBVITO_SQL_PASSWORD"), "obvito")

    Public Sub New()
        Dim root As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
        Dim settings As String = IO.Path.Combine(IO.Path.GetTempPath(), "obvito-schema-tests")
        IO.Directory.CreateDirectory(settings)
        IO.File.WriteAllLines(IO.Path.Combine(settings, "jewellers.txt"), {"COMPANY    : " & CompCode})
        IO.File.WriteAllLines(IO.Path.Combine(settings, "YEAR.TXT"), {"FROM DATE  : 01/Apr/2026", "TO DATE    : 31/Mar/2027", "FOLDER     : " & settings})
        DropAll()
        Dim port As String = If(Environment.GetEnvironmentVariable("OBVITO_SQL_PORT"), "14330")
        For run As Integer = 1 To 2
            Dim p As New Diagnostics.Process()
            p.StartInfo.FileName = "mono"
            p.StartInfo.Arguments = """" & IO.Path.Combine(root, "src", "Database", "Loader", "bin", "Debug", "net48", "SchemaLoader.exe") & """ """ &
                IO.Path.Combine(root, "src", "Database") & """ """ & settings & """ 127.0.0.1," & port
            p.StartInfo.UseShellExecute = False
            p.StartInfo.RedirectStandardOutput = True
            p.StartInfo.RedirectStandardError = True
            p.Start()
            Dim errText As String = p.StandardError.ReadToEnd()
            p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception("The schema loader failed (run " & run & "): " & errText)
        Next
    End Sub

    Private Sub DropAll()
        Using con As New SqlClient.SqlConnection(Server)
            con.Open()
            For Each db As String In Names
                Dim cmd As New SqlClient.SqlCommand("select name from master.dbo.sysdatabases where name=@name", con)
                cmd.Parameters.AddWithValue("@name", db)
                Dim found As Object = cmd.ExecuteScalar()
                If found IsNot Nothing AndAlso found IsNot DBNull.Value Then Call New SqlClient.SqlCommand("DROP DATABASE " & db, con).ExecuteNonQuery()
            Next
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DropAll()
    End Sub
End Class

' The program's own start-up reads return their rows from freshly created databases. Each test
' sends the same SQL text as the program, through the same client (Mono's System.Data.SqlClient),
' to the SQL Server replacement.
Public Class SchemaTests
    Implements IClassFixture(Of FreshDatabases)

    Private Const MainDb As String = FreshDatabases.CompCode & "MAIN"
    Private Const TranDb As String = FreshDatabases.CompCode & "2627"

    ' Runs a query on one database and returns its rows, as SKDATA's readers see them.
    Private Shared Function Rows(ByVal db As String, ByVal sql As String, ParamArray params() As SqlClient.SqlParameter) As List(Of Dictionary(Of String, Object))
        Dim result As New List(Of Dictionary(Of String, Object))
        Using con As New SqlClient.SqlConnection(FreshDatabases.Server & ";Initial Catalog=" & db)
            con.Open()
            Dim cmd As New SqlClient.SqlCommand(sql, con)
            cmd.Parameters.AddRange(params)
            Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
                While rd.Read()
                    Dim row As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    For i As Integer = 0 To rd.FieldCount - 1
                        row(rd.GetName(i)) = rd.GetValue(i)
                    Next
                    result.Add(row)
                End While
            End Using
        End Using
        Return result
    End Function

    ' conset.SKPARAMCONTROL: the default branch every screen takes as its own.
    <Fact>
    Public Sub ParamControlGivesTheDefaultBranch()
        Dim r = Rows(MainDb, "SELECT ParamLong PARAM FROM .dbo.PARAMCONTROL  with (nolock) WHERE PARAMCODE=@PARAMCODE",
                     New SqlClient.SqlParameter("@PARAMCODE", "DEFAULTBRANCHCODE"))
        Assert.Single(r)
        Assert.Equal(1, CInt(r(0)("PARAM")))
        ' A code with no row reads as no row, which SKPARAMCONTROL turns into "".
        Assert.Empty(Rows(MainDb, "SELECT ParamText PARAM FROM .dbo.PARAMCONTROL  with (nolock) WHERE PARAMCODE=@PARAMCODE",
                          New SqlClient.SqlParameter("@PARAMCODE", "ESTIMATESERVER")))
    End Sub

    ' MainForm.Load: the branch name of the company code; and the server-date read of the timer
    ' and VISIBLES, which treats a Code table without a row as a connection failure. The loader
    ' ran twice, and Code still has one row.
    <Fact>
    Public Sub MainFormFindsItsBranchAndTheServerDate()
        Dim compcode As String = FreshDatabases.CompCode
        Dim br = Rows(MainDb, "Select Branch from .dbo.Branch with (nolock) where compcode='" & Replace(UCase(Trim(compcode)), "'", "''") & "'")
        Assert.Single(br)
        Assert.NotEqual("", Trim(br(0)("Branch") & ""))
        Dim dt = Rows(MainDb, "select getdate() CurDate from .dbo.Code with (nolock)")
        Assert.Single(dt)
        Assert.IsType(Of Date)(dt(0)("CurDate"))
    End Sub

    ' The saves' lock read: the year's control row is there, unlocked, with its counters at zero
    ' and the year code that goes into bill numbers.
    <Fact>
    Public Sub BControlIsUnlockedWithCountersAtZero()
        Dim r = Rows(TranDb, "Select * from BControl where isnull(Lok,'')<>'Y'")
        Assert.Single(r)
        Assert.Equal(0, CInt(r(0)("RefNo")))
        Assert.Equal(0, CInt(r(0)("SuspRetNo")))
        Assert.Equal("2627", Trim(r(0)("YearControl") & ""))
    End Sub

    ' The date session the screens check before they save; a NULL date closes the screen.
    <Fact>
    Public Sub DateSessionHasADateForBothProjects()
        For Each sql As String In {"Select Max(CurDate) Dates from DateSession where ProjectCode=4",
                                   "Select Max(CurDate) Dates from DateSession where projectcode=1"}
            Dim r = Rows(TranDb, sql)
            Assert.Single(r)
            Assert.Equal(New Date(2026, 4, 1), CDate(r(0)("Dates")))
        Next
    End Sub

End Class
