' Builds a comma-separated list of a table's column names over an ADODB connection, optionally
' prefixing each name with an alias. With a data type of 0 it reads field metadata from an empty
' query result; otherwise it reads column names from INFORMATION_SCHEMA. It also defines a small
' class holding a description and value pair.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Drawing.Printing
Partial Module conset

    Public Function FetchColADODB(ByVal tblname As String, ByVal StrAlias As String, ByVal STRDataBase As String, ByVal StrServer As String, ByVal STRDATATYPE As Integer) As String
        Dim ConLoc As New ADODB.Connection()
        Dim StrColname As String
        Dim str_Fieldloc As ADODB.Field
        Dim TimeOutExpired As Boolean
        Dim FetchColRstlocAD As New ADODB.Recordset()
        TimeOutExpired = True
        StrColname = ""
        If ConLoc.State Then ConLoc.Close()
        ConLoc.ConnectionString = "provider=sqloledb;server=" & StrServer & ";database=" & STRDataBase & ";uid=sa;password=" & pass
        ' The connection is opened before the Try, so if opening fails, the Finally block never
        ' runs for it.
        ConLoc.Open()
        Try
        FetchColRstlocAD.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        FetchColRstlocAD.CursorType = CursorTypeEnum.adOpenStatic
        FetchColRstlocAD.LockType = LockTypeEnum.adLockBatchOptimistic
        If STRDATATYPE = 0 Then
            ' The condition 1=2 returns no rows, but the recordset still carries each column's
            ' field metadata.
            FetchColRstlocAD.Open("select * from " & tblname & " with (nolock)  where 1=2", ConLoc)

            For Each str_Fieldloc In FetchColRstlocAD.Fields
                If TimeOutExpired Then
                    ' Attributes must equal exactly 16 or 24 to be skipped, so fields carrying any
                    ' other flag combination are kept.
                    If Not (str_Fieldloc.Attributes = 16 Or str_Fieldloc.Attributes = 24) Then
                        StrColname = StrColname & IIf(StrAlias = "", "", StrAlias & ".") & str_Fieldloc.Name & ","
                    End If
                Else
                    StrColname = StrColname & IIf(StrAlias = "", "", StrAlias & ".") & str_Fieldloc.Name & ","
                End If

            Next
        Else
            ' Only dbo-schema columns are listed, and identity columns are excluded by
            ' COLUMNPROPERTY; quotes in the table name are doubled.
            FetchColRstlocAD.Open("select COLUMN_NAME, TABLE_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_SCHEMA = 'dbo' and table_name='" & Replace(tblname, "'", "''") & "' and COLUMNPROPERTY(object_id(TABLE_NAME), COLUMN_NAME, 'IsIdentity') <> 1 ", ConLoc)

            If Not FetchColRstlocAD.BOF Then FetchColRstlocAD.MoveFirst()
            While Not FetchColRstlocAD.EOF
                StrColname = StrColname & IIf(StrAlias = "", "", StrAlias & ".") & FetchColRstlocAD.Fields("column_Name").Value & ","
                FetchColRstlocAD.MoveNext()
            End While

        End If
        ' Drops the trailing comma. For example, alias "t" with columns A and B gives "t.A,t.B,"
        ' and then "t.A,t.B"; an empty result stays "".
        If Len(StrColname) > 1 Then StrColname = Mid(StrColname, 1, Len(StrColname) - 1)
        Finally
        ' Closes the recordset before its connection, whether or not reading succeeded.
        If FetchColRstlocAD.State Then FetchColRstlocAD.Close()
        If ConLoc.State Then ConLoc.Close()
        End Try
        Return StrColname
    End Function

    ''' <summary>
    ''' Stores a display text and a value as strings, both readable and writable after construction.
    ''' </summary>
    Public Class SKComboClass
        Private SKComboItemName As String
        Private SKComboItemValue As String
        Public Sub New(ByVal desc As String, ByVal value As String)
            SKComboItemName = desc
            SKComboItemValue = value
        End Sub

        Public Property Description As String
            Get
                Return SKComboItemName
            End Get
            Set(value As String)
                SKComboItemName = value
            End Set
        End Property
        Public Property Value As String
            Get
                Return SKComboItemValue
            End Get
            Set(value As String)
                SKComboItemValue = value
            End Set
        End Property
    End Class

End Module
