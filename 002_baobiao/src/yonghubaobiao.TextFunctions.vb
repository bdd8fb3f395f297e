Imports System.Data.SqlClient
Imports FlexCell

Partial Public Class yonghubaobiao

    Public Function GetFunzhi文本函数值(ByVal T As String, ByVal g As Grid) As String
        GetFunzhi文本函数值 = "0"
        If T <> "" Then
            Dim hanshuming As String
            hanshuming = Get函数名称(T)
            If hanshuming = "得到关键字" Then hanshuming = "ddgjz"
            If hanshuming = "字符连接" Then hanshuming = "zflj"
            If hanshuming.ToLower = "sql语句取数" Then hanshuming = "getselectsql"
            If hanshuming.ToLower = "gettabcell" Then hanshuming = "gettabcell"
            Select Case hanshuming.ToLower
                Case "dyname"
                    ' The dyname branch looks values up in bFindGetForDyname对应取数, which needs the
                    ' columns sx, bid and value. If that table is Nothing or has no rows, the
                    ' result is "" rather than the default "0".
                    If bFindGetForDyname对应取数 Is Nothing Then
                        Return ""
                    End If
                    If bFindGetForDyname对应取数.Rows.Count = 0 Then
                        Return ""
                    End If

                    Dim canshu1, canshu2 As String
                    ' Argument 1 is matched against sx and is required. Argument 2 is optional
                    ' and, when present, is also matched against bid.
                    canshu1 = Trim(gllei.ts.QuShu(Get函数内值(T), 1))
                    canshu2 = Trim(gllei.ts.QuShu(Get函数内值(T), 2))
                    ' From here on, a dyname call that finds no matching row returns "" instead of
                    ' "0".
                    GetFunzhi文本函数值 = ""
                    If canshu1 = "" Then
                        Return ""
                    End If
                    If canshu2 = "" Then
                        ' With no second argument, the first row whose sx equals canshu1 wins and
                        ' bid is ignored. The comparison is exact and case-sensitive.
                        For i As Integer = 0 To bFindGetForDyname对应取数.Rows.Count - 1
                            If bFindGetForDyname对应取数.Rows(i).Item("sx").ToString = canshu1 Then
                                Return bFindGetForDyname对应取数.Rows(i).Item("value").ToString
                            End If
                        Next
                    Else
                        ' Both columns must match. Because the comparison uses And, both sides are
                        ' always evaluated.
                        For i As Integer = 0 To bFindGetForDyname对应取数.Rows.Count - 1
                            If bFindGetForDyname对应取数.Rows(i).Item("sx").ToString = canshu1 And bFindGetForDyname对应取数.Rows(i).Item("bid").ToString = canshu2 Then
                                Return bFindGetForDyname对应取数.Rows(i).Item("value").ToString
                            End If
                        Next
                    End If


                ' The value of QuShu(zz, 1) selects the keyword and QuShu(zz, 3) becomes the
                ' prefix she. Not every case prepends she: the table lookups for 表年, 表月 and 表日,
                ' and the 条件值, 用户名, 制表人 and date-arithmetic cases, return their value without it.
                Case "ddgjz" '得到关键字("表年")
                    Dim zz, she As String
                    zz = Get函数内值(T)
                    she = gllei.ts.QuShu(zz, 3)
                    Select Case gllei.ts.QuShu(zz, 1)
                        Case "年"
                            Return she & bNian
                        Case "月"
                            Return she & bYue
                        Case "日"
                            Return she & bRi
                        Case "日期"
                            ' Empty and 年月 produce the same 年/月 text. Any format string other than
                            ' the five listed falls out of the Select, and the function returns
                            ' "0".
                            If gllei.ts.QuShu(zz, 2) = "" Then
                                Return she & bNian & "年" & bYue & "月"
                            End If
                            If gllei.ts.QuShu(zz, 2) = "年月" Then
                                Return she & bNian & "年" & bYue & "月"
                            End If
                            If gllei.ts.QuShu(zz, 2) = "年.月" Then
                                Return she & bNian & "." & bYue
                            End If
                            If gllei.ts.QuShu(zz, 2) = "年月日" Then
                                Return she & bNian & "年" & bYue & "月" & bRi & "日"
                            End If
                            If gllei.ts.QuShu(zz, 2) = "年-月-日" Then
                                Return she & bNian & "-" & bYue & "-" & bRi
                            End If
                        Case "时间"
                            ' DateTime.Now is concatenated directly, so its text follows the
                            ' current culture's default date and time format.
                            Return she & System.DateTime.Now
                        Case "公司名称"
                            ' 公司名称 and 主体全称 return the same setting. 公司简称 and 主体名称 share the
                            ' shorter name.
                            Return she & gllei.gShezhi公设置.G_ZhuTiAllName
                        Case "主体全称"
                            Return she & gllei.gShezhi公设置.G_ZhuTiAllName
                        Case "主体名称"
                            Return she & gllei.gShezhi公设置.G_ZhuTiName
                        Case "公司简称"
                            Return she & gllei.gShezhi公设置.G_ZhuTiName
                        Case "账套名称"
                            Return she & gllei.gShezhi公设置.G_zhangTaoName


                            '表示语句录入的时候的关键字
                        Case "表年"
                            ' When BiaoTab关键字 exists, it is the only source: an empty table gives
                            ' "" and the prefix is not added. When the table is Nothing,
                            ' baobiaoTiaoJian is read instead. Going by the separators passed to
                            ' ZhiFu任意字符分段, it is treated as ";"-separated segments of key=value.
                            ' The first segment whose key is 年 returns she plus its value. If no
                            ' segment matches, the result is "0".
                            If Not BiaoTab关键字 Is Nothing Then
                                If BiaoTab关键字.Rows.Count > 0 Then
                                    Return gllei.FindTabGetColtext(BiaoTab关键字, "条件", "年", "值")
                                Else
                                    Return ""
                                End If
                            Else
                                If baobiaoTiaoJian <> "" Then
                                    Dim fenduan1 As New TextSet.ZhiFu任意字符分段(";") '分段
                                    Dim i1 As Integer
                                    Dim gang1 As New TextSet.ZhiFu任意字符分段("=")
                                    For i1 = 1 To fenduan1.ZuShu(baobiaoTiaoJian) - 1
                                        If gang1.QuShu(fenduan1.QuShu(baobiaoTiaoJian, i1), 1) = "年" Then
                                            Return she & gang1.QuShu(fenduan1.QuShu(baobiaoTiaoJian, i1), 2)
                                        End If
                                    Next
                                End If
                            End If
                        ' Same lookup as 表年, with the key 月.
                        Case "表月"
                            If Not BiaoTab关键字 Is Nothing Then
                                If BiaoTab关键字.Rows.Count > 0 Then
                                    Return gllei.FindTabGetColtext(BiaoTab关键字, "条件", "月", "值")
                                Else
                                    Return ""
                                End If
                            Else
                                If baobiaoTiaoJian <> "" Then
                                    Dim fenduan1 As New TextSet.ZhiFu任意字符分段(";") '分段
                                    Dim i1 As Integer
                                    Dim gang1 As New TextSet.ZhiFu任意字符分段("=")
                                    For i1 = 1 To fenduan1.ZuShu(baobiaoTiaoJian) - 1
                                        If gang1.QuShu(fenduan1.QuShu(baobiaoTiaoJian, i1), 1) = "月" Then
                                            Return she & gang1.QuShu(fenduan1.QuShu(baobiaoTiaoJian, i1), 2)
                                        End If
                                    Next
                                End If
                            End If
                        ' Same lookup as 表年, with the key 日.
                        Case "表日"
                            If Not BiaoTab关键字 Is Nothing Then
                                If BiaoTab关键字.Rows.Count > 0 Then
                                    Return gllei.FindTabGetColtext(BiaoTab关键字, "条件", "日", "值")
                                Else
                                    Return ""
                                End If
                            Else
                                If baobiaoTiaoJian <> "" Then
                                    Dim fenduan1 As New TextSet.ZhiFu任意字符分段(";") '分段
                                    Dim i1 As Integer
                                    Dim gang1 As New TextSet.ZhiFu任意字符分段("=")
                                    For i1 = 1 To fenduan1.ZuShu(baobiaoTiaoJian) - 1
                                        If gang1.QuShu(fenduan1.QuShu(baobiaoTiaoJian, i1), 1) = "日" Then
                                            Return she & gang1.QuShu(fenduan1.QuShu(baobiaoTiaoJian, i1), 2)
                                        End If
                                    Next
                                End If
                            End If

                            '下面表示日期上的计算
                        Case "昨天"
                            ' Arguments 2 to 4 are each evaluated as formulas against grid g
                            ' before being passed to get昨天. The three 昨天 cases differ only in the
                            ' unit string passed last.
                            Return get昨天(JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 2), g), JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 3), g), JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 4), g), "日")
                        Case "昨天的月"
                            Return get昨天(JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 2), g), JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 3), g), JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 4), g), "月")
                        Case "昨天的年"
                            Return get昨天(JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 2), g), JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 3), g), JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 4), g), "年")

                        Case "上月"
                            ' Same pattern as the 昨天 cases, but with two evaluated arguments
                            ' passed to get上月.
                            Return get上月(JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 2), g), JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 3), g), "月")
                        Case "上月的年"
                            Return get上月(JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 2), g), JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 3), g), "年")
                        Case "月末最后一天"
                            Return get月末最后一天(JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 2), g), JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 3), g))
                        Case "上季度"
                            Dim ji As Integer
                            ' Val turns non-numeric text into 0. Quarter 3 returns "2" and quarter
                            ' 1 wraps to "4". A value of 0 or below falls through, and the
                            ' function returns "0".
                            ji = Val(JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 2), g))
                            If ji > 0 Then
                                If ji > 1 Then
                                    Return (ji - 1).ToString
                                Else
                                    Return "4"
                                End If
                            Else
                            End If
                        Case "上季度的年"
                            Dim ji As Integer
                            ' Here the quarter is argument 3 and the year is argument 2. Quarters
                            ' 2 and above return the evaluated year unchanged. Quarter 1 returns
                            ' the year minus one, for example 100 becomes "99". A year of 1 or
                            ' less yields "". The year formula is evaluated again on each use.
                            ji = Val(JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 3), g))
                            If ji > 0 Then
                                If ji > 1 Then
                                    Return JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 2), g)
                                Else
                                    If Val(JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 2), g)) - 1 > 0 Then
                                        Dim yd As Double
                                        yd = Val(JSgs计算一个单独文本公式(gllei.ts.QuShu(zz, 2), g)) - 1
                                        Return yd.ToString
                                    Else
                                        Return ""
                                    End If
                                End If
                            Else
                            End If

                        ' Argument 2 names the condition key. BiaoTab关键字 is preferred, as in 表年.
                        ' Otherwise the keys in baobiaoTiaoJian are compared with cunchu.ToLower,
                        ' so a key stored with upper-case letters is never matched. An empty key
                        ' returns "". An unmatched key returns "0".
                        Case "条件值" '表年 表月 表日导入模板之后
                            Dim cunchu As String
                            cunchu = gllei.ts.QuShu(zz, 2)
                            If cunchu <> "" Then
                                If Not BiaoTab关键字 Is Nothing Then
                                    If BiaoTab关键字.Rows.Count > 0 Then
                                        Return gllei.FindTabGetColtext(BiaoTab关键字, "条件", cunchu, "值")
                                    Else
                                        Return ""
                                    End If
                                Else
                                    Dim fenduan1 As New TextSet.ZhiFu任意字符分段(";") '分段
                                    Dim i1 As Integer
                                    Dim gang1 As New TextSet.ZhiFu任意字符分段("=")
                                    For i1 = 1 To fenduan1.ZuShu(baobiaoTiaoJian) - 1
                                        If gang1.QuShu(fenduan1.QuShu(baobiaoTiaoJian, i1), 1) = cunchu.ToLower Then
                                            Dim cunchuz As String
                                            ' The value comes from the QuKongHou空后 result. Only
                                            ' when that is empty does the code fall back to the
                                            ' QuKongQian result of the same text.
                                            cunchuz = gllei.ts.QuKongHou空后(gang1.QuShu(fenduan1.QuShu(baobiaoTiaoJian, i1), 2), True)
                                            If cunchuz <> "" Then
                                                Return cunchuz
                                            Else
                                                Return gllei.ts.QuKongQian(gang1.QuShu(fenduan1.QuShu(baobiaoTiaoJian, i1), 2))
                                            End If
                                        End If
                                    Next
                                End If
                            Else
                                Return ""
                            End If

                            '得到登录账套中的一些东西
                        Case "用户名"
                            Return gllei.gShezhi公设置.G_YongHuName
                        Case "制表人"
                            ' 制表人 reads XiuGairenName from BaoBiaoZiBiao. Argument 2 gives the
                            ' template id, and argument 3 gives the save condition, which defaults
                            ' to the current baobiaoTiaoJian. Single quotes are doubled before
                            ' both are put into the SQL. The result is assigned to the function
                            ' name, so execution leaves through End Function.
                            Dim botab As String
                            Dim tiaojian As String
                            Dim shezhitables As New DataTable
                            botab = gllei.ts.QuShu(zz, 2)
                            If botab = "" Then
                                Return ""
                            End If
                            tiaojian = gllei.ts.QuShu(zz, 3)
                            If tiaojian = "" Then
                                tiaojian = baobiaoTiaoJian
                            End If
                            shezhitables = gllei.GetDataTable("select top 1 XiuGairenName from BaoBiaoZiBiao where mobanbid='" & Replace(botab, "'", "''") & "' and savewhere='" & Replace(tiaojian, "'", "''") & "'")
                            If shezhitables.Rows.Count > 0 Then
                                GetFunzhi文本函数值 = shezhitables.Rows(0).Item("XiuGairenName").ToString
                            Else
                                Return ""
                            End If
                        ' An unknown keyword leaves the default "0" as the result.
                        Case Else
                    End Select
                ' The argument list here comes from GetNew函数中的值, not Get函数内值. Argument 1 is run as
                ' SQL exactly as written. Argument 2 names the column. Argument 3 is a zero-based
                ' row index that defaults to 0 when empty; for example, "2" needs at least three
                ' rows. An out-of-range row, an empty column name or any exception gives "#无效语句".
                ' An empty argument list returns "0".
                Case "getselectsql"
                    Dim canshu, sqlstr As String
                    Dim beginhang As Integer
                    canshu = GetNew函数中的值(T)

                    If canshu <> "" Then
                        Try
                            Dim shezhitables As New DataTable
                            Dim i1 As String
                            sqlstr = gllei.ts.QuShu(canshu, 1)
                            i1 = Trim(gllei.ts.QuShu(canshu, 2))
                            shezhitables = gllei.GetDataTable(sqlstr)
                            beginhang = Int(Val(gllei.ts.QuShu(canshu, 3)))
                            If shezhitables.Rows.Count > beginhang And i1 <> "" Then
                                Return shezhitables.Rows(beginhang).Item(i1).ToString
                            Else
                                Return "#无效语句"
                            End If
                        Catch ex As Exception
                            Return "#无效语句"
                        End Try
                    Else
                    End If
                ' zflj splits the text before the 树杠 marker on commas and appends zhezhi, the text
                ' after the marker, to every non-empty piece, including the last one. If there is
                ' no "before" part, the whole argument text is split. For example, xiazhi "a,,b"
                ' with zhezhi "-" gives "a-b-", because the empty piece between the commas is
                ' dropped.
                Case "zflj"
                    Dim zhi, zhezhi As String
                    zhi = GetNew函数中的值(T)
                    If zhi <> "" Then
                        Dim xiazhi As String
                        zhezhi = gllei.ts.GetGangText树杠(zhi, TextSet.TextSet.Gang树杠前后.树杠后)
                        Dim wenzhang As String
                        Dim fanhui As String
                        wenzhang = ""
                        fanhui = ""
                        xiazhi = gllei.ts.GetGangText树杠(zhi, TextSet.TextSet.Gang树杠前后.树杠前)
                        If xiazhi = "" Then
                            xiazhi = zhi
                        End If
                        If xiazhi = "" Then
                            Return ""
                        End If
                        Dim a1, a2, a3 As Integer
                        a3 = xiazhi.Length
                        a1 = 1
                        For a2 = 1 To a3
                            If Mid(xiazhi, a2, 1) = "," Then
                                ' The length a2 - a1 is the text between the previous comma and
                                ' this one. Two adjacent commas give length 0, so that piece is
                                ' skipped.
                                wenzhang = Mid(xiazhi, a1, a2 - 1 - a1 + 1)
                                If wenzhang <> "" Then
                                    If fanhui = "" Then
                                        fanhui = wenzhang & zhezhi
                                    Else
                                        fanhui = fanhui & wenzhang & zhezhi
                                    End If
                                End If
                                a1 = a2 + 1
                            End If

                        Next
                        ' This picks up the text after the last comma. When the text ends with a
                        ' comma, a1 has moved past a3 and nothing is added.
                        If a1 <= a3 Then
                            wenzhang = Mid(xiazhi, a1, a3 - a1 + 1)
                            If wenzhang <> "" Then
                                If fanhui = "" Then
                                    fanhui = wenzhang & zhezhi
                                Else
                                    fanhui = fanhui & wenzhang & zhezhi
                                End If
                            End If
                        End If
                        Return fanhui
                    Else
                    End If
                ' The mode is read from the GetTabCell取数方法 field. The whole-table path also passes
                ' True only when bGetTabCell计算方式 is getsql. Any other mode returns "0".
                Case "gettabcell"
                    If GetTabCell取数方法 = GetTabCell取值的方法.d单格 Then
                        Return Gettabcell(T, g)
                    ElseIf GetTabCell取数方法 = GetTabCell取值的方法.a全表 Then
                        If bGetTabCell计算方式 = GetTabCell取值的方法.getsql Then
                            Return Gettabcell全表计算(T, g, True)
                        Else
                            Return Gettabcell全表计算(T, g, False)
                        End If
                    Else


                    End If
                ' Both names share FindHangLieGet and differ only in the direction passed.
                Case "findhangget"
                    Return FindHangLieGet(T, g, FindGet方法.Heng横)
                Case "findlieget"
                    Return FindHangLieGet(T, g, FindGet方法.Shu竖)
                ' GetIFWei如果的位 evaluates argument 1, and the result is argument flag + 1; for
                ' example, flag 1 selects argument 2. A chosen value that is not plain numeric
                ' text is evaluated as a formula when it contains an operator or a cell reference.
                ' Otherwise it is returned as literal text. An empty argument list gives "0".
                Case "if"
                    Dim canshu, tiaojian, shuchu As String
                    '分段，计算
                    Dim flag As Integer
                    canshu = GetNew函数中的值(T)
                    If canshu <> "" Then
                        tiaojian = gllei.ts.QuShu(canshu, 1)
                        flag = GetIFWei如果的位(tiaojian, g)
                        shuchu = gllei.ts.QuShu(canshu, flag + 1)
                        If zf纯数字符(shuchu) = False Then
                            If pd判断一个字符串中是否有运符(shuchu) = True Then
                                shuchu = JSgs计算一个单独文本公式(shuchu, g)
                            ElseIf Getyinyong公式中引用的单元格(shuchu) <> "" Then
                                shuchu = JSgs计算一个单独文本公式(shuchu, g)
                            End If
                        End If
                        Return shuchu
                    Else
                        Return "0"
                    End If
                ' ifstr splits argument 1 at its first "=" into two trimmed sides. Each side that
                ' passes the cell-name check is replaced by that cell's text in g. The two sides
                ' are then compared as exact strings: equal selects argument 3's predecessor,
                ' argument 2, and unequal selects argument 3. A condition with no "=" leaves both
                ' sides "", so argument 2 is chosen.
                Case "ifstr"
                    Dim canshu, tiaojian, xiaozhi1, xiaozhi2, shuchu As String
                    '分段，计算
                    Dim flag, i As Integer
                    canshu = GetNew函数中的值(T)

                    If canshu <> "" Then
                        tiaojian = gllei.ts.QuShu(canshu, 1)

                        If tiaojian = "" Then Return ""
                        xiaozhi1 = ""
                        xiaozhi2 = ""
                        For i = 1 To tiaojian.Length
                            If Mid(tiaojian, i, 1) = "=" Then
                                Try
                                    xiaozhi1 = Trim(Mid(tiaojian, 1, i - 1)) : xiaozhi2 = Trim(Mid(tiaojian, i + 1, tiaojian.Length - i))
                                Catch ex As Exception
                                    Return ""
                                End Try
                                Exit For
                            End If
                        Next
                        If jiance单元格名称检测(xiaozhi1) = True Then
                            xiaozhi1 = getCellText(g, xiaozhi1)

                        End If
                        If jiance单元格名称检测(xiaozhi2) = True Then
                            xiaozhi2 = getCellText(g, xiaozhi2)

                        End If
                        If xiaozhi1 = xiaozhi2 Then
                            flag = 2

                        Else
                            flag = 3

                        End If
                        shuchu = gllei.ts.QuShu(canshu, flag)
                        ' The chosen value goes through the same formula evaluation as in "if".
                        ' Unlike "if", an empty argument list returns "".
                        If zf纯数字符(shuchu) = False Then
                            If pd判断一个字符串中是否有运符(shuchu) = True Then
                                shuchu = JSgs计算一个单独文本公式(shuchu, g)

                            ElseIf Getyinyong公式中引用的单元格(shuchu) <> "" Then
                                shuchu = JSgs计算一个单独文本公式(shuchu, g)
                            End If

                        End If
                        Return shuchu
                    Else
                        Return ""
                    End If
                ' Any unrecognised function name keeps the default "0".
                Case Else
            End Select
        Else
        End If
    End Function


End Class
