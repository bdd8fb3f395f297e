' Evaluates spreadsheet-style formulas on a FlexCell grid, where a formula is a cell Tag that
' starts with "=". Two shared tables drive it: bGStab maps each formula cell to its formula, and
' bGLtab maps each referenced cell to a comma list of the formula cells that use it. sj计算表格
' rebuilds both tables from the grid and then calculates every formula through JS公式表. set一个单元改变计算
' and jsgs计算指定单元格中的公式 call each other to push one cell's change through bGLtab, while add增加新公式 and
' Del2tab删除指定的公式 edit the tables for a single formula. The propagation and delete methods read
' bGStab and bGLtab directly, so one of the builders must have created them first.
Option Strict Off
Imports TongYong
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports FlexCell
Imports gl.gl
Imports JiBenXinXi
Imports SetGrid.SetGrid
Imports TextSet.CTextSet
Imports KongJian.CAipkeK
Imports ReadAndWriteText.ReadAndWriteText
Imports CSExpressionCalculatorClassLibrary

Partial Public Class yonghubaobiao
#Region "定义变量"
    Public baobiaoTiaoJian, WaiBiaoName所有取过的外表名称 As String
    Public zhuangtai记录状态没完成表 As String

    Event JD进度_计算表格 As JD进度_计算表格EventHandler                         '计算表格函数中触发，进度函数，处理超长时间的进度条，用jd 进度控制，0第一个，1最后计算，其他随机
    Event GLandGS关联表及公式表完成 As GLandGS关联表及公式表完成EventHandler    '在计算表格函数中，完成形成关联和公式表后触发，当计算表格函数放在线程里创建新表格，报错，所以将形成公式表放在主线程中，在重新计算表格函数形成公式表。
    Event js重新计算完成 As js重新计算完成EventHandler

    ''' <summary>
    ''' The grid that js计算表格多线程 calculates; it must be set before that method runs.
    ''' </summary>
    Public Ggrid As Grid                                                                '当前处理的表
    Public berrjl As Boolean                                                            '是否有错误，有时它可以作为跳出循环的标记

    Private bNian, bYue, bRi As String

    Private bsjsl As Integer
#End Region
    ''' <summary>
    ''' 去掉公式与关联表
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub del公式及关联表()
        ' Both tables are left with no columns, so the next sj计算表格 or add增加新公式 rebuilds them with
        ' the cell/gs/bz and cell/gl/bz columns instead of only clearing rows.
        bGStab = New DataTable
        bGLtab = New DataTable
    End Sub
    ''' <summary>
    ''' Returns formula gs with every cell reference moved down r rows and right c columns, in upper
    ''' case. Empty gs gives "", and a formula with no references comes back unchanged and not
    ''' upper-cased.
    ''' </summary>
    Public Function XiuGai修改单元格(ByVal gs As String, ByVal r As Integer, ByVal c As Integer) As String
        Dim TJgs, YS新gs, lingshi1, Yuan已有yin As String
        XiuGai修改单元格 = ""
        If gs <> "" Then
            '这个公式加入了，它的引用也原本存在关联表
            TJgs = Getyinyong公式中引用的单元格(gs).ToLower
            If TJgs <> "" Then
                Dim zushu As Integer = gllei.ts.ZuShu(TJgs)
                Dim tihuanstr(zushu), YSFWstr(zushu) As String
                Dim h1, l1, i As Integer
                gs = gs.ToLower
                For i = 1 To zushu
                    h1 = getRC(gllei.ts.QuShu(TJgs, i), 1)        '行坐标原有
                    l1 = getRC(gllei.ts.QuShu(TJgs, i), 2)        '列坐标
                    ' A reference that would move to row or column zero or below becomes "#错误" in
                    ' the result.
                    If l1 + c > 0 And r + h1 > 0 Then
                        ' The placeholder begins with the reference name followed by "_", which
                        ' the lookahead in the regex below refuses to match. A later reference
                        ' therefore cannot hit a placeholder that has already been inserted.
                        tihuanstr(i) = gllei.ts.QuShu(TJgs, i) & "_" & i & Rnd(1000)
                        YSFWstr(i) = ExcelMode(l1 + c) & r + h1
                    Else
                        tihuanstr(i) = "#错误"
                        YSFWstr(i) = "#错误"
                    End If
                    ' The lookbehind stops "a1" from matching inside "ba1", and the lookahead
                    ' stops it from matching inside "a12" or a placeholder. Only whole references
                    ' are swapped.
                    gs = Regex.Replace(gs, "(?<![a-z0-9_])" & Regex.Escape(gllei.ts.QuShu(TJgs, i)) & "(?![0-9_])", tihuanstr(i).ToLower)
                Next
                ' The second pass turns placeholders into the shifted names. Replacing directly
                ' would chain: with r=1 and c=1, "=A1+B2" would first become "=B2+B2" and then
                ' "=C3+C3". Going through placeholders gives "=B2+C3".
                For i = 1 To zushu
                    If tihuanstr(i) <> "" Then
                        gs = gs.ToLower
                        gs = gs.Replace(tihuanstr(i).ToLower, YSFWstr(i).ToLower)
                    End If
                Next
                XiuGai修改单元格 = gs.ToUpper
            Else
                XiuGai修改单元格 = gs
            End If
        Else
            '公式的值为文本值
        End If
    End Function

    ''' <summary>
    ''' Takes no parameters so it can serve as a thread entry point, and it works on Ggrid.
    ''' </summary>
    Public Sub js计算表格多线程()
        sj计算表格(Ggrid)
    End Sub
    ''' <summary>
    ''' Rebuilds both formula tables from grid g. Unless gs不计算公式 is True, it then evaluates every
    ''' formula using the chosen fetch mode.
    ''' </summary>
    Public Sub sj计算表格(ByVal g As FlexCell.Grid, Optional ByVal gs不计算公式 As Boolean = False, Optional ByVal 计算方法 As GetTabCell取值的方法 = GetTabCell取值的方法.d单格)
        Dim r, c, i, zushu As Integer
        Dim yuangeStr, Tjgs, lingshi1 As String
        Dim gs_r, gl_r As DataRow
        Dim ddg As Boolean

        ' Existing tables that already have columns keep their schema and only lose their rows.
        If bGStab Is Nothing Then
            bGStab = gllei.GetNewDateTableStrOrDouble新表("cell,gs,bz", "")
        Else
            If bGStab.Columns.Count = 0 Then
                bGStab = gllei.GetNewDateTableStrOrDouble新表("cell,gs,bz", "")
            Else
                bGStab.Rows.Clear()
            End If
        End If
        If bGLtab Is Nothing Then
            bGLtab = gllei.GetNewDateTableStrOrDouble新表("cell,gl,bz", "")
        Else
            If bGLtab.Columns.Count = 0 Then
                bGLtab = gllei.GetNewDateTableStrOrDouble新表("cell,gl,bz", "")
            Else
                bGLtab.Rows.Clear()
            End If
        End If
        ' Row 0 and column 0 are skipped, so formulas are read only from rows and columns numbered
        ' 1 and up.
        For r = 1 To g.Rows - 1
            For c = 1 To g.Cols - 1
                If Trim(g.Cell(r, c).Tag) <> "" Then
                    ' A cell counts as a formula only when its Tag starts with "=" and its
                    ' displayed text does not start with "#".
                    If Mid(Trim(g.Cell(r, c).Tag), 1, 1) = "=" And Mid(g.Cell(r, c).Text, 1, 1) <> "#" Then         '公式成立
                        yuangeStr = ExcelMode(c) & r.ToString
                        gs_r = bGStab.NewRow
                        gs_r.Item("cell") = yuangeStr
                        gs_r.Item("gs") = g.Cell(r, c).Tag
                        bGStab.Rows.Add(gs_r)           '公式加入

                        ' The bxTianChong填充时 flag is switched off only while references are
                        ' extracted, then put back to its previous value.
                        ddg = bxTianChong填充时
                        bxTianChong填充时 = False
                        Tjgs = Getyinyong公式中引用的单元格(g.Cell(r, c).Tag)
                        bxTianChong填充时 = ddg
                        If Tjgs <> "" Then
                            zushu = gllei.ts.ZuShu(Tjgs)
                            For i = 1 To zushu
                                lingshi1 = Trim(gllei.ts.QuShu(Tjgs, i))
                                If lingshi1 <> "" Then
                                    gl_r = bGLtab.NewRow
                                    gl_r.Item("cell") = lingshi1
                                    gl_r.Item("gl") = yuangeStr
                                    bGLtab.Rows.Add(gl_r)
                                End If
                            Next
                        End If
                    End If
                End If
            Next
        Next
        ' The link rows are sorted by cell, and each run of equal cell names is folded into one
        ' row whose gl is the joined list. A table with only one row is left unmerged.
        If bGLtab.Rows.Count > 1 Then
            bGLtab = gllei.ToDataTabDesc(bGLtab, "cell", "ASC")
            Dim lhgltab As New DataTable
            lhgltab = bGLtab.Clone
            Dim dhyinyong_hebing引用 As String
            dhyinyong_hebing引用 = ""
            For r = 0 To bGLtab.Rows.Count - 1
                If r > 0 Then
                    ' Example: sorted rows (A1,C1), (A1,D1), (B1,C1) give (A1,"C1,D1") and
                    ' (B1,"C1"). The comparison is case-sensitive on the text as stored.
                    If bGLtab.Rows(r).Item("cell").ToString = bGLtab.Rows(r - 1).Item("cell").ToString Then
                        If dhyinyong_hebing引用 = "" Then
                            dhyinyong_hebing引用 = bGLtab.Rows(r).Item("gl").ToString
                        Else
                            dhyinyong_hebing引用 = dhyinyong_hebing引用 & "," & bGLtab.Rows(r).Item("gl").ToString
                        End If
                    Else
                        Dim t As DataRow = lhgltab.NewRow()
                        t.Item("cell") = bGLtab.Rows(r - 1).Item("cell").ToString
                        t.Item("gl") = hb合并字符(dhyinyong_hebing引用)
                        lhgltab.Rows.Add(t)
                        dhyinyong_hebing引用 = bGLtab.Rows(r).Item("gl").ToString
                    End If
                Else
                    dhyinyong_hebing引用 = bGLtab.Rows(r).Item("gl").ToString
                End If
            Next
            ' The loop writes out a group only when the name changes, so the last group has to be
            ' added here.
            Dim t1 As DataRow = lhgltab.NewRow()
            t1.Item("cell") = bGLtab.Rows(bGLtab.Rows.Count - 1).Item("cell").ToString
            t1.Item("gl") = hb合并字符(dhyinyong_hebing引用)
            lhgltab.Rows.Add(t1)
            bGLtab = lhgltab
        End If
        ' The tables are complete at this point, which is why the event is raised before any
        ' evaluation starts.
        RaiseEvent GLandGS关联表及公式表完成()
        If gs不计算公式 = False Then
            GetTabCell取数方法 = 计算方法
            Dim bgstb As New DataTable
            ' Evaluation runs on a copy, so bGStab keeps every formula row for later single-cell
            ' propagation.
            bgstb = bGStab.Copy
            If GetTabCell取数方法 = GetTabCell取值的方法.d单格 Then
                JS公式表(bgstb, g)
            ElseIf GetTabCell取数方法 = GetTabCell取值的方法.a全表 Then
                ' The 全表 mode runs two passes. The first uses getsql mode on a throwaway grid, and
                ' afterwards whatever it left in GJLGetTabSQL is fetched once into
                ' GJLGetTabDataTab. The second pass then computes the real grid.
                GJLGetTabSQL = ""
                GJLGetTabDataTab = New DataTable
                bGetTabCell计算方式 = GetTabCell取值的方法.getsql
                ' Only Text and Tag are copied, so the getsql pass never writes into g.
                Dim tempGrid As New FlexCell.Grid
                tempGrid.Rows = g.Rows
                tempGrid.Cols = g.Cols
                For r = 0 To g.Rows - 1
                    For c = 0 To g.Cols - 1
                        tempGrid.Cell(r, c).Text = g.Cell(r, c).Text
                        tempGrid.Cell(r, c).Tag = g.Cell(r, c).Tag
                    Next
                Next
                Dim bgstb1 As New DataTable
                bgstb1 = bgstb.Copy
                SQl为or = False
                JS公式表(bgstb1, tempGrid)
                ' If the first pass produced no SQL, the second pass falls back to single-cell
                ' fetching.
                If GJLGetTabSQL <> "" Then
                    If SQl为or Then
                    Else
                        GJLGetTabDataTab = gllei.GetDataTable(GJLGetTabSQL)
                    End If
                    bGetTabCell计算方式 = GetTabCell取值的方法.a全表
                Else
                    bGetTabCell计算方式 = GetTabCell取值的方法.d单格
                End If
                ' After this pass, and at the end of the branch, the fetch mode goes back to d单格
                ' so later calls start in single-cell mode.
                JS公式表(bgstb, g)
                bGetTabCell计算方式 = GetTabCell取值的方法.d单格
            End If
            GetTabCell取数方法 = GetTabCell取值的方法.d单格
            RaiseEvent js重新计算完成()
        End If
    End Sub
    ''' <summary>
    ''' Default property, so Me(g, "B3") reads or writes a cell by its name. The formula methods
    ''' write their results through it.
    ''' </summary>
    Default Public Property SetGridCell(ByVal g As FlexCell.Grid, ByVal Cell As String) As String
        Get
            Return getCellText(g, Cell)
        End Get
        Set(ByVal Value As String)
            Dim r, c As Integer
            If Cell <> "" Then
                r = getRC(Cell, 1)
                c = getRC(Cell, 2)
                ' Names that are empty, or that point to row or column 0 or beyond the grid, are
                ' ignored silently.
                If r > 0 And c > 0 And r < g.Rows And c < g.Cols Then
                    g.Cell(r, c).Text = Value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 查原公式，将保存的数据换回，置原始的values
    ''' </summary>
    ''' <param name="tab"></param>
    ''' <param name="g"></param>
    ''' <param name="zhi"></param>
    ''' <param name="ys原始单元"></param>
    ''' <remarks></remarks>
    Private Sub JS公式表2(ByRef tab As DataTable, ByVal g As FlexCell.Grid, ByVal zhi As String, ByVal ys原始单元 As String, Optional ByVal lj As String = "")
        ' Computes the pending row named zhi in tab. Before evaluating it, the method recursively
        ' computes any cell it references that still has a pending row, so dependencies finish
        ' first. Each computed row is removed from tab.
        Dim y As Integer = 0
        Dim Cellname, Gs, Gs中的单元 As String
        Dim bb As Boolean
        If tab.Rows.Count > 0 Then
            y = 0
            ' zhi is compared case-insensitively, and an empty zhi does nothing.
            If zhi = "" Then Exit Sub
            For y = 0 To tab.Rows.Count - 1
                If tab.Rows(y).Item("cell").ToString.ToLower = zhi.ToLower Then
                    Cellname = tab.Rows(y).Item("cell").ToString
                    Gs = tab.Rows(y).Item("gs").ToString
                    Gs中的单元 = Getyinyong公式中引用的单元格(tab.Rows(y).Item("gs").ToString)
                    If Gs中的单元 <> "" Then   '查此公式所有关联单元，内容全赋值，检查它的关联单元的公式列表，置为没计算
                        Dim zushu As Integer = gllei.ts.ZuShu(Gs中的单元)
                        Dim i As Integer
                        bb = False
                        For i = 1 To zushu
                            ' ys原始单元 is the cell this chain started from and must be lowercase; lj
                            ' holds the cells passed on the way. Reaching either again is a circular
                            ' reference: the row is dropped without being computed and this branch ends.
                            If gllei.ts.QuShu(Gs中的单元, i).ToLower = ys原始单元 OrElse gllei.ts.FindBaoHanText(lj, gllei.ts.QuShu(Gs中的单元, i)) Then    '查是否递归死循环，
                                tab.Rows(y).Delete()   '公式中相互错误引用，造成死循环，删除此行，
                                Exit Sub
                            ElseIf gllei.FintTable(tab, "cell", gllei.ts.QuShu(Gs中的单元, i)) = True Then
                                ' Recursion happens only for references that still have a row in
                                ' tab. A reference that is already computed, or is not a formula,
                                ' is just read. The path lj grows with the current cell each time.
                                JS公式表2(tab, g, gllei.ts.QuShu(Gs中的单元, i), ys原始单元, gllei.ts.AddTextTo串中无就增加(lj, Cellname))
                            End If
                        Next
                        ' All references have been handled by now, so the formula sees their fresh
                        ' values.
                        Me(g, Cellname) = JSgs计算一个单独文本公式(Gs, g)
                        ' The recursive calls may have removed rows before y, which shifts
                        ' indexes. The row is therefore deleted by position only if it still has
                        ' this name, and otherwise it is found and deleted by name.
                        If y < tab.Rows.Count AndAlso tab.Rows(y).Item("cell").ToString = Cellname Then
                            tab.Rows(y).Delete()
                        Else
                            DelRolCellForTab(tab, Cellname)
                        End If
                    Else
                        ' A formula with no references is computed and removed directly.
                        If y < tab.Rows.Count Then
                            Me(g, tab.Rows(y).Item("cell").ToString) = JSgs计算一个单独文本公式(tab.Rows(y).Item("gs").ToString, g)
                            tab.Rows(y).Delete()
                        End If
                    End If
                    ' Only the first row matching zhi is handled.
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds a cell name from a row and column number. If either is zero or negative, the return
    ''' value is never assigned and the caller receives Nothing.
    ''' </summary>
    Private Function GetExc格式名称(ByVal R As Integer, ByVal C As Integer) As String
        If R > 0 And C > 0 Then
            GetExc格式名称 = ExcelMode(C) & R.ToString
        Else

        End If
    End Function
    ''' <summary>
    ''' Removes one formula from bGStab and takes its cell out of the dependents list of every cell
    ''' it referenced.
    ''' </summary>
    Private Sub Del2tab删除指定的公式(ByVal Cellname As String)
        Dim s As String
        s = Cellname
        If Cellname <> "" Then
            Dim rr, cc, i, j, xuliehao1, xuliehao2, zushu As Integer
            Dim TJgs, lingshi1 As String
            Dim hs1, hs2(), tongyongstr1, lhgs公式, lhTJgs, lh原格公式 As String
            Dim bb As Boolean
            If bGStab.Rows.Count > 0 Then
                For rr = 0 To bGStab.Rows.Count - 1
                    ' The stored name is lower-cased but Cellname is not, so callers have to pass
                    ' a lower-case name.
                    If bGStab.Rows(rr).Item("cell").ToString.ToLower = s Then
                        TJgs = Getyinyong公式中引用的单元格(bGStab.Rows(rr).Item("gs").ToString.ToLower)            '得到所引用的单元
                        If TJgs <> "" Then
                            zushu = gllei.ts.ZuShu(TJgs)
                            ReDim hs2(zushu)
                            For cc = 1 To zushu
                                hs2(cc) = gllei.ts.QuShu(TJgs, cc)
                            Next
                            cc = 0
                            If bGLtab.Rows.Count > 0 Then

                                ' A While loop is used because rows are deleted while the loop
                                ' walks the table.
                                While cc < bGLtab.Rows.Count
                                    For j = 1 To zushu
                                        If bGLtab.Rows(cc).Item("cell").ToString.ToLower = hs2(j) Then
                                            bGLtab.Rows(cc).Item("gl") = gllei.ts.DelText(bGLtab.Rows(cc).Item("gl").ToString.ToLower, Cellname)
                                            If bGLtab.Rows(cc).Item("gl").ToString = "" Then
                                                bGLtab.Rows(cc).Delete()
                                                bb = True
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    ' After a delete, cc is not advanced because the next row has
                                    ' moved into that index. The Exit For above stops the code
                                    ' from reading the deleted row.
                                    If bb = False Then cc = cc + 1
                                    bb = False
                                End While
                            End If
                        End If
                        ' The formula row itself is removed last, and only the first match is
                        ' removed.
                        bGStab.Rows(rr).Delete()
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the formula at cellname, then passes the change on to the cells that depend on
    ''' it. YuanGe原格 is the cell where the chain started.
    ''' </summary>
    Private Sub jsgs计算指定单元格中的公式(ByVal g As FlexCell.Grid, ByVal cellname As String, ByVal YuanGe原格 As String, Optional ByVal YS已有格计算 As String = "")
        Dim c As Integer
        cellname = Trim(cellname)
        If cellname <> "" Then
            If bGStab.Rows.Count > 0 Then
                For c = 0 To bGStab.Rows.Count - 1
                    If bGStab.Rows(c).Item("cell").ToString.ToLower = cellname Then                  '是指定单元格
                        ' Coming back to the starting cell means a circular reference, so the
                        ' chain stops without computing it.
                        If cellname = YuanGe原格 Then        '循环引用，
                            Exit Sub
                        End If
                        Me(g, cellname) = JSgs计算一个单独文本公式(bGStab.Rows(c).Item("gs").ToString, g)
                        ' This call and set一个单元改变计算 recurse into each other along bGLtab until
                        ' they reach cells that have no dependents.
                        set一个单元改变计算(g, cellname, YuanGe原格, YS已有格计算)
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' For a changed cell, looks up its dependents list in bGLtab and recomputes each dependent
    ''' through jsgs计算指定单元格中的公式. Example: with links a1→"b1" and b1→"c1", starting from a1 computes
    ''' b1 and then c1.
    ''' </summary>
    Private Sub set一个单元改变计算(ByVal g As FlexCell.Grid, ByVal cellname As String, ByVal YuanGe原格 As String, Optional ByVal YS已有格计算 As String = "")
        Dim c, zushu, i As Integer
        Dim YGG As String              '保存原始公式
        Dim TJeStr As String             '暂
        If cellname <> "" Then
            ' YS已有格计算 lists the cells this chain has already covered, so a cell is not walked
            ' again.
            If gllei.ts.FindBaoHanText(YS已有格计算, cellname) = True Then
                Exit Sub         '加入的单位在已有单位内，说明它引用的与自己的计算已完成，为了提高多线程的速度，不会在重新计算一下，
            End If
            If bGLtab.Rows.Count > 0 Then
                For c = 0 To bGLtab.Rows.Count - 1
                    If bGLtab.Rows(c).Item("cell").ToString.ToLower = cellname Then
                        YGG = bGLtab.Rows(c).Item("gl").ToString.ToLower
                        zushu = gllei.ts.ZuShu(YGG)
                        If zushu > 0 Then
                            For i = 1 To zushu
                                TJeStr = gllei.ts.QuShu(YGG, i)                      '关联单元格
                                ' When a dependent is the starting cell, the whole propagation
                                ' stops here, and the remaining dependents in this list are
                                ' skipped.
                                If TJeStr = YuanGe原格 Then       '公式中引用的单元格在已有的之中出现，是循环引用
                                    Exit Sub
                                End If
                                ' The covered list passed down is built from Getcuan文本块后的所有块 on
                                ' this dependents list for TJeStr, the incoming YS已有格计算, and
                                ' cellname.
                                jsgs计算指定单元格中的公式(g, TJeStr, YuanGe原格, gllei.ts.AddTextto串1中增加串2(gllei.ts.AddTextto串1中增加串2(gllei.ts.Getcuan文本块后的所有块(YGG, TJeStr), YS已有格计算), cellname))     '计算完后接着计算它的关联公式，实现递归
                            Next
                        End If
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds or replaces the formula for one cell, adds link rows for the cells it references, and
    ''' re-merges bGLtab. This step only adds links, so entries that came from a formula being
    ''' replaced stay in place.
    ''' </summary>
    Private Sub add增加新公式(ByVal gs As String, ByVal cellname As String)
        Dim i, zushu, lj As Integer
        Dim lhd As Boolean
        Dim Tj取值公式, Tj(), lhgs公式, lhTJgs, lh原格公式, ly源来源, lk, TempStr1, 第一次引用 As String
        Dim gs_r, gl_r As DataRow
        Dim bb, bxwithmy已存在公式的单元格, bxbingji, Find公式中有它 As Boolean
        If bGStab Is Nothing Then
            bGStab = gllei.GetNewDateTableStrOrDouble新表("cell,gs,bz", "")
        ElseIf bGStab.Columns.Count = 0 Then
            bGStab = gllei.GetNewDateTableStrOrDouble新表("cell,gs,bz", "")
        End If
        If bGLtab Is Nothing Then
            bGLtab = gllei.GetNewDateTableStrOrDouble新表("cell,gl,bz", "")
        ElseIf bGLtab.Columns.Count = 0 Then
            bGLtab = gllei.GetNewDateTableStrOrDouble新表("cell,gl,bz", "")
        End If
        lk = cellname
        If bGStab.Rows.Count > 0 Then
            For lj = 0 To bGStab.Rows.Count - 1
                ' The existing row is matched in lower case, so cellname must be lower case for a
                ' replacement to be found. Otherwise a second row is appended.
                If bGStab.Rows(lj).Item("cell").ToString.ToLower = cellname Then
                    bGStab.Rows(lj).Item("gs") = gs
                    lhd = True
                    Exit For
                End If
            Next
        End If
        ' New rows store cellname exactly as it was passed in.
        If lhd = False Then
            gs_r = bGStab.NewRow
            gs_r.Item("cell") = lk
            gs_r.Item("gs") = gs           '新加入的公式
            bGStab.Rows.Add(gs_r)
        End If
        '更新公式引用
        '寻找所有引用的单元
        bxbingji = bxTianChong填充时
        ' The bxTianChong填充时 flag is saved and restored here in the same way as in sj计算表格.
        bxTianChong填充时 = False
        Tj取值公式 = Getyinyong公式中引用的单元格(gs)
        bxTianChong填充时 = bxbingji
        If Tj取值公式 <> "" Then
            zushu = gllei.ts.ZuShu(Tj取值公式)
            ReDim Tj(zushu)
            For i = 1 To zushu
                TempStr1 = Trim(gllei.ts.QuShu(Tj取值公式, i))
                If TempStr1 <> "" Then
                    gl_r = bGLtab.NewRow
                    gl_r.Item("cell") = TempStr1
                    gl_r.Item("gl") = lk
                    bGLtab.Rows.Add(gl_r)
                End If

            Next
        End If
        ' Same merge as in sj计算表格. The new rows join the rows that were already merged, for
        ' example (B1,"C1") and (B1,"D1") become one B1 row built from "C1,D1" by hb合并字符.
        If bGLtab.Rows.Count > 1 Then
            bGLtab = gllei.ToDataTabDesc(bGLtab, "cell", "ASC")
            Dim lhgltab As New DataTable
            lhgltab = bGLtab.Clone
            Dim dhyinyong_hebing引用 As String
            dhyinyong_hebing引用 = ""
            For lj = 0 To bGLtab.Rows.Count - 1
                If lj > 0 Then
                    If bGLtab.Rows(lj).Item("cell").ToString = bGLtab.Rows(lj - 1).Item("cell").ToString Then
                        If dhyinyong_hebing引用 = "" Then
                            dhyinyong_hebing引用 = bGLtab.Rows(lj).Item("gl").ToString
                        Else
                            dhyinyong_hebing引用 = dhyinyong_hebing引用 & "," & bGLtab.Rows(lj).Item("gl").ToString
                        End If
                    Else
                        Dim t As DataRow = lhgltab.NewRow()
                        t.Item("cell") = bGLtab.Rows(lj - 1).Item("cell").ToString
                        t.Item("gl") = hb合并字符(dhyinyong_hebing引用)
                        lhgltab.Rows.Add(t)
                        dhyinyong_hebing引用 = bGLtab.Rows(lj).Item("gl").ToString
                    End If
                Else
                    dhyinyong_hebing引用 = bGLtab.Rows(lj).Item("gl").ToString
                End If
            Next
            Dim t1 As DataRow = lhgltab.NewRow()
            t1.Item("cell") = bGLtab.Rows(bGLtab.Rows.Count - 1).Item("cell").ToString
            t1.Item("gl") = hb合并字符(dhyinyong_hebing引用)
            lhgltab.Rows.Add(t1)
            bGLtab = lhgltab
        End If
    End Sub
End Class
