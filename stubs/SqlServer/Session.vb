' Part of the SQL Server replacement (stubs/SqlServer): one client connection. It answers PRELOGIN
' and LOGIN7, runs SQL batches, sp_executesql calls and transaction-manager requests, and hands each
' statement, translated by Translator, on to its own MariaDB connection.
Imports System.Net.Sockets
Imports Microsoft.SqlServer.TransactSql.ScriptDom
Imports MySqlConnector

''' <summary>An error to send to the client as an ERROR token with a SQL Server number.</summary>
Public Class TsqlException
    Inherits Exception
    Public ReadOnly Number As Integer
    Public ReadOnly Severity As Byte
    Public Sub New(number As Integer, message As String, Optional severity As Byte = 16)
        MyBase.New(message)
        Me.Number = number
        Me.Severity = severity
    End Sub
End Class

''' <summary>The kinds of value the translation tells apart.</summary>
Public Enum Kind
    Unknown
    Str
    Int
    Num
    Dt
End Enum

Public Class SqlVar
    Public Value As Object
    Public Kind As Kind
End Class

Public Class Session
    Private ReadOnly _client As TcpClient
    Private _tds As TdsStream
    Private _w As TdsWriter
    Public Connection As MySqlConnection
    Public CurrentDb As String = "master"
    Private _loginDb As String = "master"
    Private _inTran As Boolean
    Private _tranId As Long
    Private Shared _nextTranId As Long = 1

    ' Output state of the request being answered.
    Private _rpc As Boolean
    Private _pending As Boolean
    Private _pendStatus As Integer, _pendCmd As Integer, _pendCount As Long

    Public ReadOnly Columns As New SchemaCache(Me)

    Public Sub New(client As TcpClient)
        _client = client
    End Sub

    Public Sub Run()
        Try
            _client.NoDelay = True
            _tds = New TdsStream(_client.GetStream())
            _w = New TdsWriter(_tds)
            ' A reader thread takes the client's messages, so that an attention or a closed
            ' connection can stop the MariaDB query that is running.
            Dim reader As New Threading.Thread(AddressOf ReadLoop) With {.IsBackground = True}
            reader.Start()
            Do
                Dim msg = _inbox.Take()
                If msg.Data Is Nothing Then Exit Do
                Dim type = msg.Type, status = msg.Status, data = msg.Data
                If (status And StatusResetConnection) <> 0 Then ResetSession((status And StatusResetSkipTran) <> 0)
                Select Case type
                    Case PktPrelogin : PreLogin()
                    Case PktLogin7
                        If Not Login(data) Then Exit Do
                    Case PktSqlBatch
                        Dim r As New TdsReader(data)
                        r.SkipAllHeaders()
                        Dim sql = Encoding.Unicode.GetString(data, r.Pos, data.Length - r.Pos)
                        Request(sql, New Dictionary(Of String, SqlVar)(StringComparer.OrdinalIgnoreCase), False)
                    Case PktRpc : Rpc(data)
                    Case PktTransMgr : TransMgr(data)
                    Case PktAttention
                        _attention = False
                        _w.Done(&HFD, DoneAttn, CmdOther, 0)
                        _w.EndMessage()
                    Case Else
                        Exit Do
                End Select
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As Exception
            Console.Error.WriteLine("session: " & ex.ToString())
        Finally
            Try
                If Connection IsNot Nothing Then
                    If _inTran Then Exec("ROLLBACK")
                    Connection.Dispose()
                End If
            Catch
            End Try
            _client.Close()
        End Try
    End Sub

    Private ReadOnly _inbox As New Concurrent.BlockingCollection(Of (Type As Byte, Status As Byte, Data As Byte()))
    Private _running As MySqlCommand
    Private _attention As Boolean

    Private Sub ReadLoop()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim data = _tds.ReadMessage(type, status)
                If data Is Nothing OrElse type = PktAttention Then
                    _attention = True
                    Try
                        _running?.Cancel()
                    Catch
                    End Try
                End If
                _inbox.Add((type, status, data))
                If data Is Nothing Then Exit Do
            Loop
        Catch
            _attention = True
            Try
                _running?.Cancel()
            Catch
            End Try
            _inbox.Add((0, 0, Nothing))
        End Try
    End Sub

    ' ---------------- login ----------------

    Private Sub PreLogin()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS, then the terminator.
        Dim opts As New List(Of (Byte, Byte()))
        opts.Add((0, New Byte() {11, 0, 0, 0, 0, 0}))
        opts.Add((1, New Byte() {2}))
        opts.Add((2, New Byte() {0}))
        opts.Add((3, New Byte() {0, 0, 0, 0}))
        opts.Add((4, New Byte() {0}))
        Dim headerLen = opts.Count * 5 + 1
        Dim ms As New MemoryStream()
        Dim offset = headerLen
        For Each o In opts
            ms.WriteByte(o.Item1)
            ms.WriteByte(CByte(offset >> 8)) : ms.WriteByte(CByte(offset And &HFF))
            ms.WriteByte(0) : ms.WriteByte(CByte(o.Item2.Length))
            offset += o.Item2.Length
        Next
        ms.WriteByte(&HFF)
        For Each o In opts
            ms.Write(o.Item2, 0, o.Item2.Length)
        Next
        _w.Bytes(ms.ToArray())
        _w.EndMessage()
    End Sub

    Private Function Field(r As TdsReader, at As Integer) As String
        Dim off = BitConverter.ToUInt16(r.Data, at)
        Dim len = BitConverter.ToUInt16(r.Data, at + 2)
        If len = 0 Then Return ""
        Return Encoding.Unicode.GetString(r.Data, off, len * 2)
    End Function

    Private Function Login(data As Byte()) As Boolean
        Dim r As New TdsReader(data)
        Dim packetSize = BitConverter.ToInt32(data, 8)
        Dim user = Field(r, 40)
        Dim pwOff = BitConverter.ToUInt16(data, 44)
        Dim pwLen = BitConverter.ToUInt16(data, 46)
        Dim pw(pwLen * 2 - 1) As Byte
        For i = 0 To pwLen * 2 - 1
            Dim b = data(pwOff + i) Xor &HA5
            pw(i) = CByte(((b << 4) Or (b >> 4)) And &HFF)
        Next
        Dim password = Encoding.Unicode.GetString(pw)
        Dim db = Field(r, 68)
        If Not String.Equals(user, Program.User, StringComparison.OrdinalIgnoreCase) OrElse password <> Program.Password Then
            _w.ErrorToken(18456, 1, 14, $"Login failed for user '{user}'.", Program.ServerName, 1)
            _w.Done(&HFD, DoneError, CmdOther, 0)
            _w.EndMessage()
            Return False
        End If
        If db = "" Then db = "master"
        Try
            Connection = New MySqlConnection(Program.MariaDb)
            Connection.Open()
            Exec("SET NAMES utf8mb4 COLLATE utf8mb4_unicode_ci")
            Exec("SET SESSION sql_mode='NO_ENGINE_SUBSTITUTION,NO_BACKSLASH_ESCAPES'")
            ' SQL Server starts each session at READ COMMITTED, but here every session reads
            ' uncommitted data from the start, and the SET TRANSACTION ISOLATION LEVEL statements
            ' handled below do not change that.
            Exec("SET SESSION TRANSACTION ISOLATION LEVEL READ UNCOMMITTED")
            Connection.ChangeDatabase(db.ToLowerInvariant())
        Catch ex As MySqlException
            _w.ErrorToken(4060, 1, 11, $"Cannot open database ""{db}"" requested by the login. The login failed.", Program.ServerName, 1)
            _w.ErrorToken(18456, 1, 14, $"Login failed for user '{user}'.", Program.ServerName, 1)
            _w.Done(&HFD, DoneError, CmdOther, 0)
            _w.EndMessage()
            Return False
        End Try
        CurrentDb = db : _loginDb = db
        If packetSize < 512 OrElse packetSize > 32767 Then packetSize = 4096
        ' After a login SQL Server also sends informational messages that name the new database
        ' context and language, but this stub sends only the ENVCHANGE tokens.
        _w.EnvChange(1, db, "master")
        _w.EnvChangeBinary(7, Collation, Array.Empty(Of Byte)())
        ' The language is always us_english here, whatever language the LOGIN7 record asks for,
        ' while SQL Server switches to the requested one.
        _w.EnvChange(2, "us_english", "")
        _w.LoginAck("Microsoft SQL Server")
        _w.EnvChange(4, packetSize.ToString(), "4096")
        _w.Done(&HFD, DoneFinal, CmdOther, 0)
        _w.EndMessage()
        _tds.PacketSize = packetSize
        Return True
    End Function

    ''' <summary>
    ''' SQL Server's connection reset also drops temporary tables and restores SET options and the
    ''' language, but this one only rolls back an open transaction (unless the client asked to keep
    ''' it) and returns to the login database.
    ''' </summary>
    Private Sub ResetSession(skipTran As Boolean)
        If Connection Is Nothing Then Return
        If _inTran AndAlso Not skipTran Then
            Exec("ROLLBACK")
            _inTran = False
        End If
        If Not String.Equals(CurrentDb, _loginDb, StringComparison.OrdinalIgnoreCase) Then
            Connection.ChangeDatabase(_loginDb.ToLowerInvariant())
            CurrentDb = _loginDb
        End If
    End Sub

    Public Sub Exec(sql As String)
        Using c As New MySqlCommand(sql, Connection)
            c.ExecuteNonQuery()
        End Using
    End Sub

    ' ---------------- transactions ----------------

    Private Sub TransMgr(data As Byte())
        Dim r As New TdsReader(data)
        r.SkipAllHeaders()
        Dim req = r.U16()
        Try
            Select Case req
                Case 5 ' begin
                    BeginTran()
                Case 7, 8 ' commit, rollback
                    Dim name = r.BVarChar()
                    Dim flags = If(r.AtEnd, 0, r.U8())
                    Dim old = BitConverter.GetBytes(_tranId)
                    If _inTran Then Exec(If(req = 7, "COMMIT", "ROLLBACK"))
                    _inTran = False
                    _w.EnvChangeBinary(CByte(If(req = 7, 9, 10)), Array.Empty(Of Byte)(), old)
                    If (flags And 1) <> 0 Then BeginTran()
                Case 9 ' save point
                    Dim name = r.BVarChar()
                    Exec("SAVEPOINT `" & name.Replace("`", "") & "`")
                Case Else
                    ' DTC requests: nothing to do here.
            End Select
            _w.Done(&HFD, DoneFinal, CmdOther, 0)
        Catch ex As MySqlException
            SendError(ex)
            _w.Done(&HFD, DoneError, CmdOther, 0)
        End Try
        _w.EndMessage()
    End Sub

    Private Sub BeginTran()
        Exec("START TRANSACTION")
        _inTran = True
        _tranId = Threading.Interlocked.Increment(_nextTranId)
        _w.EnvChangeBinary(8, BitConverter.GetBytes(_tranId), Array.Empty(Of Byte)())
    End Sub

    ' ---------------- RPC ----------------

    Private Sub Rpc(data As Byte())
        Dim r As New TdsReader(data)
        r.SkipAllHeaders()
        Dim nameLen = r.U16()
        Dim procName As String
        If nameLen = &HFFFF Then
            Dim id = r.U16()
            ' Only id 10 (sp_executesql) is handled as SQL Server handles it; other well-known
            ' procedure ids, such as the prepare and execute ones, become an EXEC of a name like
            ' proc13, which SQL Server does not have.
            procName = If(id = 10, "sp_executesql", "proc" & id)
        Else
            procName = r.UniChars(nameLen)
        End If
        r.U16() ' option flags
        Dim pars As New List(Of (String, SqlVar))
        Try
            While Not r.AtEnd
                Dim b = r.Data(r.Pos)
                If b = &H80 OrElse b = &HFF OrElse b = &HFE Then Exit While
                Dim pname = r.BVarChar()
                ' The status byte is dropped, so output parameters get no RETURNVALUE token,
                ' whereas SQL Server returns their values after the call.
                r.U8() ' status
                pars.Add((pname, TdsParams.ReadValue(r)))
            End While
        Catch ex As TsqlException
            _w.ErrorToken(ex.Number, 1, ex.Severity, ex.Message, Program.ServerName, 1)
            _w.Done(&HFE, DoneError, &HE0, 0)
            _w.EndMessage()
            Return
        End Try
        Dim vars As New Dictionary(Of String, SqlVar)(StringComparer.OrdinalIgnoreCase)
        If procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) AndAlso pars.Count > 0 Then
            Dim stmt = Convert.ToString(pars(0).Item2.Value)
            Dim decl = If(pars.Count > 1, Convert.ToString(pars(1).Item2.Value), "")
            Dim declared = TdsParams.ParseDeclarations(decl)
            For i = 2 To pars.Count - 1
                Dim name = pars(i).Item1
                If name = "" AndAlso i - 2 < declared.Count Then name = declared(i - 2)
                If Not name.StartsWith("@") Then name = "@" & name
                vars(name) = pars(i).Item2
            Next
            Request(stmt, vars, True)
        Else
            ' A stored procedure call: run it as EXEC with the values in order.
            For Each p In pars
                If p.Item1 <> "" Then vars(p.Item1) = p.Item2
            Next
            Request("EXEC " & procName & " " & String.Join(",", pars.Where(Function(p) p.Item1 <> "").Select(Function(p) p.Item1)), vars, True)
        End If
    End Sub

    ' ---------------- running T-SQL ----------------

    ' Errors that end only the statement they happen in.
    Private Shared ReadOnly StatementLevel As New HashSet(Of Integer) From {2627, 2601, 515, 8152, 245, 512, 8134, 8115}
    Private _failed As Boolean

    Private Sub Request(sql As String, vars As Dictionary(Of String, SqlVar), rpc As Boolean)
        _rpc = rpc
        _pending = False
        _failed = False
        Dim failed = False
        Try
            RunBatch(sql, vars)
            failed = _failed
        Catch ex As Exception When _attention
            ' Cancelled by the client: the attention that follows gets its acknowledgement.
            _running = Nothing
        Catch ex As TsqlException
            failed = True
            _w.ErrorToken(ex.Number, 1, ex.Severity, ex.Message, Program.ServerName, 1)
        Catch ex As MySqlException
            failed = True
            SendError(ex)
        Catch ex As Exception
            failed = True
            Console.Error.WriteLine("request: " & ex.ToString() & vbLf & sql)
            _w.ErrorToken(50000, 1, 16, ex.Message, Program.ServerName, 1)
        End Try
        Dim errFlag = If(failed, DoneError, 0)
        If rpc Then
            If _pending Then _w.Done(&HFF, _pendStatus Or DoneMore, _pendCmd, _pendCount)
            ' The return status is 0 or 1 and depends only on failure, whereas SQL Server sends
            ' the procedure's own RETURN value.
            _w.ReturnStatus(If(failed, 1, 0))
            _w.Done(&HFE, errFlag, &HE0, 0)
        ElseIf _pending Then
            _w.Done(&HFD, _pendStatus Or errFlag, _pendCmd, _pendCount)
        Else
            _w.Done(&HFD, errFlag, CmdOther, 0)
        End If
        _pending = False
        _w.EndMessage()
    End Sub

    Private Sub FlushPending()
        If Not _pending Then Return
        _w.Done(If(_rpc, &HFFUS, &HFDUS), _pendStatus Or DoneMore, _pendCmd, _pendCount)
        _pending = False
    End Sub

    Private Sub StatementDone(status As Integer, cmd As Integer, count As Long)
        FlushPending()
        _pending = True
        _pendStatus = status Or If(_inTran, DoneInXact, 0)
        _pendCmd = cmd
        _pendCount = count
    End Sub

    Public Sub SendError(ex As MySqlException)
        Dim e = ErrorMap.FromMySql(ex)
        ' State and line are always 1 here, whereas SQL Server gives the error's own state and its
        ' line within the batch.
        _w.ErrorToken(e.Number, 1, e.Severity, e.Message, Program.ServerName, 1)
    End Sub

    ''' <summary>Parses and runs a T-SQL text (one or more batches).</summary>
    Public Sub RunBatch(sql As String, vars As Dictionary(Of String, SqlVar))
        Dim parser As New TSql160Parser(True)
        Dim errors As IList(Of ParseError) = Nothing
        Dim script = TryCast(parser.Parse(New StringReader(sql), errors), TSqlScript)
        If errors IsNot Nothing AndAlso errors.Count > 0 Then
            Dim e = errors(0)
            If Text.RegularExpressions.Regex.IsMatch(sql, "^\s*(create|alter)\s+view\s+[^\s(]*\.[^\s(]*\.", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                Throw New TsqlException(166, "'CREATE/ALTER VIEW' does not allow specifying the database name as a prefix to the object name.", 15)
            End If
            Throw New TsqlException(102, $"Incorrect syntax near '{NearText(sql, e.Offset)}'.", 15)
        End If
        For Each b In script.Batches
            For Each st In b.Statements
                Try
                    RunStatement(st, vars)
                Catch ex As MySqlException When Not _attention AndAlso StatementLevel.Contains(ErrorMap.FromMySql(ex).Number)
                    ' As on SQL Server, these errors end the statement and the batch goes on.
                    SendError(ex)
                    StatementDone(DoneError, CmdOther, 0)
                    _failed = True
                End Try
            Next
        Next
    End Sub

    Private Shared Function NearText(sql As String, offset As Integer) As String
        If offset < 0 OrElse offset >= sql.Length Then Return ""
        Dim m = Text.RegularExpressions.Regex.Match(sql.Substring(offset), "^\s*(\w+|.)")
        Return m.Groups(1).Value
    End Function

    Private Sub RunStatement(st As TSqlStatement, vars As Dictionary(Of String, SqlVar))
        Select Case True
            Case TypeOf st Is BeginEndBlockStatement
                For Each s In CType(st, BeginEndBlockStatement).StatementList.Statements
                    RunStatement(s, vars)
                Next
            Case TypeOf st Is DeclareVariableStatement
                For Each d In CType(st, DeclareVariableStatement).Declarations
                    Dim v As New SqlVar With {.Kind = Translator.KindOfType(d.DataType)}
                    vars(d.VariableName.Value) = v
                    If d.Value IsNot Nothing Then v.Value = Evaluate(d.Value, vars)
                Next
            Case TypeOf st Is SetVariableStatement
                Dim s = CType(st, SetVariableStatement)
                Dim v As SqlVar = Nothing
                If Not vars.TryGetValue(s.Variable.Name, v) Then Throw New TsqlException(137, $"Must declare the scalar variable ""{s.Variable.Name}"".", 15)
                v.Value = Evaluate(s.Expression, vars)
            Case TypeOf st Is IfStatement
                Dim s = CType(st, IfStatement)
                Dim t As New Translator(Me, vars)
                Dim cond = Scalar("SELECT CASE WHEN " & t.Predicate(s.Predicate) & " THEN 1 ELSE 0 END", vars)
                If Convert.ToInt32(cond) = 1 Then
                    RunStatement(s.ThenStatement, vars)
                ElseIf s.ElseStatement IsNot Nothing Then
                    RunStatement(s.ElseStatement, vars)
                End If
            Case TypeOf st Is ExecuteStatement
                Dim s = CType(st, ExecuteStatement)
                Dim strs = TryCast(s.ExecuteSpecification.ExecutableEntity, ExecutableStringList)
                If strs Is Nothing Then Throw New TsqlException(2812, "Could not find stored procedure.")
                Dim text As New StringBuilder()
                For Each v In strs.Strings
                    text.Append(Convert.ToString(Evaluate(v, vars)))
                Next
                RunBatch(text.ToString(), New Dictionary(Of String, SqlVar)(StringComparer.OrdinalIgnoreCase))
            Case TypeOf st Is UseStatement
                Dim db = CType(st, UseStatement).DatabaseName.Value
                Try
                    Connection.ChangeDatabase(db.ToLowerInvariant())
                Catch ex As MySqlException
                    Throw New TsqlException(911, $"Database '{db}' does not exist. Make sure that the name is entered correctly.")
                End Try
                Dim old = CurrentDb
                CurrentDb = db
                FlushPending()
                ' After a USE, SQL Server also sends an informational message that names the new
                ' database, but here only the ENVCHANGE goes out.
                _w.EnvChange(1, db, old)
            Case TypeOf st Is BackupDatabaseStatement
                Backup.Run(CType(st, BackupDatabaseStatement), Me, vars)
                StatementDone(DoneFinal, CmdOther, 0)
            ' These statements are accepted with no effect at all: PRINT sends no informational
            ' message and SET ROWCOUNT does not limit any result, though SQL Server does both.
            Case TypeOf st Is PredicateSetStatement, TypeOf st Is SetRowCountStatement, TypeOf st Is SetTransactionIsolationLevelStatement,
                 TypeOf st Is PrintStatement, TypeOf st Is SetOnOffStatement, TypeOf st Is SetCommandStatement
                ' Session options: MariaDB's behaviour already matches the client's defaults.
            Case TypeOf st Is BeginTransactionStatement
                ' SQL Server counts nested BEGIN TRANSACTION in @@TRANCOUNT and commits only at
                ' the outermost COMMIT, but here a second START TRANSACTION makes MariaDB commit
                ' the open one, and the first COMMIT ends everything; no begin-transaction
                ' ENVCHANGE is sent either.
                Exec("START TRANSACTION") : _inTran = True
            Case TypeOf st Is CommitTransactionStatement
                Exec("COMMIT") : _inTran = False
            Case TypeOf st Is RollbackTransactionStatement
                Exec("ROLLBACK") : _inTran = False
            Case Else
                Dim t As New Translator(Me, vars)
                Dim stmts = t.Translate(st)
                Dim cmd = CmdOther
                Dim counts = False
                Select Case True
                    Case TypeOf st Is InsertStatement : cmd = CmdInsert : counts = True
                    Case TypeOf st Is UpdateStatement : cmd = CmdUpdate : counts = True
                    Case TypeOf st Is DeleteStatement : cmd = CmdDelete : counts = True
                    Case TypeOf st Is SelectStatement : cmd = If(CType(st, SelectStatement).Into Is Nothing, CmdSelect, CmdInsert) : counts = True
                End Select
                For i = 0 To stmts.Count - 1
                    RunMaria(stmts(i), vars, cmd, counts AndAlso i = 0)
                Next
                If t.ChangesSchema Then
                    SchemaCache.Bump()
                    ' MariaDB commits an open transaction before DDL; the rest of the client's
                    ' transaction goes on in a new one.
                    If _inTran Then Exec("START TRANSACTION")
                End If
        End Select
    End Sub

    Private Sub AddParams(c As MySqlCommand, vars As Dictionary(Of String, SqlVar))
        For Each kv In vars
            c.Parameters.AddWithValue(kv.Key, If(kv.Value.Value, DBNull.Value))
        Next
    End Sub

    Public Function Scalar(sql As String, vars As Dictionary(Of String, SqlVar)) As Object
        If Program.Trace Then Console.Error.WriteLine("scalar: " & sql)
        Using c As New MySqlCommand(sql, Connection)
            AddParams(c, vars)
            Dim v = c.ExecuteScalar()
            Return If(TypeOf v Is DBNull, Nothing, v)
        End Using
    End Function

    Private Function Evaluate(e As ScalarExpression, vars As Dictionary(Of String, SqlVar)) As Object
        Dim t As New Translator(Me, vars)
        Return Scalar("SELECT " & t.Expr(e), vars)
    End Function

    Private Sub RunMaria(sql As String, vars As Dictionary(Of String, SqlVar), cmdKind As Integer, counts As Boolean)
        If Program.Trace Then Console.Error.WriteLine("maria: " & sql)
        Using c As New MySqlCommand(sql, Connection)
            c.CommandTimeout = 0
            AddParams(c, vars)
            _running = c
            If _attention Then Throw New OperationCanceledException()
            Using rdr = c.ExecuteReader()
                Dim hadRows = False
                Do
                    If rdr.FieldCount > 0 Then
                        hadRows = True
                        Dim cols = ResultColumns(rdr)
                        FlushPending()
                        _w.ColMetadata(cols)
                        Dim values(cols.Count - 1) As Object
                        Dim n As Long = 0
                        While rdr.Read()
                            For i = 0 To cols.Count - 1
                                Try
                                    values(i) = rdr.GetValue(i)
                                Catch ex As OverflowException
                                    values(i) = rdr.GetString(i)
                                Catch ex As Exception When Not TypeOf ex Is MySqlException
                                    ' A value MySqlConnector cannot read (such as a date with a zero month).
                                    values(i) = DBNull.Value
                                End Try
                            Next
                            _w.Row(cols, values)
                            n += 1
                        End While
                        StatementDone(DoneCount, CmdSelect, n)
                    End If
                Loop While rdr.NextResult()
                If Not hadRows Then
                    If counts Then
                        StatementDone(DoneCount, cmdKind, Math.Max(rdr.RecordsAffected, 0))
                    Else
                        StatementDone(DoneFinal, cmdKind, 0)
                    End If
                End If
            End Using
            _running = Nothing
        End Using
    End Sub

    Private Shared Function ResultColumns(rdr As MySqlDataReader) As List(Of TdsColumn)
        Dim cols As New List(Of TdsColumn)
        Dim schema = rdr.GetColumnSchema()
        For i = 0 To rdr.FieldCount - 1
            Dim sc = schema(i)
            Dim c As New TdsColumn With {.Name = rdr.GetName(i), .Nullable = sc.AllowDBNull.GetValueOrDefault(True), .Identity = sc.IsAutoIncrement.GetValueOrDefault()}
            Dim t = rdr.GetFieldType(i)
            Dim size = If(sc.ColumnSize, 0)
            Select Case True
                Case t Is GetType(Boolean) : c.TdsType = &H68 : c.Length = 1
                Case t Is GetType(Byte) : c.TdsType = &H26 : c.Length = 1
                Case t Is GetType(SByte), t Is GetType(Short) : c.TdsType = &H26 : c.Length = 2
                Case t Is GetType(UShort), t Is GetType(Integer) : c.TdsType = &H26 : c.Length = 4
                Case t Is GetType(Long) AndAlso String.IsNullOrEmpty(sc.BaseTableName)
                    ' COUNT(*) and CAST(… AS INT) are int in SQL Server; MariaDB makes them BIGINT.
                    c.TdsType = &H26 : c.Length = 4
                Case t Is GetType(UInteger), t Is GetType(Long) : c.TdsType = &H26 : c.Length = 8
                Case t Is GetType(ULong)
                    c.TdsType = &H6A : c.Precision = 20 : c.Scale = 0
                Case t Is GetType(Decimal)
                    c.TdsType = &H6A
                    c.Precision = Math.Min(38, Math.Max(1, If(sc.NumericPrecision, 18)))
                    c.Scale = Math.Min(Math.Min(28, If(sc.NumericScale, 0)), c.Precision)
                Case t Is GetType(Single) : c.TdsType = &H6D : c.Length = 4
                Case t Is GetType(Double) : c.TdsType = &H6D : c.Length = 8
                Case t Is GetType(DateTime), t Is GetType(DateOnly) : c.TdsType = &H6F : c.Length = 8
                Case t Is GetType(Byte())
                    c.TdsType = &HA5
                    If size <= 0 OrElse size > 8000 Then c.Plp = True Else c.Length = size
                ' GUID and time values go out as nvarchar text, whereas SQL Server sends
                ' uniqueidentifier and time columns in their own TDS types.
                Case t Is GetType(String), t Is GetType(Guid), t Is GetType(TimeSpan)
                    c.TdsType = &HE7
                    If size > 4000 Then c.Plp = True Else c.Length = Math.Max(size, 1)
                Case Else
                    If rdr.GetDataTypeName(i).Equals("NULL", StringComparison.OrdinalIgnoreCase) Then
                        c.TdsType = &H26 : c.Length = 4
                    Else
                        c.TdsType = &HE7 : c.Plp = True
                    End If
            End Select
            cols.Add(c)
        Next
        Return cols
    End Function
End Class
