' A stand-in for Microsoft SQL Server: one client connection (PRELOGIN, LOGIN7, SQLBatch, RPC
' sp_executesql, attention).
Imports System.Net.Sockets

''' <summary>
''' One login is known here: its user name matches case-insensitively and its password exactly, and
''' it may open any catalog whose file exists, with none of SQL Server's separate logins or
''' per-database permissions.
''' </summary>
Public Class Session
    Private ReadOnly client As TcpClient
    Private ReadOnly wire As TdsWire
    Private eng As Engine

    Public Sub New(client As TcpClient)
        Me.client = client
        wire = New TdsWire(client.GetStream())
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim msg As Byte() = wire.ReadMessage(type, status)
                If msg Is Nothing Then Exit Do
                Select Case type
                    Case &H12 : wire.WriteMessage(4, PreLoginReply())
                    Case &H10
                        If Not Login(msg) Then Exit Do
                    Case &H1
                        Dim r As New TdsReader(msg)
                        r.Pos = CInt(r.U32())
                        wire.WriteMessage(4, eng.Execute(Encoding.Unicode.GetString(msg, r.Pos, msg.Length - r.Pos), Nothing, False))
                    Case &H3 : wire.WriteMessage(4, Rpc(msg))
                    Case &H6
                        Dim w As New TokenWriter
                        w.Done(&HFD, &H20, 0, 0)
                        wire.WriteMessage(4, w.ToArray())
                    Case Else
                        Dim w As New TokenWriter
                        w.ErrorToken(50000, 16, "不支持的请求类型 " & type & "。")
                        w.Done(&HFD, 2, 0, 0)
                        wire.WriteMessage(4, w.ToArray())
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine("session: " & ex.ToString())
        Finally
            If eng IsNot Nothing Then eng.Conn.Dispose()
            client.Close()
        End Try
    End Sub

    ' VERSION, ENCRYPTION = 2 (not supported: the login goes in plain text), INSTOPT, THREADID, MARS.
    Private Shared Function PreLoginReply() As Byte()
        Dim w As New TokenWriter
        Dim data As Byte()() = {New Byte() {15, 0, 7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim off As Integer = data.Length * 5 + 1
        For i As Integer = 0 To data.Length - 1
            w.B(i) : w.B(off >> 8) : w.B(off) : w.B(0) : w.B(data(i).Length)
            off += data(i).Length
        Next
        w.B(&HFF)
        For Each d In data
            w.Bytes(d)
        Next
        Return w.ToArray()
    End Function

    ' LOGIN7: the user and password in the settings are accepted; the catalog must exist.
    Private Function Login(msg As Byte()) As Boolean
        Dim r As New TdsReader(msg)
        r.Pos = 8
        Dim packetSize As Integer = CInt(r.U32())
        Dim field = Function(at As Integer) As String
                        r.Pos = at
                        Dim off As Integer = r.U16(), n As Integer = r.U16()
                        r.Pos = off
                        Return r.Chars(n)
                    End Function
        Dim user As String = field(40)
        r.Pos = 44
        Dim pOff As Integer = r.U16(), pLen As Integer = r.U16()
        Dim pw(pLen * 2 - 1) As Byte
        For i As Integer = 0 To pw.Length - 1
            Dim b As Integer = msg(pOff + i) Xor &HA5
            pw(i) = CByte(((b << 4) And &HF0) Or (b >> 4))
        Next
        Dim password As String = Encoding.Unicode.GetString(pw)
        Dim database As String = field(68)
        If database = "" Then database = "master"
        Dim w As New TokenWriter
        ' Only the one configured user and password are accepted; SQL Server would check the name
        ' against any of its logins.
        If Not user.Equals(Catalogs.User, StringComparison.OrdinalIgnoreCase) OrElse password <> Catalogs.Password Then
            w.ErrorToken(18456, 14, "用户 '" & user & "' 登录失败。")
            w.Done(&HFD, 2, 0, 0)
            wire.WriteMessage(4, w.ToArray())
            Return False
        End If
        Dim file As String = Catalogs.Find(database)
        If file Is Nothing Then
            w.ErrorToken(4060, 11, "无法打开登录所请求的数据库 """ & database & """。登录失败。")
            w.ErrorToken(18456, 14, "用户 '" & user & "' 登录失败。")
            w.Done(&HFD, 2, 0, 0)
            wire.WriteMessage(4, w.ToArray())
            Return False
        End If
        database = Path.GetFileNameWithoutExtension(file)
        eng = New Engine(database, Catalogs.Open(file))
        If packetSize < 512 OrElse packetSize > 32767 Then packetSize = 4096
        w.EnvChange(1, database, "master")
        w.EnvCollation()
        w.EnvChange(2, "简体中文", "")
        w.LoginAck()
        w.EnvChange(4, packetSize.ToString(), "4096")
        w.Done(&HFD, 0, 0, 0)
        wire.WriteMessage(4, w.ToArray())
        wire.PacketSize = packetSize
        Return True
    End Function

    ' RPC: sp_executesql (proc id 10) with the statement, the declarations and the values.
    Private Function Rpc(msg As Byte()) As Byte()
        Dim r As New TdsReader(msg)
        r.Pos = CInt(r.U32())
        Dim nameLen As Integer = r.U16()
        Dim proc As String
        If nameLen = &HFFFF Then
            Dim id As Integer = r.U16()
            proc = If(id = 10, "sp_executesql", "#" & id)
        Else
            proc = r.Chars(nameLen)
        End If
        ' The option flags and, below, each parameter's status byte are read and dropped, so
        ' output parameters never come back as return values the way SQL Server sends them.
        r.U16()
        Dim values As New List(Of Object)
        Dim names As New List(Of String)
        While Not r.AtEnd
            names.Add(r.Chars(r.U8()))
            r.U8()
            values.Add(ReadValue(r))
        End While
        ' Any procedure other than sp_executesql, whether called by name or by id, gets error 2812
        ' here, where SQL Server would run it.
        If Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse values.Count = 0 Then
            Dim w As New TokenWriter
            w.ErrorToken(2812, 16, "找不到存储过程 '" & proc & "'。")
            w.Done(&HFE, 2, 0, 0)
            Return w.ToArray()
        End If
        ' Values after the two leading ones are named in the declarations, in order.
        Dim params As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim declared As New List(Of String)
        If values.Count > 1 AndAlso values(1) IsNot Nothing Then
            For Each t In TSql.Tokenize(CStr(values(1)))
                If t.Kind = TokKind.Param Then declared.Add(t.Text)
            Next
        End If
        For i As Integer = 2 To values.Count - 1
            Dim n As String = If(names(i) <> "", names(i), If(i - 2 < declared.Count, declared(i - 2), "@" & i))
            params(n) = values(i)
        Next
        Return eng.Execute(CStr(values(0)), params, True)
    End Function

    ' One typed parameter value (TYPE_INFO then value) as what SQLite stores: string, long, double,
    ' byte array, datetime text, or Nothing for NULL.
    Private Shared Function ReadValue(r As TdsReader) As Object
        Dim type As Integer = r.U8()
        Select Case type
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                Dim maxLen As Integer = r.U16()
                If type <> &HA5 AndAlso type <> &HAD Then r.Bytes(5)
                Dim b As Byte()
                If maxLen = &HFFFF Then
                    b = r.Plp()
                Else
                    Dim n As Integer = r.U16()
                    b = If(n = &HFFFF, Nothing, r.Bytes(n))
                End If
                If b Is Nothing Then Return Nothing
                If type = &HA5 OrElse type = &HAD Then Return b
                If type = &HE7 OrElse type = &HEF Then Return Encoding.Unicode.GetString(b)
                ' varchar text is decoded as Latin-1 whatever the five collation bytes skipped
                ' above say, where SQL Server uses that collation's code page, so Chinese varchar
                ' values do not come through as SQL Server would read them.
                Return Encoding.Latin1.GetString(b)
            Case &H26, &H68, &H6D, &H6F, &H6E, &H24
                r.U8()
                Dim n As Integer = r.U8()
                If n = 0 Then Return Nothing
                Return Fixed(type, n, r)
            Case &H6A, &H6C
                r.U8() : r.U8()
                Dim scale As Integer = r.U8()
                Dim n As Integer = r.U8()
                If n = 0 Then Return Nothing
                Dim sign As Integer = r.U8()
                Dim mag As Byte() = r.Bytes(n - 1)
                Dim v As New Numerics.BigInteger(mag.Concat(New Byte() {0}).ToArray())
                ' decimal and numeric values become a Double, so digits beyond its precision are
                ' rounded, where SQL Server keeps them exact.
                Dim d As Double = CDbl(v) / Math.Pow(10, scale)
                Return If(sign = 0, -d, d)
            Case &H28
                Dim n As Integer = r.U8()
                If n = 0 Then Return Nothing
                Dim b = r.Bytes(3)
                Return Catalogs.FormatDate(New Date(1, 1, 1).AddDays(b(0) Or (b(1) << 8) Or (b(2) << 16)))
            Case &H2A
                Dim scale As Integer = r.U8()
                Dim n As Integer = r.U8()
                If n = 0 Then Return Nothing
                Dim b = r.Bytes(n)
                Dim t As Long = 0
                For i As Integer = n - 4 To 0 Step -1
                    t = (t << 8) Or b(i)
                Next
                Dim days As Integer = b(n - 3) Or (b(n - 2) << 8) Or (b(n - 1) << 16)
                Return Catalogs.FormatDate(New Date(1, 1, 1).AddDays(days).AddTicks(CLng(t * Math.Pow(10, 7 - scale))))
            Case &H30 : Return Fixed(&H26, 1, r)
            Case &H32 : Return Fixed(&H68, 1, r)
            Case &H34 : Return Fixed(&H26, 2, r)
            Case &H38 : Return Fixed(&H26, 4, r)
            Case &H7F : Return Fixed(&H26, 8, r)
            Case &H3B : Return Fixed(&H6D, 4, r)
            Case &H3E : Return Fixed(&H6D, 8, r)
            Case &H3D : Return Fixed(&H6F, 8, r)
            Case &H3A : Return Fixed(&H6F, 4, r)
            Case &H3C : Return Fixed(&H6E, 8, r)
            Case &H7A : Return Fixed(&H6E, 4, r)
        End Select
        Throw New IOException("unsupported parameter type 0x" & type.ToString("X2"))
    End Function

    Private Shared Function Fixed(type As Integer, n As Integer, r As TdsReader) As Object
        Select Case type
            Case &H26, &H68
                Select Case n
                    Case 1 : Return CLng(r.U8())
                    Case 2 : Return CLng(BitConverter.ToInt16(r.Bytes(2), 0))
                    Case 4 : Return CLng(r.I32())
                    Case Else : Return BitConverter.ToInt64(r.Bytes(8), 0)
                End Select
            Case &H6D
                If n = 4 Then
                    Return CDbl(BitConverter.ToSingle(r.Bytes(4), 0))
                End If
                Return BitConverter.ToDouble(r.Bytes(8), 0)
            Case &H6F
                If n = 4 Then
                    Dim d As Integer = r.U16(), m As Integer = r.U16()
                    Return Catalogs.FormatDate(New Date(1900, 1, 1).AddDays(d).AddMinutes(m))
                End If
                Dim days As Integer = r.I32()
                Dim ticks As UInteger = r.U32()
                Return Catalogs.FormatDate(New Date(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks * 10 / 3.0)))
            Case &H6E
                If n = 4 Then Return r.I32() / 10000.0
                Dim hi As Long = r.I32()
                Dim lo As Long = r.U32()
                Return ((hi << 32) Or lo) / 10000.0
            Case Else
                Return New Guid(r.Bytes(16)).ToString()
        End Select
    End Function
End Class
