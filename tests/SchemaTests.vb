Imports System.Data.SqlClient

' The program's own start-up reads against the databases that src/Database/load.sh creates
' (test.sh runs it first). Module conset does not compile yet, so each test sends the same SQL
' text as the program, through the same client (Mono's System.Data.SqlClient), to the SQL
' Server replacement. Database names are those of the shipped settings: company DDDDD, year
' 01/Apr/2026 - 31/Mar/2027.
Public Class SchemaTests

    ' The port is that of stubs/SqlServer/start.sh: OBVITO_SQL_PORT, else 14330.
    Private Shared ReadOnly Server As String = "Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("OBVITO_SQL_PORT"), "14330") & ";User ID=sa;Password=obvito;Initial Catalog="
    Private Const MainDb As String = "DDDDDMAIN"
    Private Const TranDb As String = "DDDDD2627"

    ' Runs a query on one database and returns its rows, as SKDATA's readers see them.
    Private Shared Function Rows(ByVal db As String, ByVal sql As String, ParamArray params() As SqlParameter) As List(Of Dictionary(Of String, Object))
        Dim result As New List(Of Dictionary(Of String, Object))
        Using con As New SqlConnection(Server & db)
            con.Open()
            Dim cmd As New SqlCommand(sql, con)
            cmd.Parameters.AddRange(params)
            Using rd As SqlDataReader = cmd.ExecuteReader()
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
                     New SqlParameter("@PARAMCODE", "DEFAULTBRANCHCODE"))
        Assert.Single(r)
        Assert.Equal(1, CInt(r(0)("PARAM")))
        ' A code with no row reads as no row, which SKPARAMCONTROL turns into "".
        Assert.Empty(Rows(MainDb, "SELECT ParamText PARAM FROM .dbo.PARAMCONTROL  with (nolock) WHERE PARAMCODE=@PARAMCODE",
                          New SqlParameter("@PARAMCODE", "ESTIMATESERVER")))
    End Sub

    ' MainForm.Load: the branch name of the company code; and the server-date read of the timer
    ' and VISIBLES, which treats a Code table without a row as a connection failure.
    <Fact>
    Public Sub MainFormFindsItsBranchAndTheServerDate()
        Dim compcode As String = "DDDDD"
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
