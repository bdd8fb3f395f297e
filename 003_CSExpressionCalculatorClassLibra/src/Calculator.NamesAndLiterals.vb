' Preprocesses calculator expressions. Quoted string literals and #-delimited date literals are
' pulled out into the shared arrays StrV and DateV and replaced by numbered placeholders, "(n$)"
' for strings and "(n?)" for dates. The placeholder sequences are then checked for adjacency
' errors, variable names are replaced by their values, function names are marked, and proposed
' variable names are validated. These helpers share the class state BLName, BLValue and BLN;
' FunStr and FunMax; the literal counters StrN and DateN; and the ERRORTF and ERRORN error flags.
Option Explicit On 
Option Strict Off
Imports System
Partial Public Class Calculator
    '********属性定义区********
    '全局变量，函数定义

    '*********函数区*********

    Private Function 日期字符串连续错误检验(ByVal X) As Boolean
        ' Every digit becomes "1" so numbers and placeholder indices look alike, e.g. "(12$)"
        ' becomes "(11$)".
        X = Replace(X, "1", "1")
        X = Replace(X, "2", "1")
        X = Replace(X, "3", "1")
        X = Replace(X, "4", "1")
        X = Replace(X, "5", "1")
        X = Replace(X, "6", "1")
        X = Replace(X, "7", "1")
        X = Replace(X, "8", "1")
        X = Replace(X, "9", "1")
        X = Replace(X, "0", "1")
        ' A digit directly before "(" or after ")" means a number touches a bracketed group with
        ' no operator between them, which counts as an error.
        If InStr(X, "1(") <> 0 Or InStr(X, ")1") <> 0 Then
            日期字符串连续错误检验 = True : Exit Function
        End If
        ' Date placeholders and "€" markers become "$", so the checks below cover string and date
        ' literals alike.
        X = Replace(X, "?", "$")
        X = Replace(X, "€", "$")
        If InStr(X, "$1") Then
            日期字符串连续错误检验 = True : Exit Function
        End If
        ' Digits are now dropped, so "(11$)" reduces to "($)".
        X = Replace(X, "1", "")
        If InStr(X, Chr(14) & "$") Then
            日期字符串连续错误检验 = True : Exit Function
        End If
        ' Letters are deleted so that names do not hide adjacent symbols; only lowercase letters
        ' are listed here.
        X = Replace(X, "a", "")
        X = Replace(X, "b", "")
        X = Replace(X, "c", "")
        X = Replace(X, "d", "")
        X = Replace(X, "e", "")
        X = Replace(X, "f", "")
        X = Replace(X, "g", "")
        X = Replace(X, "h", "")
        X = Replace(X, "i", "")
        X = Replace(X, "j", "")
        X = Replace(X, "k", "")
        X = Replace(X, "l", "")
        X = Replace(X, "m", "")
        X = Replace(X, "n", "")
        X = Replace(X, "o", "")
        X = Replace(X, "p", "")
        X = Replace(X, "q", "")
        X = Replace(X, "r", "")
        X = Replace(X, "s", "")
        X = Replace(X, "t", "")
        X = Replace(X, "u", "")
        X = Replace(X, "v", "")
        X = Replace(X, "w", "")
        X = Replace(X, "x", "")
        X = Replace(X, "y", "")
        X = Replace(X, "z", "")
        ' Flags a closing bracket followed by character code 14, "(", a double quote or "#", and
        ' also two markers in a row; e.g. "(1$)(2$)" reduces to "($)($)", which contains ")(" and
        ' returns True.
        If InStr(X, ")" & Chr(14)) Then
            日期字符串连续错误检验 = True
        ElseIf InStr(X, ")(") Then
            日期字符串连续错误检验 = True
        ElseIf InStr(X, ")" & Chr(34)) Then
            日期字符串连续错误检验 = True
        ElseIf InStr(X, ")#") Then
            日期字符串连续错误检验 = True
        ElseIf InStr(X, "$$") Then
            日期字符串连续错误检验 = True
        Else
            日期字符串连续错误检验 = False
        End If
    End Function

    ''' <summary>
    ''' Deletes every NTN form of FunStr(1..FunMax) from T and returns what remains.
    ''' </summary>
    Private Function 函数名替换2(ByVal T)
        Dim I, M As Object
        For I = 1 To FunMax
            If InStr(T, NTN(FunStr(I))) <> 0 Then
                T = Replace(T, NTN(FunStr(I)), "")
            End If
        Next I
        函数名替换2 = T
    End Function

    Private Function 数据提取(ByVal A As Object, Optional ByVal OPT As Integer = 0) As String
        ' Any runtime error jumps to label 1, which records Err.Number in ERRORN and sets ERRORTF,
        ' leaving the function value unset.
        On Error GoTo 1
        Dim M, PaNo2, DateStr, L, R, BufStr, OutStr, StrB, StrA
        M = A
        数据提取B = A
        ' Each pass handles the first remaining quote pair; the replacement removes those quotes,
        ' so the loop ends once none are left.
        Do While InStr(M, Chr(34))
            PaNo2 = "" : DateStr = "" : L = "" : R = "" : BufStr = "" : OutStr = "" : StrB = "" : StrA = ""
            DateStr = M
            L = DateStr
            PaNo2 = InStr(L, Chr(34))
            L = Mid(L, PaNo2 + 1)
            R = InStr(L, Chr(34))
            ' An opening quote with no closing quote sets error 9.
            If R = 0 Then ERRORTF = True : ERRORN = 9 : 数据提取 = "ERROR#9" : Exit Function
            ' Gets the literal with both quotes; for M = 1+"ab": PaNo2=3, L=ab", R=3,
            ' BufStr=Mid(M,3,4)="ab" with its quotes.
            BufStr = Mid(DateStr, PaNo2, R + 1)
            ' StrN grows whatever OPT is, but the text is stored only when OPT is 0.
            StrN = StrN + 1
            ReDim Preserve StrV(StrN)
            If OPT = 0 Then
                StrV(StrN) = Replace(BufStr, Chr(34), "")
            End If
            If OPT <> 1 Then
                ' Replace changes every identical occurrence, so repeated identical literals share
                ' one index, e.g. both copies of "ab" become "(1$)".
                M = Replace(M, BufStr, "(" & Trim(Str(StrN)) & "$)")
                数据提取B = Replace(数据提取B, BufStr, "(" & Trim(Str(StrN)) & " )")
            Else
                ' When OPT is 1, the literal becomes a plain number so the expression can be
                ' syntax-checked without storing anything.
                M = Replace(M, BufStr, " 1 ")
            End If
        Loop
        ' Same scan for date literals delimited by "#", with error 12 for an unmatched delimiter.
        Do While InStr(M, Chr(35))
            PaNo2 = "" : DateStr = "" : L = "" : R = "" : BufStr = "" : OutStr = "" : StrB = "" : StrA = ""
            DateStr = M
            L = DateStr
            PaNo2 = InStr(L, Chr(35))
            L = Mid(L, PaNo2 + 1)
            R = InStr(L, Chr(35))
            If R = 0 Then ERRORTF = True : ERRORN = 12 : 数据提取 = "ERROR#12" : Exit Function
            BufStr = Mid(DateStr, PaNo2, R + 1)
            DateN = DateN + 1
            ReDim Preserve DateV(DateN)
            If OPT = 0 Then
                Dim strtempDate$
                strtempDate = Replace(BufStr, Chr(35), "")
                ' Only text that IsDate accepts is stored; anything else sets ERRORTF and returns
                ' "ERROR#13".
                If IsDate(strtempDate) Then
                    DateV(DateN) = CDate(strtempDate)
                Else
                    ERRORN = 9999 : ERRORTF = True : Return "ERROR#13"
                End If
            End If
            If OPT <> 1 Then
                M = Replace(M, BufStr, "(" & Trim(Str(DateN)) & "?)")
                数据提取B = Replace(数据提取B, BufStr, "(" & Trim(Str(DateN)) & " )")
            Else
                M = Replace(M, BufStr, " 1 ")
            End If
        Loop
        数据提取 = M
        Exit Function
1:
        ERRORN = Err.Number
        ERRORTF = True
    End Function

    ''' <summary>
    ''' Builds one table in which slots 0..BLN hold variables with their values and slots
    ''' BLN+1..BLN+FunMax hold function names flagged True.
    ''' </summary>
    Private Function 标识附还原(ByVal X As String) As String
        Dim Str(0), Flag(0), Value(0)
        Flag(0) = False
        Str(0) = ""
        Value(0) = ""
        ReDim Str(BLN + FunMax + 1)
        ReDim Flag(BLN + FunMax + 1)
        ReDim Value(BLN + FunMax + 1)
        Dim I, M
        For I = 1 To FunMax
            Str(BLN + I) = FunStr(I)
            Flag(BLN + I) = True
        Next I
        For I = 0 To BLN
            Str(I) = BLName(I)
            Flag(I) = False
            Value(I) = BLValue(I)
        Next I
        Dim N, J As Object
        ' A selection sort by descending name length makes longer names replace first, so "AB" is
        ' handled before "A" and is not split into A's value followed by B.
        For I = 0 To BLN + FunMax - 1
            N = I
            For J = I + 1 To BLN + FunMax
                If Len(Str(N)) < Len(Str(J)) Then N = J
            Next J
            If N <> I Then
                M = Str(I)
                Str(I) = Str(N)
                Str(N) = M
                M = Value(I)
                Value(I) = Value(N)
                Value(N) = M
                M = Flag(I)
                Flag(I) = Flag(N)
                Flag(N) = M
            End If
        Next I
        For I = 0 To BLN + FunMax
            ' Flagged function names get their NTN form, variables get their value text, and empty
            ' names are skipped.
            If Not (InStr(X, Str(I)) = 0) And Not (StrComp(Str(I), "") = 0) And Flag(I) Then
                X = Replace(X, Str(I), NTN(Str(I)))
            ElseIf Not (InStr(X, Str(I)) = 0) And Not (StrComp(Str(I), "") = 0) And Not Flag(I) Then
                X = Replace(X, Str(I), Value(I))
            End If
        Next I
        标识附还原 = X
    End Function

    ''' <summary>
    ''' Sorts BLName and BLValue together in place over indexes 1..BLN by descending length, which
    ''' leaves the shared tables reordered for later callers, and returns A as given.
    ''' </summary>
    Private Function 变量还原(ByVal A As String) As String
        Dim I, J, K, M, N, T
        M = A
        For I = 1 To BLN - 1
            K = I
            For J = I + 1 To BLN
                If Len(BLName(K)) < Len(BLName(J)) Then K = J
            Next J
            If K <> I Then
                N = BLName(I)
                BLName(I) = BLName(K)
                BLName(K) = N
                N = BLValue(I)
                BLValue(I) = BLValue(K)
                BLValue(K) = N
            End If
        Next I
        For I = 1 To BLN
        Next I
        变量还原 = M
    End Function

    Private Function 变量名合法性检查(ByVal 变量名) As Boolean
        Dim I
        变量名合法性检查 = True
        ' A name is rejected if it equals any FunStr entry from index 0 to FunMax, or one of the
        ' reserved words below.
        For I = 0 To FunMax
            If FunStr(I) = 变量名 Then 变量名合法性检查 = False
        Next I
        If 变量名 = "E" Then 变量名合法性检查 = False
        If 变量名 = "PI" Then 变量名合法性检查 = False
        If 变量名 = "NOT" Then 变量名合法性检查 = False
        If 变量名 = "AND" Then 变量名合法性检查 = False
        If 变量名 = "MODE" Then 变量名合法性检查 = False
        If 变量名 = "OR" Then 变量名合法性检查 = False
        If 变量名 = "XOR" Then 变量名合法性检查 = False
        If 变量名 = "LIKE" Then 变量名合法性检查 = False
        If 变量名 = "PRINT" Then 变量名合法性检查 = False
        If 变量名 = "DIM" Then 变量名合法性检查 = False
    End Function

    '************下面是类公开函数、属性、事件定义区****************

    '关于信息函数

    '计算器名称与关于信息

Public Sub About()
        ' Builds multi-line product text and shows it in a modal information message box; nothing
        ' is returned.
        Dim AboutStr As String
        AboutStr = "随想表达式计算类库4.0系列含有以下产品：" & vbCrLf
        AboutStr = AboutStr & "COM版、托管代码版、嵌入式托管代码版" & Chr(13) & Chr(10)
        AboutStr = AboutStr & "本产品为：托管代码版，版本：" & "4.0.2004.0910" & Chr(13) & Chr(10)
        AboutStr = AboutStr & "(c)2002-2004 ixvonix velrito 版权所有。" & Chr(13) & Chr(10)
        AboutStr = AboutStr & "http://www.norvelor.com" & Chr(13) & Chr(10)
        AboutStr = AboutStr & "mailto:support@norvelor.com" & Chr(13) & Chr(10)
        AboutStr = AboutStr & "mailto:norvelor@hotmail.com"
        MsgBox(AboutStr, MsgBoxStyle.Information, "关于随想表达式计算类库系列")
    End Sub
End Class
