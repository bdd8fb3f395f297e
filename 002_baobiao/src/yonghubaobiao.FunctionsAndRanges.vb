' Formula text for the report grid is analysed and evaluated in two ways. Getyinyong公式中引用的单元格
' scans a formula and collects the cell names it refers to as a comma-separated list. get函数值 works
' out a function's value by repeatedly evaluating the innermost nested call, splicing its result
' back into the text and recursing until one level remains. That last level is dispatched by
' function name: SUM and ROUND are computed here, COUNT goes to B_Count, and the rest goes to
' GetFunzhi文本函数值. Ranges such as "A1:B3" are expanded cell by cell through get冒号范围, and cell
' values are read through getCellText, which needs a Grid.
Imports FlexCell
Imports System.Drawing.Printing

Partial Public Class yonghubaobiao

#Region "公式计算"
    ''' <summary>
    ''' 得到一个普通函数公式中引用的单元格范围
    ''' </summary>
    Public Function Getyinyong公式中引用的单元格(ByVal gs As String) As String
        ' xx marks the start of the text not yet consumed, so anything from xx up to the current
        ' delimiter is one token; yy ends the trailing token; jj is the fixed length of the
        ' formula after any leading "=" is stripped.
        Dim xx, yy, jj As Integer
        Dim lskh As Integer
        Dim hel As String '函数内容

        Dim ret As String = "" '引用记录
        gs = Trim(gs)
        If gs = "" Then
            ret = ""
            Return ret
        End If
        ' A leading "=" is dropped so that character positions refer only to the formula body; a
        ' lone "=" has nothing to scan.
        If Mid(gs, 1, 1) = "=" Then
            If gs.Length > 1 Then
                gs = Mid(gs, 2, gs.Length - 1)
            Else
                Return ""
            End If
        End If
        jj = gs.Length '待处理总长度
        xx = 1 '文本开始
        '查找有效的函数
        For i As Integer = 1 To jj
            ' The token before a "(" must be a function name; any other delimiter closes a plain
            ' operand token that may be a cell or range reference.
            If pd判断数值公式括号(Mid(gs, i, 1), False, True, True, False) = True Then '找到一个括号
                If i > xx Then
                    hel = Mid(gs, xx, i - xx)
                    If Mid(gs, i, 1) = "(" Then
                        ' An unknown function name makes the whole formula yield no references,
                        ' not a partial list.
                        If hs做函数(hel) = False Then
                            ret = ""
                            Return ret
                        End If
                        '说明是找到了一个函数,下面查找匹配的')'
                        If i = jj Then
                            ret = ""
                            Return ret
                        End If
                        ' lskh counts open parentheses, starting at 1 for the one at i, so nested
                        ' calls inside the arguments are skipped until the matching ")" brings it
                        ' to 0.
                        lskh = 1
                        For j As Integer = i + 1 To jj
                            If Mid(gs, j, 1) = "(" Then
                                lskh = lskh + 1
                            End If
                            If Mid(gs, j, 1) = ")" Then
                                lskh = lskh - 1
                            End If
                            If lskh = 0 Then '下面处理函数的内容
                                ' Moving xx past the closing ")" makes the outer loop ignore
                                ' delimiters inside the function just handled: for those i, i > xx
                                ' is false and xx is not changed.
                                xx = j + 1
                                ' hel becomes the full call text, name plus parenthesised
                                ' arguments, which get函数中引用单元格 turns into references.
                                hel = hel & Mid(gs, i, j - i + 1)

                                Dim strs As String = get函数中引用单元格(hel)
                                If strs <> "" Then
                                    If ret = "" Then
                                        ret = strs '单元格不存在的情况本处理放在函数处理处
                                    Else
                                        ret = ret & "," & strs
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                        '判断是不是完全找到
                        If lskh <> 0 Then
                            ret = ""
                            Return ret
                        End If
                    Else '找到了一个括号但不是函数前括号,说明括号内是不是可以计算的单独的内容
                        ' Only tokens that pd判断数值公式括号 does not accept in its first mode are added
                        ' as references; "^" marks are removed first, and a range with ":" is
                        ' expanded to its single cells.
                        If pd判断数值公式括号(hel, True, False, False, False) = False Then
                            hel = hel.Replace("^", "")
                            If InStr(hel, ":") = 0 Then
                                If ret = "" Then
                                    ret = hel
                                Else
                                    ret = ret & "," & hel
                                End If
                            Else
                                If ret = "" Then
                                    ret = get冒号范围(hel)
                                Else
                                    ret = ret & "," & get冒号范围(hel)
                                End If
                            End If
                        End If
                        xx = i + 1
                    End If
                Else
                    ' Two delimiters in a row leave nothing between them, so the token start
                    ' simply moves past this one.
                    If xx <= i Then
                        xx = i + 1
                    End If
                End If
            End If
        Next 'for i

        ' Text after the last delimiter found by the loop is still pending, so it is handled here.
        If xx < gs.Length Then
            '上面处理括号配对的部分
            For i As Integer = xx To gs.Length
                '判断前面是不是有字符
                If pd判断数值公式括号(Mid(gs, i, 1), False, True, True, False) = False Then
                    xx = i
                    Exit For
                End If
            Next
            ' If the first non-delimiter character is the very last one, the list gathered so far
            ' is returned unchanged.
            If xx = gs.Length Then
                Return ret
            Else '还有括号外的字符，只要不是数字都认为是有效的
                ' Because the loop walks backwards, the last assignment wins, so yy ends just
                ' before the first delimiter at or after xx; with no delimiter, yy stays 0 and the
                ' token runs to the end.
                For i As Integer = gs.Length To xx Step -1
                    If pd判断数值公式括号(Mid(gs, i, 1), False, True, True, False) = True Then
                        yy = i - 1
                    End If
                Next
                If yy = 0 Then yy = gs.Length
                hel = Mid(gs, xx, yy - xx + 1) '记录引用的情况
                If pd判断数值公式括号(hel, True, False, False, False) = False Then
                    hel = hel.Replace("^", "")
                    If InStr(hel, ":") = 0 Then
                        If ret = "" Then
                            ret = hel
                        Else
                            ret = ret & "," & hel
                        End If
                    Else
                        If ret = "" Then
                            ret = get冒号范围(hel)
                        Else
                            ret = ret & "," & get冒号范围(hel)
                        End If
                    End If
                End If
            End If
        End If '不大于待处理部分
        ''''判断一下引用的范围要是行列都只有一个不能全部返回空
        If gllei.ts.ZuShu(ret) = 1 Then
            Dim r1, r2 As Integer
            r1 = getRC(ret, 1)
            r2 = getRC(ret, 2)
            If r1 <= 0 Or r2 <= 0 Then
                ret = ""
                Return ret
            End If
        End If
        ''' 处理列表的内容查找重复
        ret = hb合并字符(ret)
        '''
        Return ret
    End Function

    ''' <summary>
    ''' 计算包含冒号的范围"æ2:A3"
    ''' </summary>
    Private Function get冒号范围(ByVal t As String, Optional ByVal zhi As Boolean = False, Optional ByVal g As Grid = Nothing) As String
        ' With zhi False the result is a comma-separated list of cell names; with zhi True it is
        ' the numeric sum of those cells, kept as text.
        Dim ret As String = ""

        If t <> "" Then
            Dim t1, t2 As String
            t1 = ""
            t2 = ""
            ' Only indexes 1 and 2 are used: hang(k, 1) is the row and hang(k, 2) the column of
            ' the k-th end of the range.
            Dim hang(2, 2) As Integer
            Dim yy As Integer
            '取冒号查找
            For i As Integer = 1 To t.Length
                If Mid(t, i, 1) = ":" Then
                    t1 = Mid(t, 1, i - 1)
                    t2 = Mid(t, i + 1, t.Length - i)
                    Exit For
                End If
            Next
            If t1 <> "" And t2 <> "" Then
                hang(1, 1) = getRC(t1, 1) '行
                hang(1, 2) = getRC(t1, 2) '列
                hang(2, 1) = getRC(t2, 1)
                hang(2, 2) = getRC(t2, 2)
                '判断及处理一下是不是前后倒了
                If hang(1, 1) > hang(2, 1) Then
                    yy = hang(1, 1)
                    hang(1, 1) = hang(2, 1)
                    hang(2, 1) = yy
                End If
                If hang(1, 2) > hang(2, 2) Then
                    yy = hang(1, 2)
                    hang(1, 2) = hang(2, 2)
                    hang(2, 2) = yy
                End If
                If hang(1, 1) = 0 Or hang(1, 2) = 0 _
                    Or hang(2, 1) = 0 Or hang(2, 2) = 0 Then
                    ' When summing, a zero coordinate does not abort; those cells are just skipped
                    ' by the y1 > 0 And x1 > 0 test below.
                    If zhi = False Then '不是判断值的情况下加入的可能是文本
                        Return ""
                    End If
                End If
                ' Cells are listed row by row: all columns of the first row come before the next
                ' row.
                For x1 As Integer = hang(1, 1) To hang(2, 1)
                    For y1 As Integer = hang(1, 2) To hang(2, 2)
                        If zhi = False Then
                            If ret = "" And x1 > 0 Then
                                ret = ExcelMode(y1) & x1.ToString
                            ElseIf x1 > 0 And ret <> "" Then
                                ret = ret & "," & ExcelMode(y1) & x1.ToString
                            End If
                        Else
                            If y1 > 0 And x1 > 0 Then
                                ' Thousands separators are removed before Val, so a cell showing
                                ' "1,234" adds 1234; Val of an empty running total is 0.
                                ret = Val(ret) + Val(getCellText(g, ExcelMode(y1) & x1.ToString).Replace(",", ""))
                            End If
                        End If
                    Next
                Next
            End If
        End If

        Return ret
    End Function


    Private Function get函数值(ByVal hs As String, ByVal g As Grid) As String
        Dim ghs As String = ""
        hs = Trim(hs)
        If hs = "" Then
            ghs = "0"
            Return ghs
        End If

        ' bi is the position of the second "(" in the text, the start of the first nested level;
        ' ylian balances parentheses from there.
        Dim bi, ylian As Integer '第一个嵌套
        Dim ku, kh As Integer '括号数 kh是左边括号减右边括号的数
        Dim ixx As String

        For i As Integer = 1 To hs.Length
            ixx = Mid(hs, i, 1)
            If ixx = "(" Then
                ku = ku + 1
            End If
            If ku = 2 Then
                If bi = 0 Then
                    bi = i
                End If
            End If
        Next
        If ku > 1 Then '至少有两层括号
            '首先处理嵌套
            '判断嵌套的前一个字符是不是前括号
            If Mid(hs, bi - 1, 1) = "(" Then
                For i As Integer = bi To hs.Length
                    If Mid(hs, i, 1) = "(" Then ylian = ylian + 1 Else If Mid(hs, i, 1) = ")" Then ylian = ylian - 1
                    If ylian = 0 Then
                        hs = GetNewText替换字符(hs, bi, i, JSgs计算一个单独文本公式(Mid(hs, bi, i - bi + 1), g))
                        ghs = get函数值(hs, g)
                        Exit For
                    End If
                Next
            Else '没有前括号说明是前面的参数中的括号

                Dim index As Integer = 0 '首先查找函数括号配对的前括号
                Dim kh_s, kh_e As Integer '在前括号前,括号数
                ' Otherwise the nested "(" belongs to an inner function call, so the scan goes
                ' back to the preceding delimiter or comma to find where that call's name starts.
                For i As Integer = bi - 1 To 1 Step -1
                    If pd判断数值公式括号(Mid(hs, i, 1), False, True, True, False) = True Or Mid(hs, i, 1) = "," Then
                        index = i + 1
                        Exit For
                    End If
                Next
                ' kh_s balances parentheses from bi, so kh_e becomes the ")" that closes the inner
                ' call; if none is found it stays 0.
                For i As Integer = bi To hs.Length '查找后括号
                    If Mid(hs, i, 1) = "(" Then kh_s = kh_s + 1
                    If Mid(hs, i, 1) = ")" Then kh_s = kh_s - 1
                    If kh_s = 0 Then
                        kh_e = i
                        Exit For
                    End If
                Next
                '判断找到的是不是合格
                If kh_e > 0 Then
                    Dim text1 As String
                    Dim newhs As String
                    ' The inner call is evaluated recursively and its text is swapped for the
                    ' result, then the shorter formula is evaluated again.
                    text1 = get函数值(Mid(hs, index, kh_e - index + 1), g)
                    If kh_e < hs.Length Then
                        newhs = Mid(hs, 1, index - 1) & text1 & Mid(hs, kh_e + 1, hs.Length - kh_e)
                    Else
                        newhs = Mid(hs, 1, index - 1) & text1
                    End If
                    ghs = get函数值(newhs, g)
                Else
                    ghs = ""
                End If

            End If

        Else '重新查找一级子函数
            ' With at most one "(" the text is a single call; an unrecognised name gives an empty
            ' result.
            Dim ghsss As String = ""
            ghsss = Get函数名称(hs)
            If ghsss = "" Then
                ghs = ""
                Return ghs
            End If
            If ghsss.ToLower = "sum" Then
                ' Arguments are split on commas by walking the characters: qs is where the current
                ' argument starts, and the argument after the last comma is handled once the loop
                ' ends.
                Dim th As String = GetNew函数中的值(hs)
                If th <> "" Then
                    Dim zs, qs As Integer
                    zs = gllei.ts.ZuShu(th)
                    zs = th.Length
                    qs = 1
                    Dim tcs As String = ""
                    Dim zhiji As Double = 0
                    For i As Integer = 1 To zs
                        If Mid(th, i, 1) = "," Then
                            tcs = Mid(th, qs, i - qs)
                            If tcs <> "" Then
                                ' A range argument adds the sum of its cells, and any other
                                ' argument adds Val of its evaluated text; for example, "A1:A2,5"
                                ' gives the sum of A1 and A2 plus 5.
                                If InStr(tcs, ":") > 0 Then
                                    zhiji = zhiji + get冒号范围(tcs, True, g)
                                Else
                                    zhiji = zhiji + Val(JSgs计算一个单独文本公式(tcs, g))
                                End If
                            End If
                            qs = i + 1
                        End If
                    Next
                    If qs <= zs Then
                        tcs = Mid(th, qs, zs - qs + 1)
                        If tcs <> "" Then
                            If InStr(tcs, ":") > 0 Then
                                zhiji = zhiji + get冒号范围(tcs, True, g)
                            Else
                                zhiji = zhiji + Val(JSgs计算一个单独文本公式(tcs, g))
                            End If
                        End If
                    End If
                    ghs = Val(zhiji).ToString
                Else
                    ghs = "0"
                End If
            ElseIf ghsss.ToLower = "getcell" Then
                Dim th As String = GetNew函数中的值(hs)
                If th <> "" Then
                    ' GETCELL returns a cell's text only for exactly one argument; for other
                    ' counts ghs stays empty.
                    If gllei.ts.ZuShu(th) = 1 Then
                        ghs = getCellText(g, th)
                        Return ghs
                    End If
                End If

            ElseIf ghsss.ToLower = "round" Then
                Dim th As String = GetNew函数中的值(hs)
                If th <> "" Then
                    Dim zhi, jindu As Integer
                    Dim x As Double

                    zhi = gllei.ts.ZuShu(th)
                    ' With more than one item, the precision comes from the zhi-th item, and the
                    ' value comes from the items before it. A single item is rounded to 0 digits.
                    If zhi > 1 Then jindu = Int(Val(JSgs计算一个单独文本公式(gllei.ts.QuShu(th, zhi), g)))
                    ' For three or more arguments, yy2 is all text before the last comma,
                    ' evaluated as one expression: "1,5,2" gives precision 2 and the value of
                    ' "1,5".
                    If zhi <= 2 Then
                        x = Val(JSgs计算一个单独文本公式(gllei.ts.QuShu(th, 1), g))
                    Else
                        Dim yy1 As Integer = 1, yy2 As String = ""
                        For i As Integer = 1 To th.Length
                            If Mid(th, i, 1) = "," Then
                                yy1 = yy1 + 1
                                If yy1 = zhi Then
                                    yy2 = Mid(th, 1, i - 1)
                                    Exit For
                                End If
                            End If
                        Next
                        x = Val(JSgs计算一个单独文本公式(yy2, g))
                    End If
                    ' Math.Round rejects a digit count below 0 or above 15, so a precision such as
                    ' 16 produces the error text instead of a number.
                    Try
                        ghs = Math.Round(x, jindu)
                    Catch ex As Exception
                        ghs = "#错误公式"
                    End Try
                Else
                    ghs = "0"
                End If
            ElseIf ghsss.ToLower = "count" Then
                ghs = B_Count(hs, g)
                Return ghs
            ElseIf ghsss.ToLower = "average" Then

            ElseIf ghsss.ToLower = "max" Then

            ElseIf ghsss.ToLower = "min" Then

            Else
                ghs = GetFunzhi文本函数值(hs, g)
                Return ghs
            End If
        End If


        Return ghs
    End Function


    ''' <summary>
    ''' 得到count函数的值
    ''' </summary>
    Private Function B_Count(ByVal hs As String, ByVal g As Grid) As String
        ' Arguments are split on commas in the same way as SUM, but each one adds a count of
        ' numeric values instead of a sum.
        Dim ghs As String = GetNew函数中的值(hs)
        If ghs <> "" Then
            Dim zs, qs As Integer
            zs = gllei.ts.ZuShu(ghs)
            zs = ghs.Length
            qs = 1
            Dim tcs As String = ""
            Dim zhiji As Double = 0
            For i As Integer = 1 To zs
                If Mid(ghs, i, 1) = "," Then
                    tcs = Mid(ghs, qs, i - qs)
                    If tcs <> "" Then
                        If InStr(tcs, ":") > 0 Then
                            zhiji = zhiji + get范围计数(tcs, g)
                        ElseIf jiance单元格名称检测(tcs) Then
                            zhiji = zhiji + get范围计数(tcs & ":" & tcs, g)
                        Else
                            ' Any other argument counts 1 when its evaluated text is numeric, so a
                            ' literal such as "7" counts once.
                            If IsNumeric(JSgs计算一个单独文本公式(tcs, g)) Then zhiji = zhiji + 1
                        End If
                    End If
                    qs = i + 1
                End If
            Next
            If qs <= zs Then
                tcs = Mid(ghs, qs, zs - qs + 1)
                If tcs <> "" Then
                    If InStr(tcs, ":") > 0 Then
                        zhiji = zhiji + get范围计数(tcs, g)
                    ElseIf jiance单元格名称检测(tcs) Then
                        zhiji = zhiji + get范围计数(tcs & ":" & tcs, g)
                    Else
                        If IsNumeric(JSgs计算一个单独文本公式(tcs, g)) Then zhiji = zhiji + 1
                    End If
                End If
            End If
            Return (Val(zhiji).ToString)
        End If

        Return "0"
    End Function

    Private Function get范围计数(ByVal t As String, ByVal g As Grid) As Integer
        Dim n As Integer = 0
        ' If the range has a zero coordinate, get冒号范围 returns "", Split yields one empty name, and
        ' the count is 0.
        For Each c As String In get冒号范围(t, False, g).Split(","c)
            Dim v As String = getCellText(g, c).Replace(",", "")
            ' Commas are removed before IsNumeric, so formatted numbers such as "1,234" count
            ' while blank cells do not.
            If c <> "" And v <> "" And IsNumeric(v) Then n = n + 1
        Next
        Return n
    End Function

    Private Function getCellText(ByVal g As Grid, ByVal Cell As String) As String
        Dim ret As String = ""
        If Not (g Is Nothing) Then
            If Cell <> "" Then
                Dim hang, lie As Integer
                hang = getRC(Cell, 1) '行
                lie = getRC(Cell, 2) '列
                ' Row and column must be at least 1 and below g.Rows and g.Cols; any other name,
                ' or a missing grid, reads as an empty string.
                If hang > 0 And lie > 0 And hang < g.Rows And lie < g.Cols Then
                    ret = g.Cell(hang, lie).Text
                End If
            End If
        End If
        Return ret
    End Function

#End Region


End Class
