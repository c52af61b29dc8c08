' These helpers reformat a day-month-year text date with a three-letter month, round whole amounts
' to a multiple of ten by their last digit, build SQL Server connections, and read one value from
' a parameter table. The SqlClient builders take their settings from the shared pass, PortNo and
' server values, open the connection once and then close it. Callers therefore get a closed
' connection whose settings have already worked. SKPARAMCONTROL runs on the shared MainCon and
' opens and closes it itself.
Imports System.IO.File
Imports System.IO.Directory
Imports System.Data.SqlClient


Partial Module conset

   

    ''' <summary>
    ''' Expects exactly 10 characters, with the day at positions 1-2, the month at 4-5 and the year
    ''' at 7-10; the separators at 3 and 6 are not checked. For example "05-03-2021" becomes
    ''' "05/Mar/2021". The result is "" when the length is wrong or the month is not 01 to 12.
    ''' </summary>
    Public Function SKDateReturn(ByVal dat As String) As String
        Dim mon As String = ""
        Dim ss As String = ""
        If Len(Trim(dat)) = 10 Then
            If Mid(dat, 4, 2) = "01" Then mon = "Jan"
            If Mid(dat, 4, 2) = "02" Then mon = "Feb"
            If Mid(dat, 4, 2) = "03" Then mon = "Mar"
            If Mid(dat, 4, 2) = "04" Then mon = "Apr"
            If Mid(dat, 4, 2) = "05" Then mon = "May"
            If Mid(dat, 4, 2) = "06" Then mon = "Jun"
            If Mid(dat, 4, 2) = "07" Then mon = "Jul"
            If Mid(dat, 4, 2) = "08" Then mon = "Aug"
            If Mid(dat, 4, 2) = "09" Then mon = "Sep"
            If Mid(dat, 4, 2) = "10" Then mon = "Oct"
            If Mid(dat, 4, 2) = "11" Then mon = "Nov"
            If Mid(dat, 4, 2) = "12" Then mon = "Dec"
            If Trim(mon) <> "" Then
                ' IsDate rejects impossible dates after the month swap, so "31-02-2021" builds
                ' "31/Feb/2021", fails here and returns "".
                If IsDate(Mid(dat, 1, 2) & "/" & mon & "/" & Mid(dat, 7, 4)) = True Then
                    ss = Mid(dat, 1, 2) & "/" & mon & "/" & Mid(dat, 7, 4)
                End If
            End If
        End If
        Return ss
    End Function

    ''' <summary>
    ''' Reads the last digit of the amount rounded to a whole number. Digits 1-4 are subtracted and
    ''' 5-9 are topped up to the next ten, so 123 becomes 120 and 125 becomes 130. Zero and amounts
    ''' ending in 0 come back unchanged. Only the digit comes from the rounded text; the adjustment
    ''' is applied to the unrounded amount.
    ''' </summary>
    Public Function SKRoundoff(ByVal dblAmount As Double, ByVal dblRndOffValue As Double) As Double
        If Val(dblAmount) > 0 Then
            ' Mid at position Len takes the final character of the formatted number, which is its
            ' units digit.
            If Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 1 Then
                dblAmount = dblAmount - 1
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 2 Then
                dblAmount = dblAmount - 2
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 3 Then
                dblAmount = dblAmount - 3
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 4 Then
                dblAmount = dblAmount - 4
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 5 Then
                dblAmount = dblAmount + 5
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 6 Then
                dblAmount = dblAmount + 4
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 7 Then
                dblAmount = dblAmount + 3
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 8 Then
                dblAmount = dblAmount + 2
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 9 Then
                dblAmount = dblAmount + 1
            End If
        ElseIf Val(dblAmount) < 0 Then
            If Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 1 Then
                dblAmount = dblAmount + 1
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 2 Then
                dblAmount = dblAmount + 2
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 3 Then
                dblAmount = dblAmount + 3
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 4 Then
                dblAmount = dblAmount + 4
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 5 Then
                dblAmount = dblAmount - 5
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 6 Then
                dblAmount = dblAmount - 4
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 7 Then
                dblAmount = dblAmount - 3
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 8 Then
                dblAmount = dblAmount - 2
            ElseIf Val(Mid(Format(Val(dblAmount), "0"), Len(Format(Val(dblAmount), "0")), 1)) = 9 Then
                dblAmount = dblAmount - 1
            End If
        End If
        Return dblAmount
    End Function
    ''' <summary>
    ''' The connection string depends on whether pass is blank and on the PortNo value. A blank
    ''' PortNo gives integrated security, "1" gives an sa login, "2" and "3" (only when pass is
    ''' blank) give short server/uid forms, and any other value is treated as a TCP port. A failing
    ''' Open raises its exception to the caller, because nothing here handles it.
    ''' </summary>
    Public Function SKConnection(ByVal STRSTR As String) As SqlConnection
        Dim newCon As SqlConnection
        newCon = New SqlConnection
        If Trim(pass) <> "" Then
            If newCon.State <> ConnectionState.Closed Then newCon.Close()
            If Trim(PortNo) = "" Then
                newCon = New SqlConnection("data source=" & Trim(server) & ";initial catalog=" & STRSTR & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server))
            ElseIf Trim(PortNo) = "1" Then
                newCon = New SqlConnection("Data Source=" & Trim(server) & ";Initial Catalog=" & STRSTR & ";Persist Security Info=True;User ID=sa;Password=" & pass & "")
            Else
                ' The DBMSSOCN library forces TCP, and the port is appended to the server name
                ' after a comma, as in "host,1433".
                newCon.ConnectionString = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & STRSTR & ";User ID=sa;Password=" & pass
            End If
            ' Opening here only proves the settings work; the connection is closed again before
            ' the function returns.
            newCon.Open()
        Else
            If newCon.State <> ConnectionState.Closed Then newCon.Close()
            If Trim(PortNo) = "" Then
                newCon = New SqlConnection("data source=" & Trim(server) & ";initial catalog=" & STRSTR & ";integrated security=SSPI;persist security info=true;password=;workstation id=" & Trim(server))
            ElseIf Trim(PortNo) = "1" Then
                newCon = New SqlConnection("Data Source=" & Trim(server) & ";Initial Catalog=" & STRSTR & ";Persist Security Info=True;User ID=sa")
            ElseIf Trim(PortNo) = "2" Then
                newCon = New SqlConnection("server=" & Trim(server) & ";uid=sa;pwd=;database=" & STRSTR & "")
            ElseIf Trim(PortNo) = "3" Then
                newCon = New SqlConnection("server=" & Trim(server) & ";uid=sa;database=" & STRSTR & "")
            Else
                newCon.ConnectionString = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & STRSTR & ";User ID=sa"
            End If
            newCon.Open()
        End If
        ' The return value refers to the same object that the next line closes, so the caller
        ' receives it closed and must call Open before using it.
        SKConnection = newCon
        If newCon.State <> ConnectionState.Closed Then newCon.Close()
    End Function
    ''' <summary>
    ''' Follows the same branches as SKConnection, but uses the ServerName argument instead of the
    ''' shared server value. It also returns the connection closed.
    ''' </summary>
    Public Function SKConnection1(ByVal STRSTR As String, ByVal ServerName As String) As SqlConnection
        Dim newCon As SqlConnection
        newCon = New SqlConnection
        If Trim(pass) <> "" Then
            If newCon.State <> ConnectionState.Closed Then newCon.Close()
            If Trim(PortNo) = "" Then
                newCon = New SqlConnection("data source=" & Trim(ServerName) & ";initial catalog=" & STRSTR & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(ServerName))
            ElseIf Trim(PortNo) = "1" Then
                newCon = New SqlConnection("Data Source=" & Trim(ServerName) & ";Initial Catalog=" & STRSTR & ";Persist Security Info=True;User ID=sa;Password=" & pass & "")
            Else
                newCon.ConnectionString = "Network Library=DBMSSOCN;Data Source=" & Trim(ServerName) & "," & PortNo & ";Initial Catalog=" & STRSTR & ";User ID=sa;Password=" & pass
            End If
            newCon.Open()
        Else
            If newCon.State <> ConnectionState.Closed Then newCon.Close()
            If Trim(PortNo) = "" Then
                newCon = New SqlConnection("data source=" & Trim(ServerName) & ";initial catalog=" & STRSTR & ";integrated security=SSPI;persist security info=true;password=;workstation id=" & Trim(ServerName))
            ElseIf Trim(PortNo) = "1" Then
                newCon = New SqlConnection("Data Source=" & Trim(ServerName) & ";Initial Catalog=" & STRSTR & ";Persist Security Info=True;User ID=sa")
            ElseIf Trim(PortNo) = "2" Then
                newCon = New SqlConnection("server=" & Trim(ServerName) & ";uid=sa;pwd=;database=" & STRSTR & "")
            ElseIf Trim(PortNo) = "3" Then
                newCon = New SqlConnection("server=" & Trim(ServerName) & ";uid=sa;database=" & STRSTR & "")
            Else
                newCon.ConnectionString = "Network Library=DBMSSOCN;Data Source=" & Trim(ServerName) & "," & PortNo & ";Initial Catalog=" & STRSTR & ";User ID=sa"
            End If
            newCon.Open()
        End If
        SKConnection1 = newCon
        If newCon.State <> ConnectionState.Closed Then newCon.Close()
    End Function
    ''' <summary>
    ''' Always uses the SQLOLEDB provider with sa and the shared pass, whatever PortNo holds. Unlike
    ''' the SqlClient builders, it returns the connection still open.
    ''' </summary>
    Public Function SKADODBConnection(ByVal STRDataBase As String, ByVal StrServer As String) As ADODB.Connection
        Dim newCon As ADODB.Connection
        newCon = New ADODB.Connection
        If newCon.State <> ConnectionState.Closed Then newCon.Close()
        newCon.ConnectionString = "Provider=SQLOLEDB;SERVER=" & Trim(StrServer) & ";DATABASE=" & STRDataBase & ";UID=sa;Password=" & pass & ""
        newCon.Open()
        SKADODBConnection = newCon
    End Function
    ''' <summary>
    ''' Selects the column named by PARAMTYPE, aliased PARAM, for the row whose PARAMCODE matches.
    ''' The code is passed as a parameter, while the column name is spliced into the SQL text. It
    ''' returns "" when no row matches or the value is null.
    ''' </summary>
    Public Function SKPARAMCONTROL(ByVal PARMCODE As String, ByVal PARAMTYPE As String) As String
        Dim CMD As SqlCommand
        Dim rsT As SqlDataReader
        Dim strVal As String
' This label is the retry target. Resuming here re-registers the handler and reruns the whole
' query from the start.
ErrH:
        On Error GoTo ExitErrH
        CMD = New SqlCommand("SELECT " & Trim(PARAMTYPE) & " PARAM FROM .dbo.PARAMCONTROL  with (nolock) WHERE PARAMCODE=@PARAMCODE", MainCon)
        CMD.Parameters.AddWithValue("@PARAMCODE", Trim(PARMCODE))
        ' MainCon is closed first so that Open never fails on a connection left open elsewhere.
        If CMD.Connection.State <> ConnectionState.Closed Then CMD.Connection.Close()
        CMD.Connection.Open()
        CMD.ExecuteNonQuery()
        rsT = CMD.ExecuteReader
        strVal = ""
        ' Only the first matching row is read.
        If rsT.Read = True Then
            If Not (rsT.Item("PARAM") Is DBNull.Value) Then
                strVal = rsT.Item("PARAM")
            End If
        End If
        If rsT.IsClosed = False Then rsT.Close()
        ' MainCon is left closed after success as well as after failure.
        If CMD.Connection.State <> ConnectionState.Closed Then CMD.Connection.Close()
        SKPARAMCONTROL = strVal
        Exit Function
' On any error the user sees the message with a Yes/No prompt. Yes retries the query, and No falls
' through to cleanup.
ExitErrH:
        If Trim(Err.Description) <> "" Then
            If MsgBox(Err.Description & " Are You Retry", vbYesNo) = vbYes Then
                Resume ErrH
            End If
        End If
        If Not rsT Is Nothing AndAlso rsT.IsClosed = False Then rsT.Close()
        If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
        ' If the error happened before strVal was first assigned, the function returns Nothing
        ' rather than "".
        SKPARAMCONTROL = strVal
    End Function


End Module
