' Part of the SQL Server replacement (stubs/SqlServer): reading and writing TDS packets and tokens,
' as Mono's managed System.Data.SqlClient sends and expects them (TDS 7.4, no encryption).
Imports System.Buffers.Binary
Imports System.Numerics

Public Module TdsConst
    Public Const PktSqlBatch As Byte = 1
    Public Const PktRpc As Byte = 3
    Public Const PktReply As Byte = 4
    Public Const PktAttention As Byte = 6
    Public Const PktTransMgr As Byte = 14
    Public Const PktLogin7 As Byte = 16
    Public Const PktPrelogin As Byte = 18

    Public Const StatusEom As Byte = 1
    Public Const StatusResetConnection As Byte = 8
    Public Const StatusResetSkipTran As Byte = &H10

    Public Const DoneFinal As UShort = 0
    Public Const DoneMore As UShort = 1
    Public Const DoneError As UShort = 2
    Public Const DoneInXact As UShort = 4
    Public Const DoneCount As UShort = &H10
    Public Const DoneAttn As UShort = &H20

    Public Const CmdSelect As UShort = &HC1
    Public Const CmdInsert As UShort = &HC3
    Public Const CmdDelete As UShort = &HC4
    Public Const CmdUpdate As UShort = &HC5
    Public Const CmdOther As UShort = 0

    ' SQL_Latin1_General_CP1_CI_AS: LCID 0x0409, ignore case/kana/width, sort id 52 (code page 1252).
    Public ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
End Module

''' <summary>Reads whole TDS messages from the client and writes packets back.</summary>
Public Class TdsStream
    Private ReadOnly _s As Stream
    Public PacketSize As Integer = 4096
    Private _packetId As Byte = 1

    Public Sub New(s As Stream)
        _s = s
    End Sub

    Private Function ReadExact(buf As Byte(), count As Integer) As Boolean
        Dim got = 0
        While got < count
            Dim n = _s.Read(buf, got, count - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    ''' <summary>Reads one message (all packets up to end-of-message). Returns Nothing at end of stream.</summary>
    Public Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream()
        Dim first = True
        Dim header(7) As Byte
        Do
            If Not ReadExact(header, 8) Then Return Nothing
            Dim len = (CInt(header(2)) << 8) Or header(3)
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadExact(body, len - 8) Then Return Nothing
            If first Then
                type = header(0) : status = header(1) : first = False
            End If
            ms.Write(body, 0, len - 8)
            If (header(1) And StatusEom) <> 0 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Public Sub WritePacket(type As Byte, data As Byte(), offset As Integer, count As Integer, last As Boolean)
        Dim len = count + 8
        ' In SQL Server's replies, bytes 4 and 5 hold the SPID, but this stub always writes 0
        ' there.
        Dim header As Byte() = {type, CByte(If(last, StatusEom, 0)), CByte(len >> 8), CByte(len And &HFF), 0, 0, _packetId, 0}
        _packetId = CByte((_packetId + 1) And &HFF)
        _s.Write(header, 0, 8)
        _s.Write(data, offset, count)
        If last Then _s.Flush()
    End Sub
End Class

''' <summary>Builds the tokens of one reply message and sends them in packets of the agreed size.</summary>
Public Class TdsWriter
    Private ReadOnly _t As TdsStream
    Private _buf As New MemoryStream()

    Public Sub New(t As TdsStream)
        _t = t
    End Sub

    Private Sub Spill()
        Dim max = _t.PacketSize - 8
        If _buf.Length <= max Then Return
        Dim data = _buf.ToArray()
        Dim pos = 0
        While data.Length - pos > max
            _t.WritePacket(PktReply, data, pos, max, False)
            pos += max
        End While
        _buf = New MemoryStream()
        _buf.Write(data, pos, data.Length - pos)
    End Sub

    Public Sub EndMessage()
        Dim data = _buf.ToArray()
        Dim max = _t.PacketSize - 8
        Dim pos = 0
        While data.Length - pos > max
            _t.WritePacket(PktReply, data, pos, max, False)
            pos += max
        End While
        _t.WritePacket(PktReply, data, pos, data.Length - pos, True)
        _buf = New MemoryStream()
    End Sub

    Public Sub [Byte](b As Byte)
        _buf.WriteByte(b)
    End Sub
    Public Sub Bytes(b As Byte())
        _buf.Write(b, 0, b.Length)
        Spill()
    End Sub
    Public Sub UShort16(v As Integer)
        _buf.WriteByte(CByte(v And &HFF)) : _buf.WriteByte(CByte((v >> 8) And &HFF))
    End Sub
    Public Sub Int32(v As Integer)
        Dim b(3) As Byte
        BinaryPrimitives.WriteInt32LittleEndian(b, v)
        _buf.Write(b, 0, 4)
    End Sub
    Public Sub Int64(v As Long)
        Dim b(7) As Byte
        BinaryPrimitives.WriteInt64LittleEndian(b, v)
        _buf.Write(b, 0, 8)
    End Sub
    ''' <summary>B_VARCHAR: a byte count of characters, then UCS-2.</summary>
    Public Sub BVarChar(s As String)
        s = If(s, "")
        If s.Length > 255 Then s = s.Substring(0, 255)
        _buf.WriteByte(CByte(s.Length))
        Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    ''' <summary>US_VARCHAR: a two-byte count of characters, then UCS-2.</summary>
    Public Sub USVarChar(s As String)
        s = If(s, "")
        UShort16(s.Length)
        Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        [Byte](token)
        UShort16(status)
        UShort16(curCmd)
        Int64(count)
        Spill()
    End Sub

    Public Sub ErrorToken(number As Integer, state As Byte, severity As Byte, message As String, server As String, line As Integer, Optional info As Boolean = False)
        Dim body As New MemoryStream()
        Dim w As New BinaryWriter(body)
        w.Write(number)
        w.Write(state)
        w.Write(severity)
        w.Write(CUShort(message.Length))
        w.Write(Encoding.Unicode.GetBytes(message))
        w.Write(CByte(server.Length))
        w.Write(Encoding.Unicode.GetBytes(server))
        w.Write(CByte(0))
        w.Write(line)
        w.Flush()
        [Byte](If(info, &HABUS, &HAAUS))
        UShort16(CInt(body.Length))
        Bytes(body.ToArray())
    End Sub

    Public Sub EnvChange(type As Byte, newValue As String, oldValue As String)
        Dim nb = Encoding.Unicode.GetBytes(newValue)
        Dim ob = Encoding.Unicode.GetBytes(oldValue)
        [Byte](&HE3)
        UShort16(1 + 1 + nb.Length + 1 + ob.Length)
        [Byte](type)
        [Byte](CByte(newValue.Length)) : Bytes(nb)
        [Byte](CByte(oldValue.Length)) : Bytes(ob)
    End Sub

    Public Sub EnvChangeBinary(type As Byte, newValue As Byte(), oldValue As Byte())
        [Byte](&HE3)
        UShort16(1 + 1 + newValue.Length + 1 + oldValue.Length)
        [Byte](type)
        [Byte](CByte(newValue.Length)) : Bytes(newValue)
        [Byte](CByte(oldValue.Length)) : Bytes(oldValue)
    End Sub

    Public Sub LoginAck(progName As String)
        Dim pn = Encoding.Unicode.GetBytes(progName)
        [Byte](&HAD)
        UShort16(1 + 4 + 1 + pn.Length + 4)
        [Byte](1)
        Bytes(New Byte() {&H74, 0, 0, 4})
        [Byte](CByte(progName.Length)) : Bytes(pn)
        Bytes(New Byte() {11, 0, 0, 0})
    End Sub

    Public Sub ReturnStatus(v As Integer)
        [Byte](&H79) : Int32(v)
    End Sub

    ' ---- result sets ----

    Public Sub ColMetadata(cols As IList(Of TdsColumn))
        [Byte](&H81)
        UShort16(cols.Count)
        For Each c In cols
            Int32(0)                      ' user type
            ' Nullable, then either identity (read-only) or updatable-unknown, as SQL Server flags them.
            UShort16(If(c.Nullable, &H1, 0) Or If(c.Identity, &H10, &H8))
            If c.Fixed <> 0 Then
                [Byte](c.Fixed)
                BVarChar(c.Name)
                Continue For
            End If
            [Byte](c.TdsType)
            Select Case c.TdsType
                Case &H26, &H68, &H6D, &H6F
                    [Byte](CByte(c.Length))
                Case &H6A
                    ' The DECIMALN length is always 17 here, whereas SQL Server sends 5, 9, 13 or
                    ' 17 for precisions up to 9, 19, 28 or 38, and each row's value length matches
                    ' it.
                    [Byte](17) : [Byte](CByte(c.Precision)) : [Byte](CByte(c.Scale))
                Case &HE7
                    UShort16(If(c.Plp, &HFFFF, c.Length * 2))
                    ' Every nvarchar column carries this one collation, whereas SQL Server sends
                    ' each column's own collation.
                    Bytes(Collation)
                Case &HA5
                    UShort16(If(c.Plp, &HFFFF, c.Length))
            End Select
            BVarChar(c.Name)
        Next
        Spill()
    End Sub

    Public Sub Row(cols As IList(Of TdsColumn), values As Object())
        [Byte](&HD1)
        For i = 0 To cols.Count - 1
            WriteValue(cols(i), values(i))
        Next
        Spill()
    End Sub

    Private Sub WriteValue(c As TdsColumn, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        If c.Fixed <> 0 Then
            ' A NOT NULL number or date goes as SQL Server's fixed-length type: no length byte.
            Dim mark = _buf.Length
            WriteValue(New TdsColumn With {.TdsType = c.TdsType, .Length = c.Length}, If(isNull, 0, v))
            Dim data = _buf.ToArray()
            Dim valueLen = CInt(data.Length - mark - 1)
            _buf.SetLength(mark)
            If valueLen > 0 Then
                _buf.Write(data, CInt(mark) + 1, valueLen)
            Else
                _buf.Write(New Byte(c.Length - 1) {}, 0, c.Length)
            End If
            Return
        End If
        Select Case c.TdsType
            Case &H26 ' INTN
                If isNull Then [Byte](0) : Return
                [Byte](CByte(c.Length))
                Dim l = Convert.ToInt64(v)
                Select Case c.Length
                    Case 1 : [Byte](CByte(l And &HFF))
                    Case 2 : UShort16(CInt(l And &HFFFF))
                    Case 4 : Int32(CInt(Math.Max(Math.Min(l, Integer.MaxValue), Integer.MinValue)))
                    Case Else : Int64(l)
                End Select
            Case &H68 ' BITN
                If isNull Then [Byte](0) : Return
                [Byte](1) : [Byte](If(Convert.ToBoolean(v), CByte(1), CByte(0)))
            Case &H6D ' FLTN
                If isNull Then [Byte](0) : Return
                If c.Length = 4 Then
                    [Byte](4) : Int32(BitConverter.SingleToInt32Bits(Convert.ToSingle(v)))
                Else
                    [Byte](8) : Int64(BitConverter.DoubleToInt64Bits(Convert.ToDouble(v)))
                End If
            Case &H6A ' DECIMALN
                If isNull Then [Byte](0) : Return
                Dim d As Decimal
                Try
                    d = Convert.ToDecimal(v, Globalization.CultureInfo.InvariantCulture)
                Catch ex As OverflowException
                    [Byte](0) : Return
                End Try
                d = Math.Round(d, Math.Min(c.Scale, 28), MidpointRounding.AwayFromZero)
                Dim bits = Decimal.GetBits(d)
                Dim mag = New BigInteger(CUInt(bits(0) And &HFFFFFFFFL)) + (New BigInteger(CUInt(bits(1) And &HFFFFFFFFL)) << 32) + (New BigInteger(CUInt(bits(2) And &HFFFFFFFFL)) << 64)
                Dim sc = (bits(3) >> 16) And &HFF
                If c.Scale > sc Then mag *= BigInteger.Pow(10, c.Scale - sc)
                [Byte](17)
                [Byte](If(d < 0, CByte(0), CByte(1)))
                Dim mb = mag.ToByteArray()
                Dim fixed(15) As Byte
                Array.Copy(mb, fixed, Math.Min(16, mb.Length))
                Bytes(fixed)
            Case &H6F ' DATETIMN
                If isNull Then [Byte](0) : Return
                Dim dt As DateTime
                If TypeOf v Is DateTime Then
                    dt = CType(v, DateTime)
                ElseIf TypeOf v Is DateOnly Then
                    dt = CType(v, DateOnly).ToDateTime(TimeOnly.MinValue)
                Else
                    dt = Convert.ToDateTime(v)
                End If
                ' SQL Server's datetime starts in 1753; MariaDB's zero dates go out as NULL.
                If dt.Year < 1753 Then [Byte](0) : Return
                Dim days = CInt((dt.Date - New DateTime(1900, 1, 1)).TotalDays)
                Dim ticks = CLng(Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3))
                If ticks >= 25920000 Then ticks = 25919999
                [Byte](8) : Int32(days) : Int32(CInt(ticks))
            Case &HE7 ' NVARCHAR
                Dim s As String = Nothing
                If Not isNull Then s = ValueToString(v)
                If c.Plp Then
                    WritePlp(If(s Is Nothing, Nothing, Encoding.Unicode.GetBytes(s)))
                ElseIf s Is Nothing Then
                    UShort16(&HFFFF)
                Else
                    If s.Length > 4000 Then s = s.Substring(0, 4000)
                    Dim b = Encoding.Unicode.GetBytes(s)
                    UShort16(b.Length) : Bytes(b)
                End If
            Case &HA5 ' BIGVARBINARY
                Dim b As Byte() = Nothing
                If Not isNull Then b = If(TryCast(v, Byte()), Encoding.UTF8.GetBytes(v.ToString()))
                If c.Plp Then
                    WritePlp(b)
                ElseIf b Is Nothing Then
                    UShort16(&HFFFF)
                Else
                    UShort16(b.Length) : Bytes(b)
                End If
        End Select
    End Sub

    Private Shared Function ValueToString(v As Object) As String
        If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
        If TypeOf v Is DateTime Then Return CType(v, DateTime).ToString("yyyy-MM-dd HH:mm:ss.fff")
        If TypeOf v Is TimeSpan Then Return CType(v, TimeSpan).ToString("hh\:mm\:ss")
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub WritePlp(b As Byte())
        If b Is Nothing Then
            Int64(-1)
            Return
        End If
        Int64(b.Length)
        If b.Length > 0 Then
            Int32(b.Length)
            Bytes(b)
        End If
        Int32(0)
    End Sub
End Class

''' <summary>One column of a result set as it goes out in COLMETADATA.</summary>
Public Class TdsColumn
    Public Name As String
    Public TdsType As Byte
    Public Length As Integer
    Public Precision As Integer
    Public Scale As Integer
    Public Plp As Boolean
    Public Nullable As Boolean = True
    Public Identity As Boolean
    ''' <summary>The fixed-length type code for a NOT NULL int, bit, float or datetime; 0 for the others.</summary>
    Public ReadOnly Property Fixed As Byte
        Get
            If Nullable Then Return 0
            Select Case TdsType
                Case &H26 : Return If(Length = 1, &H30, If(Length = 2, &H34, If(Length = 4, &H38, &H7F)))
                Case &H68 : Return &H32
                Case &H6D : Return If(Length = 4, &H3B, &H3E)
                Case &H6F : Return &H3D
            End Select
            Return 0
        End Get
    End Property
End Class

''' <summary>Reads the little-endian fields of a request.</summary>
Public Class TdsReader
    Public ReadOnly Data As Byte()
    Public Pos As Integer

    Public Sub New(d As Byte(), Optional p As Integer = 0)
        Data = d : Pos = p
    End Sub
    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Pos >= Data.Length
        End Get
    End Property
    Public Function U8() As Byte
        Pos += 1 : Return Data(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return BinaryPrimitives.ReadUInt16LittleEndian(Data.AsSpan(Pos - 2))
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BinaryPrimitives.ReadInt32LittleEndian(Data.AsSpan(Pos - 4))
    End Function
    Public Function U32() As UInteger
        Pos += 4 : Return BinaryPrimitives.ReadUInt32LittleEndian(Data.AsSpan(Pos - 4))
    End Function
    Public Function I64() As Long
        Pos += 8 : Return BinaryPrimitives.ReadInt64LittleEndian(Data.AsSpan(Pos - 8))
    End Function
    Public Function Take(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(Data, Pos, b, 0, n)
        Pos += n
        Return b
    End Function
    Public Function UniChars(n As Integer) As String
        Dim s = Encoding.Unicode.GetString(Data, Pos, n * 2)
        Pos += n * 2
        Return s
    End Function
    Public Function BVarChar() As String
        Return UniChars(U8())
    End Function
    ''' <summary>Skips ALL_HEADERS (which hold the transaction descriptor) if they are there.</summary>
    Public Sub SkipAllHeaders()
        If Data.Length < 4 Then Return
        ' The headers are skipped unread, so the transaction descriptor inside is never checked
        ' against this connection's transaction, as SQL Server checks it.
        Dim total = BinaryPrimitives.ReadInt32LittleEndian(Data.AsSpan(Pos))
        If total >= 4 AndAlso total <= Data.Length - Pos Then Pos += total
    End Sub
End Class
