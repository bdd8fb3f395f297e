' A stand-in for Microsoft SQL Server: its databases (catalogs), one SQLite file <name>.db each in
' the data folder, and the comparison rules of collation Chinese_PRC_CI_AS.
Imports System.Text.RegularExpressions

Public Module Catalogs
    Public DataDir As String
    Public SchemaPath As String
    Public User As String = "sa"
    Public Password As String = ""

    Private ReadOnly Chinese As CompareInfo = CultureInfo.GetCultureInfo("zh-CN").CompareInfo
    Private ReadOnly DateLike As New Regex("^\s*\d{4}[-/]\d{1,2}[-/]\d{1,2}([ T]\d{1,2}:\d{2}(:\d{2}(\.\d+)?)?)?\s*$")

    ' The file of a catalog (case-insensitive, as SQL Server's names are), or Nothing.
    Public Function Find(name As String) As String
        If String.IsNullOrEmpty(name) OrElse name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then Return Nothing
        For Each f In Directory.GetFiles(DataDir, "*.db")
            If Path.GetFileNameWithoutExtension(f).Equals(name, StringComparison.OrdinalIgnoreCase) Then Return f
        Next
        Return Nothing
    End Function

    Public Function PathFor(name As String) As String
        Return If(Find(name), Path.Combine(DataDir, name & ".db"))
    End Function

    Public Function Names() As List(Of String)
        Dim r As New List(Of String)
        For Each f In Directory.GetFiles(DataDir, "*.db")
            r.Add(Path.GetFileNameWithoutExtension(f))
        Next
        r.Sort(StringComparer.OrdinalIgnoreCase)
        Return r
    End Function

    ' Opens a SQLite file with the functions and collations the rewritten T-SQL relies on.
    Public Function Open(file As String) As SqliteConnection
        Dim c As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = file, .Pooling = False}.ToString())
        c.Open()
        c.CreateCollation("CI", Function(a As String, b As String) CompareCI(a, b))
        c.CreateCollation("DT", Function(a As String, b As String) CompareDates(a, b))
        c.CreateFunction(Of String)("getdate", Function() FormatDate(Date.Now), False)
        c.CreateFunction(Of Object, Object)("len", Function(x As Object) If(x Is Nothing OrElse TypeOf x Is DBNull, Nothing, CObj(CLng(Convert.ToString(x, CultureInfo.InvariantCulture).TrimEnd(" "c).Length))))
        c.CreateFunction(Of Object, Object, Object)("isnull", Function(x As Object, y As Object) If(x Is Nothing OrElse TypeOf x Is DBNull, y, x))
        Using cmd = c.CreateCommand()
            cmd.CommandText = "PRAGMA busy_timeout=30000"
            cmd.ExecuteNonQuery()
        End Using
        Return c
    End Function

    ' Case-, width- and kana-insensitive, trailing spaces ignored, Chinese in pinyin order.
    Public Function CompareCI(a As String, b As String) As Integer
        Return Chinese.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), CompareOptions.IgnoreCase Or CompareOptions.IgnoreWidth Or CompareOptions.IgnoreKanaType)
    End Function

    ' datetime values are stored as text; they compare as dates whatever their spelling.
    Public Function CompareDates(a As String, b As String) As Integer
        Dim x, y As Date
        If TryDate(a, x) AndAlso TryDate(b, y) Then Return x.CompareTo(y)
        Return String.CompareOrdinal(a, b)
    End Function

    Public Function TryDate(s As String, ByRef d As Date) As Boolean
        Return Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d)
    End Function

    Public Function LooksLikeDate(s As String) As Boolean
        Return DateLike.IsMatch(s)
    End Function

    ' The stored form of a datetime: milliseconds as SQL Server's 1/300 s ticks give them back.
    Public Function FormatDate(d As Date) As String
        Dim ticks As Long = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
        Dim t As Date = d.Date.AddMilliseconds(Math.Round(ticks * 10 / 3.0))
        Return t.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
    End Function

    ' Creates a catalog from the schema script: batches end at lines holding only GO.
    Public Sub CreateFromSchema(name As String)
        Dim file As String = Path.Combine(DataDir, name & ".db")
        Using c = Open(file)
            If SchemaPath Is Nothing OrElse Not IO.File.Exists(SchemaPath) Then
                Console.Error.WriteLine("no schema script at " & SchemaPath & "; " & name & " is empty")
                Return
            End If
            Dim eng As New Engine(name, c)
            Using tx = c.BeginTransaction()
                eng.Tx = tx
                Dim batch As New StringBuilder
                For Each line In IO.File.ReadAllLines(SchemaPath)
                    If line.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase) Then
                        eng.Execute(batch.ToString(), Nothing, False)
                        batch.Clear()
                    Else
                        batch.AppendLine(line)
                    End If
                Next
                eng.Execute(batch.ToString(), Nothing, False)
                tx.Commit()
            End Using
        End Using
    End Sub
End Module
