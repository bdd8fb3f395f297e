' Resolves one cross-table reference from the formula text zhi against stored report data, in one
' of two passes chosen by s生成表还是返回值. The reference is split on commas into another table's name, a
' target cell, range or alias, and condition/value pairs. Missing pairs are filled from this
' report's condition string baobiaoTiaoJian, and the pairs are flattened into a key such as
' "负责人=440300001;". The first pass only appends a filter for the target to the shared string
' GJLGetTabSQL and sets BiaoJian已表间取数. The second pass searches the shared GJLGetTabDataTab for
' rows with the same table, key and position, returns their text, and records which
' table|condition keys were used and which are not 已完成.
Imports bxmmb.bxmmblei
Partial Public Class yonghubaobiao
    Function Gettabcell全表计算(ByVal zhi As String, ByVal g As FlexCell.Grid, ByVal s生成表还是返回值 As Boolean) As String
        '/****************************************************
        '' 功能:	取全常理数据的计算
        '' 名称:调用表间公式的函数名称
        '' 调用来源=2时 zhi字符格式  '=010000001,销售表,销售额,负责人=440300001,表名,表主表数据列,他表列名 
        '      来源为=3时 zhi   销售表,销售额,负责人=440300001,表名,表主表数据列,他表列名 
        '      调用来源为1时  总计=Sum(全部机构,销售表,销售额)
        '   取数时有可能产生关键词,全为"#" 用盘点数替换 max(盘点时间) min(盘点时间)
        '   =sum（全部机构的小类的",",伙,计算列*1/2+他表.)
        '     返回值:  
        '      生成表还是返回值为真 无返回不调用取值
        '      生成表还是返回值为假 返回单元格的值 间接取值从功能项那里取
        '****************************************************

        Dim s条件 As TextSet.ZhiFu任意字符分段 = Nothing
        ' h holds the argument text taken out of zhi, and everything below parses it as a
        ' comma-separated list.
        Dim h As String = ""
        Dim s数 As Integer
        Dim w1 As String
        Dim s() As String
        Dim at As Integer, yu As Integer
        Dim biaoJianname, waibiaoName, banbenName As String
        Dim bieMing As String
        ' biaoming is the single return value through the zhixingwan label. It first holds the
        ' target cell, range or alias name. It is later replaced by the fetched text, by "" or by
        ' an error marker starting with "#". The default "0" is what an empty argument returns.
        Dim biaoming As String = "0"
        Dim i As Integer
        Dim j As Integer
        Dim delim表条件 As TextSet.ZhiFu任意字符分段 = Nothing
        Dim bi条件数 As Integer
        Dim w2 As String
        Dim tiaojian As String
        Dim ta As System.Data.DataTable
        Dim tb1 As System.Data.DataTable
        Dim tSQL As String, tSQLv As String
        Dim ti As System.Data.DataTable
        Dim row1, row2, col1, col2 As Integer
        Dim wleixing As Boolean
        ' Set when any condition value is one of the three special markers. It then switches both
        ' passes from an exact match on the whole condition string to matching through Getsql垂直
        ' and ChuZhi垂直区配.
        Dim biaojian已取过表间数据 As Boolean = False
        Dim wzhuangtai As Boolean
        Dim qpz As System.Data.DataRow
        Dim ji As Integer
        Dim A1 As String
        Dim qBid As String, qTiaoJian As String, qBieMing As String
        ' Empty content returns "0" at once. Nothing is added to GJLGetTabSQL and no lookup is
        ' done.
        h = GetNew函数中的值(zhi)
        If h = "" Then
            biaoming = "0"
            GoTo zhixingwan
        End If
        w1 = ""
        ' With only two pieces (table and target) and no explicit conditions, this report's own
        ' conditions are converted by Get条件变公式 and appended, so the conditions of the current
        ' report are used.
        If gllei.ts.ZuShu(h) = 2 Then h = h & "," & bxmmblei.Get条件变公式(baobiaoTiaoJian)
        s数 = gllei.ts.ZuShu(h)
        ' The array is sized at least to index 2, so s(1) and s(2) exist even for a short
        ' argument. Index 0 is left unused because the split below starts filling at 1.
        ReDim s(Math.Max(s数, 2))
        at = h.Length
        ji = 1
        yu = 1
        tiaojian = ""
        ''********************取得条件2中取数条件位置
        For i = 1 To at
            If Mid(h, i, 1) = "," Then
                s(ji) = Mid(h, yu, i - yu)
                ji = ji + 1
                yu = i + 1
            End If
        Next
        ' Stores the piece after the last comma. When h ends with a comma, yu is past the end and
        ' nothing is stored.
        If yu <= at Then
            s(ji) = Mid(h, yu, at - yu + 1)
        End If
        ''取全条件中供表 递归取数 条件  5个
        bieMing = Trim((s(1)))
        ' The first piece names the other table. The second (biaoming) is the cell address, range
        ' or alias inside it, and either being blank yields "#无效的函数内容".
        waibiaoName = Trim(gllei.ts.QuKongQian(bieMing))
        biaoming = Trim((s(2)))
        If waibiaoName = "" Or biaoming = "" Then
            biaoming = "#无效的函数内容"
            GoTo zhixingwan
        End If
        ta = New System.Data.DataTable
        If s数 >= 0 Then
            ' Each row of ta is one condition: 条件 is the name, 值 the value to fetch with, and 本表值
            ' the value the same condition has in this report. The whole table is later handed to
            ' Getsql垂直 and ChuZhi垂直区配.
            ta = gllei.GetNewDateTableStrOrDouble新表("条件,值,本表值", "")
            ' Pieces from index 3 alternate name, value, name, value. An odd index opens a row and
            ' the following even index completes and adds it, so a trailing name with no value
            ' never reaches ta. Example: s(3)="负责人", s(4)="440300001" gives one row.
            For i = 3 To s数
                w2 = (s(i))
                If i Mod 2 = 1 Then
                    qpz = ta.NewRow
                    qpz("条件") = Trim(w2)
                Else
                    qpz("值") = gllei.ts.QuKongQian(w2)
                    qpz("本表值") = bxmmblei.Getz值for等于条件(baobiaoTiaoJian, qpz("条件"), True)
                    ta.Rows.Add(qpz)
                End If
            Next
            s条件 = New TextSet.ZhiFu任意字符分段(";")
            ' bi条件数 is one less than the number of ";" segments in this report's condition string.
            ' The lookup loop below scans that many leading segments.
            bi条件数 = s条件.ZuShu(baobiaoTiaoJian) - 1
            delim表条件 = New TextSet.ZhiFu任意字符分段("=")
            For i = 0 To ta.Rows.Count - 1
                ' A blank condition name at position i defaults to the name left of "=" in the
                ' (i+1)th ";" segment of this report's conditions, with 本表值 recomputed for that
                ' name.
                If ta.Rows(i)("条件").ToString = "" Then
                    ta.Rows(i)("条件") = delim表条件.QuShu(s条件.QuShu(baobiaoTiaoJian, i + 1), 1)
                    ta.Rows(i)("本表值") = bxmmblei.Getz值for等于条件(baobiaoTiaoJian, ta.Rows(i)("条件"), True)
                End If
                ' A blank value is looked up by name among this report's conditions, taking the
                ' text right of "=". It fails with "#出错，未指定全条件" when the report has no conditions
                ' to search or none matches.
                If ta.Rows(i)("值").ToString = "" Then
                    If bi条件数 = 0 Then
                        biaoming = "#出错，未指定全条件"
                        GoTo zhixingwan
                    End If
                    For j = 1 To bi条件数
                        If delim表条件.QuShu(s条件.QuShu(baobiaoTiaoJian, j), 1) = ta.Rows(i)("条件") Then
                            ta.Rows(i)("值") = gllei.ts.QuKongQian(delim表条件.QuShu(s条件.QuShu(baobiaoTiaoJian, j), 2))
                            Exit For
                        End If
                    Next
                    If ta.Rows(i)("值").ToString = "" Then
                        biaoming = "#出错，未指定全条件"
                        GoTo zhixingwan
                    End If
                End If
                ' A value containing an operator is treated as a formula and evaluated against the
                ' grid g, so the key carries the computed result, not the expression.
                If pd判断一个字符串中是否有运符(ta.Rows(i)("值").ToString) Then
                    ta.Rows(i)("值") = JSgs计算一个单独文本公式(ta.Rows(i)("值").ToString, g)
                End If
                ' These three markers cannot be matched as literal text in stored condition
                ' strings, so the flag routes both passes through the marker-aware helpers.
                If ta.Rows(i)("值") = "#本期之前值" Or ta.Rows(i)("值") = "#不含本表值" Or ta.Rows(i)("值") = "#所有条件值" Then
                    biaojian已取过表间数据 = True
                End If
            Next
            ' Builds the lookup key by joining every pair as "name=value;". Two pairs
            ' 负责人=440300001 and 月=3 give "负责人=440300001;月=3;". The stored tiaoJian column is
            ' compared with this exact string.
            For i = 0 To ta.Rows.Count - 1
                w1 = w1 & ta.Rows(i)("条件") & "=" & ta.Rows(i)("值") & ";"
            Next
        End If
        ' No complete condition pair means no key to search by, so an error marker is returned.
        If w1 = "" Then
            biaoming = "#出错，未指定条件"
            GoTo zhixingwan
        End If
        '判断是横向的
        wleixing = False
        If InStr(biaoming, ":") > 0 Then
            wleixing = False
        Else
            If Not jiance单元格名称检测(biaoming) Then
                wleixing = True
            End If
        End If
        ''表间公式只适用于取值，
        If Not wleixing Then
            ' Range bounds for a cell or range; for a single cell row1=row2 and col1=col2. They
            ' stay 0 for an alias, and the row1>0 and col1>0 tests below keep unusable addresses
            ' out of both passes.
            row1 = Getfanweizhi范围号(biaoming, Selecton.row1)
            row2 = Getfanweizhi范围号(biaoming, Selecton.row2)
            col1 = Getfanweizhi范围号(biaoming, Selecton.col1)
            col2 = Getfanweizhi范围号(biaoming, Selecton.col2)
        End If
        banbenName = Module1.GetBaoBiaoShuJuName(waibiaoName)
        ' Single quotes are doubled so the table name, key and alias can sit inside the quoted SQL
        ' literals built below.
        qBid = waibiaoName.Replace("'", "''")
        qTiaoJian = w1.Replace("'", "''")
        qBieMing = biaoming.Replace("'", "''")
        ' First pass: only the filter is collected here, and every path through this block jumps
        ' to zhixingwan, returning biaoming as it stands.
        If s生成表还是返回值 = True Then
            ' In this mode each target adds just WHERE conditions joined by " or ", so whoever
            ' runs GJLGetTabSQL supplies the SELECT and table. AND binds tighter than OR in SQL,
            ' so each appended group stays separate without parentheses.
            If SQl为or Then
                If row1 > 0 And col1 > 0 And Not wleixing Then
                    tb1 = New System.Data.DataTable
                    If Not biaojian已取过表间数据 Then
                        ' A single cell compares row and col as quoted text. Trim strips the
                        ' leading space Str puts before a non-negative number, which would
                        ' otherwise change the compared string. A range uses numeric >= and <=
                        ' bounds, where that space is harmless.
                        If row1 = row2 And col1 = col2 Then
                            If GJLGetTabSQL = "" Then
                                GJLGetTabSQL = " baobiaoBid='" & qBid & "' and tiaoJian='" & qTiaoJian _
                                         & "' and row='" & Trim(Str(row1)) & "' and col='" & Trim(Str(col1)) & "'"
                            Else
                                GJLGetTabSQL = GJLGetTabSQL & " or  baobiaoBid='" & qBid & "' and tiaoJian='" & qTiaoJian _
                                         & "' and row='" & Trim(Str(row1)) & "' and col='" & Trim(Str(col1)) & "'"
                            End If
                        Else
                            If GJLGetTabSQL = "" Then
                                GJLGetTabSQL = "baobiaoBid='" & qBid & "' and tiaoJian='" & qTiaoJian _
                                         & "' and row>=" & Trim(Str(row1)) _
                                         & " and row<=" & Str(row2) & "  and col>=" & Str(col1) & " and col<=" & Str(col2)
                            Else
                                GJLGetTabSQL = GJLGetTabSQL & " or baobiaoBid='" & qBid & "' and tiaoJian='" & qTiaoJian _
                                   & "' and row>=" & Trim(Str(row1)) _
                                   & " and row<=" & Str(row2) & "  and col>=" & Str(col1) & " and col<=" & Str(col2)
                            End If

                        End If
                    Else
                        ' With a special marker the exact tiaoJian comparison is replaced by
                        ' whatever condition Getsql垂直 builds from ta.
                        tSQL = Getsql垂直(ta)
                        If row1 = row2 And col1 = col2 Then
                            If GJLGetTabSQL = "" Then
                                GJLGetTabSQL = " baobiaoBid='" & qBid & "' and " _
                                      & tSQL & " and row='" & Trim(Str(row1)) & "' and col='" & Trim(Str(col1)) & "'"
                            Else
                                GJLGetTabSQL = GJLGetTabSQL & " or  baobiaoBid='" & qBid & "' and " _
                                            & tSQL & " and row='" & Trim(Str(row1)) & "' and col='" & Trim(Str(col1)) & "'"
                            End If
                        Else
                            If GJLGetTabSQL = "" Then
                                GJLGetTabSQL = "baobiaoBid='" & qBid & "' and " & tSQL _
                                         & " and row>=" & Trim(Str(row1)) _
                                         & " and row<=" & Str(row2) & "  and col>=" & Str(col1) & " and col<=" & Str(col2)
                            Else
                                GJLGetTabSQL = GJLGetTabSQL & " or  baobiaoBid='" & qBid & "' and " & tSQL _
                                   & " and row>=" & Trim(Str(row1)) _
                                   & " and row<=" & Str(row2) & "  and col>=" & Str(col1) & " and col<=" & Str(col2)
                            End If
                        End If
                    End If
                    ' Signals that at least one cross-table filter is pending in GJLGetTabSQL.
                    BiaoJian已表间取数 = True
                ElseIf wleixing Then
                    ti = New System.Data.DataTable
                    If Not biaojian已取过表间数据 Then
                        If GJLGetTabSQL = "" Then
                            GJLGetTabSQL = " baobiaoBid='" & qBid & "' and tiaoJian='" & qTiaoJian & "' and  bieMing='" & qBieMing & "'"
                        Else
                            GJLGetTabSQL = GJLGetTabSQL & " or  baobiaoBid='" & qBid & "' and tiaoJian='" & qTiaoJian & "' and  bieMing='" & qBieMing & "'"
                        End If
                    Else
                        tSQLv = Getsql垂直(ta)
                        If GJLGetTabSQL = "" Then
                            GJLGetTabSQL = "baobiaoBid='" & qBid & "' and " & tSQLv & " and    bieMing='" & qBieMing & "'"
                        Else
                            GJLGetTabSQL = GJLGetTabSQL & " or  baobiaoBid='" & qBid & "' and " & tSQLv & " and    bieMing='" & qBieMing & "'"
                        End If
                    End If
                    BiaoJian已表间取数 = True
                End If
                GoTo zhixingwan
            ElseIf Not SQl为or Then
                ' These are exactly the columns the second pass reads back from GJLGetTabDataTab:
                ' baobiaoBid, tiaoJian, text, zhuangtai, row, col and bieMing.
                A1 = "select   baobiaoBid,tiaoJian,text,zhuangtai,row,col,bieMing from  " & banbenName & "  where "
                If row1 > 0 And col1 > 0 And Not wleixing Then
                    tb1 = New System.Data.DataTable
                    If Not biaojian已取过表间数据 Then
                        If row1 = row2 And col1 = col2 Then
                            If GJLGetTabSQL = "" Then
                                GJLGetTabSQL = A1 & " baobiaoBid='" & qBid & "' and tiaoJian='" & qTiaoJian _
                                         & "' and row='" & Trim(Str(row1)) & "' and col='" & Trim(Str(col1)) & "'"
                            Else
                                GJLGetTabSQL = GJLGetTabSQL & " UNION " & A1 & " baobiaoBid='" & qBid & "' and tiaoJian='" & qTiaoJian _
                                         & "' and row='" & Trim(Str(row1)) & "' and col='" & Trim(Str(col1)) & "'"
                            End If
                        Else
                            If GJLGetTabSQL = "" Then
                                GJLGetTabSQL = A1 & "baobiaoBid='" & qBid & "' and tiaoJian='" & qTiaoJian _
                                         & "' and row>=" & Trim(Str(row1)) _
                                         & " and row<=" & Str(row2) & "  and col>=" & Str(col1) & " and col<=" & Str(col2)
                            Else
                                GJLGetTabSQL = GJLGetTabSQL & " UNION " + A1 & "baobiaoBid='" & qBid & "' and tiaoJian='" & qTiaoJian _
                                   & "' and row>=" & Trim(Str(row1)) _
                                   & " and row<=" & Str(row2) & "  and col>=" & Str(col1) & " and col<=" & Str(col2)
                            End If

                        End If
                    Else
                        tSQL = Getsql垂直(ta)
                        If row1 = row2 And col1 = col2 Then
                            If GJLGetTabSQL = "" Then
                                GJLGetTabSQL = A1 & " baobiaoBid='" & qBid & "' and " _
                                      & tSQL & " and row='" & Trim(Str(row1)) & "' and col='" & Trim(Str(col1)) & "'"
                            Else
                                GJLGetTabSQL = GJLGetTabSQL & " UNION " & A1 & " baobiaoBid='" & qBid & "' and " _
                                            & tSQL & " and row='" & Trim(Str(row1)) & "' and col='" & Trim(Str(col1)) & "'"
                            End If
                        Else
                            If GJLGetTabSQL = "" Then
                                GJLGetTabSQL = A1 & " baobiaoBid='" & qBid & "' and " & tSQL _
                                         & " and row>=" & Trim(Str(row1)) _
                                         & " and row<=" & Str(row2) & "  and col>=" & Str(col1) & " and col<=" & Str(col2)
                            Else
                                GJLGetTabSQL = GJLGetTabSQL & " UNION " & A1 & " baobiaoBid='" & qBid & "' and " & tSQL _
                                   & " and row>=" & Trim(Str(row1)) _
                                   & " and row<=" & Str(row2) & "  and col>=" & Str(col1) & " and col<=" & Str(col2)
                            End If
                        End If
                    End If
                    BiaoJian已表间取数 = True
                ElseIf wleixing Then
                    ti = New System.Data.DataTable
                    If Not biaojian已取过表间数据 Then
                        If GJLGetTabSQL = "" Then
                            GJLGetTabSQL = A1 & " baobiaoBid='" & qBid & "' and tiaoJian='" & qTiaoJian & "' and  bieMing='" & qBieMing & "'"

                        Else
                            GJLGetTabSQL = GJLGetTabSQL & " UNION " & A1 & " baobiaoBid='" & qBid & "' and tiaoJian='" & qTiaoJian & "' and  bieMing='" & qBieMing & "'"
                        End If
                    Else
                        tSQLv = Getsql垂直(ta)
                        If GJLGetTabSQL = "" Then
                            GJLGetTabSQL = A1 & " baobiaoBid='" & qBid & "' and " & tSQLv & " and    bieMing='" & qBieMing & "'"
                        Else
                            GJLGetTabSQL = GJLGetTabSQL & " UNION " & A1 & " baobiaoBid='" & qBid & "' and " & tSQLv & " and    bieMing='" & qBieMing & "'"
                        End If
                    End If
                    BiaoJian已表间取数 = True
                End If
                GoTo zhixingwan
            End If
        End If
        biaoJianname = ""
        ' Second pass: the collected rows in GJLGetTabDataTab are searched, and nothing is queried
        ' here.
        If s生成表还是返回值 = False Then
            ' With no rows loaded every reference resolves to "".
            If GJLGetTabDataTab.Rows.Count = 0 Then
                biaoming = ""
            Else
                If row1 > 0 And col1 > 0 And Not wleixing Then ''表间公式取值
                    '调用 记录状态表，记录要在状态表中取数的表 在让它取
                    If Not biaojian已取过表间数据 Then
                        wzhuangtai = False
                        ' Single cell: the first row with the same row, col, table and key wins
                        ' and the loop exits. Both columns go through Int before the comparison.
                        If row1 = row2 And col1 = col2 Then
                            For i = 0 To GJLGetTabDataTab.Rows.Count - 1
                                If row1 = Int(GJLGetTabDataTab.Rows(i)("row")) And col1 = Int(GJLGetTabDataTab.Rows(i)("col")) _
                                    And waibiaoName = GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString _
                                    And w1 = GJLGetTabDataTab.Rows(i)("tiaoJian").ToString Then
                                    ' Every hit is recorded as "table|key" in
                                    ' WaiBiaoName所有取过的外表名称. Rows whose zhuangtai is not "已完成" are
                                    ' also added to zhuangtai记录状态没完成表, where AddTextTo串中无就增加 is
                                    ' used for the added entry.
                                    WaiBiaoName所有取过的外表名称 = gllei.ts.AddTextto串1中增加串2(WaiBiaoName所有取过的外表名称, GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString & "|" & GJLGetTabDataTab.Rows(i)("tiaoJian").ToString)
                                    If Not GJLGetTabDataTab.Rows(i)("zhuangtai").ToString = "已完成" Then
                                        zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString & "|" & GJLGetTabDataTab.Rows(i)("tiaoJian").ToString)
                                    End If
                                    wzhuangtai = True
                                    ' Commas are removed from the stored text, so "1,234.5" is
                                    ' returned as "1234.5".
                                    biaoming = GJLGetTabDataTab.Rows(i)("text").ToString.Replace(",", "")
                                    GoTo zhixingwan
                                End If
                            Next
                            ''如果没取到，就是空值,但加到记录中去
                            zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, waibiaoName & "||" & w1)
                            biaoming = biaoJianname
                        Else
                            ' Range: every row inside row1..row2 and col1..col2 with the same
                            ' table and key contributes. Each text has its own commas removed
                            ' first, so "," only separates cells. Two cells holding "10" and
                            ' "1,000" give "10,1000".
                            For i = 0 To GJLGetTabDataTab.Rows.Count - 1
                                If row2 >= Int(GJLGetTabDataTab.Rows(i)("row")) And row1 <= Int(GJLGetTabDataTab.Rows(i)("row")) _
                                  And col1 <= Int(GJLGetTabDataTab.Rows(i)("col")) And col2 >= Int(GJLGetTabDataTab.Rows(i)("col")) _
                                     And waibiaoName = GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString _
                                    And w1 = GJLGetTabDataTab.Rows(i)("tiaoJian").ToString Then
                                    WaiBiaoName所有取过的外表名称 = gllei.ts.AddTextto串1中增加串2(WaiBiaoName所有取过的外表名称, GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString & "|" & GJLGetTabDataTab.Rows(i)("tiaoJian").ToString)

                                    If Not GJLGetTabDataTab.Rows(i)("zhuangtai").ToString = "已完成" Then
                                        zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString & "|" & GJLGetTabDataTab.Rows(i)("tiaoJian").ToString)
                                    End If
                                    wzhuangtai = True
                                    If biaoJianname = "" Then
                                        biaoJianname = GJLGetTabDataTab.Rows(i)("text").ToString.Replace(",", "")
                                    Else
                                        biaoJianname = biaoJianname & "," & GJLGetTabDataTab.Rows(i)("text").ToString.Replace(",", "")
                                    End If
                                End If
                            Next
                            ' Only when nothing in the range matched is the unfinished
                            ' "table||key" entry added.
                            If biaoJianname = "" And Not wzhuangtai Then ''如果没取到，就是空值,但加到记录中去
                                zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, waibiaoName & "||" & w1)
                            End If
                            biaoming = biaoJianname
                            ''记录条件
                        End If
                    Else
                        ' Marker path: rows are matched by table and position only, and ChuZhi垂直区配
                        ' then decides whether each row's stored tiaoJian fits ta.
                        wzhuangtai = False
                        If row1 = row2 And col1 = col2 Then
                            ' This loop does not stop at the first hit, so even a single cell can
                            ' return several texts joined by "," when more than one stored
                            ' condition fits.
                            For i = 0 To GJLGetTabDataTab.Rows.Count - 1
                                If row1 = Int(GJLGetTabDataTab.Rows(i)("row")) And col1 = Int(GJLGetTabDataTab.Rows(i)("col")) _
                                    And waibiaoName = GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString Then
                                    If ChuZhi垂直区配(ta, GJLGetTabDataTab.Rows(i)("tiaoJian").ToString) Then
                                        WaiBiaoName所有取过的外表名称 = gllei.ts.AddTextto串1中增加串2(WaiBiaoName所有取过的外表名称, GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString & "|" & GJLGetTabDataTab.Rows(i)("tiaoJian").ToString)
                                        If Not GJLGetTabDataTab.Rows(i)("zhuangtai").ToString = "已完成" Then
                                            zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString & "|" & GJLGetTabDataTab.Rows(i)("tiaoJian").ToString)
                                        End If
                                        If biaoJianname = "" Then
                                            biaoJianname = GJLGetTabDataTab.Rows(i)("text").ToString.Replace(",", "")
                                        Else
                                            biaoJianname = biaoJianname & "," & GJLGetTabDataTab.Rows(i)("text").ToString.Replace(",", "")
                                        End If
                                        wzhuangtai = True
                                    End If
                                End If
                            Next
                            If biaoJianname = "" And Not wzhuangtai Then ''如果没取到，就是空值,但加到记录中去
                                zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, waibiaoName & "||" & w1)
                            End If
                            biaoming = biaoJianname
                            ''记录条件
                        Else
                            For i = 0 To GJLGetTabDataTab.Rows.Count - 1
                                If row2 >= Int(GJLGetTabDataTab.Rows(i)("row")) And row1 <= Int(GJLGetTabDataTab.Rows(i)("row")) _
                                  And col1 <= Int(GJLGetTabDataTab.Rows(i)("col")) And col2 >= Int(GJLGetTabDataTab.Rows(i)("col")) _
                                     And waibiaoName = GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString Then
                                    If ChuZhi垂直区配(ta, GJLGetTabDataTab.Rows(i)("tiaoJian").ToString) Then
                                        WaiBiaoName所有取过的外表名称 = gllei.ts.AddTextto串1中增加串2(WaiBiaoName所有取过的外表名称, GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString & "|" & GJLGetTabDataTab.Rows(i)("tiaoJian").ToString)
                                        If Not GJLGetTabDataTab.Rows(i)("zhuangtai").ToString = "已完成" Then
                                            zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString & "|" & GJLGetTabDataTab.Rows(i)("tiaoJian").ToString)
                                        End If
                                        If biaoJianname = "" Then
                                            biaoJianname = GJLGetTabDataTab.Rows(i)("text").ToString.Replace(",", "")
                                        Else
                                            biaoJianname = biaoJianname & "," & GJLGetTabDataTab.Rows(i)("text").ToString.Replace(",", "")
                                        End If
                                        wzhuangtai = True
                                    End If
                                End If
                            Next
                            If biaoJianname = "" And Not wzhuangtai Then ''如果没取到，就是空值,但加到记录中去
                                zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, waibiaoName & "||" & w1)
                            End If
                            biaoming = biaoJianname
                            ''记录条件
                        End If
                    End If
                ElseIf wleixing Then  ''这好像不行 ,表间条件不取标题 表头，根本取不到
                    If Not biaojian已取过表间数据 Then
                        For i = 0 To GJLGetTabDataTab.Rows.Count - 1
                            If biaoming = GJLGetTabDataTab.Rows(i)("bieMing").ToString And waibiaoName = GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString And w1 = GJLGetTabDataTab.Rows(i)("tiaoJian").ToString Then
                                WaiBiaoName所有取过的外表名称 = gllei.ts.AddTextto串1中增加串2(WaiBiaoName所有取过的外表名称, GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString & "|" & GJLGetTabDataTab.Rows(i)("tiaoJian").ToString)
                                If Not GJLGetTabDataTab.Rows(i)("zhuangtai").ToString = "已完成" Then
                                    zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString & "|" & GJLGetTabDataTab.Rows(i)("tiaoJian").ToString)
                                End If
                                biaoming = GJLGetTabDataTab.Rows(i)("text").ToString.Replace(",", "")
                                GoTo zhixingwan
                            End If
                        Next
                        ' Reached only when no row matched. The miss is recorded, and biaoJianname
                        ' is still "" here, so the alias resolves to an empty value.
                        zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, waibiaoName & "||" & w1)
                        biaoming = biaoJianname
                    Else
                        '''判断是垂直的条件
                        For i = 0 To GJLGetTabDataTab.Rows.Count - 1
                            If biaoming = GJLGetTabDataTab.Rows(i)("bieMing").ToString And waibiaoName = GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString Then
                                If ChuZhi垂直区配(ta, GJLGetTabDataTab.Rows(i)("tiaoJian").ToString) Then
                                    WaiBiaoName所有取过的外表名称 = gllei.ts.AddTextto串1中增加串2(WaiBiaoName所有取过的外表名称, GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString & "|" & GJLGetTabDataTab.Rows(i)("tiaoJian").ToString)
                                    If Not GJLGetTabDataTab.Rows(i)("zhuangtai").ToString = "已完成" Then
                                        zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, GJLGetTabDataTab.Rows(i)("baobiaoBid").ToString & "|" & GJLGetTabDataTab.Rows(i)("tiaoJian").ToString)
                                    End If
                                    If biaoJianname = "" Then
                                        biaoJianname = GJLGetTabDataTab.Rows(i)("text").ToString.Replace(",", "")
                                    Else
                                        biaoJianname = biaoJianname & "," & GJLGetTabDataTab.Rows(i)("text").ToString.Replace(",", "")
                                    End If
                                    wzhuangtai = True
                                End If
                            End If
                        Next
                        If biaoJianname = "" And Not wzhuangtai Then ''如果没取到，就是空值,但加到记录中去
                            zhuangtai记录状态没完成表 = gllei.ts.AddTextTo串中无就增加(zhuangtai记录状态没完成表, waibiaoName & "||" & w1)
                        End If
                        ' The joined text, or "" when nothing fit, becomes the return value.
                        biaoming = biaoJianname
                    End If
                End If
            End If
        End If
' Single exit for every path. Callers get fetched text, "", "0", a "#" error marker, or in the
' first pass the unchanged target name.
zhixingwan:
        Return biaoming
    End Function
End Class
