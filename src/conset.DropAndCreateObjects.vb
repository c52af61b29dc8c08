' Drops and creates SQL Server objects through a connection the caller supplies. Each routine
' closes that connection if it is open, reopens it, runs one non-query command and closes it
' again. The drop routines pass the object name as a parameter and let server-side dynamic SQL
' quote it. The create routines run whatever SQL text they are given. SKCREATE asks the user
' whether to retry after a failure, while SKCREATE1 returns False without asking.
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Partial Module conset
    Private v As Integer

    Public Function SKCLEAR(ByVal STRSTR As String, ByVal STRDATA As SqlConnection) As SqlDataReader
        Dim SSQL As SqlClient.SqlCommand
        ' A view with the exact name is checked first, then a user table; if neither exists in the
        ' current database, nothing is dropped.
        SSQL = New SqlClient.SqlCommand("declare @S nvarchar(300) if exists (select Name from .dbo.sysobjects with (nolock) where type='v' and name=@NAME) begin set @S='drop view '+quotename(@NAME) exec(@S) end else if exists (select Name from .dbo.sysobjects with (nolock) where type='u' and name=@NAME) begin set @S='drop table '+quotename(@NAME) exec(@S) end", STRDATA)
        SSQL.Parameters.AddWithValue("@NAME", If(STRSTR, ""))
        If SSQL.Connection.State <> ConnectionState.Closed Then SSQL.Connection.Close()
        SSQL.Connection.Open()
        SSQL.ExecuteNonQuery()
        ' Always returns Nothing: no reader is ever produced.
        SKCLEAR = Nothing
        If SSQL.Connection.State <> ConnectionState.Closed Then SSQL.Connection.Close()
    End Function

    Public Function SKCLEARINDEX(ByVal STRSTR As String, ByVal STRTABLE As String, ByVal STRDATA As SqlConnection) As SqlDataReader
        Dim SSQL As SqlClient.SqlCommand
        ' PARSENAME splits @TABLE, so "dbo.Orders" gives drop INDEX [dbo].[Orders].[name]. For
        ' "Orders" the schema part is null, ISNULL removes the prefix, and the result is
        ' [Orders].[name].
        SSQL = New SqlClient.SqlCommand("declare @S nvarchar(1000) if exists (select Name from .dbo.sysindexes with (nolock) where name=@NAME) begin set @S='drop INDEX '+isnull(quotename(parsename(@TABLE,2))+'.','')+quotename(parsename(@TABLE,1))+'.'+quotename(@NAME) exec(@S) end", STRDATA)
        SSQL.Parameters.AddWithValue("@NAME", If(STRSTR, ""))
        SSQL.Parameters.AddWithValue("@TABLE", If(STRTABLE, ""))
        If SSQL.Connection.State <> ConnectionState.Closed Then SSQL.Connection.Close()
        SSQL.Connection.Open()
        SSQL.ExecuteNonQuery()
        SKCLEARINDEX = Nothing
        If SSQL.Connection.State <> ConnectionState.Closed Then SSQL.Connection.Close()
    End Function
    Public Function SKCREATE(ByVal STRSTR As String, ByVal STRDATA As SqlConnection) As Boolean
        Dim DSTR As String = ""
TIME1:
        Try
            Dim SSQL As SqlClient.SqlCommand
            SSQL = New SqlClient.SqlCommand(STRSTR, STRDATA)
            If SSQL.Connection.State <> ConnectionState.Closed Then SSQL.Connection.Close()
            ' DSTR is empty on the first pass. After a retry whose error began with "Timeout
            ' expired", the timeout rises to 720 seconds; otherwise the connection timeout is
            ' reused as the command timeout.
            If Mid(Trim(DSTR), 1, 15) = "Timeout expired" Then
                SSQL.CommandTimeout = 720
            Else
                SSQL.CommandTimeout = STRDATA.ConnectionTimeout
            End If
            SSQL.Connection.Open()
            SSQL.ExecuteNonQuery()
            If SSQL.Connection.State <> ConnectionState.Closed Then SSQL.Connection.Close()
            SKCREATE = True
            Exit Function
        Catch ex As Exception
            If Trim(Err.Description) <> "" Then
                ' Answering Yes jumps back to TIME1 with the error text saved, so the loop repeats
                ' until the command succeeds or the user declines.
                If MsgBox(Err.Description & " Are You Retry", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    DSTR = Err.Description
                    GoTo TIME1
                Else
                    Exit Try
                End If
            Else
                Exit Try
            End If
        End Try
        ' Reached only on failure; it leaves the connection closed and returns False.
        If STRDATA IsNot Nothing AndAlso STRDATA.State <> ConnectionState.Closed Then STRDATA.Close()
        SKCREATE = False
    End Function
    Public Function SKCREATE1(ByVal STRSTR As String, ByVal STRDATA As SqlConnection) As Boolean
        Try
            Dim SSQL As SqlClient.SqlCommand
            SSQL = New SqlClient.SqlCommand(STRSTR, STRDATA)
            If SSQL.Connection.State <> ConnectionState.Closed Then SSQL.Connection.Close()
            ' Same steps as SKCREATE, but any exception returns False with no prompt and no
            ' timeout increase.
            SSQL.CommandTimeout = STRDATA.ConnectionTimeout
            SSQL.Connection.Open()
            SSQL.ExecuteNonQuery()
            If SSQL.Connection.State <> ConnectionState.Closed Then SSQL.Connection.Close()
            SKCREATE1 = True
            Exit Function
        Catch ex As Exception
            Exit Try
        End Try
        If STRDATA IsNot Nothing AndAlso STRDATA.State <> ConnectionState.Closed Then STRDATA.Close()
        SKCREATE1 = False
    End Function
End Module
