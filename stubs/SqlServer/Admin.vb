' A stand-in for Microsoft SQL Server: BACKUP DATABASE, RESTORE FILELISTONLY, RESTORE DATABASE,
' CREATE DATABASE and DROP DATABASE, carried out on the catalogs' SQLite files.

Public Module Admin

    ''' <summary>
    ''' Carries out the five database-level statements on SQLite files and ignores every WITH
    ''' option. Unlike SQL Server, BACKUP DATABASE deletes and replaces the target file instead of
    ''' appending a backup set to it. RESTORE FILELISTONLY only checks that the file is a SQLite
    ''' database and sends back no result set listing the backup's files.
    ''' </summary>
    Public Sub Run(eng As Engine, s As List(Of Tok), params As Dictionary(Of String, Object))
        Dim verb As String = s(0).Upper & " " & s(1).Upper
        Select Case verb
            Case "BACKUP DATABASE"
                Dim name As String = Arg(s(2), params)
                Dim disk As String = DiskArg(s, params)
                Dim src As String = Catalogs.Find(name)
                If src Is Nothing Then Throw New SqlError(911, "数据库 '" & name & "' 不存在。请确保正确地输入了该名称。")
                Try
                    If File.Exists(disk) Then File.Delete(disk)
                    Using a = Catalogs.Open(src), b = Catalogs.Open(disk)
                        a.BackupDatabase(b)
                    End Using
                Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is SqliteException
                    Throw New SqlError(3201, "无法打开备份设备 '" & disk & "'。出现操作系统错误: " & ex.Message)
                End Try
            Case "RESTORE FILELISTONLY"
                CheckBackup(DiskArg(s, params))
            Case "RESTORE DATABASE"
                Dim name As String = Arg(s(2), params)
                Dim disk As String = DiskArg(s, params)
                CheckBackup(disk)
                If name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse name = "" Then Throw New SqlError(3201, "无效的数据库名 '" & name & "'。")
                Using a = Catalogs.Open(disk), b = Catalogs.Open(Catalogs.PathFor(name))
                    a.BackupDatabase(b)
                End Using
            Case "CREATE DATABASE"
                Dim name As String = Arg(s(2), params)
                If Catalogs.Find(name) IsNot Nothing Then Throw New SqlError(1801, "数据库 '" & name & "' 已存在。请选择其他数据库名称。")
                If name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse name = "" Then Throw New SqlError(102, "'" & name & "' 附近有语法错误。", 15)
                Catalogs.Open(Path.Combine(Catalogs.DataDir, name & ".db")).Dispose()
            Case "DROP DATABASE"
                Dim name As String = Arg(s(2), params)
                Dim f As String = Catalogs.Find(name)
                If f Is Nothing Then Throw New SqlError(3701, "无法对 数据库 '" & name & "' 执行 删除，因为它不存在，或者您没有所需的权限。", 11)
                File.Delete(f)
            Case Else
                Throw New SqlError(102, "'" & s(1).Text & "' 附近有语法错误。", 15)
        End Select
    End Sub

    ' A name or path given as @param, 'literal', [name] or a bare word.
    Private Function Arg(t As Tok, params As Dictionary(Of String, Object)) As String
        Select Case t.Kind
            Case TokKind.Param
                If Not params.ContainsKey(t.Text) Then Throw New SqlError(137, "必须声明标量变量 """ & t.Text & """。", 15)
                Return Convert.ToString(params(t.Text)).Trim()
            Case TokKind.Str
                Return t.Text.Substring(1, t.Text.Length - 2).Replace("''", "'")
            Case Else
                Return t.Name
        End Select
    End Function

    ' DISK = x, with the program's Windows separators turned into this system's.
    Private Function DiskArg(s As List(Of Tok), params As Dictionary(Of String, Object)) As String
        Dim k As Integer = s.FindIndex(Function(x) x.IsWord("DISK"))
        If k < 0 OrElse k + 2 >= s.Count Then Throw New SqlError(102, "'" & s(s.Count - 1).Text & "' 附近有语法错误。", 15)
        Return Arg(s(k + 2), params).Replace("\"c, Path.DirectorySeparatorChar)
    End Function

    ' A backup is a SQLite file; anything else is not a backup set.
    Private Sub CheckBackup(disk As String)
        If Not File.Exists(disk) Then Throw New SqlError(3201, "无法打开备份设备 '" & disk & "'。出现操作系统错误 2(系统找不到指定的文件。)。")
        Dim head(15) As Byte
        Using f = File.OpenRead(disk)
            If f.Read(head, 0, 16) < 16 OrElse Encoding.ASCII.GetString(head, 0, 15) <> "SQLite format 3" Then
                Throw New SqlError(3241, "设备 '" & disk & "' 上的媒体簇的格式不正确。SQL Server 无法处理此媒体簇。")
            End If
        End Using
    End Sub
End Module
