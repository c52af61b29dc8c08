Imports System.Data.SqlClient
Partial Module conset

    ''' <summary>
    ''' Inserts one row into Table on Cmd's connection and transaction, each column's value taken
    ''' as a parameter (Nothing as NULL), as the tagging and purchase screens save their rows.
    ''' </summary>
    Public Sub InsertRow(ByVal Cmd As SqlCommand, ByVal Table As String, ByVal Values As Dictionary(Of String, Object))
        Cmd.Parameters.Clear()
        For Each Column As String In Values.Keys
            Cmd.Parameters.AddWithValue("@" & Column, If(Values(Column), DBNull.Value))
        Next
        Cmd.CommandText = "insert into " & Table & " (" & String.Join(",", Values.Keys) & ") values (@" & String.Join(",@", Values.Keys) & ")"
        Cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>The code after the backtick of a "Name`Code" entry (0 when there is none).</summary>
    Public Function CodePart(ByVal Text As String) As Double
        Return Val(Trim(Mid(Text, InStr(Trim(Text), "`") + 1)))
    End Function
End Module
