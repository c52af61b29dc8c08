' The mail server replacement (stubs/Smtp): no mail server can be reached from these machines, so
' the program's mail buttons (System.Net.Mail.SmtpClient with EnableSsl, to EMAILSERVERNAME and
' EMAILSERVERPORTNO of ParamControl) send to this one. It hosts the served SmtpServer library on
' 127.0.0.1 (port from --port, default 2526): EHLO, STARTTLS with the certificate of --cert and
' --key, MAIL, RCPT, DATA and QUIT; after STARTTLS it offers AUTH and takes any account. Each
' message it receives is kept, whole, as a .eml file in the folder of --mail. start.sh in this
' folder makes the certificate and starts it.
Imports System.Buffers
Imports System.Net
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading
Imports SmtpServer
Imports SmtpServer.Mail
Imports SmtpServer.Protocol
Imports SmtpServer.Storage

Public Module Program
    Function Main(args As String()) As Integer
        Dim port = 2526, folder = "mail", cert = "server.pem", key = "server.key"
        For i = 0 To args.Length - 1
            Select Case args(i)
                Case "--port" : i += 1 : port = CInt(args(i))
                Case "--mail" : i += 1 : folder = args(i)
                Case "--cert" : i += 1 : cert = args(i)
                Case "--key" : i += 1 : key = args(i)
            End Select
        Next
        Directory.CreateDirectory(folder)
        ' Mono's SmtpClient asks for TLS 1.0 (SslProtocols.Default); start.sh lets OpenSSL take it.
        Dim options = New SmtpServerOptionsBuilder().ServerName("localhost").Endpoint(
            Sub(b) b.Endpoint(New IPEndPoint(IPAddress.Loopback, port)).Certificate(X509Certificate2.CreateFromPemFile(cert, key)) _
                    .SupportedSslProtocols(SslProtocols.Tls Or SslProtocols.Tls11 Or SslProtocols.Tls12 Or SslProtocols.Tls13)).Build()
        Dim services As New SmtpServer.ComponentModel.ServiceProvider()
        services.Add(New FolderStore(folder))
        Dim server As New SmtpServer.SmtpServer(options, services)
        AddHandler server.SessionFaulted, Sub(s, e) Console.WriteLine($"{Now:s} session failed: {e.Exception.Message}")
        Console.WriteLine($"Mail server replacement listening on 127.0.0.1:{port}, messages in {folder}")
        server.StartAsync(CancellationToken.None).Wait()
        Return 0
    End Function
End Module

''' <summary>Keeps each message, as the client sent it after DATA, in a file of its own.</summary>
Public Class FolderStore
    Inherits MessageStore
    Private ReadOnly Folder As String

    Public Sub New(folder As String)
        Me.Folder = folder
    End Sub

    Public Overrides Function SaveAsync(context As ISessionContext, transaction As IMessageTransaction, buffer As ReadOnlySequence(Of Byte), cancellationToken As CancellationToken) As Task(Of SmtpResponse)
        Dim name = Path.Combine(Folder, $"{Now:yyyyMMdd-HHmmss-fff}-{Guid.NewGuid().ToString("N").Substring(0, 8)}.eml")
        File.WriteAllBytes(name, buffer.ToArray())
        Console.WriteLine($"{Now:s} {name}: from {transaction.From.AsAddress()} to {String.Join(", ", transaction.To.Select(Function(m) m.AsAddress()))}")
        Return Task.FromResult(SmtpResponse.Ok)
    End Function
End Class
