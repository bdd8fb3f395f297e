' Evaluates and maintains cell formulas for a FlexCell grid: it checks a new formula, looks for
' reference cycles through the formula table bGStab (columns "cell" and "gs"), stores the formula,
' computes its value and triggers recalculation of dependent cells. JSgs计算一个单独文本公式 is the
' evaluator. It first collapses bracketed groups through js括号内内容, then replaces function calls and
' cell references with their values, recursing on the rewritten text each time, and finally hands
' pure arithmetic to js计算文本. JS公式表 recomputes a whole table of formulas and reports progress
' through the js重新计算完成进度 event. Error results are reported as the marker text "#错误公式", "#无效公式" or
' "#死循环".
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Drawing.Color
Imports FlexCell
Imports gl
Imports System.Math
Partial Public Class yonghubaobiao
    ''' <summary>
    ''' Raised by JS公式表 once per pass with the percentage of formula rows already consumed.
    ''' </summary>
    Public Event js重新计算完成进度 As js重新计算完成进度EventHandler
#Region "计算公式表"

    ''' <summary>
    ''' Returns False for an empty formula, unbalanced bracket counts, a formula that refers to its
    ''' own cell yuan单元格, or a reference outside the grid. A formula with no cell references passes
    ''' once its brackets balance.
    ''' </summary>
    Private Function PanDuan公式单元合法(ByVal DY As String, ByVal g As FlexCell.Grid, Optional ByVal yuan单元格 As String = "") As Boolean
        Dim b As Boolean = True
        If DY = "" Then
            b = False
            Return b
        End If
        Dim a As Integer = DY.Length
        Dim K As Integer = 0, q As Integer
        ' Only the net count matters; for example "=sum(a1" ends with K = 1 and is rejected.
        For q = 1 To a
            If VB.Mid(DY, q, 1) = "(" Then
                K = K + 1
            ElseIf VB.Mid(DY, q, 1) = ")" Then
                K = K - 1
            End If
        Next
        If K <> 0 Then
            b = False
            Return b
        End If
        Dim YY As String = Getyinyong公式中引用的单元格(DY)
        If YY = "" Then
            b = True
            Return b
        End If
        If yuan单元格 <> "" Then

            If (gllei.ts.FindBaoHanText(YY, yuan单元格)) Then
                b = False
                Return b
            End If

        End If
        ' Each reference is split into a row with getRC(...,1) and a column with getRC(...,2). Row
        ' or column 0 fails, as does any index equal to or beyond g.Rows or g.Cols.
        Dim m As Integer = gllei.ts.ZuShu(YY), r As Integer, c As Integer, i As Integer
        For i = 1 To m
            r = getRC(gllei.ts.QuShu(YY, i), 1) : c = getRC(gllei.ts.QuShu(YY, i), 2)
            If r <= 0 Or r >= g.Rows Then
                b = False
                Return b
            End If
            If c <= 0 Or c >= g.Cols Then
                b = False
                Return b
            End If
        Next
        Return b
    End Function

    ''' <summary>
    ''' Returns True when following references from cellname leads back to 最开始的单元格 or to cellname
    ''' itself. Cells already followed are collected in the ByRef list jl已检测过的格 and shared across
    ''' the recursion. The start cell is never added to that list, so it can still be matched. If
    ''' the formula or name is empty, or bGLtab has no rows, the result is False.
    ''' </summary>
    Function JianCi死循环(ByVal cellname As String, ByVal gs公式 As String, ByVal 最开始的单元格 As String, Optional ByRef jl已检测过的格 As String = "") As Boolean
        If (gs公式 <> "" And cellname <> "") Then
            If bGLtab.Rows.Count > 0 Then
                Dim YY As String = ""
                ' When cellname is already in the visited list, YY stays empty and the call falls
                ' through to the default False, which stops revisits.
                If jl已检测过的格 <> "" Then
                    If (Not gllei.ts.FindBaoHanText(jl已检测过的格, cellname)) Then
                        YY = Getyinyong公式中引用的单元格(gs公式)

                        If cellname <> 最开始的单元格 Then
                            jl已检测过的格 = gllei.ts.AddTextTo串中无就增加(jl已检测过的格, cellname)
                        End If
                    End If

                Else
                    YY = Getyinyong公式中引用的单元格(gs公式)
                    If cellname <> 最开始的单元格 Then
                        jl已检测过的格 = gllei.ts.AddTextTo串中无就增加(jl已检测过的格, cellname)
                    End If
                End If
                If YY <> "" Then

                    ' First level: a direct reference to the start cell or to the cell itself is a
                    ' cycle.
                    If gllei.ts.FindBaoHanText(YY, 最开始的单元格) Then Return True
                    If (gllei.ts.FindBaoHanText(YY, cellname)) Then
                        Return True
                    End If

                    ' e(i,1) holds each not-yet-visited referenced cell, lowercased. e(i,2)
                    ' receives the references found in that cell's own formula in bGStab.
                    Dim u As Integer = gllei.ts.ZuShu(YY), w As Integer, e(,) As String = New String(1, 2) {}, i As Integer, Y As Integer
                    ReDim e(u, 2)
                    For i = 1 To u
                        If jl已检测过的格 <> "" Then
                            If (Not gllei.ts.FindBaoHanText(jl已检测过的格, gllei.ts.QuShu(YY, i).ToLower)) Then
                                e(i, 1) = gllei.ts.QuShu(YY, i).ToLower
                            End If
                        Else

                            e(i, 1) = gllei.ts.QuShu(YY, i).ToLower
                        End If
                    Next
                    w = u
                    ' w counts down as matches are found so the scan of bGStab can stop early. For
                    ' example, if a1 = "=b1+1", b1 = "=c1" and c1 = "=a1", then e gives b1 → c1
                    ' and Y2 = "c1".
                    For i = 0 To bGStab.Rows.Count - 1
                        If w = 0 Then Exit For
                        For Y = 1 To u
                            If bGStab.Rows(i).Item("cell").ToString.ToLower = e(Y, 1) And e(Y, 1) <> "" Then
                                w = w - 1
                                e(Y, 2) = Getyinyong公式中引用的单元格(bGStab.Rows(i).Item("gs").ToString)
                            End If
                        Next
                    Next
                    Dim Y2 As String = ""
                    For Y = 1 To u
                        If e(Y, 2) <> "" Then
                            Y2 = gllei.ts.AddTextto串1中增加串2(Y2, e(Y, 2))
                        End If
                    Next
                    ' No second-level references means no path back, so there is no cycle.
                    If Y2 = "" Then
                        Return False
                    End If
                    If (gllei.ts.FindBaoHanText(Y2, 最开始的单元格)) Then
                        Return True
                    End If

                    Dim Panduanyinyong2123 As Boolean = False

                    Dim u2 As Integer = (gllei.ts.ZuShu(Y2))
                    Dim e2(,) As String = New String(1, 2) {}, i2 As Integer, Y2s2 As Integer
                    ReDim e2(u2, 2)
                    For i2 = 1 To u2
                        If jl已检测过的格 <> "" Then
                            If (Not gllei.ts.FindBaoHanText(jl已检测过的格, gllei.ts.QuShu(Y2, i2).ToLower)) Then
                                e2(i2, 1) = gllei.ts.QuShu(Y2, i2).ToLower
                            End If
                        Else

                            e2(i2, 1) = gllei.ts.QuShu(Y2, i2).ToLower
                        End If

                    Next
                    ' e2 stores the full lowercased formula text of each second-level cell so the
                    ' recursive call can re-extract its references. In the example, c1 gets "=a1".
                    For i2 = 0 To bGStab.Rows.Count - 1
                        For Y2s2 = 1 To u2

                            If bGStab.Rows(i2).Item("cell").ToString.ToLower = e2(Y2s2, 1) And e2(Y2s2, 1) <> "" Then
                                e2(Y2s2, 2) = bGStab.Rows(i2).Item("gs").ToString.ToLower
                            End If
                        Next


                    Next
                    ' The recursive call on each second-level cell repeats the whole check one
                    ' level deeper. For c1 it finds a1 in YY and returns True.
                    If u2 > 0 Then
                        For i2 = 1 To u2 '查找单个单元格，看NS里是不是包括,死循环如果碰到就停了
                            If e2(i2, 2) <> "" Then
                                Panduanyinyong2123 = JianCi死循环(e2(i2, 1), e2(i2, 2), 最开始的单元格, jl已检测过的格)
                            End If
                            If Panduanyinyong2123 Then
                                Return True
                            End If
                        Next
                    End If

                End If
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Handles an edit to grid cell (R, C). Empty text or a non-formula value removes any stored
    ''' formula. Text starting with "=" is validated, checked for cycles, stored and evaluated. In
    ''' every case that is not rejected, set一个单元改变计算 then updates the cells that depend on it.
    ''' </summary>
    Public Sub SetGrid计算单格(ByVal G As FlexCell.Grid, ByVal R As Integer, ByVal C As Integer, ByVal zhi As String)
        If R > 0 And C > 0 Then
            Dim name As String = GetExc格式名称(R, C).ToLower
            If zhi = "" Then
                Del2tab删除指定的公式(name)
                set一个单元改变计算(G, name, name)
            ElseIf Mid(zhi, 1, 1) = "=" Then
                ' The fill flag is cleared while checking. It is restored before leaving, whether
                ' the formula is accepted or rejected with "#无效公式" or "#死循环".
                Dim bL As Boolean = bxTianChong填充时
                ' The old formula is removed before the checks so JianCi死循环 does not follow it
                ' through bGStab. As a result, a rejected entry leaves the cell with only the
                ' error text and no formula.
                Del2tab删除指定的公式(name)
                bxTianChong填充时 = False
                If Not PanDuan公式单元合法(zhi, G, name) Then
                    G.Cell(R, C).Text = "#无效公式"
                    bxTianChong填充时 = bL
                    Exit Sub
                End If
                If JianCi死循环(name, zhi, name) Then
                    zhi = ""
                    G.Cell(R, C).Text = "#死循环"
                    bxTianChong填充时 = bL
                    Exit Sub
                End If

                bxTianChong填充时 = bL
                add增加新公式(zhi, name)

                ' The value is computed after add增加新公式 has stored the formula, and dependents are
                ' recalculated only after this cell holds its new value.
                Me.SetGridCell(G, name) = JSgs计算一个单独文本公式(zhi, G)
                set一个单元改变计算(G, name, name)

            Else
                Del2tab删除指定的公式(name)


                set一个单元改变计算(G, name, name)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletes only the first row whose "cell" matches, ignoring case.
    ''' </summary>
    Private Sub DelRolCellForTab(ByRef Tab As DataTable, ByVal cellname As String)
        If Tab.Rows.Count > 0 Then
            Dim i As Integer
            For i = 0 To Tab.Rows.Count - 1

                If Tab.Rows(i).Item("cell").ToString.ToLower = cellname.ToLower Then
                    Tab.Rows(i).Delete()

                    Exit For
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Recomputes every formula in tab and removes each row once its value is written. i is never
    ''' incremented, so the loop advances only by Delete taking rows out of tab.Rows.
    ''' </summary>
    Private Sub JS公式表(ByRef tab As DataTable, ByVal g As FlexCell.Grid)
        If tab.Rows.Count > 0 Then
            Dim i As Integer = 0, j As Integer
            Dim rows As Integer = tab.Rows.Count
            While i < tab.Rows.Count
                ' Progress is the consumed share of the starting count. For example, with rows =
                ' 40 and 30 left, it reports Int(10 / 40 * 100) = 25.
                RaiseEvent js重新计算完成进度(CInt(Int((rows - tab.Rows.Count) / rows * 100)))
                ' Lets the form repaint and handle input during long recalculations.
                Application.DoEvents()
                Dim yinyong As String = ""
                yinyong = Getyinyong公式中引用的单元格(tab.Rows(i).Item("gs").ToString)
                Dim cell As String = tab.Rows(i).Item("cell").ToString
                Dim gs As String = tab.Rows(i).Item("gs").ToString()
                If yinyong <> "" Then
                    Dim q As Integer = gllei.ts.ZuShu(yinyong), sha As Integer, c As String
                    For sha = 1 To q
                        c = gllei.ts.QuShu(yinyong, sha)
                        ' A referenced cell that still has a pending row in tab is handed to
                        ' JS公式表2 before this cell is computed.
                        If gllei.FintTable(tab, "cell", c) Then
                            JS公式表2(tab, g, c, tab.Rows(i).Item("cell").ToString.ToLower)
                        End If
                    Next
                    ' tab can change during the JS公式表2 calls, so the row count is rechecked and
                    ' the row at i is compared with the saved cell name. If another cell now sits
                    ' at i, the row is deleted by name instead.
                    If tab.Rows.Count > i Then


                        Me.SetGridCell(g, cell) = JSgs计算一个单独文本公式(gs, g)
                        If tab.Rows(i).Item("cell").ToString = cell Then
                            tab.Rows(i).Delete()
                        Else
                            DelRolCellForTab(tab, cell)
                        End If
                    End If
                Else
                    If tab.Rows.Count > i Then
                        Me.SetGridCell(g, tab.Rows(i).Item("cell").ToString) = JSgs计算一个单独文本公式(tab.Rows(i).Item("gs").ToString, g)
                        tab.Rows(i).Delete()
                    End If
                End If
            End While
        End If
    End Sub
    ''' <summary>
    ''' Replaces characters Wei1 through Wei2 (1-based, inclusive) with NewText. For example,
    ''' "1+(2*3)+4", 3, 7, "6" gives "1+" &amp; "6" &amp; "+4" = "1+6+4". Empty oldText returns
    ''' NewText. Out-of-order or too-large positions return oldText unchanged.
    ''' </summary>
    Private Function GetNewText替换字符(ByVal oldText As String, ByVal Wei1 As Integer, ByVal Wei2 As Integer, ByVal NewText As String) As String
        Dim YText As String = "", Len As Integer
        Len = oldText.Length
        If oldText = "" Then
            YText = NewText
        Else
            If Wei1 <= Len And Wei2 <= Len And Wei1 <= Wei2 Then
                If (Len - Wei1) > 0 Then
                    YText = VB.Mid(oldText, 1, Wei1 - 1)
                    If (Len - Wei2) > 0 Then
                        YText = YText & NewText & VB.Mid(oldText, Wei2 + 1, Len - Wei2)
                    Else
                        YText = YText & NewText
                    End If
                Else
                    YText = oldText & NewText
                End If
            Else
                YText = oldText
            End If
        End If
        Return YText
    End Function
    ''' <summary>
    ''' True if some "(" is at position 1, or follows a character that pd判断数值公式括号 accepts with flags
    ''' (False, True, True, True). Otherwise it falls through to the default False.
    ''' </summary>
    Private Function pd含有非函数括号(ByVal gs As String) As Boolean '谁通使用
        If gs = "" Then
            Return False
        End If
        Dim q As Integer = gs.Length, Y As Integer, a As Integer
        For Y = 1 To q
            If VB.Mid(gs, Y, 1) = "(" Then
                If Y = 1 Then
                    Return True
                Else
                    If pd判断数值公式括号(VB.Mid(gs, Y - 1, 1), False, True, True, True) Then
                        Return True
                    End If
                End If

            End If
        Next
    End Function
    ''' <summary>
    ''' Finds the first bracket group that qualifies like in pd含有非函数括号 and evaluates its inside with
    ''' JSgs计算一个单独文本公式. It splices the result in place of the whole "(...)" and repeats while such
    ''' groups remain.
    ''' </summary>
    Private Function js括号内内容(ByVal gs As String, ByVal g As FlexCell.Grid) As String '谁通使用
        Dim YText As String = "", 第1个括号起 As Integer, A As Boolean = False, ByBl As Integer = 0
        If gs = "" Then
            YText = ""
        Else
            YText = gs
            A = False

            Dim Le As Integer = gs.Length, I As Integer
            For I = 1 To Le
                If VB.Mid(gs, I, 1) = "(" Then
                    If 第1个括号起 = 0 Then
                        If I = 1 Then
                            第1个括号起 = I
                        Else
                            If pd判断数值公式括号(VB.Mid(gs, I - 1, 1), False, True, True, True) Then
                                第1个括号起 = I
                            End If

                        End If
                    End If
                    ' ByBl counts depth only after the qualifying "(" is found, so brackets of an
                    ' earlier function call are not counted.
                    If 第1个括号起 > 0 Then ByBl = ByBl + 1
                End If
                If VB.Mid(gs, I, 1) = ")" And 第1个括号起 > 0 Then
                    A = True
                    ByBl = ByBl - 1
                End If
                ' Depth back to zero closes the group. For example, "(3+4)*2" has its first "(" at
                ' 1 and the match at 5, so "3+4" is evaluated and the text becomes result & "*2".
                ' An empty "()" is simply removed.
                If 第1个括号起 > 0 And ByBl = 0 And I > 第1个括号起 And A = True Then
                    If I - 第1个括号起 - 1 > 0 Then
                        gs = GetNewText替换字符(gs, 第1个括号起, I, JSgs计算一个单独文本公式(VB.Mid(gs, 第1个括号起 + 1, I - 第1个括号起 - 1), g))
                    Else
                        gs = GetNewText替换字符(gs, 第1个括号起, I, "")
                    End If
                    YText = gs
                    GoTo dd1
                End If

            Next
dd1:

            If I <= Le AndAlso pd含有非函数括号(gs) Then
                YText = js括号内内容(gs, g)
            End If
            YText = YText
        End If
        Return YText
    End Function
    ''' <summary>
    ''' Returns the value of one formula as text. Bracket groups, function calls and cell references
    ''' are each replaced by a value, and the rewritten formula is evaluated again, until only
    ''' arithmetic is left for js计算文本. Errors come back as "#错误公式".
    ''' </summary>
    Public Function JSgs计算一个单独文本公式(ByVal gs As String, ByVal g As FlexCell.Grid) As String
        Dim QS As Integer, textsum As String, ABS As Integer, YS这个函数括在一起值 As String
        Dim YText As String = ""
        gs = Trim(gs)
        If gs = "" Then
            YText = ""
            Return YText
        End If
        If VB.Mid(gs, 1, 1) = "=" Then '如果第一个字符是=改为引用（2006.3.24）
            If gs.Length > 1 Then

                gs = VB.Mid(gs, 2, gs.Length - 1)
            Else
                YText = ""
                Return YText
            End If

        End If

        gs = Trim(gs)
        Dim len As Integer

        len = gs.Length
        ABS = 1
        If InStr(gs, "#错误公式") > 0 Then
            YText = "#错误公式"
            Return YText
        End If

        ' Bracket groups are resolved first, so the scan below only meets function brackets.
        gs = js括号内内容(gs, g)
        If InStr(gs, "ERROR#") > 0 Then YText = "#错误公式" : Return YText

        len = gs.Length
        Dim a22 As Integer
        For a22 = 1 To len
            ' ABS marks the start of the current token. Each separator character, as judged by
            ' pd判断数值公式括号, ends the token that runs from ABS.
            If pd判断数值公式括号(VB.Mid(gs, a22, 1), False, True, True, False) Then
                If a22 > ABS Then
                    textsum = VB.Mid(gs, ABS, a22 - ABS)
                    ' A token directly before "(" is a function name. hs做函数 must accept it, and a
                    ' "(" at the very end of the text is an error.
                    If VB.Mid(gs, a22, 1) = "(" Then
                        '这里是函数
                        If hs做函数(textsum) = False Then
                            YText = "#错误公式"

                            Return YText
                        End If
                        If a22 = len Then
                            YText = "#错误公式"
                            Return YText
                        End If
                        Dim tt As Integer = 1
                        Dim L3 As Integer

                        For L3 = a22 + 1 To len

                            If VB.Mid(gs, L3, 1) = "(" Then
                                tt = tt + 1
                            End If
                            If VB.Mid(gs, L3, 1) = ")" Then
                                tt = tt - 1

                            End If
                            ' tt reaches 0 at the matching ")". textsum then becomes name plus its
                            ' argument list, QS..L3 spans the whole call, and get函数值 supplies the
                            ' value.
                            If tt = 0 Then
                                QS = ABS
                                ABS = L3 + 1

                                textsum = textsum & VB.Mid(gs, a22, L3 - a22 + 1)

                                YS这个函数括在一起值 = get函数值(textsum, g)
                                Dim YZ As String = Get函数名称(textsum).ToLower

                                ' For these functions, when the call covers all of gs, the
                                ' replaced text is just the value, so the lengths match. That
                                ' value, possibly text, is returned as is instead of being
                                ' evaluated again. An empty gettabcell result becomes "0".
                                If YZ = "得到关键字" Or YZ = "ddgjz" Or YZ = "sql语句取数" Or YZ = "getselectsql" Or YZ = "getcell" Or YZ = "字符连接" Or YZ = "zflj" Or YZ = "gettabcell" Or YZ = "if" Or YZ = "findhangget" Or YZ = "findlieget" Or YZ = "dyname" Or YZ = "ifstr" Then
                                    If GetNewText替换字符(gs, QS, L3, YS这个函数括在一起值).ToString.Length = YS这个函数括在一起值.Length Then
                                        If YZ.ToLower = "gettabcell" Then
                                            If YS这个函数括在一起值 = "" Then
                                                YText = "0"

                                                Return YText
                                            Else
                                                YText = YS这个函数括在一起值

                                                Return YText
                                            End If
                                        Else
                                            YText = YS这个函数括在一起值

                                            Return YText
                                        End If

                                    Else
                                        YText = JSgs计算一个单独文本公式(GetNewText替换字符(gs, QS, L3, YS这个函数括在一起值), g)

                                        Return YText
                                    End If
                                Else
                                    YText = JSgs计算一个单独文本公式(GetNewText替换字符(gs, QS, L3, YS这个函数括在一起值), g)

                                    Return YText
                                End If

                            End If
                        Next

                        ' No matching ")" was found before the end of the text.
                        If tt <> 0 Then
                            YText = "#错误公式"
                            Return YText
                        End If
                    Else
                        ' A token that is not a number or arithmetic is read as a cell reference.
                        ' "^" is dropped, and the cell text loses "," and "%" before Val. For
                        ' example, "1,200" becomes 1200 and "50%" becomes 50. Val gives 0 for
                        ' non-numeric text. The token is replaced and the whole formula
                        ' re-evaluated.
                        If Not pd判断数值公式括号(textsum, True, False, False, False) Then '判断是不是数字,算式是相加乘除都可以的
                            textsum = textsum.Replace("^", "")
                            Dim textSum2 As String = Val(getCellText(g, textsum).Replace(",", "").Replace("%", "").ToString)
                            YText = JSgs计算一个单独文本公式(GetNewText替换字符(gs, ABS, a22 - 1, textSum2), g)
                            Return YText
                        Else
                            ' Numeric tokens stay in place, and ABS moves past the separator.
                            If ABS <= a22 Then ABS = a22 + 1
                        End If
                    End If
                Else
                    If ABS <= a22 Then ABS = a22 + 1
                End If
            End If
        Next
        ' Handles the last token after the final separator. The forward loop skips leading
        ' separators. The backward loop leaves FQS just before the lowest separator at or after
        ' ABS, or at len if there is none.
        If ABS < len Then
            Dim lb1 As Integer
            For lb1 = ABS To len
                If Not pd判断数值公式括号(VB.Mid(gs, lb1, 1), False, True, True, False) Then
                    ABS = lb1
                    GoTo 100
                End If
            Next
100:
            Dim FQS As Integer
            For lb1 = len To ABS Step -1

                If pd判断数值公式括号(VB.Mid(gs, lb1, 1), False, True, True, False) Then FQS = lb1 - 1

            Next
            If FQS = 0 Then FQS = len
            textsum = VB.Mid(gs, ABS, FQS - ABS + 1)
            ' The same cell-reference conversion as above, applied to the trailing token.
            If Not pd判断数值公式括号(textsum, True, False, False, False) Then '转化
                textsum = textsum.Replace("^", "")
                Dim sA As String = "", A As Double
                A = Val(getCellText(g, textsum).Replace(",", "").Replace("%", ""))
                sA = A.ToString
                YText = JSgs计算一个单独文本公式(GetNewText替换字符(gs, ABS, FQS, sA), g)

                Return YText
            End If
        End If
        Dim YString计算一FenG As String
        ' Only numbers and operators remain here, and any error marker from js计算文本 is reported as
        ' "#错误公式".
        YString计算一FenG = js计算文本(gs)
        If InStr(YString计算一FenG, "#错误公式") > 0 Then YText = "#错误公式" : Return YText
        If InStr(YString计算一FenG, "ERROR#") > 0 Then YText = "#错误公式" : Return YText
        YText = YString计算一FenG

        Return YText
    End Function
    ''' <summary>
    ''' Trims and lowercases text, loads each entry into column "t" of a new table, and collapses
    ''' the rows through HB分组合并 keyed on "t" when there is more than one. The remaining values are
    ''' joined with ",". Empty input returns "".
    ''' </summary>
    Private Function hb合并字符(ByVal text As String) As String

        Dim YText As String = ""
        text = VB.Trim(text).ToLower
        If text <> "" Then
            Dim wtab As New DataTable
            wtab = gllei.GetNewDateTableStrOrDouble新表("t", "s")
            Dim zs As Integer = gllei.ts.ZuShu(text)
            Dim L1 As Integer, dra As DataRow
            For L1 = 1 To zs
                dra = wtab.NewRow
                dra("t") = gllei.ts.QuShu(text, L1)

                wtab.Rows.Add(dra)
            Next
            If wtab.Rows.Count > 1 Then wtab = gllei.HB分组合并(wtab, "t", "s", False)
            Dim R As Integer

            If wtab.Rows.Count > 0 Then
                For R = 0 To wtab.Rows.Count - 1
                    If YText = "" Then
                        YText = wtab.Rows(R).Item("t").ToString
                    Else
                        YText = YText & "," & wtab.Rows(R).Item("t").ToString
                    End If


                Next
            End If
        End If
        Return YText
    End Function
#End Region

End Class
