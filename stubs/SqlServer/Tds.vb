' A stand-in for Microsoft SQL Server: the TDS 7.4 wire format it speaks (packets, tokens, types).

' Packets: 8-byte header (type, status, big-endian length, spid, packet id, window); a message
' runs over packets until the one whose status has bit 0x01 (end of message).
Public Class TdsWire
    Private ReadOnly s As Stream
    Public PacketSize As Integer = 4096

    Public Sub New(stream As Stream)
        s = stream
    End Sub

    ' One whole message, or Nothing at the end of the stream. Status is OR'ed over its packets.
    Public Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream
        Dim hdr(7) As Byte
        status = 0
        Do
            If Not ReadFull(hdr, 8) Then Return Nothing
            type = hdr(0)
            status = status Or hdr(1)
            Dim len As Integer = hdr(2) * 256 + hdr(3) - 8
            If len > 0 Then
                Dim body(len - 1) As Byte
                If Not ReadFull(body, len) Then Return Nothing
                ms.Write(body, 0, len)
            End If
            If (hdr(1) And 1) <> 0 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Private Function ReadFull(buf As Byte(), n As Integer) As Boolean
        Dim got As Integer = 0
        While got < n
            Dim r As Integer = s.Read(buf, got, n - got)
            If r <= 0 Then Return False
            got += r
        End While
        Return True
    End Function

    ' Sends a message split into packets of the negotiated size.
    Public Sub WriteMessage(type As Byte, payload As Byte())
        Dim chunk As Integer = PacketSize - 8
        Dim pos As Integer = 0
        Dim id As Integer = 1
        Do
            Dim n As Integer = Math.Min(chunk, payload.Length - pos)
            Dim last As Boolean = pos + n >= payload.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = type
            pkt(1) = If(last, CByte(1), CByte(0))
            pkt(2) = CByte((n + 8) >> 8)
            pkt(3) = CByte((n + 8) And &HFF)
            ' The SPID in every packet header is fixed at 51 in this stub, whereas SQL Server puts
            ' the session's own SPID there.
            pkt(4) = 0 : pkt(5) = 51
            pkt(6) = CByte(id And &HFF)
            Buffer.BlockCopy(payload, pos, pkt, 8, n)
            s.Write(pkt, 0, pkt.Length)
            pos += n : id += 1
            If last Then Exit Do
        Loop
        s.Flush()
    End Sub
End Class

' Reads little-endian values out of a message.
Public Class TdsReader
    Public ReadOnly Data As Byte()
    Public Pos As Integer

    Public Sub New(data As Byte())
        Me.Data = data
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Pos >= Data.Length
        End Get
    End Property

    Public Function U8() As Byte
        Pos += 1
        Return Data(Pos - 1)
    End Function

    Public Function U16() As Integer
        Pos += 2
        Return BitConverter.ToUInt16(Data, Pos - 2)
    End Function

    Public Function I32() As Integer
        Pos += 4
        Return BitConverter.ToInt32(Data, Pos - 4)
    End Function

    Public Function U32() As UInteger
        Pos += 4
        Return BitConverter.ToUInt32(Data, Pos - 4)
    End Function

    Public Function U64() As ULong
        Pos += 8
        Return BitConverter.ToUInt64(Data, Pos - 8)
    End Function

    Public Function Bytes(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Buffer.BlockCopy(Data, Pos, b, 0, n)
        Pos += n
        Return b
    End Function

    Public Function Chars(n As Integer) As String
        Dim r As String = Encoding.Unicode.GetString(Data, Pos, n * 2)
        Pos += n * 2
        Return r
    End Function

    ' PLP body: total length, then chunks up to a zero-length one. Nothing for NULL.
    Public Function Plp() As Byte()
        Dim total As ULong = U64()
        If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n As Integer = CInt(U32())
            If n = 0 Then Exit Do
            ms.Write(Data, Pos, n)
            Pos += n
        Loop
        Return ms.ToArray()
    End Function
End Class

' The column types the stand-in sends: the nullable forms SQL Server uses.
Public Enum ColKind
    Unknown
    NVarChar
    Int4
    Int8
    Float
    Bit
    DateTime
    VarBinary
End Enum

Public Class ColumnInfo
    Public Name As String
    Public Kind As ColKind
    Public Size As Integer          ' characters for NVarChar; -1 = max
    Public Nullable As Boolean = True
    Public Identity As Boolean
    Public IsKey As Boolean
    Public Hidden As Boolean
    Public BaseTable As String = ""
    Public BaseColumn As String = ""

    ' The TDS kind for a SQLite declared type (as the schema script and CREATE TABLE write them).
    Public Shared Function FromDecl(decl As String, ByRef size As Integer) As ColKind
        Dim d As String = If(decl, "").ToLowerInvariant()
        size = 4000
        If d = "" Then Return ColKind.Unknown
        If d.StartsWith("integer") OrElse d.Contains("bigint") Then Return ColKind.Int8
        If d.Contains("int") Then Return ColKind.Int4
        If d.Contains("bit") Then Return ColKind.Bit
        If d.Contains("date") OrElse d.Contains("time") Then Return ColKind.DateTime
        ' Decimal, numeric and money declarations all become 8-byte floats here, whereas SQL
        ' Server describes such columns with its own decimal, numeric and money types and sends
        ' their precision and scale.
        If d.Contains("float") OrElse d.Contains("real") OrElse d.Contains("doub") OrElse d.Contains("dec") OrElse d.Contains("num") OrElse d.Contains("money") Then Return ColKind.Float
        If d.Contains("binary") OrElse d.Contains("image") OrElse d.Contains("blob") Then size = -1 : Return ColKind.VarBinary
        If d.Contains("text") Then size = -1 : Return ColKind.NVarChar
        If d.Contains("char") Then
            Dim p As Integer = d.IndexOf("("c)
            If p > 0 Then
                Dim n As Integer
                If Integer.TryParse(d.Substring(p + 1).TrimEnd(")"c, " "c), n) Then size = n
            End If
            If size > 4000 OrElse size <= 0 Then size = -1
            Return ColKind.NVarChar
        End If
        Return ColKind.Unknown
    End Function
End Class

' Builds the token stream of one reply.
Public Class TokenWriter
    Public ReadOnly Buf As New MemoryStream
    ' Chinese_PRC_CI_AS: LCID 0x0804 with the CI/KI/WI flags, sort id 0.
    Public Shared ReadOnly Collation As Byte() = {&H4, &H8, &HD0, &H0, &H0}

    Public Sub B(v As Integer)
        Buf.WriteByte(CByte(v And &HFF))
    End Sub

    Public Sub U16(v As Integer)
        B(v) : B(v >> 8)
    End Sub

    Public Sub I32(v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub I64(v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub Bytes(b As Byte())
        Buf.Write(b, 0, b.Length)
    End Sub

    Public Sub BVarChar(s As String)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub UsVarChar(s As String)
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Function ToArray() As Byte()
        Return Buf.ToArray()
    End Function

    ' A token whose body carries a 16-bit length.
    Public Sub Sized(token As Integer, body As TokenWriter)
        B(token) : U16(CInt(body.Buf.Length)) : Bytes(body.ToArray())
    End Sub

    Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        Dim t As New TokenWriter
        t.B(type) : t.BVarChar(newValue) : t.BVarChar(oldValue)
        Sized(&HE3, t)
    End Sub

    Public Sub EnvCollation()
        Dim t As New TokenWriter
        t.B(7) : t.B(5) : t.Bytes(Collation) : t.B(0)
        Sized(&HE3, t)
    End Sub

    Public Sub LoginAck()
        Dim t As New TokenWriter
        ' The interface and version bytes here are fixed values, whereas SQL Server reports the
        ' TDS version agreed at login and its own program version.
        t.B(1) : t.Bytes({&H74, 0, 0, 4}) : t.BVarChar("Microsoft SQL Server")
        t.Bytes({15, 0, 7, &HD0})
        Sized(&HAD, t)
    End Sub

    Public Sub ErrorToken(number As Integer, cls As Integer, message As String)
        Dim t As New TokenWriter
        ' The state is always 1, and the server name, procedure name and line number on the next
        ' line are fixed values, whereas SQL Server fills them from the error that actually
        ' occurred.
        t.I32(number) : t.B(1) : t.B(cls) : t.UsVarChar(message)
        t.BVarChar("127.0.0.1") : t.BVarChar("") : t.I32(1)
        Sized(&HAA, t)
    End Sub

    ' DONE 0xFD, DONEPROC 0xFE, DONEINPROC 0xFF. Status: 0x01 more, 0x02 error, 0x10 count valid.
    Public Sub Done(token As Integer, status As Integer, curCmd As Integer, count As Long)
        B(token) : U16(status) : U16(curCmd) : I64(count)
    End Sub

    Public Sub ReturnStatus(v As Integer)
        B(&H79) : I32(v)
    End Sub

    Public Sub ColMetaData(cols As List(Of ColumnInfo))
        B(&H81) : U16(cols.Count)
        For Each c In cols
            I32(0)
            Dim flags As Integer = If(c.Nullable, 1, 0)
            If c.Identity Then
                flags = flags Or &H10
            ElseIf c.BaseTable <> "" Then
                flags = flags Or &H8
            Else
                flags = flags Or &H20
            End If
            U16(flags)
            Select Case c.Kind
                Case ColKind.Int4 : B(&H26) : B(4)
                Case ColKind.Int8 : B(&H26) : B(8)
                Case ColKind.Float : B(&H6D) : B(8)
                Case ColKind.Bit : B(&H68) : B(1)
                Case ColKind.DateTime : B(&H6F) : B(8)
                Case ColKind.VarBinary : B(&HA5) : U16(&HFFFF)
                Case Else
                    B(&HE7) : U16(If(c.Size < 0, &HFFFF, c.Size * 2)) : Bytes(Collation)
            End Select
            BVarChar(c.Name)
        Next
    End Sub

    ' Browse information for SqlCommandBuilder: the base tables, then per column its table,
    ' key/hidden/expression flags and base name.
    Public Sub BrowseInfo(cols As List(Of ColumnInfo))
        Dim tables As New List(Of String)
        For Each c In cols
            If c.BaseTable <> "" AndAlso Not tables.Contains(c.BaseTable) Then tables.Add(c.BaseTable)
        Next
        Dim t As New TokenWriter
        For Each n In tables
            t.B(1) : t.UsVarChar(n)
        Next
        Sized(&HA4, t)
        t = New TokenWriter
        For i As Integer = 0 To cols.Count - 1
            Dim c = cols(i)
            t.B(i + 1)
            Dim st As Integer = 0
            If c.BaseTable = "" Then
                t.B(0) : st = &H4
            Else
                t.B(tables.IndexOf(c.BaseTable) + 1)
            End If
            If c.IsKey Then st = st Or &H8
            If c.Hidden Then st = st Or &H10
            Dim differs As Boolean = c.BaseColumn <> "" AndAlso c.BaseColumn <> c.Name
            If differs Then st = st Or &H20
            t.B(st)
            If differs Then t.BVarChar(c.BaseColumn)
        Next
        Sized(&HA5, t)
    End Sub

    ' ROW, or NBCROW when a value is NULL.
    Public Sub Row(cols As List(Of ColumnInfo), values As Object())
        B(&HD1)
        For i As Integer = 0 To cols.Count - 1
            If values(i) IsNot Nothing Then
                Value(cols(i), values(i))
            ElseIf cols(i).Kind = ColKind.VarBinary OrElse (cols(i).Kind = ColKind.NVarChar AndAlso cols(i).Size < 0) Then
                I64(-1)
            ElseIf cols(i).Kind = ColKind.NVarChar Then
                U16(&HFFFF)
            Else
                B(0)
            End If
        Next
    End Sub

    ' One non-NULL value, already converted to the column's .NET type.
    Private Sub Value(c As ColumnInfo, v As Object)
        Select Case c.Kind
            Case ColKind.Int4 : B(4) : I32(CInt(v))
            Case ColKind.Int8 : B(8) : I64(CLng(v))
            Case ColKind.Float : B(8) : Bytes(BitConverter.GetBytes(CDbl(v)))
            Case ColKind.Bit : B(1) : B(If(CBool(v), 1, 0))
            Case ColKind.DateTime
                Dim dt As Date = CDate(v)
                Dim days As Integer = CInt((dt.Date - New Date(1900, 1, 1)).TotalDays)
                Dim ticks As Long = CLng(Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3))
                If ticks >= 300L * 86400 Then ticks -= 300L * 86400 : days += 1
                B(8) : I32(days) : Bytes(BitConverter.GetBytes(CUInt(ticks)))
            Case ColKind.VarBinary : PlpValue(CType(v, Byte()))
            Case Else
                Dim b As Byte() = Encoding.Unicode.GetBytes(CStr(v))
                If c.Size < 0 Then
                    PlpValue(b)
                Else
                    U16(b.Length) : Bytes(b)
                End If
        End Select
    End Sub

    Private Sub PlpValue(b As Byte())
        I64(b.Length)
        If b.Length > 0 Then I32(b.Length) : Bytes(b)
        I32(0)
    End Sub
End Class
