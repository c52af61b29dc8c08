Imports System.Data.SqlClient
' The parameter forms of the helpers that take SQL text alone (SKDATA, FillComboBox,
' FillComboBox1, FillComboBoxNormal): the same work, the query's values given as name and value
' pairs ("@Code", 5, ...), as SKTable and SKExecute take them.
Partial Module conset

    ''' <summary>SKDATA with its values as name and value pairs: a reader on Con opened afresh.</summary>
    Public Function SKReader(ByVal Sql As String, ByVal Con As SqlConnection, ByVal ParamArray NameValues() As Object) As SqlDataReader
        Dim Cmd As New SqlCommand(Sql, Con)
        For i As Integer = 0 To NameValues.Length - 2 Step 2
            Cmd.Parameters.AddWithValue(CStr(NameValues(i)), NameValues(i + 1))
        Next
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

    ''' <summary>FillComboBox with its values as name and value pairs (DefaultName "" for none).</summary>
    Public Function SKFillCombo(ByVal combo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal DefaultName As String, ByVal ParamArray NameValues() As Object) As ComboBox
        combo.Items.Clear() : combo.Text = ""
        Return SKFillItems(combo, DefaultName, SKReader(Sql, Con, NameValues), "Name", Function(Rd) LSet(Trim(Rd("Name") & ""), 100) & "`" & Rd("Code") & "")
    End Function

    ''' <summary>
    ''' FillComboBox1 with its values as name and value pairs: with StringValue other than 0 the
    ''' code goes through Val.
    ''' </summary>
    Public Function SKFillCombo1(ByVal combo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal DefaultName As String, ByVal StringValue As Integer, ByVal ParamArray NameValues() As Object) As ComboBox
        combo.Items.Clear() : combo.Text = ""
        Return SKFillItems(combo, DefaultName, SKReader(Sql, Con, NameValues), "Name", Function(Rd) Trim(Rd("Name") & "") & "`" & IIf(StringValue = 0, Rd("Code") & "", Val(Rd("Code") & "")))
    End Function

    ''' <summary>FillComboBoxNormal with its values as name and value pairs: the first column alone.</summary>
    Public Function SKFillComboNormal(ByVal combo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal DefaultName As String, ByVal ParamArray NameValues() As Object) As ComboBox
        combo.Items.Clear()
        Return SKFillItems(combo, DefaultName, SKReader(Sql, Con, NameValues), 0, Function(Rd) Trim(Rd(0) & ""))
    End Function

    ''' <summary>The default entry in upper case first, then Item of each row whose Key column is not null.</summary>
    Private Function SKFillItems(ByVal combo As ComboBox, ByVal DefaultName As String, ByVal Rd As SqlDataReader, ByVal Key As Object, ByVal Item As Func(Of SqlDataReader, String)) As ComboBox
        If Trim(DefaultName) <> "" Then combo.Items.Add(Trim(UCase(DefaultName)))
        Do While Rd.Read
            If Not IsDBNull(Rd(Key)) Then combo.Items.Add(Item(Rd))
        Loop
        If Not Rd.IsClosed Then Rd.Close()
        Return combo
    End Function
End Module
