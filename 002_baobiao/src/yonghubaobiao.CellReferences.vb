' Collects the cell references a report formula depends on, maps column letters to numbers and
' back, and evaluates arithmetic text. get函数中引用单元格 strips nested parentheses one group per pass:
' plain sub-expressions go to Getyinyong公式中引用的单元格, nested calls go back into itself, and at the
' end a single known function such as sum, round, if, ifstr, gettabcell or ddgjz has its arguments
' read through GetNew函数中的值. Results from every level are joined with commas into one string. The
' character tests in pd判断数值公式括号 and sz数值1 drive both the formula scanner and getRC, which splits
' an address such as AB12 into row and column using ExcelModetoint. js计算文本 passes an expression to
' b_CSEC.Calculate and tidies the numeric result.
Imports System.Data.OleDb
Imports TongYong.MySet
Imports gl.setvalue
Imports TongYong.ExcelQuanJu
Imports fuzhu.FunctionValue
Imports JiBenXinXi
Partial Public Class yonghubaobiao
    ''' <summary>
    ''' Returns the referenced cells as one comma-joined string, built in the function's own result
    ''' variable. Example "sum(A1,round(B2,2))": the second "(" is at 13 and is preceded by "d", so
    ''' the name is a nested call. The call "round(B2,2)" is handled recursively and then cut out,
    ''' leaving "sum(A1,)". A further recursive pass handles that string through the sum case.
    ''' </summary>
    Private Function get函数中引用单元格(ByVal hs As String) As String
        hs = Trim(hs)
        Dim get公式 As String
        Dim kskh, jskh, kh, k, n, zkh As Integer
        If hs <> "" Then
            ' Counts every "(" in the text, and records in kskh the position of the second one,
            ' where kh first reaches 2.
            For k = 1 To hs.Length
                get公式 = Mid$(hs, k, 1)
                If get公式 = "(" Then kh = kh + 1
                If kh = 2 Then
                    If kskh = 0 Then kskh = k
                End If
            Next
            ' With two or more opening parentheses, only the group that starts at the second "("
            ' is handled in this pass. The remaining text is handled by the recursive call near
            ' the end.
            If kh > 1 Then
                ' "((" means the inner group is a bare sub-expression, so its references come
                ' straight from Getyinyong公式中引用的单元格.
                If Mid$(hs, kskh - 1, 1) = "(" Then
                    For k = kskh To hs.Length
                        If Mid$(hs, k, 1) = "(" Then
                            n = n + 1
                        ElseIf Mid$(hs, k, 1) = ")" Then
                            n = n - 1
                        End If
                        If n = 0 Then
                            Dim bszz As String
                            ' k is the matching ")", so the substring includes both parentheses of
                            ' the group.
                            bszz = Getyinyong公式中引用的单元格(Mid$(hs, kskh, k - kskh + 1))
                            If bszz <> "" Then
                                If get函数中引用单元格 = "" Then
                                    get函数中引用单元格 = bszz
                                Else
                                    get函数中引用单元格 = get函数中引用单元格 + "," + bszz
                                End If
                            End If
                            ' The group is replaced by "0" rather than removed, so the operators
                            ' around it still form a valid expression for the next pass.
                            hs = GetNewText替换字符(hs, kskh, k, "0")
                            Exit For
                        End If
                    Next
                ElseIf pd判断数值公式括号(Mid$(hs, kskh - 1, 1), False, True, False, True) Then
                    For k = kskh To hs.Length
                        If Mid$(hs, k, 1) = "(" Then
                            jskh = jskh + 1
                        ElseIf Mid$(hs, k, 1) = ")" Then
                            jskh = jskh - 1
                        End If
                        If jskh = 0 Then
                            Dim bszz As String
                            bszz = Getyinyong公式中引用的单元格(Mid$(hs, kskh, k - kskh + 1))
                            If bszz <> "" Then
                                If get函数中引用单元格 = "" Then
                                    get函数中引用单元格 = bszz
                                Else
                                    get函数中引用单元格 = get函数中引用单元格 + "," + bszz
                                End If
                            End If
                            hs = GetNewText替换字符(hs, kskh, k, "0")
                            Exit For
                        End If
                    Next
                Else
                    ' Otherwise a function name sits before the second "(". The scan walks back to
                    ' the nearest operator, parenthesis or comma and sets n to the first letter of
                    ' the name. The first "(" always lies before kskh, so this scan always stops.
                    For k = kskh - 1 To 1 Step -1
                        If pd判断数值公式括号(Mid$(hs, k, 1), False, True, True, False) Or Mid$(hs, k, 1) = "," Then
                            n = k + 1
                            Exit For
                        End If
                    Next
                    ' Finds the ")" that closes the nested call. If it is never closed, jskh stays
                    ' 0 and the whole result becomes "".
                    For k = kskh To hs.Length
                        If Mid$(hs, k, 1) = "(" Then
                            zkh = zkh + 1
                        End If
                        If Mid$(hs, k, 1) = ")" Then
                            zkh = zkh - 1
                        End If
                        If zkh = 0 Then
                            jskh = k
                            Exit For
                        End If
                    Next
                    ' The nested call, name included, is resolved recursively. It is then cut out
                    ' of hs without a placeholder.
                    If jskh > 0 Then
                        If get函数中引用单元格 = "" Then
                            get函数中引用单元格 = get函数中引用单元格(Mid$(hs, n, jskh - n + 1))
                        Else
                            get函数中引用单元格 = get函数中引用单元格 + "," + get函数中引用单元格(Mid$(hs, n, jskh - n + 1))
                        End If
                        If jskh < hs.Length Then
                            hs = Mid$(hs, 1, n - 1) + Mid$(hs, jskh + 1, hs.Length - jskh)
                        Else
                            hs = Mid$(hs, 1, n - 1)
                        End If
                    Else
                        Return ""
                    End If
                End If
            Else
                ' With at most one "(", the text is either a single function call or a plain
                ' expression. A plain expression has no function name and goes directly to
                ' Getyinyong公式中引用的单元格.
                Dim s函数值 As String
                s函数值 = Get函数名称(hs)
                If s函数值 = "" And hs <> "" Then
                    Dim dzhi As String
                    dzhi = Getyinyong公式中引用的单元格(hs)
                    If dzhi <> "" Then
                        If get函数中引用单元格 = "" Then
                            get函数中引用单元格 = dzhi
                        Else
                            get函数中引用单元格 = get函数中引用单元格 + "," + dzhi
                        End If
                    End If
                End If
                ' Function names match case-insensitively. An unknown name adds nothing beyond
                ' what the plain-expression step already found.
                Select Case s函数值.ToLower
                    ' For getcell, the raw argument text becomes the whole result, replacing
                    ' anything gathered so far.
                    Case "getcell"
                        Dim bszz As String
                        bszz = GetNew函数中的值(hs)
                        If bszz <> "" Then
                            get函数中引用单元格 = bszz
                            Exit Function
                        End If
                    ' Each argument piece, as many as gllei.ts.ZuShu reports, is scanned
                    ' separately.
                    Case "sum"
                        Dim bszz As String
                        bszz = GetNew函数中的值(hs)
                        If bszz <> "" Then
                            Dim m As Integer
                            m = gllei.ts.ZuShu(bszz)
                            For k = 1 To m
                                Dim zzzz As String
                                zzzz = gllei.ts.QuShu(bszz, k)
                                If get函数中引用单元格 = "" Then
                                    get函数中引用单元格 = Getyinyong公式中引用的单元格(zzzz)
                                Else
                                    get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(zzzz)
                                End If
                            Next
                        End If
                    ' Piece 2 is scanned before piece 1, so the references of the second argument
                    ' come first in the list.
                    Case "round"
                        Dim bszz As String
                        bszz = GetNew函数中的值(hs)
                        If bszz <> "" Then
                            If get函数中引用单元格 = "" Then
                                get函数中引用单元格 = Getyinyong公式中引用的单元格(gllei.ts.QuShu(bszz, 2))
                            Else
                                get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(gllei.ts.QuShu(bszz, 2))
                            End If
                            If get函数中引用单元格 = "" Then
                                get函数中引用单元格 = Getyinyong公式中引用的单元格(gllei.ts.QuShu(bszz, 1))
                            Else
                                get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(gllei.ts.QuShu(bszz, 1))
                            End If
                        End If
                    ' gettabcell contributes its second argument only while bxTianChong填充时 is set.
                    ' Otherwise it adds nothing.
                    Case "gettabcell"
                        If bxTianChong填充时 Then
                            Dim bszz As String
                            bszz = GetNew函数中的值(hs)
                            If bszz <> "" Then
                                Dim xxddws As String
                                xxddws = gllei.ts.QuShu(bszz, 2)
                                If xxddws <> "" Then
                                    If get函数中引用单元格 = "" Then
                                        get函数中引用单元格 = Getyinyong公式中引用的单元格(xxddws)
                                    Else
                                        get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(xxddws)
                                    End If
                                End If
                            End If
                        End If
                    ' The condition in piece 1 is split into two sides by GetIFWei如果的位值. Those
                    ' sides are scanned first, then the two result branches in pieces 2 and 3.
                    Case "if"
                        Dim bszz As String
                        bszz = GetNew函数中的值(hs)
                        If bszz <> "" Then
                            Dim ksdws As String
                            Dim sssd As String
                            ksdws = GetIFWei如果的位值(gllei.ts.QuShu(bszz, 1), 1)
                            sssd = GetIFWei如果的位值(gllei.ts.QuShu(bszz, 1), 2)
                            If ksdws <> "" Then
                                If get函数中引用单元格 = "" Then
                                    get函数中引用单元格 = Getyinyong公式中引用的单元格(ksdws)
                                Else
                                    get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(ksdws)
                                End If
                            End If
                            If sssd <> "" Then
                                If get函数中引用单元格 = "" Then
                                    get函数中引用单元格 = Getyinyong公式中引用的单元格(sssd)
                                Else
                                    get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(sssd)
                                End If
                            End If
                            Dim xzddws As String
                            Dim qtddws As String
                            xzddws = gllei.ts.QuShu(bszz, 2)
                            qtddws = gllei.ts.QuShu(bszz, 3)
                            If xzddws <> "" Then
                                If get函数中引用单元格 = "" Then
                                    get函数中引用单元格 = Getyinyong公式中引用的单元格(xzddws)
                                Else
                                    get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(xzddws)
                                End If
                            End If
                            If qtddws <> "" Then
                                If get函数中引用单元格 = "" Then
                                    get函数中引用单元格 = Getyinyong公式中引用的单元格(qtddws)
                                Else
                                    get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(qtddws)
                                End If
                            End If
                        End If
                    ' ifstr splits its condition at the first "=" into trimmed left and right
                    ' sides, then scans the result pieces 2 and 3.
                    Case "ifstr"
                        Dim bszz As String
                        bszz = GetNew函数中的值(hs)
                        If bszz <> "" Then
                            Dim zhj1de值 As String
                            Dim zhj2de值 As String
                            zhj1de值 = ""
                            zhj2de值 = ""
                            Dim s比较值 As String
                            s比较值 = gllei.ts.QuShu(bszz, 1)
                            ' If the condition has no "=", both sides stay "" and only pieces 2
                            ' and 3 are scanned.
                            For k = 1 To s比较值.Length
                                If Mid(s比较值, k, 1) = "=" Then
                                    Try
                                        zhj1de值 = Trim(Mid(s比较值, 1, k - 1))
                                        zhj2de值 = Trim(Mid(s比较值, k + 1, s比较值.Length - k))
                                    Catch ex As Exception
                                        get函数中引用单元格 = ""
                                        GoTo ddddd
                                    End Try
                                    Exit For
                                End If
                            Next
                            If zhj1de值 <> "" Then
                                If get函数中引用单元格 = "" Then
                                    get函数中引用单元格 = Getyinyong公式中引用的单元格(zhj1de值)
                                Else
                                    get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(zhj1de值)
                                End If
                            End If
                            If zhj2de值 <> "" Then
                                If get函数中引用单元格 = "" Then
                                    get函数中引用单元格 = Getyinyong公式中引用的单元格(zhj2de值)
                                Else
                                    get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(zhj2de值)
                                End If
                            End If
                            Dim zzddws As String
                            Dim ffddws As String
                            zzddws = gllei.ts.QuShu(bszz, 2)
                            ffddws = gllei.ts.QuShu(bszz, 3)
                            If zzddws <> "" Then
                                If get函数中引用单元格 = "" Then
                                    get函数中引用单元格 = Getyinyong公式中引用的单元格(zzddws)
                                Else
                                    get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(zzddws)
                                End If
                            End If
                            If ffddws <> "" Then
                                If get函数中引用单元格 = "" Then
                                    get函数中引用单元格 = Getyinyong公式中引用的单元格(ffddws)
                                Else
                                    get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(ffddws)
                                End If
                            End If
                        End If
                    ' Pieces 2 through 5 are scanned only when gllei.ts.FindBaoHanText matches
                    ' piece 1 against the listed keywords.
                    Case "ddgjz"
                        Dim bszz As String
                        bszz = GetNew函数中的值(hs)
                        If bszz <> "" Then
                            Dim fhz As String
                            fhz = gllei.ts.QuShu(bszz, 1)
                            If gllei.ts.FindBaoHanText("上季度的年,上季度,月末最后一天,上月的年,上月,昨天的年,昨天的月,昨天", fhz) Then
                                Dim j As Integer
                                For j = 2 To 5
                                    If get函数中引用单元格 = "" Then
                                        get函数中引用单元格 = Getyinyong公式中引用的单元格(gllei.ts.QuShu(bszz, j))
                                    Else
                                        get函数中引用单元格 = get函数中引用单元格 + "," + Getyinyong公式中引用的单元格(gllei.ts.QuShu(bszz, j))
                                    End If
                                Next
                            End If
                        End If
                End Select
            End If
            ' Recursion on the reduced text picks up what is left after one group was removed or
            ' replaced. Each pass handles one group, so the depth grows with the number of nested
            ' groups.
            If kh > 1 Then
                Dim bszz As String
                bszz = get函数中引用单元格(hs)
                If bszz <> "" Then
                    If get函数中引用单元格 = "" Then
                        get函数中引用单元格 = bszz
                    Else
                        get函数中引用单元格 = get函数中引用单元格 + "," + bszz
                    End If
                End If
            End If
        End If
' The ifstr error path jumps here, and the function returns "".
ddddd:
    End Function
    ''' <summary>
    ''' Returns the text between the first "(" and its matching ")". Example: "round(B2,2)" gives
    ''' "B2,2". Empty parentheses give "". Text with no "(", or with a group that is never closed,
    ''' returns the unassigned string, which compares equal to "" in the callers.
    ''' </summary>
    Private Function GetNew函数中的值(ByVal hs As String) As String
        Dim kh, kskh As Integer
        Dim zz文本 As String
        Dim hslen As Integer = hs.Length
        If hslen > 0 Then
            For kg = 1 To hslen
                If Mid$(hs, kg, 1) = "(" Then
                    kh = kh + 1
                    If kskh = 0 Then kskh = kg + 1
                End If
                If Mid$(hs, kg, 1) = ")" Then kh = kh - 1
                ' kskh marks the first character after the opening "(". Depth returning to 0 means
                ' that parenthesis has just closed.
                If kskh > 0 And kh = 0 Then
                    If kg - 1 < kskh Then
                        zz文本 = ""
                        Exit For
                    End If
                    zz文本 = Mid$(hs, kskh, kg - kskh)
                    Exit For
                End If
            Next
        End If
        Return zz文本
    End Function
    ''' <summary>
    ''' Classifies a character or string. An empty input, or all three of s数值, gs公式 and kh括号 false,
    ''' gives False. Apart from that check, kh括号 has no effect.
    ''' </summary>
    Private Function pd判断数值公式括号(ByVal zhi As String, ByVal s数值 As Boolean, ByVal gs公式 As Boolean, ByVal kh括号 As Boolean, Optional ByVal qt其它 As Boolean = False) As Boolean
        zhi = Trim(zhi)
        If zhi <> "" Then
            If Not gs公式 And Not s数值 And Not kh括号 Then
                Return False
            End If
            pd判断数值公式括号 = False
            ' Numeric mode ignores the other flags. It requires every character to pass sz数值1, so
            ' "12.5" is True and "12a" is False.
            If s数值 Then
                For k = 1 To zhi.Length
                    If Not sz数值1(Mid$(zhi, k, 1)) Then
                        pd判断数值公式括号 = False
                        Exit Function
                    End If
                Next
                pd判断数值公式括号 = True
            ElseIf zhi.Length <> 1 Then
                Return False
            Else
                If gs公式 Then
                    If zhi = "+" Or zhi = "-" Or zhi = "*" Or zhi = "/" Then
                        pd判断数值公式括号 = True
                        Exit Function
                    End If
                End If
                ' "(", ")" and "^" match whenever a non-numeric mode is active, even with kh括号
                ' False.
                If zhi.Length = 1 Then
                    If zhi = "(" Or zhi = ")" Or zhi = "^" Then
                        pd判断数值公式括号 = True
                        Exit Function
                    End If
                End If
                ' Any character not listed falls through and leaves the default result False.
                If qt其它 Then
                    If zhi = "=" Or zhi = "^" Or zhi = "?" Or zhi = "!" Or zhi = """" Or zhi = "{" Or zhi = "}" Or zhi = "|" Or zhi = "," Or zhi = "@" Or zhi = "$" Or zhi = "%" Or zhi = "\" Or zhi = "[" Or zhi = "]" Or zhi = ":" Or zhi = "'" Or zhi = ";" Or zhi = ">" Or zhi = "<" Then
                        pd判断数值公式括号 = True
                        Exit Function
                    Else
                        Exit Function
                    End If
                Else
                    Exit Function
                End If
            End If
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Decides whether text can serve as a name. The first character must fail the numeric test,
    ''' and every later character must not be an operator, parenthesis or listed punctuation.
    ''' </summary>
    Private Function hs做函数(ByVal name As String) As Boolean
        name = Trim(name)
        If name = "" Then
            hs做函数 = False
            Exit Function
        End If
        ' The first character gets only the numeric check, because s数值 being True skips the
        ' operator tests.
        If pd判断数值公式括号(Mid$(name, 1, 1), True, True, True, True) Then
            Return False
        End If
        If name.Length = 1 Then
            Return True
        End If
        For k = 2 To name.Length
            If pd判断数值公式括号(Mid$(name, k, 1), False, True, True, True) Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Numeric character test. It is True for the digits 0 to 9, ".", "-" and ","; any other input
    ''' leaves the default False.
    ''' </summary>
    Private Function sz数值1(ByVal zhi As String) As Boolean
        If zhi = "0" Then
            sz数值1 = True
            Exit Function
        End If
        If zhi = "%" Then
            sz数值1 = False
            Exit Function
        End If
        ' Val is nonzero here only for the digits 1 to 9, since "0" was handled above.
        If Val(zhi) <> 0 Then
            sz数值1 = True
            Exit Function
        End If
        If zhi = "." Then
            sz数值1 = True
            Exit Function
        End If
        If zhi = "-" Then
            sz数值1 = True
            Exit Function
        End If
        If zhi = "," Then
            sz数值1 = True
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Splits a cell address at its first numeric character. RorC = 1 returns the row (stored in
    ''' cols despite its name); any other value returns the column number. Example "AB12": i = 3,
    ''' row 12, letters "AB" give column 28. Empty input returns 0.
    ''' </summary>
    Function getRC(ByVal E As String, ByVal RorC As Integer) As Integer
        E = Trim(E)
        If E <> "" Then
            Dim cols, i As Integer
            Dim zms As String
            cols = 0
            zms = ""
            For i = 1 To E.Length
                ' With no numeric character, the row stays 0 and the letters stay "", which also
                ' gives column 0.
                If pd判断数值公式括号(Mid$(E, i, 1), True, False, False, False) Then
                    cols = Val(Mid$(E, i, E.Length - i + 1))

                    zms = Mid$(E, 1, i - 1)
                    Exit For
                End If
            Next
            If RorC = 1 Then
                getRC = cols
            Else
                getRC = ExcelModetoint(zms)
            End If
        End If
    End Function
    ''' <summary>
    ''' Converts one or two column letters to a 1-based number, after trimming and uppercasing.
    ''' Anything longer, empty or outside range returns 0.
    ''' </summary>
    Private Function ExcelModetoint(ByVal z As String) As Integer
        If z = "" Then
            ExcelModetoint = 0
            Exit Function
        End If
        z = Trim(z).ToUpper
        If z.Length > 2 Then
            ExcelModetoint = 0
            Exit Function
        End If
        Dim b As Integer
        If z.Length = 1 Then
            b = Asc(z)
            If b > Asc("Z") Or b < Asc("A") Then
                ExcelModetoint = 0
                Exit Function
            Else
                ExcelModetoint = b - Asc("A") + 1
                Exit Function
            End If
        Else
            ' Two letters: (first − A + 1) × 26 + (second − A + 1). "AB" gives 1 × 26 + 2 = 28,
            ' "IV" gives 9 × 26 + 22 = 256, and "IW" gives 257, which is rejected.
            b = (Asc(Mid$(z, 1, 1)) - Asc("A") + 1) * 26 + Asc(Mid$(z, 2, 1)) - Asc("A") + 1
            If b > 256 Or b < 1 Then
                ExcelModetoint = 0
            Else
                ExcelModetoint = b
            End If
        End If
    End Function
    ''' <summary>
    ''' Inverse of ExcelModetoint. It gives one letter for 1 to 26 and two letters up to 702 ("ZZ").
    ''' </summary>
    Function ExcelMode(ByVal COL As Integer) As String
        If COL <= 26 Then
            ExcelMode = Chr(COL + 64)
        ElseIf COL Mod 26 <> 0 Then
            ExcelMode = Chr(COL \ 26 + 64) + Chr(COL Mod 26 + 64)
        Else
            ExcelMode = Chr(COL \ 26 + 63) + "Z"
        End If
    End Function
    Public Function js计算文本(ByVal text As String) As String
        Dim zhi As String
        Try
            ' Commas are stripped before evaluation, so "1,234+1" is evaluated as 1234+1.
            text = text.Replace(",", "")
            zhi = b_CSEC.Calculate(text)
            If zhi <> "" Then
                ' A positive result such as ".5" becomes "0.5".
                If Microsoft.VisualBasic.Mid(zhi, 1, 1) = "." Then
                    If Val(zhi) > 0 Then zhi = "0" + zhi
                End If
                ' A result between −1 and 0 is rebuilt from its absolute value: "-.5" gives
                ' "-0.5".
                If Val(zhi) < 0 And Val(zhi) > -1 Then zhi = "-" + (zhi * -1).ToString
            End If
            If InStr(zhi.ToLower, "error#") > 0 Then
                Return "@错误计算"
            Else
                Return CStr(Math.Round(Val(zhi), 5))
            End If
        Catch ex As Exception
            ' After an exception, a message box appears unless berrjl is set. The function then
            ' returns no value.
            If Not berrjl Then MsgBox(Err.Description + "请将本提示告诉开发人员！", MsgBoxStyle.Information, "出错提示")
        End Try
    End Function

End Class
