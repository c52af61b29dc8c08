' The SQL Server replacement (stubs/SqlServer): a small TDS server for Mono's System.Data.SqlClient.
' It listens on 127.0.0.1 (port from --port, default 14330), accepts the user and password of its
' arguments, and hands every statement, translated from T-SQL, on to MariaDB (--mariadb, a
' MySqlConnector connection string). start.sh in this folder starts MariaDB and then this program.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports MySqlConnector

Public Module Program
    Public User As String = "sa"
    Public Password As String = "obvito"
    Public MariaDb As String
    Public ServerName As String = "OBVITO"
    Public Trace As Boolean
    Public MariaHost As String, MariaPort As Integer, MariaUser As String, MariaPassword As String

    Function Main(args As String()) As Integer
        Dim port = 14330
        Dim maria = "Server=127.0.0.1;Port=13306;User ID=obvito;Password=obvito"
        For i = 0 To args.Length - 1
            Select Case args(i)
                Case "--port" : i += 1 : port = CInt(args(i))
                Case "--user" : i += 1 : User = args(i)
                Case "--password" : i += 1 : Password = args(i)
                Case "--mariadb" : i += 1 : maria = args(i)
                Case "--trace" : Trace = True
            End Select
        Next
        ' Each TDS session holds one MariaDB connection while it is open, and the program's screens
        ' leave many connections open: the pool (and MariaDB's max_connections in start.sh) allow
        ' far more than the default 100, so a new login never waits for a free one.
        Dim b As New MySqlConnectionStringBuilder(maria) With {
            .AllowUserVariables = True, .ConvertZeroDateTime = True, .GuidFormat = MySqlGuidFormat.None,
            .DefaultCommandTimeout = 0, .CharacterSet = "utf8mb4", .TreatTinyAsBoolean = True,
            .IgnoreCommandTransaction = True, .AllowLoadLocalInfile = False, .UseAffectedRows = False, .NoBackslashEscapes = True,
            .MaximumPoolSize = 2000}
        MariaDb = b.ConnectionString
        MariaHost = b.Server : MariaPort = CInt(b.Port) : MariaUser = b.UserID : MariaPassword = b.Password
        HelperFunctions.Install(MariaDb)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine($"SQL Server replacement listening on 127.0.0.1:{port}")
        Do
            Dim s As New Session(listener.AcceptTcpClient())
            Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function
End Module
