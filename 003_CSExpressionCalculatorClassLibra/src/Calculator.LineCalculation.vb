' Evaluates one expression line and returns its result, or an "ERROR#n" string. CalculateLine
' resets the constant counters and arrays and calls 数据提取. It rejects the input if that text holds
' a marker, then normalizes the text and pads function names through NTN before calling
' CalculateLineB. CalculateLineB checks the characters on a throwaway copy, rewrites constants,
' keywords and comparisons as single symbols, and passes the result to 打开括号. 最终处理 then maps the
' error codes, restores separators and stored constants through 数据还原, and shows -1/0 as True/False
' when Lj is set. ERRORN, ERRORTF and Lj are shared across these methods.
Partial Public Class Calculator    '计算器
    ''' <summary>
    ''' 计算函数_表达式值的计算入口
    ''' </summary>
    ''' <param name="X">表达式，内可包含运算符和函数，及数字、字符串值、日期值以及其它表达式的引用</param>
    ''' <returns>返回字符串，如果表达式正确则表达式的运算结果；如果表达式错误，则返回错误代号字符串</returns>
    Function CalculateLine(ByVal X As String) As String
        ' A counter of -1 means no constant of that kind is stored, and 数据还原 then skips that kind
        ' entirely.
        StrN = -1: DateN = -1: NumberN = -1         '常量计数
        ' ReDim to a single element discards the constants left over from any earlier call.
        ReDim StrV(0): ReDim DateV(0): ReDim NumberV(0)
        HSSTRCSH()                                  '初始化函数名称
        X = 数据提取(X, 0)
        ' The test is on 数据提取B, not X, and this early ERROR#3 is returned without going through
        ' 最终处理.
        If InStr(数据提取B, "?") <> 0 Or InStr(数据提取B, "$") <> 0 Or InStr(数据提取B, "€") <> 0 Then
            CalculateLine = "ERROR#3"
        Else
            ' Keyword matching further down compares against uppercase words, while NTN lowercases
            ' function names so that they differ from the uppercase text around them.
            X = UCase(X)                                '全部字符转为大写  
            X = Replace(X, "&", Chr(20))          'AND运算符'&用Chr(20)代替
            X = Replace(X, Chr(-23646), """")        '将中文的双引号转换成英文的双引号
            X = Replace(X, "，", ",")               '将中文的逗号转换成英文的逗号
            ' Argument commas travel as @ through parsing, and 最终处理 turns them back into commas.
            X = Replace(X, ",", "@")                  '@为函数参数分隔符
            ' Each pass cuts from the apostrophe up to the next CRLF or the end of the text. For
            ' "1+2 'note", SZ1=5 and SZ2=10, so NT is "'note" and X becomes "1+2 ". The loop ends
            ' once no apostrophe is left.
            Do While InStr(X, "'") <> 0                    '去掉语句中的注释
                Dim SZ1 As Integer = InStr(X, "'")
                Dim SZ2 As Integer = InStr(SZ1, X, vbCrLf)
                If SZ2 = 0 Then SZ2 = Len(X) + 1
                Dim NT As String = Mid(X, SZ1, SZ2 - SZ1)
                X = Replace(X, NT, "")
            Loop
            Dim I As Integer
            ' Every name in FunStr(0..FunMax) that is present is swapped for its padded lowercase
            ' form from NTN.
            For I = 0 To FunMax
                If InStr(X, FunStr(I)) <> 0 Then X = Replace(X, FunStr(I), NTN(FunStr(I)))        '将函数名称加密
            Next I
            CalculateLine = 最终处理(CalculateLineB(X))  '前期解析
        End If
    End Function
    ''' <summary>
    ''' 计算函数_主体
    ''' </summary>
    ''' <param name="X">表达式，内可包含运算符和函数，及数字、字符串值、日期值以及其它表达式的引用</param>
    ''' <returns>返回字符串，如果表达式正确则表达式的运算结果，否则为错误代号</returns>
    Private Function CalculateLineB(ByVal X As String) As String
        Dim M As String    '字符串，临时存放X实体
        ' When ERRORN is 9999 no parsing happens, X is returned unchanged, and 最终处理 later reports
        ' the code as 13.
        If ERRORN <> 9999 Then
            ' A text that is already an error code passes through untouched.
            If Mid(X, 1, 6) = "ERROR#" Then CalculateLineB = X : Exit Function    '如果语句为ERROR#则不继续执行
            X = "( " & X & " )"                                             '在语句前后加一个括号，加一个空格在括号内，防止出错
            X = Replace(X, Chr(13), "")                                     '去掉回车符
            X = Replace(X, Chr(10), "")                                     '去掉换行符
            Lj = False                                                      '是否需要逻辑运算，初始值假
            ERRORTF = False                                                 '是否出现错误，初始值假
            ERRORN = 0                                                      '错误代号

            ' M exists only to check the characters and is thrown away afterwards; X carries the
            ' real content.
            M = X
            M = Replace(M, "$", "")                                         '去除字符串引用标记
            M = Replace(M, "?", "")                                         '去除日期引用标记
            M = Replace(M, "€", "")                                         '去除数字引用标记
            M = Replace(M, "&", Chr(20))                                     'AND运算符'&用Chr(20)代替

            If X = "TRUE" Then CalculateLineB = "-1" : Exit Function           '如果仅有TRUE，返回-1
            If X = "FALSE" Then CalculateLineB = "0" : Exit Function           '如果仅有FALSE，返回0
            ' This is a plain substring test, and 最终处理 reads Lj to turn a lone -1 or 0 into True
            ' or False.
            If InStr(X, "NOT") <> 0 Or InStr(X, "TRUE") <> 0 Or InStr(X, "FALSE") <> 0 Then Lj = True              '含有"NOT"、"TRUE"、"FALSE"时需要逻辑运算
            X = Replace(X, ",", "") '去除@(遗留)
            ' Once markers and spaces are removed, a bare "()" means the expression was empty.
            If Replace(M, " ", "") = "()" Then CalculateLineB = "ERROR#7" : Exit Function                       '确定不是空括号
            If Len(X) = 0 Then
                ERRORN = 4
                X = Replace("ERROR#" & Str(ERRORN), " ", "")  '括号内为空
            Else
                ' Each allowed operator is blanked out with spaces. + and - are padded instead, so
                ' keywords are left surrounded by spaces and match the " AND "-style patterns
                ' below.
                M = 函数名替换2(M)
                M = Replace(M, "@", "  ")                                        '替换参数分隔符
                M = Replace(M, "<", "  ")                                        '编号翻译1区间
                M = Replace(M, ">", "  ")                                        '编号翻译1区间
                M = Replace(M, "+", "  +  ")                                     '允许加号出现的字符
                M = Replace(M, "-", "  -  ")                                     '允许减号出现的字符
                M = Replace(M, "*", "  ")                                        '允许乘号字符
                M = Replace(M, "/", "  ")                                        '允许除号字符
                M = Replace(M, "=", "  ")                                        '允许等号字符
                M = Replace(M, Chr(20), "  ")                                 '允许AND运算符字符'&用Chr(20)代替
                M = Replace(M, Chr(19), "  ")                                 '特殊函数LIKE字符'转换符Chr(19)
                M = Replace(M, "%", "  ")                                        '允许百分号字符
                M = Replace(M, "^", "  ")                                        '允许乘方号字符
                M = Replace(M, "\", "  ")                                        '允许求余号字符

                M = Replace(M, "(", "  ")                                        '允许出现未翻译的括号
                M = Replace(M, ")", "  ")                                        '允许出现未翻译的括号

                M = Replace(M, "1", "0  ")                                       '将比1位数大的数的字符除第一个执行数外均换为空，
                M = Replace(M, "2", "0  ")                                       '但会把两个(多个)位数小的数当做一个数
                M = Replace(M, "3", "0  ")
                M = Replace(M, "4", "0  ")
                M = Replace(M, "5", "0  ")
                M = Replace(M, "6", "0  ")
                M = Replace(M, "7", "0  ")
                M = Replace(M, "8", "0  ")
                M = Replace(M, "9", "0  ")
                M = Replace(M, "NOT ", "NOT  ")                                  '允许逻辑运算符NOT出现
                M = Replace(M, " NOT ", "")
                M = Replace(M, " AND ", "")                                      '允许逻辑运算符AND出现
                M = Replace(M, " XOR ", "")                                      '允许逻辑运算符XOR出现
                M = Replace(M, " OR", "")                                        '允许逻辑运算符OR出现
                M = Replace(M, " LIKE ", "")                                     '允许特殊函数LIKE出现
                M = Replace(M, " MOD ", "")                                      '允许求余号MOD出现
                M = Replace(M, " PI ", "")                                       '允许圆周率常量(PI=3.1415926535897932)出现
                M = Replace(M, " TRUE ", "")                                     '允许TRUE常量出现
                M = Replace(M, " FALSE ", "")                                    '允许FALSE常量出现
                M = Replace(M, "0", " ")                                         '将数字符号位数大于1的数字排除
                M = Replace(M, "E+", "")                                         '转换字符非运算符
                M = Replace(M, "E-", "")                                         '转换字符非运算符
                M = Replace(M, " E ", "")                                        '转换字符非常量，非运算符
                M = Replace(M, "+", "")                                          '将加号排除
                M = Replace(M, "-", "")                                          '将减号排除
                M = Replace(M, " ", "")
                M = Replace(M, ".", "")                                          '将小数点排除
                ' Any character that survives all the removals is not allowed, so ERRORN becomes 3
                ' and X becomes "ERROR#3".
                If Len(M) <> 0 Then
                    ERRORN = 3
                    X = Replace("ERROR#" & Str(ERRORN), " ", "") '括号内有错误字符
                Else
                    ' Constants are replaced before the keywords, and XOR is replaced before OR.
                    ' Otherwise the OR inside XOR would be turned into "|", leaving "X|".
                    X = Replace(X, "PI", "3.1415926535897932")                     '将PI常量转为数字
                    X = Replace(X, "TRUE", "-1")                                   '将TRUE常量转为数字
                    X = Replace(X, "FALSE", "0")                                   '将FALSE常量转为数字

                    X = Replace(X, "NOT", "`")                                     '将NOT转为运算用的ASCII符号
                    X = Replace(X, "AND", "&")                                     '将AND转为运算用的ASCII符号
                    X = Replace(X, "XOR", "!")                                     '将XOR转为运算用的ASCII符号
                    X = Replace(X, "OR", "|")                                      '将OR转为运算用的ASCII符号
                    X = Replace(X, "LIKE", Chr(19))                                '将LIKE转为运算用的ASCII符号

                    ' Once spaces are gone, every remaining uppercase E is first marked "(E)". A
                    ' digit followed by (E)+ or (E)- is a number in exponent form, so "1E+5"
                    ' becomes "1EA5" and "1E-5" becomes "1EB5". Every other (E) becomes the
                    ' constant e, so "2*E" becomes "2*2.71828182845905".
                    X = Replace(X, " ", "")                                        '去除空格
                    X = Replace(X, "E", "(E)")                                     '将常量E(E=2.71828182845905)用(E)代替
                    X = Replace(X, "1(E)+", "1EA")                                 '指数法表示的数用A代表小数点+，用B代表小数点-
                    X = Replace(X, "2(E)+", "2EA")
                    X = Replace(X, "3(E)+", "3EA")
                    X = Replace(X, "4(E)+", "4EA")
                    X = Replace(X, "5(E)+", "5EA")
                    X = Replace(X, "6(E)+", "6EA")
                    X = Replace(X, "7(E)+", "7EA")
                    X = Replace(X, "8(E)+", "8EA")
                    X = Replace(X, "9(E)+", "9EA")
                    X = Replace(X, "0(E)+", "0EA")
                    X = Replace(X, "(E)(E)+", "(E)EA")
                    X = Replace(X, "1(E)-", "1EB")
                    X = Replace(X, "2(E)-", "2EB")
                    X = Replace(X, "3(E)-", "3EB")
                    X = Replace(X, "4(E)-", "4EB")
                    X = Replace(X, "5(E)-", "5EB")
                    X = Replace(X, "6(E)-", "6EB")
                    X = Replace(X, "7(E)-", "7EB")
                    X = Replace(X, "8(E)-", "8EB")
                    X = Replace(X, "9(E)-", "9EB")
                    X = Replace(X, "0(E)-", "0EB")
                    X = Replace(X, "(E)(E)-", "(E)EB")
                    X = Replace(X, "(E)", "2.71828182845905")                      '将常量E(E=2.71828182845905)转为数字

                    ' Each EA or EB must be followed by a digit. Since X still ends with ")", an
                    ' input of "1E+" gives "1EA)" and returns ERROR#4.
                    Dim sz As String = ""                                          '检验指数法表示的数是否正确
                    sz = X
                    Do While InStr(sz, "EA") <> 0
                        If Not IsNumeric(Mid(sz, InStr(sz, "EA") + 2, 1)) Then CalculateLineB = "ERROR#4" : Exit Function
                        sz = Mid(sz, InStr(sz, "EA") + 2)
                    Loop
                    sz = ""
                    sz = X
                    Do While InStr(sz, "EB") <> 0
                        If Not IsNumeric(Mid(sz, InStr(sz, "EB") + 2, 1)) Then CalculateLineB = "ERROR#4" : Exit Function
                        sz = Mid(sz, InStr(sz, "EB") + 2)
                    Loop

                    ' Two-character comparisons are reduced to one symbol each. "<>" is replaced
                    ' before any "<=" handling, and "=<" is first normalized to "<=" so that both
                    ' spellings end as ";".
                    X = Replace(X, "<>", "}")                                      '符号转换
                    X = Replace(X, ">=", ":")
                    X = Replace(X, "=<", "<=")
                    X = Replace(X, "<=", ";")
                    Do While InStr(X, "  ") <> 0                                      '去除连续空格
                        X = Replace(X, "  ", "")
                    Loop
                    If 日期字符串连续错误检验(X) Then CalculateLineB = "ERROR#4" : Exit Function
                    X = 打开括号(X)                                                '解析开括号
                End If
            End If
        End If
        '准备返回，恢复操作
        CalculateLineB = X
    End Function
    ''' <summary>
    ''' 最后处理
    ''' </summary>
    Private Function 最终处理(ByVal X As String) As String
        ' A brace becomes a minus sign once the square brackets are dropped, so "{5]" goes to
        ' "[-5]" and then to "-5".
        X = Replace(X, "{", "[-")                           '符号转换
        X = Replace(X, "[", "")                             '符号转换
        X = Replace(X, "]", "")                             '符号转换
        ' The order matters: 13 is mapped to 8 before 9999 is mapped to 13, so a 9999 ends as 13
        ' and not as 8.
        If ERRORN = 0 Then ERRORN = 4                '如果未发生错误，且又不是具体内容（字符串、数字、日期），则需要改变ERRORN
        If ERRORN = 13 Then ERRORN = 8               '将13转化为8
        If ERRORN = 9999 Then ERRORN = 13           '将9999转化为13
        ' Only ERRORTF forces the error text. Codes set without it, such as 3, are already written
        ' into X.
        If ERRORTF = True Then X = "ERROR#" & Trim(Str(ERRORN))   '如果发生错误，则为ERROR#ERRORN
        X = Replace(X, " ", "")                     '去除空格
        X = Replace(X, "@", ",")                           '还原分隔符
        X = 数据还原(X)                                  '还原数据
        ' Only an exact -1 or 0 is renamed, and only when CalculateLineB saw NOT, TRUE or FALSE.
        If Lj = True Then
            If Replace(X, " ", "") = "-1" Then X = "True"       '逻辑真换成TRUE
            If Replace(X, " ", "") = "0" Then X = "False"       '逻辑假换成FALSE
        End If
        最终处理 = X
    End Function
    ''' <summary>
    ''' 函数名称加密(15字符)
    ''' </summary>
    Private Function NTN(ByVal N As String) As String
        ' With a limit of 15, a three-letter name gets twelve Chr(14) characters appended and is
        ' lowercased. A name that is too long sets ERRORTF and ERRORN 14 and gets no padded form.
        If Len(N) <= NameLenMax Then
            NTN = N & New String(Chr(14), NameLenMax - Len(N))
            NTN = LCase(NTN)
        Else
            ERRORTF = True
            ERRORN = 14
        End If
    End Function
    ''' <summary>
    ''' 将表达式中的常量值还原
    ''' </summary>
    Private Function 数据还原(ByVal A)
        Dim I
        Dim X = A
        ' The loop runs from the highest index down so that "12€" is replaced before "2€" could
        ' match its tail. It stops early once no € is left.
        If NumberN >= 0 Then
            For I = NumberN To 0 Step -1
                If InStr(X, Trim(Str(I)) & "€") <> 0 Then
                    X = Replace(X, Trim(Str(I)) & "€", Str(NumberV(I)))        '将数字引用值还原
                End If
                If InStr(X, "€") = 0 Then Exit For
            Next I
        End If
        If StrN >= 0 Then
            For I = StrN To 0 Step -1
                If InStr(X, Trim(Str(I)) & "$") <> 0 Then
                    ' Strings are put back wrapped in double quotes (Chr(34)).
                    X = Replace(X, Trim(Str(I)) & "$", Chr(34) & StrV(I) & Chr(34))  '将字符串引用值还原
                End If
                If InStr(X, "$") = 0 Then Exit For
            Next I
        End If

        If DateN >= 0 Then
            For I = DateN To 0 Step -1
                If InStr(X, Trim(Str(I)) & "?") <> 0 Then
                    ' Dates are put back in #…# form, formatted with Format's default.
                    X = Replace(X, Trim(Str(I)) & "?", "#" & Format(DateV(I)) & "#")  '将日期引用值还原
                End If
                If InStr(X, "?") = 0 Then Exit For
            Next I
        End If

        数据还原 = X
    End Function
End Class
