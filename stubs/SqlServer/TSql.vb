' A stand-in for Microsoft SQL Server: turns the T-SQL the program sends into SQLite SQL
' (statements split out of a batch, TOP, DELETE without FROM, dbo prefixes, the DDL forms).

Public Enum TokKind
    Space
    Word
    Quoted      ' [name] or "name"
    Str         ' 'text' (an N prefix is dropped)
    Num
    Param       ' @name
    Sym
End Enum

Public Class Tok
    Public Kind As TokKind
    Public Text As String

    Public Sub New(kind As TokKind, text As String)
        Me.Kind = kind
        Me.Text = text
    End Sub

    ' The identifier a Word or Quoted token names.
    Public ReadOnly Property Name As String
        Get
            If Kind = TokKind.Quoted Then
                If Text.StartsWith("[") Then Return Text.Substring(1, Text.Length - 2).Replace("]]", "]")
                Return Text.Substring(1, Text.Length - 2).Replace("""""", """")
            End If
            Return Text
        End Get
    End Property

    Public Function IsWord(w As String) As Boolean
        Return Kind = TokKind.Word AndAlso String.Equals(Text, w, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function IsSym(s As String) As Boolean
        Return Kind = TokKind.Sym AndAlso Text = s
    End Function

    Public ReadOnly Property Upper As String
        Get
            Return If(Kind = TokKind.Word, Text.ToUpperInvariant(), "")
        End Get
    End Property
End Class

Public Module TSql

    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i As Integer = 0
        Dim n As Integer = sql.Length
        While i < n
            Dim c As Char = sql(i)
            Dim st As Integer = i
            If Char.IsWhiteSpace(c) Then
                While i < n AndAlso Char.IsWhiteSpace(sql(i)) : i += 1 : End While
                r.Add(New Tok(TokKind.Space, " "))
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf(0) : i += 1 : End While
                r.Add(New Tok(TokKind.Space, " "))
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e As Integer = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, n, e + 2)
                r.Add(New Tok(TokKind.Space, " "))
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1 : st = i
                i += 1
                While i < n
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then
                            i += 2
                            Continue While
                        End If
                        i += 1
                        Exit While
                    End If
                    i += 1
                End While
                r.Add(New Tok(TokKind.Str, sql.Substring(st, i - st)))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close As Char = If(c = "["c, "]"c, """"c)
                i += 1
                While i < n
                    If sql(i) = close Then
                        If i + 1 < n AndAlso sql(i + 1) = close Then
                            i += 2
                            Continue While
                        End If
                        i += 1
                        Exit While
                    End If
                    i += 1
                End While
                r.Add(New Tok(TokKind.Quoted, sql.Substring(st, i - st)))
            ElseIf c = "@"c Then
                i += 1
                While i < n AndAlso IsWordChar(sql(i)) OrElse (i < n AndAlso sql(i) = "@"c) : i += 1 : End While
                r.Add(New Tok(TokKind.Param, sql.Substring(st, i - st)))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                r.Add(New Tok(TokKind.Num, sql.Substring(st, i - st)))
            ElseIf IsWordChar(c) Then
                While i < n AndAlso IsWordChar(sql(i)) : i += 1 : End While
                r.Add(New Tok(TokKind.Word, sql.Substring(st, i - st)))
            Else
                i += 1
                If i < n AndAlso (c = "<"c OrElse c = ">"c OrElse c = "!"c) AndAlso (sql(i) = "="c OrElse sql(i) = ">"c) Then i += 1
                r.Add(New Tok(TokKind.Sym, sql.Substring(st, i - st)))
            End If
        End While
        Return r
    End Function

    Private Function IsWordChar(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "$"c OrElse AscW(c) > 127
    End Function

    Public Function Join(toks As IEnumerable(Of Tok)) As String
        Dim sb As New StringBuilder
        For Each t In toks
            sb.Append(t.Text)
        Next
        Return sb.ToString().Trim()
    End Function

    ' Significant tokens only.
    Public Function Sig(toks As List(Of Tok)) As List(Of Tok)
        Return toks.FindAll(Function(t) t.Kind <> TokKind.Space)
    End Function

    ' Splits a batch into statements: at ';' and where a statement keyword starts at the top level
    ' (T-SQL needs no separator: "CREATE TABLE … alter table … CREATE INDEX …").
    Public Function Split(sql As String) As List(Of List(Of Tok))
        Dim result As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        Dim depth As Integer = 0
        Dim toks = Tokenize(sql)
        For i As Integer = 0 To toks.Count - 1
            Dim t = toks(i)
            If t.IsSym(";") AndAlso depth = 0 Then
                Flush(result, cur) : cur = New List(Of Tok)
                Continue For
            End If
            If t.IsSym("(") Then depth += 1
            If t.IsSym(")") Then depth -= 1
            If depth = 0 AndAlso t.Kind = TokKind.Word AndAlso StartsStatement(t, cur, toks, i) Then
                Flush(result, cur) : cur = New List(Of Tok)
            End If
            cur.Add(t)
        Next
        Flush(result, cur)
        Return result
    End Function

    Private Sub Flush(result As List(Of List(Of Tok)), cur As List(Of Tok))
        If cur.Exists(Function(t) t.Kind <> TokKind.Space) Then result.Add(cur)
    End Sub

    Private Function StartsStatement(t As Tok, cur As List(Of Tok), all As List(Of Tok), at As Integer) As Boolean
        Dim s = Sig(cur)
        If s.Count = 0 Then Return False
        Dim first As String = s(0).Upper
        Dim prev As String = If(s(s.Count - 1).Kind = TokKind.Word, s(s.Count - 1).Upper, s(s.Count - 1).Text)
        Select Case t.Upper
            Case "SELECT"
                If prev = "UNION" OrElse prev = "ALL" OrElse prev = "EXCEPT" OrElse prev = "INTERSECT" OrElse prev = "(" Then Return False
                If first = "INSERT" AndAlso Not s.Exists(Function(x) x.IsWord("VALUES")) Then Return False
                If first = "CREATE" AndAlso s.Count > 1 AndAlso s(1).IsWord("VIEW") Then Return False
                Return True
            Case "INSERT", "DELETE", "UPDATE"
                Return prev <> "ON" AndAlso Not (first = "CREATE" AndAlso s.Count > 1 AndAlso s(1).IsWord("TRIGGER"))
            Case "SET"
                If first <> "UPDATE" Then Return True
                Return s.Exists(Function(x) x.IsWord("SET"))
            Case "DROP"
                Return first <> "ALTER"
            Case "CREATE", "ALTER", "BACKUP", "RESTORE", "USE", "TRUNCATE", "DECLARE", "EXEC", "EXECUTE", "PRINT"
                Return True
        End Select
        Return False
    End Function

    ' Rewrites of statement-level T-SQL forms that SQLite lacks. Returns the SQLite text.
    Public Function Rewrite(stmt As List(Of Tok)) As String
        Dim t As New List(Of Tok)(stmt)
        StripDbo(t)
        RewriteTop(t)
        Dim s = Sig(t)
        If s.Count >= 2 AndAlso s(0).IsWord("DELETE") AndAlso Not s(1).IsWord("FROM") Then
            t.Insert(t.IndexOf(s(0)) + 1, New Tok(TokKind.Word, " FROM"))
        End If
        Return Join(t)
    End Function

    ' dbo. and [dbo]. go; master.sysdatabases becomes the session's temporary sysdatabases.
    Public Sub StripDbo(t As List(Of Tok))
        Dim i As Integer = 0
        While i < t.Count - 1
            If (t(i).Kind = TokKind.Word OrElse t(i).Kind = TokKind.Quoted) AndAlso t(i + 1).IsSym(".") Then
                Dim nm As String = t(i).Name
                If nm.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then
                    t.RemoveRange(i, 2)
                    i = Math.Max(0, i - 2)
                    Continue While
                End If
                If nm.Equals("master", StringComparison.OrdinalIgnoreCase) AndAlso i + 2 < t.Count Then
                    Dim nx As Tok = t(i + 2)
                    If nx.IsSym(".") AndAlso i + 3 < t.Count Then nx = t(i + 3)
                    If nx.Name.Equals("sysdatabases", StringComparison.OrdinalIgnoreCase) Then
                        t.RemoveRange(i, If(t(i + 2).IsSym("."), 3, 2)) : Continue While
                    End If
                End If
            End If
            i += 1
        End While
    End Sub

    ' select [distinct] top N … becomes select [distinct] … LIMIT N at the end of that select.
    Private Sub RewriteTop(t As List(Of Tok))
        Do
            Dim found As Boolean = False
            For i As Integer = 0 To t.Count - 1
                If Not t(i).IsWord("SELECT") Then Continue For
                Dim j As Integer = NextSig(t, i)
                If j < 0 Then Exit For
                If t(j).IsWord("DISTINCT") OrElse t(j).IsWord("ALL") Then j = NextSig(t, j)
                If j < 0 OrElse Not t(j).IsWord("TOP") Then Continue For
                Dim k As Integer = NextSig(t, j)
                Dim n As String
                Dim lastTok As Integer
                If k >= 0 AndAlso t(k).IsSym("(") Then
                    Dim m As Integer = NextSig(t, k)
                    n = t(m).Text
                    lastTok = NextSig(t, m)
                Else
                    n = t(k).Text
                    lastTok = k
                End If
                Dim p As Integer = NextSig(t, lastTok)
                ' PERCENT is removed along with the TOP clause, so "TOP 10 PERCENT" limits the
                ' result to 10 rows, where SQL Server returns 10 percent of them.
                If p >= 0 AndAlso t(p).IsWord("PERCENT") Then lastTok = p
                ' The end of this select: the ')' closing its level, a UNION at its level, or the end.
                Dim depth As Integer = 0
                Dim e As Integer = t.Count
                For q As Integer = lastTok + 1 To t.Count - 1
                    If t(q).IsSym("(") Then depth += 1
                    If t(q).IsSym(")") Then
                        depth -= 1
                        If depth < 0 Then e = q : Exit For
                    End If
                    If depth = 0 AndAlso (t(q).IsWord("UNION") OrElse t(q).IsWord("EXCEPT") OrElse t(q).IsWord("INTERSECT")) Then e = q : Exit For
                Next
                ' A member of a UNION takes its LIMIT inside a subquery of its own.
                Dim before As Integer = i - 1
                While before >= 0 AndAlso t(before).Kind = TokKind.Space : before -= 1 : End While
                Dim wrap As Boolean = (e < t.Count AndAlso t(e).Kind = TokKind.Word) OrElse
                    (before >= 0 AndAlso (t(before).IsWord("UNION") OrElse t(before).IsWord("ALL") OrElse t(before).IsWord("EXCEPT") OrElse t(before).IsWord("INTERSECT")))
                t.Insert(e, New Tok(TokKind.Word, " LIMIT " & n & If(wrap, ") ", " ")))
                t.RemoveRange(j, lastTok - j + 1)
                If wrap Then t.Insert(i, New Tok(TokKind.Word, "SELECT * FROM ("))
                found = True
                Exit For
            Next
            If Not found Then Exit Do
        Loop
    End Sub

    Public Function NextSig(t As List(Of Tok), i As Integer) As Integer
        For j As Integer = i + 1 To t.Count - 1
            If t(j).Kind <> TokKind.Space Then Return j
        Next
        Return -1
    End Function

    ' ---- DDL ----

    ' CREATE TABLE: T-SQL column types, IDENTITY, COLLATE and CLUSTERED become SQLite's; text
    ' columns compare case-insensitively (collation CI), datetime columns as dates (collation DT).
    Public Function RewriteCreateTable(stmt As List(Of Tok)) As String
        Dim t As New List(Of Tok)(stmt)
        StripDbo(t)
        Dim open As Integer = t.FindIndex(Function(x) x.IsSym("("))
        If open < 0 Then Return Join(t)
        Dim defs As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        Dim depth As Integer = 0
        Dim close As Integer = t.Count
        For i As Integer = open + 1 To t.Count - 1
            If t(i).IsSym("(") Then depth += 1
            If t(i).IsSym(")") Then
                If depth = 0 Then close = i : Exit For
                depth -= 1
            End If
            If t(i).IsSym(",") AndAlso depth = 0 Then
                defs.Add(cur) : cur = New List(Of Tok)
            Else
                cur.Add(t(i))
            End If
        Next
        defs.Add(cur)
        Dim identityCol As String = Nothing
        Dim outDefs As New List(Of String)
        For Each d In defs
            Dim s = Sig(d)
            If s.Count = 0 Then Continue For
            If s.Exists(Function(x) x.IsWord("IDENTITY")) Then identityCol = s(0).Name
        Next
        For Each d In defs
            Dim s = Sig(d)
            If s.Count = 0 Then Continue For
            Dim w As String = s(0).Upper
            If w = "CONSTRAINT" OrElse w = "PRIMARY" OrElse w = "UNIQUE" OrElse w = "FOREIGN" OrElse w = "CHECK" Then
                Dim keyCols = s.FindAll(Function(x) x.Kind = TokKind.Word OrElse x.Kind = TokKind.Quoted)
                If s.Exists(Function(x) x.IsWord("PRIMARY")) AndAlso identityCol IsNot Nothing AndAlso keyCols(keyCols.Count - 1).Name.Equals(identityCol, StringComparison.OrdinalIgnoreCase) Then Continue For
                outDefs.Add(Join(s.FindAll(Function(x) Not x.IsWord("CLUSTERED") AndAlso Not x.IsWord("NONCLUSTERED")).Select(Function(x) New Tok(x.Kind, x.Text & " "))))
            Else
                outDefs.Add(ColumnDef(s))
            End If
        Next
        Dim head = t.GetRange(0, open)
        Return Join(head) & " (" & String.Join(", ", outDefs) & ")"
    End Function

    ' One column definition: name, type, then its constraints.
    Public Function ColumnDef(s As List(Of Tok)) As String
        Dim name As String = "[" & s(0).Name.Replace("]", "]]") & "]"
        ' The seed and increment of IDENTITY(seed, increment) are dropped, so numbering starts at
        ' 1 and steps by 1, where SQL Server starts at the seed and steps by the increment.
        If s.Exists(Function(x) x.IsWord("IDENTITY")) Then Return name & " INTEGER PRIMARY KEY AUTOINCREMENT"
        Dim i As Integer = 1
        Dim type As String = ""
        If i < s.Count AndAlso (s(i).Kind = TokKind.Word OrElse s(i).Kind = TokKind.Quoted) AndAlso Not IsConstraintWord(s(i)) Then
            type = s(i).Name.ToLowerInvariant()
            i += 1
            If i < s.Count AndAlso s(i).IsSym("(") Then
                Dim args As New StringBuilder
                i += 1
                While i < s.Count AndAlso Not s(i).IsSym(")")
                    args.Append(s(i).Text)
                    i += 1
                End While
                i += 1
                If args.ToString().Equals("max", StringComparison.OrdinalIgnoreCase) Then
                    type = If(type.Contains("bin"), "image", If(type.StartsWith("n"), "ntext", "text"))
                Else
                    type &= "(" & args.ToString() & ")"
                End If
            End If
        End If
        Dim rest As New StringBuilder
        While i < s.Count
            ' A declared COLLATE clause is skipped, and every text column gets collation CI
            ' further down, so a column declared case-sensitive still compares case-insensitively,
            ' unlike in SQL Server.
            If s(i).IsWord("COLLATE") Then
                i += 2
                Continue While
            End If
            If Not (s(i).IsWord("CLUSTERED") OrElse s(i).IsWord("NONCLUSTERED") OrElse s(i).IsWord("ROWGUIDCOL")) Then rest.Append(" " & s(i).Text)
            i += 1
        End While
        Dim size As Integer
        Dim kind = ColumnInfo.FromDecl(type, size)
        Dim coll As String = ""
        If kind = ColKind.NVarChar Then coll = " COLLATE CI"
        If kind = ColKind.DateTime Then coll = " COLLATE DT"
        Return (name & " " & type & rest.ToString() & coll).Trim()
    End Function

    Private Function IsConstraintWord(t As Tok) As Boolean
        If t.Kind <> TokKind.Word Then Return False
        Select Case t.Upper
            Case "NOT", "NULL", "PRIMARY", "DEFAULT", "CONSTRAINT", "UNIQUE", "CHECK", "REFERENCES", "COLLATE", "IDENTITY"
                Return True
        End Select
        Return False
    End Function
End Module
