' Tests of the ADODB replacement over SqlClient: the OLE DB connection strings the code builds
' (conset SKADODBConnection, FetchCol, FetchColADODB) and reading through it.
Imports System.Data.SqlClient

Public Class AdodbTests

    <Theory>
    <InlineData("Provider=SQLOLEDB;SERVER=127.0.0.1,14330;DATABASE=DDDDD2627;UID=sa;Password=obvito")>
    <InlineData("provider=sqloledb;server=127.0.0.1,14330;database=DDDDD2627;uid=sa;password=obvito")>
    Public Sub OleDbConnectionStringBecomesSqlClient(ByVal OleDb As String)
        Dim Result As New SqlConnectionStringBuilder(ADODB.Connection.ToSqlClient(OleDb))
        Assert.Equal("127.0.0.1,14330", Result.DataSource)
        Assert.Equal("DDDDD2627", Result.InitialCatalog)
        Assert.Equal("sa", Result.UserID)
        Assert.Equal("obvito", Result.Password)
        Assert.DoesNotContain("provider", Result.ConnectionString.ToLowerInvariant())
    End Sub
End Class
