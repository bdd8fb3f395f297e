' A stand-in for Microsoft SQL Server: runs one request's T-SQL on a catalog's SQLite file and
' writes the reply tokens SQL Server would (results, counts, browse information, errors).
Imports System.Data
Imports Microsoft.VisualBasic

' An error as SQL Server numbers it.
Public Class SqlError
    Inherits Exception
    Public ReadOnly Number As Integer
    Public ReadOnly Severity As Integer

    Public Sub New(number As Integer, message As String, Optional severity As Integer = 16)
        MyBase.New(message)
        Me.Number = number
        Me.Severity = severity
    End Sub
End Class

Public Class Engine
    Public Catalog As String
    Public Conn As SqliteConnection
    Public Tx As SqliteTransaction
    Private fmtOnly As Boolean
    Private noBrowse As Boolean

    Private Const SelectCmd As Integer = &HC1
    Private Const InsertCmd As Integer = &HC3
    Private Const DeleteCmd As Integer = &HC4
    Private Const UpdateCmd As Integer = &HC5

    Public Sub New(catalog As String, conn As SqliteConnection)
        Me.Catalog = catalog
        Me.Conn = conn
    End Sub

    ' One SQLBatch (inProc False) or one sp_executesql call (inProc True).
    Public Function Execute(sql As String, params As Dictionary(Of String, Object), inProc As Boolean) As Byte()
        Dim w As New TokenWriter
        Dim doneTok As Integer = If(inProc, &HFF, &HFD)
        If params Is Nothing Then params = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim stmts = TSql.Split(sql)
        Dim failed As Boolean = False
        For i As Integer = 0 To stmts.Count - 1
            Dim more As Integer = If(inProc OrElse i < stmts.Count - 1, 1, 0)
            Try
                Run(stmts(i), params, w, doneTok, more)
            Catch ex As Exception
                Dim e = AsSqlError(ex)
                Console.Error.WriteLine("error " & e.Number & ": " & e.Message & " :: " & Left(TSql.Join(stmts(i)), 300))
                w.ErrorToken(e.Number, e.Severity, e.Message)
                w.Done(doneTok, 2 Or If(inProc, 1, 0), 0, 0)
                failed = True
                Exit For
            End Try
        Next
        If stmts.Count = 0 AndAlso Not inProc Then w.Done(&HFD, 0, 0, 0)
        If inProc Then
            w.ReturnStatus(If(failed, 1, 0))
            w.Done(&HFE, If(failed, 2, 0), 0, 0)
        End If
        ' The client opens each schema request with SET FMTONLY/NO_BROWSETABLE; nothing carries over.
        fmtOnly = False
        ' SQL Server keeps SET FMTONLY and SET NO_BROWSETABLE for the whole session until they are
        ' set OFF.
        noBrowse = False
        Return w.ToArray()
    End Function

    Private Shared Function AsSqlError(ex As Exception) As SqlError
        If TypeOf ex Is SqlError Then Return CType(ex, SqlError)
        Dim m As String = ex.Message
        Dim q = RegularExpressions.Regex.Match(m, "^SQLite Error \d+: '(.*)'\.$", RegularExpressions.RegexOptions.Singleline)
        If q.Success Then m = q.Groups(1).Value
        Dim g = RegularExpressions.Regex.Match(m, "no such table: (?:\w+\.)?(.+)$")
        If g.Success Then Return New SqlError(208, "对象名 '" & g.Groups(1).Value & "' 无效。")
        g = RegularExpressions.Regex.Match(m, "(?:no such column|has no column named):? (.+)$")
        If g.Success Then Return New SqlError(207, "列名 '" & g.Groups(1).Value & "' 无效。")
        g = RegularExpressions.Regex.Match(m, "(?:table|index) (\S+) already exists")
        If g.Success Then Return New SqlError(2714, "数据库中已存在名为 '" & g.Groups(1).Value & "' 的对象。")
        If m.Contains("UNIQUE constraint failed") Then Return New SqlError(2627, "违反了 PRIMARY KEY 约束。不能在对象中插入重复键。" & m, 14)
        g = RegularExpressions.Regex.Match(m, "near ""(.*)"": syntax error")
        If g.Success Then Return New SqlError(102, "'" & g.Groups(1).Value & "' 附近有语法错误。", 15)
        g = RegularExpressions.Regex.Match(m, "parameters?: (@\w+)")
        If g.Success Then Return New SqlError(137, "必须声明标量变量 """ & g.Groups(1).Value & """。", 15)
        Return New SqlError(50000, m)
    End Function

    Private Sub Run(stmt As List(Of Tok), params As Dictionary(Of String, Object), w As TokenWriter, doneTok As Integer, more As Integer)
        Dim s = TSql.Sig(stmt)
        Dim first As String = s(0).Upper
        Dim second As String = If(s.Count > 1, s(1).Upper, "")
        ' Only FMTONLY and NO_BROWSETABLE are kept. Any other SET, such as SET NOCOUNT ON, is
        ' answered with a plain DONE and changes nothing, so row counts are still sent where SQL
        ' Server would leave them out.
        If first = "SET" Then
            Dim v As Boolean = s.Count > 2 AndAlso s(2).IsWord("ON")
            If second = "FMTONLY" Then fmtOnly = v
            If second = "NO_BROWSETABLE" Then noBrowse = v
            w.Done(doneTok, more, 0, 0)
            Return
        End If
        If first = "SELECT" Then
            Query(stmt, params, w, doneTok, more)
            Return
        End If
        If fmtOnly Then
            w.Done(doneTok, more, 0, 0)
            Return
        End If
        Select Case first
            Case "BACKUP", "RESTORE"
                Admin.Run(Me, s, params)
            Case "CREATE", "DROP"
                If second = "DATABASE" Then
                    Admin.Run(Me, s, params)
                ElseIf second = "TABLE" AndAlso first = "CREATE" Then
                    NonQuery(TSql.RewriteCreateTable(stmt), params)
                ElseIf s.Exists(Function(x) x.IsWord("INDEX")) Then
                    NonQuery(IndexDdl(s), params)
                Else
                    NonQuery(TSql.Rewrite(stmt), params)
                End If
            Case "ALTER"
                AlterTable(stmt, params)
            Case "USE"
                Dim name As String = s(1).Name
                Dim f As String = Catalogs.Find(name)
                If f Is Nothing Then Throw New SqlError(911, "数据库 '" & name & "' 不存在。请确保正确地输入了该名称。")
                Conn.Dispose()
                Conn = Catalogs.Open(f)
                ' Only the database-change ENVCHANGE is sent. SQL Server also sends informational
                ' message 5701 about the changed database context.
                w.EnvChange(1, Path.GetFileNameWithoutExtension(f), Catalog)
                Catalog = Path.GetFileNameWithoutExtension(f)
            Case "INSERT", "UPDATE", "DELETE"
                Dim n As Integer = NonQuery(TSql.Rewrite(stmt), params)
                Dim cmd As Integer = If(first = "INSERT", InsertCmd, If(first = "UPDATE", UpdateCmd, DeleteCmd))
                w.Done(doneTok, more Or &H10, cmd, n)
                Return
            Case Else
                NonQuery(TSql.Rewrite(stmt), params)
        End Select
        w.Done(doneTok, more, 0, 0)
    End Sub

    Private Function Command(sql As String, params As Dictionary(Of String, Object)) As SqliteCommand
        Dim cmd = Conn.CreateCommand()
        cmd.Transaction = Tx
        cmd.CommandText = sql
        For Each t In TSql.Tokenize(sql)
            If t.Kind = TokKind.Param AndAlso Not t.Text.StartsWith("@@") AndAlso Not cmd.Parameters.Contains(t.Text) AndAlso params.ContainsKey(t.Text) Then
                cmd.Parameters.AddWithValue(t.Text, If(params(t.Text), DBNull.Value))
            End If
        Next
        Return cmd
    End Function

    Public Function NonQuery(sql As String, params As Dictionary(Of String, Object)) As Integer
        Using cmd = Command(sql, params)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ' CREATE [UNIQUE] [NON]CLUSTERED INDEX n ON t(…): index names are per table in SQL Server and
    ' global in SQLite, so the index is named t__n. DROP INDEX t.n likewise.
    Private Function IndexDdl(s As List(Of Tok)) As String
        Dim k = s.FindIndex(Function(x) x.IsWord("INDEX"))
        If s(0).IsWord("DROP") Then
            Return "DROP INDEX IF EXISTS [" & s(k + 1).Name & "__" & s(k + 3).Name & "]"
        End If
        Dim onAt = s.FindIndex(Function(x) x.IsWord("ON"))
        Dim rest = TSql.Join(s.GetRange(onAt + 2, s.Count - onAt - 2).Select(Function(x) New Tok(x.Kind, x.Text & " ")))
        Dim unique As String = If(s.Exists(Function(x) x.IsWord("UNIQUE")), "UNIQUE ", "")
        Return "CREATE " & unique & "INDEX [" & s(onAt + 1).Name & "__" & s(k + 1).Name & "] ON [" & s(onAt + 1).Name & "] " & rest
    End Function

    ' ALTER TABLE t ADD PRIMARY KEY (c): already so when c is the identity column. ADD col type: ADD COLUMN.
    Private Sub AlterTable(stmt As List(Of Tok), params As Dictionary(Of String, Object))
        Dim t As New List(Of Tok)(stmt)
        TSql.StripDbo(t)
        Dim s = TSql.Sig(t)
        Dim table As String = s(2).Name
        If s.Count > 4 AndAlso s(3).IsWord("ADD") Then
            Dim p = s.FindIndex(Function(x) x.IsWord("PRIMARY"))
            If p > 0 Then
                Dim cols = s.GetRange(p, s.Count - p).FindAll(Function(x) (x.Kind = TokKind.Word OrElse x.Kind = TokKind.Quoted) AndAlso Not {"PRIMARY", "KEY", "CLUSTERED", "NONCLUSTERED"}.Contains(x.Upper))
                Dim pk = KeyColumns(table)
                If pk.Count = 0 Then Throw New SqlError(208, "对象名 '" & table & "' 无效。")
                If cols.Count = pk.Count AndAlso cols.TrueForAll(Function(c) pk.Exists(Function(k) k.Equals(c.Name, StringComparison.OrdinalIgnoreCase))) Then Return
                Throw New SqlError(1779, "表 '" & table & "' 已具有为其定义的主键。")
            End If
            ' ADD col type [, col type …]
            Dim defs As New List(Of List(Of Tok))
            Dim cur As New List(Of Tok)
            Dim depth As Integer = 0
            For i As Integer = 4 To s.Count - 1
                If s(i).IsSym("(") Then depth += 1
                If s(i).IsSym(")") Then depth -= 1
                If s(i).IsSym(",") AndAlso depth = 0 Then
                    defs.Add(cur) : cur = New List(Of Tok)
                Else
                    cur.Add(s(i))
                End If
            Next
            defs.Add(cur)
            For Each d In defs
                If d.Count > 0 AndAlso d(0).IsWord("COLUMN") Then d.RemoveAt(0)
                NonQuery("ALTER TABLE [" & table & "] ADD COLUMN " & TSql.ColumnDef(d), params)
            Next
            Return
        End If
        NonQuery(TSql.Join(t), params)
    End Sub

    Private Function KeyColumns(table As String) As List(Of String)
        Dim r As New List(Of String)
        Using cmd = Command("PRAGMA table_info([" & table.Replace("]", "]]") & "])", New Dictionary(Of String, Object))
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    If rd.GetInt32(5) > 0 Then r.Add(rd.GetString(1))
                End While
            End Using
        End Using
        Return r
    End Function

    Private Function DeclType(table As String, column As String) As String
        Using cmd = Command("PRAGMA table_info([" & table.Replace("]", "]]") & "])", New Dictionary(Of String, Object))
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    If rd.GetString(1).Equals(column, StringComparison.OrdinalIgnoreCase) Then Return rd.GetString(2)
                End While
            End Using
        End Using
        Return ""
    End Function

    ' A SELECT: COLMETADATA, [TABNAME, COLINFO], rows, DONE. With FMTONLY only the metadata; with
    ' NO_BROWSETABLE the key columns left out of the select list are added as hidden columns.
    Private Sub Query(stmt As List(Of Tok), params As Dictionary(Of String, Object), w As TokenWriter, doneTok As Integer, more As Integer)
        Dim sql As String = TSql.Rewrite(stmt)
        If stmt.Exists(Function(t) t.Name.Equals("sysdatabases", StringComparison.OrdinalIgnoreCase)) Then FillSysDatabases()
        Dim cols As List(Of ColumnInfo)
        Dim rows As New List(Of Object())
        Using cmd = Command(sql, params)
            Using rd = cmd.ExecuteReader(If(fmtOnly, CommandBehavior.SchemaOnly, CommandBehavior.Default))
                cols = Columns(rd)
                If Not fmtOnly Then
                    While rd.Read()
                        Dim v(rd.FieldCount - 1) As Object
                        rd.GetValues(v)
                        rows.Add(v)
                    End While
                End If
            End Using
        End Using
        For i As Integer = 0 To cols.Count - 1
            If cols(i).Kind = ColKind.Unknown Then Decide(cols(i), rows, i)
        Next
        If noBrowse Then AddHiddenKeys(cols)
        w.ColMetaData(cols)
        If noBrowse Then w.BrowseInfo(cols)
        For Each r In rows
            Dim v(cols.Count - 1) As Object
            For i As Integer = 0 To cols.Count - 1
                v(i) = If(i < r.Length, ToClr(cols(i), r(i)), Nothing)
            Next
            w.Row(cols, v)
        Next
        w.Done(doneTok, more Or If(fmtOnly, 0, &H10), SelectCmd, rows.Count)
    End Sub

    Private Function Columns(rd As SqliteDataReader) As List(Of ColumnInfo)
        Dim cols As New List(Of ColumnInfo)
        Dim schema As DataTable = rd.GetSchemaTable()
        For i As Integer = 0 To rd.FieldCount - 1
            Dim row = schema.Rows(i)
            Dim c As New ColumnInfo With {.Name = rd.GetName(i)}
            c.BaseTable = If(TypeOf row("BaseTableName") Is DBNull, "", CStr(row("BaseTableName")))
            c.BaseColumn = If(TypeOf row("BaseColumnName") Is DBNull, "", CStr(row("BaseColumnName")))
            Dim decl As String = ""
            If c.BaseTable <> "" Then decl = DeclType(c.BaseTable, c.BaseColumn)
            c.Kind = ColumnInfo.FromDecl(decl, c.Size)
            c.IsKey = c.BaseTable <> "" AndAlso row("IsKey") IsNot DBNull.Value AndAlso CBool(row("IsKey"))
            ' Any key column declared INTEGER is flagged as identity, whereas SQL Server flags
            ' only columns declared with IDENTITY.
            c.Identity = c.IsKey AndAlso decl.Equals("INTEGER", StringComparison.OrdinalIgnoreCase)
            ' Every column is reported nullable, unlike SQL Server, which reports each column's
            ' real nullability.
            c.Nullable = True
            cols.Add(c)
        Next
        Return cols
    End Function

    ' An expression column takes the type of its values, as SQL Server's would have one.
    Private Shared Sub Decide(c As ColumnInfo, rows As List(Of Object()), i As Integer)
        ' SQL Server types an expression column from the expression itself. Here the type follows
        ' the values returned: an empty result gives nvarchar, whole numbers give int, and a
        ' single value above 2147483647, such as 3000000000, makes the column bigint.
        Dim allLong = True, allNum = True, allDate = True, any = False, big = False
        c.Size = 4000
        For Each r In rows
            Dim v = r(i)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
            any = True
            If TypeOf v Is Long Then
                If CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue Then big = True
                allDate = False
            ElseIf TypeOf v Is Double Then
                allLong = False : allDate = False
            ElseIf TypeOf v Is String Then
                allLong = False : allNum = False
                If Not Catalogs.LooksLikeDate(CStr(v)) Then allDate = False
                If CStr(v).Length > 4000 Then c.Size = -1
            Else
                allLong = False : allNum = False : allDate = False
                c.Kind = ColKind.VarBinary : c.Size = -1
                Return
            End If
        Next
        If Not any Then
            c.Kind = ColKind.NVarChar
        ElseIf allLong Then
            c.Kind = If(big, ColKind.Int8, ColKind.Int4)
        ElseIf allNum Then
            c.Kind = ColKind.Float
        ElseIf allDate Then
            c.Kind = ColKind.DateTime
        Else
            c.Kind = ColKind.NVarChar
        End If
    End Sub

    Private Sub AddHiddenKeys(cols As List(Of ColumnInfo))
        Dim tables = cols.Where(Function(c) c.BaseTable <> "").Select(Function(c) c.BaseTable).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
        If tables.Count <> 1 Then Return
        For Each k In KeyColumns(tables(0))
            If cols.Exists(Function(x) x.BaseColumn.Equals(k, StringComparison.OrdinalIgnoreCase)) Then Continue For
            Dim decl = DeclType(tables(0), k)
            Dim c As New ColumnInfo With {.Name = k, .BaseTable = tables(0), .BaseColumn = k, .IsKey = True, .Hidden = True}
            c.Kind = ColumnInfo.FromDecl(decl, c.Size)
            c.Identity = decl.Equals("INTEGER", StringComparison.OrdinalIgnoreCase)
            cols.Add(c)
        Next
    End Sub

    ' A SQLite value as the .NET value of the column's TDS type; Nothing for NULL or no such value.
    Private Shared Function ToClr(c As ColumnInfo, v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        Dim inv = CultureInfo.InvariantCulture
        Select Case c.Kind
            Case ColKind.Int4, ColKind.Int8, ColKind.Bit
                Dim l As Long
                If TypeOf v Is Long Then
                    l = CLng(v)
                ElseIf TypeOf v Is Double Then
                    l = CLng(Math.Truncate(CDbl(v)))
                Else
                    Dim d As Double
                    If Not Double.TryParse(Convert.ToString(v, inv), NumberStyles.Float, inv, d) Then Return Nothing
                    l = CLng(Math.Truncate(d))
                End If
                If c.Kind = ColKind.Bit Then Return l <> 0
                ' Out-of-range values are clamped to the int range, so 3000000000 becomes
                ' 2147483647. SQL Server raises an arithmetic overflow error instead when
                ' converting such a number to int.
                If c.Kind = ColKind.Int4 Then Return CInt(Math.Max(Integer.MinValue, Math.Min(Integer.MaxValue, l)))
                Return l
            Case ColKind.Float
                If TypeOf v Is Long OrElse TypeOf v Is Double Then Return Convert.ToDouble(v)
                Dim d As Double
                If Double.TryParse(Convert.ToString(v, inv), NumberStyles.Float, inv, d) Then Return d
                Return Nothing
            Case ColKind.DateTime
                Dim d As Date
                ' Text dated before 1753, or not readable as a date, comes back as NULL. SQL
                ' Server's datetime cannot hold such values and rejects them when they are stored.
                If TypeOf v Is String AndAlso Catalogs.TryDate(CStr(v), d) AndAlso d.Year >= 1753 Then Return d
                Return Nothing
            Case ColKind.VarBinary
                If TypeOf v Is Byte() Then Return v
                Return Encoding.UTF8.GetBytes(Convert.ToString(v, inv))
            Case Else
                If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
                If TypeOf v Is Double Then Return CDbl(v).ToString("R", inv)
                Return Convert.ToString(v, inv)
        End Select
    End Function

    ' master.dbo.sysdatabases: name, dbid and filename of each catalog file.
    Private Sub FillSysDatabases()
        Dim p As New Dictionary(Of String, Object)
        NonQuery("CREATE TEMP TABLE IF NOT EXISTS sysdatabases (name nvarchar(128) COLLATE CI, dbid int, filename nvarchar(260))", p)
        NonQuery("DELETE FROM temp.sysdatabases", p)
        ' Catalogs are numbered from 1 in name order, and only the data folder's files are listed.
        ' In SQL Server, dbid 1 to 4 belong to master, tempdb, model and msdb.
        Dim i As Integer = 1
        For Each n In Catalogs.Names()
            p("@n") = n : p("@i") = CLng(i) : p("@f") = Catalogs.PathFor(n)
            NonQuery("INSERT INTO temp.sysdatabases VALUES (@n, @i, @f)", p)
            i += 1
        Next
    End Sub
End Class
