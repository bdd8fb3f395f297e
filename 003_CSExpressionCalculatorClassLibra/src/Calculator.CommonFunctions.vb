' Evaluates one named built-in function from an expression: it picks a branch by comparing 括号类型
' with NTN results and sends every other name to 解括号002. The arguments sit in the shared array M
' at indices 0 through n, so n is one less than the argument count. Most branches check that count
' and that M(n) is not empty, run 解括号辅助 on each index they read, and then compute. Counts,
' positions and statistics are returned as they are, but string and date results go onto the end
' of StrV or DateV and are replaced by a token: the new index followed by "$" or "?". MAX and MIN
' turn such tokens, and ones marked "€", back into values through NumberV before comparing. A
' failed check sets ERRORTF and a code in ERRORN, then leaves the function with no result
' assigned.
Partial Public Class Calculator
    ''' <summary>
    ''' n is ByRef, so the caller sees the increment made in the variance branch. T4 is only passed
    ''' on to 解括号002 in the final branch.
    ''' </summary>
    Private Function 解括号001(ByRef n As Int32, ByRef T4 As String, ByRef 括号类型 As String)
        Dim S As Object
        Dim W_0 As Object
        ' Both accumulators start at zero. a1 holds a sum of squares, a sum or a count depending
        ' on the branch, and a2 is used only as the plain sum in the variance branch.
        Dim a1 As Double = 0.0R
        Dim a2 As Double = 0.0R
        Dim i As Int32
        Dim t As Object

        'Variance Standard Deviation
        Select Case 括号类型
            Case NTN("VAR"), NTN("VARP"), NTN("STDEV"), NTN("STDEVP")
                HS = True
                ' In this branch every argument, not just the last, must be non-empty. An empty
                ' one stops with ERRORN 10 before either sum is used.
                For i = 0 To n
                    If M(i) = "" Then
                        ERRORTF = True
                        ERRORN = 10
                        Exit Function
                    End If
                    解括号辅助(i)
                    ' A single pass collects the sum of squares (a1) and the sum (a2), so the
                    ' variance comes from the computational formula with no separate pass for the
                    ' mean.
                    a1 += M(i) ^ 2
                    a2 += M(i)
                Next

                ' n changes here from the last index to the argument count. Because n is ByRef,
                ' the caller's variable also ends one higher.
                n += 1
                Select Case 括号类型
                    Case NTN("VAR")
                        ' The sample forms divide by n(n−1) and the population forms by n². For
                        ' the values 2 and 4: n=2, a1=20, a2=6, so VAR gives (40−36)/2=2, VARP
                        ' gives 4/4=1, STDEV gives √2 and STDEVP gives 1. With a single value the
                        ' sample denominator is zero, so Double arithmetic gives 0/0.
                        S = (n * a1 - a2 ^ 2) / (n * (n - 1))
                    Case NTN("VARP")
                        S = (n * a1 - a2 ^ 2) / (n * n)
                    Case NTN("STDEV")
                        ' Raising to 0.5 takes the square root of the variance.
                        S = ((n * a1 - a2 ^ 2) / (n * (n - 1))) ^ 0.5
                    Case NTN("STDEVP")
                        S = ((n * a1 - a2 ^ 2) / (n * n)) ^ 0.5
                End Select

                'Formats
            Case NTN("FORMAT")
                HS = True
                ' FORMAT accepts one or two arguments. A third gives ERRORN 5, and an empty last
                ' argument gives ERRORN 14.
                If n > 1 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If

                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                If n = 1 Then
                    ' With two arguments, M(1) is used as the format pattern for M(0).
                    S = Format(M(0), CType(M(1), String))
                Else
                    S = Format(M(0), "")
                End If
                ' StrN grows by one, and ReDim Preserve lengthens StrV while keeping the earlier
                ' entries, so the new string sits at the last index.
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                ' Str puts a leading space before non-negative numbers and Trim removes it. For
                ' example, StrN=4 gives " 4", which becomes "4$"; MAX and MIN decode this form
                ' back into StrV(4).
                S = Trim(Str(StrN)) & "$"

            Case NTN("FORMATDATETIME")
                HS = True
                If n > 1 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If

                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                If n = 1 Then
                    ' M(0) is converted with CDate. An optional second argument is read as a
                    ' DateFormat enum value, and without one the GeneralDate format is used.
                    S = FormatDateTime(CDate(M(0)), CType(M(1), Microsoft.VisualBasic.DateFormat))
                Else
                    S = FormatDateTime(CDate(M(0)), DateFormat.GeneralDate)
                End If
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                S = Trim(Str(StrN)) & "$"

            Case NTN("FORMATPERCENT"), NTN("FORMATCURRENCY"), NTN("FORMATNUMBER")
                HS = True
                ' FORMATPERCENT, FORMATCURRENCY and FORMATNUMBER accept one to five arguments.
                If n > 4 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If

                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                ' Resizing M to five slots makes indices 1 to 4 exist even when fewer arguments
                ' were given, so the formatter call below can always pass five values.
                ReDim Preserve M(4)
                ' Empty slots get defaults. Digits −1 means the regional default, and −2 is
                ' TriState.UseDefault. This covers omitted trailing arguments and blank middle
                ' ones; with n=0, M(1..4) become −1, −2, −2, −2. The loop below runs only to n, so
                ' these filled-in defaults are never passed through 解括号辅助.
                If M(1) = "" Then M(1) = -1
                If M(2) = "" Then M(2) = -2
                If M(3) = "" Then M(3) = -2
                If M(4) = "" Then M(4) = -2
                For i = 0 To n
                    解括号辅助(i)
                Next
                Select Case 括号类型
                    Case NTN("FORMATPERCENT")
                        ' The arguments are passed in order: value, digits after the decimal,
                        ' leading digit, parentheses for negatives, and digit grouping.
                        S = FormatPercent(M(0), CType(M(1), Integer), CType(M(2), TriState), CType(M(3), TriState), CType(M(4), TriState))
                    Case NTN("FORMATCURRENCY")
                        S = FormatCurrency(M(0), CType(M(1), Integer), CType(M(2), TriState), CType(M(3), TriState), CType(M(4), TriState))
                    Case NTN("FORMATNUMBER")
                        S = FormatNumber(M(0), CType(M(1), Integer), CType(M(2), TriState), CType(M(3), TriState), CType(M(4), TriState))
                End Select
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                S = Trim(Str(StrN)) & "$"

                'Other operators
            Case NTN("RGB")
                HS = True
                ' RGB needs exactly three arguments, and each must be non-empty (ERRORN 10).
                If Not n = 2 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If

                For i = 0 To n
                    If M(i) = "" Then
                        ERRORTF = True
                        ERRORN = 10
                        Exit Function
                    End If
                    解括号辅助(i)
                Next
                ' The result is numeric and returned as it is: red + green·256 + blue·65536. For
                ' example, RGB(1,2,3) = 1+512+196608 = 197121.
                S = RGB(CType(M(0), Integer), CType(M(1), Integer), CType(M(2), Integer))
            Case NTN("ROUND")
                HS = True
                If n > 1 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                If n = 1 Then
                    ' Math.Round rounds halves to even by default, so 2.5 gives 2 and 3.5 gives 4.
                    ' With a second argument, M(1) sets the number of decimal places.
                    S = Math.Round(CType(M(0), Double), CType(M(1), Int32))
                Else
                    S = Math.Round(CType(M(0), Double))
                End If
            Case NTN("MAX")
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                ' S starts as the raw argument text M(0), so the function returns the winning
                ' argument's original form, such as a "3$" token, and not its decoded value. MAX
                ' and MIN do not call 解括号辅助.
                S = M(0)
                For i = 0 To n
                    ' A non-zero InStr result counts as True, and the marker is searched for
                    ' anywhere in the text. The last character is dropped and Val gives the index;
                    ' for example, "12€" becomes "12" and then NumberV(12). Arguments without a
                    ' marker are compared as they are.
                    If InStr(CType(M(i), String), "?") Then
                        t = DateV(CType(Val(Left(CType(M(i), String), Len(M(i)) - 1)), Int32))
                    ElseIf InStr(CType(M(i), String), "€") Then
                        t = NumberV(CType(Val(Left(CType(M(i), String), Len(M(i)) - 1)), Int32))
                    ElseIf InStr(CType(M(i), String), "$") Then
                        t = StrV(CType(Val(Left(CType(M(i), String), Len(M(i)) - 1)), Int32))
                    Else
                        t = M(i)
                    End If
                    ' The first pass sets W_0 to the first value. The comparison is strict, so on
                    ' a tie the earliest argument wins; MAX(5,7,7) returns the argument at index
                    ' 1.
                    If i = 0 Then W_0 = t
                    If W_0 < t Then
                        S = M(i)
                        W_0 = t
                    End If
                Next
            Case NTN("MIN")
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                S = M(0)
                For i = 0 To n
                    If InStr(CType(M(i), String), "?") Then
                        t = DateV(CType(Val(Left(CType(M(i), String), Len(M(i)) - 1)), Int32))
                    ElseIf InStr(CType(M(i), String), "€") Then
                        t = NumberV(CType(Val(Left(CType(M(i), String), Len(M(i)) - 1)), Int32))
                    ElseIf InStr(CType(M(i), String), "$") Then
                        t = StrV(CType(Val(Left(CType(M(i), String), Len(M(i)) - 1)), Int32))
                    Else
                        t = M(i)
                    End If
                    If i = 0 Then W_0 = t
                    ' This mirrors MAX with the comparison reversed. W_0 and t are Objects, so the
                    ' comparison is made at run time by Visual Basic's rules for the actual types.
                    If W_0 > t Then
                        S = M(i)
                        W_0 = t
                    End If
                Next
            Case NTN("AVERAGE")
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    ' AVERAGE rejects an empty argument at any position with ERRORN 14. The
                    ' earlier check covers only the last argument.
                    If M(i) = "" Then
                        ERRORTF = True
                        ERRORN = 14
                        Exit Function
                    End If
                    解括号辅助(i)
                    a1 += M(i)
                Next
                ' There are n+1 arguments. For 2, 4 and 9: n=2, a1=15, and the result is 15/3 = 5.
                S = a1 / (n + 1)

            Case NTN("COUNT")
                HS = True
                ' COUNT skips empty slots and counts only values that IsNumeric accepts after
                ' 解括号辅助. COUNTA, below, counts every non-empty slot without calling the helper.
                For i = 0 To n
                    If Not M(i) = "" Then
                        解括号辅助(i)
                        If IsNumeric(M(i)) Then a1 += 1
                    End If
                Next
                S = a1
            Case NTN("COUNTA")
                HS = True
                For i = 0 To n
                    If Not M(i) = "" Then a1 += 1
                Next
                S = a1
            Case NTN("INSTR"), NTN("INSTRREV")
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                ' INSTR and INSTRREV accept two to four arguments. Too many gives ERRORN 5, and
                ' too few gives ERRORN 10.
                If n > 3 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 1 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                Select Case 括号类型
                    Case NTN("INSTR")
                        ' With two arguments, M(1) is searched for in M(0). With three or four,
                        ' M(0) becomes the 1-based start position, so the text and the search
                        ' string move to M(1) and M(2). A fourth argument is a CompareMethod value
                        ' (0 Binary, 1 Text).
                        If n = 1 Then
                            S = InStr(CType(M(0), String), CType(M(1), String))
                        ElseIf n = 2 Then
                            S = InStr(CType(M(0), Int32), CType(M(1), String), CType(M(2), String))
                        ElseIf n = 3 Then
                            S = InStr(CType(M(0), Int32), CType(M(1), String), CType(M(2), String), CType(M(3), CompareMethod))
                        End If
                    Case NTN("INSTRREV")
                        If n = 1 Then
                            ' INSTRREV keeps the text and search string first and puts the start
                            ' position third. A start of −1 searches from the end, so
                            ' INSTRREV("abcabc","b") gives 5.
                            S = InStrRev(CType(M(0), String), CType(M(1), String), -1)
                        ElseIf n = 2 Then
                            S = InStrRev(CType(M(0), String), CType(M(1), String), CType(M(2), Int32))
                        ElseIf n = 3 Then
                            S = InStrRev(CType(M(0), String), CType(M(1), String), CType(M(2), Int32), CType(M(3), CompareMethod))
                        End If
                End Select

                'string(2)
            Case NTN("LCASE"), NTN("UCASE"), NTN("STR")
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                ' LCASE, UCASE and STR take exactly one argument, and the count is checked after
                ' the empty check.
                If n > 0 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 0 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                Select Case 括号类型
                    Case NTN("LCASE")
                        S = LCase(CType(M(0), String))
                    Case NTN("UCASE")
                        S = UCase(CType(M(0), String))
                    Case NTN("STR")
                        ' STR only converts M(0) to String. It is then stored and turned into a
                        ' token like the other string results.
                        S = CType(M(0), String)
                End Select
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                S = Trim(Str(StrN)) & "$"

            Case NTN("LEFT"), NTN("RIGHT")
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                If n > 1 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 1 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                Select Case 括号类型
                    Case NTN("LEFT")
                        ' M(1) is the number of characters taken from the start (LEFT) or the end
                        ' (RIGHT).
                        S = Left(CType(M(0), String), CType(M(1), Int32))
                    Case NTN("RIGHT")
                        S = Right(CType(M(0), String), CType(M(1), Int32))
                End Select
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                S = Trim(Str(StrN)) & "$"

            Case NTN("LTRIM"), NTN("RTRIM"), NTN("TRIM")
                ' From here on, HS is set only after the argument-count checks pass, so a count
                ' error leaves HS as it was.
                If n > 0 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 0 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next

                Select Case 括号类型
                    Case NTN("LTRIM")
                        S = LTrim(CType(M(0), String))
                    Case NTN("RTRIM")
                        S = RTrim(CType(M(0), String))
                    Case NTN("TRIM")
                        S = Trim(CType(M(0), String))
                End Select
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                S = Trim(Str(StrN)) & "$"

            Case NTN("MID")
                If n > 2 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 1 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                ' MID takes the text and a 1-based start, plus an optional length. Without a
                ' length it returns the rest of the text.
                If n = 1 Then
                    S = Mid(CType(M(0), String), CType(M(1), Int32))
                Else
                    S = Mid(CType(M(0), String), CType(M(1), Int32), CType(M(2), Int32))
                End If
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                S = Trim(Str(StrN)) & "$"

            Case NTN("REPLACE")
                If n > 5 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 2 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                ' REPLACE accepts three to six arguments. The defaults are start 1, count −1
                ' (replace every match) and Binary comparison. Visual Basic's Replace returns the
                ' text from the start position on, so REPLACE("a-b-c","-","+",3) gives "b+c".
                If n = 2 Then
                    S = Replace(CType(M(0), String), CType(M(1), String), CType(M(2), String), 1, -1, CompareMethod.Binary)
                ElseIf n = 3 Then
                    S = Replace(CType(M(0), String), CType(M(1), String), CType(M(2), String), CType(M(3), Int32), -1, CompareMethod.Binary)
                ElseIf n = 4 Then
                    S = Replace(CType(M(0), String), CType(M(1), String), CType(M(2), String), CType(M(3), Int32), CType(M(4), Int32), CompareMethod.Binary)
                ElseIf n = 5 Then
                    S = Replace(CType(M(0), String), CType(M(1), String), CType(M(2), String), CType(M(3), Int32), CType(M(4), Int32), CType(M(5), CompareMethod))
                End If
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                S = Trim(Str(StrN)) & "$"

            Case NTN("SPACE")
                If n > 0 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 0 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                ' M(0) is the number of spaces to produce.
                S = Space(CType(M(0), Int32))
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                S = Trim(Str(StrN)) & "$"

            Case NTN("STRCOMP")
                If n > 2 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 1 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                If n = 1 Then
                    ' StrComp returns −1, 0 or 1, which is returned as a number and not stored.
                    ' Binary comparison is used unless M(2) gives a CompareMethod.
                    S = StrComp(CType(M(0), String), CType(M(1), String), CompareMethod.Binary)
                ElseIf n = 2 Then
                    S = StrComp(CType(M(0), String), CType(M(1), String), CType(M(2), CompareMethod))
                End If

            Case NTN("STRING")
                If n > 1 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 1 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                ' Converting the string M(0) to Char keeps its first character, so STRING("xy",3)
                ' builds "xxx".
                S = New String(CType(M(0), Char), CType(M(1), Int32))
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                S = Trim(Str(StrN)) & "$"

            Case NTN("STRREVERSE")
                If n > 0 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 0 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                S = StrReverse(CType(M(0), String))
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                S = Trim(Str(StrN)) & "$"

                'datetime(2)
            Case NTN("DAY"), NTN("HOUR"), NTN("MINUTE"), NTN("MONTH"), NTN("SECOND"), NTN("YEAR")
                ' These take exactly one date argument and return the extracted part as an
                ' integer, with no token.
                If n > 0 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 0 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                Select Case 括号类型
                    Case NTN("DAY")
                        S = Microsoft.VisualBasic.DateAndTime.Day(CType(M(0), DateTime))
                    Case NTN("HOUR")
                        S = Microsoft.VisualBasic.DateAndTime.Hour(CType(M(0), DateTime))
                    Case NTN("MINUTE")
                        S = Microsoft.VisualBasic.DateAndTime.Minute(CType(M(0), DateTime))
                    Case NTN("MONTH")
                        S = Microsoft.VisualBasic.DateAndTime.Month(CType(M(0), DateTime))
                    Case NTN("SECOND")
                        S = Microsoft.VisualBasic.DateAndTime.Second(CType(M(0), DateTime))
                    Case NTN("YEAR")
                        S = Microsoft.VisualBasic.DateAndTime.Year(CType(M(0), DateTime))
                End Select
            Case NTN("MONTHNAME")
                If n > 1 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 0 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                ' MONTHNAME takes a month number and an optional Boolean that asks for the
                ' abbreviated name.
                If n = 0 Then
                    S = MonthName(CType(M(0), Int32))
                ElseIf n = 1 Then
                    S = MonthName(CType(M(0), Int32), CType(M(1), Boolean))
                End If
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                S = Trim(Str(StrN)) & "$"

            Case NTN("TIMESERIAL")
                If n > 2 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                ' TIMESERIAL needs exactly three arguments: hour, minute and second. TimeSerial
                ' rolls over out-of-range parts, so (0,90,0) gives 1:30:00.
                If n < 2 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                S = Microsoft.VisualBasic.DateAndTime.TimeSerial(CType(M(0), Int32), CType(M(1), Int32), CType(M(2), Int32))
                ' Date results go to DateV and get a "?" token, the form that MAX and MIN decode
                ' back through DateV.
                DateN += 1
                ReDim Preserve DateV(DateN)
                DateV(DateN) = CType(S, Date)
                S = Trim(Str(DateN)) & "?"

            Case NTN("TIMEVALUE")
                If n > 0 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 0 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                ' TimeValue parses the text in M(0) and keeps only its time of day.
                S = Microsoft.VisualBasic.DateAndTime.TimeValue(CType(M(0), String))
                DateN += 1
                ReDim Preserve DateV(DateN)
                DateV(DateN) = CType(S, Date)
                S = Trim(Str(DateN)) & "?"

            Case NTN("WEEKDAY")
                If n > 1 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 0 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                ' Without a second argument Sunday counts as day 1. M(1) is read as a
                ' FirstDayOfWeek value, where 1 is Sunday and 2 is Monday.
                If n = 0 Then
                    S = Microsoft.VisualBasic.DateAndTime.Weekday(CType(M(0), Date))
                Else
                    S = Microsoft.VisualBasic.DateAndTime.Weekday(CType(M(0), Date), CType(M(1), Microsoft.VisualBasic.FirstDayOfWeek))
                End If

            Case NTN("WEEKDAYNAME")
                If n > 2 Then
                    ERRORTF = True
                    ERRORN = 5
                    Exit Function
                End If
                If n < 0 Then
                    ERRORTF = True
                    ERRORN = 10
                    Exit Function
                End If
                HS = True
                If M(n) = "" Then
                    ERRORTF = True
                    ERRORN = 14
                    Exit Function
                End If
                For i = 0 To n
                    解括号辅助(i)
                Next
                If n = 0 Then
                    ' The arguments are weekday number, an optional abbreviate flag, and an
                    ' optional FirstDayOfWeek that sets which day is number 1.
                    S = Microsoft.VisualBasic.DateAndTime.WeekdayName(CType(M(0), Int32))
                ElseIf n = 1 Then
                    S = Microsoft.VisualBasic.DateAndTime.WeekdayName(CType(M(0), Int32), CType(M(1), Boolean))
                ElseIf n = 2 Then
                    S = Microsoft.VisualBasic.DateAndTime.WeekdayName(CType(M(0), Int32), CType(M(1), Boolean), CType(M(2), Microsoft.VisualBasic.FirstDayOfWeek))
                End If
                StrN += 1
                ReDim Preserve StrV(StrN)
                StrV(StrN) = CType(S, String)
                S = Trim(Str(StrN)) & "$"

            Case Else
                ' Any name not matched above goes to 解括号002 with the same n, T4 and 括号类型, and its
                ' result is returned unchanged.
                S = 解括号002(n, T4, 括号类型)
        End Select


        解括号001 = S

    End Function

End Class
