Imports Microsoft.VisualBasic
Imports System.Math

''' <summary>
''' Splits a string on a separator of any length, numbering the segments from 1.
''' </summary>
Public Class ZhiFu任意字符分段
    Public Separator As String
    ''' <summary>
    ''' Holds the separator length, which serves as the Mid width for each match test and as the
    ''' step that skips a matched separator.
    ''' </summary>
    Dim BJchang As Integer
    Sub New(ByVal f分开标记 As String)
        Separator = f分开标记
        BJchang = Len(Separator)

    End Sub

    ''' <summary>
    ''' Returns segment Wei, or "" when Wei is below 1, above the segment count, or str is empty.
    ''' Example with separator "::" and str "ab::cd::ef": matches fall at 3 and 7, and for Wei 2 the
    ''' second match gives Mid(str, 5, 6 - 5 + 1) = "cd".
    ''' </summary>
    Function GetSegment(ByVal str As String, ByVal Wei As Integer) As String
        Dim i, ii, iii, iiii, iiiii, cheng As Integer
        GetSegment = ""
        cheng = CountSegments(str)
        If Wei > cheng Then
            Exit Function
        End If
        '取字符串的位数
        iii = Len(str)
        If iii <= 0 Then
            Exit Function
        End If
        i = i + 1
        ii = 1
        For iiii = 1 To iii
            If Mid(str, iiii, BJchang) = Separator Then
                iiiii = iiii - 1
                If i = Wei Then
                    GetSegment = Mid(str, ii, iiiii - ii + 1)
                    Exit For
                End If
                i = i + 1
                ii = iiii + BJchang
                If BJchang > 1 Then
                    ' Jumps past the rest of the matched separator, so "aaa" with separator "aa"
                    ' matches only at position 1.
                    iiii = iiii + BJchang - 1
                End If
            End If
        Next
        '若是最后一位则取尾数
        If Wei = CountSegments(str) Then
            GetSegment = Mid(str, ii, Len(str) - ii + 1)
        End If
    End Function

    ''' <summary>
    ''' Counts separators plus one, so "a," counts 2 with an empty last segment. An empty string
    ''' returns the default 0.
    ''' </summary>
    Function CountSegments(ByVal str As String) As Integer
        Dim i, ii, iii As Integer
        '取字符串的位数
        i = Len(str)
        If i <= 0 Then
            Exit Function
        End If
        ii = ii + 1
        '循环取分隔符号的数量
        For iii = 1 To i
            If Mid(str, iii, BJchang) = Separator Then
                ii = ii + 1
                If BJchang > 1 Then
                    iii = iii + BJchang - 1
                End If
            End If
        Next
        CountSegments = ii
    End Function

End Class
Public Class PassWordzh2

    Private TS As New TextSet.TextSet

    ''' <summary>
    ''' 密码加密
    ''' </summary>
    ''' <param name="pass">要加密的密码</param>
    ''' <param name="shuzhicha数值差">加密密码用的数值差，可以是任意数值</param>
    ''' <remarks>[未限制字符]</remarks>
    ''' <returns>加密后的密码</returns>
    Function Pass加密(ByVal pass As String, ByVal shuzhicha数值差 As Integer) As String
        Dim i, ii, iii As Integer
        '转换后的 字符  逗号  转换后的 字符
        Pass加密 = ""
        On Error Resume Next

        ' The offset i lies in [d, 2d) for a positive d (shuzhicha数值差). A result of 0, as with d =
        ' 0, becomes 2d + 666.
        i = Int(Rnd() * shuzhicha数值差 + shuzhicha数值差)
        If i = 0 Then
            i = shuzhicha数值差 + shuzhicha数值差 + 666
        End If

        If pass = "" Then
            Pass加密 = ""
            Exit Function
        End If
        ii = Len(pass)
        Dim t As Integer
        ' Each character code minus i becomes a comma-separated field, and t keeps the last one.
        For iii = 1 To ii
            If iii = ii Then
                t = Int(Trim(Str(Asc(Mid(pass, iii, 1)) - i)))
                Pass加密 += Trim(Str(Asc(Mid(pass, iii, 1)) - i))
            Else
                Pass加密 += (Trim(Str(Asc(Mid(pass, iii, 1)) - i))) + ","
            End If
        Next
        ' Adds a check field t - i + d, so the last two fields differ by i - d and Pass解密 can
        ' recover i given the same d. Example: "AB" with d 10 and i 12 gives "53,54,52".
        Pass加密 += "," + Trim(Str(t - i + shuzhicha数值差))

    End Function

    ''' <summary>
    ''' 密码解密
    ''' </summary>
    ''' <param name="pass">加密过的密码</param>
    ''' <param name="shuzhicha数值差">加密密码用的数值差，可以是任意数值</param>
    ''' <remarks>[未限制字符]</remarks>
    ''' <returns>解密后的密码</returns>
    Function Pass解密(ByVal pass As String, ByVal shuzhicha数值差 As Integer) As String
        Dim i, ii, iii As Integer
        Pass解密 = ""
        On Error Resume Next
        If pass = "" Then
            Pass解密 = ""
            Exit Function
        End If
        ' ZuShu gives the field count, and a single field decodes to an empty string.
        ii = TS.ZuShu(pass)
        If ii = 1 Then
            Pass解密 = ""
            Exit Function
        End If
        Dim t As Integer
        ' Recovers i as -(last - previous - d), which for the example is -(52 - 54 - 10) = 12.
        t = -1 * [Int](Val(TS.QuShu(pass, ii)) - Val(TS.QuShu(pass, ii - 1)) - shuzhicha数值差)

        ii -= 1
        ' Skips the check field and adds i back to each code: 53 + 12 and 54 + 12 give "AB".
        For iii = 1 To ii
            Pass解密 += Chr(Int(TS.QuShu(pass, iii)) + t)
        Next

    End Function

End Class
Public Class ReadAndWriteText
    ''' <summary>
    ''' Returns line Hang, counted from 1, or Nothing when the file has fewer lines. A missing file
    ''' is created empty and also yields Nothing.
    ''' </summary>
    Public Function ReadLineAt(ByVal Hang As Integer, ByVal file As String) As String

        Dim z As String
        On Error GoTo suan
        Dim aRead As System.IO.StreamReader = New System.IO.StreamReader(file)
        Dim ss As String = ""
        Dim sss, c As Integer
        c = GetLineLen(file)
        c = c + 1
        ' Slots 1 through the line count hold the lines. Slot 0 stays Nothing, which is what Hang
        ' 0 returns.
        Dim ns(c) As String
        While ss IsNot Nothing
            ss = aRead.ReadLine
            If ss IsNot Nothing Then
                sss = sss + 1
                ns(sss) = ss
            End If
        End While
        aRead.Close()
        If sss >= Hang Then
            Return ns(Hang)
        Else
            Return z
        End If
suan:
        ' Error 53 is file not found; any other error is rethrown.
        If Err.Number = 53 Then
            Dim f As IO.FileStream = IO.File.Create(file)
            f.Close()
        Else
            Throw Err.GetException()
        End If
        Return z
    End Function
    ''' <summary>
    ''' Any error, such as a missing file, returns 0.
    ''' </summary>
    Function GetLineLen(ByVal File As String) As Integer
        Dim aa As Integer
        On Error GoTo jian
        Dim aRead As System.IO.StreamReader = New System.IO.StreamReader(File)
        While aRead.ReadLine IsNot Nothing
            aa = aa + 1
        End While
        aRead.Close()
        Return aa
jian:
        Return 0
    End Function
    Public Sub WriteLineAt(ByVal Hang As Integer, ByVal text As String, ByVal File As String)
        Dim saa As Integer

        ' This call ensures a missing file is created before the reader below opens it.
        ReadLineAt(1, File)
        Dim aRead As System.IO.StreamReader = New System.IO.StreamReader(File)
        Dim ss As String = ""
        Dim c As Integer
        c = GetLineLen(File)
        c = c + 1
        Dim ns(c) As String
        While ss IsNot Nothing
            ss = aRead.ReadLine
            If ss IsNot Nothing Then
                saa = saa + 1
                ns(saa) = ss
            End If
            ' Lets pending UI messages run during the loop.
            Application.DoEvents()
        End While

        aRead.Close()
        ' Truncates the file, so every line is rewritten from the ns copy.
        Dim f As IO.FileStream = IO.File.Create(File)
        f.Close()
        Dim aWrite As New System.IO.StreamWriter(File)


        If saa <= Hang Then
            For i As Integer = 1 To Hang - 1
                If (c - 1) >= i Then
                    aWrite.WriteLine(ns(i))
                Else
                    aWrite.WriteLine("")
                End If
                Application.DoEvents()
            Next
            aWrite.WriteLine(text)
        Else
            ' When Hang falls inside the file, text replaces line Hang and the other lines keep
            ' their places.
            If Hang > 1 Then
                For i As Integer = 1 To Hang - 1
                    If (c - 1) >= i Then
                        aWrite.WriteLine(ns(i))
                    Else
                        aWrite.WriteLine("")
                    End If
                    Application.DoEvents()
                Next
                aWrite.WriteLine(text)
                For i As Integer = Hang + 1 To saa
                    If (c - 1) >= i Then
                        aWrite.WriteLine(ns(i))
                    Else
                        aWrite.WriteLine("")
                    End If
                    Application.DoEvents()
                Next
            Else
                If Hang = 1 Then
                    aWrite.WriteLine(text)
                    For i As Integer = 2 To saa
                        If (c - 1) >= i Then
                            aWrite.WriteLine(ns(i))
                        Else
                            aWrite.WriteLine("")
                        End If
                        Application.DoEvents()
                    Next
                End If
            End If
        End If
        aWrite.Close()
    End Sub

End Class
