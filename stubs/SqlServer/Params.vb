' Part of the SQL Server replacement (stubs/SqlServer): typed RPC parameter values, as
' SqlCommand.Parameters sends them with sp_executesql.
Imports System.Numerics

Public Module TdsParams
    Private ReadOnly Win1252 As Encoding = InitEncoding()

    Private Function InitEncoding() As Encoding
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Return Encoding.GetEncoding(1252)
    End Function

    Public Function ReadValue(r As TdsReader) As SqlVar
        Dim type = r.U8()
        Select Case type
            Case &H1F : Return New SqlVar()
            Case &H30 : Return New SqlVar With {.Kind = Kind.Int, .Value = CInt(r.U8())}
            Case &H34 : Return New SqlVar With {.Kind = Kind.Int, .Value = CInt(BitConverter.ToInt16(r.Take(2), 0))}
            Case &H38 : Return New SqlVar With {.Kind = Kind.Int, .Value = r.I32()}
            Case &H7F : Return New SqlVar With {.Kind = Kind.Int, .Value = r.I64()}
            Case &H32 : Return New SqlVar With {.Kind = Kind.Int, .Value = r.U8() <> 0}
            Case &H3B : Return New SqlVar With {.Kind = Kind.Num, .Value = CDbl(BitConverter.Int32BitsToSingle(r.I32()))}
            Case &H3E : Return New SqlVar With {.Kind = Kind.Num, .Value = BitConverter.Int64BitsToDouble(r.I64())}
            Case &H3D : Return New SqlVar With {.Kind = Kind.Dt, .Value = ReadDateTime(r, 8)}
            Case &H3A : Return New SqlVar With {.Kind = Kind.Dt, .Value = ReadDateTime(r, 4)}
            Case &H3C : Return New SqlVar With {.Kind = Kind.Num, .Value = ReadMoney(r, 8)}
            Case &H7A : Return New SqlVar With {.Kind = Kind.Num, .Value = ReadMoney(r, 4)}
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                r.U8() ' max length
                Dim len = r.U8()
                Dim k = NullableKind(type)
                If len = 0 Then Return New SqlVar With {.Kind = k}
                Dim v As Object
                Select Case type
                    Case &H26
                        Select Case len
                            Case 1 : v = CInt(r.U8())
                            Case 2 : v = CInt(BitConverter.ToInt16(r.Take(2), 0))
                            Case 4 : v = r.I32()
                            Case Else : v = r.I64()
                        End Select
                    Case &H68 : v = r.U8() <> 0
                    Case &H6D : v = If(len = 4, CDbl(BitConverter.Int32BitsToSingle(r.I32())), BitConverter.Int64BitsToDouble(r.I64()))
                    Case &H6E : v = ReadMoney(r, len)
                    Case &H6F : v = ReadDateTime(r, len)
                    Case Else : v = New Guid(r.Take(16)).ToString()
                End Select
                Return New SqlVar With {.Kind = k, .Value = v}
            Case &H6A, &H6C
                r.U8() : r.U8()
                Dim scale = r.U8()
                Dim len = r.U8()
                If len = 0 Then Return New SqlVar With {.Kind = Kind.Num}
                Dim sign = r.U8()
                Dim mag As New BigInteger(r.Take(len - 1).Concat(New Byte() {0}).ToArray())
                Dim d = CDec(mag) / CDec(BigInteger.Pow(10, scale))
                Return New SqlVar With {.Kind = Kind.Num, .Value = If(sign = 0, -d, d)}
            Case &H28
                Dim len = r.U8()
                If len = 0 Then Return New SqlVar With {.Kind = Kind.Dt}
                Return New SqlVar With {.Kind = Kind.Dt, .Value = New DateTime(1, 1, 1).AddDays(ReadUInt(r, 3))}
            Case &H29, &H2A, &H2B
                Dim scale = r.U8()
                Dim len = r.U8()
                If len = 0 Then Return New SqlVar With {.Kind = Kind.Dt}
                Dim timeLen = If(scale <= 2, 3, If(scale <= 4, 4, 5))
                Dim t = ReadUInt(r, timeLen)
                Dim ticks = CLng(t) * CLng(Math.Pow(10, 7 - scale))
                ' A time parameter comes back as an hh:mm:ss string, so its fractional seconds are
                ' dropped, where SQL Server keeps a time value with its fractions.
                If type = &H29 Then Return New SqlVar With {.Kind = Kind.Str, .Value = New TimeSpan(ticks).ToString("hh\:mm\:ss")}
                Dim days = ReadUInt(r, 3)
                ' The two offset bytes of a datetimeoffset are read and thrown away, and the value
                ' is kept as a plain date and time, where SQL Server keeps the offset as part of
                ' the value.
                If type = &H2B Then r.Take(2)
                Return New SqlVar With {.Kind = Kind.Dt, .Value = New DateTime(1, 1, 1).AddDays(days).AddTicks(ticks)}
            Case &HA7, &HAF, &HE7, &HEF
                Dim max = r.U16()
                r.Take(5)
                Dim unicode = type = &HE7 OrElse type = &HEF
                Dim b As Byte()
                If max = &HFFFF Then
                    b = ReadPlp(r)
                Else
                    Dim len = r.U16()
                    b = If(len = &HFFFF, Nothing, r.Take(len))
                End If
                If b Is Nothing Then Return New SqlVar With {.Kind = Kind.Str}
                Return New SqlVar With {.Kind = Kind.Str, .Value = If(unicode, Encoding.Unicode.GetString(b), Win1252.GetString(b))}
            Case &HA5, &HAD
                Dim max = r.U16()
                Dim b As Byte()
                If max = &HFFFF Then
                    b = ReadPlp(r)
                Else
                    Dim len = r.U16()
                    b = If(len = &HFFFF, Nothing, r.Take(len))
                End If
                Return New SqlVar With {.Kind = Kind.Unknown, .Value = b}
            Case &H23, &H63, &H22
                r.I32()
                If type <> &H22 Then r.Take(5)
                Dim len = r.I32()
                If len < 0 Then Return New SqlVar With {.Kind = Kind.Str}
                Dim b = r.Take(len)
                If type = &H22 Then Return New SqlVar With {.Value = b}
                Return New SqlVar With {.Kind = Kind.Str, .Value = If(type = &H63, Encoding.Unicode.GetString(b), Win1252.GetString(b))}
            Case Else
                Throw New TsqlException(8009, $"The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Type 0x{type:X2} is unknown.")
        End Select
    End Function

    Private Function NullableKind(type As Byte) As Kind
        Select Case type
            Case &H26, &H68 : Return Kind.Int
            Case &H6D, &H6E : Return Kind.Num
            Case &H6F : Return Kind.Dt
            Case Else : Return Kind.Str
        End Select
    End Function

    Private Function ReadUInt(r As TdsReader, n As Integer) As Long
        Dim v As Long = 0
        For i = 0 To n - 1
            v = v Or (CLng(r.U8()) << (8 * i))
        Next
        Return v
    End Function

    Private Function ReadDateTime(r As TdsReader, len As Integer) As DateTime
        If len = 4 Then
            Dim days = r.U16()
            Dim mins = r.U16()
            Return New DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins)
        End If
        Dim d = r.I32()
        Dim t = r.U32()
        Return New DateTime(1900, 1, 1).AddDays(d).AddMilliseconds(Math.Round(t / 0.3))
    End Function

    Private Function ReadMoney(r As TdsReader, len As Integer) As Decimal
        If len = 4 Then Return CDec(r.I32()) / 10000D
        Dim hi = CLng(r.I32())
        Dim lo = CLng(r.U32())
        Return CDec((hi << 32) Or lo) / 10000D
    End Function

    Private Function ReadPlp(r As TdsReader) As Byte()
        Dim total = r.I64()
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim chunk = r.I32()
            If chunk = 0 Then Exit Do
            Dim b = r.Take(chunk)
            ms.Write(b, 0, b.Length)
        Loop
        Return ms.ToArray()
    End Function

    ''' <summary>The names in an sp_executesql declaration list, in order.</summary>
    Public Function ParseDeclarations(decl As String) As List(Of String)
        Dim names As New List(Of String)
        ' Only the @names are collected; the declared types and any OUTPUT markers in the list are
        ' ignored, where SQL Server checks each declared type.
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(If(decl, ""), "@[\w@#$]+")
            names.Add(m.Value)
        Next
        Return names
    End Function
End Module

''' <summary>MariaDB error numbers turned into the SQL Server numbers and messages the program sees.</summary>
Public Module ErrorMap
    Public Function FromMySql(ex As MySqlConnector.MySqlException) As TsqlException
        Dim m = ex.Message
        Dim q = Quoted(m)
        Select Case ex.Number
            Case 1146 ' table doesn't exist
                Return New TsqlException(208, $"Invalid object name '{LastPart(q)}'.")
            Case 1062 ' duplicate entry
                Dim key = Text.RegularExpressions.Regex.Match(m, "for key '([^']*)'").Groups(1).Value
                If key.EndsWith("PRIMARY", StringComparison.OrdinalIgnoreCase) Then
                    ' Every primary-key violation names the constraint 'PK' and no object, where
                    ' SQL Server gives the constraint's own name and the table's.
                    Return New TsqlException(2627, $"Violation of PRIMARY KEY constraint 'PK'. Cannot insert duplicate key in object. The duplicate key value is ({q}).", 14)
                End If
                Return New TsqlException(2601, $"Cannot insert duplicate key row with unique index '{LastPart(key)}'. The duplicate key value is ({q}).", 14)
            Case 1054 : Return New TsqlException(207, $"Invalid column name '{LastPart(q)}'.")
            Case 1052 : Return New TsqlException(209, $"Ambiguous column name '{q}'.")
            Case 1050 : Return New TsqlException(2714, $"There is already an object named '{LastPart(q)}' in the database.")
            Case 1051 : Return New TsqlException(3701, $"Cannot drop the table '{LastPart(q)}', because it does not exist or you do not have permission.", 11)
            Case 1049 : Return New TsqlException(911, $"Database '{q}' does not exist. Make sure that the name is entered correctly.")
            Case 1007 : Return New TsqlException(1801, $"Database '{q}' already exists. Choose a different database name.")
            Case 1008 : Return New TsqlException(3701, $"Cannot drop the database '{q}', because it does not exist or you do not have permission.", 11)
            Case 1136 : Return New TsqlException(213, "Column name or number of supplied values does not match table definition.")
            Case 1064, 1149 : Return New TsqlException(102, "Incorrect syntax near '" & q & "'. (" & m & ")", 15)
            Case 1205 : Return New TsqlException(1222, "Lock request time out period exceeded.")
            Case 1213 : Return New TsqlException(1205, "Transaction was deadlocked on lock resources with another process and has been chosen as the deadlock victim. Rerun the transaction.", 13)
            Case 1366, 1292 : Return New TsqlException(245, "Conversion failed: " & m)
            Case 1406 : Return New TsqlException(8152, "String or binary data would be truncated.")
            Case 1048 : Return New TsqlException(515, $"Cannot insert the value NULL into column '{q}'; column does not allow nulls. INSERT fails.")
            Case 1060 : Return New TsqlException(2705, $"Column names in each table must be unique. Column name '{q}' is specified more than once.")
            Case 1091 : Return New TsqlException(4902, $"Cannot find the object '{q}' because it does not exist or you do not have permissions.")
            Case 1061 : Return New TsqlException(1913, $"The operation failed because an index or statistics with name '{q}' already exists.")
            Case 1365 : Return New TsqlException(8134, "Divide by zero error encountered.")
            Case 1242 : Return New TsqlException(512, "Subquery returned more than 1 value. This is not permitted when the subquery follows =, !=, <, <= , >, >= or when the subquery is used as an expression.")
            Case 1690, 1264 : Return New TsqlException(8115, "Arithmetic overflow error converting expression to data type.")
            Case 1109 : Return New TsqlException(4104, $"The multi-part identifier ""{q}"" could not be bound.")
            Case 1096 : Return New TsqlException(263, "Must specify table to select from.")
            Case 1247 : Return New TsqlException(207, $"Invalid column name '{q}'.")
            ' A MariaDB error not listed above comes out as number 50000 with MariaDB's own
            ' message, the number SQL Server gives to user-raised errors rather than to its engine
            ' errors.
            Case Else : Return New TsqlException(50000, m)
        End Select
    End Function

    Private Function Quoted(m As String) As String
        Dim mm = Text.RegularExpressions.Regex.Match(m, "'([^']*)'")
        Return If(mm.Success, mm.Groups(1).Value, "")
    End Function

    Private Function LastPart(s As String) As String
        Dim i = s.LastIndexOf("."c)
        Return If(i >= 0, s.Substring(i + 1), s)
    End Function
End Module
