Imports TongYong
Imports JiBenXinXi.gl
Imports FlexCell
Partial Public Class yonghubaobiao

    Public Delegate Sub GLandGS关联表及公式表完成EventHandler()
    Public Delegate Sub JD进度_计算表格EventHandler(ByVal zhi进度 As Integer)
    Public Delegate Sub js重新计算完成EventHandler()
    Public Delegate Sub js重新计算完成进度EventHandler(ByVal 进度 As Integer)

    ''' <summary>
    ''' d单格 and a全表 are compared with GetTabCell取数方法. getsql is compared with the separate field
    ''' bGetTabCell计算方式.
    ''' </summary>
    Public Enum GetTabCell取值的方法
        d单格 = 0
        a全表 = 1
        getsql = 2
    End Enum

    ''' <summary>
    ''' These values are passed to Getfanweizhi范围号 to pick the first or last row, or the first or
    ''' last column, of a range text.
    ''' </summary>
    Public Enum Selecton
        row1 = 0
        row2 = 1
        col1 = 2
        col2 = 3
    End Enum

    Public Enum b计算方式
        max = 0
        min = 1
        count = 2
        sum = 3
    End Enum

    Public Enum grid操作
        删除行 = 0
        删除列 = 1
        插入行 = 2
        插入列 = 3
    End Enum

    Public Structure hs函数信息
        Public name As String
        Public tj条件 As String
        Public sm说明 As String
        Public get得到有用的列 As String
    End Structure

    Public Enum suoorkai
        s锁 = 0
        k开锁 = 1
    End Enum

    '找取数栏条件行列如果条件取的数与gs运算条件同样则取gs运算条件相应的值，如果没有条件的话也可以得到同样的值
    Public Enum FindGet方法
        Heng横 = 0
        Shu竖 = 1
    End Enum

    ''' <summary>
    ''' The arguments are: 1 the table id, 2 the search range, 3 the fetch range, 4 the text to
    ''' find, 5 the match mode, and from 6 on optional condition name/value pairs. The first
    ''' matching cell in the search range fixes a column (Heng横) or a row (Shu竖). The value is then
    ''' read where that line crosses the first row or column of the fetch range. Normally the cell
    ''' text is returned. When gettabcell返回引用表 is True, a description row is added to
    ''' GetTinYong得到引用表 and "" is returned instead.
    ''' </summary>
    Public Function FindHangLieGet(ByVal gs As String, ByVal g As Grid, ByVal FangFa As FindGet方法) As String
        Dim y As DataRow
        Dim gBiaob, f, u1, F1 As String
        Dim gp As Integer
        Dim g2 As String
        Dim p2, i, z1, G1, CS As Integer
        Dim F2 As String
        Dim gc As String
        Dim S1, CZ As String
        Dim CSS As Integer
        Dim x2() As String
        Dim zh1 As TextSet.ZhiFu任意字符分段
        Dim zh2 As TextSet.ZhiFu任意字符分段
        Dim ziBie As Integer
        Dim gTinY, GtYbb As DataTable
        Dim rTy, Rtyx, rT1 As DataRow
        Dim gb As DataTable
        Dim f2x As String
        Dim rr, rx, r1 As DataRow
        Dim iL As Integer
        Dim z2 As String
        f = GetNew函数中的值(gs)
        If f = "" Then Return "0"
        Dim cax(4) As Integer '数组中第一个值为0，现准备用数组中第一个值来表示第几个条件的比较表
        Dim cax2(4) As Integer
        Dim tiaojian As String = ""
        G1 = gllei.ts.ZuShu(f)
        ' Fewer than five arguments, as counted by ZuShu, is rejected before parsing.
        If (G1 < 5) Then Return "#无效的函数内容"
        ' x2 is split by hand on commas and used from index 1. For example, "a,b" fills x2(1) =
        ' "a" and x2(2) = "b", and the tail is handled at the next check.
        ReDim x2(G1)
        CS = f.Length
        i = 1
        p2 = 1
        gc = ""
        For z1 = 1 To CS
            If Mid(f, z1, 1) = "," Then
                x2(i) = Mid(f, p2, z1 - p2)
                i = i + 1
                p2 = z1 + 1
            End If
        Next
        If p2 <= CS Then x2(i) = Mid(f, p2, CS - p2 + 1)
        g2 = Trim(x2(1))
        gBiaob = Trim(gllei.ts.QuKongQian(g2))
        F1 = GetBaoBiaoShuJuName(gBiaob)
        F2 = Trim(x2(2))
        S1 = Trim(x2(3))
        f2x = Trim(x2(4))
        CZ = Trim(x2(5))
        ' The table id, search range and fetch range are required. An empty text to find is
        ' allowed.
        If gBiaob = "" Or F2 = "" Or S1 = "" Then
            Return "#无效的函数内容"
        End If

        ' With exactly five arguments, the current baobiaoTiaoJian is used unchanged as the stored
        ' condition.
        If G1 = 5 Then tiaojian = baobiaoTiaoJian
        gTinY = New DataTable
        If G1 > 5 Then
            gTinY = gllei.GetNewDateTableStrOrDouble新表("条件,值", "")
            ' Even indexes start a row holding the condition name, and odd indexes fill its value
            ' and add the row. With G1 = 7, x2(6) and x2(7) form one row. With an even G1, the
            ' last name has no value, so it is added afterwards with an empty value.
            For z1 = 6 To G1
                z2 = x2(z1)
                If (z1 Mod 2 = 0) Then
                    y = gTinY.NewRow
                    y.Item("条件") = Trim(z2)
                Else
                    y.Item("值") = gllei.ts.QuKongQian(z2)
                    gTinY.Rows.Add(y)
                End If
            Next
            If G1 Mod 2 = 0 Then gTinY.Rows.Add(y)
            zh1 = New TextSet.ZhiFu任意字符分段(";")
            CSS = zh1.ZuShu(baobiaoTiaoJian) - 1
            zh2 = New TextSet.ZhiFu任意字符分段("=")
            For z1 = 0 To gTinY.Rows.Count - 1
                ' An empty name is filled by position from the matching segment of
                ' baobiaoTiaoJian. An empty value is looked up by name there. When it cannot be
                ' found, the whole call fails with "#出错，未指定全条件".
                If gTinY.Rows(z1).Item("条件").ToString = "" Then gTinY.Rows(z1).Item("条件") = zh2.QuShu(zh1.QuShu(baobiaoTiaoJian, z1 + 1), 1)
                If gTinY.Rows(z1).Item("值").ToString = "" Then
                    If CSS = 0 Then
                        Return "#出错，未指定全条件"
                    End If
                    For ziBie = 1 To CSS
                        If zh2.QuShu(zh1.QuShu(baobiaoTiaoJian, ziBie), 1) = gTinY.Rows(z1).Item("条件") Then
                            gTinY.Rows(z1).Item("值") = gllei.ts.QuKongQian(zh2.QuShu(zh1.QuShu(baobiaoTiaoJian, ziBie), 2))
                            Exit For
                        End If
                    Next
                    If gTinY.Rows(z1).Item("值").ToString = "" Then
                        Return "#出错，未指定全条件"
                    End If
                End If
                ' Values containing an operator are evaluated as formulas against g before use.
                If pd判断一个字符串中是否有运符(gTinY.Rows(z1).Item("值").ToString) Then
                    gTinY.Rows(z1).Item("值") = JSgs计算一个单独文本公式(gTinY.Rows(z1).Item("值").ToString, g)
                End If
            Next
            ' The result has the form "name=value;" repeated, and it must equal the stored
            ' tiaoJian text exactly for the queries to find rows.
            For z1 = 0 To gTinY.Rows.Count - 1
                tiaojian = tiaojian & gTinY.Rows(z1).Item("条件") & "=" & gTinY.Rows(z1).Item("值") & ";"
            Next
        End If

        If tiaojian = "" Then
            Return "#出错，未指定条件"
        End If

        '查询表中的行列范围数字
        cax(1) = Getfanweizhi范围号(F2, Selecton.row1) : cax(2) = Getfanweizhi范围号(F2, Selecton.row2)
        cax(3) = Getfanweizhi范围号(F2, Selecton.col1) : cax(4) = Getfanweizhi范围号(F2, Selecton.col2)
        '查询表中要得到值的行列范围数字
        cax2(1) = Getfanweizhi范围号(S1, Selecton.row1) : cax2(2) = Getfanweizhi范围号(S1, Selecton.row2)
        cax2(3) = Getfanweizhi范围号(S1, Selecton.col1) : cax2(4) = Getfanweizhi范围号(S1, Selecton.col2)
        u1 = ""
        ' CZ "1" means an exact text match and anything else means a contains match. Quotes are
        ' doubled, but % and _ inside f2x still act as LIKE wildcards.
        If CZ = "1" Then
            u1 = " text='" & Replace(f2x, "'", "''") & "' "
        Else
            u1 = " text like '%" & Replace(f2x, "'", "''") & "%' "
        End If

        ' This flag is set as soon as a cross-table lookup is attempted, even if nothing is found.
        BiaoJian已表间取数 = True
        If FangFa = FindGet方法.Heng横 Then '表示要查找的行
            gb = New DataTable
            ' Ordering by col then row makes the first hit the leftmost matching column, and the
            ' top row within it.
            gb = gllei.GetDataTable("select col from " & F1 & " where zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and baobiaoBid='" & Replace(gBiaob, "'", "''") & "' " & _
         " and row>=" & cax(1).ToString & " and row <=" & cax(2).ToString & " and col<=" & cax(4) & _
" and col>=" & cax(3) & " and tiaoJian='" & Replace(tiaojian, "'", "''") & "' and " & u1 & " order by col,row")
            If gb.Rows.Count > 0 Then
                ' gp stays 0 when no cell matches. The range check below then fails unless the
                ' fetch range's column bounds include 0.
                gp = Int(gb.Rows(0).Item("col").ToString)
            End If
            ' The found column must lie within the fetch range's columns. The value is taken from
            ' the fetch range's first row in that column.
            If gp >= cax2(3) And gp <= cax2(4) Then
                '找出来值
                gb = gllei.GetDataTable("select baobiaoBid,text,zhuangtai,tiaoJian from " & F1 & " where zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "'" & _
           " and baobiaoBid='" & Replace(gBiaob, "'", "''") & "'  and row=" & cax2(1).ToString & " and  col=" & gp & " and tiaoJian='" & Replace(tiaojian, "'", "''") & "'")
                If gb.Rows.Count > 0 Then
                    If Me.gettabcell返回引用表 = False Then
                        ' The key is baobiaoBid|tiaoJian. A table whose zhuangtai is not 已完成 is
                        ' also recorded in zhuangtai记录状态没完成表.
                        WaiBiaoName所有取过的外表名称 = gllei.ts.AddTextto串1中增加串2(WaiBiaoName所有取过的外表名称, gb.Rows(0).Item("baobiaoBid").ToString + "|" + gb.Rows(0).Item("tiaoJian").ToString) '注意要放在后面   '保存取过的外表名
                        If gb.Rows(0).Item("zhuangtai").ToString <> "已完成" Then
                            zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, gb.Rows(0).Item("baobiaoBid").ToString + "|" + gb.Rows(0).Item("tiaoJian").ToString) '保存状态不是已完成的表标识
                        End If
                        Return gb.Rows(0).Item("text").ToString
                    Else
                        ' In reference mode, nothing is returned to the formula. The row lists the
                        ' template, the subtable name (the id, a space and the condition), both
                        ' ranges, the status and the value found.
                        rTy = Me.GetTinYong得到引用表.NewRow
                        rTy.Item("引用的模板名") = gb.Rows(0).Item("baobiaoBid").ToString
                        rTy.Item("子表名") = gb.Rows(0).Item("baobiaoBid").ToString & " " & gb.Rows(0).Item("tiaoJian").ToString
                        rTy.Item("单元格") = "查找格 " & F2 & ";取数格 " & S1
                        rTy.Item("条件") = gb.Rows(0).Item("tiaoJian").ToString
                        rTy.Item("状态") = gb.Rows(0).Item("zhuangtai").ToString
                        rTy.Item("值") = gb.Rows(0).Item("text").ToString
                        GetTinYong得到引用表.Rows.Add(rTy)
                        Return ""
                    End If
                Else
                    If gettabcell返回引用表 = False Then
                        ' The target cell is missing, so the requested table is recorded as
                        ' unfinished, keyed with "||", and "0" is returned. In reference mode, the
                        ' row is marked 未写入 instead.
                        zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, gBiaob + "||" + tiaojian) '保存状态不是已完成的表标识


                        Return "0"
                    Else
                        Rtyx = GetTinYong得到引用表.NewRow
                        Rtyx.Item("引用的模板名") = gBiaob
                        Rtyx.Item("子表名") = ""
                        Rtyx.Item("单元格") = "查找格 " & F2 & ";取数格 " & S1
                        Rtyx.Item("条件") = tiaojian
                        Rtyx.Item("状态") = "未写入"
                        GetTinYong得到引用表.Rows.Add(Rtyx)
                        Return ""
                    End If
                End If
            Else
                ' No match was found, or the match was outside the fetch columns. This is handled
                ' the same way as a missing target cell.
                If gettabcell返回引用表 = False Then
                    zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, gBiaob + "||" + tiaojian) '保存状态不是已完成的表标识
                    Return "0"
                Else
                    rT1 = GetTinYong得到引用表.NewRow
                    rT1.Item("引用的模板名") = gBiaob
                    rT1.Item("子表名") = ""
                    rT1.Item("单元格") = "查找格 " & F2 & ";取数格 " & S1
                    rT1.Item("条件") = tiaojian
                    rT1.Item("状态") = "未写入"
                    GetTinYong得到引用表.Rows.Add(rT1)
                    Return ""
                End If
            End If
        Else '表示一列中要找出符合条件的行号
            ' This mirrors the Heng横 path with rows and columns swapped. The first matching row
            ' must lie within the fetch range's rows, and the value is read from the fetch range's
            ' first column.
            GtYbb = New DataTable
            GtYbb = gllei.GetDataTable("select row from " & F1 & " where zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and baobiaoBid='" & Replace(gBiaob, "'", "''") & "' " & _
         " and row>=" & cax(1).ToString & " and row <=" & cax(2).ToString & " and col<=" & cax(4) & _
" and col>=" & cax(3) & "and tiaoJian='" & Replace(tiaojian, "'", "''") & "' and " & u1 & " order by col,row")
            If GtYbb.Rows.Count > 0 Then
                ' iL stays 0 when nothing matches, so the row-range check decides whether anything
                ' is read.
                iL = Int(GtYbb.Rows(0).Item("row").ToString)
            End If
            If iL >= cax2(1) And iL <= cax2(2) Then
                '找出来值
                GtYbb = gllei.GetDataTable("select baobiaoBid,text,zhuangtai,tiaoJian from " & F1 & " where zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "'" & _
           " and baobiaoBid='" & Replace(gBiaob, "'", "''") & "'  and col=" & cax2(3).ToString & " and  row=" & iL & " and tiaoJian='" & Replace(tiaojian, "'", "''") & "'")
                If GtYbb.Rows.Count > 0 Then
                    If Me.gettabcell返回引用表 = False Then
                        WaiBiaoName所有取过的外表名称 = gllei.ts.AddTextto串1中增加串2(WaiBiaoName所有取过的外表名称, GtYbb.Rows(0).Item("baobiaoBid").ToString + "|" + GtYbb.Rows(0).Item("tiaoJian").ToString) '注意要放在后面   '保存取过的外表名
                        If GtYbb.Rows(0).Item("zhuangtai").ToString <> "已完成" Then
                            zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, GtYbb.Rows(0).Item("baobiaoBid").ToString + "|" + GtYbb.Rows(0).Item("tiaoJian").ToString) '保存状态不是已完成的表标识
                        End If
                        Return GtYbb.Rows(0).Item("text").ToString
                    Else
                        rr = GetTinYong得到引用表.NewRow
                        rr.Item("引用的模板名") = GtYbb.Rows(0).Item("baobiaoBid").ToString
                        rr.Item("子表名") = GtYbb.Rows(0).Item("baobiaoBid").ToString & " " & GtYbb.Rows(0).Item("tiaoJian").ToString
                        rr.Item("单元格") = "查找格 " & F2 & ";取数格 " & S1
                        rr.Item("条件") = GtYbb.Rows(0).Item("tiaoJian").ToString
                        rr.Item("状态") = GtYbb.Rows(0).Item("zhuangtai").ToString
                        rr.Item("值") = GtYbb.Rows(0).Item("text").ToString
                        GetTinYong得到引用表.Rows.Add(rr)
                        Return ""
                    End If
                Else
                    If gettabcell返回引用表 = False Then
                        zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, gBiaob + "||" + tiaojian) '保存状态不是已完成的表标识
                        Return "0"
                    Else
                        r1 = GetTinYong得到引用表.NewRow
                        r1.Item("引用的模板名") = gBiaob
                        r1.Item("子表名") = ""
                        r1.Item("单元格") = "查找格 " & F2 & ";取数格 " & S1
                        r1.Item("条件") = tiaojian
                        r1.Item("状态") = "未写入"
                        GetTinYong得到引用表.Rows.Add(r1)
                        Return ""
                    End If
                End If
            Else
                If gettabcell返回引用表 = False Then
                    zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, gBiaob + "||" + tiaojian) '保存状态不是已完成的表标识
                    Return "0"
                Else
                    rx = GetTinYong得到引用表.NewRow
                    rx.Item("引用的模板名") = gBiaob
                    rx.Item("子表名") = ""
                    rx.Item("单元格") = "查找格 " & F2 & ";取数格 " & S1
                    rx.Item("条件") = tiaojian
                    rx.Item("状态") = "未写入"
                    GetTinYong得到引用表.Rows.Add(rx)
                    Return ""
                End If

            End If
        End If
    End Function

End Class
