' Part of the SQL Server replacement (stubs/SqlServer): turns one T-SQL statement, parsed by
' Microsoft.SqlServer.TransactSql.ScriptDom, into MariaDB SQL. Each fragment is written out from its
' own tokens, except the fragments that MariaDB spells differently, which are rebuilt here. Column
' types come from MariaDB where an operator needs them ('+' on strings, date literals).
Imports System.Globalization
Imports System.Reflection
Imports Microsoft.SqlServer.TransactSql.ScriptDom

''' <summary>
''' Turns one parsed T-SQL statement, predicate or expression into MariaDB SQL text. Table, index
''' and database statements are built directly in Translate. Everything else goes through Emit,
''' which keeps a stack of parent fragments and uses, in order, a text set in _override, a MariaDB
''' spelling from Special, or Generic, which copies the source tokens between child fragments and
''' leaves out any token index held in _skip. Operators and casts are chosen by a value kind from
''' ExprKind, which looks up columns in the scopes that each FROM clause pushes and pops, filled
''' from the session's column lists. _coerce, _selectInto and _unionOrder carry typing and naming
''' choices from a UNION, INSERT or SELECT INTO down to the select lists they affect.
''' </summary>
Public Class Translator
    Private ReadOnly _s As Session
    Private ReadOnly _vars As Dictionary(Of String, SqlVar)
    Private _toks As IList(Of TSqlParserToken)
    Private ReadOnly _skip As New HashSet(Of Integer)
    Private ReadOnly _scopes As New List(Of List(Of ScopeTable))
    Private ReadOnly _parents As New List(Of TSqlFragment)
    Private _selectInto As Boolean
    Private _unionOrder As QuerySpecification
    Private ReadOnly _coerce As New Dictionary(Of QuerySpecification, List(Of Kind))
    Public ChangesSchema As Boolean

    Private Class ScopeTable
        Public AliasName As String
        Public Name As String
        Public Cols As Dictionary(Of String, Kind)
    End Class

    Public Sub New(s As Session, vars As Dictionary(Of String, SqlVar))
        _s = s
        _vars = vars
    End Sub

    ' ---------------- entry points ----------------

    Public Function Translate(st As TSqlStatement) As List(Of String)
        _toks = st.ScriptTokenStream
        Select Case True
            Case TypeOf st Is CreateTableStatement
                ChangesSchema = True
                Return New List(Of String) From {CreateTable(CType(st, CreateTableStatement))}
            Case TypeOf st Is AlterTableAddTableElementStatement
                ChangesSchema = True
                Dim a = CType(st, AlterTableAddTableElementStatement)
                Dim parts = TableElements(a.Definition, Nothing, True)
                Return New List(Of String) From {"ALTER TABLE " & TableName(a.SchemaObjectName) & " " & String.Join(", ", parts.Select(Function(p) "ADD " & p))}
            Case TypeOf st Is AlterTableAlterColumnStatement
                ChangesSchema = True
                Dim a = CType(st, AlterTableAlterColumnStatement)
                Dim nullText = ""
                If a.AlterTableAlterColumnOption = AlterTableAlterColumnOption.Null Then nullText = " NULL"
                If a.AlterTableAlterColumnOption = AlterTableAlterColumnOption.NotNull Then nullText = " NOT NULL"
                Return New List(Of String) From {"ALTER TABLE " & TableName(a.SchemaObjectName) & " MODIFY COLUMN " & Q(a.ColumnIdentifier.Value) & " " & ColumnType(a.DataType) & nullText}
            Case TypeOf st Is AlterTableDropTableElementStatement
                ChangesSchema = True
                Dim a = CType(st, AlterTableDropTableElementStatement)
                Dim parts As New List(Of String)
                For Each e In a.AlterTableDropTableElements
                    Select Case e.TableElementType
                        Case TableElementType.Column : parts.Add("DROP COLUMN " & Q(e.Name.Value))
                        Case TableElementType.Index : parts.Add("DROP INDEX " & Q(e.Name.Value))
                        ' A missing constraint is skipped here by IF EXISTS, where SQL Server
                        ' raises an error for an ALTER TABLE DROP CONSTRAINT that names no
                        ' existing constraint.
                        Case Else : parts.Add("DROP CONSTRAINT IF EXISTS " & Q(e.Name.Value))
                    End Select
                Next
                Return New List(Of String) From {"ALTER TABLE " & TableName(a.SchemaObjectName) & " " & String.Join(", ", parts)}
            Case TypeOf st Is CreateIndexStatement
                ChangesSchema = True
                Dim c = CType(st, CreateIndexStatement)
                Return New List(Of String) From {"CREATE " & If(c.Unique, "UNIQUE ", "") & "INDEX " & Q(c.Name.Value) & " ON " & TableName(c.OnName) &
                    " (" & String.Join(", ", c.Columns.Select(Function(x) Q(x.Column.MultiPartIdentifier.Identifiers.Last().Value) & If(x.SortOrder = SortOrder.Descending, " DESC", ""))) & ")"}
            Case TypeOf st Is DropIndexStatement
                ChangesSchema = True
                Dim r As New List(Of String)
                For Each c In CType(st, DropIndexStatement).DropIndexClauses
                    If TypeOf c Is DropIndexClause Then
                        Dim d = CType(c, DropIndexClause)
                        r.Add("DROP INDEX " & Q(d.Index.Value) & " ON " & TableName(d.Object))
                    ElseIf TypeOf c Is BackwardsCompatibleDropIndexClause Then
                        Dim ids = CType(c, BackwardsCompatibleDropIndexClause).Index.Identifiers
                        r.Add("DROP INDEX " & Q(ids.Last().Value) & " ON " & Q(ids(ids.Count - 2).Value))
                    End If
                Next
                Return r
            Case TypeOf st Is CreateDatabaseStatement
                ChangesSchema = True
                Return New List(Of String) From {"CREATE DATABASE " & Q(CType(st, CreateDatabaseStatement).DatabaseName.Value.ToLowerInvariant())}
            Case TypeOf st Is DropDatabaseStatement
                ChangesSchema = True
                ' Database names are folded to lower case here, while SQL Server keeps the case
                ' the name was created with.
                Return CType(st, DropDatabaseStatement).Databases.Select(Function(d) "DROP DATABASE " & If(CType(st, DropDatabaseStatement).IsIfExists, "IF EXISTS ", "") & Q(d.Value.ToLowerInvariant())).ToList()
            Case TypeOf st Is CreateViewStatement, TypeOf st Is AlterViewStatement, TypeOf st Is DropTableStatement,
                 TypeOf st Is DropViewStatement, TypeOf st Is TruncateTableStatement
                ChangesSchema = True
        End Select
        Dim sql As New List(Of String) From {Emit(st)}
        Dim sel = TryCast(st, SelectStatement)
        If sel IsNot Nothing AndAlso sel.Into IsNot Nothing Then
            Dim carry = IdentityCarry(sel)
            If carry IsNot Nothing Then sql.Add(carry)
        End If
        Return sql
    End Function

    Public Function Predicate(p As BooleanExpression) As String
        _toks = p.ScriptTokenStream
        Return Emit(p)
    End Function

    Public Function Expr(e As ScalarExpression) As String
        _toks = e.ScriptTokenStream
        Return Emit(e)
    End Function

    ' ---------------- generic emission ----------------

    Private Shared ReadOnly ChildProps As New Concurrent.ConcurrentDictionary(Of Type, PropertyInfo())

    Private Shared Function Children(f As TSqlFragment) As List(Of TSqlFragment)
        Dim props = ChildProps.GetOrAdd(f.GetType(), Function(t) t.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(
            Function(p) p.GetIndexParameters().Length = 0 AndAlso p.Name <> "ScriptTokenStream" AndAlso
                (GetType(TSqlFragment).IsAssignableFrom(p.PropertyType) OrElse
                 (p.PropertyType.IsGenericType AndAlso p.PropertyType.GetGenericArguments().Length = 1 AndAlso
                  GetType(TSqlFragment).IsAssignableFrom(p.PropertyType.GetGenericArguments()(0))))).ToArray())
        Dim list As New List(Of TSqlFragment)
        For Each p In props
            Dim v = p.GetValue(f)
            If v Is Nothing Then Continue For
            If TypeOf v Is TSqlFragment Then
                list.Add(CType(v, TSqlFragment))
            ElseIf TypeOf v Is IEnumerable Then
                For Each x In CType(v, IEnumerable)
                    If TypeOf x Is TSqlFragment Then list.Add(CType(x, TSqlFragment))
                Next
            End If
        Next
        Return list.Where(Function(c) c.FirstTokenIndex >= 0).Distinct().OrderBy(Function(c) c.FirstTokenIndex).ThenByDescending(Function(c) c.LastTokenIndex).ToList()
    End Function

    Private Function Parent(Optional up As Integer = 1) As TSqlFragment
        Dim i = _parents.Count - 1 - up
        Return If(i >= 0, _parents(i), Nothing)
    End Function

    ' Fragments written differently where their parent needs it (for example CASE results).
    Private ReadOnly _override As New Dictionary(Of TSqlFragment, String)

    Private Function Emit(f As TSqlFragment) As String
        If f Is Nothing Then Return ""
        Dim o As String = Nothing
        If _override.TryGetValue(f, o) Then Return o
        _parents.Add(f)
        Try
            Dim r = Special(f)
            If r IsNot Nothing Then Return r
            Return Generic(f)
        Finally
            _parents.RemoveAt(_parents.Count - 1)
        End Try
    End Function

    Private Function Generic(f As TSqlFragment) As String
        Dim pe = TryCast(f, PrimaryExpression)
        If pe IsNot Nothing AndAlso pe.Collation IsNot Nothing Then SkipCollation(pe.Collation)
        Dim sb As New StringBuilder()
        Dim pos = f.FirstTokenIndex
        For Each c In Children(f)
            Dim first = c.FirstTokenIndex
            ' ScriptDom leaves the EXISTS keyword outside its predicate; the predicate writes it.
            If TypeOf c Is ExistsPredicate Then
                Dim k = first - 1
                While k > pos AndAlso _toks(k).TokenType <> TSqlTokenType.Exists
                    k -= 1
                End While
                If k >= pos AndAlso _toks(k).TokenType = TSqlTokenType.Exists Then first = k
            End If
            If first < pos OrElse c.LastTokenIndex > f.LastTokenIndex Then Continue For
            sb.Append(Tokens(pos, first - 1))
            If Not _skip.Contains(c.FirstTokenIndex) Then sb.Append(Emit(c))
            pos = c.LastTokenIndex + 1
        Next
        sb.Append(Tokens(pos, f.LastTokenIndex))
        Return sb.ToString()
    End Function

    Private Sub SkipCollation(c As Identifier)
        Dim i = c.FirstTokenIndex - 1
        While i >= 0 AndAlso _toks(i).TokenType <> TSqlTokenType.Collate
            i -= 1
        End While
        For j = Math.Max(i, 0) To c.LastTokenIndex
            _skip.Add(j)
        Next
    End Sub

    Private Function Tokens(a As Integer, b As Integer) As String
        Dim sb As New StringBuilder()
        For i = a To b
            If _skip.Contains(i) Then Continue For
            Dim t = _toks(i)
            Select Case t.TokenType
                Case TSqlTokenType.QuotedIdentifier
                    sb.Append(Q(Unquote(t.Text)))
                Case TSqlTokenType.UnicodeStringLiteral
                    sb.Append(t.Text.Substring(1))
                Case TSqlTokenType.SingleLineComment, TSqlTokenType.MultilineComment
                    sb.Append(" "c)
                Case TSqlTokenType.Semicolon, TSqlTokenType.EndOfFile
                Case Else
                    sb.Append(t.Text)
            End Select
        Next
        Return sb.ToString()
    End Function

    Private Shared Function Unquote(s As String) As String
        If s.StartsWith("[") Then Return s.Substring(1, s.Length - 2).Replace("]]", "]")
        If s.StartsWith("""") Then Return s.Substring(1, s.Length - 2).Replace("""""", """")
        Return s
    End Function

    Public Shared Function Q(name As String) As String
        Return "`" & name.Replace("`", "``") & "`"
    End Function

    ' ---------------- the fragments MariaDB spells differently ----------------

    Private Function Special(f As TSqlFragment) As String
        Select Case True
            Case TypeOf f Is Identifier : Return Q(CType(f, Identifier).Value)
            Case TypeOf f Is StringLiteral : Return "'" & CType(f, StringLiteral).Value.Replace("'", "''") & "'"
            Case TypeOf f Is SchemaObjectName : Return TableName(CType(f, SchemaObjectName))
            Case TypeOf f Is NamedTableReference : Return NamedTable(CType(f, NamedTableReference))
            Case TypeOf f Is ColumnReferenceExpression : Return ColumnRef(CType(f, ColumnReferenceExpression))
            Case TypeOf f Is SelectStatement : Return SelectStmt(CType(f, SelectStatement))
            Case TypeOf f Is QuerySpecification : Return QuerySpec(CType(f, QuerySpecification))
            Case TypeOf f Is BinaryQueryExpression : Return UnionExpr(CType(f, BinaryQueryExpression))
            Case TypeOf f Is SelectScalarExpression : Return SelectElement(CType(f, SelectScalarExpression))
            Case TypeOf f Is SelectStarExpression : Return SelectStar(CType(f, SelectStarExpression))
            Case TypeOf f Is FunctionCall : Return Func(CType(f, FunctionCall))
            Case TypeOf f Is CastCall
                Dim c = CType(f, CastCall)
                Return CastTo(c.DataType, c.Parameter, Nothing)
            Case TypeOf f Is ConvertCall
                Dim c = CType(f, ConvertCall)
                Return CastTo(c.DataType, c.Parameter, c.Style)
            Case TypeOf f Is TryCastCall
                Dim c = CType(f, TryCastCall)
                Return CastTo(c.DataType, c.Parameter, Nothing)
            Case TypeOf f Is TryConvertCall
                Dim c = CType(f, TryConvertCall)
                Return CastTo(c.DataType, c.Parameter, c.Style)
            Case TypeOf f Is IIfCall
                Dim c = CType(f, IIfCall)
                Return "IF(" & Emit(c.Predicate) & ", " & Emit(c.ThenExpression) & ", " & Emit(c.ElseExpression) & ")"
            Case TypeOf f Is BinaryExpression : Return Binary(CType(f, BinaryExpression))
            Case TypeOf f Is BooleanComparisonExpression : Return Compare(CType(f, BooleanComparisonExpression))
            Case TypeOf f Is BooleanTernaryExpression
                Dim b = CType(f, BooleanTernaryExpression)
                Dim dt = ExprKind(b.FirstExpression) = Kind.Dt
                Return Emit(b.FirstExpression) & If(b.TernaryExpressionType = BooleanTernaryExpressionType.NotBetween, " NOT BETWEEN ", " BETWEEN ") &
                    If(dt, AsDate(b.SecondExpression), Emit(b.SecondExpression)) & " AND " & If(dt, AsDate(b.ThirdExpression), Emit(b.ThirdExpression))
            Case TypeOf f Is InPredicate : Return InPred(CType(f, InPredicate))
            Case TypeOf f Is ExistsPredicate : Return "EXISTS " & Emit(CType(f, ExistsPredicate).Subquery)
            Case TypeOf f Is CaseExpression : Return CaseExpr(CType(f, CaseExpression))
            Case TypeOf f Is GlobalVariableExpression
                Select Case CType(f, GlobalVariableExpression).Name.ToUpperInvariant()
                    ' MariaDB's ROW_COUNT() gives -1 after a statement that returns a result set,
                    ' while SQL Server's @@ROWCOUNT gives the number of rows that SELECT returned.
                    Case "@@ROWCOUNT" : Return "ROW_COUNT()"
                    Case "@@IDENTITY" : Return "LAST_INSERT_ID()"
                    Case "@@SERVERNAME" : Return "'" & Program.ServerName & "'"
                    Case "@@VERSION" : Return "VERSION()"
                    Case "@@SPID" : Return "CONNECTION_ID()"
                    ' Every other global variable, such as @@TRANCOUNT or @@ERROR, gives NULL
                    ' here, while SQL Server gives that variable's current value.
                    Case Else : Return "NULL"
                End Select
            Case TypeOf f Is InsertStatement : Return Insert(CType(f, InsertStatement).InsertSpecification)
            Case TypeOf f Is UpdateStatement : Return Update(CType(f, UpdateStatement).UpdateSpecification)
            Case TypeOf f Is DeleteStatement : Return Delete(CType(f, DeleteStatement).DeleteSpecification)
            ' Table hints are dropped from the generated SQL, so NOLOCK, UPDLOCK, INDEX and
            ' similar hints have no effect here. The only place a hint still changes the output is
            ' the NOLOCK test in Update.
            Case TypeOf f Is TableHint : Return ""
        End Select
        Return Nothing
    End Function

    ' ---------------- names ----------------

    Private Function DbOf(n As SchemaObjectName) As String
        Dim d = n.DatabaseIdentifier?.Value
        Return If(String.IsNullOrEmpty(d), Nothing, d)
    End Function

    Public Function TableName(n As SchemaObjectName) As String
        Dim db = DbOf(n)
        Dim baseName = n.BaseIdentifier.Value
        If db Is Nothing Then Return Q(baseName)
        Return Q(db.ToLowerInvariant()) & "." & Q(baseName)
    End Function

    Private Function SqlString(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    ''' <summary>SQL Server's system views, made from MariaDB's information_schema.</summary>
    Private Function SystemTable(n As SchemaObjectName) As (Sql As String, Cols As Dictionary(Of String, Kind))
        Dim schema = If(n.SchemaIdentifier?.Value, "").ToLowerInvariant()
        Dim baseName = n.BaseIdentifier.Value.ToLowerInvariant()
        Dim db = SqlString(If(DbOf(n), _s.CurrentDb).ToLowerInvariant())
        If schema = "information_schema" Then
            Select Case baseName
                Case "columns"
                    ' TABLE_SCHEMA is always 'dbo' here, whatever schema an object belongs to in
                    ' SQL Server. The database name is reported as TABLE_CATALOG.
                    Return ("SELECT TABLE_SCHEMA AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION, COLUMN_DEFAULT, IS_NULLABLE, DATA_TYPE, CHARACTER_MAXIMUM_LENGTH, NUMERIC_PRECISION, NUMERIC_SCALE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = " & db,
                            KMap("TABLE_CATALOG", "s", "TABLE_SCHEMA", "s", "TABLE_NAME", "s", "COLUMN_NAME", "s", "ORDINAL_POSITION", "i", "DATA_TYPE", "s", "IS_NULLABLE", "s"))
                Case "tables"
                    Return ("SELECT TABLE_SCHEMA AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, TABLE_NAME, IF(TABLE_TYPE = 'VIEW', 'VIEW', 'BASE TABLE') AS TABLE_TYPE FROM information_schema.TABLES WHERE TABLE_SCHEMA = " & db,
                            KMap("TABLE_CATALOG", "s", "TABLE_SCHEMA", "s", "TABLE_NAME", "s", "TABLE_TYPE", "s"))
                Case "views"
                    Return ("SELECT TABLE_SCHEMA AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, TABLE_NAME FROM information_schema.VIEWS WHERE TABLE_SCHEMA = " & db,
                            KMap("TABLE_CATALOG", "s", "TABLE_SCHEMA", "s", "TABLE_NAME", "s"))
            End Select
            Return (Nothing, Nothing)
        End If
        If schema <> "" AndAlso schema <> "dbo" AndAlso schema <> "sys" Then Return (Nothing, Nothing)
        Select Case baseName
            Case "sysobjects", "objects", "tables", "views"
                Dim where = ""
                If baseName = "tables" Then where = " AND TABLE_TYPE <> 'VIEW'"
                If baseName = "views" Then where = " AND TABLE_TYPE = 'VIEW'"
                ' uid is fixed at 1 for every object here. In SQL Server it holds the owning
                ' schema's id.
                Return ("SELECT TABLE_NAME AS name, obvito_tsql.objid(TABLE_SCHEMA, TABLE_NAME) AS id, obvito_tsql.objid(TABLE_SCHEMA, TABLE_NAME) AS object_id, IF(TABLE_TYPE = 'VIEW', 'V', 'U') AS xtype, IF(TABLE_TYPE = 'VIEW', 'V', 'U') AS type, 1 AS uid, CREATE_TIME AS crdate, CREATE_TIME AS create_date FROM information_schema.TABLES WHERE TABLE_SCHEMA = " & db & where,
                        KMap("name", "s", "id", "i", "object_id", "i", "xtype", "s", "type", "s", "uid", "i", "crdate", "d", "create_date", "d"))
            Case "sysindexes", "indexes"
                ' indid is only ever 1, for the primary key, or 2 here. In SQL Server, sysindexes
                ' numbers each nonclustered index separately from 2 upward and uses 0 for a heap.
                Return ("SELECT INDEX_NAME AS name, obvito_tsql.objid(TABLE_SCHEMA, TABLE_NAME) AS id, obvito_tsql.objid(TABLE_SCHEMA, TABLE_NAME) AS object_id, MIN(IF(INDEX_NAME = 'PRIMARY', 1, 2)) AS indid FROM information_schema.STATISTICS WHERE TABLE_SCHEMA = " & db & " GROUP BY TABLE_SCHEMA, TABLE_NAME, INDEX_NAME",
                        KMap("name", "s", "id", "i", "object_id", "i", "indid", "i"))
            Case "syscolumns", "columns"
                Return ("SELECT COLUMN_NAME AS name, obvito_tsql.objid(TABLE_SCHEMA, TABLE_NAME) AS id, obvito_tsql.objid(TABLE_SCHEMA, TABLE_NAME) AS object_id, ORDINAL_POSITION AS colid, ORDINAL_POSITION AS column_id FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = " & db,
                        KMap("name", "s", "id", "i", "object_id", "i", "colid", "i", "column_id", "i"))
            Case "sysdatabases", "databases"
                ' dbid and database_id come from a checksum of the name here. They are not the ids
                ' SQL Server assigns, and two names can give the same value.
                Return ("SELECT SCHEMA_NAME AS name, CAST(CRC32(SCHEMA_NAME) MOD 32000 AS INT) AS dbid, CAST(CRC32(SCHEMA_NAME) MOD 32000 AS INT) AS database_id FROM information_schema.SCHEMATA WHERE SCHEMA_NAME NOT IN ('mysql', 'information_schema', 'performance_schema', 'sys', 'obvito_tsql')",
                        KMap("name", "s", "dbid", "i", "database_id", "i"))
        End Select
        Return (Nothing, Nothing)
    End Function

    Private Shared Function KMap(ParamArray pairs As String()) As Dictionary(Of String, Kind)
        Dim d As New Dictionary(Of String, Kind)(StringComparer.OrdinalIgnoreCase)
        For i = 0 To pairs.Length - 1 Step 2
            d(pairs(i)) = If(pairs(i + 1) = "s", Kind.Str, If(pairs(i + 1) = "d", Kind.Dt, Kind.Int))
        Next
        Return d
    End Function

    Private Function NamedTable(t As NamedTableReference) As String
        Dim n = t.SchemaObject
        Dim aliasName = t.Alias?.Value
        Dim sys = SystemTable(n)
        If sys.Sql IsNot Nothing Then Return "(" & sys.Sql & ") AS " & Q(If(aliasName, n.BaseIdentifier.Value))
        If aliasName Is Nothing AndAlso DbOf(n) IsNot Nothing Then aliasName = n.BaseIdentifier.Value
        Return TableName(n) & If(aliasName IsNot Nothing, " AS " & Q(aliasName), "")
    End Function

    Private Function ColumnRef(c As ColumnReferenceExpression) As String
        If c.Collation IsNot Nothing Then SkipCollation(c.Collation)
        If c.ColumnType = Microsoft.SqlServer.TransactSql.ScriptDom.ColumnType.Wildcard Then
            If c.MultiPartIdentifier Is Nothing Then Return "*"
            Return String.Join(".", c.MultiPartIdentifier.Identifiers.Select(Function(i) Q(i.Value))) & ".*"
        End If
        If c.MultiPartIdentifier Is Nothing Then Return Generic(c)
        Dim ids = c.MultiPartIdentifier.Identifiers.Select(Function(i) i.Value).ToList()
        If _unionOrder IsNot Nothing Then
            ' A union's ORDER BY column that is no output name but that the first select lists under an
            ' alias (RecIssNo in "select RecIssNo BillNo ... order by RecIssNo") is named by that alias.
            Dim els = _unionOrder.SelectElements.OfType(Of SelectScalarExpression)().Where(Function(x) x.ColumnName IsNot Nothing).ToList()
            Dim el = If(els.Any(Function(x) String.Equals(x.ColumnName.Value, ids.Last(), StringComparison.OrdinalIgnoreCase)), Nothing,
                        els.FirstOrDefault(Function(x) SameColumn(TryCast(x.Expression, ColumnReferenceExpression), ids)))
            Return Q(If(el?.ColumnName.Value, ids.Last()))
        End If
        If ids.Count > 2 Then ids = ids.Skip(ids.Count - 2).ToList()
        Return String.Join(".", ids.Select(Function(i) Q(i)))
    End Function

    Private Shared Function SameColumn(c As ColumnReferenceExpression, ids As List(Of String)) As Boolean
        If c?.MultiPartIdentifier Is Nothing Then Return False
        Dim other = c.MultiPartIdentifier.Identifiers.Select(Function(i) i.Value).ToList()
        Dim n = Math.Min(other.Count, ids.Count)
        Return other.Skip(other.Count - n).SequenceEqual(ids.Skip(ids.Count - n), StringComparer.OrdinalIgnoreCase)
    End Function

    ' ---------------- scopes and kinds ----------------

    Private Sub PushScope(refs As IEnumerable(Of TableReference), Optional extra As NamedTableReference = Nothing)
        Dim list As New List(Of ScopeTable)
        If extra IsNot Nothing Then AddTable(list, extra)
        If refs IsNot Nothing Then
            For Each r In refs
                AddTable(list, r)
            Next
        End If
        _scopes.Add(list)
    End Sub

    Private Sub PopScope()
        _scopes.RemoveAt(_scopes.Count - 1)
    End Sub

    Private Sub AddTable(list As List(Of ScopeTable), r As TableReference)
        Select Case True
            Case TypeOf r Is NamedTableReference
                Dim t = CType(r, NamedTableReference)
                Dim st As New ScopeTable With {.AliasName = t.Alias?.Value, .Name = t.SchemaObject.BaseIdentifier.Value}
                Dim sys = SystemTable(t.SchemaObject)
                If sys.Sql IsNot Nothing Then
                    st.Cols = sys.Cols
                Else
                    Dim cols = _s.Columns.Columns(DbOf(t.SchemaObject), t.SchemaObject.BaseIdentifier.Value)
                    If cols IsNot Nothing Then
                        st.Cols = New Dictionary(Of String, Kind)(StringComparer.OrdinalIgnoreCase)
                        For Each c In cols
                            st.Cols(c.Name) = c.Kind
                        Next
                    End If
                End If
                list.Add(st)
            Case TypeOf r Is QualifiedJoin
                AddTable(list, CType(r, QualifiedJoin).FirstTableReference)
                AddTable(list, CType(r, QualifiedJoin).SecondTableReference)
            Case TypeOf r Is UnqualifiedJoin
                AddTable(list, CType(r, UnqualifiedJoin).FirstTableReference)
                AddTable(list, CType(r, UnqualifiedJoin).SecondTableReference)
            Case TypeOf r Is JoinParenthesisTableReference
                AddTable(list, CType(r, JoinParenthesisTableReference).Join)
            Case TypeOf r Is QueryDerivedTable
                Dim d = CType(r, QueryDerivedTable)
                list.Add(New ScopeTable With {.AliasName = d.Alias?.Value, .Name = d.Alias?.Value, .Cols = DerivedCols(d.QueryExpression)})
        End Select
    End Sub

    Private Function FirstSpec(q As QueryExpression) As QuerySpecification
        While q IsNot Nothing
            If TypeOf q Is QuerySpecification Then Return CType(q, QuerySpecification)
            If TypeOf q Is BinaryQueryExpression Then
                q = CType(q, BinaryQueryExpression).FirstQueryExpression
            ElseIf TypeOf q Is QueryParenthesisExpression Then
                q = CType(q, QueryParenthesisExpression).QueryExpression
            Else
                Return Nothing
            End If
        End While
        Return Nothing
    End Function

    Private Function DerivedCols(q As QueryExpression) As Dictionary(Of String, Kind)
        Dim spec = FirstSpec(q)
        Dim d As New Dictionary(Of String, Kind)(StringComparer.OrdinalIgnoreCase)
        If spec Is Nothing Then Return d
        PushScope(spec.FromClause?.TableReferences)
        Try
            For Each e In spec.SelectElements
                If TypeOf e Is SelectScalarExpression Then
                    Dim s = CType(e, SelectScalarExpression)
                    Dim name = s.ColumnName?.Value
                    If name Is Nothing AndAlso TypeOf s.Expression Is ColumnReferenceExpression AndAlso CType(s.Expression, ColumnReferenceExpression).MultiPartIdentifier IsNot Nothing Then
                        name = CType(s.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value
                    End If
                    If name IsNot Nothing Then d(name) = ExprKind(s.Expression)
                ElseIf TypeOf e Is SelectStarExpression Then
                    For Each t In _scopes.Last()
                        If t.Cols IsNot Nothing Then
                            For Each kv In t.Cols
                                If Not d.ContainsKey(kv.Key) Then d(kv.Key) = kv.Value
                            Next
                        End If
                    Next
                End If
            Next
        Finally
            PopScope()
        End Try
        Return d
    End Function

    Private Function ColumnKind(c As ColumnReferenceExpression) As Kind
        If c.MultiPartIdentifier Is Nothing Then Return Kind.Unknown
        Dim ids = c.MultiPartIdentifier.Identifiers
        Dim col = ids.Last().Value
        Dim qual = If(ids.Count >= 2, ids(ids.Count - 2).Value, Nothing)
        For i = _scopes.Count - 1 To 0 Step -1
            For Each t In _scopes(i)
                If qual IsNot Nothing AndAlso Not (String.Equals(t.AliasName, qual, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(t.Name, qual, StringComparison.OrdinalIgnoreCase)) Then Continue For
                Dim k As Kind
                If t.Cols IsNot Nothing AndAlso t.Cols.TryGetValue(col, k) Then Return k
            Next
        Next
        Return Kind.Unknown
    End Function

    Public Shared Function KindOfType(dt As DataTypeReference) As Kind
        Dim sdt = TryCast(dt, SqlDataTypeReference)
        If sdt Is Nothing Then Return Kind.Unknown
        Select Case sdt.SqlDataTypeOption
            Case SqlDataTypeOption.Int, SqlDataTypeOption.BigInt, SqlDataTypeOption.SmallInt, SqlDataTypeOption.TinyInt, SqlDataTypeOption.Bit
                Return Kind.Int
            Case SqlDataTypeOption.Decimal, SqlDataTypeOption.Numeric, SqlDataTypeOption.Money, SqlDataTypeOption.SmallMoney, SqlDataTypeOption.Float, SqlDataTypeOption.Real
                Return Kind.Num
            Case SqlDataTypeOption.DateTime, SqlDataTypeOption.SmallDateTime, SqlDataTypeOption.Date, SqlDataTypeOption.DateTime2, SqlDataTypeOption.DateTimeOffset
                Return Kind.Dt
            Case SqlDataTypeOption.Char, SqlDataTypeOption.VarChar, SqlDataTypeOption.NChar, SqlDataTypeOption.NVarChar, SqlDataTypeOption.Text, SqlDataTypeOption.NText, SqlDataTypeOption.UniqueIdentifier, SqlDataTypeOption.Time
                Return Kind.Str
        End Select
        Return Kind.Unknown
    End Function

    Private Function ExprKind(e As ScalarExpression) As Kind
        Select Case True
            Case e Is Nothing : Return Kind.Unknown
            Case TypeOf e Is StringLiteral : Return Kind.Str
            Case TypeOf e Is IntegerLiteral : Return Kind.Int
            Case TypeOf e Is NumericLiteral, TypeOf e Is RealLiteral, TypeOf e Is MoneyLiteral : Return Kind.Num
            Case TypeOf e Is ColumnReferenceExpression : Return ColumnKind(CType(e, ColumnReferenceExpression))
            Case TypeOf e Is VariableReference
                Dim v As SqlVar = Nothing
                If _vars.TryGetValue(CType(e, VariableReference).Name, v) Then Return v.Kind
                Return Kind.Unknown
            Case TypeOf e Is ParenthesisExpression : Return ExprKind(CType(e, ParenthesisExpression).Expression)
            Case TypeOf e Is UnaryExpression : Return ExprKind(CType(e, UnaryExpression).Expression)
            Case TypeOf e Is BinaryExpression
                Dim b = CType(e, BinaryExpression)
                Dim ka = ExprKind(b.FirstExpression), kb = ExprKind(b.SecondExpression)
                If b.BinaryExpressionType = BinaryExpressionType.Add Then
                    If ka = Kind.Dt OrElse kb = Kind.Dt Then Return Kind.Dt
                    If IsConcat(ka, kb) Then Return Kind.Str
                End If
                If ka = Kind.Int AndAlso kb = Kind.Int Then Return Kind.Int
                If ka = Kind.Unknown AndAlso kb = Kind.Unknown Then Return Kind.Unknown
                Return Kind.Num
            Case TypeOf e Is CastCall : Return KindOfType(CType(e, CastCall).DataType)
            Case TypeOf e Is ConvertCall : Return KindOfType(CType(e, ConvertCall).DataType)
            Case TypeOf e Is TryCastCall : Return KindOfType(CType(e, TryCastCall).DataType)
            Case TypeOf e Is TryConvertCall : Return KindOfType(CType(e, TryConvertCall).DataType)
            Case TypeOf e Is FunctionCall : Return FuncKind(CType(e, FunctionCall))
            Case TypeOf e Is ScalarSubquery
                Dim spec = FirstSpec(CType(e, ScalarSubquery).QueryExpression)
                If spec Is Nothing OrElse spec.SelectElements.Count = 0 OrElse Not TypeOf spec.SelectElements(0) Is SelectScalarExpression Then Return Kind.Unknown
                PushScope(spec.FromClause?.TableReferences)
                Try
                    Return ExprKind(CType(spec.SelectElements(0), SelectScalarExpression).Expression)
                Finally
                    PopScope()
                End Try
            Case TypeOf e Is CaseExpression
                Return CaseKind(CaseResults(CType(e, CaseExpression)))
            Case TypeOf e Is CoalesceExpression : Return ExprKind(CType(e, CoalesceExpression).Expressions(0))
            Case TypeOf e Is NullIfExpression : Return ExprKind(CType(e, NullIfExpression).FirstExpression)
            Case TypeOf e Is IIfCall : Return ExprKind(CType(e, IIfCall).ThenExpression)
            Case TypeOf e Is ParameterlessCall : Return Kind.Dt
        End Select
        Return Kind.Unknown
    End Function

    Private Shared Function CaseResults(c As CaseExpression) As List(Of ScalarExpression)
        Dim list As New List(Of ScalarExpression)
        If TypeOf c Is SearchedCaseExpression Then
            list.AddRange(CType(c, SearchedCaseExpression).WhenClauses.Select(Function(w) w.ThenExpression))
        ElseIf TypeOf c Is SimpleCaseExpression Then
            list.AddRange(CType(c, SimpleCaseExpression).WhenClauses.Select(Function(w) w.ThenExpression))
        End If
        If c.ElseExpression IsNot Nothing Then list.Add(c.ElseExpression)
        Return list
    End Function

    ''' <summary>As SQL Server types a CASE: the result of highest precedence (date, then numbers, then strings).</summary>
    Private Function CaseKind(results As List(Of ScalarExpression)) As Kind
        Dim kinds = results.Select(Function(r) ExprKind(r)).ToList()
        For Each k In {Kind.Dt, Kind.Num, Kind.Int, Kind.Str}
            If kinds.Contains(k) Then Return k
        Next
        Return Kind.Unknown
    End Function

    Private Function CaseExpr(c As CaseExpression) As String
        Dim results = CaseResults(c)
        Dim k = CaseKind(results)
        If k <> Kind.Str AndAlso k <> Kind.Unknown Then
            ' String results beside numbers or dates take that type, as SQL Server converts them.
            For Each r In results
                If ExprKind(r) = Kind.Str Then _override(r) = If(k = Kind.Dt, AsDate(r), AsNumber(r))
            Next
        End If
        Return Generic(c)
    End Function

    Private Function FuncKind(f As FunctionCall) As Kind
        Dim a = f.Parameters
        Select Case f.FunctionName.Value.ToUpperInvariant()
            Case "ISNULL", "MAX", "MIN", "ABS", "ROUND", "FLOOR", "CEILING", "SUM"
                If a.Count = 0 Then Return Kind.Unknown
                Dim k = ExprKind(a(0))
                If k = Kind.Unknown AndAlso f.FunctionName.Value.ToUpperInvariant() = "ISNULL" AndAlso a.Count > 1 Then k = ExprKind(a(1))
                Return k
            Case "GETDATE", "DATEADD", "SYSDATETIME", "GETUTCDATE"
                Return Kind.Dt
            Case "LEN", "CHARINDEX", "DATEDIFF", "YEAR", "MONTH", "DAY", "DATEPART", "COUNT", "ISNUMERIC", "ISDATE", "OBJECT_ID", "COLUMNPROPERTY", "DATALENGTH", "ASCII"
                Return Kind.Int
            Case "AVG", "POWER", "SQRT"
                Return Kind.Num
            Case "SUBSTRING", "LEFT", "RIGHT", "LTRIM", "RTRIM", "REPLACE", "UPPER", "LOWER", "DATENAME", "QUOTENAME", "PARSENAME", "STR", "SPACE", "REPLICATE", "CHAR", "DB_NAME", "REVERSE", "NCHAR", "TRIM", "CONCAT"
                Return Kind.Str
        End Select
        Return Kind.Unknown
    End Function

    Private Shared Function IsConcat(ka As Kind, kb As Kind) As Boolean
        Return (ka = Kind.Str AndAlso (kb = Kind.Str OrElse kb = Kind.Unknown)) OrElse (kb = Kind.Str AndAlso ka = Kind.Unknown)
    End Function

    ' ---------------- dates ----------------

    Private Shared ReadOnly DateFormats As String() = {
        "d/MMM/yyyy", "d/MMM/yyyy H:m:s", "d/MMM/yyyy H:m:s.fff", "d/MMM/yyyy h:m:s tt", "d/MMM/yyyy H:m", "d/MMM/yyyy h:m tt", "d/MMM/yyyy h:mmtt",
        "d/MMMM/yyyy", "d-MMM-yyyy", "d-MMM-yyyy H:m:s", "d-MMM-yyyy h:m:s tt", "d MMM yyyy", "d MMMM yyyy", "d MMM yyyy H:m:s", "d MMM yyyy H:m:s:fff",
        "yyyy-M-d", "yyyy-M-d H:m:s", "yyyy-M-d H:m:s.fff", "yyyy-M-d H:m:s.ff", "yyyy-M-d H:m:s.f", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff", "yyyyMMdd", "yyyy/M/d",
        "M/d/yyyy", "M/d/yyyy H:m:s", "M/d/yyyy h:m:s tt", "M/d/yyyy H:m", "MMM d yyyy", "MMM d yyyy h:mmtt", "MMM d yyyy h:mm tt", "MMM d yyyy H:m:s", "MMM d, yyyy", "MMMM d yyyy", "MMMM d, yyyy"}

    Private Shared ReadOnly TimeFormats As String() = {"H:m:s", "H:m", "H:m:s.fff", "h:m:s tt", "h:m tt"}

    Public Shared Function ParseDate(s As String) As DateTime?
        Dim t = Text.RegularExpressions.Regex.Replace(s.Trim(), "\s+", " ")
        If t = "" Then Return New DateTime(1900, 1, 1)
        Dim d As DateTime
        If DateTime.TryParseExact(t, DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        ' A time alone is that time on 1900-01-01, as SQL Server reads it.
        If DateTime.TryParseExact(t, TimeFormats, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces Or DateTimeStyles.NoCurrentDateDefault, d) Then Return New DateTime(1900, 1, 1).Add(d.TimeOfDay)
        Return Nothing
    End Function

    ''' <summary>An expression as a date: literals are read as SQL Server reads them, strings through obvito_tsql.todate.</summary>
    Private Function AsDate(e As ScalarExpression) As String
        Dim inner = e
        While TypeOf inner Is ParenthesisExpression
            inner = CType(inner, ParenthesisExpression).Expression
        End While
        If TypeOf inner Is StringLiteral Then
            Dim d = ParseDate(CType(inner, StringLiteral).Value)
            If d.HasValue Then Return "TIMESTAMP'" & d.Value.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) & "'"
            Return Emit(e)
        End If
        If TypeOf inner Is VariableReference Then
            ' A string parameter's value is known now: it goes in as the date it reads as.
            Dim v As SqlVar = Nothing
            If _vars.TryGetValue(CType(inner, VariableReference).Name, v) AndAlso v.Kind = Kind.Str AndAlso TypeOf v.Value Is String Then
                Dim d = ParseDate(CStr(v.Value))
                If d.HasValue Then Return "TIMESTAMP'" & d.Value.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) & "'"
            End If
        End If
        If ExprKind(e) = Kind.Str Then Return "obvito_tsql.todate(" & Emit(e) & ")"
        Return Emit(e)
    End Function

    Private Function AsNumber(e As ScalarExpression) As String
        Dim lit = TryCast(e, StringLiteral)
        If lit IsNot Nothing Then
            Dim d As Decimal
            If lit.Value.Trim() = "" Then Return "0"
            If Decimal.TryParse(lit.Value.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d.ToString(CultureInfo.InvariantCulture)
        End If
        Return "(" & Emit(e) & " + 0)"
    End Function

    Private Function Coerce(k As Kind, e As ScalarExpression) As String
        If k = Kind.Dt Then Return AsDate(e)
        If (k = Kind.Num OrElse k = Kind.Int) AndAlso TypeOf e Is StringLiteral Then Return AsNumber(e)
        Return Emit(e)
    End Function

    Private Shared Function PartName(e As ScalarExpression) As String
        Dim c = TryCast(e, ColumnReferenceExpression)
        If c IsNot Nothing AndAlso c.MultiPartIdentifier IsNot Nothing Then Return c.MultiPartIdentifier.Identifiers.Last().Value.ToLowerInvariant()
        Dim l = TryCast(e, Literal)
        If l IsNot Nothing Then Return l.Value.ToLowerInvariant()
        Return ""
    End Function

    Private Shared Function Unit(part As String) As String
        Select Case part
            Case "yy", "yyyy", "year" : Return "YEAR"
            Case "qq", "q", "quarter" : Return "QUARTER"
            Case "mm", "m", "month" : Return "MONTH"
            Case "wk", "ww", "week" : Return "WEEK"
            Case "hh", "hour" : Return "HOUR"
            Case "mi", "n", "minute" : Return "MINUTE"
            Case "ss", "s", "second" : Return "SECOND"
            Case "ms", "millisecond" : Return "MILLISECOND"
            Case Else : Return "DAY"
        End Select
    End Function

    Private Shared Function DateDiffSql(part As String, a As String, b As String) As String
        Select Case Unit(part)
            Case "YEAR" : Return $"(YEAR({b}) - YEAR({a}))"
            Case "QUARTER" : Return $"((YEAR({b}) - YEAR({a})) * 4 + QUARTER({b}) - QUARTER({a}))"
            Case "MONTH" : Return $"((YEAR({b}) - YEAR({a})) * 12 + MONTH({b}) - MONTH({a}))"
            Case "WEEK" : Return $"(((TO_DAYS({b}) - DAYOFWEEK({b})) - (TO_DAYS({a}) - DAYOFWEEK({a}))) DIV 7)"
            Case "HOUR" : Return $"TIMESTAMPDIFF(HOUR, DATE_FORMAT({a}, '%Y-%m-%d %H:00:00'), DATE_FORMAT({b}, '%Y-%m-%d %H:00:00'))"
            Case "MINUTE" : Return $"TIMESTAMPDIFF(MINUTE, DATE_FORMAT({a}, '%Y-%m-%d %H:%i:00'), DATE_FORMAT({b}, '%Y-%m-%d %H:%i:00'))"
            Case "SECOND" : Return $"TIMESTAMPDIFF(SECOND, DATE_FORMAT({a}, '%Y-%m-%d %H:%i:%s'), DATE_FORMAT({b}, '%Y-%m-%d %H:%i:%s'))"
            Case "MILLISECOND" : Return $"(TIMESTAMPDIFF(MICROSECOND, {a}, {b}) DIV 1000)"
            Case Else : Return $"DATEDIFF({b}, {a})"
        End Select
    End Function

    Private Shared Function DatePartSql(part As String, d As String) As String
        Select Case part
            Case "dw", "weekday" : Return $"DAYOFWEEK({d})"
            Case "dy", "y", "dayofyear" : Return $"DAYOFYEAR({d})"
        End Select
        Select Case Unit(part)
            Case "YEAR" : Return $"YEAR({d})"
            Case "QUARTER" : Return $"QUARTER({d})"
            Case "MONTH" : Return $"MONTH({d})"
            Case "WEEK" : Return $"WEEK({d}, 0) + 1"
            Case "HOUR" : Return $"HOUR({d})"
            Case "MINUTE" : Return $"MINUTE({d})"
            Case "SECOND" : Return $"SECOND({d})"
            Case "MILLISECOND" : Return $"(MICROSECOND({d}) DIV 1000)"
            Case Else : Return $"DAYOFMONTH({d})"
        End Select
    End Function

    Private Shared Function DateStyle(d As String, style As Integer) As String
        Dim fmt As String = Nothing
        Select Case style
            Case 1 : fmt = "%m/%d/%y"
            Case 101 : fmt = "%m/%d/%Y"
            Case 2 : fmt = "%y.%m.%d"
            Case 102 : fmt = "%Y.%m.%d"
            Case 3 : fmt = "%d/%m/%y"
            Case 103 : fmt = "%d/%m/%Y"
            Case 4 : fmt = "%d.%m.%y"
            Case 104 : fmt = "%d.%m.%Y"
            Case 5 : fmt = "%d-%m-%y"
            Case 105 : fmt = "%d-%m-%Y"
            Case 6 : fmt = "%d %b %y"
            Case 106 : fmt = "%d %b %Y"
            Case 7 : fmt = "%b %d, %y"
            Case 107 : fmt = "%b %d, %Y"
            Case 8, 108 : fmt = "%H:%i:%s"
            Case 10 : fmt = "%m-%d-%y"
            Case 110 : fmt = "%m-%d-%Y"
            Case 11 : fmt = "%y/%m/%d"
            Case 111 : fmt = "%Y/%m/%d"
            Case 12 : fmt = "%y%m%d"
            Case 112 : fmt = "%Y%m%d"
            Case 20, 120 : fmt = "%Y-%m-%d %H:%i:%s"
            Case 13, 113 : Return $"CONCAT(DATE_FORMAT({d}, '%d %b %Y %H:%i:%s:'), LPAD(MICROSECOND({d}) DIV 1000, 3, '0'))"
            Case 21, 121, 126 : Return $"LEFT(DATE_FORMAT({d}, '{If(style = 126, "%Y-%m-%dT%H:%i:%s.%f", "%Y-%m-%d %H:%i:%s.%f")}'), 23)"
            Case 9, 109 : Return $"CONCAT(DATE_FORMAT({d}, '%b '), LPAD(DAYOFMONTH({d}), 2, ' '), ' ', YEAR({d}), ' ', LPAD(DATE_FORMAT({d}, '%l:%i:%s:'), 9, ' '), LPAD(MICROSECOND({d}) DIV 1000, 3, '0'), DATE_FORMAT({d}, '%p'))"
        End Select
        If fmt IsNot Nothing Then Return $"DATE_FORMAT({d}, '{fmt}')"
        ' Any style not listed above, including ones SQL Server rejects with an error, falls back
        ' here to the default 'mon dd yyyy hh:miAM' format.
        Return $"CONCAT(DATE_FORMAT({d}, '%b '), LPAD(DAYOFMONTH({d}), 2, ' '), ' ', YEAR({d}), ' ', LPAD(DATE_FORMAT({d}, '%l:%i'), 5, ' '), DATE_FORMAT({d}, '%p'))"
    End Function

    ' ---------------- expressions ----------------

    Private Function Args(a As IList(Of ScalarExpression)) As String
        Return String.Join(", ", a.Select(Function(x) Emit(x)))
    End Function

    Private Function Func(f As FunctionCall) As String
        If f.Collation IsNot Nothing Then SkipCollation(f.Collation)
        Dim a = f.Parameters
        Dim name = f.FunctionName.Value.ToUpperInvariant()
        Select Case name
            Case "ISNULL"
                Dim k0 = If(a.Count = 2, ExprKind(a(0)), Kind.Unknown)
                If k0 = Kind.Dt Then Return "IFNULL(" & Emit(a(0)) & ", " & AsDate(a(1)) & ")"
                If (k0 = Kind.Int OrElse k0 = Kind.Num) AndAlso ExprKind(a(1)) = Kind.Str Then
                    ' ISNULL takes the type of its first argument: '' beside a number is 0.
                    Return "IFNULL(" & Emit(a(0)) & ", " & AsNumber(a(1)) & ")"
                End If
                Return "IFNULL(" & Args(a) & ")"
            Case "GETDATE", "SYSDATETIME" : Return "NOW(3)"
            Case "GETUTCDATE" : Return "UTC_TIMESTAMP(3)"
            Case "LEN" : Return "CHAR_LENGTH(RTRIM(" & Emit(a(0)) & "))"
            Case "DATALENGTH" : Return "OCTET_LENGTH(" & Emit(a(0)) & ")"
            Case "CHARINDEX" : Return "LOCATE(" & Args(a) & ")"
            Case "ROUND"
                If a.Count = 3 AndAlso Not (TypeOf a(2) Is IntegerLiteral AndAlso CType(a(2), IntegerLiteral).Value = "0") Then
                    Return "TRUNCATE(" & Emit(a(0)) & ", " & Emit(a(1)) & ")"
                End If
                Return "ROUND(" & Emit(a(0)) & ", " & Emit(a(1)) & ")"
            Case "YEAR", "MONTH", "DAY"
                Return If(name = "DAY", "DAYOFMONTH", name) & "(" & AsDate(a(0)) & ")"
            Case "DATEADD"
                Dim u = Unit(PartName(a(0)))
                If u = "MILLISECOND" Then Return "DATE_ADD(" & AsDate(a(2)) & ", INTERVAL (" & Emit(a(1)) & ") * 1000 MICROSECOND)"
                Return "DATE_ADD(" & AsDate(a(2)) & ", INTERVAL " & Emit(a(1)) & " " & u & ")"
            Case "DATEDIFF" : Return DateDiffSql(PartName(a(0)), AsDate(a(1)), AsDate(a(2)))
            Case "DATEPART" : Return DatePartSql(PartName(a(0)), AsDate(a(1)))
            Case "DATENAME"
                Dim p = PartName(a(0))
                Dim d = AsDate(a(1))
                If Unit(p) = "MONTH" Then Return "MONTHNAME(" & d & ")"
                If p = "dw" OrElse p = "weekday" Then Return "DAYNAME(" & d & ")"
                Return "CAST(" & DatePartSql(p, d) & " AS CHAR)"
            Case "ISNUMERIC" : Return "obvito_tsql.isnumeric(" & Emit(a(0)) & ")"
            Case "ISDATE"
                Dim x = Emit(a(0))
                Return "(CASE WHEN TRIM(" & x & ") <> '' AND obvito_tsql.todate(" & x & ") IS NOT NULL THEN 1 ELSE 0 END)"
            ' Only the object name is passed on here. SQL Server's optional second argument, the
            ' object type, is ignored.
            Case "OBJECT_ID" : Return "obvito_tsql.object_id(DATABASE(), " & Emit(a(0)) & ")"
            Case "COLUMNPROPERTY"
                If PartName(a(2)) = "isidentity" Then Return "obvito_tsql.isidentity(DATABASE(), " & Emit(a(0)) & ", " & Emit(a(1)) & ")"
                ' Only the IsIdentity property is answered here. Every other property name gives
                ' NULL, while SQL Server answers properties such as AllowsNull and Precision.
                Return "NULL"
            ' Brackets are always used here, and any second argument is ignored. SQL Server's
            ' QUOTENAME also accepts a quote character such as ' or " as its second argument.
            Case "QUOTENAME" : Return "CONCAT('[', REPLACE(" & Emit(a(0)) & ", ']', ']]'), ']')"
            Case "PARSENAME" : Return "obvito_tsql.parsename(" & Args(a) & ")"
            ' Always gives the current database here, even when a database id is passed. SQL
            ' Server's DB_NAME(id) names the database with that id.
            Case "DB_NAME" : Return "DATABASE()"
            Case "REPLICATE" : Return "REPEAT(" & Args(a) & ")"
            Case "STR"
                Dim len = If(a.Count > 1, Emit(a(1)), "10")
                Dim dec = If(a.Count > 2, Emit(a(2)), "0")
                ' LPAD cuts a result that is longer than the length. SQL Server's STR gives a
                ' string of asterisks of that length instead.
                Return "LPAD(CAST(ROUND(" & Emit(a(0)) & ", " & dec & ") AS CHAR), " & len & ", ' ')"
            ' MariaDB's UUID() builds a time-based (version 1) value, while SQL Server's NEWID()
            ' gives a random one. Values from successive calls differ in how they sort.
            Case "NEWID" : Return "UUID()"
            ' Every user and login function gives the fixed name 'sa' here. SQL Server gives the
            ' name of the connected login or database user.
            Case "USER_NAME", "SUSER_SNAME", "SUSER_NAME", "CURRENT_USER", "SYSTEM_USER" : Return "'sa'"
            ' Always 'localhost' here. SQL Server's HOST_NAME() gives the client's workstation
            ' name.
            Case "HOST_NAME" : Return "'localhost'"
            ' IDENT_CURRENT's table argument is ignored here, so it gives this session's last
            ' inserted id. SQL Server's IDENT_CURRENT gives the last identity value for the named
            ' table, whatever session or scope produced it.
            Case "SCOPE_IDENTITY", "IDENT_CURRENT" : Return "LAST_INSERT_ID()"
            Case "CEILING" : Return "CEILING(" & Args(a) & ")"
            Case "LOG" : Return "LN(" & Args(a) & ")"
            Case "SQUARE" : Return "POW(" & Emit(a(0)) & ", 2)"
        End Select
        Dim distinct = If(f.UniqueRowFilter = UniqueRowFilter.Distinct, "DISTINCT ", "")
        Return name & "(" & distinct & Args(a) & ")"
    End Function

    ''' <summary>The MariaDB CAST target for a T-SQL type.</summary>
    Private Function CastType(dt As DataTypeReference, Optional defaultLen As Integer = 30) As String
        Dim sdt = TryCast(dt, SqlDataTypeReference)
        If sdt Is Nothing Then Return "CHAR"
        Dim p = sdt.Parameters
        Dim lenText = If(p.Count > 0, If(TypeOf p(0) Is MaxLiteral, "", "(" & p(0).Value & ")"), "(" & defaultLen & ")")
        Select Case sdt.SqlDataTypeOption
            Case SqlDataTypeOption.Int, SqlDataTypeOption.BigInt, SqlDataTypeOption.SmallInt, SqlDataTypeOption.TinyInt : Return "SIGNED"
            Case SqlDataTypeOption.Bit : Return "UNSIGNED"
            Case SqlDataTypeOption.Decimal, SqlDataTypeOption.Numeric
                If p.Count = 0 Then Return "DECIMAL(18,0)"
                Return "DECIMAL(" & p(0).Value & "," & If(p.Count > 1, p(1).Value, "0") & ")"
            Case SqlDataTypeOption.Money : Return "DECIMAL(19,4)"
            Case SqlDataTypeOption.SmallMoney : Return "DECIMAL(10,4)"
            Case SqlDataTypeOption.Float : Return "DOUBLE"
            Case SqlDataTypeOption.Real : Return "FLOAT"
            ' DATETIME2 and DATETIMEOFFSET keep only milliseconds here, and DATETIMEOFFSET also
            ' loses its time zone offset. In SQL Server both default to seven fractional digits.
            Case SqlDataTypeOption.DateTime, SqlDataTypeOption.DateTime2, SqlDataTypeOption.DateTimeOffset : Return "DATETIME(3)"
            Case SqlDataTypeOption.SmallDateTime : Return "DATETIME"
            Case SqlDataTypeOption.Date : Return "DATE"
            Case SqlDataTypeOption.Time : Return "TIME"
            Case SqlDataTypeOption.Char, SqlDataTypeOption.VarChar, SqlDataTypeOption.NChar, SqlDataTypeOption.NVarChar : Return "CHAR" & lenText
            Case SqlDataTypeOption.UniqueIdentifier : Return "CHAR(36)"
            Case SqlDataTypeOption.Binary, SqlDataTypeOption.VarBinary, SqlDataTypeOption.Image : Return "BINARY"
        End Select
        Return "CHAR"
    End Function

    Private Function CastTo(dt As DataTypeReference, e As ScalarExpression, style As ScalarExpression) As String
        Dim target = KindOfType(dt)
        Dim k = ExprKind(e)
        If target = Kind.Str Then
            Dim ct = CastType(dt)
            If k = Kind.Dt OrElse (k = Kind.Unknown AndAlso style IsNot Nothing) Then
                Dim st = 0
                If style IsNot Nothing Then Integer.TryParse(Emit(style).Trim(), st)
                Return "CAST(" & DateStyle(AsDate(e), st) & " AS " & ct & ")"
            End If
            Return "CAST(" & Emit(e) & " AS " & ct & ")"
        End If
        If target = Kind.Dt Then
            If style IsNot Nothing AndAlso k <> Kind.Dt Then
                Dim st = 0
                Integer.TryParse(Emit(style).Trim(), st)
                Select Case st
                    Case 103, 3 : Return "STR_TO_DATE(" & Emit(e) & ", '%d/%m/%Y')"
                    Case 105, 5 : Return "STR_TO_DATE(" & Emit(e) & ", '%d-%m-%Y')"
                    Case 104, 4 : Return "STR_TO_DATE(" & Emit(e) & ", '%d.%m.%Y')"
                End Select
            End If
            If k = Kind.Str OrElse TypeOf e Is StringLiteral Then Return "CAST(" & AsDate(e) & " AS " & CastType(dt) & ")"
            Return "CAST(" & Emit(e) & " AS " & CastType(dt) & ")"
        End If
        Dim targetType = CastType(dt)
        ' SQL Server cuts the fraction off when it makes an integer; MariaDB would round it.
        If targetType = "SIGNED" AndAlso k <> Kind.Int Then Return "CAST(TRUNCATE(" & Emit(e) & ", 0) AS SIGNED)"
        Return "CAST(" & Emit(e) & " AS " & targetType & ")"
    End Function

    Private Function Binary(b As BinaryExpression) As String
        Dim ka = ExprKind(b.FirstExpression), kb = ExprKind(b.SecondExpression)
        Dim a = Emit(b.FirstExpression), c = Emit(b.SecondExpression)
        Select Case b.BinaryExpressionType
            Case BinaryExpressionType.Add
                If IsConcat(ka, kb) Then Return "CONCAT(" & a & ", " & c & ")"
                If ka = Kind.Dt AndAlso (kb = Kind.Int OrElse kb = Kind.Num) Then Return "DATE_ADD(" & a & ", INTERVAL " & c & " DAY)"
                ' SQL Server reads the string beside a date as a time on 1900-01-01 and adds it.
                If ka = Kind.Dt AndAlso kb = Kind.Str Then Return "ADDTIME(" & a & ", CAST(" & c & " AS TIME))"
                If ka = Kind.Str AndAlso kb = Kind.Dt Then Return "ADDTIME(" & c & ", CAST(" & a & " AS TIME))"
                ' Two dates: the second adds its distance from 1900-01-01 (a time of day on its own).
                If ka = Kind.Dt AndAlso kb = Kind.Dt Then Return "TIMESTAMPADD(MICROSECOND, TIMESTAMPDIFF(MICROSECOND, '1900-01-01', " & c & "), " & a & ")"
                Return a & " + " & c
            Case BinaryExpressionType.Subtract
                If ka = Kind.Dt AndAlso (kb = Kind.Int OrElse kb = Kind.Num) Then Return "DATE_SUB(" & a & ", INTERVAL " & c & " DAY)"
                Return a & " - " & c
            Case BinaryExpressionType.Multiply : Return a & " * " & c
            Case BinaryExpressionType.Divide
                If ka = Kind.Int AndAlso kb = Kind.Int Then Return "(" & a & " DIV " & c & ")"
                Return a & " / " & c
            Case BinaryExpressionType.Modulo : Return a & " % " & c
            Case BinaryExpressionType.BitwiseAnd : Return a & " & " & c
            Case BinaryExpressionType.BitwiseOr : Return a & " | " & c
            Case BinaryExpressionType.BitwiseXor : Return a & " ^ " & c
        End Select
        Return Generic(b)
    End Function

    Private Function Compare(b As BooleanComparisonExpression) As String
        Dim ka = ExprKind(b.FirstExpression), kb = ExprKind(b.SecondExpression)
        Dim a As String, c As String
        If ka = Kind.Dt AndAlso kb <> Kind.Dt Then
            a = Emit(b.FirstExpression) : c = AsDate(b.SecondExpression)
        ElseIf kb = Kind.Dt AndAlso ka <> Kind.Dt Then
            a = AsDate(b.FirstExpression) : c = Emit(b.SecondExpression)
        Else
            a = Emit(b.FirstExpression) : c = Emit(b.SecondExpression)
        End If
        Dim op As String
        Select Case b.ComparisonType
            Case BooleanComparisonType.Equals : op = "="
            Case BooleanComparisonType.NotEqualToBrackets, BooleanComparisonType.NotEqualToExclamation : op = "<>"
            Case BooleanComparisonType.GreaterThan : op = ">"
            Case BooleanComparisonType.LessThan : op = "<"
            Case BooleanComparisonType.GreaterThanOrEqualTo, BooleanComparisonType.NotLessThan : op = ">="
            Case BooleanComparisonType.LessThanOrEqualTo, BooleanComparisonType.NotGreaterThan : op = "<="
            Case Else : Return Generic(b)
        End Select
        Return a & " " & op & " " & c
    End Function

    Private Function InPred(p As InPredicate) As String
        Dim lhs = Emit(p.Expression)
        Dim notText = If(p.NotDefined, " NOT IN ", " IN ")
        If p.Subquery IsNot Nothing Then
            Dim spec = FirstSpec(p.Subquery.QueryExpression)
            Dim inner = Emit(p.Subquery.QueryExpression)
            If spec IsNot Nothing AndAlso spec.TopRowFilter IsNot Nothing Then
                Return lhs & notText & "(SELECT * FROM (" & inner & ") AS `_in`)"
            End If
            Return lhs & notText & "(" & inner & ")"
        End If
        Dim k = ExprKind(p.Expression)
        Return lhs & notText & "(" & String.Join(", ", p.Values.Select(Function(v) Coerce(k, v))) & ")"
    End Function

    ' ---------------- queries ----------------

    Private Function SelectStmt(s As SelectStatement) As String
        If s.Into Is Nothing Then Return Emit(s.QueryExpression)
        ' SELECT … INTO t: the INTO clause goes, the query becomes CREATE TABLE t AS SELECT.
        Dim i = s.Into.FirstTokenIndex - 1
        While i >= 0 AndAlso _toks(i).TokenType <> TSqlTokenType.Into
            i -= 1
        End While
        For j = Math.Max(i, 0) To s.Into.LastTokenIndex
            _skip.Add(j)
        Next
        ChangesSchema = True
        _selectInto = True
        Dim q = Emit(s.QueryExpression)
        _selectInto = False
        Return "CREATE TABLE " & TableName(s.Into) & " AS " & q
    End Function

    ''' <summary>As SQL Server does, SELECT … INTO from one table keeps the identity column it selects as it stands.</summary>
    Public Function IdentityCarry(s As SelectStatement) As String
        Dim spec = TryCast(s.QueryExpression, QuerySpecification)
        If spec Is Nothing OrElse spec.FromClause Is Nothing OrElse spec.FromClause.TableReferences.Count <> 1 OrElse spec.GroupByClause IsNot Nothing OrElse spec.UniqueRowFilter = UniqueRowFilter.Distinct Then Return Nothing
        Dim t = TryCast(spec.FromClause.TableReferences(0), NamedTableReference)
        If t Is Nothing Then Return Nothing
        Dim cols = _s.Columns.Columns(DbOf(t.SchemaObject), t.SchemaObject.BaseIdentifier.Value)
        Dim ident = cols?.FirstOrDefault(Function(c) c.Identity)
        If ident Is Nothing Then Return Nothing
        Dim kept As String = Nothing
        For Each e In spec.SelectElements
            If TypeOf e Is SelectStarExpression Then
                kept = ident.Name
            ElseIf TypeOf e Is SelectScalarExpression Then
                Dim c = TryCast(CType(e, SelectScalarExpression).Expression, ColumnReferenceExpression)
                If c IsNot Nothing AndAlso c.MultiPartIdentifier IsNot Nothing AndAlso String.Equals(c.MultiPartIdentifier.Identifiers.Last().Value, ident.Name, StringComparison.OrdinalIgnoreCase) Then
                    kept = If(CType(e, SelectScalarExpression).ColumnName?.Value, ident.Name)
                End If
            End If
        Next
        If kept Is Nothing Then Return Nothing
        Return "ALTER TABLE " & TableName(s.Into) & " MODIFY " & Q(kept) & " " & ident.ColumnType & " NOT NULL AUTO_INCREMENT, ADD KEY (" & Q(kept) & ")"
    End Function

    Private Function QuerySpec(q As QuerySpecification) As String
        PushScope(q.FromClause?.TableReferences)
        Try
            Dim limit As String = Nothing
            If q.TopRowFilter IsNot Nothing Then
                Dim e = q.TopRowFilter.Expression
                While TypeOf e Is ParenthesisExpression
                    e = CType(e, ParenthesisExpression).Expression
                End While
                limit = Emit(e)
                For j = q.TopRowFilter.FirstTokenIndex To q.TopRowFilter.LastTokenIndex
                    _skip.Add(j)
                Next
            End If
            Dim body = Generic(q)
            If limit IsNot Nothing Then
                body = body.TrimEnd() & " LIMIT " & limit
                If TypeOf Parent() Is BinaryQueryExpression Then body = "(" & body & ")"
            End If
            Return body
        Finally
            PopScope()
        End Try
    End Function

    Private Function UnionExpr(b As BinaryQueryExpression) As String
        Dim specs = Operands(b)
        ' As SQL Server types a UNION column: by the operand of highest precedence (date, then numbers,
        ' then strings), the others converted to it. An INSERT's target and an outer UNION type theirs.
        If Not _coerce.ContainsKey(specs(0)) AndAlso specs.All(Function(o) o.SelectElements.All(Function(x) TypeOf x Is SelectScalarExpression)) Then
            Dim cols = specs.Select(Function(o)
                                        PushScope(o.FromClause?.TableReferences)
                                        Try
                                            Return o.SelectElements.Select(Function(x) ExprKind(CType(x, SelectScalarExpression).Expression)).ToList()
                                        Finally
                                            PopScope()
                                        End Try
                                    End Function).ToList()
            Dim kinds = cols(0).Select(Function(x, i) {Kind.Dt, Kind.Num, Kind.Int}.FirstOrDefault(Function(k) cols.Any(Function(c) i < c.Count AndAlso c(i) = k))).ToList()
            If kinds.Any(Function(k) k <> Kind.Unknown) Then
                For Each o In specs
                    _coerce(o) = kinds
                Next
            End If
        End If
        Dim sb As New StringBuilder()
        sb.Append(Emit(b.FirstQueryExpression))
        Select Case b.BinaryQueryExpressionType
            Case BinaryQueryExpressionType.Union : sb.Append(" UNION ")
            Case BinaryQueryExpressionType.Except : sb.Append(" EXCEPT ")
            Case BinaryQueryExpressionType.Intersect : sb.Append(" INTERSECT ")
        End Select
        If b.All Then sb.Append("ALL ")
        sb.Append(Emit(b.SecondQueryExpression))
        If b.OrderByClause IsNot Nothing Then
            _unionOrder = FirstSpec(b)
            sb.Append(" " & Emit(b.OrderByClause))
            _unionOrder = Nothing
        End If
        Return sb.ToString()
    End Function

    Private Function SelectElement(s As SelectScalarExpression) As String
        Dim e As String
        Dim spec = TryCast(Parent(), QuerySpecification)
        Dim kinds As List(Of Kind) = Nothing
        Dim idx = If(spec Is Nothing, -1, spec.SelectElements.IndexOf(s))
        If idx >= 0 AndAlso _coerce.TryGetValue(spec, kinds) AndAlso idx < kinds.Count AndAlso kinds(idx) <> Kind.Unknown Then
            e = Coerce(kinds(idx), s.Expression)
        ElseIf _selectInto AndAlso TypeOf s.Expression Is NullLiteral Then
            e = "CAST(NULL AS INT)"
        ElseIf _selectInto AndAlso TypeOf s.Expression Is StringLiteral AndAlso CType(s.Expression, StringLiteral).Value = "" Then
            e = "CAST('' AS CHAR(1))"
        Else
            e = Emit(s.Expression)
        End If
        If s.ColumnName IsNot Nothing Then Return e & " AS " & Q(s.ColumnName.Value)
        ' A converted column keeps the name it has unconverted, as SQL Server gives it.
        Dim col = TryCast(s.Expression, ColumnReferenceExpression)
        If kinds IsNot Nothing AndAlso col?.MultiPartIdentifier IsNot Nothing Then Return e & " AS " & Q(col.MultiPartIdentifier.Identifiers.Last().Value)
        Return e
    End Function

    ''' <summary>A bare * beside other columns: MariaDB wants it qualified, one table.* for each table of the FROM clause.</summary>
    Private Function SelectStar(s As SelectStarExpression) As String
        Dim spec = TryCast(Parent(), QuerySpecification)
        If s.Qualifier IsNot Nothing OrElse spec Is Nothing OrElse spec.SelectElements.Count < 2 OrElse spec.FromClause Is Nothing Then Return Generic(s)
        Dim names As New List(Of String)
        Dim visit As Action(Of TableReference) = Nothing
        visit = Sub(r)
                    Select Case True
                        Case TypeOf r Is NamedTableReference
                            Dim t = CType(r, NamedTableReference)
                            names.Add(If(t.Alias?.Value, t.SchemaObject.BaseIdentifier.Value))
                        Case TypeOf r Is JoinTableReference
                            visit(CType(r, JoinTableReference).FirstTableReference)
                            visit(CType(r, JoinTableReference).SecondTableReference)
                        Case TypeOf r Is JoinParenthesisTableReference
                            visit(CType(r, JoinParenthesisTableReference).Join)
                        Case TypeOf r Is TableReferenceWithAlias AndAlso CType(r, TableReferenceWithAlias).Alias IsNot Nothing
                            names.Add(CType(r, TableReferenceWithAlias).Alias.Value)
                    End Select
                End Sub
        For Each r In spec.FromClause.TableReferences
            visit(r)
        Next
        If names.Count = 0 Then Return Generic(s)
        Return String.Join(", ", names.Select(Function(n) Q(n) & ".*"))
    End Function

    ' ---------------- data changes ----------------

    Private Function TargetTable(r As TableReference) As NamedTableReference
        Dim t = TryCast(r, NamedTableReference)
        If t Is Nothing Then Throw New TsqlException(102, "Incorrect syntax near the target table.")
        Return t
    End Function

    Private Function Insert(spec As InsertSpecification) As String
        Dim t = TargetTable(spec.Target)
        Dim tableCols = _s.Columns.Columns(DbOf(t.SchemaObject), t.SchemaObject.BaseIdentifier.Value)
        Dim names As New List(Of String)
        Dim kinds As New List(Of Kind)
        If spec.Columns.Count > 0 Then
            For Each c In spec.Columns
                Dim n = c.MultiPartIdentifier.Identifiers.Last().Value
                names.Add(n)
                Dim ci = tableCols?.FirstOrDefault(Function(x) String.Equals(x.Name, n, StringComparison.OrdinalIgnoreCase))
                kinds.Add(If(ci Is Nothing, Kind.Unknown, ci.Kind))
            Next
        ElseIf tableCols IsNot Nothing Then
            For Each ci In tableCols.Where(Function(x) Not x.Identity)
                names.Add(ci.Name) : kinds.Add(ci.Kind)
            Next
        End If
        Dim sb As New StringBuilder("INSERT INTO " & TableName(t.SchemaObject))
        If names.Count > 0 Then sb.Append(" (" & String.Join(", ", names.Select(Function(n) Q(n))) & ")")
        Select Case True
            Case TypeOf spec.InsertSource Is ValuesInsertSource
                Dim v = CType(spec.InsertSource, ValuesInsertSource)
                If v.IsDefaultValues Then Return sb.ToString() & " VALUES ()"
                PushScope(Nothing)
                Try
                    sb.Append(" VALUES ")
                    sb.Append(String.Join(", ", v.RowValues.Select(Function(r) "(" & String.Join(", ", r.ColumnValues.Select(Function(x, i) Coerce(If(i < kinds.Count, kinds(i), Kind.Unknown), x))) & ")")))
                Finally
                    PopScope()
                End Try
            Case TypeOf spec.InsertSource Is SelectInsertSource
                Dim q = CType(spec.InsertSource, SelectInsertSource).Select
                For Each s In Operands(q)
                    _coerce(s) = kinds
                Next
                sb.Append(" " & Emit(q))
            Case Else
                ' INSERT … EXEC, which SQL Server accepts, is rejected here with error 102.
                Throw New TsqlException(102, "Incorrect syntax near 'EXEC'.")
        End Select
        Return sb.ToString()
    End Function

    Private Function Operands(q As QueryExpression) As List(Of QuerySpecification)
        Dim list As New List(Of QuerySpecification)
        If TypeOf q Is QuerySpecification Then
            list.Add(CType(q, QuerySpecification))
        ElseIf TypeOf q Is BinaryQueryExpression Then
            list.AddRange(Operands(CType(q, BinaryQueryExpression).FirstQueryExpression))
            list.AddRange(Operands(CType(q, BinaryQueryExpression).SecondQueryExpression))
        ElseIf TypeOf q Is QueryParenthesisExpression Then
            list.AddRange(Operands(CType(q, QueryParenthesisExpression).QueryExpression))
        End If
        Return list
    End Function

    ''' <summary>The FROM-clause table that an UPDATE or DELETE target names (by alias or by table name).</summary>
    Private Function FindTarget(refs As IList(Of TableReference), target As NamedTableReference) As NamedTableReference
        Dim name = target.SchemaObject.BaseIdentifier.Value
        Dim unqualified = target.SchemaObject.Identifiers.Count = 1
        Dim found As NamedTableReference = Nothing
        Dim visit As Action(Of TableReference) = Nothing
        visit = Sub(r)
                    If found IsNot Nothing Then Return
                    If TypeOf r Is NamedTableReference Then
                        Dim t = CType(r, NamedTableReference)
                        If unqualified AndAlso t.Alias IsNot Nothing AndAlso String.Equals(t.Alias.Value, name, StringComparison.OrdinalIgnoreCase) Then found = t : Return
                        If t.Alias Is Nothing OrElse Not unqualified Then
                            If String.Equals(t.SchemaObject.BaseIdentifier.Value, name, StringComparison.OrdinalIgnoreCase) Then found = t
                        End If
                    ElseIf TypeOf r Is JoinTableReference Then
                        visit(CType(r, JoinTableReference).FirstTableReference)
                        visit(CType(r, JoinTableReference).SecondTableReference)
                    ElseIf TypeOf r Is JoinParenthesisTableReference Then
                        visit(CType(r, JoinParenthesisTableReference).Join)
                    End If
                End Sub
        For Each r In refs
            visit(r)
        Next
        If found Is Nothing AndAlso unqualified Then
            ' The one reference to the same table, even under an alias, is the target.
            Dim same As New List(Of NamedTableReference)
            Dim collect As Action(Of TableReference) = Nothing
            collect = Sub(r)
                          If TypeOf r Is NamedTableReference Then
                              If String.Equals(CType(r, NamedTableReference).SchemaObject.BaseIdentifier.Value, name, StringComparison.OrdinalIgnoreCase) Then same.Add(CType(r, NamedTableReference))
                          ElseIf TypeOf r Is JoinTableReference Then
                              collect(CType(r, JoinTableReference).FirstTableReference)
                              collect(CType(r, JoinTableReference).SecondTableReference)
                          ElseIf TypeOf r Is JoinParenthesisTableReference Then
                              collect(CType(r, JoinParenthesisTableReference).Join)
                          End If
                      End Sub
            For Each r In refs
                collect(r)
            Next
            If same.Count = 1 Then found = same(0)
        End If
        Return found
    End Function

    Private Function Update(spec As UpdateSpecification) As String
        Dim target = TargetTable(spec.Target)
        Dim tableCols = _s.Columns.Columns(DbOf(target.SchemaObject), target.SchemaObject.BaseIdentifier.Value)
        Dim qualifier As String = Nothing
        Dim tables As String
        Dim nolockOthers As String = Nothing
        If spec.FromClause Is Nothing Then
            PushScope(Nothing, target)
            tables = TableName(target.SchemaObject)
        Else
            Dim refs = spec.FromClause.TableReferences
            Dim found = FindTarget(refs, target)
            If found IsNot Nothing Then
                PushScope(refs)
                tableCols = _s.Columns.Columns(DbOf(found.SchemaObject), found.SchemaObject.BaseIdentifier.Value)
                qualifier = If(found.Alias?.Value, found.SchemaObject.BaseIdentifier.Value)
                tables = String.Join(", ", refs.Select(Function(r) Emit(r)))
                ' SQL Server reads a WITH (NOLOCK) table without locks; MariaDB locks every row a
                ' multi-table UPDATE reads, so another open transaction's rows would block it. When
                ' the other tables are all NOLOCK and the new values come from the target alone,
                ' they go into an EXISTS, which this session's READ UNCOMMITTED reads unlocked.
                Dim others = refs.Where(Function(r) r IsNot found).ToList()
                If refs.Contains(found) AndAlso others.Count > 0 AndAlso others.All(Function(r) NoLockBeside(r, found)) AndAlso
                   spec.SetClauses.All(Function(sc) TypeOf sc Is AssignmentSetClause AndAlso ReadsOnly(CType(sc, AssignmentSetClause).NewValue, qualifier)) Then
                    nolockOthers = String.Join(", ", others.Select(Function(r) Emit(r)))
                    tables = TableName(found.SchemaObject) & " AS " & Q(qualifier)
                End If
            Else
                PushScope(refs, target)
                qualifier = target.SchemaObject.BaseIdentifier.Value
                tables = TableName(target.SchemaObject) & " AS " & Q(qualifier) & ", " & String.Join(", ", refs.Select(Function(r) Emit(r)))
            End If
        End If
        Try
            Dim sets As New List(Of String)
            For Each sc In spec.SetClauses
                Dim a = TryCast(sc, AssignmentSetClause)
                If a Is Nothing OrElse a.Column Is Nothing Then Throw New TsqlException(102, "Incorrect syntax near 'SET'.")
                Dim col = a.Column.MultiPartIdentifier.Identifiers.Last().Value
                Dim ci = tableCols?.FirstOrDefault(Function(x) String.Equals(x.Name, col, StringComparison.OrdinalIgnoreCase))
                Dim value = Coerce(If(ci Is Nothing, Kind.Unknown, ci.Kind), a.NewValue)
                Dim lhs = If(qualifier Is Nothing, Q(col), Q(qualifier) & "." & Q(col))
                Select Case a.AssignmentKind
                    Case AssignmentKind.AddEquals : value = lhs & " + " & value
                    Case AssignmentKind.SubtractEquals : value = lhs & " - " & value
                End Select
                sets.Add(lhs & " = " & value)
            Next
            Dim where = If(spec.WhereClause Is Nothing, "", " " & Emit(spec.WhereClause))
            If nolockOthers IsNot Nothing Then Return "UPDATE " & tables & " SET " & String.Join(", ", sets) & " WHERE EXISTS (SELECT 1 FROM " & nolockOthers & where & ")"
            Return "UPDATE " & tables & " SET " & String.Join(", ", sets) & where
        Finally
            PopScope()
        End Try
    End Function

    ''' <summary>A table other than the target, read WITH (NOLOCK).</summary>
    Private Shared Function NoLockBeside(r As TableReference, target As NamedTableReference) As Boolean
        Dim t = TryCast(r, NamedTableReference)
        Return t IsNot Nothing AndAlso t.TableHints.Any(Function(h) h.HintKind = TableHintKind.NoLock) AndAlso
            Not String.Equals(t.SchemaObject.BaseIdentifier.Value, target.SchemaObject.BaseIdentifier.Value, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>True when every column the value names is qualified by the target.</summary>
    Private Shared Function ReadsOnly(value As ScalarExpression, qualifier As String) As Boolean
        Dim cols As New ColumnRefs
        value.Accept(cols)
        Return cols.Found.All(Function(c) c.MultiPartIdentifier IsNot Nothing AndAlso c.MultiPartIdentifier.Identifiers.Count > 1 AndAlso
            String.Equals(c.MultiPartIdentifier.Identifiers(c.MultiPartIdentifier.Identifiers.Count - 2).Value, qualifier, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Class ColumnRefs
        Inherits TSqlFragmentVisitor
        Public ReadOnly Found As New List(Of ColumnReferenceExpression)
        Public Overrides Sub Visit(node As ColumnReferenceExpression)
            Found.Add(node)
        End Sub
    End Class

    Private Function Delete(spec As DeleteSpecification) As String
        Dim target = TargetTable(spec.Target)
        If spec.FromClause Is Nothing Then
            PushScope(Nothing, target)
            Try
                Return "DELETE FROM " & TableName(target.SchemaObject) & If(spec.WhereClause Is Nothing, "", " " & Emit(spec.WhereClause))
            Finally
                PopScope()
            End Try
        End If
        Dim refs = spec.FromClause.TableReferences
        Dim found = FindTarget(refs, target)
        PushScope(refs, If(found Is Nothing, target, Nothing))
        Try
            Dim tables = String.Join(", ", refs.Select(Function(r) Emit(r)))
            Dim qualifier As String
            If found IsNot Nothing Then
                qualifier = If(found.Alias?.Value, found.SchemaObject.BaseIdentifier.Value)
            Else
                qualifier = target.SchemaObject.BaseIdentifier.Value
                tables = TableName(target.SchemaObject) & " AS " & Q(qualifier) & ", " & tables
            End If
            Return "DELETE " & Q(qualifier) & " FROM " & tables & If(spec.WhereClause Is Nothing, "", " " & Emit(spec.WhereClause))
        Finally
            PopScope()
        End Try
    End Function

    ' ---------------- tables ----------------

    ''' <summary>The MariaDB column type for a T-SQL column type.</summary>
    Public Function ColumnType(dt As DataTypeReference) As String
        Dim sdt = TryCast(dt, SqlDataTypeReference)
        If sdt Is Nothing Then
            Select Case dt.Name.BaseIdentifier.Value.ToLowerInvariant()
                Case "sysname" : Return "VARCHAR(128)"
                Case Else : Return "LONGTEXT"
            End Select
        End If
        Dim p = sdt.Parameters
        Dim isMax = p.Count > 0 AndAlso TypeOf p(0) Is MaxLiteral
        Dim n = If(p.Count > 0 AndAlso Not isMax, CInt(p(0).Value), 1)
        Select Case sdt.SqlDataTypeOption
            Case SqlDataTypeOption.BigInt : Return "BIGINT"
            Case SqlDataTypeOption.Int : Return "INT"
            Case SqlDataTypeOption.SmallInt : Return "SMALLINT"
            Case SqlDataTypeOption.TinyInt : Return "TINYINT UNSIGNED"
            Case SqlDataTypeOption.Bit : Return "TINYINT(1)"
            Case SqlDataTypeOption.Decimal, SqlDataTypeOption.Numeric
                If p.Count = 0 Then Return "DECIMAL(18,0)"
                Return "DECIMAL(" & p(0).Value & "," & If(p.Count > 1, p(1).Value, "0") & ")"
            Case SqlDataTypeOption.Money : Return "DECIMAL(19,4)"
            Case SqlDataTypeOption.SmallMoney : Return "DECIMAL(10,4)"
            Case SqlDataTypeOption.Float
                If p.Count > 0 AndAlso CInt(p(0).Value) <= 24 Then Return "FLOAT"
                Return "DOUBLE"
            Case SqlDataTypeOption.Real : Return "FLOAT"
            ' DATETIME2 and DATETIMEOFFSET columns keep only milliseconds and no offset. SQL
            ' Server stores up to seven fractional digits, and the offset for DATETIMEOFFSET.
            Case SqlDataTypeOption.DateTime, SqlDataTypeOption.DateTime2, SqlDataTypeOption.DateTimeOffset : Return "DATETIME(3)"
            Case SqlDataTypeOption.SmallDateTime : Return "DATETIME"
            Case SqlDataTypeOption.Date : Return "DATE"
            Case SqlDataTypeOption.Time : Return "TIME"
            Case SqlDataTypeOption.Char, SqlDataTypeOption.NChar
                Return If(n <= 255, "CHAR(" & n & ")", "VARCHAR(" & n & ")")
            Case SqlDataTypeOption.VarChar, SqlDataTypeOption.NVarChar
                Return If(isMax, "LONGTEXT", "VARCHAR(" & n & ")")
            Case SqlDataTypeOption.Text, SqlDataTypeOption.NText, SqlDataTypeOption.Sql_Variant : Return "LONGTEXT"
            Case SqlDataTypeOption.Binary : Return "BINARY(" & n & ")"
            Case SqlDataTypeOption.VarBinary : Return If(isMax, "LONGBLOB", "VARBINARY(" & n & ")")
            Case SqlDataTypeOption.Image : Return "LONGBLOB"
            Case SqlDataTypeOption.UniqueIdentifier : Return "CHAR(36)"
            ' SQL Server changes a timestamp or rowversion column by itself on every insert and
            ' update. Here it becomes a plain BIGINT that changes only when it is written.
            Case SqlDataTypeOption.Timestamp, SqlDataTypeOption.Rowversion : Return "BIGINT"
        End Select
        Return "LONGTEXT"
    End Function

    Private Function DefaultExpr(e As ScalarExpression) As String
        Dim inner = e
        While TypeOf inner Is ParenthesisExpression
            inner = CType(inner, ParenthesisExpression).Expression
        End While
        If TypeOf inner Is FunctionCall AndAlso CType(inner, FunctionCall).FunctionName.Value.Equals("getdate", StringComparison.OrdinalIgnoreCase) Then Return "CURRENT_TIMESTAMP"
        Return "(" & Emit(inner) & ")"
    End Function

    ''' <summary>Column definitions and keys of a CREATE TABLE or ALTER TABLE ADD.</summary>
    Private Function TableElements(def As TableDefinition, ByRef autoStart As Long, forAlter As Boolean) As List(Of String)
        Dim cols As New List(Of (Name As String, Type As String, Tail As String))
        Dim keys As New List(Of String)
        Dim identity As String = Nothing
        Dim keyed As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each c In def.ColumnDefinitions
            Dim type = If(c.DataType Is Nothing, "LONGTEXT", ColumnType(c.DataType))
            Dim rest As New StringBuilder()
            Dim nullable = True
            For Each k In c.Constraints
                If TypeOf k Is NullableConstraintDefinition Then
                    nullable = CType(k, NullableConstraintDefinition).Nullable
                ElseIf TypeOf k Is UniqueConstraintDefinition Then
                    Dim u = CType(k, UniqueConstraintDefinition)
                    keys.Add(If(u.IsPrimaryKey, "PRIMARY KEY", "UNIQUE KEY") & " (" & Q(c.ColumnIdentifier.Value) & ")")
                    keyed.Add(c.ColumnIdentifier.Value)
                    If u.IsPrimaryKey Then nullable = False
                End If
            Next
            If c.IdentityOptions IsNot Nothing Then
                identity = c.ColumnIdentifier.Value
                rest.Append(" AUTO_INCREMENT")
                nullable = False
                If c.IdentityOptions.IdentitySeed IsNot Nothing Then
                    Dim seed As Long
                    If Long.TryParse(Emit(c.IdentityOptions.IdentitySeed).Trim(), seed) AndAlso seed > 1 Then autoStart = seed
                End If
            End If
            If Not nullable Then rest.Insert(0, " NOT NULL") Else rest.Insert(0, " NULL")
            If c.DefaultConstraint IsNot Nothing Then rest.Append(" DEFAULT " & DefaultExpr(c.DefaultConstraint.Expression))
            cols.Add((c.ColumnIdentifier.Value, type, rest.ToString()))
        Next
        For Each k In def.TableConstraints
            If TypeOf k Is UniqueConstraintDefinition Then
                Dim u = CType(k, UniqueConstraintDefinition)
                Dim names = u.Columns.Select(Function(x) x.Column.MultiPartIdentifier.Identifiers.Last().Value).ToList()
                keys.Add(If(u.IsPrimaryKey, "PRIMARY KEY", "UNIQUE KEY") & " (" & String.Join(", ", names.Select(Function(x) Q(x))) & ")")
                If names.Count > 0 Then keyed.Add(names(0))
            End If
        Next
        ' MariaDB keeps a row under 65,535 bytes: the longest strings become TEXT when the table is wider.
        Dim width = Function() cols.Sum(Function(x) RowBytes(x.Type))
        While width() > 65000
            Dim widest = cols.Where(Function(x) x.Type.StartsWith("VARCHAR") OrElse x.Type.StartsWith("CHAR")).OrderByDescending(Function(x) RowBytes(x.Type)).FirstOrDefault()
            If widest.Name Is Nothing Then Exit While
            Dim i = cols.IndexOf(widest)
            cols(i) = (widest.Name, "TEXT", widest.Tail)
        End While
        Dim parts = cols.Select(Function(x) If(forAlter, "COLUMN ", "") & Q(x.Name) & " " & x.Type & x.Tail).ToList()
        parts.AddRange(keys)
        If identity IsNot Nothing AndAlso Not keyed.Contains(identity) Then parts.Add("KEY (" & Q(identity) & ")")
        Return parts
    End Function

    Private Shared Function RowBytes(type As String) As Integer
        Dim m = Text.RegularExpressions.Regex.Match(type, "^(VAR)?CHAR\((\d+)\)")
        If m.Success Then Return CInt(m.Groups(2).Value) * 4 + 2
        Return 12
    End Function

    Private Function CreateTable(c As CreateTableStatement) As String
        Dim autoStart As Long = 0
        Dim parts = TableElements(c.Definition, autoStart, False)
        Return "CREATE TABLE " & TableName(c.SchemaObjectName) & " (" & String.Join(", ", parts) & ") ENGINE=InnoDB ROW_FORMAT=DYNAMIC" & If(autoStart > 1, " AUTO_INCREMENT=" & autoStart, "")
    End Function
End Class
