' A toolbox of string helpers, mostly for comma-separated lists. Each list entry is called a
' field, and fields are numbered from 1. ZuShu counts the fields and QuShu pulls out one of them.
' Almost every list method is built from these two: it walks fields 1..ZuShu, reads each with
' QuShu, and rebuilds a result joined by ",". An empty string has zero fields, while "a," has two,
' the second one empty. Beside the list code are helpers for text replacement, number and date
' formatting, full-/half-width conversion and filtering TextBox input. The class keeps no fields,
' so its methods share no state and can be called in any order.
Imports System.Data
Imports System.Windows.Forms
Public Class TextSet


#Region "文本处理类"

#Region "int取值"
    ''' <summary>
    ''' Converts text to a whole number. Any conversion error jumps to label 100 and gives 0, so a
    ''' result of 0 can mean either "0" or text that is not a number.
    ''' </summary>
    Function zint(ByVal str As String) As Integer
        On Error GoTo 100
        ' Int rounds toward negative infinity, so "3.7" gives 3 and "-3.7" gives -4.
        zint = Int(str)
        Exit Function
100:
        zint = 0
    End Function
#End Region
    ''' <summary>
    ''' Chooses whether GetGangText树杠 returns the part before or the part after the first "|".
    ''' </summary>
    Public Enum Gang树杠前后
        树杠前
        树杠后
    End Enum
        ''' <summary>
        ''' 替换文本
        ''' </summary>
        ''' <param name="OldText"></param>
        ''' <param name="FindText"></param>
        ''' <param name="NewText"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function TiHuan替换(ByVal OldText As String, ByVal FindText As String, ByVal NewText As String, ByVal dx区别大小写 As Boolean) As String
            ' OldText comes back unchanged when it is empty, when FindText is empty, or when
            ' FindText is longer than OldText.
            Dim FindReturn As String = ""
            If OldText = "" Then
                FindReturn = OldText
            ElseIf FindText = "" Then
                FindReturn = OldText
            Else
                Dim NewString, OldStr As String
                Dim ii, cha, d, i, j As Integer
                NewString = ""
                j = OldText.Length
                cha = FindText.Length

                If cha > j Then
                    FindReturn = OldText
                Else
                    If dx区别大小写 Then
                        ' The case-sensitive path hands the work to VB Replace: start at position
                        ' 1, count -1 (replace every match), binary comparison.
                        FindReturn = Replace(OldText, FindText, NewText, 1, -1, CompareMethod.Binary)
                    Else
                        ' The case-insensitive path lower-cases the search text once. d is the
                        ' 1-based scan position and i is the start of the text not yet copied.
                        ' Trace with OldText "aXbx", FindText "x", NewText "-": a match at d=2
                        ' gives "a-", a match at d=4 gives "a-b-", and i=5 is past the end, so
                        ' nothing more is appended.
                        OldStr = FindText.ToLower
                        d = 1
                        i = 1
                        Do While (d <= j)
                            ' Near the end, Mid returns fewer than cha characters, and such a
                            ' short piece can never equal the search text, so there is no overrun.
                            If Mid(OldText, d, cha).ToLower = OldStr Then
                                If NewString = "" Then
                                    NewString = Mid(OldText, i, d - i) + NewText
                                Else
                                    NewString = NewString + Mid(OldText, i, d - i) + NewText
                                End If
                                ' Jumping past the match means matches never overlap. "aaa" with
                                ' "aa" replaced by "-" gives "-a".
                                i = d + cha
                                d = d + cha
                            Else
                                d = d + 1
                            End If
                        Loop
                        ' At loop exit d is j+1, so d - i is exactly the length of the tail still
                        ' to copy.
                        If i <= j Then
                            If NewString = "" Then
                                NewString = Mid(OldText, i, d - i)
                            Else
                                NewString = NewString + Mid(OldText, i, d - i)
                            End If
                        End If
                        FindReturn = NewString
                    End If

                End If
            End If
            Return FindReturn
        End Function

        ''' <summary>
        ''' 替换字符串
        ''' </summary>
        ''' <param name="text"></param>
        ''' <param name="OldFind"></param>
        ''' <param name="NewText"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Replace替换(ByVal text As String, ByVal OldFind As String, ByVal NewText As String, Optional ByVal jz截至到之前 As String = "") As String
            '如果为空则赋交容
            Dim Returntext As String = ""
            ' With no end marker, this is a plain case-sensitive replace-all.
            If jz截至到之前 = "" Then
                If text <> "" And OldFind <> "" Then
                    Returntext = Replace(text, OldFind, NewText, 1, -1, CompareMethod.Binary)
                ElseIf text = "" Then
                    If OldFind = "" Then
                        Returntext = NewText
                    Else

                    End If
                Else
                    ' Non-empty text with an empty OldFind is returned unchanged.
                    Returntext = text
                End If
            Else
                ''取得最后一个的旧值暂时为0
                Dim weixiabiao1, weixiabiao2, jieshu结束位 As Integer
                Dim FindText As Integer
                weixiabiao1 = 0
                weixiabiao2 = 0
                ' With an end marker, the code finds the last OldFind seen before the first marker
                ' that starts after that OldFind ends. Everything from that OldFind up to the
                ' character before the marker becomes NewText. NewText must be non-empty, or text
                ' comes back unchanged.
                If text <> "" And OldFind <> "" And NewText <> "" Then
                    '取得查查文字的长度
                    Dim tj查文字长 As Integer
                    tj查文字长 = Len(OldFind)
                    ' The scan stops at text.Length - OldFind.Length + 1, so only positions up to
                    ' there are checked for the marker as well.
                    For FindText = 1 To (text.Length + 1) - tj查文字长
                        '如果找到截至到之前文本则替换最后一个关键字
                        If weixiabiao1 > 0 And FindText > jieshu结束位 Then
                            ' The marker is checked before OldFind in each pass, so when both
                            ' start at the same position the marker wins.
                            If Mid(text, FindText, jz截至到之前.Length) = jz截至到之前 Then
                                weixiabiao2 = FindText - 1
                            End If
                        End If
                        If weixiabiao2 > 0 Then
                            Exit For
                        End If
                        ' Each later match overwrites weixiabiao1, which keeps the last OldFind
                        ' before the marker.
                        If Mid(text, FindText, tj查文字长) = OldFind Then
                            weixiabiao1 = FindText
                            jieshu结束位 = FindText + tj查文字长 - 1
                        End If
                    Next
                End If
                If weixiabiao1 > 0 And weixiabiao2 > 0 Then
                    ' Trace: text "a=1;b=2;", OldFind "=", marker ";", NewText "=9". The match at
                    ' 2 is followed by the marker at 4, so weixiabiao2=3 and the result is "a" &
                    ' "=9" & ";b=2;", giving "a=9;b=2;".
                    Returntext = Mid(text, 1, weixiabiao1 - 1) & NewText & Mid(text, weixiabiao2 + 1, text.Length - weixiabiao2)
                Else
                    Returntext = text
                End If
            End If
            Return Returntext
        End Function

        ''' <summary>
        ''' 取得是否有此字符在检查段落中
        ''' </summary>
        ''' <param name="Text串"></param>
        ''' <param name="zhi字符"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function YouOrWu有无此字符(ByVal Text串 As String, ByVal zhi字符 As String) As Boolean
            Dim B_Str As Boolean
            Dim Z_Str As Integer
            ' An empty search value counts as present. An empty list with a non-empty value counts
            ' as absent.
            If zhi字符 = "" Then
                B_Str = True
            ElseIf Text串 = "" Then
                B_Str = False
            Else
                ' Each field is compared whole and case-insensitively, so "a,B,c" contains "b" but
                ' "ab" does not contain "a". Each QuShu call rescans the list from the start.
                Z_Str = ZuShu(Text串)
                For B_I = 1 To Z_Str
                    If zhi字符.ToLower = QuShu(Text串, B_I).ToLower Then
                        B_Str = True
                        Exit For
                    End If
                Next
            End If
            Return B_Str
        End Function

        ''' <summary>
        ''' 得到正常日期 yyyy-mm-dd 已分隔符dat为待分隔的数据
        ''' </summary>
        ''' <param name="dat"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function DateToZhengChang得到正常日期(ByVal dat As Date, Optional ByVal gs As String = "") As String
            Dim re As String = ""
            ' Month and day are not zero-padded. Any non-empty gs adds the time as H:M:S; the
            ' contents of gs are never read.
            If gs = "" Then
                re = dat.Year & "-" & dat.Month & "-" & dat.Day
            Else
                re = dat.Year & "-" & dat.Month & "-" & dat.Day & " " & dat.Hour & ":" & dat.Minute & ":" & dat.Second
            End If
            Return re
        End Function

        ''' <summary>
        ''' Builds the fractional part of a rounded number as "." followed by exactly XiaoShu
        ''' digits. It returns "" when XiaoShu is 0 or less. FenGeFe数字分隔符 appends this after the
        ''' integer part.
        ''' </summary>
        Private Function getXiaoShu(ByVal zhi As String, ByVal XiaoShu As Integer) As String
            Dim XiaoShuStr As String = ""
            If XiaoShu > 0 Then
                Dim newval, XiaoShutext As String
                Dim str_len As Integer
                XiaoShutext = ""
                ' Str always writes "." as the decimal point and puts a leading space before
                ' non-negative numbers, which Trim$ removes. "3.14159" rounded to 2 places becomes
                ' "3.14".
                newval = Trim$(Str(Val(Math.Round(Val(zhi), XiaoShu))))
                str_len = Len(newval)
                If str_len > 0 Then
                    For print_var_i = 1 To str_len
                        ' Copies from the "." to the end. For "3.14" this gives ".14".
                        If Mid(newval, print_var_i, 1) = "." Then
                            XiaoShutext = Mid(newval, print_var_i, str_len - print_var_i + 1)
                            Exit For
                        End If
                    Next print_var_i
                    ' A whole number such as "7" has no ".", so the text starts as "." and the
                    ' padding below fills it.
                    If XiaoShutext = "" Then
                        XiaoShutext = "." & XiaoShutext
                    End If
                    ' Pads with zeros up to XiaoShu digits: "2.5" with 3 places gives ".5" and
                    ' then ".500", and "7" with 2 places gives ".00".
                    If Len(XiaoShutext) - 1 < XiaoShu Then
                        For i = 1 To XiaoShu - Len(XiaoShutext) + 1
                            XiaoShutext = XiaoShutext + "0"
                        Next
                    End If

                Else
                    XiaoShutext = "."
                    For i = 1 To XiaoShu
                        XiaoShutext = XiaoShutext + "0"
                    Next

                End If
                XiaoShuStr = XiaoShutext
            End If
            Return XiaoShuStr
        End Function

        ''' <summary>
        ''' 加金额分隔符 对整数加分隔符对小数不加分隔符，zhi为数段，XiaoShu为小数点后多少位
        ''' </summary>
        ''' <param name="zhi"></param>
        ''' <param name="Xiaoshu"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function FenGeFe数字分隔符(ByVal zhi As String, ByVal Xiaoshu As Integer) As String
            ' Groups the integer part of the rounded absolute value by thousands, then adds the
            ' padded decimals from getXiaoShu, then restores the sign from the original text.
            Dim NewString As String
            Dim newval, Text As String
            Dim str_len, i As Integer
            NewString = ""
            Text = zhi
            ' The sign is taken off here and re-added at the end from the untouched copy in Text.
            ' Assigning the negated Double back to the String parameter converts it to text.
            If Val(zhi) < 0 Then
                zhi = -CDbl(zhi)
            End If
            If Val("" & zhi) >= 1000 Then

                ' Keeps only the integer digits of the rounded value. The fraction comes later
                ' from getXiaoShu.
                newval = Trim$(Str(Int(Val(Math.Round(Val(zhi), Xiaoshu)))))


                str_len = Len(newval)

                ' Walks i from the right end of the digits. Each full group of three is prepended,
                ' with a "," in front unless it is the leftmost group. "1234567" builds ",567",
                ' then ",234,567".
                For i = 1 To str_len

                    If i Mod 3 = 0 And i < str_len Then
                        NewString = "," & Mid(newval, str_len - i + 1, 3) + NewString
                    ElseIf i Mod 3 = 0 And i = str_len Then
                        NewString = Mid(newval, str_len - i + 1, 3) + NewString
                    End If

                Next

                ' Adds the leftover leading digits, str_len Mod 3 of them, giving "1,234,567". For
                ' "123456" the remainder is 0 and the result is "123,456".
                NewString = Mid(newval, 1, str_len Mod 3) + NewString
                ' "1234567.891" with 2 places ends as "1,234,567.89", and "-1234.5" with 1 place
                ' ends as "-1,234.5".
                If Xiaoshu > 0 Then
                    NewString = NewString + getXiaoShu(zhi, Xiaoshu)
                End If
            Else

                newval = Trim$(Str(Int(Val(Math.Round(Val(zhi), Xiaoshu)))))

                NewString = newval + getXiaoShu(zhi, Xiaoshu)

            End If

            If Val(Text) < 0 Then
                NewString = "-" + NewString

            End If

            FenGeFe数字分隔符 = NewString
        End Function
        Public Function Xiuzheng修正小数(ByVal zhi As Double) As String
            Dim re As String = zhi.ToString
            ' Only non-zero values strictly between -1 and 1 are looked at. Everything else
            ' returns its ToString text as it is.
            If zhi > -1 And zhi < 1 Then
                If zhi <> 0 Then
                    ' Adds the missing zero when ToString starts with "-." or ".", so "-.5"
                    ' becomes "-0.5" and ".5" becomes "0.5". Any other text is left as it is.
                    If Left(zhi.ToString, 2) = "-." Then
                        re = "-0" + Right(zhi.ToString, zhi.ToString.Length - 1)
                    ElseIf Left(zhi.ToString, 1) = "." Then
                        re = "0" + zhi.ToString
                    Else

                    End If

                Else

                End If
            Else

            End If

            Return re
        End Function

        ''' <summary>
        ''' 检测关键字符检测(包含，串1包含串2的)
        ''' </summary>
        ''' <param name="text"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Gj关键字符检测包含(ByVal text As String, ByVal ZiFu As String) As String
            ' Checks each character of ZiFu in turn for presence in text. It reports the first one
            ' found in ZiFu order, not in text order, and returns "" when none occurs or when
            ' either input is empty.
            Dim Shipin As String = ""
            If text <> "" And ZiFu <> "" Then
                For SI = 1 To ZiFu.Length
                    ' With text "a/b" and ZiFu "/\", "/" is found first and the result is "不应有：/".
                    If InStr(text, Mid(ZiFu, SI, 1)) > 0 Then
                        Shipin = "不应有：" & Mid(ZiFu, SI, 1)
                        Exit For
                    End If
                Next
            End If
            Return Shipin
        End Function


        ''' <summary>
        ''' 在文本中寻找此文本所在的组数
        ''' </summary>
        ''' <param name="c串"></param>
        ''' <param name="z一块数"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetSuoZaiZu所在组(ByVal c串 As String, ByVal z一块数 As String) As Integer
            ' Returns the 1-based number of the first field equal to z一块数, ignoring case. It
            ' returns 0 when there is no match or either input is empty. For "x,Y,z" and "y" the
            ' result is 2.
            Dim r_zusu As Integer = 0
            If c串 <> "" And z一块数 <> "" Then
                Dim zushu, A As Integer
                zushu = Me.ZuShu(c串)
                For A = 1 To zushu
                    If QuShu(c串, A).ToLower = z一块数.ToLower Then
                        r_zusu = A
                        Exit For
                    End If
                Next
            End If
            Return r_zusu
        End Function

        ''' <summary>
        '''产生验证码 最大位数10位
        ''' </summary>
        ''' <param name="wei"></param>
        ''' <returns>验证码</returns>
        ''' <remarks></remarks>
        Public Function Yangzhengma验证码(ByVal wei As Integer) As String
            Dim YZM As String
            If wei > 0 Then
                ' Each digit takes one byte from the cryptographic generator. wei of 0 or less
                ' leaves YZM unassigned, so the result is Nothing. No upper limit on wei is
                ' enforced here.
                Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider
                    Dim sj(0) As Byte
                    For ii = 1 To wei
                        Do
                            ' Bytes 250 to 255 are drawn again, so the values 0..249 give each
                            ' digit 0..9 exactly 25 ways and the digits stay evenly spread.
                            rng.GetBytes(sj)
                        Loop While sj(0) >= 250
                        YZM &= (sj(0) Mod 10).ToString
                    Next
                End Using
            Else

            End If
            Return YZM
        End Function

        ''' <summary>
        ''' 关键字符检测(一般长度的字符串的关键字符检测，如用户名检测，编号检测)
        ''' </summary>
        ''' <param name="text"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Gj关键字符检测(ByVal text As String) As Boolean
            ' True means the text contains at least one of the listed characters. Empty text gives
            ' False.
            Gj关键字符检测 = False
            If text <> "" Then
                Dim Shipin As String
                ' The doubled "" inside the literal is a single double-quote character in the set.
                Shipin = Gj关键字符检测包含(text, "/\:?*""<>|%!,'")

                If Shipin <> "" Then
                    Gj关键字符检测 = True
                Else

                End If
            End If

        End Function

    ''' <summary>
    ''' Left-pads text with repeats of Bu until it is Wei characters long. Text longer than Wei
    ''' keeps only its last Wei characters, and text of exactly Wei characters is returned
    ''' unchanged.
    ''' </summary>
    Function BuZu(ByVal text As String, ByVal Bu As String, ByVal Wei As Integer) As String
        Dim newstr As String = ""
        If Len(text) < Wei Then
            Dim jj, bbs As Integer
            jj = 0
            ' bbs is how many whole copies of Bu fit in the gap. Bu must be non-empty whenever
            ' padding is needed, because its length is the divisor.
            bbs = Int((Wei - Len(text)) / Len(Bu))
            For jj = 1 To bbs
                newstr = newstr & Bu
            Next
            ' A partial copy of Bu fills any remaining gap. Bu "ab", text "x", Wei 4 gives one
            ' whole "ab", then "a", then "x", which is "abax". "7" padded with "0" to 2 gives
            ' "07".
            If Len(newstr) < Wei - Len(text) Then
                newstr = newstr & Left(Bu, Wei - Len(text) - Len(newstr)) & text

            Else
                newstr = newstr & text
            End If

        ElseIf Len(text) > Wei Then
            ' Truncation keeps the right end: "12345" with Wei 3 gives "345".
            newstr = Right(text, Wei)
        Else
            newstr = text
        End If
        Return newstr
    End Function


        ''' <summary>
        ''' Field count is the number of commas plus one. "" gives 0, "a,,b" gives 3, and "a," gives
        ''' 2.
        ''' </summary>
        Public Function ZuShu(ByVal str As String) As Integer
            Dim str_Zushu As Integer = 0
            Dim fgfh As String()
            If str <> "" Then
                str_Zushu = 1
                fgfh = Split(str, ",")  '用“,”将字符串分解为字符串数组
                ' UBound of the Split result equals the number of separators found.
                str_Zushu = str_Zushu + UBound(fgfh) '计算串分后的组数
            End If
            Return str_Zushu
        End Function

''' <summary>
''' 一到指定位数相加的总和
''' </summary>
''' <param name="text"></param>
''' <param name="wei"></param>
''' <returns></returns>
''' <remarks></remarks>
Public Function oneTo1到指定位数值合计(ByVal text As String, ByVal wei As Integer) As Integer
    ' Adds up the numeric values of the first wei fields, each cut to a whole number. wei of 0 or
    ' less, or an empty text, gives 0.
    Dim VALUE_Int, ii, z As Integer
    If text <> "" Then
        z = ZuShu(text)
        For ii = 1 To z
            If ii <= wei Then
                ' Val reads the leading number of the field, or 0, and Int cuts it down.
                ' "1.5,2,x,4" with wei 3 gives 1 + 2 + 0 = 3.
                VALUE_Int = VALUE_Int + Int(Val(QuShu(text, ii)))
            Else
                Exit For
            End If
        Next
    End If
    Return VALUE_Int
End Function

    ''' <summary>
    ''' 取两个文本段中相同的字符段
    ''' </summary>
    ''' <param name="C串1"></param>
    ''' <param name="c串2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get公共字符(ByVal C串1 As String, ByVal c串2 As String) As String
        ' Returns the fields found in both lists, compared case-sensitively, as a sorted list
        ' without duplicates.
        Dim c_串A(), c_串B() As String
        Dim r_text As String
        Dim v1, v2 As Integer
        r_text = ""
        v1 = ZuShu(C串1)
        v2 = ZuShu(c串2)
        ' The arrays are filled from index 1 to match QuShu's numbering, so element 0 is never
        ' used.
        ReDim c_串A(v1)
        ReDim c_串B(v2)
        For v11 = 1 To v1
            c_串A(v11) = QuShu(C串1, v11)
        Next
        For v11 = 1 To v2
            c_串B(v11) = QuShu(c串2, v11)
        Next
        For v11 = 1 To v1
            For v22 = 1 To v2
                ' Every matching pair is collected, including repeats. Getall所有唯一 then removes the
                ' repeats.
                If c_串A(v11) = c_串B(v22) Then
                    If r_text = "" Then
                        r_text = c_串A(v11)
                    Else
                        r_text = r_text + "," + c_串A(v11)
                    End If
                End If
            Next
        Next

        If r_text <> "" Then
            ' The result comes back sorted, not in input order: "b,a,c" and "c,b" give "b,c".
            r_text = Getall所有唯一(r_text)
        End If
        Return r_text
    End Function
#Region "半角全角转换的函数"

#Region "DBC to SBC"
    ''' <summary>
    ''' 全角转换
    ''' </summary>
    ''' <param name="input"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
        Public Function ToSBC全角(ByVal input As String) As String
            '半角转全角：       
            Dim c() As Char = input.ToCharArray()
            ' Converts half-width characters to full-width: a space becomes U+3000, and every
            ' other code below 127 is moved up by 65248. "A" (65) becomes 65313.
            For i As Integer = 0 To c.Length - 1
                If c(i) = Chr(32) Then
                    c(i) = ChrW(12288)
                    Continue For
                End If
                If (c(i) < ChrW(127)) Then
                    c(i) = ChrW(AscW(c(i)) + 65248)
                End If

            Next
            Return New String(c)
        End Function

#End Region

#Region "SBC to DBC"
    ''' <summary>
    ''' 全角转半角
    ''' </summary>
    ''' <param name="input"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
        Public Function ToDBC半角(ByVal input As String) As String
            ' A Nothing input returns "" instead of failing.
            If input Is Nothing Then
                Return ""
            Else
                Dim c() As Char = input.ToCharArray()
                For i As Integer = 0 To c.Length - 1
                    If c(i) = ChrW(12288) Then
                        c(i) = Chr(32)
                        Continue For
                    End If
                    ' Only codes 65281..65374 are moved down by 65248, onto 33..126, which
                    ' reverses ToSBC全角 for the printable characters. 65313 becomes "A".
                    If c(i) > ChrW(65280) AndAlso c(i) < ChrW(65375) Then
                        c(i) = ChrW(AscW(c(i)) - 65248)
                    End If
                Next
                Return New String(c)
            End If
        End Function
#End Region

#End Region
        ''' <summary>
        ''' 取序列值
        ''' </summary>
        ''' <param name="str"></param>
        ''' <param name="Wei"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function QuShu(ByVal str As String, ByVal Wei As Integer) As String
            ' Returns field Wei, counted from 1, or "" when Wei is beyond the field count, below
            ' 1, or str is empty.
            Dim str_quzhi As String
            Dim i, oneLen, t_int, total As Integer
            str_quzhi = ""
            ' total is only the field count for this check. Inside the loop it is reused as the
            ' end index of the current field.
            total = ZuShu(str) '计算串数值
            If Wei <= total Then
                oneLen = Len(str)
                If oneLen > 0 Then
                    t_int = t_int + 1
                    i = 1
                    For ii = 1 To oneLen
                        ' Each comma closes field t_int. i marks where the next field starts.
                        If Mid(str, ii, 1) = "," Then
                            '结束点
                            total = ii - 1
                            ' Trace for "ab,cd,ef" with Wei 2: the comma at 3 moves on to field 2
                            ' starting at 4, and the comma at 6 closes it, giving Mid(str, 4, 2) =
                            ' "cd".
                            If t_int = Wei Then
                                str_quzhi = Mid(str, i, total - i + 1)
                                Exit For
                            Else
                                t_int = t_int + 1
                                i = ii + 1
                            End If
                        End If
                    Next
                    ' The last field has no closing comma, so it is taken from i to the end. ZuShu
                    ' is called again because total was overwritten in the loop.
                    If Wei = ZuShu(str) Then
                        str_quzhi = Mid(str, i, Len(str) - i + 1)
                    End If
                Else

                End If
            End If
            Return str_quzhi

        End Function
        ''' <summary>
        ''' 日期验证
        ''' </summary>
        ''' <param name="Day"></param>
        ''' <param name="Nian"></param>
        ''' <param name="yue"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Get正确日期(ByVal Day As Integer, ByVal Nian As Integer, ByVal yue As Integer) As Date
            ' Clamps the day to the length of the month, so day 31 in a 30-day month becomes 30. A
            ' day below 1 is not adjusted. The "Y-M-D" string is turned into a Date by the
            ' implicit conversion on return.
            If Day > Date.DaysInMonth(Nian, yue) Then
                Return Nian & "-" & yue & "-" & Date.DaysInMonth(Nian, yue)
            Else
                Return Nian & "-" & yue & "-" & Day
            End If
        End Function

        ''' <summary>
        ''' Removes from a TextBox every character that cannot be part of a number. It keeps digits,
        ''' a "-" only in the first position, and only the first ".". The caret stays after the same
        ''' kept character.
        ''' </summary>
        Public Sub GetOnlySum(ByVal text As TextBox)
            Dim newstr, text1 As String
            Dim ii, str_len, cursorindex, xiaxic As Integer
            If text.Text <> "" Then
                ' SelectionStart is 0-based while ii is 1-based, so ii <= cursorindex means the
                ' character lies before the caret. Each removed character there moves the caret
                ' one step left.
                cursorindex = text.SelectionStart
                str_len = text.Text.Length
                For ii = 1 To str_len
                    text1 = Mid(text.Text, ii, 1)
                    If sumTF是否为数值项(text1) Then
                        ' The first character is kept whenever it passes the filter, including
                        ' "-". A leading "." still counts toward the limit of one decimal point.
                        If ii = 1 Then
                            newstr = newstr + text1
                            If text1 = "." Then
                                xiaxic += 1
                            End If
                        Else
                            ' A "-" anywhere after the first position is dropped.
                            If text1 <> "-" Then
                                If text1 = "." Then
                                    If xiaxic = 0 Then
                                        xiaxic += 1
                                        newstr = newstr + text1
                                    Else
                                        If ii <= cursorindex Then
                                            cursorindex = cursorindex - 1
                                        End If
                                    End If
                                Else
                                    newstr = newstr + text1
                                End If

                            Else
                                If ii <= cursorindex Then
                                    cursorindex = cursorindex - 1
                                End If
                            End If
                        End If
                    Else
                        If ii <= cursorindex Then
                            cursorindex = cursorindex - 1
                        End If
                    End If

                Next
                ' Assigning Text moves the caret, so the adjusted position is put back afterward.
                ' Trace: "1a2" with the caret at 3 becomes "12" with the caret at 2.
                text.Text = newstr
                If cursorindex > 0 Then
                    text.SelectionStart = cursorindex
                End If

            End If

        End Sub
        ''' <summary>
        ''' Accepts only single characters: "0", any character whose Val is above 0 (the digits
        ''' 1-9), "." or "-".
        ''' </summary>
        Private Function sumTF是否为数值项(ByVal text As String) As Boolean
            sumTF是否为数值项 = False
            If Len(text) = 1 Then
                If text = "0" Or Val(text) > 0 Or text = "." Or text = "-" Then
                    sumTF是否为数值项 = True
                Else

                End If

            End If
            Return sumTF是否为数值项
        End Function

        ''' <summary>
        ''' 去掉空格,且当找到第一个空格时不再查空格,而直接返回
        ''' </summary>
        ''' <param name="text"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function QuKongHou空后(ByVal text As String, Optional ByVal dy第一个结束 As Boolean = True) As String
            ' By default returns the text after the first space. With dy第一个结束 False the loop keeps
            ' overwriting, so the text after the last space is returned. "a b c" gives "b c" or
            ' "c", and text without a space gives "".
            Dim zzswz, ii As Integer
            Dim newstr As String = ""
            zzswz = Len(text)
            If zzswz > 0 Then
                For ii = 1 To zzswz
                    If Mid(text, ii, 1) = " " Then
                        ' The copy runs to the end of the text, so later spaces stay in the
                        ' result.
                        newstr = Mid(text, ii + 1, zzswz - ii)
                        If dy第一个结束 = True Then
                            Exit For
                        End If
                    End If
                Next
            Else
                newstr = ""
            End If
            Return newstr
        End Function
        ''' <summary>
        ''' 取第一个空格之前的字符
        ''' </summary>
        ''' <param name="text"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function QuKongQian(ByVal text As String) As String
            ' Copies characters until the first space. Text without a space comes back whole.
            Dim zzswz, ii As Integer
            Dim newstr As String
            newstr = ""
            zzswz = Len(text)
            If zzswz > 0 Then
                For ii = 1 To zzswz
                    If Mid(text, ii, 1) = " " Then
                        Exit For
                    Else
                        newstr += Mid(text, ii, 1)
                    End If
                Next
            Else
                newstr = ""
            End If
            Return newstr
        End Function


        ''' <summary>
        ''' 获取切断符号杠前或杠后的字符串，如串1|串2，则返回串1或串2
        ''' </summary>
        ''' <param name="Text"></param>
        ''' <param name="QianOrHou"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetGangText树杠(ByVal Text As String, ByVal QianOrHou As Gang树杠前后) As String
            ' Splits at the first "|" only. "x|y|z" gives "x" before and "y|z" after, and text
            ' without "|" gives "".
            Dim Gang_qianhou As String = ""

            Dim gang_Len As Integer
            gang_Len = Len(Text)
            If gang_Len > 0 Then
                If QianOrHou = Gang树杠前后.树杠前 Then
                    For gg_I = 1 To gang_Len
                        If Mid(Text, gg_I, 1) = "|" Then
                            Gang_qianhou = Mid(Text, 1, gg_I - 1)
                            Exit For
                        End If
                    Next
                End If
                If QianOrHou = Gang树杠前后.树杠后 Then
                    For gg_I = 1 To gang_Len
                        If Mid(Text, gg_I, 1) = "|" Then
                            ' A "|" in the last position has nothing after it and is skipped. The
                            ' loop then goes on to look for a later "|".
                            If gg_I < gang_Len Then
                                Gang_qianhou = Mid(Text, gg_I + 1, gang_Len - gg_I)
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
            Return Gang_qianhou
        End Function

        ''' <summary>
        ''' 将表中指定列的值用，连成一个串
        ''' </summary>
        ''' <param name="tab"></param>
        ''' <param name="col列"></param>
        ''' <param name="fh返回空">是否保留空值</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function datatab列返回字符(ByVal tab As DataTable, ByVal col列 As String, Optional ByVal fh返回空 As Boolean = False) As String
            ' Joins one column of every row with ",". By default, rows whose value prints as ""
            ' (DBNull included) are left out. With fh返回空 True they stay as empty fields, so the
            ' field count matches the row count.
            Dim re As String = ""
            If tab IsNot Nothing Then
                If tab.Rows.Count > 0 Then
                    Dim ii As Integer
                    For ii = 0 To tab.Rows.Count - 1
                        If fh返回空 = False Then
                            If tab.Rows(ii)(col列).ToString <> "" Then
                                If re = "" Then
                                    re = tab.Rows(ii)(col列).ToString
                                Else
                                    re = re + "," + tab.Rows(ii)(col列).ToString
                                End If
                            End If
                        Else
                            ' Rows "a", DBNull, "b" give "a,b" by default and "a,,b" with fh返回空
                            ' True. The comma is added after each value except the last row's.
                            If re = "" Then
                                re = tab.Rows(ii)(col列).ToString
                                If ii < tab.Rows.Count - 1 Then
                                    re += ","
                                End If
                            Else
                                re += tab.Rows(ii)(col列).ToString
                                If ii < tab.Rows.Count - 1 Then
                                    re += ","
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            Return re
        End Function

        ''' <summary>
        ''' 调整两个日期的先后顺序，使date1不晚于date2
        ''' </summary>
        ''' <param name="date1"></param>
        ''' <param name="date2"></param>
        ''' <remarks></remarks>
        Public Sub tiao重排日期(ByRef date1 As Date, ByRef date2 As Date)
            ' date1 and date2 are ByRef, so the caller's variables are swapped in place. Equal
            ' dates are left as they are.
            If date1 > date2 Then
                Dim tmp As Date = date1
                date1 = date2
                date2 = tmp
            End If
        End Sub

        ''' <summary>
        ''' 取得 yyyy年m月d日 方式的日期
        ''' </summary>
        ''' <param name="bdate"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Get年月日方式(ByVal bdate As Date) As String
            ' Month and day are not zero-padded.
            Return bdate.Year & "年" & bdate.Month & "月" & bdate.Day & "日"
        End Function

        ''' <summary>
        ''' 串中是否包含此值（不区分大小写）
        ''' </summary>
        ''' <param name="text"></param>
        ''' <param name="zhi"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function FindBaoHanText(ByVal text As String, ByVal zhi As String) As Boolean
            ' Checks whether a whole field equals zhi, ignoring case. "A,b" contains "a", but "ab"
            ' does not. Errors are skipped by Resume Next, and the function returns False unless a
            ' match sets True.
            On Error Resume Next
            Dim text_len As Long = Len(text)
            If text_len > 0 Then
                Dim ii As Long
                Dim qi As Long = 1
                For ii = 1 To text_len
                    If Mid(text, ii, 1) = "," Then
                        ' qi is where the current field starts, and each comma closes the field
                        ' running from qi to the comma.
                        If zhi.ToLower = Mid(text, qi, ii - qi).ToLower Then
                            FindBaoHanText = True
                            Exit For
                        End If
                        qi = ii + 1
                    End If
                Next
                ' The last field has no trailing comma and is checked here after the loop.
                If zhi.ToLower = Mid(text, qi, text_len - qi + 1).ToLower Then
                    FindBaoHanText = True
                End If
            End If
        End Function

        ''' <summary>
        ''' 串1中是否包含串2中的至少一个值
        ''' </summary>
        ''' <param name="Text1"></param>
        ''' <param name="text2"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Find串一含串二中的至少一值(ByVal Text1 As String, ByVal text2 As String) As Boolean
            ' True as soon as any field of text2 is a whole-field match in Text1, ignoring case.
            ' Either input empty gives False.
            Dim re As Boolean
            If Text1 <> "" And text2 <> "" Then
                Dim zushu1, zushu2, ii As Integer
                zushu1 = ZuShu(Text1)
                zushu2 = ZuShu(text2)
                For ii = 1 To zushu2
                    If FindBaoHanText(Text1, QuShu(text2, ii)) Then
                        re = True
                        Exit For
                    End If
                Next
            End If
            Return re
        End Function

        ''' <summary>
        ''' 对串中每一组取杠前或杠后的字符串
        ''' </summary>
        ''' <param name="Text"></param>
        ''' <param name="Gang"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetGang串中杠(ByVal Text As String, ByVal Gang As Gang树杠前后) As String
            ' Applies GetGangText树杠 to each field and keeps the field count. "a|1,b|2" with 树杠后
            ' gives "1,2". A field without "|" becomes an empty field, so "a,b|2" with 树杠前 gives
            ' ",b".
            Dim re As String = ""
            If Text <> "" Then
                Dim zushu, ii As Integer
                zushu = Me.ZuShu(Text)
                For ii = 1 To zushu
                    If ii = 1 Then
                        re = GetGangText树杠(QuShu(Text, ii), Gang)
                    Else
                        re = re + "," + GetGangText树杠(QuShu(Text, ii), Gang)
                    End If
                Next
            End If
            Return re
        End Function

        ''' <summary>
        ''' 回车换行
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function H回车() As Object
            ' The CR LF pair is returned typed as Object.
            Return vbCrLf
        End Function

        ''' <summary>
        ''' 有这个串段就不加，没有就加，这个串段用，隔开，但返回后，在text后面加
        ''' </summary>
        ''' <param name="Text"></param>
        ''' <param name="Addtext"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function FindAdd(ByVal Text As String, ByVal Addtext As String) As String
            ' Adds Addtext as a new field unless a field already matches it exactly, case
            ' included. With an empty list the result is just Addtext. An empty Addtext falls
            ' through to the end, and the result is Nothing.
            Dim Fjb As Integer
            If Addtext <> "" Then
                Fjb = ZuShu(Text)
                If Fjb > 0 Then
                    For ii = 1 To Fjb
                        If QuShu(Text, ii) = Addtext Then
                            Return Text
                        End If
                    Next
                    ' "a,b" plus "c" gives "a,b,c". "a,b" plus "b" is returned unchanged by the
                    ' loop above.
                    Return Text + "," + Addtext
                Else
                    Return Addtext
                End If
            End If
        End Function
        ''' <summary>
        ''' c串1减去串2后的串
        ''' </summary>
        ''' <param name="c串1"></param>
        ''' <param name="c串2"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function jian减1后的2(ByVal c串1 As String, ByVal c串2 As String) As String
            ' Removes from c串2 every field that matches, ignoring case, any field of c串1. "a,b"
            ' and "A,c,b" give "c". An empty c串1 returns c串2 unchanged.
            Dim New_zifu As String = ""
            If c串1 <> "" Then
                Dim zushu1, ii As Integer
                zushu1 = ZuShu(c串1)
                New_zifu = c串2
                For ii = 1 To zushu1
                    New_zifu = DelText(New_zifu, QuShu(c串1, ii))
                Next
            Else
                New_zifu = c串2
            End If
            Return New_zifu
        End Function
        ''' <summary>
        ''' Removes every occurrence of one character, so "a-b-c" and "-" give "abc". The argument
        ''' is compared with single characters, so a longer argument never matches. Either input
        ''' empty gives "".
        ''' </summary>
        Public Function Del删除指定的字符(ByVal Str As String, ByVal Str一个字符 As String) As String
            Dim newstr As String = ""
            If Str <> "" And Str一个字符 <> "" Then
                For sI = 1 To Str.Length
                    If Mid(Str, sI, 1) <> Str一个字符 Then
                        newstr += Mid(Str, sI, 1)
                    End If
                Next
            End If
            Return newstr
        End Function
        ''' <summary>
        ''' 删除串的内容有这一串则删除没有则不管
        ''' </summary>
        ''' <param name="text"></param>
        ''' <param name="zhi"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function del串内容(ByVal text As String, ByVal zhi As String) As String
            ' Removes from text every field matching, ignoring case, any field of zhi. The
            ' arguments are in the reverse order of jian减1后的2. An empty zhi leaves text unchanged.
            Dim nembertt As String = text
            If zhi <> "" Then
                Dim numb As Integer = ZuShu(zhi)
                For ii = 1 To numb
                    nembertt = DelText(nembertt, QuShu(zhi, ii))
                Next
            End If
            Return nembertt
        End Function

        ''' <summary>
        ''' Rebuilds text without the fields equal to zhi, ignoring case. Empty text gives "".
        ''' </summary>
        Public Function DelText(ByVal text As String, ByVal zhi As String) As String
            Dim encnestr As String = ""
            Dim textzuzu As Integer
            textzuzu = ZuShu(text)
            If textzuzu > 0 Then
                For ii = 1 To textzuzu
                    If zhi.ToLower <> QuShu(text, ii).ToLower Then
                        If encnestr = "" Then
                            encnestr = QuShu(text, ii)
                        Else
                            encnestr = encnestr + "," + QuShu(text, ii)
                        End If
                    End If
                Next
            End If
            Return encnestr
        End Function
        ''' <summary>
        ''' 唯一化串
        ''' </summary>
        ''' <param name="zhi"></param>
        ''' <returns>zhi：a,a,b,b,c,c,d,d结果：a,b,c,d</returns>
        ''' <remarks></remarks>
    Public Function Getall所有唯一(ByVal zhi As String) As String
        ' Returns the distinct fields in ascending string order, using a DataTable sort. "b,c,a,b"
        ' gives "a,b,c". Because the order is by string, "10" comes before "9".
        Dim newstr As String = ""
        If zhi <> "" Then
            Dim zzsu, ii As Integer
            zzsu = ZuShu(zhi)
            Dim dt As New DataTable
            dt.Columns.Add("all", System.Type.GetType("System.String"))
            ' CaseSensitive makes the sort tell "A" and "a" apart. The duplicate test below
            ' compares strings exactly.
            dt.CaseSensitive = True
            Dim x As Integer
            Dim dr As DataRow
            For ii = 1 To zzsu
                dr = dt.NewRow
                Dim str_one As String = ""
                str_one = QuShu(zhi, ii)
                If str_one <> "" Then
                    ' Empty fields stay DBNull. They sort first and print as "", and the join
                    ' below skips an empty first value, so they drop out of the result.
                    dr("all") = QuShu(zhi, ii)
                End If
                dt.Rows.Add(dr)
            Next
            Dim dv As New DataView
            dt.DefaultView.Sort = "all ASC"
            dv = dt.DefaultView
            Dim yy As New DataTable
            ' Clone copies only the columns, giving an empty table to collect the distinct rows
            ' in.
            yy = dt.Clone  '复制dt表的结构到yy表
            For x = 0 To dt.Rows.Count - 1
                If x = 0 Then
                    Dim dr_1 As System.Data.DataRow = Nothing
                    dr_1 = yy.NewRow()
                    dr_1(0) = dv.Item(x)(0)
                    yy.Rows.Add(dr_1)
                Else
                    ' After sorting, equal values sit next to each other, so comparing each row
                    ' with the one before keeps one copy of each.
                    If dv.Item(x)(0).ToString <> dv.Item(x - 1)(0).ToString Then
                        Dim dr_1 As System.Data.DataRow = Nothing
                        dr_1 = yy.NewRow()
                        dr_1(0) = dv.Item(x)(0)
                        yy.Rows.Add(dr_1)
                    End If
                End If
            Next
            If yy.Rows.Count > 0 Then
                For x = 0 To yy.Rows.Count - 1
                    If newstr = "" Then
                        newstr = yy.Rows(x).Item(0).ToString
                    Else
                        newstr = newstr + "," + yy.Rows(x).Item(0).ToString
                    End If

                Next
            End If
        End If
        Return newstr
    End Function
#Region "过滤Regno符合要求"
        ''' <summary>
        ''' Builds a 14-digit timestamp, year then two-digit month, day, hour, minute and second. It
        ''' adds Wei时间后位长 random digits padded with bu时间后补, then bu特别 in lower case.
        ''' </summary>
        Public Function GetRnd生成随机字符(ByVal shijian As Date, Optional ByVal Wei时间后位长 As Integer = 6, Optional ByVal bu时间后补 As String = "0", Optional ByVal bu特别 As String = "") As String
            Dim str, new_str As String
            Dim myval As Double
            Dim A As Integer
            str = shijian.Year & BuZu(shijian.Month, "0", 2) & BuZu(shijian.Day, "0", 2) & BuZu(shijian.Hour, "0", 2) & BuZu(shijian.Minute, "0", 2) & BuZu(shijian.Second, "0", 2)
            ' "1" followed by Wei zeros is 10^Wei, so Int(Rnd() * myval) falls in 0..10^Wei - 1.
            new_str = "1"
            For A = 1 To Wei时间后位长
                new_str = new_str + "0"
            Next
            myval = Val(new_str)
            ' With Wei 6, Rnd 0.0123 gives 12300, which pads to "012300". With Wei 0 the random
            ' part is "0", and BuZu cuts it to "", leaving the timestamp and suffix.
            Return str + BuZu(Int(Rnd() * myval).ToString, bu时间后补, Wei时间后位长) + bu特别.ToLower
        End Function

        ''' <summary>
        ''' 删除指位的文本
        ''' </summary>
        ''' <param name="c串"></param>
        ''' <param name="wei"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Del删除指位的文本(ByVal c串 As String, ByVal wei As Integer) As String
            ' Removes field number wei. If wei is beyond the field count the text is returned as
            ' it is. If wei is below 1 every field is kept and the list is rebuilt. Empty input
            ' gives "".
            Dim newstr As String = ""
            If c串 <> "" Then
                Dim zushu, A As Integer
                zushu = Me.ZuShu(c串)
                If wei > zushu Then
                    newstr = c串
                Else

                    Dim new_zifutext As String = ""
                    For A = 1 To zushu
                        If A <> wei Then
                            If new_zifutext = "" Then
                                new_zifutext = QuShu(c串, A)
                            Else
                                new_zifutext = new_zifutext + "," + QuShu(c串, A)
                            End If
                        End If
                        ' Assigned on every pass, so after the loop newstr holds the fully rebuilt
                        ' list.
                        newstr = new_zifutext
                    Next

                End If
            Else

            End If
            Return newstr
        End Function

    ''' <summary>
    ''' Returns everything after the first field that exactly equals Find文本, case included. "a,b,c"
    ''' with "b" gives "c". Only fields followed by a comma are tested, so a match on the last field
    ''' gives "".
    ''' </summary>
    Public Function Getcuan文本块后的所有块(ByVal Chuan串 As String, ByVal Find文本 As String) As String
        Dim r_zifu As String = ""
        Dim len_str, quxian_length, I As Integer
        If Find文本 = "" Then
            r_zifu = ""
        Else
            If Chuan串 = "" Then
                r_zifu = ""
            Else
                len_str = Chuan串.Length
                quxian_length = 1
                For I = 1 To len_str
                    If Mid(Chuan串, I, 1) = "," Then
                        ' Empty fields, where a comma follows a comma, are never compared.
                        If I > quxian_length Then
                            If Mid(Chuan串, quxian_length, I - quxian_length) = Find文本 Then
                                r_zifu = Mid(Chuan串, I + 1, len_str - I)
                                Exit For
                            End If
                        End If
                        quxian_length = I + 1

                    End If
                Next
            End If
        End If

        Return r_zifu
    End Function

    ''' <summary>
    ''' Adds, in order, each field of c串2 that c串1 lacks, compared case-sensitively. "a,b" merged
    ''' with "b,c" gives "a,b,c".
    ''' </summary>
    Public Function AddTextto串1中增加串2(ByVal c串1 As String, ByVal c串2 As String) As String
        Dim new_str As String = c串1
        If c串2 <> "" Then
            Dim zushu_c串2, A As Integer
            zushu_c串2 = ZuShu(c串2)
            new_str = c串1
            For A = 1 To zushu_c串2
                new_str = AddTextTo串中无就增加(new_str, QuShu(c串2, A))
            Next
        End If
        Return new_str
    End Function


    ''' <summary>
    ''' 填充空串的文本
    ''' </summary>
    ''' <param name="Text"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TC填充空值(ByVal Text As String) As String
        ' Fills each empty field with a counter starting at 1 and leaves the other fields as they
        ' are. ",x,," gives "1,x,2,3".
        Dim tizz As String
        Dim A_int As Integer = 1
        Dim ttext As String = ""
        Dim zushu, I_zuci As Integer
        zushu = Me.ZuShu(Text)
        For I_zuci = 1 To zushu
            tizz = QuShu(Text, I_zuci)
            If tizz = "" Then
                If ttext = "" Then
                    ttext = A_int.ToString
                Else
                    ttext = ttext + "," + A_int.ToString
                End If
                A_int = A_int + 1
            Else
                If ttext = "" Then
                    ttext = tizz
                Else
                    ttext = ttext + "," + tizz
                End If
            End If
        Next
        Return ttext
    End Function

    ''' <summary>
    ''' 过滤掉空值
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Getgl_过滤空值(ByVal text As String) As String
        ' Drops empty fields, so "a,,b," gives "a,b". QuShu is called twice for each field kept.
        Dim newtext As String = ""
        If text <> "" Then
            Dim zz, ii As Integer
            zz = ZuShu(text)
            For ii = 1 To zz
                If QuShu(text, ii) <> "" Then
                    If newtext = "" Then
                        newtext = QuShu(text, ii)
                    Else
                        newtext = newtext + "," + QuShu(text, ii)
                    End If
                End If
            Next

        End If
        Return newtext
    End Function

    ''' <summary>
    ''' 删除空文本格子
    ''' </summary>
    ''' <param name="zhi"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Del空格子(ByVal zhi As String) As String
        Dim re_text As String = ""
        Dim zushu, A As Integer
        zushu = Me.ZuShu(zhi)
        ' Empty fields are dropped; a single non-empty field comes back as it is.
        If zushu > 0 Then
            Dim newtext As String
            For A = 1 To zushu
                newtext = QuShu(zhi, A)
                If newtext <> "" Then
                    If re_text = "" Then
                        re_text = newtext
                    Else
                        re_text = re_text + "," + newtext
                    End If

                End If
            Next
        End If
        Return re_text
    End Function

    ''' <summary>
    ''' txt中不含f则加上
    ''' </summary>
    ''' <param name="c串"></param>
    ''' <param name="f符"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddTextTo串中无就增加(ByVal c串 As String, ByVal f符 As String) As String
        ' Appends f符 as a new field unless a field already equals it, case included. An empty f符
        ' returns c串 unchanged.
        Dim new_str As String = c串
        Dim msjjx As Integer
        Dim str_string As String
        If f符 <> "" Then
            If c串 = "" Then
                new_str = f符
            ElseIf c串 = f符 Then
                new_str = c串
            Else
                str_string = ""
                msjjx = 1
                For A = 1 To c串.Length
                    If Mid(c串, A, 1) = "," Then
                        ' A = 1 means c串 begins with a comma, so the empty first field is not
                        ' compared.
                        If A > 1 Then
                            If Mid(c串, msjjx, A - msjjx) = f符 Then
                                Return new_str
                            End If
                        End If
                        msjjx = A + 1
                    End If
                Next
                ' The last field has no comma after it and is checked separately. When c串 ends
                ' with "," msjjx is past the end, and the check is skipped.
                If msjjx <= c串.Length Then
                    If Mid(c串, msjjx, c串.Length - msjjx + 1) = f符 Then
                        Return new_str
                    End If
                End If
                ' No second comma is added after a trailing one. "a," plus "b" gives "a,b", and
                ' "a" plus "b" gives "a,b" too.
                If Mid(c串, c串.Length, 1) = "," Then
                    new_str = c串 + f符
                Else
                    new_str = c串 + "," + f符
                End If
            End If

        Else

        End If
        Return new_str
    End Function

    ''' <summary>
    ''' 删除列
    ''' </summary>
    ''' <param name="text"></param>
    ''' <param name="col"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DelCol(ByVal text As String, ByVal col As Integer) As String
        ' Drops field col, so "a,b,c" with 2 gives "a,c". col below 1 returns "", and col beyond
        ' the field count keeps every field.
        Dim ii, jjgs As Integer
        Dim dd2 As String = ""
        jjgs = ZuShu(text)
        If col > 0 And jjgs > 0 Then
            For ii = 1 To jjgs
                If Not ii = col Then
                    If dd2 = "" Then
                        dd2 = QuShu(text, ii)
                    Else
                        dd2 = dd2 + "," + QuShu(text, ii)
                    End If
                End If
            Next
        End If
        Return dd2
    End Function

    ''' <summary>
    ''' 替换代码
    ''' </summary>
    ''' <param name="text"></param>
    ''' <param name="W"></param>
    ''' <param name="zhi"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TiDai(ByVal text As String, ByVal W As Integer, ByVal zhi As String) As String
        ' Replaces field W with zhi and keeps the field count. "a,b,c" with 2 and "x" gives
        ' "a,x,c". A W out of range just rebuilds the list.
        Dim new_zifu As String = ""
        Dim W_I As Integer = 0
        Dim jjgs As Integer
        jjgs = ZuShu(text)
        If jjgs > 0 Then
            For W_I = 1 To jjgs
                If Not W_I = W Then
                    If new_zifu = "" Then
                        new_zifu = QuShu(text, W_I)
                    Else
                        new_zifu = new_zifu + "," + QuShu(text, W_I)
                    End If
                Else
                    If new_zifu = "" Then
                        new_zifu = zhi
                    Else
                        new_zifu = new_zifu + "," + zhi
                    End If
                End If
            Next
        End If
        Return new_zifu
    End Function


    ''' <summary>
    ''' 将文本转为日期格式的文本 比如:考试日期为：2010-6-6可以变 2010-6-6 0:00:00 2010-06-06 这种方式
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function mycdate转为日期格式(ByVal text As String) As String
        ' CDate reads the text in the current culture. Any failure jumps to label 100 and gives
        ' "".
        On Error GoTo 100
        Dim newdate As Date
        newdate = CDate(text)
        ' ToString uses the current culture's date and time format, so the time part is included.
        Return newdate.ToString
100:
        Return ""
    End Function

    ''' <summary>
    ''' 将文本转为日期格式的文本 比如:考试日期为：2010-6-6可以变 2010-06-06
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ToYMD年月日(ByVal text As String) As String

        ' Takes out "星期" and then drops the last character, the one that followed it. Text that
        ' has "星期" without a character after it would lose the last character of the date instead.
        If InStr(text, "星期") > 0 Then
            text = text.ToString.Replace("星期", "")
            text = Mid(text, 1, Len(text) - 1)
        End If
        Dim newdate As Date
        newdate = CDate(text)
        Dim newstr As String
        newstr = newdate.Year & "-" & newdate.Month & "-" & newdate.Day
        ' Rebuilding from year, month and day removes any time. The return type turns the Date
        ' back into a String. Text CDate cannot read raises an exception here, since this method
        ' has no error handler.
        Return CDate(newstr)
    End Function

    ''' <summary>
    ''' 取汉字拼音首字母
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PY(ByVal text As String) As String
        ' Adds one capital letter for each character whose Asc value falls in one of the fixed
        ' ranges below, and the first range that matches wins. Characters outside every range add
        ' nothing, so the result can be shorter than the input, and empty input gives "".
        Dim Text_Len, I As Integer
        Dim Return_text As String = ""
        Text_Len = Len(text)
        If Text_Len > 0 Then
            For I = 1 To Text_Len
                ' Asc reads the character's code in the system's ANSI code page.
                Dim code As Integer = Asc(Mid(text, I, 1))
                If (code >= -20319 And code <= -20284) Then
                    Return_text += "A"
                ElseIf (code >= -20283 And code <= -20226) Or (code >= -20063 And code <= -19970) Or (code >= -19807 And code <= -19776) Then
                    Return_text += "B"
                ElseIf (code >= -19775 And code <= -19714) Or (code >= -19551 And code <= -19458) Or (code >= -19295 And code <= -19219) Then
                    Return_text += "C"
                ElseIf (code >= -19218 And code <= -19202) Or (code >= -19039 And code <= -18946) Or (code >= -18783 And code <= -18711) Then
                    Return_text += "D"
                ElseIf (code >= -18710 And code <= -18690) Or (code = -18527) Then
                    Return_text += "E"
                ElseIf (code >= -18526 And code <= -18434) Or (code >= -18271 And code <= -18240) Then
                    Return_text += "F"
                ElseIf (code >= -18239 And code <= -18178) Or (code >= -18015 And code <= -17923) Then
                    Return_text += "G"
                ElseIf (code >= -17759 And code <= -17666) Or (code >= -17503 And code <= -17418) Or (code = -17922) Then
                    Return_text += "H"
                ElseIf (code >= -17417 And code <= -17410) Or (code >= -17247 And code <= -17154) Or (code >= -16991 And code <= -16898) Or (code >= -16735 And code <= -16642) Or (code >= -16479 And code <= -16475) Then
                    Return_text += "J"
                ElseIf (code >= -16474 And code <= -16386) Or (code >= -16223 And code <= -16213) Then
                    Return_text += "K"
                ElseIf (code >= -16212 And code <= -16130) Or (code >= -15967 And code <= -15874) Or (code >= -15711 And code <= -15641) Then
                    Return_text += "L"
                ElseIf (code >= -15640 And code <= -15618) Or (code >= -15455 And code <= -15362) Or (code >= -15199 And code <= -15166) Then
                    Return_text += "M"
                ElseIf (code >= -15165 And code <= -15106) Or (code >= -14943 And code <= -14923) Then
                    Return_text += "N"
                ElseIf (code >= -14922 And code <= -14915) Then
                    Return_text += "O"
                ElseIf (code >= -14914 And code <= -14850) Or (code >= -14687 And code <= -14631) Then
                    Return_text += "P"
                ElseIf (code >= -14630 And code <= -14594) Or (code >= -14431 And code <= -14338) Or (code >= -14175 And code <= -14150) Then
                    Return_text += "Q"
                ElseIf (code >= -14149 And code <= -14091) Then
                    Return_text += "R"
                ElseIf (code >= -14090 And code <= -14082) Or (code >= -13919 And code <= -13826) Or (code >= -13663 And code <= -13570) Or (code >= -13407 And code <= -13319) Then
                    Return_text += "S"
                ElseIf (code >= -13318 And code <= -13314) Or (code >= -13151 And code <= -13058) Or (code >= -12895 And code <= -12839) Then
                    Return_text += "T"
                ElseIf (code >= -12838 And code <= -12802) Or (code >= -12639 And code <= -12557) Then
                    Return_text += "W"
                ElseIf (code >= -12556 And code <= -12546) Or (code >= -12383 And code <= -12290) Or (code >= -12127 And code <= -12034) Or (code >= -11871 And code <= -11848) Then
                    Return_text += "X"
                ElseIf (code >= -11847 And code <= -11778) Or (code >= -11615 And code <= -11522) Or (code >= -11359 And code <= -11266) Or (code >= -11103 And code <= -11056) Then
                    Return_text += "Y"
                ElseIf (code >= -11055 And code <= -11010) Or (code >= -10847 And code <= -10754) Or (code >= -10591 And code <= -10498) Or (code >= -10335 And code <= -10247) Then
                    Return_text += "Z"
                End If
            Next
        End If
        Return Return_text
    End Function


    ''' <summary>
    ''' 检测是不是数字
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function sz数字检测(ByVal text As String) As Boolean
        ' Empty or all-space text counts as a number. Otherwise every character must be a digit.
        Dim re As Boolean = True
        text = Trim(text)
        If text <> "" Then
            Dim ii, nber As Integer
            nber = Len(text)
            For ii = 1 To nber
                ' Val of a single character is 0 for anything but 1-9. A 0 is accepted only for
                ' the character "0", so ".", "-" and inner spaces all fail. "12a" gives False.
                If Val(Mid(text, ii, 1)) = 0 Then
                    If Mid(text, ii, 1) <> "0" Then
                        Return False
                    End If
                End If
            Next
        Else
            ' Empty text, after Trim, returns True.
            re = True
        End If
        Return re
    End Function

    ''' <summary>
    ''' 编号分组设置全法检测
    ''' </summary>
    ''' <param name="bhset">位数设置号</param>
    ''' <param name="chang最长"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function jiance编号分组设置全法检测(ByVal bhset As String, ByVal chang最长 As Integer) As String
        ' Checks a comma list of digit-only widths. It returns "" when valid, or a message saying
        ' what is wrong.
        Dim re As String = ""
        Dim chac_bh, ii As Integer
        Dim astr As String
        On Error GoTo 100
        If bhset = "" Then
            Return "不可以为空"
        End If
        ' astr is a String that holds the field count and is converted back to a number for the
        ' loop.
        astr = ZuShu(bhset)
        For ii = 1 To astr
            If sz数字检测(QuShu(bhset, ii)) = False Then
                Return "字符串中含有非数值字符！"
            Else
                ' Adds up the widths. An empty field passes sz数字检测 and adds 0, so "2,,3" is
                ' accepted with a total of 5.
                chac_bh = chac_bh + Val(QuShu(bhset, ii))
            End If
        Next

        ' A chang最长 of 0 or less turns off the length limit. "2,3,4" with a limit of 8 totals 9
        ' and returns the over-length message ending in "8".
        If chang最长 > 0 Then
            If chac_bh > chang最长 Then
                Return "设置长度超最长长度" + Int(chang最长).ToString
            End If
        End If

        Return re
100:

        ' Reached only through the On Error jump when a step above raises an error.
        Return "字符串不合法"
    End Function
#End Region

#End Region

End Class
