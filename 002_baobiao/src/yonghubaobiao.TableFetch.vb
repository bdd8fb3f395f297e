' Resolves a cross-report cell reference into the values stored for another report's cells.
' Gettabcell splits the function text into a report name, a cell range or alias, and optional
' condition/value pairs. It fills in missing pairs from the current report's condition string
' baobiaoTiaoJian, then queries that report's data table through gllei.GetDataTable. jiance单元格名称检测
' decides whether the cell part is a plain address, and Getsql垂直 turns marker values into a WHERE
' fragment with wildcard matching. Depending on gettabcell返回引用表, results are either joined into a
' comma list while the instance's source and incomplete-status lists grow, or appended as rows to
' GetTinYong得到引用表.
Imports System.Data.OleDb

Partial Public Class yonghubaobiao
    ''' <summary>
    ''' Returns "0" when no function content is found, a message starting with "#" for malformed
    ''' input or unresolved conditions, and the comma-joined values in value mode. In
    ''' reference-table mode, when nothing is found, or when the range has no positive start row and
    ''' column, it returns an empty string.
    ''' </summary>
    Public Function Gettabcell(ByVal zhi As String, ByVal g As FlexCell.Grid) As String
        Dim biaoName As String
        Dim qita表名称 As String
        Dim shujuname As String
        Dim text As String = ""

        '返回 表名 ,第一行，第一列，最后一行，最后一列
        Dim qita单元格名称, biaoshi As String
        Dim row1, col1, row2, col2 As Integer
        Dim tiaoJian As String
        Dim 有取值符号 As Boolean
        Dim name = GetNew函数中的值(zhi)
        If name = "" Then
            text = "0"
            Return text
        End If

        '表名,取值范围
        Dim shuzu(), faneimingcheng, biaoMing As String
        Dim fanweiS As Integer
        Dim name_leng As Integer = name.Length()
        Dim cishu As Integer = 1
        Dim qishuzhi As Integer = 1
        Dim I As Integer
        Dim duanshu As Integer = gllei.ts.ZuShu(name)
        ' shuzu is used from index 1 and sized to at least index 2, so the reads of shuzu(1) and
        ' shuzu(2) below stay in bounds when there is only one segment.
        ReDim shuzu(Math.Max(duanshu, 2))
        faneimingcheng = ""

        For I = 1 To name_leng
            If Mid(name, I, 1) = "," Then
                shuzu(cishu) = Mid(name, qishuzhi, I - qishuzhi)
                cishu = cishu + 1
                qishuzhi = I + 1
            End If
        Next
        If qishuzhi <= name_leng Then shuzu(cishu) = Mid(name, qishuzhi, name_leng - qishuzhi + 1)

        qita表名称 = Trim(shuzu(1))
        biaoName = Trim(gllei.ts.QuKongQian(qita表名称))
        shujuname = GetBaoBiaoShuJuName(biaoName)
        qita单元格名称 = Trim(shuzu(2))
        ' Both the report name and the cell part are required; everything after them is optional.
        If biaoName = "" Or qita单元格名称 = "" Then
            text = "#无效的函数内容"
            Return text
        End If
        '判断条件
        If duanshu = 2 Then tiaoJian = baobiaoTiaoJian
        Dim tjtab As New DataTable
        If duanshu > 2 Then
            tjtab = Me.gllei.GetNewDateTableStrOrDouble新表("条件,值", "")
            Dim ii As Integer
            Dim dr As DataRow
            ' From the third segment on, items alternate: an odd index opens a new row holding the
            ' condition, and the next even index sets its value and adds the row.
            For ii = 3 To duanshu
                faneimingcheng = shuzu(ii)

                If ii Mod 2 = 1 Then
                    dr = tjtab.NewRow
                    dr("条件") = Trim(faneimingcheng)
                Else
                    dr("值") = gllei.ts.QuKongQian(faneimingcheng)
                    tjtab.Rows.Add(dr)
                End If
            Next
            '判断条件是否正全，补全条件
            Dim tiaojiansu As Integer
            Dim j As Integer
            Dim gs计算 As TextSet.ZhiFu任意字符分段
            Dim fenduan As TextSet.ZhiFu任意字符分段
            fenduan = New TextSet.ZhiFu任意字符分段(";")
            ' tiaojiansu is one less than the count ZuShu gives for baobiaoTiaoJian. When it is
            ' zero, no empty value can be filled, so an error is returned.
            tiaojiansu = fenduan.ZuShu(baobiaoTiaoJian) - 1
            gs计算 = New TextSet.ZhiFu任意字符分段("=")
            For I = 0 To tjtab.Rows.Count - 1
                ' An empty condition takes the name before "=" from the segment at the same
                ' position, e.g. row 0 with baobiaoTiaoJian "月=5;部门=A;" becomes 月.
                If tjtab.Rows(I)("条件").ToString = "" Then tjtab.Rows(I)("条件") = gs计算.QuShu(fenduan.QuShu(baobiaoTiaoJian, I + 1), 1)
                If tjtab.Rows(I)("值").ToString = "" Then
                    If tiaojiansu = 0 Then
                        text = "#出错，未指定全条件"
                        Return text
                    End If
                    '匹配值
                    For j = 1 To tiaojiansu
                        If gs计算.QuShu(fenduan.QuShu(baobiaoTiaoJian, j), 1) = tjtab.Rows(I)("条件") Then
                            tjtab.Rows(I)("值") = gllei.ts.QuKongQian(gs计算.QuShu(fenduan.QuShu(baobiaoTiaoJian, j), 2))
                            Exit For
                        End If
                    Next
                    If tjtab.Rows(I)("值").ToString = "" Then
                        text = "#出错，未指定全条件"
                        Return text
                    End If
                End If
                ' A value containing an operator is evaluated as a formula against grid g before
                ' the marker check.
                If pd判断一个字符串中是否有运符(tjtab.Rows(I)("值").ToString) Then tjtab.Rows(I)("值") = JSgs计算一个单独文本公式(tjtab.Rows(I)("值").ToString, g)
                ' Any of the three marker values switches both queries below from an exact
                ' tiaoJian match to the pattern built by Getsql垂直.
                If tjtab.Rows(I)("值") = "#本期之前值" Or tjtab.Rows(I)("值") = "#不含本表值" Or tjtab.Rows(I)("值") = "#所有条件值" Then 有取值符号 = True
            Next
            For I = 0 To tjtab.Rows.Count - 1
                ' Rebuilds the condition string in row order, e.g. "月=5;部门=A;", which is the form
                ' compared with the tiaoJian column.
                tiaoJian = tiaoJian & tjtab.Rows(I)("条件") & "=" & tjtab.Rows(I)("值") & ";"
            Next
        End If
        If tiaoJian = "" Then
            text = "#出错，未指定条件"
            Return text
        End If
        ' Text with a colon is a range. Text that passes jiance单元格名称检测, i.e. an address such as
        ' B3, also leaves this False and is read as a one-cell range. Anything else is an alias
        ' looked up in the bieMing column.
        Dim 是单元格名称 As Boolean
        '判断单元格名称
        If InStr(qita单元格名称, ":") > 0 Then '范围
            是单元格名称 = False
        Else
            '判断是不是名称
            If jiance单元格名称检测(qita单元格名称) = False Then
                是单元格名称 = True
            End If
        End If
        If 是单元格名称 = False Then '范围
            '范围
            row1 = Getfanweizhi范围号(qita单元格名称, Selecton.row1)
            row2 = Getfanweizhi范围号(qita单元格名称, Selecton.row2)
            col1 = Getfanweizhi范围号(qita单元格名称, Selecton.col1)
            col2 = Getfanweizhi范围号(qita单元格名称, Selecton.col2)
        End If

        ' Runs only with a positive start row and column; otherwise neither branch runs and the
        ' empty text is returned.
        If row1 > 0 And col1 > 0 And 是单元格名称 = False Then
            Dim zitab As New DataTable
            Dim 通用sql As String
            If 有取值符号 = False Then
                '条件都是全值 判断模板是否存在
                If row1 = row2 And col1 = col2 Then
                    ' A single cell takes the first matching row, with row and col written as text
                    ' literals; the range query compares them numerically against both bounds.
                    zitab = gllei.GetDataTable("select top 1 baobiaoBid,tiaoJian,text,zhuangtai from  " & shujuname & "  where baobiaoBid='" & Replace(biaoName, "'", "''") & "' and tiaoJian='" & Replace(tiaoJian, "'", "''") & "' and row='" & Trim(Str(row1)) & "' and col='" & Trim(Str(col1)) & "'")
                Else
                    zitab = gllei.GetDataTable("select   baobiaoBid,tiaoJian,text,zhuangtai from  " & shujuname & "  where baobiaoBid='" & Replace(biaoName, "'", "''") & "' and tiaoJian='" & Replace(tiaoJian, "'", "''") & "' and row>=" & Trim(Str(row1)) & " and row<=" & Str(row2) & "  and col>=" & Str(col1) & " and col<=" & Str(col2))
                End If
            Else
                '条件不能自己模板
                通用sql = Getsql垂直(tjtab)
                If row1 = row2 And col1 = col2 Then
                    zitab = gllei.GetDataTable("select  baobiaoBid,tiaoJian,text,zhuangtai from  " & shujuname & "  where baobiaoBid='" & Replace(biaoName, "'", "''") & "' and " & 通用sql & " and row='" & Trim(Str(row1)) & "' and col='" & Trim(Str(col1)) & "'")
                Else
                    zitab = gllei.GetDataTable("select   baobiaoBid,tiaoJian,text,zhuangtai from  " & shujuname & "  where baobiaoBid='" & Replace(biaoName, "'", "''") & "' and " & 通用sql & " and row>=" & Trim(Str(row1)) & " and row<=" & Str(row2) & "  and col>=" & Str(col1) & " and col<=" & Str(col2))
                End If

            End If
            ' Set whenever a lookup ran, whether or not it found rows.
            Me.BiaoJian已表间取数 = True
            If zitab.Rows.Count > 0 Then
                If Me.gettabcell返回引用表 = False Then
                    Dim quzhi As String
                    quzhi = ""
                    For I = 0 To zitab.Rows.Count - 1
                        ' Each source is recorded as "report|condition", and one whose zhuangtai
                        ' is not 已完成 is also added to the incomplete list.
                        WaiBiaoName所有取过的外表名称 = gllei.ts.AddTextto串1中增加串2(WaiBiaoName所有取过的外表名称, zitab.Rows(I)("baobiaoBid").ToString & "|" & zitab.Rows(I)("tiaoJian").ToString)
                        If zitab.Rows(I)("zhuangtai").ToString <> "已完成" Then
                            zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, zitab.Rows(I)("baobiaoBid").ToString & "|" & zitab.Rows(I)("tiaoJian").ToString)
                        End If
                        If quzhi = "" Then
                            ' Commas inside each value are removed so the joined result splits
                            ' back into one item per row, e.g. "1,200" and "3" give "1200,3".
                            quzhi = zitab.Rows(I)("text").ToString.Replace(",", "")
                        Else
                            quzhi = quzhi & "," & zitab.Rows(I)("text").ToString.Replace(",", "")
                        End If
                    Next
                    text = quzhi
                Else
                    ' Reference mode produces no value; it adds one row per found cell describing
                    ' where the value came from and its status.
                    For I = 0 To zitab.Rows.Count - 1
                        Dim dr As DataRow
                        dr = GetTinYong得到引用表.NewRow
                        dr("引用的模板名") = zitab.Rows(I)("baobiaoBid").ToString
                        dr("子表名") = zitab.Rows(I)("baobiaoBid").ToString & " " & zitab.Rows(I)("tiaoJian").ToString
                        dr("单元格") = qita单元格名称
                        dr("条件") = zitab.Rows(I)("tiaoJian").ToString
                        dr("状态") = zitab.Rows(I)("zhuangtai").ToString
                        dr("值") = zitab.Rows(I)("text").ToString
                        GetTinYong得到引用表.Rows.Add(dr)
                    Next
                End If

            Else
                If Me.gettabcell返回引用表 = False Then
                    '记录状态，没有购数据
                    zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, biaoName & "||" & tiaoJian)
                Else
                    Dim dr As DataRow
                    dr = GetTinYong得到引用表.NewRow
                    dr("引用的模板名") = biaoName
                    dr("子表名") = ""
                    dr("单元格") = qita单元格名称
                    dr("条件") = tiaoJian
                    ' A reference row for a source with no stored data carries status 未写入 and no
                    ' value.
                    dr("状态") = "未写入"
                    GetTinYong得到引用表.Rows.Add(dr)
                End If
            End If
        Else
            If 是单元格名称 Then
                Dim tab外表 As New DataTable
                Dim 通用条件语句 As String
                If 有取值符号 = False Then
                    ' Same lookups as the range branch, but the cell is matched by its alias in
                    ' bieMing instead of row and col.
                    tab外表 = gllei.GetDataTable("select top 1 baobiaoBid,tiaoJian,text,zhuangtai from  " & shujuname & "  where baobiaoBid='" & Replace(biaoName, "'", "''") & "' and tiaoJian='" & Replace(tiaoJian, "'", "''") & "' and  bieMing='" & Replace(qita单元格名称, "'", "''") & "'")
                Else
                    通用条件语句 = Getsql垂直(tjtab)
                    tab外表 = gllei.GetDataTable("select  baobiaoBid,tiaoJian,text,zhuangtai from  " & shujuname & "  where baobiaoBid='" & Replace(biaoName, "'", "''") & "' and " & 通用条件语句 & " and    bieMing='" & Replace(qita单元格名称, "'", "''") & "'")
                End If
                ' As in the range branch, the flag is set whether or not the lookup found rows.
                BiaoJian已表间取数 = True
                If tab外表.Rows.Count > 0 Then
                    If gettabcell返回引用表 = False Then
                        Dim quzhi As String
                        quzhi = ""
                        For I = 0 To tab外表.Rows.Count - 1
                            WaiBiaoName所有取过的外表名称 = gllei.ts.AddTextto串1中增加串2(WaiBiaoName所有取过的外表名称, tab外表.Rows(I)("baobiaoBid").ToString & "|" & tab外表.Rows(I)("tiaoJian").ToString)
                            If tab外表.Rows(I)("zhuangtai").ToString <> "已完成" Then zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, tab外表.Rows(I)("baobiaoBid").ToString & "|" & tab外表.Rows(I)("tiaoJian").ToString)
                            If quzhi = "" Then
                                quzhi = tab外表.Rows(I)("text").ToString.Replace(",", "")
                            Else
                                quzhi = quzhi & "," & tab外表.Rows(I)("text").ToString.Replace(",", "")
                            End If
                        Next
                        text = quzhi
                    Else
                        For I = 0 To tab外表.Rows.Count - 1
                            Dim dr As DataRow
                            dr = GetTinYong得到引用表.NewRow
                            dr("引用的模板名") = tab外表.Rows(I)("baobiaoBid").ToString
                            dr("子表名") = tab外表.Rows(I)("baobiaoBid").ToString & " " & tab外表.Rows(I)("tiaoJian").ToString
                            dr("单元格") = qita单元格名称
                            dr("条件") = tab外表.Rows(I)("tiaoJian").ToString
                            dr("状态") = tab外表.Rows(I)("zhuangtai").ToString
                            dr("值") = tab外表.Rows(I)("text").ToString
                            GetTinYong得到引用表.Rows.Add(dr)
                        Next
                    End If
                Else '没有数据
                    If Me.gettabcell返回引用表 = False Then
                        '没有找到外表单元格数据
                        zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, biaoName & "||" & tiaoJian)
                    Else
                        Dim dr As DataRow
                        dr = GetTinYong得到引用表.NewRow
                        dr("引用的模板名") = biaoName
                        dr("子表名") = ""
                        dr("单元格") = qita单元格名称
                        dr("条件") = tiaoJian
                        dr("状态") = "未写入"
                        GetTinYong得到引用表.Rows.Add(dr)
                    End If
                End If
            End If
        End If
        Return text
    End Function
    ''' <summary>
    ''' Returns True only for an address that getRC resolves to a positive row and column and whose
    ''' text, from its first digit on, is all digits: "B12" gives True, "B1x" and "AB" give False,
    ''' and an empty name gives False.
    ''' </summary>
    Public Function jiance单元格名称检测(ByVal name As String) As Boolean
        Dim tu As Boolean = False
        If name <> "" Then
            Dim r, c As Integer
            r = getRC(name, 1)
            c = getRC(name, 2)
            If r > 0 And c > 0 Then
                '数字+字母 形式
                tu = True
                Dim zi As String
                Dim shuzu As String = ""
                For I As Integer = 1 To name.Length()
                    zi = Mid(name, I, 1)
                    ' Finds the first digit and keeps the rest of the name from there for the
                    ' all-digit check.
                    If zi = "1" Or zi = "2" Or zi = "3" Or zi = "4" Or zi = "5" Or zi = "6" Or zi = "7" Or zi = "8" Or zi = "9" Or zi = "0" Then
                        shuzu = Mid(name, I, name.Length - I + 1)
                        Exit For
                    End If
                Next
                If shuzu = "" Then
                    tu = False
                Else
                    For I As Integer = 1 To shuzu.Length()
                        zi = Mid(shuzu, I, 1)
                        If zi = "1" Or zi = "2" Or zi = "3" Or zi = "4" Or zi = "5" Or zi = "6" Or zi = "7" Or zi = "8" Or zi = "9" Or zi = "0" Then
                        Else
                            tu = False
                            Exit For
                        End If
                    Next
                End If

            End If
        End If
        Return tu
    End Function
    ''' <summary>
    ''' Builds a WHERE fragment for rows whose values are markers. Each row adds "condition=value;"
    ''' or "condition=%;" to a LIKE pattern in table order. 本期之前值 on a period condition also adds a
    ''' column comparison, e.g. 月=#本期之前值 and 部门=A, with 月=5 in the current conditions, give
    ''' "yue&lt;5 and tiaoJian like '月=%;部门=A;'".
    ''' </summary>
    Private Function Getsql垂直(ByVal Tjtab As DataTable) As String
        Dim TJ As String = ""
        Dim TJ1 As String = ""
        Dim SB As Integer
        Dim jinguoben As Boolean
        For SB = 0 To Tjtab.Rows.Count - 1
            If Tjtab.Rows(SB)("值") = "#本期之前值" Or Tjtab.Rows(SB)("值") = "#不含本表值" Or Tjtab.Rows(SB)("值") = "#所有条件值" Then
                Dim zhi As String
                jinguoben = False
                Select Case Tjtab.Rows(SB)("值")
                    Case "#本期之前值"
                        ' Only the period conditions 年, 月, 日 and 季 map to a column (nian, yue, ri,
                        ' ji) that can be compared against the current period's value.
                        If Tjtab.Rows(SB)("条件") = "年" Or Tjtab.Rows(SB)("条件") = "月" Or Tjtab.Rows(SB)("条件") = "日" Or Tjtab.Rows(SB)("条件") = "季" Then
                            zhi = bxmmblei.Getz值for等于条件(baobiaoTiaoJian, Tjtab.Rows(SB)("条件"), True)
                            '本期之前，并且找到了条件中年，的值
                            Dim ziduanname As String = ""
                            If Tjtab.Rows(SB)("条件") = "年" Then ziduanname = "nian"
                            If Tjtab.Rows(SB)("条件") = "月" Then ziduanname = "yue"
                            If Tjtab.Rows(SB)("条件") = "日" Then ziduanname = "ri"
                            If Tjtab.Rows(SB)("条件") = "季" Then ziduanname = "ji"
                            ' If the current conditions hold no value for this period, no
                            ' comparison is added, but the wildcard still applies.
                            If zhi <> "" Then
                                Dim zhiShu As Long
                                Dim bijiaoZhi As String
                                ' A value that parses as Long is compared as a number; anything
                                ' else is quoted as text with its single quotes doubled.
                                If Long.TryParse(zhi, zhiShu) Then
                                    bijiaoZhi = zhiShu.ToString()
                                Else
                                    bijiaoZhi = "'" & Replace(zhi, "'", "''") & "'"
                                End If
                                If TJ = "" Then
                                    TJ = ziduanname & "<" & bijiaoZhi
                                Else
                                    TJ = TJ & " and " & ziduanname & "<" & bijiaoZhi
                                End If
                            End If
                            TJ1 = TJ1 & Tjtab.Rows(SB)("条件") & "=%;"
                        Else '本期之前值,但并没有条件
                            ' For a non-period condition, "before this period" becomes excluding
                            ' rows whose condition string equals the current report's.
                            If TJ = "" Then
                                TJ = " tiaoJian<>'" & Replace(baobiaoTiaoJian, "'", "''") & "' "
                            Else
                                TJ = TJ & " and  tiaoJian<>'" & Replace(baobiaoTiaoJian, "'", "''") & "' "
                            End If
                            TJ1 = TJ1 & Tjtab.Rows(SB)("条件") & "=%;"
                            jinguoben = True
                        End If
                    Case "#不含本表值"
                        If Not jinguoben Then
                            If TJ = "" Then
                                TJ = " tiaoJian<>'" & Replace(baobiaoTiaoJian, "'", "''") & "' "
                            Else
                                TJ = TJ & " and  tiaoJian<>'" & Replace(baobiaoTiaoJian, "'", "''") & "' "
                            End If
                            TJ1 = TJ1 & Tjtab.Rows(SB)("条件") & "=%;"
                        End If
                    Case "#所有条件值"
                        ' Accepts every value of this condition by placing a wildcard in its slot.
                        TJ1 = TJ1 & Tjtab.Rows(SB)("条件") & "=%;"
                End Select
            Else
                ' A plain value must match literally in its position, so the stored tiaoJian must
                ' list conditions in the same order as the table.
                TJ1 = TJ1 & Tjtab.Rows(SB)("条件") & "=" & Tjtab.Rows(SB)("值") & ";"
            End If
        Next
        ' The LIKE clause is always present; the comparisons and exclusions, when any were built,
        ' are joined in front with "and".
        If TJ = "" Then
            Return " tiaoJian like '" & Replace(TJ1, "'", "''") & "' "
        Else
            Return TJ & " and  tiaoJian like '" & Replace(TJ1, "'", "''") & "' "
        End If
    End Function
End Class
