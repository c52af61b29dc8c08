' Tests of the ADODB replacement over SqlClient: the OLE DB connection strings the code builds
' (conset SKADODBConnection, FetchCol, FetchColADODB), and reading and writing through it against
' the SQL Server replacement, which test.sh starts.
Imports System.Data.SqlClient

''' <summary>A scratch database with the CashCounter columns the voucher numbering reads.</summary>
Public Class AdodbFixture
    Public Const Db As String = "ADOTMAIN"

    ''' <summary>The string SKADODBConnection builds for the database.</summary>
    Public Shared ReadOnly OleDb As String = "Provider=SQLOLEDB;SERVER=127.0.0.1,14330;DATABASE=" & Db & ";UID=sa;Password=obvito"

    ''' <summary>
    ''' xUnit builds this fixture once for the AdodbTests class. Each build drops and recreates the
    ''' database and seeds one counter C1 with issue number 7 and a NULL DPurRecNo. The tests below
    ''' depend on both of those values.
    ''' </summary>
    Public Sub New()
        Using Con As New SqlConnection("Data Source=127.0.0.1,14330;Initial Catalog=master;User ID=sa;Password=obvito")
            Con.Open()
            ' Dropping first lets a database left over from an earlier run be replaced instead of
            ' making the create fail.
            Run(Con, "if exists (select * from Master.Dbo.SysDatabases where name='" & Db & "') drop database " & Db)
            Run(Con, "create database " & Db)
            ' The order of these columns is what the column-list asserts expect, with Rno as the
            ' identity column that the schema query leaves out.
            Run(Con, "Create Table " & Db & ".dbo.CashCounter (Rno int identity(1,1), CashCounterCode varchar(50) NULL, DPurRecNo int NULL, OutStandTransferIssueNo int NULL)")
            Run(Con, "insert into " & Db & ".dbo.CashCounter (CashCounterCode, OutStandTransferIssueNo) values ('C1', 7)")
        End Using
    End Sub

    Private Shared Sub Run(ByVal Con As SqlConnection, ByVal Sql As String)
        Using Cmd As New SqlCommand(Sql, Con)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class

Public Class AdodbTests
    Implements IClassFixture(Of AdodbFixture)

    <Theory>
    <InlineData("Provider=SQLOLEDB;SERVER=127.0.0.1,14330;DATABASE=DDDDD2627;UID=sa;Password=obvito")>
    <InlineData("provider=sqloledb;server=127.0.0.1,14330;database=DDDDD2627;uid=sa;password=obvito")>
    Public Sub OleDbConnectionStringBecomesSqlClient(ByVal OleDb As String)
        ' Reading the result back through SqlConnectionStringBuilder makes the asserts independent
        ' of key order and casing, so both spellings must map to the same keys.
        Dim Result As New SqlConnectionStringBuilder(ADODB.Connection.ToSqlClient(OleDb))
        Assert.Equal("127.0.0.1,14330", Result.DataSource)
        Assert.Equal("DDDDD2627", Result.InitialCatalog)
        Assert.Equal("sa", Result.UserID)
        Assert.Equal("obvito", Result.Password)
        Assert.DoesNotContain("provider", Result.ConnectionString.ToLowerInvariant())
    End Sub

    Private Shared Function OpenConnection() As ADODB.Connection
        Dim Con As New ADODB.Connection
        Con.ConnectionString = AdodbFixture.OleDb
        Con.Open()
        Return Con
    End Function

    ''' <summary>
    ''' Returns the field's Value untouched as Object, so callers convert it themselves; an empty
    ''' result fails here on BOF instead of later on a missing row.
    ''' </summary>
    Private Shared Function IssueNo(ByVal Con As ADODB.Connection) As Object
        Dim Rs As New ADODB.Recordset
        Rs.Open("Select * from CashCounter where cashcountercode='C1'", Con)
        Assert.False(Rs.BOF)
        IssueNo = Rs.Fields("OutStandTransferIssueNo").Value
        Rs.Close()
    End Function

    <Fact>
    Public Sub VoucherNumberIsReadAndWrittenInsideTheTransaction()
        ' As FrmOutStandingsTransfer saves: read the counter's number, write number + 1, and
        ' commit or roll back with the rest of the bill.
        Dim Con = OpenConnection()
        ' 1 and 0 are the ADODB open and closed states.
        Assert.Equal(1, Con.State)
        Con.BeginTrans()
        ' The read on the same connection sees 7 inside the transaction, so NextNo is 8.
        Dim NextNo As Integer = IssueNo(Con) + 1
        Con.Execute("Update Cashcounter set OutStandTransferIssueNo=" & NextNo & "  where cashcountercode='C1'")
        Assert.Equal(8, CInt(IssueNo(Con)))
        Con.RollbackTrans()
        ' After the rollback the uncommitted 8 is gone and the seeded 7 is back.
        Assert.Equal(7, CInt(IssueNo(Con)))
        Con.BeginTrans()
        Con.Execute("Update Cashcounter set OutStandTransferIssueNo=8 where cashcountercode='C1'")
        Con.CommitTrans()
        Con.Close()
        Assert.Equal(0, Con.State)
        ' A fresh connection shows that the committed 8 outlived the closed one.
        Dim Again = OpenConnection()
        Assert.Equal(8, CInt(IssueNo(Again)))
        ' Putting 7 back keeps the other tests of this fixture starting from the seeded number.
        Again.Execute("Update Cashcounter set OutStandTransferIssueNo=7 where cashcountercode='C1'")
        Again.Close()
    End Sub

    <Fact>
    Public Sub NullReadsAsDBNullAndNoRowsIsBofAndEof()
        Dim Con = OpenConnection()
        Dim Rs As New ADODB.Recordset
        ' frmWornOutInWard reads the highest DPurRecNo, which is NULL while none is set.
        Rs.Open("Select max(DPurRecNo) DPurRecNo from CashCounter ", Con)
        Assert.False(Rs.BOF)
        ' MAX over only NULLs still yields one row, so BOF is false and the value arrives as
        ' DBNull.Value, not Nothing.
        Assert.True(Rs.Fields("DPurRecNo").Value Is DBNull.Value)
        Rs.Close()
        ' FetchCol asks for no rows to list the columns.
        Rs.Open("select * from CashCounter with (nolock)  where 1=2", Con)
        Assert.True(Rs.BOF)
        Assert.True(Rs.EOF)
        Dim Names As New List(Of String)
        For Each F As ADODB.Field In Rs.Fields
            Names.Add(F.Name)
        Next
        Assert.Equal({"Rno", "CashCounterCode", "DPurRecNo", "OutStandTransferIssueNo"}, Names)
        ' With no current row, reading a field's Value throws InvalidOperationException.
        Assert.Throws(Of InvalidOperationException)(Function() Rs.Fields("Rno").Value)
        Con.Close()
    End Sub

    <Fact>
    Public Sub ColumnListIsWalkedToTheEnd()
        ' FetchCol with type 1: the non-identity columns from INFORMATION_SCHEMA, row by row.
        Dim Con = OpenConnection()
        Dim Rs As New ADODB.Recordset
        ' Client-side, static and batch-optimistic are the settings the FetchCol path opens with;
        ' the test checks that they are accepted.
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs.CursorType = ADODB.CursorTypeEnum.adOpenStatic
        Rs.LockType = ADODB.LockTypeEnum.adLockBatchOptimistic
        Rs.Open("select COLUMN_NAME, TABLE_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_SCHEMA = 'dbo' and table_name='CashCounter' and COLUMNPROPERTY(object_id(TABLE_NAME), COLUMN_NAME, 'IsIdentity') <> 1 ", Con)
        Dim List As String = ""
        If Not Rs.BOF Then Rs.MoveFirst()
        While Not Rs.EOF
            ' The field is looked up as column_Name while the query returns COLUMN_NAME, so the
            ' lookup must ignore case.
            List = List & Rs.Fields("column_Name").Value & ","
            Rs.MoveNext()
        End While
        Assert.Equal("CashCounterCode,DPurRecNo,OutStandTransferIssueNo,", List)
        ' Moving past EOF throws instead of staying on EOF.
        Assert.Throws(Of InvalidOperationException)(Sub() Rs.MoveNext())
        ' State is tested as a Boolean, where any nonzero value counts as open.
        If Rs.State Then Rs.Close()
        If Con.State Then Con.Close()
        Assert.Equal(0, Rs.State)
    End Sub
End Class
