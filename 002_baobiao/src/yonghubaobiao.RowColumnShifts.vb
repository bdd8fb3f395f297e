' Keeps cell formulas in a FlexCell grid consistent when rows or columns are inserted or deleted,
' and also offers helpers that read one bound from a range text and test a string for operator
' characters. grid表格操作改公式 orders the selected span, then passes every cell Tag through one of four
' XG functions. Each XG function lists the formula's referenced cells, computes each new
' reference, and swaps references in two passes through unique placeholders matched by TH替换整个单元格.
' Those passes keep a freshly rewritten reference from being rewritten again. The counting and
' splitting of reference lists rely on the shared gllei.ts helper.
Partial Public Class yonghubaobiao

    ''' <summary>
    ''' Splits T on ":"; a single cell answers with its own row or column, while a range is
    ''' normalised so row1/col1 give the smaller and row2/col2 the larger bound. For example, a
    ''' range whose ends have rows 5 and 2 returns 2 for row1 and 5 for row2. An empty T or an
    ''' unmatched Selecton value falls through and returns 0.
    ''' </summary>
    Public Function Getfanweizhi范围号(ByVal T As String, ByVal FanWei As Selecton) As Integer
        If T <> "" Then
            Dim ZFFD As New TextSet.ZhiFu任意字符分段(":")
            Dim n As Integer
            n = ZFFD.ZuShu(T)
            If n = 1 Then
                If FanWei = Selecton.row1 Then
                    Getfanweizhi范围号 = getRC(T, 1)
                ElseIf FanWei = Selecton.row2 Then
                    Getfanweizhi范围号 = getRC(T, 1)
                ElseIf FanWei = Selecton.col1 Then
                    Getfanweizhi范围号 = getRC(T, 2)
                ElseIf FanWei = Selecton.col2 Then
                    Getfanweizhi范围号 = getRC(T, 2)
                Else

                End If
            Else
                ' Only the first two pieces are read, so any text after a second ":" is ignored.
                Dim T1 As String
                Dim T2 As String
                Dim R1, R2 As Integer
                Dim C1, C2 As Integer
                Dim tmp As Integer
                T1 = ZFFD.QuShu(T, 1)
                T2 = ZFFD.QuShu(T, 2)
                R1 = getRC(T1, 1)
                C1 = getRC(T1, 2)
                R2 = getRC(T2, 1)
                C2 = getRC(T2, 2)
                ' Both ends may be given in any order; swapping here lets the caller rely on R1 <=
                ' R2 and C1 <= C2.
                If R1 > R2 Then
                    tmp = R2
                    R2 = R1
                    R1 = tmp
                End If
                If C1 > C2 Then
                    tmp = C2
                    C2 = C1
                    C1 = tmp
                End If
                If FanWei = Selecton.row1 Then
                    Getfanweizhi范围号 = R1
                ElseIf FanWei = Selecton.row2 Then
                    Getfanweizhi范围号 = R2
                ElseIf FanWei = Selecton.col1 Then
                    Getfanweizhi范围号 = C1
                ElseIf FanWei = Selecton.col2 Then
                    Getfanweizhi范围号 = C2
                Else

                End If
            End If
        Else
        End If
    End Function
    ''' <summary>
    ''' Tests one character at a time and stops at the first hit. An empty string never enters the
    ''' loop and returns the Boolean default False; a Nothing argument fails on t.Length.
    ''' </summary>
    Public Function pd判断一个字符串中是否有运符(ByVal t As String) As Boolean
        Dim ts As String
        If t.Length > 0 Then
            For i As Integer = 1 To t.Length
                ts = Mid(t, i, 1)
                If pd判断数值公式括号(ts, False, True, False, False) = True Then
                    Return True
                End If


            Next
        End If
    End Function
    ''' <summary>
    ''' Same scan as the previous function; the only difference is that the third flag passed to
    ''' pd判断数值公式括号 is True.
    ''' </summary>
    Public Function pd判断一个字符串中是否有运符及括号(ByVal t As String) As Boolean
        Dim ts As String
        If t.Length > 0 Then
            For i As Integer = 1 To t.Length
                ts = Mid(t, i, 1)
                If pd判断数值公式括号(ts, False, True, True, False) = True Then
                    Return True
                End If


            Next
        End If
    End Function
    ''' <summary>
    ''' Rewrites every stored formula after a row or column operation on the current selection.
    ''' Formulas live in each cell's Tag, and cells with an empty Tag are skipped. Nothing happens
    ''' while bGStab has no rows.
    ''' </summary>
    Public Sub grid表格操作改公式(ByVal cz操作 As yonghubaobiao.grid操作, ByVal g As FlexCell.Grid)
        Dim i, j, startIndex, endIndex As Integer
        If bGStab.Rows.Count = 0 Then
            Exit Sub
        End If
        Select Case cz操作
            Case grid操作.删除行
                ' The selection may be dragged bottom-up, so the ends are swapped to give
                ' startIndex <= endIndex before the span size is computed.
                startIndex = g.Selection.FirstRow
                endIndex = g.Selection.LastRow
                If endIndex < startIndex Then
                    Dim m As Integer
                    m = endIndex
                    endIndex = startIndex
                    startIndex = m
                End If
                ' The loops start at 1, so row 0 and column 0 are never scanned or rewritten.
                For i = 1 To g.Rows - 1 '将整个表格柴一边 所有单元格的公式中是否有  从起始行到结束的 行数 的 引用
                    For j = 1 To g.Cols - 1
                        If g.Cell(i, j).Tag <> "" Then
                            g.Cell(i, j).Tag = XG删除行修改(startIndex, endIndex, g.Cell(i, j).Tag)
                        End If
                    Next
                Next
            Case grid操作.删除列
                startIndex = g.Selection.FirstCol
                endIndex = g.Selection.LastCol
                If endIndex < startIndex Then
                    Dim m As Integer
                    m = endIndex
                    endIndex = startIndex
                    startIndex = m
                End If
                For i = 1 To g.Rows - 1 '将整个表格柴一边 所有单元格的公式中是否有  从起始行到结束的 行数 的 引用
                    For j = 1 To g.Cols - 1
                        If g.Cell(i, j).Tag <> "" Then
                            g.Cell(i, j).Tag = XG删除列修改(startIndex, endIndex, g.Cell(i, j).Tag)
                        End If
                    Next
                Next

            Case grid操作.插入行
                startIndex = g.Selection.FirstRow
                endIndex = g.Selection.LastRow
                If endIndex < startIndex Then
                    Dim m As Integer
                    m = endIndex
                    endIndex = startIndex
                    startIndex = m
                End If
                For i = 1 To g.Rows - 1 '将整个表格柴一边 所有单元格的公式中是否有  从起始行到结束的 行数 的 引用
                    For j = 1 To g.Cols - 1
                        If g.Cell(i, j).Tag <> "" Then
                            g.Cell(i, j).Tag = XG插入行修改(startIndex, endIndex, g.Cell(i, j).Tag)
                        End If
                    Next
                Next
            Case grid操作.插入列
                startIndex = g.Selection.FirstCol
                endIndex = g.Selection.LastCol
                If endIndex < startIndex Then
                    Dim m As Integer
                    m = endIndex
                    endIndex = startIndex
                    startIndex = m
                End If
                For i = 1 To g.Rows - 1 '将整个表格柴一边 所有单元格的公式中是否有  从起始行到结束的 行数 的 引用
                    For j = 1 To g.Cols - 1
                        If g.Cell(i, j).Tag <> "" Then
                            g.Cell(i, j).Tag = XG插入列修改(startIndex, endIndex, g.Cell(i, j).Tag)
                        End If
                    Next
                Next
        End Select
    End Sub
    ''' <summary>
    ''' Er arrives as text and is converted to a number in the comparisons and arithmetic below.
    ''' References to deleted rows become "#错误". References below the deleted block move up by the
    ''' block height. References above it are left as they are.
    ''' </summary>
    Private Function XG删除行修改(ByVal Sr As Integer, ByVal Er As String, ByVal gs As String) As String
        XG删除行修改 = gs '先将原来的公式作为返回值
        If gs <> "" Then
            Dim Ys As String
            Dim NewY As Integer  '修改后的行数
            Dim newC As Integer
            Dim jsYS As Integer
            Dim DanYuanGe As String   '用来保存上面公式中的单个有行数的 单元格
            ' References are lowercased, and gs is lowercased below, so both sides match in
            ' TH替换整个单元格; the result is uppercased at the end.
            Ys = Getyinyong公式中引用的单元格(gs).ToLower
            If Ys <> "" Then
                jsYS = gllei.ts.ZuShu(Ys) '获取公式中引用的单元格 的个数
                ' The arrays hold jsYS + 1 slots, and index 0 is unused because the loops run from
                ' 1.
                Dim str(jsYS) As String
                Dim strNew(jsYS) As String
                gs = gs.ToLower
                For i As Integer = 1 To jsYS
                    DanYuanGe = gllei.ts.QuShu(Ys, i)
                    NewY = getRC(DanYuanGe, 1)
                    newC = getRC(DanYuanGe, 2)
                    ' The placeholder carries the loop index and a random number, so it does not
                    ' clash with a real reference or with another placeholder.
                    If newC > 0 And NewY > 0 Then '如果有引用单元格 则 将其先替换为不会重复的替换符号
                        str(i) = DanYuanGe & "_" & i & Rnd(1000)
                        ' Worked case, deleting rows 2 to 3 (Sr=2, Er=3, height 2): A2 becomes
                        ' #错误, A5 becomes A3, and A1 stays as it is. A row above Sr leaves
                        ' strNew(i) as Nothing, which VB compares equal to "", so that reference
                        ' is never swapped.
                        If NewY >= Sr And NewY <= Er Then
                            strNew(i) = "#错误"
                        ElseIf NewY >= Sr Then

                            If NewY - ((Er - Sr + 1)) > 0 Then
                                strNew(i) = ExcelMode(newC) & (NewY - ((Er - Sr + 1)))
                            Else
                                strNew(i) = "#错误"
                            End If
                        End If
                        ' This is pass one, which hides each changing reference behind its
                        ' placeholder. If the new text went in directly, a later reference such as
                        ' A3 would also match the A3 just produced from A5.
                        If str(i) <> ("") And strNew(i) <> "" Then
                            gs = TH替换整个单元格(gs, DanYuanGe, str(i).ToLower)
                        End If
                    Else
                        ' A reference without a positive row and column is replaced in place by
                        ' the error marker using a plain substring replace.
                        str(i) = "#错误"
                        strNew(i) = "#错误"
                        gs = gs.Replace(DanYuanGe, str(i).ToLower)
                    End If

                Next
                ' This is pass two, which turns each placeholder into its final reference or the
                ' error marker.
                For i As Integer = 1 To jsYS
                    If str(i) <> ("") And strNew(i) <> "" Then
                        gs = gs.ToLower
                        gs = gs.Replace(str(i).ToLower, strNew(i).ToLower)
                    End If
                Next
                XG删除行修改 = gs.ToUpper
            Else

            End If
        Else
        End If
    End Function
    ''' <summary>
    ''' Any reference at or below the first inserted row moves down by the inserted count. For
    ''' example, inserting rows 4 to 5 turns A4 into A6 and leaves A3 untouched. Inserting never
    ''' produces "#错误" for a valid reference.
    ''' </summary>
    Private Function XG插入行修改(ByVal Sr As Integer, ByVal Er As String, ByVal gs As String) As String
        XG插入行修改 = gs '先将原来的公式作为返回值
        If gs <> "" Then
            Dim Ys As String
            Dim NewY As Integer  '修改后的行数
            Dim newC As Integer
            Dim jsYS As Integer
            Dim DanYuanGe As String   '用来保存上面公式中的单个有行数的 单元格
            Ys = Getyinyong公式中引用的单元格(gs).ToLower
            If Ys <> "" Then
                jsYS = gllei.ts.ZuShu(Ys) '获取公式中引用的单元格 的个数
                Dim str(jsYS) As String
                Dim strnew(jsYS) As String
                gs = gs.ToLower
                For i As Integer = 1 To jsYS
                    DanYuanGe = gllei.ts.QuShu(Ys, i)
                    NewY = getRC(DanYuanGe, 1)
                    newC = getRC(DanYuanGe, 2)
                    If newC > 0 And NewY > 0 Then
                        str(i) = DanYuanGe & "_" & i & Rnd(1000)
                        If NewY >= Sr Then
                            strnew(i) = ExcelMode(newC) & (NewY + ((Er - Sr + 1)))
                        End If
                        If str(i) <> ("") And strnew(i) <> "" Then '替换公式中的单元格为一个不会重复的标记
                            gs = TH替换整个单元格(gs, DanYuanGe, str(i).ToLower)
                        End If
                    Else
                        str(i) = "#错误"
                        strnew(i) = "#错误"
                        gs = gs.Replace(DanYuanGe, str(i).ToLower)
                    End If

                Next
                For i As Integer = 1 To jsYS
                    If str(i) <> ("") And strnew(i) <> "" Then
                        gs = gs.ToLower
                        gs = gs.Replace(str(i).ToLower, strnew(i).ToLower)
                    End If
                Next
                XG插入行修改 = gs.ToUpper
            Else

            End If


        Else
        End If
    End Function
    ''' <summary>
    ''' Works like the row-deletion rewrite but along columns: the row number NewY is kept, and the
    ''' column is rebuilt through ExcelMode.
    ''' </summary>
    Private Function XG删除列修改(ByVal SC As Integer, ByVal EC As String, ByVal gs As String) As String
        XG删除列修改 = gs '先将原来的公式作为返回值
        If gs <> "" Then
            Dim Ys As String
            Dim NewY As Integer  '修改后的行数
            Dim newC As Integer '修改后的列数
            Dim jsYS As Integer
            Dim DanYuanGe As String   '用来保存上面公式中的单个有行数的 单元格
            Ys = Getyinyong公式中引用的单元格(gs).ToLower
            If Ys <> "" Then
                jsYS = gllei.ts.ZuShu(Ys) '获取公式中引用的单元格 的个数
                Dim str(jsYS) As String
                Dim strNew(jsYS) As String
                gs = gs.ToLower
                For i As Integer = 1 To jsYS

                    DanYuanGe = gllei.ts.QuShu(Ys, i)
                    NewY = getRC(DanYuanGe, 1)
                    newC = getRC(DanYuanGe, 2)
                    If newC > 0 And NewY > 0 Then
                        str(i) = DanYuanGe & "_" & i & Rnd(1000)
                        ' Columns inside the deleted span become errors. Columns after it shift
                        ' left by EC - SC + 1, so deleting columns 2 to 3 moves column 5 to column
                        ' 3 while column 1 stays.
                        If newC >= SC And newC <= EC Then
                            strNew(i) = "#错误"
                        ElseIf newC > SC Then

                            If newC - ((EC - SC + 1)) > 0 Then
                                strNew(i) = ExcelMode(newC - ((EC - SC + 1))) & NewY
                            Else
                                strNew(i) = "#错误"
                            End If
                        End If
                        If str(i) <> ("") And strNew(i) <> "" Then
                            gs = TH替换整个单元格(gs, DanYuanGe, str(i).ToLower) '将原来的单元格替换为唯一的标签

                        End If
                    Else
                        str(i) = "#错误"
                        strNew(i) = "#错误"
                        gs = gs.Replace(DanYuanGe, str(i).ToLower)
                    End If

                Next
                For i As Integer = 1 To jsYS
                    If str(i) <> ("") And strNew(i) <> "" Then
                        gs = gs.ToLower
                        gs = gs.Replace(str(i).ToLower, strNew(i).ToLower)
                    End If
                Next
                XG删除列修改 = gs.ToUpper
            Else

            End If
        Else
        End If
    End Function
    ''' <summary>
    ''' References in column SC or to the right shift right by the inserted width, for example
    ''' inserting columns 2 to 3 moves column 2 to column 4. Columns left of SC are left as they
    ''' are.
    ''' </summary>
    Private Function XG插入列修改(ByVal SC As Integer, ByVal EC As String, ByVal gs As String) As String
        XG插入列修改 = gs '先将原来的公式作为返回值
        If gs <> "" Then
            Dim Ys As String
            Dim NewY As Integer  '修改后的行数
            Dim newC As Integer
            Dim jsYS As Integer
            Dim DanYuanGe As String   '用来保存上面公式中的单个有行数的 单元格
            Ys = Getyinyong公式中引用的单元格(gs).ToLower
            If Ys <> "" Then
                jsYS = gllei.ts.ZuShu(Ys) '获取公式中引用的单元格 的个数
                Dim str(jsYS) As String
                Dim strNew(jsYS) As String
                gs = gs.ToLower
                For i As Integer = 1 To jsYS
                    DanYuanGe = gllei.ts.QuShu(Ys, i)
                    NewY = getRC(DanYuanGe, 1)
                    newC = getRC(DanYuanGe, 2)
                    If newC > 0 And NewY > 0 Then
                        str(i) = DanYuanGe & "_" & i & Rnd(1000)
                        If newC >= SC Then
                            strNew(i) = ExcelMode(newC + ((EC - SC + 1))) & NewY
                        End If
                        If str(i) <> ("") And strNew(i) <> "" Then
                            gs = TH替换整个单元格(gs, DanYuanGe, str(i).ToLower)
                        End If
                    Else
                        str(i) = "#错误"
                        strNew(i) = "#错误"
                        gs = gs.Replace(DanYuanGe, str(i).ToLower)
                    End If

                Next
                For i As Integer = 1 To jsYS
                    If str(i) <> ("") And strNew(i) <> "" Then
                        gs = gs.ToLower
                        gs = gs.Replace(str(i).ToLower, strNew(i).ToLower)
                    End If
                Next
                XG插入列修改 = gs.ToUpper
            Else

            End If


        Else
        End If
    End Function
    ''' <summary>
    ''' Replaces only whole occurrences of a cell reference, so A1 does not match inside A10 or BA1.
    ''' </summary>
    Private Function TH替换整个单元格(ByVal gs As String, ByVal dyg As String, ByVal bj As String) As String
        ' The lookbehind only rejects lowercase letters, which works because callers lowercase
        ' both the formula and the reference first. A match evaluator is used so the replacement
        ' text is inserted literally and is never read as a "$" substitution pattern.
        Return System.Text.RegularExpressions.Regex.Replace(gs, "(?<![a-z])" & System.Text.RegularExpressions.Regex.Escape(dyg) & "(?![0-9])", Function(m As System.Text.RegularExpressions.Match) bj)
    End Function
End Class
