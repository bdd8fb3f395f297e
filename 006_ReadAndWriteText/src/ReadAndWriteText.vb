''' <summary>
''' Treats a text file as a list of lines numbered from 1. R returns the text of one line, W
''' replaces one line and rewrites the whole file, and GetLineLen counts the lines. R and W both
''' create the file empty when it is missing, and W calls R first for that purpose. R and W size
''' their line arrays from GetLineLen, so they read the file twice.
''' </summary>
Public Class ReadAndWriteText
    Function R(Hang As Integer, file As String) As String
        Dim B As String
        Dim m As String = ""
        ' Dir returns an empty string when nothing matches the path, so a missing file is created
        ' empty and the requested line is reported as empty.
        If Dir(file, FileAttribute.Directory) = "" Then
            Dim fs = IO.File.Create(file)
            fs.Close()
            Return ""
        End If
        On Error GoTo label
        Dim sr As New IO.StreamReader(file)
        B = ""
        ' Slot 0 is unused so that line n sits at index n, and the extra slot past the count keeps
        ' the indexes within bounds.
        Dim re As Integer = GetLineLen(file) + 1
        Dim rea(re) As String
        Dim i As Integer
        Do Until B Is Nothing
            B = sr.ReadLine()
            If Not B Is Nothing Then
                i += 1
                rea(i) = B
            End If
        Loop
        sr.Close()
        ' With three lines, R(2) returns the second line and R(5) returns an empty string, because
        ' only a count of at least Hang reaches the array.
        If Not i < Hang Then
            Return rea(Hang)
        Else
            Return m
        End If
label:
        ' Error 53 is file not found, and on it the file is created; any error ends with an empty
        ' result.
        If Err.Number = 53 Then
            Dim fs = IO.File.Create(file)
            fs.Close()
        End If
        Return m
    End Function
    Function GetLineLen(File As String) As Integer
        On Error GoTo Error01
        Dim sr As New IO.StreamReader(File), LineLen As Integer
        Do Until sr.ReadLine() Is Nothing
            LineLen = LineLen + 1
        Loop
        sr.Close()
        Return LineLen
Error01:
        Return 0
    End Function
    Sub W(Hang As Integer, text As String, File As String)
        On Error Resume Next
        ' Called only so that a missing file is created; its return value is discarded.
        R(1, File)
        Dim sr As New IO.StreamReader(File), Line As String
        ' A file that cannot be opened leaves sr Nothing, and the loop below would never end.
        If sr Is Nothing Then Exit Sub
        Line = ""
        Dim re As Integer = GetLineLen(File) + 1
        Dim rea(re) As String
        Dim i As Integer
        Do Until Line Is Nothing
            Line = sr.ReadLine()
            If Not Line Is Nothing Then
                i += 1
                rea(i) = Line
            End If
            ' DoEvents lets the Windows Forms message loop run between lines so that a long file
            ' does not freeze the interface.
            System.Windows.Forms.Application.DoEvents()
        Loop
        sr.Close()
        If Dir(File, FileAttribute.Directory) = "" Then
            Dim fs = IO.File.Create(File)
            fs.Close()
        End If
        Dim sw As New IO.StreamWriter(File)
        ' The file is rewritten from scratch: lines before Hang are copied, text takes line Hang,
        ' and later lines follow only when the file had more than Hang lines. For lines a, b, c,
        ' W(2, x) gives a, x, c, and W(5, x) gives a, b, c, a blank line, x.
        If Not i > Hang Then
            For L As Integer = 1 To Hang - 1
                ' re - 1 is the line count from GetLineLen, so positions beyond it are written as
                ' blank lines to pad up to Hang.
                If Not re - 1 < L Then
                    sw.WriteLine(rea(L))
                Else
                    sw.WriteLine("")
                End If
                System.Windows.Forms.Application.DoEvents()
            Next
            sw.WriteLine(text)
        Else
            If Hang > 1 Then
                For L As Integer = 1 To Hang - 1
                    If Not re - 1 < L Then
                        sw.WriteLine(rea(L))
                    Else
                        sw.WriteLine("")
                    End If
                    System.Windows.Forms.Application.DoEvents()
                Next
                sw.WriteLine(text)
                For L As Integer = Hang + 1 To i
                    If Not re - 1 < L Then
                        sw.WriteLine(rea(L))
                    Else
                        sw.WriteLine("")
                    End If
                    System.Windows.Forms.Application.DoEvents()
                Next
            Else
                ' A Hang of 1 has nothing before it, so text is written first and the old lines
                ' from 2 onward follow.
                If Hang = 1 Then
                    sw.WriteLine(text)
                    For L As Integer = 2 To i
                        If Not re - 1 < L Then
                            sw.WriteLine(rea(L))
                        Else
                            sw.WriteLine("")
                        End If
                        System.Windows.Forms.Application.DoEvents()
                    Next
                End If
            End If
        End If
        sw.Close()
    End Sub
End Class
