' Runs a small script of statements and evaluates expression text, keeping the first error in the
' shared ERRORTF/ERRORN flags. Calculate is the entry point: it refills the FunStr name table,
' resets the value stacks and variable arrays, then splits the script into statements and handles
' each. Each statement is either a PRINT, whose output is collected line by line, or an
' assignment, which stores the evaluated text under its name in BLName/BLValue. 四则运算 and 打开括号
' share text encodings: 四则运算 writes EA, EB and { into expression text, and 打开括号 turns them back
' into E+, E- and [-.
Partial Public Class Calculator

    '****************
    ' 字符串栈      *
    '****************
    '****************
    ' 日期栈        *
    '****************
    '****************
    ' 数值栈        *
    '****************
    '*************
    '  语句号   *
    '*************
    '*************
    '  变量名   *
    '变量值     *
    '变量个数   *
    '*************
    '*************
    '  函数定义 *

    '*************
    '*   结束   **
    '*************
    '         四则运算
    '******************************
    '*          四则运算          *
    '******************************
    Private Function 四则运算(ByVal str1 As String, ByVal str2 As String)
        On Error GoTo err15
        '字符或字符串结合前处理
        While InStr(str1, "  ") <> 0
            str1 = Replace(str1, "  ", "")
        End While
        str1 = Replace(str1, " ", "") '解除空格
        ' Hides the minus of "[-" as "{", which keeps it out of the sign collapsing and the
        ' operator search below; 打开括号 restores it.
        str1 = Replace(str1, "[-", "{")
        ' These are loops because one pass can create a new pair. For example, "5---3" becomes
        ' "5+-3" here, and the +- loop then makes it "5-3".
        While InStr(str1, "--") <> 0 '处理标识运算符同一符号相连的情况
            str1 = Replace(str1, "--", "+")
        End While
        While InStr(str1, "++") <> 0 '处理标识运算符同一符号相连的情况
            str1 = Replace(str1, "++", "+")
        End While
        While InStr(str1, "+-") <> 0 '处理标识运算符同一符号相连的情况
            str1 = Replace(str1, "+-", "-")
        End While
        While InStr(str1, "-+") <> 0 '处理标识运算符同一符号相连的情况
            str1 = Replace(str1, "-+", "-")
        End While
        ' The exponent sign is renamed so it is not counted as an operator. For example, "1E-5+2"
        ' becomes "1EB5+2", which leaves only one "+".
        str1 = Replace(str1, "E+", "EA") '避免E表式的负数被误判
        str1 = Replace(str1, "E-", "EB") '避免E表式的负数被误判

        '逻辑量处理
        str1 = Replace(str1, "TRUE", "-1")
        ' Logical constants become numbers, so they can take part in arithmetic and comparisons.
        str1 = Replace(str1, "FALSE", "0")
        Dim Temp1 As String
        Temp1 = str1
        If StrComp(str2, "+-") = 0 Then
            ' With nothing to do the text comes back unchanged. A single leading "-" is a negative
            ' number, not a subtraction, so "-3" returns at once but "-3-2" does not.
            If InStr(Temp1, "+") = 0 And (InStr(Temp1, "-") = 0 Or (InStr(Temp1, "-") = 1 And InStr(Mid(Replace(Temp1, "E-", "EB"), 2), "-") = 0)) Then Return Temp1
            Do '实现同级运算
                Temp1 = 四则运算执行(Temp1, str2) '进入终级运算
                ' Leaving here keeps the function's return value unset, so the caller has to test
                ' ERRORTF.
                If ERRORTF Then Exit Function
            Loop While InStr(Temp1, "+") <> 0 Or InStr(Temp1, "-") <> 0
        ElseIf StrComp(str2, "*/") = 0 Then
            If InStr(Temp1, "*") = 0 And InStr(Temp1, "/") = 0 Then Return Temp1
            Do '实现同级运算
                Temp1 = 四则运算执行(Temp1, str2) '进入终级运算
                If ERRORTF Then Exit Function
            Loop While InStr(Temp1, "*") <> 0 Or InStr(Temp1, "/") <> 0
        ElseIf StrComp(str2, "比较") = 0 Then
            ' The comparison class counts =, >, < and the characters }, :, ; and Chr(19); the text
            ' is returned unchanged when none of them is present.
            If InStr(Temp1, "=") = 0 And InStr(Temp1, ">") = 0 And InStr(Temp1, "<") = 0 And InStr(Temp1, "}") = 0 And InStr(Temp1, ":") = 0 And InStr(Temp1, ";") = 0 And InStr(Temp1, Chr(19)) = 0 Then Return Temp1
            Do '实现同级运算
                Lj = True
                Temp1 = 四则运算执行(Temp1, str2) '进入终级运算
                If ERRORTF Then Exit Function
            Loop While InStr(Temp1, "=") <> 0 Or InStr(Temp1, ">") <> 0 Or InStr(Temp1, "<") <> 0 Or InStr(Temp1, "}") <> 0 Or InStr(Temp1, ":") <> 0 Or InStr(Temp1, ";") <> 0 Or InStr(Temp1, Chr(19)) <> 0
        Else
            ' Any other str2 is searched for as literal text, for example "%", which 打开括号 puts in
            ' place of MOD.
            If InStr(Temp1, str2) = 0 Then Return Temp1
            Do '实现同级运算
                Temp1 = 四则运算执行(Temp1, str2) '进入终级运算
                If ERRORTF Then Exit Function
            Loop While InStr(Temp1, str2) <> 0
        End If

        '处理完毕返回
        四则运算 = Temp1
        ' Leaves before the label so that a successful run does not reach the error handler.
        Exit Function
        '出错处理
err15:
        四则运算 = "ERROR#" + Str(Err.Number)
        ' The handler's text keeps the leading space that Str adds, giving "ERROR# n". This
        ' differs from the spaceless "ERROR#n" that 打开括号 builds.
        ERRORN = Err.Number
        ERRORTF = True
    End Function
    ''' <summary>
    ''' Normalises an expression and then hands it to 解括号 again and again while any ")" remains. An
    ''' unmatched "(" left afterwards is error 2. It finally decodes the EA/EB/{ markers and strips
    ''' square brackets.
    ''' </summary>
    Private Function 打开括号(ByVal str1 As String)
        On Error GoTo err15
        Dim Resut1 As String
        '字符或字符串结合前处理
        While InStr(str1, "  ") <> 0
            str1 = Replace(str1, "  ", "")
        End While

        str1 = Replace(str1, "MOD", "%")
        '打开括号运算
        Resut1 = str1
        ' The doubled signs are collapsed with a single pass here. The loops for +- and -+ repeat
        ' until no such pair is left.
        Resut1 = Replace(Resut1, "--", "+") '解除标识运算符同一符号相连
        Resut1 = Replace(Resut1, "``", "")
        Resut1 = Replace(Resut1, "++", "+") '解除标识运算符同一符号相连
        While InStr(Resut1, "+-") <> 0 '处理标识运算符同一符号相连的情况
            Resut1 = Replace(Resut1, "+-", "-")
        End While
        While InStr(Resut1, "-+") <> 0 '处理标识运算符同一符号相连的情况
            Resut1 = Replace(Resut1, "-+", "-")
        End While
        ' Only pairs of backticks are removed, so "```" ends as a single "`".
        While InStr(Resut1, "``") <> 0
            Resut1 = Replace(Resut1, "``", "")
        End While
        While InStr(Resut1, ")") <> 0
            Resut1 = 解括号(Resut1)
            ' The error is rebuilt without the space Str puts in, so ERRORN 5 gives "ERROR#5".
            If ERRORTF Then
                打开括号 = Replace("ERROR#" + Str(ERRORN), " ", "")
                ERRORTF = True
                Exit Function
            End If
        End While
        ' Once no ")" is left, any "(" has no partner. For example, "(1+2" skips the loop above
        ' and ends here with error 2.
        If InStrRev(Resut1, "(") <> 0 Then
            ERRORN = 2
            打开括号 = Replace("ERROR#" + Str(ERRORN), " ", "")
            ERRORTF = True
            Exit Function
        End If
        ' Undoes the exponent renaming done by 四则运算.
        Resut1 = Replace(Resut1, "EA", "E+") '还原E表式的负数
        Resut1 = Replace(Resut1, "EB", "E-") '还原E表式的负数

        Resut1 = Replace(Resut1, "{", "[-")
        ' After "{" goes back to "[-", the brackets are deleted, so "{5]" ends as "-5".
        Resut1 = Replace(Resut1, "[", "")
        Resut1 = Replace(Resut1, "]", "")

        打开括号 = Resut1
        '错误处理
        If InStr(Resut1, Chr(14)) <> 0 Then
            ' The function's value has already been set to Resut1 above, so that text is still
            ' returned. The error 3 is reported only through ERRORTF and ERRORN.
            ERRORTF = True
            ERRORN = 3
            Exit Function
        End If
        Exit Function
' This handler sets ERRORTF but leaves ERRORN as it was.
err15:
        打开括号 = "ERROR#" + Str(Err.Number)
        ERRORTF = True
    End Function
    '七、初始化函数名数组
    Private Sub HSSTRCSH()
        ' Fills FunStr from index 1 to 112 with names in roughly falling order of length, from 14
        ' letters down to 2. ISNUMERIC is stored at index NameLenMax rather than at a literal
        ' index. When Professional is False, the guarded slots are not written here and keep
        ' whatever they held before.
        FunStr(1) = "FORMATDATETIME"
        FunStr(2) = "FORMATCURRENCY"
        FunStr(3) = "FORMATPERCENT"
        FunStr(4) = "FORMATNUMBER"
        FunStr(5) = "WEEKDAYNAME"

        FunStr(6) = "STRREVERSE"
        FunStr(7) = "DATESERIAL"
        FunStr(8) = "TIMESERIAL"
        If Professional Then FunStr(9) = "HARCCOSEC"
        If Professional Then FunStr(10) = "HARCCOTAN"
        FunStr(11) = "PARTITION"
        FunStr(12) = "DATEVALUE"
        FunStr(13) = "MONTHNAME"
        FunStr(14) = "TIMEVALUE"
        FunStr(NameLenMax) = "ISNUMERIC"
        If Professional Then FunStr(16) = "ARCCOSEC"
        If Professional Then FunStr(17) = "ARCCOTAN"
        FunStr(18) = "INSTRREV"
        FunStr(19) = "DATEDIFF"
        FunStr(20) = "DATEPART"
        FunStr(21) = "INPUTBOX"
        If Professional Then FunStr(22) = "HARCSIN"
        If Professional Then FunStr(23) = "HARCCOS"
        If Professional Then FunStr(24) = "HARCTAN"
        If Professional Then FunStr(25) = "HARCSEC"
        FunStr(26) = "QBCOLOR"
        If Professional Then FunStr(27) = "AVERAGE"
        FunStr(28) = "REPLACE"
        FunStr(29) = "STRCOMP"
        FunStr(30) = "DATEADD"
        FunStr(31) = "WEEKDAY"
        If Professional Then FunStr(32) = "HCOTAN"
        If Professional Then FunStr(33) = "COUNTA"
        If Professional Then FunStr(34) = "STDEVP"
        FunStr(35) = "FORMAT"
        If Professional Then FunStr(36) = "ARCCOS"
        FunStr(37) = "SWITCH"
        FunStr(38) = "STRING"
        If Professional Then FunStr(39) = "HCOSEC"
        If Professional Then FunStr(40) = "ARCSEC"
        FunStr(41) = "MINUTE"
        FunStr(42) = "SECOND"
        FunStr(43) = "CHOOSE"
        FunStr(44) = "MSGBOX"
        FunStr(45) = "ISDATE"
        If Professional Then FunStr(46) = "ARCSIN"
        If Professional Then FunStr(47) = "STDEV"
        FunStr(48) = "INSTR"
        FunStr(49) = "LCASE"
        FunStr(50) = "UCASE"
        FunStr(51) = "RIGHT"
        FunStr(52) = "LTRIM"
        FunStr(53) = "RTRIM"
        FunStr(54) = "SPACE"
        If Professional Then FunStr(55) = "COTAN"
        FunStr(56) = "ROUND"
        FunStr(57) = "MONTH"
        FunStr(58) = "TIMER"
        If Professional Then FunStr(59) = "COSEC"
        If Professional Then FunStr(60) = "COUNT"
        FunStr(61) = "TRIM"
        If Professional Then FunStr(62) = "HTAN"
        If Professional Then FunStr(63) = "HSEC"
        FunStr(64) = "DATE"
        FunStr(65) = "HOUR"
        If Professional Then FunStr(66) = "VARP"
        FunStr(67) = "TIME"
        FunStr(68) = "LEFT"
        FunStr(69) = "YEAR"
        FunStr(70) = "IPMT"
        FunStr(71) = "MIRR"
        FunStr(72) = "NPER"
        FunStr(73) = "PPMT"
        FunStr(74) = "RATE"
        If Professional Then FunStr(75) = "HSIN"
        If Professional Then FunStr(76) = "HCOS"
        FunStr(77) = "DAY"
        FunStr(78) = "ABS"
        FunStr(79) = "OCT"
        If Professional Then FunStr(80) = "VAR"
        FunStr(81) = "HEX"
        If Professional Then FunStr(82) = "SEC"
        FunStr(83) = "NOW"
        If Professional Then FunStr(84) = "MAX"
        FunStr(85) = "ASC"
        FunStr(86) = "RND"
        FunStr(87) = "FIX"
        FunStr(88) = "CHR"
        FunStr(89) = "SIN"
        FunStr(90) = "SQR"
        FunStr(91) = "TAN"
        FunStr(92) = "DDB"
        FunStr(93) = "LOG"
        FunStr(94) = "EXP"
        FunStr(95) = "IRR"
        FunStr(96) = "MID"
        FunStr(97) = "COS"
        FunStr(98) = "NPV"
        FunStr(99) = "PMT"
        If Professional Then FunStr(100) = "ATN"
        FunStr(101) = "RGB"
        FunStr(102) = "SLN"
        FunStr(103) = "SYD"
        If Professional Then FunStr(104) = "MIN"
        FunStr(105) = "IIF"
        FunStr(106) = "INT"
        FunStr(107) = "SGN"
        FunStr(108) = "LEN"
        FunStr(109) = "STR"
        FunStr(110) = "VAL"
        FunStr(111) = "FV"
        FunStr(112) = "PV"
    End Sub
    '*******************************************
    '***************** Calculate(X) ************
    '*******************************************
    '此过程为整个类库的总入口
    '*******************************************
    Public Function Calculate(ByVal X As String) As String
        ' Each call first rebuilds the name table and empties everything left by the previous
        ' call: the stack counters go back to -1 and the arrays shrink to one slot.
        Dim HSValue As String
        HSSTRCSH()
        StrN = -1
        DateN = -1
        NumberN = -1
        BLN = 0
        ReDim StrV(0)
        ReDim DateV(0)
        ReDim NumberV(0)
        ReDim BLValue(0)
        ReDim BLName(0)
        ' Input that is already an error string is passed through unchanged.
        If Mid(X, 1, 6) = "ERROR#" Then
            Calculate = X
        Else
            X = 数据提取(X, 0)
            X = UCase(X)
            ' Each substitution swaps one character for one character, so the positions in X and
            ' 数据提取B still match.
            X = Replace(X, "&", Chr(20)) '避免&和AND冲突
            X = Replace(X, Chr(-23646), Chr(34)) '避免全角下的"被特殊处理,还原
            X = Replace(X, "，", ",")
            X = Replace(X, ",", "@") '避免PRINT多表式输出乱码

            数据提取B = UCase(数据提取B)
            数据提取B = Replace(数据提取B, "&", Chr(20)) '避免&和AND冲突
            数据提取B = Replace(数据提取B, Chr(-23646), Chr(34)) '避免全角下的"被特殊处理,还原
            数据提取B = Replace(数据提取B, "，", ",")
            数据提取B = Replace(数据提取B, ",", "@") '避免PRINT多表式输出乱码

            '注释代码处理
            While InStr(X, "'") <> 0
                Dim Pos39, Pos13 As Integer
                Dim Temp1 As String
                ' A comment runs from the apostrophe to the end of the line, or to the end of the
                ' text. Replace also removes every other identical copy of that comment text.
                Pos39 = InStr(X, "'")
                Pos13 = InStr(Pos39, X, Chr(13) + Chr(10))
                If Pos13 = 0 Then Pos13 = Len(X) + 1
                Temp1 = Mid(X, Pos39, Pos13 - Pos39)
                X = Replace(X, Temp1, "")
                数据提取B = Replace(数据提取B, Temp1, "")
            End While
            ' ":" becomes a statement break, so "A=1:B=2" is handled as statements 1 and 2.
            X = Replace(X, ":", Chr(13) + Chr(10))
            ' A line ending in " _" is joined to the next line.
            X = Replace(X, " _" + Chr(13) + Chr(10), "") '处理同行关联语句
            ' The loop below only handles text that ends in CRLF, so a final CRLF is added to make
            ' sure the last statement is processed.
            X = X + Chr(13) + Chr(10)

            数据提取B = Replace(数据提取B, ":", Chr(13) + Chr(10))
            数据提取B = Replace(数据提取B, " _" + Chr(13) + Chr(10), "") '处理同行关联语句
            数据提取B = 数据提取B + Chr(13) + Chr(10)


            Dim HSTemp1 As String
            Dim Pos As Integer
            Dim Str, Str1 As String
            HSTemp1 = ""
            ' Calculate collects the printed lines, and an error overwrites it.
            Calculate = ""
            语句号 = 0
            While InStr(X, Chr(13) + Chr(10)) <> 0
                Pos = InStr(X, Chr(13) + Chr(10))
                HSTemp1 = Trim(Mid(X, 1, Pos - 1)) '去头尾空格
                Dim zxzx As String '含有感叹号或$
                zxzx = Trim(Mid(数据提取B, 1, Pos - 1)) '去头尾空格
                ' Blank lines are skipped and get no number, so 语句号 counts only statements that
                ' hold text.
                If StrComp(HSTemp1, "") <> 0 Then
                    语句号 = 语句号 + 1
                    ' These characters are looked for in 数据提取B, not in X; for example, "PRINT A$"
                    ' gives "ERROR#3,1".
                    If InStr(zxzx, "?") <> 0 Or InStr(zxzx, "$") <> 0 Or InStr(zxzx, "€") <> 0 Then
                        Calculate = "ERROR#3" + "," + Trim(语句号)
                        Exit While
                    End If

                    ' A bare expression is treated as PRINT, so "1+2" is run as "PRINT 1+2".
                    If InStr(HSTemp1, "=") = 0 And InStr(HSTemp1, "PRINT ") = 0 Then HSTemp1 = "PRINT " + HSTemp1 '容错
                    If InStr(HSTemp1, "PRINT ") = 1 Then
                        ' The text from position 6 on starts at the space after PRINT.
                        Str = 最终处理(CalculateLineB(标识附还原(Mid(HSTemp1, 6)))) 'ERROR#,n0 错误信息记录
                        If InStr(HSValue, "(") <> 0 Then
                            HSValue = "ERROR#2"
                        End If
                        ' The first error ends the run. Output from earlier statements is thrown
                        ' away, and the result is the error plus ",k", where k is the statement
                        ' number.
                        If StrComp(Mid(Str, 1, 6), "ERROR#") = 0 Then
                            Calculate = Str + "," + Trim(语句号)
                            Exit While
                        End If
                        Calculate = Calculate + Str + Chr(13) + Chr(10)
                    ElseIf InStr(HSTemp1, "=") <> 0 Then
                        Dim Pos1 As Integer
                        Dim Temp1 As String
                        ' The name is the text before the first "=", so in "A=B=C" the name is "A"
                        ' and "B=C" is evaluated.
                        Temp1 = Mid(HSTemp1, 1, InStr(HSTemp1, "=") - 1)
                        Temp1 = Trim(Temp1)


                        ' Together these checks let through only letters, digits, underscore and
                        ' character codes above 128. For example, "A B=1" fails on the space and
                        ' gives ERROR#15.
                        For Pos1 = 0 To 47
                            If InStr(Temp1, Chr(Pos1)) <> 0 Then
                                Calculate = "ERROR#15" + "," + Trim(语句号)
                                Exit While
                            End If
                        Next

                        For Pos1 = 58 To 64
                            If InStr(Temp1, Chr(Pos1)) <> 0 Then
                                Calculate = "ERROR#15" + "," + Trim(语句号)
                                Exit While
                            End If
                        Next
                        For Pos1 = 91 To 94
                            If InStr(Temp1, Chr(Pos1)) <> 0 Then
                                Calculate = "ERROR#15" + "," + Trim(语句号)
                                Exit While
                            End If
                        Next
                        If InStr(Temp1, "`") <> 0 Then
                            Calculate = "ERROR#15" + "," + Trim(语句号)
                            Exit While
                        End If
                        For Pos1 = 123 To 128
                            If InStr(Temp1, Chr(Pos1)) <> 0 Then
                                Calculate = "ERROR#15" + "," + Trim(语句号)
                                Exit While
                            End If
                        Next

                        Dim HSBzfTemp

                        ' If the first character is a digit or an underscore, stripping those
                        ' leaves "" and the statement gives error 15. An empty name such as "=5"
                        ' also ends here.
                        HSBzfTemp = Mid(Temp1, 1, 1)
                        For Pos1 = 48 To 57 '检测第一字符
                            HSBzfTemp = Replace(HSBzfTemp, Chr(Pos1), "")

                        Next

                        HSBzfTemp = Replace(HSBzfTemp, "_", "") '检测第一字符
                        If HSBzfTemp = "" Then
                            Calculate = "ERROR#15" + "," + Trim(语句号)
                            Exit While
                        End If

                        ' Names longer than BLMax give error 16.
                        If Len(Temp1) > BLMax Then
                            Calculate = "ERROR#16" + "," + Trim(语句号)
                            Exit While
                        End If
                        If 变量名合法性检查(Temp1) = False Then
                            Calculate = "ERROR#15" + "," + Trim(语句号)
                            Exit While
                        End If
                        HSValue = CalculateLineB(标识附还原(Mid(HSTemp1, InStr(HSTemp1, "=") + 1))) 'ERROR#,n0 错误信息记录
                        ' A "(" that is still in the evaluated text is treated as an unmatched
                        ' bracket, error 2.
                        If InStr(HSValue, "(") <> 0 Then
                            HSValue = "ERROR#2"
                        End If
                        If StrComp(Mid(HSValue, 1, 6), "ERROR#") = 0 Then
                            ' Line breaks are removed from the error text so that the result stays
                            ' on one line before ",k" is added.
                            Calculate = Replace(HSValue, Chr(13) + Chr(10), "") + "," + Trim(语句号)
                            Exit While
                        End If
                        Dim FindTemp1 As Boolean
                        Dim Pos2 As Integer
                        FindTemp1 = False '检测变量是否定义
                        ' Slot 0 is never filled here, because the first new name goes to slot 1.
                        ' There is no early exit, so the last match wins, but a name that matches
                        ' is updated rather than added again, so each name appears once.
                        If BLN > 0 Then
                            For Pos1 = 0 To BLN
                                If StrComp(BLName(Pos1), Temp1) = 0 Then
                                    FindTemp1 = True
                                    Pos2 = Pos1
                                End If
                            Next
                        End If
                        If FindTemp1 = True Then
                            BLValue(Pos2) = HSValue
                        Else
                            ' Both arrays grow by one slot and keep their contents, so names and
                            ' values stay paired by index.
                            BLN = BLN + 1
                            ReDim Preserve BLValue(BLN)
                            ReDim Preserve BLName(BLN)
                            BLName(BLN) = Temp1
                            BLValue(BLN) = HSValue
                        End If
                    Else
                        ' This is reached when "PRINT " is present but not at the start and there
                        ' is no "=", for example "X PRINT 5", which gives ERROR#17.
                        If StrComp(HSTemp1, "") <> 0 Then '加入容错机制
                            Calculate = "ERROR#17" + "," + Trim(语句号)
                            Exit While
                        End If
                    End If
                End If
                ' Both strings move past the statement and its CRLF by the same amount.
                X = Mid(X, Pos + 2)
                数据提取B = Mid(数据提取B, Pos + 2)
            End While
        End If
        X = Calculate
        ' Removes the CRLF after the last printed line. For an empty result InStrRev gives 0 while
        ' Len - 1 is -1, so nothing is cut.
        If InStrRev(X, Chr(13) + Chr(10)) = Len(X) - 1 Then
            X = Mid(X, 1, Len(X) - 2)
        End If
        Return X
    End Function

End Class
