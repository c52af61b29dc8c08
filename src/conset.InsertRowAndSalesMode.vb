Imports System.Data.SqlClient
Partial Module conset

    ''' <summary>
    ''' Inserts one row into Table through Cmd (with its connection and transaction): the columns
    ''' are the keys of Vals, each value goes in as a parameter. With Cols (a cache of each table's
    ''' columns), names the table has no column for are left out, for rows built from a screen's
    ''' whole line. The saves of the other sales documents (complimentary issue and receipt,
    ''' delivery challan, other issue) write their rows this way.
    ''' </summary>
    Public Sub SKInsertRow(ByVal Cmd As SqlCommand, ByVal Table As String, ByVal Vals As Dictionary(Of String, Object), Optional ByVal Cols As Dictionary(Of String, HashSet(Of String)) = Nothing)
        Dim Names As New List(Of String)(Vals.Keys)
        If Cols IsNot Nothing Then
            If Not Cols.ContainsKey(Table) Then
                Cmd.Parameters.Clear()
                Cmd.CommandText = "select * from " & Table & " where 1=2"
                Dim Have As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                Using Rd As SqlDataReader = Cmd.ExecuteReader()
                    For i As Integer = 0 To Rd.FieldCount - 1
                        Have.Add(Rd.GetName(i))
                    Next
                End Using
                Cols(Table) = Have
            End If
            Names.RemoveAll(Function(N) Not Cols(Table).Contains(N))
        End If
        Cmd.CommandText = "insert into " & Table & "(" & String.Join(",", Names) & ") values (@" & String.Join(",@", Names) & ")"
        Cmd.Parameters.Clear()
        For Each N As String In Names
            Cmd.Parameters.AddWithValue("@" & N, If(Vals(N), DBNull.Value))
        Next
        Cmd.ExecuteNonQuery()
        Cmd.Parameters.Clear()
    End Sub

    ''' <summary>
    ''' Sets the sales bill to one of its kinds of bill (CboOnlineType): SALES, or the approval issue
    ''' and receipt that its save handles, as the approval menu items open it.
    ''' </summary>
    Public Sub SKSalesMode(ByVal Screen As FrmSales, ByVal OnlineType As String)
        For Each T As String In {"SALES", "APPROVAL ISSUE", "APPROVAL RECEIPT"}
            If Not Screen.CboOnlineType.Items.Contains(T) Then Screen.CboOnlineType.Items.Add(T)
        Next
        Screen.CboOnlineType.Text = OnlineType
    End Sub
End Module
