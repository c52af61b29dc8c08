' Tests of the SQL Server replacement (stubs/SqlServer), through Mono's System.Data.SqlClient as the
' program uses it. test.sh starts the replacement (stubs/SqlServer/start.sh) before these run.
Imports System.Data.SqlClient
Imports System.IO

''' <summary>Three scratch databases, like MAIN, TRAN and the report database, made fresh for the tests.</summary>
Public Class SqlServerFixture
    ''' <summary>
    ''' Names of the three scratch databases. Every test builds its connection strings and
    ''' cross-database names from these constants, so renaming one here moves the whole suite.
    ''' </summary>
    Public Const Main As String = "SQLTMAIN"
    Public Const Tran As String = "SQLT2627"
    Public Const Rep As String = "SQLTREP"

    ' The port of stubs/SqlServer/start.sh: OBVITO_SQL_PORT, or 14330.
    Public Shared ReadOnly Port As String = If(Environment.GetEnvironmentVariable("OBVITO_SQL_PORT"), "14330")

    ''' <summary>
    ''' Builds a SqlClient connection string for the local replacement. "host,port" is SqlClient's
    ''' syntax for a TCP port, and the catalog chosen here becomes the current database that
    ''' unqualified and leading-dot names resolve against.
    ''' </summary>
    Public Shared Function Str(db As String) As String
        Return "Data Source=127.0.0.1," & Port & ";Initial Catalog=" & db & ";User ID=sa;Password=obvito"
    End Function

    ''' <summary>
    ''' xUnit builds this fixture once for SqlServerTests and shares it across all its tests. That
    ''' is why each test that makes tables gives them its own name, and why rows changed by one test
    ''' stay changed for the tests after it.
    ''' </summary>
    Public Sub New()
        ' Drops and creates the databases from master, since a database can't be dropped while a
        ' connection is using it. The drop-if-exists guard lets a leftover database from an
        ' earlier run be replaced.
        Using con As New SqlConnection(Str("master"))
            con.Open()
            For Each db In {Main, Tran, Rep}
                Run(con, "if exists (select * from Master.Dbo.SysDatabases where name='" & db & "') drop database " & db)
                Run(con, "create database " & db)
            Next
        End Using
        Using con As New SqlConnection(Str(Main))
            con.Open()
            ' Seed data for the tests' worked numbers. Customer 2 has a NULL Cell and de='Y'.
            ' Customer 3 has a NULL JDate and de. Customer 1 alone has all columns filled.
            Run(con, "Create Table Customer (CusCode int primary key, CusName varchar(50), Cell varchar(20), JDate smalldatetime, Amount money, Active bit, Remarks text, de varchar(1))")
            Run(con, "insert into Customer values (1,'Ravi','98400',  '09/Jun/2025',100.5,1,'gold','')")
            Run(con, "insert into Customer values (2,'Kumar',NULL,    '15/Jun/2025',20,0,NULL,'Y')")
            Run(con, "insert into Customer values (3,'Anand','98401', NULL,3.25,1,'silver',NULL)")
            Run(con, "Create Table Code (Re1 varchar(20), Re2 varchar(20))")
            Run(con, "insert into Code values ('A','B')")
        End Using
        Using con As New SqlConnection(Str(Tran))
            con.Open()
            ' Rno is an identity, so the three inserts get Rno 1, 2 and 3 in order. Only the first
            ' row has an SRDate, and Transfered starts NULL in all three rows.
            Run(con, "Create Table Outstanding (Rno int identity(1,1), CusCode int, RDate smalldatetime, Amount decimal(15,3), RecIss varchar(1), SRDate datetime, Transfered varchar(1))")
            Run(con, "insert into Outstanding (CusCode,RDate,Amount,RecIss,SRDate) values (1,'01/Jun/2025',50,'R','05/Jun/2025')")
            Run(con, "insert into Outstanding (CusCode,RDate,Amount,RecIss) values (1,'10/Jun/2025',20,'I')")
            Run(con, "insert into Outstanding (CusCode,RDate,Amount,RecIss) values (3,'20/Jun/2025',7.5,'R')")
        End Using
    End Sub

    ''' <summary>
    ''' Runs a statement on a connection the caller already opened and still owns. Only the command
    ''' is disposed here.
    ''' </summary>
    Public Shared Sub Run(con As SqlConnection, sql As String)
        Using cmd As New SqlCommand(sql, con)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class

Public Class SqlServerTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>
    ''' Opens a connection and hands ownership to the caller, who must dispose it. By default it
    ''' opens on the Main database.
    ''' </summary>
    Private Shared Function Open(Optional db As String = SqlServerFixture.Main) As SqlConnection
        Dim con As New SqlConnection(SqlServerFixture.Str(db))
        con.Open()
        Return con
    End Function

    ''' <summary>
    ''' Fills a DataTable through a SqlDataAdapter. The adapter finds the connection already open
    ''' and leaves it open, and the Using disposes it after the table is returned.
    ''' </summary>
    Private Shared Function Table(sql As String, Optional db As String = SqlServerFixture.Main) As DataTable
        Using con = Open(db)
            Dim dt As New DataTable()
            Using da As New SqlDataAdapter(sql, con)
                da.Fill(dt)
            End Using
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' Returns the first column of the first row. A SQL NULL arrives as DBNull.Value, not Nothing.
    ''' </summary>
    Private Shared Function Scalar(sql As String, Optional db As String = SqlServerFixture.Main) As Object
        Using con = Open(db), cmd As New SqlCommand(sql, con)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Returns ExecuteNonQuery's count of affected rows. Tests assert this count directly for
    ''' inserts, updates and SELECT INTO.
    ''' </summary>
    Private Shared Function Exec(sql As String, Optional db As String = SqlServerFixture.Main) As Integer
        Using con = Open(db), cmd As New SqlCommand(sql, con)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' Assert.Throws passes only when the exception is exactly SqlException, and the exception is
    ''' returned so its Number can be checked.
    ''' </summary>
    Private Shared Function SqlError(sql As String, Optional db As String = SqlServerFixture.Main) As SqlException
        Return Assert.Throws(Of SqlException)(Sub() Exec(sql, db))
    End Function

    ' ---------------- connection ----------------

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Dim ex = Assert.Throws(Of SqlException)(Sub()
                                                     Using con As New SqlConnection("Data Source=127.0.0.1," & SqlServerFixture.Port & ";Initial Catalog=master;User ID=sa;Password=wrong;Pooling=false")
                                                         con.Open()
                                                     End Using
                                                 End Sub)
        ' 18456 is SQL Server's login-failed number. Pooling=false makes the open attempt a new
        ' connection instead of one taken from the pool, so the refusal has to come from the login
        ' itself.
        Assert.Equal(18456, ex.Number)
    End Sub

    ' ---------------- queries ----------------

    <Fact>
    Public Sub SelectWithTopIsNullCaseAndNoLock()
        ' Kumar is filtered out by de='Y', leaving Ravi (100.5 > 50, so Big) and Anand, whose Cell
        ' 98401 is not NULL.
        Dim dt = Table("Select Top 2 CusName, isnull(Cell,'-') Cell, case when Amount>50 then 'Big' else 'Small' end Size from Customer with (nolock) where isnull(de,'')<>'Y' order by CusCode")
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("Ravi", dt.Rows(0)("CusName"))
        Assert.Equal("Big", dt.Rows(0)("Size"))
        Assert.Equal("Anand", dt.Rows(1)("CusName"))
        Assert.Equal("98401", dt.Rows(1)("Cell"))
        ' ISNULL takes its first argument's type, so '' beside a number is 0.
        Assert.Equal(0D, CDec(Scalar("select isnull(sum(case when CusCode=9 then Amount end),'') from Customer")))
        ' CASE takes its numeric result's type, so its '' is 0 too.
        Assert.Equal(0D, CDec(Scalar("select case when CusCode=1 then '' else Amount end from Customer where CusCode=1")))
    End Sub

    <Fact>
    Public Sub UnionAndUnionAllWithCollate()
        ' The CI_AI collation makes the union's Name column case-insensitive, so the 'X' row and
        ' the 'x' row merge. The result is one X/x row plus three customers, four in all, and the
        ' first row after ordering by Code has Code 0.
        Dim dt = Table("select 'X' Name,0 Code from Code union select CusName COLLATE Latin1_General_CI_AI,CusCode from Customer union select 'x',0 order by Code, Name")
        Assert.Equal(4, dt.Rows.Count)
        Assert.Equal(0, Convert.ToInt32(dt.Rows(0)("Code")))
        ' UNION ALL keeps duplicates: three customers plus the two with CusCode<3 gives five rows.
        Assert.Equal(5, Table("select CusCode from Customer union all select CusCode from Customer where CusCode<3").Rows.Count)
    End Sub

    <Fact>
    Public Sub UnionOrderByNamesAColumnTheFirstSelectAliases()
        ' As FrmRepairReport sends it: the first select lists RecIssNo as OrderNo, and ORDER BY names RecIssNo.
        Dim dt = Table("select C.CusCode Code, CusName from Customer C union all select CusCode Code, 'Z' from Customer where CusCode=1 order by CusCode desc, CusName")
        Assert.Equal({3, 2, 1, 1}, dt.Rows.Cast(Of DataRow)().Select(Function(r) Convert.ToInt32(r("Code"))).ToArray())
        Assert.Equal("Z", dt.Rows(3)("CusName"))
    End Sub

    <Fact>
    Public Sub UnionColumnTakesTheTypeOfHighestPrecedence()
        ' As FrmSmithDetails unions its openings: a date literal and '' beside datetime and int columns
        ' read as a date and a number, in a select and in a table made by SELECT INTO.
        Dim target = SqlServerFixture.Rep & ".Dbo.SKUnion1234"
        ' Runs from Tran but drops the table by its full Rep name, so the SELECT INTO below starts
        ' from nothing.
        Exec("if exists (select * from " & SqlServerFixture.Rep & ".dbo.sysobjects where name='SKUnion1234') drop table " & target, SqlServerFixture.Tran)
        ' {0} is either empty or an INTO clause, so the same union is checked both as a plain
        ' select and as a created table. The first branch gives one row (customer 3) and the
        ' second gives one row (customer 1's receipt).
        Dim sql = "select '01/Apr/2026' RDate, Null SRDate, '' No, 0 Sno{0} from Outstanding where CusCode=3 union all select RDate, SRDate, CusCode, 1 from Outstanding where RecIss='R' and CusCode=1"
        Exec(String.Format(sql, " into " & target), SqlServerFixture.Tran)
        ' Both tables must show the same converted types and values. Sno orders the literal row
        ' (0) before the Outstanding row (1).
        For Each dt In {Table(String.Format(sql, "") & " order by Sno", SqlServerFixture.Tran), Table("select * from SKUnion1234 order by Sno", SqlServerFixture.Rep)}
            Assert.Equal({New DateTime(2026, 4, 1), New DateTime(2025, 6, 1)}, {dt.Rows(0)("RDate"), dt.Rows(1)("RDate")})
            Assert.Equal({DBNull.Value, CObj(New DateTime(2025, 6, 5))}, {dt.Rows(0)("SRDate"), dt.Rows(1)("SRDate")})
            Assert.Equal({0, 1}, {Convert.ToInt32(dt.Rows(0)("No")), Convert.ToInt32(dt.Rows(1)("No"))})
            Assert.NotEqual(GetType(String), dt.Columns("No").DataType)
        Next
        ' A converted column keeps its own name, as FrmSavingsClosed's report reads it.
        Assert.Equal("Transfered", Table("select Transfered from Outstanding where CusCode=3 union all select RDate from Outstanding where CusCode=1", SqlServerFixture.Tran).Columns(0).ColumnName)
    End Sub

    <Fact>
    Public Sub NamesAcrossDatabasesResolve()
        ' Each form below names the same table. The leading-dot and server-prefixed forms still
        ' resolve to Main, the current database.
        Dim db = SqlServerFixture.Main
        Assert.Equal(3, Convert.ToInt32(Scalar("select count(*) from " & db & ".dbo.Customer")))
        Assert.Equal(3, Convert.ToInt32(Scalar("select count(*) from " & db & ".Dbo.CUSTOMER")))
        Assert.Equal(3, Convert.ToInt32(Scalar("select count(*) from " & db & "..Customer")))
        Assert.Equal(3, Convert.ToInt32(Scalar("select count(*) from .dbo.Customer")))
        Assert.Equal(3, Convert.ToInt32(Scalar("select count(*) from [" & db & "].[dbo].[Customer]")))
        Assert.Equal(3, Convert.ToInt32(Scalar("Select count(*) Cnt from [SERVER1].[" & db & "].Dbo.[Customer]")))
    End Sub

    <Fact>
    Public Sub CrossDatabaseJoin()
        ' The join runs from Tran into Main. Ravi's balance is 50 (R) minus 20 (I), which is 30,
        ' and Anand's is 7.5. Kumar has no Outstanding rows, so only two groups remain, with Anand
        ' first by name.
        Dim dt = Table("select C.CusName, sum(case when RecIss='R' then O.Amount else -O.Amount end) Bal from Outstanding O inner join " & SqlServerFixture.Main & ".Dbo.Customer C on C.CusCode=O.CusCode group by C.CusName order by C.CusName", SqlServerFixture.Tran)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("Anand", dt.Rows(0)("CusName"))
        Assert.Equal(30D, CDec(dt.Rows(1)("Bal")))
    End Sub

    <Fact>
    Public Sub PlusJoinsStringsAndAddsNumbers()
        ' Kumar's NULL Cell makes his whole concatenation NULL. '0' + Cell joins two strings
        ' rather than adding numbers.
        Dim dt = Table("select CusName + '-' + Cell J, Amount + 1 N, '0' + Cell Z from Customer where CusCode in (1,2) order by CusCode")
        Assert.Equal("Ravi-98400", dt.Rows(0)("J"))
        Assert.Equal(DBNull.Value, dt.Rows(1)("J"))
        Assert.Equal(101.5D, CDec(dt.Rows(0)("N")))
        Assert.Equal("098400", dt.Rows(0)("Z"))
    End Sub

    <Fact>
    Public Sub PlusAddsATimeStringToADate()
        ' As FrmSalesTimeBySummary filters on rdate+uptime: the string is read as a time of day.
        Dim dt = Table("select RDate + '14:5:9' T, '10:30' + RDate U, (select count(*) from Outstanding where RDate + '10:30' between '10/Jun/2025   10:00  AM' and '10/Jun/2025   11:00  AM') C, RDate + Transfered W from Outstanding where RecIss='I'", SqlServerFixture.Tran)
        Assert.Equal(New DateTime(2025, 6, 10, 14, 5, 9), dt.Rows(0)("T"))
        Assert.Equal(New DateTime(2025, 6, 10, 10, 30, 0), dt.Rows(0)("U"))
        Assert.Equal(1, Convert.ToInt32(dt.Rows(0)("C")))
        Assert.Equal(DBNull.Value, dt.Rows(0)("W"))
    End Sub

    <Fact>
    Public Sub ConvertAndCast()
        ' Customer 1's JDate is 9 June. Style 106 gives "09 Jun 2025", and the REPLACE turns its
        ' spaces into slashes. DATENAME's "June" is cut to "Jun" by VARCHAR(3). CAST to int drops
        ' the fraction of 100.5, and style 113 cut to 11 characters keeps only the date.
        Dim r = Table("select CONVERT(varchar, JDate, 103) A, CONVERT(VARCHAR(10), JDate, 103) B, REPLACE(CONVERT(VARCHAR(11), JDate, 106), ' ', '/') C, CONVERT(VARCHAR(3), DATENAME(MM, JDate), 100) + '-' + cast(Year(JDate) as CHAR(4)) D, cast(Amount as decimal(15,2)) E, cast(Amount as int) F, cast(CusCode as varchar(10)) G, CONVERT(VARCHAR(11), JDate, 113) H, cast(9999999999 as decimal(20,5)) I from Customer where CusCode=1").Rows(0)
        Assert.Equal("09/06/2025", r("A"))
        Assert.Equal("09/06/2025", r("B"))
        Assert.Equal("09/Jun/2025", r("C"))
        Assert.Equal("Jun-2025", r("D"))
        Assert.Equal(100.5D, CDec(r("E")))
        Assert.Equal(100L, Convert.ToInt64(r("F")))
        Assert.Equal("1", r("G"))
        Assert.Equal("09 Jun 2025", r("H"))
        ' A decimal whose low 32 bits have the top bit set (as the customer screens' sort key).
        Assert.Equal(9999999999D, CDec(r("I")))
    End Sub

    <Fact>
    Public Sub DateLiteralsCompareWithDateColumns()
        ' Rows dated 1 June and 10 June are on or before 10 June, which makes 2. Only the 10 June
        ' row is both inside the range and an 'I'.
        Assert.Equal(2, Convert.ToInt32(Scalar("select count(*) from Outstanding where RDate<='10/Jun/2025'", SqlServerFixture.Tran)))
        Assert.Equal(1, Convert.ToInt32(Scalar("select count(*) from Outstanding where RDate between '02/Jun/2025' and '30/Jun/2025' and RecIss='I'", SqlServerFixture.Tran)))
        ' '' read as a date is 1900-01-01, so ISNULL(date,'')<>'' finds the rows that have a date.
        Assert.Equal(1, Convert.ToInt32(Scalar("select count(*) from Outstanding where isnull(SRDate,'')<>''", SqlServerFixture.Tran)))
    End Sub

    <Fact>
    Public Sub DateFunctions()
        ' Two months after 9 June is 9 August, and 1 June to 9 June is 8 days. DATEDIFF(m) counts
        ' month boundaries crossed, March to June, so the answer is 3 even though less than three
        ' full months pass. The last column shows that year() reads a date string.
        Dim r = Table("select getdate() N, DATEADD(M, 2, JDate) A, datediff(day,'01/Jun/2025',JDate) B, DATEDIFF(m, '20/Mar/2025', JDate) C, DATENAME(weekday, JDate) D, month(JDate) E, year('31/Dec/2024') F from Customer where CusCode=1").Rows(0)
        Assert.IsType(Of DateTime)(r("N"))
        Assert.Equal(New DateTime(2025, 8, 9), r("A"))
        Assert.Equal(8, Convert.ToInt32(r("B")))
        Assert.Equal(3, Convert.ToInt32(r("C")))
        Assert.Equal("Monday", r("D"))
        Assert.Equal(6, Convert.ToInt32(r("E")))
        Assert.Equal(2024, Convert.ToInt32(r("F")))
    End Sub

    <Fact>
    Public Sub StringAndNumberFunctions()
        ' LEN ignores trailing spaces, giving 2. CHARINDEX finds '/' at position 3, so SUBSTRING
        ' takes 2 characters, "10". ROUND(2.456,2) gives 2.46 and FLOOR(2.9) gives 2.
        Dim r = Table("select len('ab  ') A, right('12345',2) B, substring('10/25',1,CHARINDEX('/','10/25')-1) C, ltrim('  x') D, replace('a-b','-','/') E, round(2.456,2) F, floor(2.9) G, ISNUMERIC('12.5') H, ISNUMERIC('ab') I, ISDATE('09/Jun/2025') J, ISDATE('xyz') K").Rows(0)
        Assert.Equal(2, Convert.ToInt32(r("A")))
        Assert.Equal("45", r("B"))
        Assert.Equal("10", r("C"))
        Assert.Equal("x", r("D"))
        Assert.Equal("a/b", r("E"))
        Assert.Equal(2.46D, Convert.ToDecimal(r("F")))
        Assert.Equal(2, Convert.ToInt32(r("G")))
        Assert.Equal(1, Convert.ToInt32(r("H")))
        Assert.Equal(0, Convert.ToInt32(r("I")))
        Assert.Equal(1, Convert.ToInt32(r("J")))
        Assert.Equal(0, Convert.ToInt32(r("K")))
    End Sub

    <Fact>
    Public Sub ResultsAreTypedAsSqlServerTypesThem()
        ' Each column must reach .NET as the CLR type SqlClient maps from its SQL type. A text
        ' column must still read back as a plain string.
        Dim dt = Table("select CusCode, CusName, JDate, Amount, Active, Remarks from Customer where CusCode=1")
        Assert.Equal(GetType(Integer), dt.Columns("CusCode").DataType)
        Assert.Equal(GetType(String), dt.Columns("CusName").DataType)
        Assert.Equal(GetType(DateTime), dt.Columns("JDate").DataType)
        Assert.Equal(GetType(Decimal), dt.Columns("Amount").DataType)
        Assert.Equal(GetType(Boolean), dt.Columns("Active").DataType)
        Assert.Equal("gold", dt.Rows(0)("Remarks"))
        Assert.Equal("09/Jun/2025", Format(dt.Rows(0)("JDate"), "dd/MMM/yyyy"))
        ' The schema table tells identity and NOT NULL columns, as the ADODB stub's field attributes need.
        Using con = Open(SqlServerFixture.Tran), cmd As New SqlCommand("select * from Outstanding where 1=2", con), rdr = cmd.ExecuteReader()
            Dim schema = rdr.GetSchemaTable()
            Assert.True(CBool(schema.Rows(0)("IsIdentity")))
            Assert.False(CBool(schema.Rows(0)("AllowDBNull")))
            Assert.False(CBool(schema.Rows(1)("IsIdentity")))
            Assert.True(CBool(schema.Rows(1)("AllowDBNull")))
        End Using
    End Sub

    ' ---------------- data changes ----------------

    <Fact>
    Public Sub SelectIntoTheReportDatabase()
        ' SELECT INTO must report the rows it copied, here the two 'R' rows. The cast and the NULL
        ' column must come out as real typed columns.
        Dim target = SqlServerFixture.Rep & ".Dbo.SKOut1234"
        Exec("if exists (select * from " & SqlServerFixture.Rep & ".dbo.sysobjects where name='SKOut1234') drop table " & target, SqlServerFixture.Tran)
        Dim n = Exec("select CusCode, RDate, Amount, cast(0 as decimal(15,3)) Paid, Null Remark into " & target & " from Outstanding where RecIss='R'", SqlServerFixture.Tran)
        Assert.Equal(2, n)
        Dim dt = Table("select * from SKOut1234 order by CusCode", SqlServerFixture.Rep)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal(GetType(DateTime), dt.Columns("RDate").DataType)
        Assert.Equal(GetType(Decimal), dt.Columns("Paid").DataType)
        ' An empty string column still takes one character, and a selected identity column stays one.
        Exec("select *, '' Sele into " & SqlServerFixture.Rep & ".Dbo.SKOutAll1234 from Outstanding", SqlServerFixture.Tran)
        ' Two statements in one batch with no separator. The three copied rows keep Rno 1 to 3, so
        ' the newly inserted row must get 4.
        Exec("update SKOutAll1234 set Sele='Y' insert into SKOutAll1234 (CusCode) values (5)", SqlServerFixture.Rep)
        dt = Table("select Rno, Sele from SKOutAll1234 order by Rno", SqlServerFixture.Rep)
        Assert.Equal("Y", dt.Rows(0)("Sele"))
        Assert.Equal(4, Convert.ToInt32(dt.Rows(3)("Rno")))
    End Sub

    <Fact>
    Public Sub InsertSelectSkipsTheIdentityColumn()
        Exec("Create Table SKCusCode9001 (Rno int identity(1,1),TCusCode Decimal(20,5))", SqlServerFixture.Rep)
        ' The insert has no column list, and each row has one value, which must go to TCusCode
        ' because the identity column is skipped. The later insert therefore becomes row 3 with
        ' Rno 3.
        Exec("Insert into SKCusCode9001 Select 5 union Select 7", SqlServerFixture.Rep)
        Exec("Insert into SKCusCode9001 (TCusCode) select CusCode from " & SqlServerFixture.Main & ".dbo.Customer where CusCode=3", SqlServerFixture.Rep)
        Dim dt = Table("select * from SKCusCode9001 order by Rno", SqlServerFixture.Rep)
        Assert.Equal(3, dt.Rows.Count)
        Assert.Equal(3, Convert.ToInt32(dt.Rows(2)("Rno")))
        Assert.Equal(3D, CDec(dt.Rows(2)("TCusCode")))
    End Sub

    <Fact>
    Public Sub UpdateFromJoinsAndCommaJoins()
        Dim rep = SqlServerFixture.Rep
        ' Copies the three Outstanding rows (CusCode 1, 1, 3) with empty names and zero amounts
        ' into Rep.
        Exec("select CusCode, cast('' as varchar(50)) CusName, cast(0 as decimal(15,3)) Amount into " & rep & ".Dbo.SKUpd1234 from Outstanding", SqlServerFixture.Tran)
        ' Comma-join UPDATE ... FROM, sent from Tran with every table fully qualified. It fills
        ' the names of all three rows.
        Exec("Update " & rep & ".Dbo.SKUpd1234 set CusName=isnull(B.CusName,'') from " & rep & ".Dbo.SKUpd1234 A," & SqlServerFixture.Main & ".dbo.Customer B where A.CusCode=B.CusCode", SqlServerFixture.Tran)
        ' Update through the alias A with an inner join. Only customer 3's row gets Amount 3.25,
        ' so the customer 1 rows keep 0.
        Exec("Update A set Amount=C.Amount from SKUpd1234 A inner join " & SqlServerFixture.Main & ".dbo.Customer C on C.CusCode=A.CusCode where C.CusCode=3", rep)
        Dim dt = Table("select * from SKUpd1234 order by CusCode, CusName", rep)
        Assert.Equal("Ravi", dt.Rows(0)("CusName"))
        Assert.Equal("Anand", dt.Rows(2)("CusName"))
        Assert.Equal(3.25D, CDec(dt.Rows(2)("Amount")))
        Assert.Equal(0D, CDec(dt.Rows(0)("Amount")))
    End Sub

    <Fact>
    Public Sub UpdateFromANoLockTableIsNotBlockedByAnotherTransaction()
        ' One batch with semicolons and a multi-row VALUES list. Both target rows start with an
        ' empty Flag.
        Exec("Create Table SKNoLockT (CusCode int, Flag varchar(1)); insert into SKNoLockT values (3,''),(4,''); Create Table SKNoLockS (CusCode int)", SqlServerFixture.Tran)
        ' Another connection's open transaction has just written the row the update joins to.
        Using writer = Open(SqlServerFixture.Tran), tr = writer.BeginTransaction(), cmd As New SqlCommand("insert into SKNoLockS values (3)", writer, tr)
            cmd.ExecuteNonQuery()
            ' Exec opens its own connection while the writer's insert is still uncommitted. The
            ' NOLOCK read must see customer 3 there, so exactly one row is updated.
            Assert.Equal(1, Exec("Update SKNoLockT set Flag='Y' from SKNoLockT T, SKNoLockS S with (nolock) where S.CusCode=T.CusCode", SqlServerFixture.Tran))
            tr.Rollback()
        End Using
        ' The update was committed on its own connection, so it survives the writer's rollback.
        ' Customer 4 never matched.
        Assert.Equal("Y", Scalar("select Flag from SKNoLockT where CusCode=3", SqlServerFixture.Tran))
        Assert.Equal("", Scalar("select Flag from SKNoLockT where CusCode=4", SqlServerFixture.Tran))
    End Sub

    <Fact>
    Public Sub ParameterizedQuery()
        ' 'ravi' must match 'Ravi' in a case-insensitive comparison, and the string @Date must
        ' compare as a date. Anand's NULL JDate and Kumar's name keep them out, so exactly one row
        ' comes back.
        Using con = Open(), cmd As New SqlCommand("select CusName, JDate from Customer where CusName=@Name and JDate<=@Date and Amount>@Amt", con)
            cmd.Parameters.AddWithValue("@Name", "ravi")
            cmd.Parameters.AddWithValue("@Date", "30/Jun/2025")
            cmd.Parameters.AddWithValue("@Amt", 10.5)
            Using rdr = cmd.ExecuteReader()
                Assert.True(rdr.Read())
                Assert.Equal("Ravi", rdr("CusName"))
                Assert.False(rdr.Read())
            End Using
        End Using
        ' The table is created and the parameterized insert runs in one batch. The string @D must
        ' be stored as a smalldatetime, and @N is sent with an explicit VarChar type.
        Using con = Open(SqlServerFixture.Rep), cmd As New SqlCommand("Create Table SKPar1234 (RDate smalldatetime, Name varchar(20)) insert into SKPar1234 values (@D, @N)", con)
            cmd.Parameters.AddWithValue("@D", "09/Jun/2025")
            cmd.Parameters.Add("@N", SqlDbType.VarChar).Value = "Ravi"
            cmd.ExecuteNonQuery()
        End Using
        Assert.Equal(New DateTime(2025, 6, 9), Scalar("select RDate from SKPar1234", SqlServerFixture.Rep))
        ' Backslashes and quotes come back as they went in, in values and in literals.
        Using con = Open(), cmd As New SqlCommand("select @Path + '|C:\x'", con)
            cmd.Parameters.AddWithValue("@Path", "D:\back\it's")
            Assert.Equal("D:\back\it's|C:\x", cmd.ExecuteScalar())
        End Using
    End Sub

    <Fact>
    Public Sub RollbackUndoesAnInsertAndCommitKeepsIt()
        ' Both transactions run on one connection. The count at the next step uses a command with
        ' no transaction, which is only allowed because the first transaction has already been
        ' rolled back.
        Using con = Open(SqlServerFixture.Tran)
            Dim trans = con.BeginTransaction()
            Dim cmd As New SqlCommand("insert into Outstanding (CusCode,Amount) values (99,1)", con, trans)
            Assert.Equal(1, cmd.ExecuteNonQuery())
            trans.Rollback()
            Assert.Equal(0, Convert.ToInt32(New SqlCommand("select count(*) from Outstanding where CusCode=99", con).ExecuteScalar()))
            trans = con.BeginTransaction()
            ' Committed on the shared fixture, so customer 3's Transfered stays 'Y' for any test
            ' that runs later. The check opens a separate connection.
            cmd = New SqlCommand("update Outstanding set Transfered='Y' where CusCode=3", con, trans)
            Assert.Equal(1, cmd.ExecuteNonQuery())
            trans.Commit()
        End Using
        Assert.Equal("Y", Scalar("select Transfered from Outstanding where CusCode=3", SqlServerFixture.Tran))
    End Sub

    ' ---------------- batches and schema ----------------

    <Fact>
    Public Sub ClearBatchesDropViewsTablesAndIndexes()
        Dim rep = SqlServerFixture.Rep
        Exec("Create Table SKClr1234 (A int)", rep)
        Exec("create view SKClrV1234 as select A from SKClr1234", rep)
        Exec("create index IX_SKClr on SKClr1234 (A)", rep)
        ' Drops @NAME as a view if it is one, otherwise as a table, through dynamic SQL. QUOTENAME
        ' brackets the name, and a name matching neither type does nothing.
        Dim clear = "declare @S nvarchar(300) if exists (select Name from .dbo.sysobjects with (nolock) where type='v' and name=@NAME) begin set @S='drop view '+quotename(@NAME) exec(@S) end else if exists (select Name from .dbo.sysobjects with (nolock) where type='u' and name=@NAME) begin set @S='drop table '+quotename(@NAME) exec(@S) end"
        ' PARSENAME(@TABLE,2) is the owner part, which is NULL for a one-part name, so ISNULL
        ' drops the prefix. The statement built here is "drop INDEX [SKClr1234].[IX_SKClr]".
        Dim clearIndex = "declare @S nvarchar(1000) if exists (select Name from .dbo.sysindexes with (nolock) where name=@NAME) begin set @S='drop INDEX '+isnull(quotename(parsename(@TABLE,2))+'.','')+quotename(parsename(@TABLE,1))+'.'+quotename(@NAME) exec(@S) end"
        Using con = Open(rep)
            Dim cmd As New SqlCommand(clearIndex, con)
            cmd.Parameters.AddWithValue("@NAME", "IX_SKClr")
            cmd.Parameters.AddWithValue("@TABLE", "SKClr1234")
            cmd.ExecuteNonQuery()
            Assert.Equal(0, Convert.ToInt32(New SqlCommand("select count(*) from sysindexes where name='IX_SKClr'", con).ExecuteScalar()))
            ' The view goes first because it selects from the table. The table's name comes twice,
            ' and the second run must find nothing and still succeed.
            For Each name In {"SKClrV1234", "SKClr1234", "SKClr1234"}
                ' A new command on each pass, because @NAME has already been added to the previous
                ' command's parameters.
                cmd = New SqlCommand(clear, con)
                cmd.Parameters.AddWithValue("@NAME", name)
                cmd.ExecuteNonQuery()
            Next
            Assert.Equal(0, Convert.ToInt32(New SqlCommand("select count(*) from sysobjects where name like 'SKClr%'", con).ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub TableAndViewDefinitions()
        Dim rep = SqlServerFixture.Rep
        Exec("Create Table SKDdl1234 (Rno int identity(1,1), RDate smalldatetime, Amt money, Txt ntext, Flag bit, Qty decimal(15,3))", rep)
        Exec("Alter Table SKDdl1234 Add Savings varchar(1)", rep)
        Exec("insert into SKDdl1234 (RDate,Amt,Txt,Flag,Qty,Savings) values ('01/Apr/2026',5,'t',1,2.5,'Y')", rep)
        ' The view unions the single inserted row with a literal row, so it has two rows. It must
        ' be dropped before the table it reads.
        Exec("create view Dbo.SKDdlV1234 as select Rno, Amt from SKDdl1234 union all select 0, 1", rep)
        Assert.Equal(2, Table("select * from SKDdlV1234", rep).Rows.Count)
        Exec("drop view SKDdlV1234", rep)
        Exec("Truncate Table SKDdl1234", rep)
        Assert.Equal(0, Convert.ToInt32(Scalar("select count(*) from SKDdl1234", rep)))
        Exec("drop table SKDdl1234", rep)
        ' 208 is SQL Server's invalid-object-name error, so it shows that the drop took effect.
        Assert.Equal(208, SqlError("select * from SKDdl1234", rep).Number)
    End Sub

    <Fact>
    Public Sub SystemObjectsDescribeTheDatabase()
        Assert.Equal(1, Convert.ToInt32(Scalar("select count(*) from sysobjects where xtype='U' and name='Customer'")))
        Assert.Equal(1, Table("Select * from Master.Dbo.SysDatabases where name='" & SqlServerFixture.Tran & "'").Rows.Count)
        Assert.NotNull(Scalar("select object_id('Customer')"))
        Exec("Create Table SKIdent1234 (Rno int identity(1,1), Name varchar(10))", SqlServerFixture.Rep)
        ' Finds identity columns through COLUMNPROPERTY over OBJECT_ID of each table name. Only
        ' Rno qualifies.
        Dim dt = Table("select COLUMN_NAME, TABLE_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_SCHEMA = 'dbo' and table_name='SKIdent1234' and COLUMNPROPERTY(object_id(TABLE_NAME), COLUMN_NAME, 'IsIdentity') = 1", SqlServerFixture.Rep)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("Rno", dt.Rows(0)("COLUMN_NAME"))
    End Sub

    <Fact>
    Public Sub BackupDatabaseWritesADump()
        Dim file = Path.Combine(Path.GetTempPath(), "obvito-backup-test.bak")
        ' Deleting any old dump first means the assertion can only pass on a file written by this
        ' run.
        If IO.File.Exists(file) Then IO.File.Delete(file)
        ' Run from master with FORMAT and NAME options. The dump is read as text, and it must hold
        ' a CREATE TABLE statement with the lower-case, backtick-quoted table name.
        Exec("BACKUP DATABASE [" & SqlServerFixture.Main & "] TO DISK = N'" & file & "' with format,name='" & SqlServerFixture.Main & ".bak'", "master")
        Assert.Contains("CREATE TABLE `customer`", IO.File.ReadAllText(file))
    End Sub

    ' ---------------- errors ----------------

    <Fact>
    Public Sub ErrorsCarrySqlServerNumbers()
        ' 208 is an unknown object, 2627 is a primary key violation (customer 1 exists) and 207 is
        ' an unknown column.
        Assert.Equal(208, SqlError("select * from NoSuchTable").Number)
        Assert.Equal(2627, SqlError("insert into Customer (CusCode,CusName) values (1,'again')").Number)
        Assert.Equal(207, SqlError("select NoSuchColumn from Customer").Number)
        ' A duplicate key ends its statement only; the rest of the batch still runs.
        Exec("Create Table SKDup1234 (K int primary key)", SqlServerFixture.Rep)
        ' The first insert succeeds, the second violates the key, and the third still runs. That
        ' leaves keys 1 and 2, so the count is 2.
        Assert.Equal(2627, SqlError("insert into SKDup1234 values (1) insert into SKDup1234 values (1) insert into SKDup1234 values (2)", SqlServerFixture.Rep).Number)
        Assert.Equal(2, Convert.ToInt32(Scalar("select count(*) from SKDup1234", SqlServerFixture.Rep)))
    End Sub
End Class
