' Evaluates the innermost parenthesised group of an encoded expression string and splices the
' result back into the string. It finds the first ")" and the last "(" before it, reduces the
' group's text through a fixed sequence of 四则运算 operator passes, and then splits the result on "@"
' into the arguments in M. When the fixed-width name in front of the "(" matches a built-in, it
' computes that function. Numbers, strings and dates are stored in NumberV, StrV and DateV and
' passed on as index tokens ending in "€", "$" or "?". Errors are reported through ERRORTF and
' ERRORN, which callers must check after each call.
Partial Public Class Calculator
    Private Function 解括号(ByVal [str1] As String) As Object
        ' JD is advanced on every call and wraps to 0 when it reaches 5, so it only ever holds 0
        ' to 4 after this line.
        JD = JD + 1: If JD = 5 Then JD = 0
        ' Any runtime error below, such as a failed CDbl, an array index out of range or a bad
        ' argument to a date function, jumps to label 100, which returns an "ERROR#" string
        ' instead of raising.
        On Error GoTo 100
        Dim strA As String, strB As String, strC As String, Temp As String, Temp2 As String
        Dim Temp1 As String, i As Integer, str2 As String, str3 As String, j As Integer, g As Integer
        Dim g2 As Object
        Dim Temp7 As String = "", StrName As String
        Dim a As Double
        Dim m1, n, k, k1, k2, k3, k4, k5 As Integer
        Dim c As Object
        Dim ii As Integer
        Dim strU, strU1 As String
        Dim t As Object
        Dim s As Double

        ' k1 is the first ")" and k2 is the last "(" before it, so the pair always encloses an
        ' innermost group. Example: for "2*(3+(4-1))", k1=10 and k2=6, giving Temp1 = "4-1".
        k1 = InStr([str1], ")")
        Temp = Mid$([str1], 1, k1)
        k2 = InStrRev(Temp, "(")
        ' A ")" with no "(" before it is reported as error 1.
        If k2 = 0 Then
            ERRORN = 1
            解括号 = "ERROR#" & Str(ERRORN)
            ERRORTF = True
            Exit Function
        End If
        Temp1 = Mid$([str1], k2 + 1, k1 - k2 - 1)
        ' Each InStrRev returns 0 when its operator-plus-backtick pair is absent, so the sum is
        ' non-zero exactly when at least one such pair occurs in the group.
        j = InStrRev(Temp1, "^`") + InStrRev(Temp1, "*`") + InStrRev(Temp1, "/`") + InStrRev(Temp1, "\`") + InStrRev(Temp1, "%`") + InStrRev(Temp1, "+`") + InStrRev(Temp1, "-`") + InStrRev(Temp1, "=`") + InStrRev(Temp1, ">`") + InStrRev(Temp1, "<`") + InStrRev(Temp1, ":`") + InStrRev(Temp1, ";`")
        If j <> 0 Then
            ' n is the last backtick, and m1 starts at Len+1, meaning "to the end of the group",
            ' until a closer "&", "!" or "|" after n replaces it.
            n = InStrRev(Temp1, "`")
            k = InStr(n + 1, Temp1, "&")
            k3 = InStr(n + 1, Temp1, "!")
            k4 = InStr(n + 1, Temp1, "|")
            m1 = Len(Temp1) + 1
            If k < m1 And k > n Then m1 = k
            If k3 < m1 And k3 > n Then m1 = k3
            If k4 < m1 And k4 > n Then m1 = k4
            If m1 > n Then
                ' The text after the last backtick, up to the first "&", "!" or "|" after it, is
                ' wrapped as "(`...)". Example: "a+`b&c" becomes "(a+(`b)&c)". InStr returns 0
                ' when a mark is absent, so the "> n" tests ignore missing marks.
                Temp1 = Mid$(Temp1, 1, n - 1) & "(`" & Mid$(Temp1, n + 1, m1 - n - 1) & ")" & Mid$(Temp1, m1)
            Else
                ' With no "&", "!" or "|" after the backtick, everything after it is wrapped as
                ' "(`...)".
                Temp1 = Mid$(Temp1, 1, n - 1) & "(`" & Mid$(Temp1, n + 1) & ")"
            End If
            ' The group is returned rewritten and still in brackets rather than evaluated, so
            ' nothing from [str1] outside the group appears in the result.
            Temp1 = "(" & Temp1 & ")"
            解括号 = Temp1
            Exit Function '为了减少针对数组的操作，而去掉等号两边及逗号的括号，说明以此为参数的运算级别高于“#”
        End If
        ' The passes run from the tightest-binding operator class to the loosest, and each pass
        ' works on the previous pass's output, so reordering them changes precedence. Each check
        ' stops at the first pass that sets ERRORTF, leaving the function's value unset.
        Temp1 = 四则运算(Temp1, ChrW(20))
        If ERRORTF = True Then Exit Function
        Temp1 = 四则运算(Temp1, "^")           '幂
        If ERRORTF = True Then Exit Function
        Temp1 = 四则运算(Temp1, "*/")            '乘、除
        If ERRORTF = True Then Exit Function
        Temp1 = 四则运算(Temp1, "\")           '整除
        If ERRORTF = True Then Exit Function
        Temp1 = 四则运算(Temp1, "%")           '求余数
        If ERRORTF = True Then Exit Function
        Temp1 = 四则运算(Temp1, "+-")            '加、减
        If ERRORTF = True Then Exit Function
        Temp1 = 四则运算(Temp1, "比较")          '比较 = < >
        If ERRORTF = True Then Exit Function
        Temp1 = 四则运算(Temp1, "`")           '空
        If ERRORTF = True Then Exit Function
        Temp1 = 四则运算(Temp1, "&")           '连接
        If ERRORTF = True Then Exit Function
        Temp1 = 四则运算(Temp1, ChrW(20))         '与
        If ERRORTF = True Then Exit Function
        Temp1 = 四则运算(Temp1, "|")          '或
        If ERRORTF = True Then Exit Function
        Temp1 = 四则运算(Temp1, "!")          '非
        If ERRORTF = True Then Exit Function
        ' The group result is unwrapped: "{" becomes "[-" before all square brackets are dropped,
        ' and the EA/EB markers turn back into E+/E- exponents. The reverse substitutions at the
        ' end re-encode these for the outer string.
        Temp1 = Replace(Temp1, "{", "[-")
        Temp1 = Replace(Temp1, "[", "")
        Temp1 = Replace(Temp1, "]", "")
        Temp1 = Replace(Temp1, "EA", "E+")
        Temp1 = Replace(Temp1, "EB", "E-")
        '----------------------------这以上的计算不需调整HS------------------------
        HS = False
        ' The function name is read as exactly NameLenMax characters immediately before the "(".
        ' It is compared against NTN(...) values, so names are matched in that fixed-width form. A
        ' "(" too close to the start of the string cannot have a name.
        If k2 > NameLenMax Then
            Temp7 = Mid$([str1], k2 - NameLenMax, NameLenMax)
        Else
            Temp7 = ""
            HS = False
        End If
        ' An "@"-separated list inside a plain bracket with no name sets error 4, but execution
        ' continues.
        If Temp7 = "" And InStr(Temp1, "@") <> 0 Then
            ERRORTF = True
            ERRORN = 4
        End If
        ' An empty group is allowed only after one of the listed names. Any other empty bracket is
        ' error 10.
        If Temp7 <> NTN("TIME") And Temp7 <> NTN("TIMER") And Temp7 <> NTN("RND") And Temp7 <> NTN("NOW") And Temp7 <> NTN("DATE") And Temp7 <> NTN("COUNTA") And Temp7 <> NTN("COUNT") AndAlso Temp1 = "" Then
            ERRORTF = True : ERRORN = 10 : Exit Function
        End If
        ' n counts the "@" separators, so it is the index of the last argument. Example: "x@y@z"
        ' gives n = 2, that is, three arguments.
        n = 0
        Temp2 = ""
        g2 = ""
        Temp2 = Temp1
        Do While InStr(Temp2, "@") <> 0
            Temp2 = Mid$(Temp2, InStr(Temp2, "@") + 1)
            n = n + 1
        Loop
        ReDim M(n)
        Temp2 = Temp1
        ' Splits the text into M(0..n). Each argument that is a plain number, and not already a
        ' "$", "?" or "€" token, is appended to NumberV and replaced by its index token. Example:
        ' if NumberN was 4, "7" becomes " 5€", with the leading space coming from Str.
        For k = 0 To n
            M(k) = Temp2
            If InStr(Temp2, "@") = 0 Then M(k) = Temp2 Else M(k) = Mid$(Temp2, 1, InStr(Temp2, "@") - 1)
            Temp2 = Mid$(Temp2, InStr(Temp2, "@") + 1)
            If InStr(M(k), "$") = 0 And InStr(M(k), "?") = 0 And InStr(M(k), "€") = 0 And IsNumeric(M(k)) Then NumberN = NumberN + 1 : ReDim Preserve NumberV(NumberN) : NumberV(NumberN) = M(k) : M(k) = Str(NumberN) & "€"
        Next
        If Temp7 <> "" Then
            Do While InStr(Temp2, "@") <> 0
                Temp2 = Mid$(Temp2, InStr(Temp2, "@") + 1)
                n = n + 1
            Loop
            ReDim M(n)
            Temp2 = Temp1
            For k = 0 To n
                If InStr(Temp2, "@") = 0 Then M(k) = Temp2 Else M(k) = Mid$(Temp2, 1, InStr(Temp2, "@") - 1)
                Temp2 = Mid$(Temp2, InStr(Temp2, "@") + 1)
            Next
            ' The first argument is the default result when a function case does not assign g2.
            g2 = M(0)
            Select Case Temp7
                Case NTN("MSGBOX")
                    HS = True
                    ' MSGBOX takes one to three arguments. More is error 5, and a trailing empty
                    ' argument is error 14. An empty second argument defaults to "0" when a third
                    ' is present.
                    If n > 2 Then
                        ERRORTF = True : ERRORN = 5 : Exit Function
                    ElseIf M(n) = "" Then
                        ERRORTF = True : ERRORN = 14 : Exit Function
                    Else
                        If n > 1 Then If M(1) = "" Then M(1) = "0"
                        ' Every argument index is passed to 解括号辅助 before the values in M are used.
                        For k = 0 To n
                            解括号辅助(k)
                        Next
                        If n = 2 Then
                            g2 = MsgBox(M(0), M(1), M(2))
                        ElseIf n = 1 Then
                            g2 = MsgBox(M(0), M(1))
                        Else
                            g2 = MsgBox(M(0))
                        End If
                    End If
                Case NTN("DATEDIFF")
                    HS = True
                    ' DATEDIFF needs three to five arguments, and the first three must be
                    ' non-empty. Missing or empty later arguments become "1", and M is padded to
                    ' five entries. Example: three arguments give M(3) = M(4) = "1".
                    If n < 2 Then ERRORTF = True : ERRORN = 10 : Exit Function
                    If n > 4 Then ERRORTF = True : ERRORN = 5 : Exit Function
                    If M(n) = "" Then ERRORTF = True : ERRORN = 14 : Exit Function
                    For k = 0 To n
                        If M(k) = "" And k < 3 Then ERRORTF = True : ERRORN = 10 : Exit Function
                        If M(k) = "" Then M(k) = "1"
                        解括号辅助(k)
                    Next
                    If n < 4 Then
                        For k = n + 1 To 4
                            ReDim Preserve M(k)
                            n = n + 1
                            M(k) = "1"
                        Next
                    End If
                    g2 = DateDiff(CStr(M(0)), M(1), M(2), M(3), M(4))
                Case NTN("PARTITION")
                    HS = True
                    ' PARTITION rejects more than four arguments and any empty one. Its string
                    ' result is stored in StrV and passed on as a "$" token.
                    If n > 3 Then
                        ERRORTF = True : ERRORN = 5 : Exit Function
                    ElseIf M(n) = "" Then
                        ERRORTF = True : ERRORN = 14 : Exit Function
                    Else
                        For k = 0 To n
                            If M(k) = "" Then
                                ERRORTF = True : ERRORN = 10 : Exit Function
                            Else
                                解括号辅助(k)
                            End If
                        Next
                        g2 = Partition(M(0), M(1), M(2), M(3))
                        StrN = StrN + 1 : ReDim Preserve StrV(StrN) : StrV(StrN) = g2 : g2 = Trim$(Str$(StrN)) & "$"
                    End If
                Case NTN("DATEPART")
                    HS = True
                    ' DATEPART needs two to four arguments, the first two non-empty. Missing or
                    ' empty ones become "1", and M is padded to four entries before the call.
                    If n < 1 Then ERRORTF = True : ERRORN = 10 : Exit Function
                    If n > 3 Then ERRORTF = True : ERRORN = 5 : Exit Function
                    If M(n) = "" Then ERRORTF = True : ERRORN = 14 : Exit Function
                    For k = 0 To n
                        If M(k) = "" And k < 2 Then ERRORTF = True : ERRORN = 10 : Exit Function
                        If M(k) = "" Then M(k) = "1"
                        解括号辅助(k)
                    Next
                    If n < 3 Then
                        For k = n + 1 To 3
                            ReDim Preserve M(k)
                            n = n + 1
                            M(k) = "1"
                        Next
                    End If
                    g2 = DatePart(CStr(M(0)), M(1), M(2), M(3))
                Case NTN("DATEADD"), NTN("DATESERIAL")
                    HS = True
                    ' DATEADD and DATESERIAL need exactly three non-empty arguments. Their date
                    ' result is stored in DateV and replaced by a "?" token.
                    If n > 2 Then
                        ERRORTF = True : ERRORN = 5 : Exit Function
                    ElseIf n < 2 Then
                        ERRORTF = True : ERRORN = 10 : Exit Function
                    Else
                        For k = 0 To 2
                            If M(k) = "" Then ERRORTF = True : ERRORN = 10 : Exit Function
                            解括号辅助(k)
                        Next
                        Select Case Temp7
                            Case NTN("DATEADD")
                                g2 = DateAdd(CStr(M(0)), M(1), M(2))
                            Case NTN("DATESERIAL")
                                g2 = DateSerial(M(0), M(1), M(2))
                        End Select
                        DateN = DateN + 1 : ReDim Preserve DateV(DateN) : DateV(DateN) = g2 : g2 = Trim$(Str$(DateN)) & "?"
                    End If
                Case NTN("CHOOSE")
                    HS = True
                    ' CHOOSE uses M(0) as a 1-based index into the remaining arguments and returns
                    ' the chosen argument's text unchanged. Example: for "2@a@b", n=2, c=2 and
                    ' g2="b". An index outside 1..n, or an empty chosen argument, is error 5.
                    If n < 1 Then
                        ERRORTF = True : ERRORN = 10 : Exit Function
                    ElseIf M(0) = "" Or M(1) = "" Then
                        ERRORTF = True : ERRORN = 10 : Exit Function
                    ElseIf M(n) = "" Then
                        ERRORTF = True : ERRORN = 14 : Exit Function
                    Else
                        c = M(0)
                        If CDbl(c) >= n + 1 Or CDbl(c) < 1 Or M(CInt(c)) = "" Then ERRORN = 5 : ERRORTF = True : Exit Function
                        g2 = M(CInt(c))
                    End If
                Case NTN("SIN"), NTN("COS"), NTN("ABS"), NTN("ATN"), NTN("EXP"), NTN("FIX"), NTN("INT"), NTN("LOG"), NTN("RND"), NTN("SGN"), NTN("SQR"), NTN("TAN"), NTN("SEC"), NTN("COSEC"), NTN("COTAN"), NTN("ARCSIN"), NTN("ARCCOS"), NTN("ARCSEC"), NTN("ARCCOSEC"), NTN("ARCCOTAN"), NTN("HSIN"), NTN("HCOS"), NTN("HTAN"), NTN("HSEC"), NTN("HCOSEC"), NTN("HCOTAN"), NTN("HARCSIN"), NTN("HARCCOS"), NTN("HARCTAN"), NTN("HARCSEC"), NTN("HARCCOSEC"), NTN("HARCCOTAN"), NTN("QBCOLOR"), NTN("ISDATE"), NTN("ISNUMERIC"), NTN("VAL")
                    HS = True
                    ' These functions take exactly one argument. A "?", "€" or "$" token is
                    ' resolved to its stored value by dropping the final mark and using the rest
                    ' as the array index.
                    If n > 0 Then
                        ERRORTF = True : ERRORN = 5 : Exit Function
                    ElseIf InStr(M(0), "?") <> 0 Then
                        c = DateV(Val(Left$(M(0), Len(M(0)) - 1)))
                    ElseIf InStr(M(0), "€") <> 0 Then
                        c = NumberV(Val(Left$(M(0), Len(M(0)) - 1)))
                    ElseIf InStr(M(0), "$") <> 0 Then
                        c = StrV(Val(Left$(M(0), Len(M(0)) - 1)))
                    Else
                        c = M(0)
                    End If
                    ' ISDATE, ISNUMERIC and VAL receive the value unconverted. All the others
                    ' assign it to the Double s, which keeps its default of 0 when the argument is
                    ' empty.
                    Select Case Temp7
                        Case NTN("ISDATE"), NTN("ISNUMERIC"), NTN("VAL")
                            t = c
                        Case Else
                            If M(0) <> "" Then s = c
                    End Select
                    Select Case Temp7
                        Case NTN("QBCOLOR") : g2 = QBColor(s)
                        Case NTN("ISDATE") : g2 = IsDate(t)
                        Case NTN("ISNUMERIC") : g2 = IsNumeric(t)
                        Case NTN("VAL") : g2 = Val(t)
                        Case NTN("SIN") : g2 = Math.Sin(s)
                        Case NTN("COS") : g2 = Math.Cos(s)
                        Case NTN("ABS") : g2 = Math.Abs(s)
                        Case NTN("ATN") : g2 = Math.Atan(s)
                        Case NTN("EXP") : g2 = Math.Exp(s)
                        Case NTN("FIX") : g2 = Fix(s)
                        Case NTN("INT") : g2 = Int(s)
                        Case NTN("LOG") : g2 = Math.Log(s)
                        Case NTN("RND")
                            ' With an empty argument RND is called without a seed value.
                            If c <> "" Then g2 = Rnd(s) Else g2 = Rnd()
                        Case NTN("SGN") : g2 = Math.Sign(s)
                        Case NTN("SQR") : g2 = Math.Sqrt(s)
                        Case NTN("TAN") : g2 = Math.Tan(s)
                        ' The reciprocal, inverse and hyperbolic functions are built only from
                        ' Sin, Cos, Tan, Atan, Exp, Log and Sqrt on s, so undefined inputs surface
                        ' as whatever these .NET Math calls return.
                        Case NTN("SEC") : g2 = 1 / Math.Cos(s)
                        Case NTN("COSEC") : g2 = 1 / Math.Sin(s)
                        Case NTN("COTAN") : g2 = 1 / Math.Tan(s)
                        Case NTN("ARCSIN") : g2 = Math.Atan(s / Math.Sqrt(-s * s + 1))
                        Case NTN("ARCCOS") : g2 = Math.Atan(-s / Math.Sqrt(-s * s + 1)) + 2 * Math.Atan(1)
                        Case NTN("ARCSEC") : g2 = Math.Atan(s / Math.Sqrt(s * s - 1)) + Math.Sign(s - 1) * (2 * Math.Atan(1))
                        Case NTN("ARCCOSEC") : g2 = Math.Atan(s / Math.Sqrt(s * s - 1)) + (Math.Sign(s) - 1) * (2 * Math.Atan(1))
                        Case NTN("ARCCOTAN") : g2 = Math.Atan(s) + 2 * Math.Atan(1)
                        Case NTN("HSIN") : g2 = (Math.Exp(s) - Math.Exp(-s)) / 2
                        Case NTN("HCOS") : g2 = (Math.Exp(s) + Math.Exp(-s)) / 2
                        Case NTN("HTAN") : g2 = (Math.Exp(s) - Math.Exp(-s)) / (Math.Exp(s) + Math.Exp(-s))
                        Case NTN("HSEC") : g2 = 2 / (Math.Exp(s) + Math.Exp(-s))
                        Case NTN("HCOSEC") : g2 = 2 / (Math.Exp(s) - Math.Exp(-s))
                        Case NTN("HCOTAN") : g2 = (Math.Exp(s) + Math.Exp(-s)) / (Math.Exp(s) - Math.Exp(-s))
                        Case NTN("HARCSIN") : g2 = Math.Log(s + Math.Sqrt(s * s + 1))
                        Case NTN("HARCCOS") : g2 = Math.Log(s + Math.Sqrt(s * s - 1))
                        Case NTN("HARCTAN") : g2 = Math.Log((1 + s) / (1 - s)) / 2
                        Case NTN("HARCSEC") : g2 = Math.Log((Math.Sqrt(-s * s + 1) + 1) / s)
                        Case NTN("HARCCOSEC") : g2 = Math.Log((Math.Sign(s) * Math.Sqrt(s * s + 1) + 1) / s)
                        Case NTN("HARCCOTAN") : g2 = Math.Log((s + 1) / (s - 1)) / 2
                    End Select
                Case NTN("DATEVALUE"), NTN("CHR"), NTN("ASC"), NTN("HEX"), NTN("OCT")
                    HS = True
                    ' DATEVALUE, CHR, ASC, HEX and OCT also take exactly one argument and resolve
                    ' tokens the same way. Date and string results are stored and tokenised, while
                    ' ASC returns a plain number.
                    If n > 0 Then
                        ERRORTF = True : ERRORN = 5 : Exit Function
                    ElseIf InStr(M(0), "?") <> 0 Then
                        c = DateV(Val(Left$(M(0), Len(M(0)) - 1)))
                    ElseIf InStr(M(0), "€") <> 0 Then
                        c = NumberV(Val(Left$(M(0), Len(M(0)) - 1)))
                    ElseIf InStr(M(0), "$") <> 0 Then
                        c = StrV(Val(Left$(M(0), Len(M(0)) - 1)))
                    Else
                        c = M(0)
                    End If
                    Select Case Temp7
                        Case NTN("DATEVALUE")
                            g2 = DateValue(c) : DateN = DateN + 1 : ReDim Preserve DateV(DateN) : DateV(DateN) = g2 : g2 = Trim$(Str$(DateN)) & "?"
                        Case NTN("CHR")
                            g2 = Chr(c) : StrN = StrN + 1 : ReDim Preserve StrV(StrN) : StrV(StrN) = g2 : g2 = Trim$(Str$(StrN)) & "$"
                        Case NTN("OCT")
                            g2 = Oct(c) : StrN = StrN + 1 : ReDim Preserve StrV(StrN) : StrV(StrN) = g2 : g2 = Trim$(Str$(StrN)) & "$"
                        Case NTN("HEX")
                            g2 = Hex(c) : StrN = StrN + 1 : ReDim Preserve StrV(StrN) : StrV(StrN) = g2 : g2 = Trim$(Str$(StrN)) & "$"
                        Case NTN("ASC")
                            g2 = Asc(CStr(c))
                    End Select
                Case NTN("DATE"), NTN("NOW"), NTN("TIME"), NTN("TIMER")
                    HS = True
                    ' DATE, NOW, TIME and TIMER accept no arguments. All but TIMER store their
                    ' result in DateV. TIMER's numeric result is left for the numeric check below.
                    If M(0) <> "" Or n > 0 Then ERRORN = 5 : ERRORTF = True : Exit Function
                    Select Case Temp7
                        Case NTN("DATE") : g2 = Today
                        Case NTN("NOW") : g2 = Now
                        Case NTN("TIME") : g2 = TimeOfDay
                        Case NTN("TIMER") : g2 = Timer
                    End Select
                    If Temp7 <> NTN("TIMER") Then
                        DateN = DateN + 1 : ReDim Preserve DateV(DateN) : DateV(DateN) = g2 : g2 = Trim$(Str$(DateN)) & "?"
                    End If
                Case Else
                    ' Names not handled here go to 解括号001, and HS is not set in this function for
                    ' that path.
                    g2 = 解括号001(n, Temp1, Temp7)
            End Select
            If HS = True Then
                Temp1 = g2
            End If
        End If
        ' A numeric result is stored in NumberV and replaced by a "€" token, so the outer string
        ' carries only the index.
        If InStr(Temp1, "$") = 0 And InStr(Temp1, "?") = 0 And InStr(Temp1, "€") = 0 And IsNumeric(Temp1) Then
            NumberN = NumberN + 1
            ReDim Preserve NumberV(NumberN)
            NumberV(NumberN) = CDbl(Temp1)
            Temp1 = Str$(NumberN) & "€"
        End If
        ' A result that still begins with "-" gets a new NumberV entry holding the negation of the
        ' entry just before it, and Temp1 becomes that new entry's token.
        If InStr(Temp1, "-") = 1 Then
            NumberN = NumberN + 1
            Temp1 = Str$(NumberN) & "€"
            ReDim Preserve NumberV(NumberN)
            NumberV(NumberN) = -NumberV(NumberN - 1)
        End If
        If HS = True Then
            解括号 = Mid$([str1], 1, k2 - 1 - NameLenMax) & "[" & Temp1 & "]" & Mid$([str1], k1 + 1)
        Else
            解括号 = Mid$([str1], 1, k2 - 1) & "[" & Temp1 & "]" & Mid$([str1], k1 + 1)
        End If

        解括号 = Replace(解括号, "[-", "{")
        解括号 = Replace(解括号, "{-", "[")
        解括号 = Replace(解括号, "", "[")
        解括号 = Replace(解括号, "", "]")
        解括号 = Replace(解括号, "E+", "EA")
        解括号 = Replace(解括号, "E-", "EB")
        ' Exit Function keeps the success path from running into the error handler.
        Exit Function
100:
        ' The error handler reports Err.Number as ERRORN and returns it as "ERROR#" followed by
        ' Str's leading space and the number.
        ERRORN = Err.Number
        解括号 = "ERROR#" & Str(Err.Number)
        ERRORTF = True
    End Function
End Class
