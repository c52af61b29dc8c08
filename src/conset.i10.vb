Imports System.Data.SqlClient
Partial Module conset

    ''' <summary>
    ''' Inserts one row into Table through Cmd (with its connection and transaction): the columns
    ''' are the keys of Vals, each value goes in as a parameter. The saves of the other sales
    ''' documents (complimentary issue and receipt, delivery challan, other issue) write their
    ''' rows this way.
    ''' </summary>
    Public Sub SKInsertRow(ByVal Cmd As SqlCommand, ByVal Table As String, ByVal Vals As Dictionary(Of String, Object))
        Cmd.CommandText = "insert into " & Table & "(" & String.Join(",", Vals.Keys) & ") values (@" & String.Join(",@", Vals.Keys) & ")"
        Cmd.Parameters.Clear()
        For Each kv As KeyValuePair(Of String, Object) In Vals
            Cmd.Parameters.AddWithValue("@" & kv.Key, If(kv.Value, DBNull.Value))
        Next
        Cmd.ExecuteNonQuery()
        Cmd.Parameters.Clear()
    End Sub
End Module
