' Supplies the report form's helpers for checking numeric text, deriving calendar values,
' evaluating comparison conditions, slicing function-call text, and locking or colouring cell
' ranges in a FlexCell grid. The date helpers take year, month and day as text, parse them with
' Val, and return text, with an empty string for non-positive input. GetIFWei如果的位 and
' GetIFWei如果的位值 share one operator-detection order: the first returns the verdict of a condition
' and the second its raw left or right side. SuoDing and Set区域背景颜色 share one range-string parser
' built on gllei.ts and getRC, and differ only in the cell property they set.
Imports gl.Class模块
Imports gl.微软access
Imports gl.ado记录集
Imports gl.ado连接
Partial Public Class yonghubaobiao

    '------------公共变量------------


    Private Function zf纯数字符(ByVal t As String) As Boolean

        ' Returns True when the trimmed text reads as a signed decimal number that may end in %,
        ' and empty text also counts as numeric. The first character may be a digit, '-', '+' or
        ' '.'; later characters may be digits, at most one '.', ',' or a final '%'. Example:
        ' "-12.5%" passes, "1.2.3" fails at the second dot, and "12%3" fails because the % is not
        ' last.
        Dim sz As String
        Dim num_ As Integer
        Dim fu_ As Integer
        Dim j As Integer
        zf纯数字符 = True
        t = Trim(t)
        If t = "" Then
            zf纯数字符 = True
        Else
            num_ = 0
            fu_ = 0
            For j = 1 To t.Length
                sz = Mid(t, j, 1)
                If sz = "1" Or sz = "2" Or sz = "3" Or sz = "4" Or sz = "5" Or sz = "6" Or sz = "7" Or sz = "8" Or sz = "9" Or sz = "0" Then
                ElseIf j > 1 Then
                    If sz = " " Then
                        zf纯数字符 = False
                        Exit Function
                    ElseIf sz = "." Then
                        num_ = num_ + 1
                        If num_ > 1 Then
                            zf纯数字符 = False
                            Exit Function
                        End If
                    ElseIf sz = "," Then
                        If (j - fu_) = 1 Then
                            zf纯数字符 = False
                            Exit Function
                        End If
                    ElseIf sz = "%" Then
                        If j < t.Length Then
                            zf纯数字符 = False
                            Exit Function
                        End If
                    Else
                        zf纯数字符 = False
                        Exit Function
                    End If
                Else
                    ' The first character is the only place where a sign is accepted.
                    If sz = "-" Or sz = "+" Or sz = "." Then
                    Else
                        zf纯数字符 = False
                        Exit Function
                    End If
                End If
            Next j

        End If

    End Function
    ''' <summary>
    ''' Returns the number of days in the given month as text. It takes day 1, adds one month and
    ''' steps back one day, so month 2 of a leap year lands on day 29 and returns "29".
    ''' </summary>
    Private Function get月末最后一天(ByVal 年 As String, ByVal 月 As String) As String
        ' Any exception, such as a month above 12 reaching the Date constructor, jumps to L0 and
        ' yields an empty string.
        On Error GoTo L0

        Dim 年_ As Integer
        Dim 月_ As Integer
        年_ = Val(年)
        月_ = Val(月)
        ' Val turns non-numeric text into 0, so blank or unparsable input returns empty here
        ' before any Date is built.
        If 年_ <= 0 Or 月_ <= 0 Then get月末最后一天 = "" : Exit Function
        Dim a As Date
        Dim a1 As Date


        a = New Date(年_, 月_, 1)
        a1 = a.AddMonths(1).AddDays(-1)
        get月末最后一天 = Trim(a1.Day.ToString)
        Exit Function
L0:
        get月末最后一天 = ""
    End Function

    ''' <summary>
    ''' Returns one part of the day before the given date: "年" selects the year, "月" the month, and
    ''' any other selector the day. AddDays handles the boundaries, so year Y, month 1, day 1 gives
    ''' year Y-1, month 12, day 31.
    ''' </summary>
    Private Function get昨天(ByVal 年 As String, ByVal 月 As String, ByVal 日 As String, ByVal get年or月or日 As String) As String
        Dim 年_ As Integer
        Dim 月_ As Integer
        Dim 日_ As Integer
        年_ = Val(年)
        月_ = Val(月)
        日_ = Val(日)
        If 年_ <= 0 Or 月_ <= 0 Or 日_ <= 0 Then get昨天 = "" : Exit Function
        Dim a As Date
        Dim a1 As Date

        ' There is no error handler here, unlike get月末最后一天, so an impossible date such as day 31
        ' of month 4 raises from the Date constructor to the caller.
        a = New Date(年_, 月_, 日_)
        a1 = a.AddDays(-1)
        If get年or月or日 = "年" Then
            get昨天 = Trim(a1.Year.ToString)
        ElseIf get年or月or日 = "月" Then
            get昨天 = Trim(a1.Month.ToString)
        Else
            get昨天 = Trim(a1.Day.ToString)
        End If
    End Function

    ''' <summary>
    ''' Returns the year or month of the month before the given one. It is anchored on day 1 so
    ''' AddMonths never has to clamp the day, and month 1 of year Y gives year Y-1 and month 12. A
    ''' selector other than "年" or "月" leaves the result as Nothing.
    ''' </summary>
    Private Function get上月(ByVal 年 As String, ByVal 月 As String, ByVal get年or月 As String) As String
        Dim 年_ As Integer
        Dim 月_ As Integer
        年_ = Val(年)
        月_ = Val(月)
        If 年_ <= 0 Or 月_ <= 0 Then get上月 = "" : Exit Function
        Dim a As Date
        Dim a1 As Date

        a = New Date(年_, 月_, 1)
        a1 = a.AddMonths(-1)
        If get年or月 = "年" Then
            get上月 = Trim(a1.Year.ToString)
        ElseIf get年or月 = "月" Then
            get上月 = Trim(a1.Month.ToString)
        Else
        End If
    End Function
    ''' <summary>
    ''' Evaluates one comparison such as "left&gt;=right" against grid g and returns 1 when it holds
    ''' and 2 otherwise. It also returns 2 when no operator is found or the text does not split into
    ''' exactly two parts. Two-character operators are tested before '=', '&gt;' and '&lt;' so that
    ''' "&gt;=" is not split on its '=' alone. Each side goes through JSgs计算一个单独文本公式 and the results
    ''' are compared with Val, so a left of "7" and a right of "5" under "&gt;=" yield 1.
    ''' </summary>
    Private Function GetIFWei如果的位(ByVal if条件 As String, ByVal g As FlexCell.Grid) As Integer
        GetIFWei如果的位 = 2
        Dim 左, 右 As String
        ' The reversed spelling "=>" is accepted too. The InStr result is used as a Boolean here,
        ' so any non-zero position counts.
        If InStr(if条件, ">=") > 0 = True Or InStr(if条件, "=>") Then
            Dim ss1 As New TextSet.ZhiFu任意字符分段(">=")
            ' When splitting on ">=" does not give exactly two parts, the condition is split on
            ' "=>" instead.
            If ss1.ZuShu(if条件) = 2 Then
                左 = ss1.QuShu(if条件, 1)
                右 = ss1.QuShu(if条件, 2)
            Else
                ss1 = New TextSet.ZhiFu任意字符分段("=>")
                左 = ss1.QuShu(if条件, 1)
                右 = ss1.QuShu(if条件, 2)
            End If
            左 = JSgs计算一个单独文本公式(左, g)
            右 = JSgs计算一个单独文本公式(右, g)
            ' Val reads only the leading numeric part, so evaluated text that is not a number
            ' compares as 0.
            If Val(左) >= Val(右) Then
                GetIFWei如果的位 = 1
            Else
                GetIFWei如果的位 = 2
            End If

        ElseIf InStr(if条件, "<=") > 0 = True Or InStr(if条件, "=<") Then
            Dim ss2 As New TextSet.ZhiFu任意字符分段("<=")
            If ss2.ZuShu(if条件) = 2 Then
                左 = ss2.QuShu(if条件, 1)
                右 = ss2.QuShu(if条件, 2)
            Else
                ss2 = New TextSet.ZhiFu任意字符分段("=<")
                左 = ss2.QuShu(if条件, 1)
                右 = ss2.QuShu(if条件, 2)
            End If
            左 = JSgs计算一个单独文本公式(左, g)
            右 = JSgs计算一个单独文本公式(右, g)

            If Val(左) <= Val(右) Then
                GetIFWei如果的位 = 1
            Else
                GetIFWei如果的位 = 2
            End If


        ElseIf InStr(if条件, "<>") > 0 Then
            Dim ss As New TextSet.ZhiFu任意字符分段("<>")
            If ss.ZuShu(if条件) = 2 Then
                左 = ss.QuShu(if条件, 1)
                右 = ss.QuShu(if条件, 2)
            Else
                GetIFWei如果的位 = 2
                Exit Function
            End If
            ' A right side of the literal text "null" turns the test into an emptiness check:
            ' "<>null" holds when the left side is non-empty.
            If 右 <> "null" Then

                左 = JSgs计算一个单独文本公式(左, g)
                右 = JSgs计算一个单独文本公式(右, g)  ''''''''''''如果 左右都不是文字时。

                If Val(左) <> Val(右) Then
                    GetIFWei如果的位 = 1
                Else
                    GetIFWei如果的位 = 2
                End If
            Else
                If 左 <> "" Then
                    ' A left side of at most five characters for which getRC returns a positive
                    ' second component is treated as a cell address, and its text is read from the
                    ' grid with getCellText. Any other left side is evaluated as a formula.
                    If getRC(左, 2) > 0 And Trim(左).Length <= 5 Then
                        左 = getCellText(g, 左)
                    Else
                        左 = JSgs计算一个单独文本公式(左, g)
                    End If
                End If
                If 左 <> "" Then
                    GetIFWei如果的位 = 1
                Else
                    GetIFWei如果的位 = 2
                End If
            End If

        ElseIf InStr(if条件, "=") > 0 Then
            Dim ss As New TextSet.ZhiFu任意字符分段("=")
            If ss.ZuShu(if条件) = 2 Then
                左 = ss.QuShu(if条件, 1)
                右 = ss.QuShu(if条件, 2)
            Else
                GetIFWei如果的位 = 2
                Exit Function
            End If
            ' With "null" on the right, "=" holds only when the left side comes out empty.
            If 右 <> "null" Then
                左 = JSgs计算一个单独文本公式(左, g)
                右 = JSgs计算一个单独文本公式(右, g)
                If Val(左) = Val(右) Then
                    GetIFWei如果的位 = 1
                Else
                    GetIFWei如果的位 = 2
                End If
            Else
                If 左 <> "" Then
                    If getRC(左, 2) > 0 And Trim(左).Length <= 5 Then
                        左 = getCellText(g, 左)
                    Else
                        左 = JSgs计算一个单独文本公式(左, g)
                    End If
                End If
                If 左 = "" Then
                    GetIFWei如果的位 = 1
                Else
                    GetIFWei如果的位 = 2
                End If
            End If

        ElseIf InStr(if条件, ">") > 0 Then
            Dim ss As New TextSet.ZhiFu任意字符分段(">")
            If ss.ZuShu(if条件) = 2 Then
                左 = ss.QuShu(if条件, 1)
                右 = ss.QuShu(if条件, 2)
            Else
                GetIFWei如果的位 = 2
                Exit Function
            End If
            左 = JSgs计算一个单独文本公式(左, g)
            右 = JSgs计算一个单独文本公式(右, g)
            If Val(左) > Val(右) Then
                GetIFWei如果的位 = 1
            Else
                GetIFWei如果的位 = 2
            End If

        ElseIf InStr(if条件, "<") > 0 Then
            Dim ss As New TextSet.ZhiFu任意字符分段("<")
            If ss.ZuShu(if条件) = 2 Then
                左 = ss.QuShu(if条件, 1)
                右 = ss.QuShu(if条件, 2)
            Else
                GetIFWei如果的位 = 2
                Exit Function
            End If
            左 = JSgs计算一个单独文本公式(左, g)
            右 = JSgs计算一个单独文本公式(右, g)

            If Val(左) < Val(右) Then
                GetIFWei如果的位 = 1
            Else
                GetIFWei如果的位 = 2
            End If
        Else
        End If
    End Function
    ''' <summary>
    ''' Returns the unevaluated left side (wei = 1) or right side (any other wei) of a comparison.
    ''' It uses the same operator order and split rules as GetIFWei如果的位, so both see the same
    ''' operands. It returns empty when no operator is found or when a single-spelling operator does
    ''' not split into two parts.
    ''' </summary>
    Private Function GetIFWei如果的位值(ByVal if条件 As String, ByVal wei As Integer) As String
        GetIFWei如果的位值 = ""
        Dim 左, 右 As String
        If InStr(if条件, ">=") > 0 = True Or InStr(if条件, "=>") Then
            Dim ss1 As New TextSet.ZhiFu任意字符分段(">=")
            If ss1.ZuShu(if条件) = 2 Then
                左 = ss1.QuShu(if条件, 1)
                右 = ss1.QuShu(if条件, 2)
            Else
                ss1 = New TextSet.ZhiFu任意字符分段("=>")
                左 = ss1.QuShu(if条件, 1)
                右 = ss1.QuShu(if条件, 2)
            End If
            If wei = 1 Then
                GetIFWei如果的位值 = 左
            Else
                GetIFWei如果的位值 = 右
            End If
        ElseIf InStr(if条件, "<=") > 0 = True Or InStr(if条件, "=<") Then
            Dim ss1 As New TextSet.ZhiFu任意字符分段("<=")
            If ss1.ZuShu(if条件) = 2 Then
                左 = ss1.QuShu(if条件, 1)
                右 = ss1.QuShu(if条件, 2)
            Else
                ss1 = New TextSet.ZhiFu任意字符分段("=<")
                左 = ss1.QuShu(if条件, 1)
                右 = ss1.QuShu(if条件, 2)
            End If
            If wei = 1 Then
                GetIFWei如果的位值 = 左
            Else
                GetIFWei如果的位值 = 右
            End If

        ElseIf InStr(if条件, "<>") > 0 Then
            Dim ss1 As New TextSet.ZhiFu任意字符分段("<>")
            If ss1.ZuShu(if条件) = 2 Then
                左 = ss1.QuShu(if条件, 1)
                右 = ss1.QuShu(if条件, 2)
            Else
                GetIFWei如果的位值 = ""
                Exit Function
            End If
            If wei = 1 Then
                GetIFWei如果的位值 = 左
            Else
                GetIFWei如果的位值 = 右
            End If
        ElseIf InStr(if条件, "=") > 0 Then
            Dim ss1 As New TextSet.ZhiFu任意字符分段("=")
            If ss1.ZuShu(if条件) = 2 Then
                左 = ss1.QuShu(if条件, 1)
                右 = ss1.QuShu(if条件, 2)
            Else
                GetIFWei如果的位值 = ""
                Exit Function
            End If
            If wei = 1 Then
                GetIFWei如果的位值 = 左
            Else
                GetIFWei如果的位值 = 右
            End If
        ElseIf InStr(if条件, ">") > 0 Then
            Dim ss1 As New TextSet.ZhiFu任意字符分段(">")
            If ss1.ZuShu(if条件) = 2 Then
                左 = ss1.QuShu(if条件, 1)
                右 = ss1.QuShu(if条件, 2)
            Else
                GetIFWei如果的位值 = ""
                Exit Function
            End If
            If wei = 1 Then
                GetIFWei如果的位值 = 左
            Else
                GetIFWei如果的位值 = 右
            End If
        ElseIf InStr(if条件, "<") > 0 Then
            Dim ss1 As New TextSet.ZhiFu任意字符分段("<")
            If ss1.ZuShu(if条件) = 2 Then
                左 = ss1.QuShu(if条件, 1)
                右 = ss1.QuShu(if条件, 2)
            Else
                GetIFWei如果的位值 = ""
                Exit Function
            End If
            If wei = 1 Then
                GetIFWei如果的位值 = 左
            Else
                GetIFWei如果的位值 = 右
            End If
        Else
        End If
    End Function


    ''' <summary>
    ''' Returns the text before the first '(' as the function name, so "SUM(A1:B2)" gives "SUM".
    ''' Without any '(' the result stays empty.
    ''' </summary>
    Public Function Get函数名称(ByVal t As String) As String
        Get函数名称 = ""
        If t = "" Then Exit Function
        Dim j As Integer
        For j = 1 To Len(t)
            If Mid(t, j, 1) = "(" Then
                Get函数名称 = Mid(t, 1, j - 1)
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns the text between the last '(' and the last ')', because each later match overwrites
    ''' the earlier position. For "SUM(A1:B2)", 左 = 5 and 右 = 10, so Mid takes 5 characters and
    ''' returns "A1:B2".
    ''' </summary>
    Public Function Get函数内值(ByVal t As String) As String
        Get函数内值 = ""
        Dim j, 左, 右 As Integer
        If t = "" Then Exit Function
        For j = 1 To Len(t)
            If Mid(t, j, 1) = "(" Then
                左 = j + 1
            ElseIf Mid(t, j, 1) = ")" Then
                右 = j
            End If
        Next
        ' No '(' at all, or a ')' that falls before the content start, gives an empty result.
        If 左 = 0 Or 右 < 左 Then Exit Function
        Get函数内值 = Mid(t, 左, 右 - 左)
    End Function


    ''' <summary>
    ''' Locks (suoorkai.s锁) or otherwise unlocks every grid cell covered by fanwei. gllei.ts splits
    ''' fanwei into groups, and each group is either one address or two addresses joined by ':'.
    ''' getRC component 1 becomes the first Grid.Cell index, bounded by Grid.Rows, and component 2
    ''' becomes the second, bounded by Grid.Cols. Positions outside the grid are skipped without
    ''' error.
    ''' </summary>
    Public Sub SuoDing(ByVal Grid As FlexCell.Grid, ByVal fanwei As String, ByVal suoKai As suoorkai)

        ' c1 and r1 are declared outside the group loop, so a group with an empty first address
        ' reuses the previous group's start.
        Dim r1 As Integer
        Dim r2 As Integer
        Dim s As Integer
        Dim c1 As Integer
        Dim c2 As Integer

        If fanwei <> "" Then
            Dim zushu As Integer
            zushu = gllei.ts.ZuShu(fanwei)
            For s = 1 To zushu
                Dim ts As New TextSet.ZhiFu任意字符分段(":")

                Dim 单元gezu As String = ts.QuShu(gllei.ts.QuShu(fanwei, s), 1)
                Dim 单元格2 As String = ts.QuShu(gllei.ts.QuShu(fanwei, s), 2)
                If 单元gezu <> "" Then
                    c1 = getRC(单元gezu, 1)
                    r1 = getRC(单元gezu, 2)
                End If
                If 单元格2 <> "" Then
                    c2 = getRC(单元格2, 1)
                    r2 = getRC(单元格2, 2)
                Else
                    ' Without a second address the range collapses to the single starting cell.
                    c2 = c1
                    r2 = r1
                End If
                ' A zero start component means no usable address, so the group is ignored. A range
                ' whose end comes before its start runs no iterations.
                If c1 > 0 And r1 > 0 Then
                    For p As Integer = c1 To c2
                        For p1 As Integer = r1 To r2
                            If p < Grid.Rows And p1 < Grid.Cols Then
                                If suoKai = suoorkai.s锁 Then
                                    Grid.Cell(p, p1).Locked = True
                                Else
                                    Grid.Cell(p, p1).Locked = False
                                End If
                            End If
                        Next
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets the back colour of every cell in fanwei, parsing ranges exactly as SuoDing does.
    ''' </summary>
    Public Sub Set区域背景颜色(ByVal Grid As FlexCell.Grid, ByVal fanwei As String, ByVal YanSe As System.Drawing.Color)

        ' Redrawing is suspended while cells change and restored with an explicit Refresh at the
        ' end, so the grid repaints once instead of once per cell.
        Grid.AutoRedraw = False

        Dim r1 As Integer
        Dim r2 As Integer
        Dim s As Integer
        Dim c1 As Integer
        Dim c2 As Integer


        ' An empty fanwei changes no cells but still reaches the redraw restore and Refresh below.
        If fanwei <> "" Then
            Dim zushu As Integer
            zushu = gllei.ts.ZuShu(fanwei)
            For s = 1 To zushu
                Dim ts As New TextSet.ZhiFu任意字符分段(":")

                Dim 单元gezu As String = ts.QuShu(gllei.ts.QuShu(fanwei, s), 1)
                Dim 单元格2 As String = ts.QuShu(gllei.ts.QuShu(fanwei, s), 2)
                If 单元gezu <> "" Then
                    c1 = getRC(单元gezu, 1)
                    r1 = getRC(单元gezu, 2)
                End If
                If 单元格2 <> "" Then
                    c2 = getRC(单元格2, 1)
                    r2 = getRC(单元格2, 2)
                Else
                    c2 = c1
                    r2 = r1
                End If
                If c1 > 0 And r1 > 0 Then
                    For p As Integer = c1 To c2
                        For p1 As Integer = r1 To r2
                            If p < Grid.Rows And p1 < Grid.Cols Then
                                Grid.Cell(p, p1).BackColor = YanSe
                            End If
                        Next
                    Next
                End If
            Next
        End If
        Grid.AutoRedraw = True
        Grid.Refresh()

    End Sub

End Class
