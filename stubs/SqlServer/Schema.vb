' Part of the SQL Server replacement (stubs/SqlServer): the MariaDB functions the translated SQL
' calls (database obvito_tsql), and a cache of column types read from MariaDB's information_schema.
Imports MySqlConnector

Public Module HelperFunctions
    Public Const Db As String = "obvito_tsql"

    ' Each statement is run as it stands; the functions are created again at every start.
    Private ReadOnly Statements As String() = {
        "CREATE DATABASE IF NOT EXISTS obvito_tsql",
        "CREATE DATABASE IF NOT EXISTS master",
        "CREATE OR REPLACE FUNCTION obvito_tsql.todate(s VARCHAR(200)) RETURNS DATETIME(3) DETERMINISTIC
BEGIN
  DECLARE t VARCHAR(200);
  DECLARE d DATETIME(3);
  IF s IS NULL THEN RETURN NULL; END IF;
  SET t = TRIM(s);
  IF t = '' THEN RETURN '1900-01-01 00:00:00'; END IF;
  IF t REGEXP '^[0-9]{1,2}[-/ ][A-Za-z]{3,9}[-/ ][0-9]{4}' THEN
    SET t = REPLACE(REPLACE(t, '-', '/'), ' ', '/');
    SET t = REGEXP_REPLACE(t, '^([0-9]+/[A-Za-z]+/[0-9]+)/', '\\1 ');
    SET d = STR_TO_DATE(t, '%d/%b/%Y %H:%i:%s.%f');
    IF d IS NULL THEN SET d = STR_TO_DATE(t, '%d/%b/%Y %H:%i:%s'); END IF;
    IF d IS NULL THEN SET d = STR_TO_DATE(t, '%d/%b/%Y %h:%i:%s %p'); END IF;
    IF d IS NULL THEN SET d = STR_TO_DATE(t, '%d/%b/%Y %H:%i'); END IF;
    IF d IS NULL THEN SET d = STR_TO_DATE(t, '%d/%b/%Y %h:%i %p'); END IF;
    IF d IS NULL THEN SET d = STR_TO_DATE(t, '%d/%b/%Y'); END IF;
    IF d IS NULL THEN SET d = STR_TO_DATE(t, '%d/%M/%Y'); END IF;
    RETURN d;
  END IF;
  IF t REGEXP '^[0-9]{4}-[0-9]{1,2}-[0-9]{1,2}' THEN RETURN CAST(t AS DATETIME(3)); END IF;
  IF t REGEXP '^[0-9]{1,2}:[0-9]{1,2}' THEN
    SET t = CONCAT('1900-01-01 ', t);
    SET d = STR_TO_DATE(t, '%Y-%m-%d %h:%i:%s %p');
    IF d IS NULL THEN SET d = STR_TO_DATE(t, '%Y-%m-%d %h:%i %p'); END IF;
    IF d IS NULL THEN SET d = STR_TO_DATE(t, '%Y-%m-%d %H:%i:%s'); END IF;
    RETURN d;
  END IF;
  IF t REGEXP '^[0-9]{8}$' THEN RETURN STR_TO_DATE(t, '%Y%m%d'); END IF;
  IF t REGEXP '^[0-9]{1,2}/[0-9]{1,2}/[0-9]{4}' THEN
    SET d = STR_TO_DATE(t, '%m/%d/%Y %H:%i:%s');
    IF d IS NULL THEN SET d = STR_TO_DATE(t, '%m/%d/%Y %h:%i:%s %p'); END IF;
    IF d IS NULL THEN SET d = STR_TO_DATE(t, '%m/%d/%Y'); END IF;
    RETURN d;
  END IF;
  IF t REGEXP '^[A-Za-z]{3,9} +[0-9]{1,2},? +[0-9]{4}' THEN
    SET t = REGEXP_REPLACE(REPLACE(t, ',', ''), ' +', ' ');
    SET d = STR_TO_DATE(t, '%b %e %Y %l:%i%p');
    IF d IS NULL THEN SET d = STR_TO_DATE(t, '%b %e %Y %H:%i:%s'); END IF;
    IF d IS NULL THEN SET d = STR_TO_DATE(t, '%b %e %Y'); END IF;
    RETURN d;
  END IF;
  RETURN NULL;
END",
        "CREATE OR REPLACE FUNCTION obvito_tsql.objid(db VARCHAR(64), n VARCHAR(64)) RETURNS INT DETERMINISTIC
RETURN CRC32(CONCAT(LOWER(db), '.', LOWER(n))) DIV 2",
        "CREATE OR REPLACE FUNCTION obvito_tsql.object_id(db VARCHAR(64), n VARCHAR(400)) RETURNS INT READS SQL DATA
BEGIN
  DECLARE parts INT;
  DECLARE d VARCHAR(64);
  DECLARE t VARCHAR(64);
  IF n IS NULL THEN RETURN NULL; END IF;
  SET n = REPLACE(REPLACE(REPLACE(n, '[', ''), ']', ''), '`', '');
  SET parts = LENGTH(n) - LENGTH(REPLACE(n, '.', '')) + 1;
  SET t = SUBSTRING_INDEX(n, '.', -1);
  SET d = IF(parts >= 3, SUBSTRING_INDEX(SUBSTRING_INDEX(n, '.', -3), '.', 1), '');
  IF d = '' THEN SET d = db; END IF;
  IF EXISTS (SELECT 1 FROM information_schema.TABLES WHERE TABLE_SCHEMA = d AND TABLE_NAME = t) THEN
    RETURN obvito_tsql.objid(d, t);
  END IF;
  RETURN NULL;
END",
        "CREATE OR REPLACE FUNCTION obvito_tsql.isidentity(db VARCHAR(64), id INT, col VARCHAR(64)) RETURNS INT READS SQL DATA
RETURN (SELECT COUNT(*) FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = db AND obvito_tsql.objid(TABLE_SCHEMA, TABLE_NAME) = id AND COLUMN_NAME = col AND EXTRA LIKE '%auto_increment%')",
        "CREATE OR REPLACE FUNCTION obvito_tsql.parsename(s VARCHAR(1000), n INT) RETURNS VARCHAR(1000) DETERMINISTIC
BEGIN
  DECLARE parts INT;
  IF s IS NULL THEN RETURN NULL; END IF;
  SET parts = LENGTH(s) - LENGTH(REPLACE(s, '.', '')) + 1;
  IF n < 1 OR n > parts THEN RETURN NULL; END IF;
  SET s = SUBSTRING_INDEX(SUBSTRING_INDEX(s, '.', -n), '.', 1);
  SET s = REPLACE(REPLACE(s, '[', ''), ']', '');
  IF s = '' THEN RETURN NULL; END IF;
  RETURN s;
END",
        "CREATE OR REPLACE FUNCTION obvito_tsql.isnumeric(s VARCHAR(1000)) RETURNS INT DETERMINISTIC
RETURN IF(TRIM(s) REGEXP '^[-+]?[$]?([0-9][0-9,]*([.][0-9]*)?|[.][0-9]+)([eEdD][-+]?[0-9]+)?$', 1, 0)"
    }

    Public Sub Install(cs As String)
        Using c As New MySqlConnection(cs)
            c.Open()
            For Each s In Statements
                Using cmd As New MySqlCommand("SET SESSION sql_mode='NO_ENGINE_SUBSTITUTION'", c)
                    cmd.ExecuteNonQuery()
                End Using
                Using cmd As New MySqlCommand(s, c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub
End Module

''' <summary>One column of a MariaDB table, as the translation needs it.</summary>
Public Class ColInfo
    Public Name As String
    Public DataType As String
    Public ColumnType As String
    Public Kind As Kind
    Public Identity As Boolean
End Class

''' <summary>Column lists per table, read from information_schema and dropped whenever a schema changes.</summary>
Public Class SchemaCache
    Private Shared _version As Integer
    Private _seen As Integer = -1
    Private ReadOnly _s As Session
    Private ReadOnly _tables As New Dictionary(Of String, List(Of ColInfo))(StringComparer.OrdinalIgnoreCase)

    Public Sub New(s As Session)
        _s = s
    End Sub

    Public Shared Sub Bump()
        Threading.Interlocked.Increment(_version)
    End Sub

    Public Shared Function KindOf(dataType As String) As Kind
        Select Case dataType.ToLowerInvariant()
            Case "int", "bigint", "smallint", "tinyint", "mediumint", "bit", "year" : Return Kind.Int
            Case "decimal", "double", "float", "numeric" : Return Kind.Num
            Case "date", "datetime", "timestamp" : Return Kind.Dt
            Case "char", "varchar", "text", "tinytext", "mediumtext", "longtext", "enum", "set", "time" : Return Kind.Str
            Case Else : Return Kind.Unknown
        End Select
    End Function

    ''' <summary>The columns of db.table in order, or Nothing when there is no such table.</summary>
    Public Function Columns(db As String, table As String) As List(Of ColInfo)
        If _seen <> _version Then
            _tables.Clear()
            _seen = _version
        End If
        If String.IsNullOrEmpty(db) Then db = _s.CurrentDb
        Dim key = db & "." & table
        Dim cols As List(Of ColInfo) = Nothing
        If _tables.TryGetValue(key, cols) Then Return cols
        cols = New List(Of ColInfo)
        Using c As New MySqlCommand("SELECT COLUMN_NAME, DATA_TYPE, EXTRA, COLUMN_TYPE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA=@db AND TABLE_NAME=@t ORDER BY ORDINAL_POSITION", _s.Connection)
            c.Parameters.AddWithValue("@db", db.ToLowerInvariant())
            c.Parameters.AddWithValue("@t", table.ToLowerInvariant())
            Using r = c.ExecuteReader()
                While r.Read()
                    cols.Add(New ColInfo With {.Name = r.GetString(0), .DataType = r.GetString(1), .Kind = KindOf(r.GetString(1)),
                             .Identity = r.GetString(2).Contains("auto_increment", StringComparison.OrdinalIgnoreCase), .ColumnType = r.GetString(3)})
                End While
            End Using
        End Using
        If cols.Count = 0 Then cols = Nothing
        _tables(key) = cols
        Return cols
    End Function
End Class

''' <summary>BACKUP DATABASE [db] TO DISK = N'path': writes a mariadb-dump of that database to the file.</summary>
Public Module Backup
    Public Sub Run(st As Microsoft.SqlServer.TransactSql.ScriptDom.BackupDatabaseStatement, s As Session, vars As Dictionary(Of String, SqlVar))
        Dim db = NameOrValue(st.DatabaseName, vars)
        ' Only the first device is written, where SQL Server stripes the backup across every
        ' listed device.
        If st.Devices.Count = 0 Then Throw New TsqlException(3206, "No entry in sysdevices for backup device. Update sysdevices and rerun statement.")
        Dim path = ValueOf(st.Devices(0).PhysicalDevice, vars)
        path = path.Replace("\"c, "/"c)
        ' Backslashes become slashes and a drive letter is dropped, so C:\Bk\db.bak is written as
        ' /Bk/db.bak from this machine's root.
        If path.Length >= 2 AndAlso path(1) = ":"c Then path = path.Substring(2)
        Dim dir = IO.Path.GetDirectoryName(path)
        If Not String.IsNullOrEmpty(dir) Then Directory.CreateDirectory(dir)
        Dim exists = s.Scalar("SELECT COUNT(*) FROM information_schema.SCHEMATA WHERE SCHEMA_NAME=@bkdb", New Dictionary(Of String, SqlVar) From {{"@bkdb", New SqlVar With {.Value = db.ToLowerInvariant()}}})
        If Convert.ToInt32(exists) = 0 Then Throw New TsqlException(911, $"Database '{db}' does not exist. Make sure that the name is entered correctly.")
        ' The file is a plain SQL script from mariadb-dump, not a SQL Server backup set, so SQL
        ' Server's RESTORE cannot read it.
        Dim psi As New ProcessStartInfo("mariadb-dump") With {.RedirectStandardError = True, .UseShellExecute = False}
        For Each a In {"--host=" & Program.MariaHost, "--port=" & Program.MariaPort, "--user=" & Program.MariaUser,
                       "--password=" & Program.MariaPassword, "--single-transaction", "--routines",
                       "--result-file=" & path, db.ToLowerInvariant()}
            psi.ArgumentList.Add(a)
        Next
        Using p = Process.Start(psi)
            Dim err = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New TsqlException(3013, "BACKUP DATABASE is terminating abnormally. " & err)
        End Using
    End Sub

    Private Function NameOrValue(v As Microsoft.SqlServer.TransactSql.ScriptDom.IdentifierOrValueExpression, vars As Dictionary(Of String, SqlVar)) As String
        If v.Identifier IsNot Nothing Then Return v.Identifier.Value
        Return ValueOf(v.ValueExpression, vars)
    End Function

    Private Function ValueOf(e As Microsoft.SqlServer.TransactSql.ScriptDom.ScalarExpression, vars As Dictionary(Of String, SqlVar)) As String
        If TypeOf e Is Microsoft.SqlServer.TransactSql.ScriptDom.Literal Then Return CType(e, Microsoft.SqlServer.TransactSql.ScriptDom.Literal).Value
        If TypeOf e Is Microsoft.SqlServer.TransactSql.ScriptDom.VariableReference Then
            Dim v As SqlVar = Nothing
            ' A variable that is not declared falls through to error 102, where SQL Server reports
            ' error 137, that the scalar variable must be declared.
            If vars.TryGetValue(CType(e, Microsoft.SqlServer.TransactSql.ScriptDom.VariableReference).Name, v) Then Return Convert.ToString(v.Value)
        End If
        Throw New TsqlException(102, "Incorrect syntax near BACKUP.")
    End Function
End Module
