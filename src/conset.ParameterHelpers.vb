Imports System.Data.SqlClient
' The parameter forms of the helpers that take SQL text alone (SKDATA, SKCREATE, FillComboBox,
' FillComboBox1, FillComboBoxNormal, FillListView): the same work, the query's values given as
' name and value pairs ("@Code", 5, ...), as SKTable and SKExecute take them.
Partial Module conset

    ''' <summary>Adds the values given as name and value pairs to Cmd's parameters; returns Cmd.</summary>
    Public Function SKParams(ByVal Cmd As SqlCommand, ByVal ParamArray NameValues() As Object) As SqlCommand
        For i As Integer = 0 To NameValues.Length - 2 Step 2
            Cmd.Parameters.AddWithValue(CStr(NameValues(i)), NameValues(i + 1))
        Next
        Return Cmd
    End Function

    ''' <summary>
    ''' An in(...) list of Codes: each goes into Values (name and value pairs) as @Name0, @Name1...;
    ''' returns those names joined by commas ("" for no codes).
    ''' </summary>
    Public Function SKInList(ByVal Values As List(Of Object), ByVal Name As String, ByVal Codes As IEnumerable) As String
        Dim Names As New List(Of String)
        For Each C As Object In Codes
            Names.Add("@" & Name & Names.Count)
            Values.Add(Names(Names.Count - 1)) : Values.Add(C)
        Next
        Return String.Join(",", Names)
    End Function

    ''' <summary>SKDATA with its values as name and value pairs: a reader on Con opened afresh.</summary>
    Public Function SKReader(ByVal Sql As String, ByVal Con As SqlConnection, ByVal ParamArray NameValues() As Object) As SqlDataReader
        Dim Cmd As SqlCommand = SKParams(New SqlCommand(Sql, Con), NameValues)
        On Error GoTo ER1
        If Con.State Then Con.Close()
        Cmd.CommandTimeout = Con.ConnectionTimeout
        Con.Open()
        Return Cmd.ExecuteReader
ER1:
        ' As SKDATA: Yes repeats the failing statement; No returns Nothing.
        If Trim(Err.Description) <> "" Then
            If MsgBox(Err.Description & " Are You Retry ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Resume
        End If
    End Function

    ''' <summary>
    ''' SKCREATE with its values as name and value pairs: runs Sql on Con opened afresh. On an
    ''' error Yes retries (with 720 seconds after a timeout); No, or an error with no text, gives
    ''' False.
    ''' </summary>
    Public Function SKRun(ByVal Sql As String, ByVal Con As SqlConnection, ByVal ParamArray NameValues() As Object) As Boolean
        Dim Cmd As SqlCommand = SKParams(New SqlCommand(Sql, Con), NameValues)
        Cmd.CommandTimeout = Con.ConnectionTimeout
        Do
            Try
                If Con.State <> ConnectionState.Closed Then Con.Close()
                Con.Open()
                Cmd.ExecuteNonQuery()
                Con.Close()
                Return True
            Catch ex As Exception
                If Trim(ex.Message) = "" OrElse MsgBox(ex.Message & " Are You Retry", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Con.Close() : Return False
                Cmd.CommandTimeout = IIf(Mid(Trim(ex.Message), 1, 15) = "Timeout expired", 720, Con.ConnectionTimeout)
            End Try
        Loop
    End Function

    ''' <summary>FillComboBox with its values as name and value pairs (DefaultName "" for none).</summary>
    Public Function SKFillCombo(ByVal combo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal DefaultName As String, ByVal ParamArray NameValues() As Object) As ComboBox
        combo.Items.Clear() : combo.Text = ""
        SKFillItems(combo.Items, Trim(UCase(DefaultName)), SKReader(Sql, Con, NameValues), "Name", Function(Rd) LSet(Trim(Rd("Name") & ""), 100) & "`" & Rd("Code") & "")
        Return combo
    End Function

    ''' <summary>
    ''' FillComboBox1 with its values as name and value pairs: with StringValue other than 0 the
    ''' code goes through Val.
    ''' </summary>
    Public Function SKFillCombo1(ByVal combo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal DefaultName As String, ByVal StringValue As Integer, ByVal ParamArray NameValues() As Object) As ComboBox
        combo.Items.Clear() : combo.Text = ""
        SKFillItems(combo.Items, Trim(UCase(DefaultName)), SKReader(Sql, Con, NameValues), "Name", Function(Rd) Trim(Rd("Name") & "") & "`" & IIf(StringValue = 0, Rd("Code") & "", Val(Rd("Code") & "")))
        Return combo
    End Function

    ''' <summary>FillComboBoxNormal with its values as name and value pairs: the first column alone.</summary>
    Public Function SKFillComboNormal(ByVal combo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal DefaultName As String, ByVal ParamArray NameValues() As Object) As ComboBox
        combo.Items.Clear()
        SKFillItems(combo.Items, Trim(UCase(DefaultName)), SKReader(Sql, Con, NameValues), 0, Function(Rd) Trim(Rd(0) & ""))
        Return combo
    End Function

    ''' <summary>FillListView with its values as name and value pairs (DefaultName "" for none).</summary>
    Public Function SKFillList(ByVal List As ListView, ByVal StrWidth As Integer, ByVal Sql As String, ByVal Con As SqlConnection, ByVal DefaultName As String, ByVal ParamArray NameValues() As Object) As ListView
        List.Clear()
        List.Columns.Add("", StrWidth, HorizontalAlignment.Left)
        SKFillItems(List.Items, Trim(DefaultName), SKReader(Sql, Con, NameValues), "Name", Function(Rd) LSet(Trim(Rd("Name") & ""), 100) & "`" & Rd("Code") & "")
        Return List
    End Function

    ''' <summary>The default entry first, then Item of each row whose Key column is not null.</summary>
    Private Sub SKFillItems(ByVal Items As IList, ByVal DefaultName As String, ByVal Rd As SqlDataReader, ByVal Key As Object, ByVal Item As Func(Of SqlDataReader, String))
        If DefaultName <> "" Then Items.Add(DefaultName)
        Do While Rd.Read
            If Not IsDBNull(Rd(Key)) Then Items.Add(Item(Rd))
        Loop
        If Not Rd.IsClosed Then Rd.Close()
    End Sub
End Module
