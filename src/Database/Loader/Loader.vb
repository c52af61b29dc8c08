' The schema loader that src/Database/load.sh runs. It reads the program's own settings files
' (jewellers.txt: company code; YEAR.TXT: the financial year) the way MainForm.Load reads them,
' names the databases from them, creates the ones the server lacks, and runs Main.sql on MAIN,
' Tran.sql on TRAN and BACK, Rows.sql (the rows a new installation starts with) and Rights.sql
' (the first user's rights) on MAIN. Every script creates only what is missing, so running the
' loader again changes nothing.
' Usage: SchemaLoader <Database folder> <settings folder> [server,port] [user] [password]
Module Loader

    Private ConBase As String

    Function Main(ByVal args() As String) As Integer
        Dim dbDir As String = args(0)
        Dim setDir As String = args(1)
        Dim server As String = If(args.Length > 2, args(2), "127.0.0.1,14330")
        Dim user As String = If(args.Length > 3, args(3), "sa")
        Dim pass As String = If(args.Length > 4, args(4), "obvito")
        ConBase = "Data Source=" & server & ";User ID=" & user & ";Password=" & pass & ";Connect Timeout=30"

        ' Settings files as the program reads them: each value starts after a 12-character label.
        Dim compcode As String = "DDDDD"
        Dim frDate As Date = New Date(2026, 4, 1)
        Dim toDate As Date = New Date(2027, 3, 31)
        Dim f As String = Path.Combine(setDir, "jewellers.txt")
        If File.Exists(f) Then
            Dim l() As String = File.ReadAllLines(f)
            If l.Length > 0 AndAlso Trim(Mid(Trim(l(0)), 13)) <> "" Then compcode = UCase(Trim(Mid(Trim(l(0)), 13)))
        End If
        f = Path.Combine(setDir, "YEAR.TXT")
        If File.Exists(f) Then
            Dim l() As String = File.ReadAllLines(f)
            If l.Length > 1 Then
                frDate = ReadDate(Trim(Mid(Trim(l(0)), 13)))
                toDate = ReadDate(Trim(Mid(Trim(l(1)), 13)))
            End If
        End If
        Dim yearCode As String = frDate.ToString("yy") & toDate.ToString("yy")
        Dim vars As New Dictionary(Of String, String)
        vars("COMPCODE") = compcode
        vars("MAINDB") = compcode & "MAIN"
        vars("TRANDB") = Left(compcode, 5) & yearCode
        vars("BACKDB") = compcode & "BK" & frDate.ToString("yyyy")
        vars("REPTRANDB") = compcode & "REP"
        vars("YEARCODE") = yearCode
        vars("SERVER") = server
        vars("FRDATE") = frDate.ToString("dd/MMM/yyyy", Globalization.CultureInfo.InvariantCulture)
        ' The cash counter of this workstation: Node_ID is the last four characters of SKID.
        Dim skid As String = Trim(Environment.GetEnvironmentVariable("SKID") & "")
        vars("NODEID") = If(Len(skid) >= 4, Right(skid, 4), "0001")

        For Each db As String In {vars("MAINDB"), vars("TRANDB"), vars("BACKDB"), vars("REPTRANDB")}
            CreateDatabase(db)
        Next
        RunScript(Path.Combine(dbDir, "Main.sql"), vars("MAINDB"), vars)
        RunScript(Path.Combine(dbDir, "Tran.sql"), vars("TRANDB"), vars)
        RunScript(Path.Combine(dbDir, "Tran.sql"), vars("BACKDB"), vars)
        RunScript(Path.Combine(dbDir, "Rows.sql"), vars("MAINDB"), vars)
        RunScript(Path.Combine(dbDir, "Rights.sql"), vars("MAINDB"), vars)
        Console.WriteLine("Databases " & vars("MAINDB") & ", " & vars("TRANDB") & ", " & vars("BACKDB") & ", " & vars("REPTRANDB") & " are ready.")
        Return 0
    End Function

    ' YEAR.TXT holds dates as dd/MMM/yyyy (01/Apr/2026), whatever the machine's culture.
    Private Function ReadDate(ByVal s As String) As Date
        Dim d As Date
        If Date.TryParseExact(s, "dd/MMM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
        Return CDate(s)
    End Function

    Private Sub CreateDatabase(ByVal db As String)
        Using con As New SqlConnection(ConBase)
            con.Open()
            Dim cmd As New SqlCommand("select name from master.dbo.sysdatabases where name=@name", con)
            cmd.Parameters.AddWithValue("@name", db)
            Dim found As Object = cmd.ExecuteScalar()
            If found Is Nothing OrElse found Is DBNull.Value Then
                Call New SqlCommand("CREATE DATABASE " & db, con).ExecuteNonQuery()
                Console.WriteLine("Created database " & db)
            End If
        End Using
    End Sub

    ' Runs a script batch by batch (batches end at a line "GO"), with $(NAME) replaced by the
    ' value named NAME, as sqlcmd does.
    Private Sub RunScript(ByVal file As String, ByVal db As String, ByVal vars As Dictionary(Of String, String))
        Dim text As String = IO.File.ReadAllText(file)
        For Each kv In vars
            text = text.Replace("$(" & kv.Key & ")", kv.Value)
        Next
        Dim batches As New List(Of String)
        Dim cur As New Text.StringBuilder
        For Each line As String In text.Replace(vbCr, "").Split(CChar(vbLf))
            If Trim(line).ToUpperInvariant() = "GO" Then
                batches.Add(cur.ToString()) : cur.Clear()
            Else
                cur.AppendLine(line)
            End If
        Next
        batches.Add(cur.ToString())
        Using con As New SqlConnection(ConBase & ";Initial Catalog=" & db)
            con.Open()
            For Each b As String In batches
                Dim sql As String = StripComments(b)
                If sql = "" Then Continue For
                Try
                    Dim cmd As New SqlCommand(sql, con)
                    cmd.CommandTimeout = 300
                    cmd.ExecuteNonQuery()
                Catch ex As SqlException
                    Console.Error.WriteLine(Path.GetFileName(file) & " on " & db & ": " & ex.Message & vbLf & sql)
                    Throw
                End Try
            Next
        End Using
    End Sub

    ' Drops "--" comment lines, so a batch made only of comments is not sent.
    Private Function StripComments(ByVal batch As String) As String
        Dim keep As New Text.StringBuilder
        For Each line As String In batch.Split(CChar(vbLf))
            If Not line.TrimStart().StartsWith("--") Then keep.AppendLine(line.TrimEnd())
        Next
        Return keep.ToString().Trim()
    End Function

End Module
