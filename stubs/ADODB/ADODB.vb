' Working replacement for the ADODB COM library (ADO 2.x), which no registry serves and Mono
' cannot load. It does what OBVITO asks of ADO through System.Data.SqlClient, so it reaches the
' same server as the rest of the program: a Connection with transactions and Execute, a
' client-side Recordset read in full when opened, its Fields, and the three enums the code sets.
' Only the members the code calls are here.
Imports System.Data.Common
Imports System.Data.SqlClient

' The tests check the connection-string translation directly.
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("OBVITO.Tests")>

Namespace ADODB

    Public Enum CursorLocationEnum
        adUseClient = 3
    End Enum

    Public Enum CursorTypeEnum
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockBatchOptimistic = 4
    End Enum

    ''' <summary>A connection opened from an OLE DB ("provider=sqloledb;...") connection string.</summary>
    Public Class Connection
        Private Con As SqlConnection
        Private Trans As SqlTransaction

        Public Property ConnectionString As String = ""
        ''' <summary>Seconds a command may run, as in ADO (default 30).</summary>
        Public Property CommandTimeout As Integer = 30

        ''' <summary>ADO's ObjectStateEnum: 0 closed, 1 open.</summary>
        Public ReadOnly Property State As Integer
            Get
                If Con IsNot Nothing AndAlso Con.State = ConnectionState.Open Then Return 1
                Return 0
            End Get
        End Property

        Public Sub Open()
            Con = New SqlConnection(ToSqlClient(ConnectionString))
            Con.Open()
        End Sub

        ''' <summary>Closing rolls back a transaction still pending, as the server does.</summary>
        Public Sub Close()
            Trans = Nothing
            If Con IsNot Nothing Then Con.Close()
        End Sub

        Public Sub BeginTrans()
            Trans = Con.BeginTransaction()
        End Sub

        Public Sub CommitTrans()
            Trans.Commit()
            Trans = Nothing
        End Sub

        Public Sub RollbackTrans()
            Trans.Rollback()
            Trans = Nothing
        End Sub

        ''' <summary>Runs a statement that returns no rows, inside the pending transaction if any.</summary>
        Public Sub Execute(ByVal CommandText As String)
            Using Cmd As SqlCommand = NewCommand(CommandText)
                Cmd.ExecuteNonQuery()
            End Using
        End Sub

        Friend Function NewCommand(ByVal CommandText As String) As SqlCommand
            Dim Cmd As New SqlCommand(CommandText, Con, Trans)
            Cmd.CommandTimeout = CommandTimeout
            Return Cmd
        End Function

        ''' <summary>
        ''' Turns an OLE DB connection string into a SqlClient one: the provider is dropped, and
        ''' server, database, uid and pwd/password become Data Source, Initial Catalog, User ID and
        ''' Password. Any other keyword is handed on as it is.
        ''' </summary>
        Friend Shared Function ToSqlClient(ByVal OleDb As String) As String
            Dim Source As New DbConnectionStringBuilder()
            Source.ConnectionString = OleDb
            Dim Target As New SqlConnectionStringBuilder()
            For Each Key As String In Source.Keys
                Dim Value As String = CStr(Source(Key))
                Select Case Key.ToLowerInvariant()
                    Case "provider"
                    Case "server", "data source", "address", "addr"
                        Target.DataSource = Value
                    Case "database", "initial catalog"
                        Target.InitialCatalog = Value
                    Case "uid", "user id"
                        Target.UserID = Value
                    Case "pwd", "password"
                        Target.Password = Value
                    Case Else
                        Target(Key) = Value
                End Select
            Next
            Return Target.ConnectionString
        End Function
    End Class

    ''' <summary>
    ''' A static client-side recordset: Open reads every row of the first result into memory and
    ''' stands on the first one. With no rows BOF and EOF are both true.
    ''' </summary>
    Public Class Recordset
        Private Rows As New List(Of Object())
        Private Position As Integer
        Private IsOpen As Boolean

        Public Property CursorLocation As CursorLocationEnum
        Public Property CursorType As CursorTypeEnum
        Public Property LockType As LockTypeEnum
        Public ReadOnly Property Fields As New Fields()

        ''' <summary>ADO's ObjectStateEnum: 0 closed, 1 open.</summary>
        Public ReadOnly Property State As Integer
            Get
                Return If(IsOpen, 1, 0)
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return Rows.Count = 0
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return Rows.Count = 0 OrElse Position >= Rows.Count
            End Get
        End Property

        Public Sub Open(ByVal Source As String, ByVal ActiveConnection As Connection)
            Rows.Clear()
            Fields.Clear()
            Using Cmd As SqlCommand = ActiveConnection.NewCommand(Source)
                Using Reader As SqlDataReader = Cmd.ExecuteReader()
                    Dim Schema As DataTable = Reader.GetSchemaTable()
                    For I As Integer = 0 To Reader.FieldCount - 1
                        Fields.Add(New Field(Me, I, Reader.GetName(I), Attributes(Schema.Rows(I))))
                    Next
                    While Reader.Read()
                        Dim Values(Reader.FieldCount - 1) As Object
                        Reader.GetValues(Values)
                        Rows.Add(Values)
                    End While
                End Using
            End Using
            Position = 0
            IsOpen = True
        End Sub

        Public Sub MoveFirst()
            Position = 0
        End Sub

        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Position += 1
        End Sub

        Public Sub Close()
            Rows.Clear()
            IsOpen = False
        End Sub

        Friend Function CurrentValue(ByVal Ordinal As Integer) As Object
            If BOF OrElse EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Return Rows(Position)(Ordinal)
        End Function

        ''' <summary>
        ''' ADO's FieldAttributeEnum from the column's metadata: adFldUpdatable 4 unless the column
        ''' is identity, row version or read-only; adFldFixed 16 for fixed-length types;
        ''' adFldIsNullable 32 and adFldMayBeNull 64 when it takes NULL; adFldLong 128 for long
        ''' text or binary; adFldRowVersion 512. An identity column is therefore 16.
        ''' </summary>
        Private Shared Function Attributes(ByVal Column As DataRow) As Integer
            Dim Flag = Function(Name As String) Column.Table.Columns.Contains(Name) AndAlso Not IsDBNull(Column(Name)) AndAlso CBool(Column(Name))
            Dim Result As Integer = 0
            If Not (Flag("IsIdentity") OrElse Flag("IsRowVersion") OrElse Flag("IsReadOnly")) Then Result += 4
            Select Case CType(Column("ProviderType"), SqlDbType)
                Case SqlDbType.BigInt, SqlDbType.Int, SqlDbType.SmallInt, SqlDbType.TinyInt, SqlDbType.Bit,
                     SqlDbType.Float, SqlDbType.Real, SqlDbType.Decimal, SqlDbType.Money, SqlDbType.SmallMoney,
                     SqlDbType.DateTime, SqlDbType.SmallDateTime, SqlDbType.Date, SqlDbType.Time, SqlDbType.DateTime2,
                     SqlDbType.DateTimeOffset, SqlDbType.UniqueIdentifier, SqlDbType.Char, SqlDbType.NChar,
                     SqlDbType.Binary, SqlDbType.Timestamp
                    Result += 16
            End Select
            If Flag("AllowDBNull") Then Result += 32 + 64
            If Flag("IsLong") Then Result += 128
            If Flag("IsRowVersion") Then Result += 512
            Return Result
        End Function
    End Class

    ''' <summary>The columns of a recordset, found by name without regard to case.</summary>
    Public Class Fields
        Implements IEnumerable

        Private ReadOnly List As New List(Of Field)

        Default Public ReadOnly Property Item(ByVal Name As String) As Field
            Get
                For Each F As Field In List
                    If String.Equals(F.Name, Name, StringComparison.OrdinalIgnoreCase) Then Return F
                Next
                Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & Name)
            End Get
        End Property

        Friend Sub Add(ByVal F As Field)
            List.Add(F)
        End Sub

        Friend Sub Clear()
            List.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    ''' <summary>One column of a recordset; Value is the column of the current row (DBNull for NULL).</summary>
    Public Class Field
        Private ReadOnly Owner As Recordset
        Private ReadOnly Ordinal As Integer

        Public ReadOnly Property Name As String
        Public ReadOnly Property Attributes As Integer

        Friend Sub New(ByVal Owner As Recordset, ByVal Ordinal As Integer, ByVal Name As String, ByVal Attributes As Integer)
            Me.Owner = Owner
            Me.Ordinal = Ordinal
            Me.Name = Name
            Me.Attributes = Attributes
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return Owner.CurrentValue(Ordinal)
            End Get
        End Property
    End Class
End Namespace
