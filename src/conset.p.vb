Imports System.Data.SqlClient
Partial Module conset

    ''' <summary>
    ''' SKDATA with the query's values given as name and value pairs ("@Code", 5, ...): the reader
    ''' on Con opened afresh, and the same retry prompt on an error.
    ''' </summary>
    Public Function SKDATAP(ByVal Sql As String, ByVal Con As SqlConnection, ByVal ParamArray NameValues() As Object) As SqlDataReader
        On Error GoTo ER1
        Dim Cmd As SqlCommand = SKCommand(Sql, Con)
        Cmd.CommandTimeout = Con.ConnectionTimeout
        For i As Integer = 0 To NameValues.Length - 2 Step 2
            Cmd.Parameters.AddWithValue(CStr(NameValues(i)), NameValues(i + 1))
        Next
        Return Cmd.ExecuteReader
ER1:
        If Trim(Err.Description) <> "" Then
            If MsgBox(Err.Description & " Are You Retry ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Resume
        End If
    End Function

    ''' <summary>FillComboBox with the query's values given as name and value pairs.</summary>
    Public Function FillComboBoxP(ByVal combo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal DEFAULTNAME As String, ByVal ParamArray NameValues() As Object) As ComboBox
        Return FillRows(combo, SKDATAP(Sql, Con, NameValues), DEFAULTNAME, True, 0)
    End Function

    ''' <summary>FillComboBox1 with the query's values given as name and value pairs.</summary>
    Public Function FillComboBox1P(ByVal combo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal DEFAULTNAME As String, ByVal StringValue As Integer, ByVal ParamArray NameValues() As Object) As ComboBox
        Return FillRows(combo, SKDATAP(Sql, Con, NameValues), DEFAULTNAME, False, StringValue)
    End Function

    ''' <summary>
    ''' A comma-separated list of codes (a setting's text) for an IN list: each code (through Val)
    ''' goes into NameValues as @Prefix0, @Prefix1, ..., and their names come back, comma-separated.
    ''' </summary>
    Public Function SKInList(ByVal Codes As String, ByVal Prefix As String, ByVal NameValues As List(Of Object)) As String
        Dim Names As New List(Of String)
        For Each C As String In Split(Codes, ",")
            Names.Add("@" & Prefix & Names.Count)
            NameValues.AddRange({Names(Names.Count - 1), Val(C)})
        Next
        Return Join(Names.ToArray, ",")
    End Function

    ' The rows' Name and Code into the combo, as FillComboBox (Padded) and FillComboBox1 put them.
    Private Function FillRows(ByVal combo As ComboBox, ByVal Rd As SqlDataReader, ByVal DEFAULTNAME As String, ByVal Padded As Boolean, ByVal StringValue As Integer) As ComboBox
        With combo
            .Items.Clear()
            .Text = ""
            If Trim(DEFAULTNAME) <> "" Then .Items.Add(Trim(UCase(DEFAULTNAME)))
            Do While Rd.Read
                If Rd.Item("Name") Is DBNull.Value Then Continue Do
                Dim Name As String = IIf(Rd.Item("Name") & "" = "", "", Trim(Rd.Item("Name")))
                Dim Code As String = IIf(Rd.Item("Code") & "" = "", "", Rd.Item("Code"))
                .Items.Add(IIf(Padded, LSet(Name, 100), Name) & "`" & IIf(Padded Or Val(StringValue) = 0, Code, Val(Code)))
            Loop
            If Rd.IsClosed = False Then Rd.Close()
        End With
        Return combo
    End Function
End Module
