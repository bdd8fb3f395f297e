Imports gl.gl
Imports System.Data.SqlClient

Imports FlexCell
Imports System.io
Imports System.Windows.Forms
Imports CSExpressionCalculatorClassLibrary


Partial Public Class ShowTab
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Saves in this order: the sheet is checked against the database, every grid cell is written
    ''' as a new set of rows, each source sheet it drew data from is told about it, the sheets that
    ''' draw from it are notified, and a fresh save token is stamped on its BaoBiaoZiBiao row. Any
    ''' failed check returns before anything is deleted.
    ''' </summary>
    Private Sub save(ByVal fw As fanwei)
        Me.Label1.Text = "就绪"

        Dim da As SqlClient.SqlDataAdapter
        Dim dda As SqlClient.SqlCommandBuilder

        Dim baoo年 As Integer
        Dim baoo月 As Integer
        Dim baoo日 As Integer
        Dim baoo季 As Integer

        Dim sss As gl.shuju数据控制


        Dim zRow As DataRow = bxmoban.Getzibiaorow(gbtabNamebid, bJLTiaoJian)
        If Not zRow Is Nothing Then
            ' endsave is a concurrency token. It was read when the sheet was opened and is
            ' regenerated on every save. If it differs, someone else saved after this window
            ' opened.
            If Not zRow("endsave").ToString = Me.endsave Then
                MsgBox("数据已被其它人修改，不可以保存，可以将数据复制于电子表格中，再进行刷新数据。", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
            ' EndGengXingShijian changes when a sheet this one draws from is saved and runs tz通知.
            ' This only warns; the save still goes ahead.
            If Not Me.EndGengXingShijian = zRow("EndGengXingShijian").ToString Then
                MsgBox("请注意：本表中可能引用过的表有更新，等本次保存后，可以再进行刷新再保存，以保证数据是最新的。", MsgBoxStyle.Information, "提示")
            End If

            If zRow("ZhuangTai").ToString = "已完成" Then
                MsgBox("子表的状态为""已完成""，不可以对其进行保存操作！", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
        Else
            MsgBox("当前子表已不存在，可能已被删除，请退出后刷新重进。", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If

        If bxmoban.qx是否只读(Me.bJLMoBanRow) Then
            MsgBox("你只有只读权，不可地执行保存操作！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If

        Call gllei.GetG_SheZhi得到设置()
        ' The free-version notice is informational only and does not stop the save.
        If gllei.gShezhi公设置.G_GongGongOrKaifa = "1" Then
            If gllei.gShezhi公设置.G_bb版本ForGongGong = BanBen版本说明.免费版 Then
                MsgBox("您当前使用的程序为免费版，如需增加更多用户，需要购买本程序。具体购买方法请参见帮助", MsgBoxStyle.Information, "购买提示")
            End If
        End If


        Dim shujubiaoName As String = GetBaoBiaoShuJuName(Me.gbtabNamebid)


        ' Nothing below sets this to False, so formulas are always saved with the cell text here.
        Dim savegongshi As Boolean = True



        ' Cleared before writing, so the unsaved-changes flag reads False even if a later step
        ' throws.
        Me.b提示保存 = False




        baoo年 = Int(Val(bxmoban.Getz值for等于条件(bJLTiaoJian, "", False)))
        baoo月 = Int(Val(bxmoban.Getz值for等于条件(bJLTiaoJian, "", False)))
        baoo日 = Int(Val(bxmoban.Getz值for等于条件(bJLTiaoJian, "", False)))
        baoo季 = Int(Val(bxmoban.Getz值for等于条件(bJLTiaoJian, "", False)))

        Me.Label1.Text = "正在保存..."

        ' The sheet is stored as a full replacement. All rows for this template bid and condition
        ' are deleted first and then re-inserted. A failure after this point leaves the sheet with
        ' no rows in the table.
        gllei.SQLdel("delete " & shujubiaoName & "  where  baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "' and tiaoJian='" & Replace(Me.bJLTiaoJian, "'", "''") & "'")
        ' top 1 only supplies the table schema for NewRow and gives the command builder a command
        ' to derive an INSERT from. The one row it may load stays unchanged, so Update does not
        ' send it.
        da = New SqlClient.SqlDataAdapter("select top 1 * from " & shujubiaoName & " ", Conn)
        dda = New SqlClient.SqlCommandBuilder(da)


        Dim abdt As DataTable = New DataTable
        If Conn.State = ConnectionState.Closed Then
            Conn.Open()
        End If
        da.Fill(abdt)

        Dim colindex As Integer
        Dim rowindex As Integer

        rowindex = fw.row1 - 1
        colindex = fw.col1 - 1

        ' ztj is the number of items in the template's key list, stored with each cell row.
        Dim ztj As Integer = gllei.ts.ZuShu(bJLMoBanRow("tiaoJianxiangmu").ToString)

        ' Every non-header cell of Grid1 becomes one row, empty or not. For example, a grid with
        ' Rows=10 and Cols=5 yields 9×4=36 rows. Empty text, tag or alias stay DBNull.
        For R As Integer = 1 To Grid1.Rows - 1
            For C As Integer = 1 To Grid1.Cols - 1
                Dim abrowq As DataRow = abdt.NewRow
                If Not Grid1.Cell(R, C).Text = "" Then
                    abrowq("text") = Grid1.Cell(R, C).Text
                End If
                If Not Grid1.Cell(R, C).Tag = "" And savegongshi Then
                    abrowq("tag") = Grid1.Cell(R, C).Tag
                End If

                ' Grid记录别名 is read at Grid1's coordinates, so it is expected to have at least
                ' Grid1's rows and columns.
                If Not Grid记录别名.Cell(R, C).Text = "" Then
                    abrowq("bieMing") = Grid记录别名.Cell(R, C).Text
                End If

                abrowq("baobiaoBid") = gbtabNamebid
                abrowq("row") = R
                abrowq("col") = C

                abrowq("tiaoJian") = bJLTiaoJian
                abrowq("tiaoJianxiangmuShu") = ztj
                abrowq("nian") = baoo年
                abrowq("yue") = baoo月
                abrowq("ri") = baoo日
                abrowq("ji") = baoo季
                abrowq("zhuangtai") = "未完成"

                abrowq("zhangtao") = gllei.gShezhi公设置.G_zhangTao

                abdt.Rows.Add(abrowq)
            Next
        Next

        ' Only the rows added above are inserted.
        da.Update(abdt)



        Conn.Close()
        '更新外表的标志

        If bb.WaiBiaoName所有取过的外表名称 <> "" Then
            Dim zw As Integer
            zw = gllei.ts.ZuShu(bb.WaiBiaoName所有取过的外表名称)
            Dim sql外表更新状态 As String = ""

            Dim mm As String
            Dim mb As String
            Dim tj As String
            For i As Integer = 1 To zw
                mm = gllei.ts.QuShu(bb.WaiBiaoName所有取过的外表名称, i)
                mb = gllei.ts.GetGangText树杠(mm, TextSet.TextSet.Gang树杠前后.树杠前)
                tj = gllei.ts.GetGangText树杠(mm, TextSet.TextSet.Gang树杠前后.树杠后)

                If mb = gbtabNamebid And tj = Me.bJLTiaoJian Then
                Else

                    If sql外表更新状态 = "" Then
                        ' The pairs are joined by OR. Because AND binds tighter than OR in SQL,
                        ' each "mobanbid and savewhere" pair stays grouped. For example, two
                        ' sources give "mobanbid='M1' and savewhere='X' or mobanbid='M2' and
                        ' savewhere='Y'".
                        sql外表更新状态 = " mobanbid='" & Replace(mb, "'", "''") & "' and savewhere='" & Replace(tj, "'", "''") & "' "

                    Else

                        sql外表更新状态 = sql外表更新状态 & " or   mobanbid='" & Replace(mb, "'", "''") & "' and savewhere='" & Replace(tj, "'", "''") & "' "

                    End If

                End If
            Next

            If Not sql外表更新状态 = "" Then

                If Conn.State <> ConnectionState.Open Then
                    Conn.Open()
                End If
                Dim da外表状态 As New SqlClient.SqlDataAdapter("select BeiQuShuJiLu,id from BaoBiaoZiBiao  where " & sql外表更新状态, Conn)
                Dim dda外表 As New SqlClient.SqlCommandBuilder(da外表状态)
                Dim dt外表状态 As New DataTable
                da外表状态.Fill(dt外表状态)
                If dt外表状态.Rows.Count > 0 Then
                    For a As Integer = 0 To dt外表状态.Rows.Count - 1
                        ' This sheet's "bid name" is added to each source sheet's BeiQuShuJiLu.
                        ' That list is what tz通知 reads on the source's own save to know which
                        ' sheets to mark for refresh.
                        dt外表状态.Rows(a)("BeiQuShuJiLu") = gllei.ts.AddTextTo串中无就增加(dt外表状态.Rows(a)("BeiQuShuJiLu").ToString, (bZiBiaoRow("bid") & " " & bZiBiaoRow("name")))
                    Next
                End If
                If Conn.State <> ConnectionState.Open Then
                    Conn.Open()
                End If
                da外表状态.Update(dt外表状态)
                Conn.Close()
            End If
            ' Cleared so the next save handles only tables referenced since this one.
            bb.WaiBiaoName所有取过的外表名称 = ""
        End If

        ' tz通知 reads bZiBiaoRow("BeiQuShuJiLu") from memory, so the list used is the one loaded
        ' when the sheet was opened.
        Call tz通知()
        ' The new token is made before the database write. If the BaoBiaoZiBiao row is not found
        ' below, the form holds a token the database lacks, and the next save's check stops it.
        Me.endsave = gllei.ts.GetRnd生成随机字符(Now, 6, "0", "")


        sss = New gl.shuju数据控制
        sss.Begin("BaoBiaoZiBiao ", "bid='" & Replace(bZiBiaoRow("bid").ToString, "'", "''") & "'")

        If sss.re.Tables("b").Rows.Count > 0 Then
            sss.row("endsave") = endsave
            sss.row("endEditTime") = gllei.GetTime()
            sss.row("XiuGaiRenBid") = gllei.gShezhi公设置.G_yonghu
            sss.row("XiuGairenName") = gllei.gShezhi公设置.G_YongHuName
            ' Clearing these two columns marks the sheet as up to date, undoing the "需要刷新" and
            ' source list that tz通知 on a source sheet writes.
            sss.row("shifougengxin") = ""
            sss.row("XiaShuBiaoGengXin") = ""

            sss.row("ZhuangTai") = "未完成"
            sss.row("filebanben") = Me.bJLMoBanRow("filebanben").ToString


            sss.update()

            ' The in-memory row is mirrored so that the next save, the properties dialog and tz通知
            ' see the new values without reloading. The database gets "" for the cleared columns
            ' while memory gets DBNull.
            Me.bZiBiaoRow("endsave") = Me.endsave
            Me.bZiBiaoRow("endEditTime") = sss.row("endEditTime")
            Me.bZiBiaoRow("XiuGaiRenBid") = gllei.gShezhi公设置.G_yonghu
            Me.bZiBiaoRow("XiuGairenName") = gllei.gShezhi公设置.G_YongHuName
            Me.bZiBiaoRow("shifougengxin") = System.DBNull.Value
            Me.bZiBiaoRow("XiaShuBiaoGengXin") = System.DBNull.Value
            Me.bZiBiaoRow("ZhuangTai") = "未完成"
            Me.bZiBiaoRow("filebanben") = Me.bJLMoBanRow("filebanben").ToString


        End If

        If savegongshi = False Then
            Me.Label1.Text = "保存成功，公式没有保存在子表中，用户可以将自己的特有公式存于""我的公式""中"
        Else
            Me.Label1.Text = "保存成功，连同公式一同保存，子表中的公式在不修改模板的情况下，优先载入"
        End If


        Me.Label3.Text = "状态：" & bZiBiaoRow("zhuangtai").ToString

    End Sub
    ''' <summary>
    ''' Marks every sheet that draws data from this one as needing a refresh. It reads this sheet's
    ''' BeiQuShuJiLu entries ("bid name"), takes the bid from each, and updates those BaoBiaoZiBiao
    ''' rows in one batch.
    ''' </summary>
    Private Sub tz通知()
        Dim beiqu子表jilu As String = bZiBiaoRow("BeiQuShuJiLu").ToString

        If Not beiqu子表jilu = "" Then
            Dim zw As Integer = gllei.ts.ZuShu(beiqu子表jilu)
            Dim r条件 As String = ""
            Dim zibiaobid As String

            For i As Integer = 1 To zw

                zibiaobid = gllei.ts.QuKongQian(gllei.ts.QuShu(beiqu子表jilu, i))
                ' A sheet that draws from itself is not notified.
                If Not zibiaobid = bZiBiaoRow("bid").ToString Then
                    If r条件 = "" Then
                        r条件 = "bid='" & Replace(gllei.ts.QuKongQian(gllei.ts.QuShu(beiqu子表jilu, i)), "'", "''") & "' "
                    Else

                        r条件 = r条件 & " or bid='" & Replace(gllei.ts.QuKongQian(gllei.ts.QuShu(beiqu子表jilu, i)), "'", "''") & "'"

                    End If

                End If

            Next

            If Not r条件 = "" Then


                Dim dabb As New SqlClient.SqlDataAdapter("select shifougengxin,XiaShuBiaoGengXin,id,EndGengXingShijian from BaoBiaoZiBiao  where " & r条件, Conn)
                Dim ddbb As New SqlClient.SqlCommandBuilder(dabb)
                Dim dtbb As New DataTable
                If Not Conn.State = ConnectionState.Open Then
                    Conn.Open()
                End If

                dabb.Fill(dtbb)

                If dtbb.Rows.Count > 0 Then
                    For a As Integer = 0 To dtbb.Rows.Count - 1
                        ' Each dependent gets the "需要刷新" flag and this sheet's "bid name" in its
                        ' XiaShuBiaoGengXin list. It also gets a new EndGengXingShijian token,
                        ' which its own save compares with the value read at open to raise the
                        ' refresh warning.
                        dtbb.Rows(a)("shifougengxin") = "需要刷新"
                        dtbb.Rows(a)("XiaShuBiaoGengXin") = gllei.ts.AddTextTo串中无就增加(dtbb.Rows(a)("XiaShuBiaoGengXin").ToString, (bZiBiaoRow("bid") & " " & Me.gbtabName))
                        dtbb.Rows(a)("EndGengXingShijian") = gllei.ts.GetRnd生成随机字符(Now, 6, "0", "")
                    Next
                End If

                If Not Conn.State = ConnectionState.Open Then
                    Conn.Open()
                End If
                dabb.Update(dtbb)

                Conn.Close()
            End If
        End If
    End Sub
    Private Sub Grid1_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange
        GridCellChange(e.Row, e.Col)

    End Sub

    ''' <summary>
    ''' Locks the menus, toolbar and context menu while the user clicks cells to insert their names
    ''' into a formula, and unlocks them afterwards. The Enabled check on 查看V makes repeated calls
    ''' in the same direction do nothing, so the status label is not reset each time.
    ''' </summary>
    Private Sub chru插入屏蔽(ByVal cha As Boolean)
        If cha Then
            If 查看VToolStripMenuItem.Enabled Then
                Me.查看VToolStripMenuItem.Enabled = False
                Me.编辑ToolStripMenuItem.Enabled = False
                Me.ToolStrip1.Enabled = False

                Me.设置ToolStripMenuItem.Enabled = False
                Me.文件ToolStripMenuItem.Enabled = False
                ToolStripDropDownButton1.Enabled = False
                Me.ContextMenuStrip1.Enabled = False
                Me.Label1.Text = "点击取得单元格名称"
            End If

        Else
            If Not Me.查看VToolStripMenuItem.Enabled Then
                Me.查看VToolStripMenuItem.Enabled = True
                Me.编辑ToolStripMenuItem.Enabled = True
                Me.ToolStrip1.Enabled = True
                Me.设置ToolStripMenuItem.Enabled = True
                Me.文件ToolStripMenuItem.Enabled = True
                Me.ContextMenuStrip1.Enabled = True
                ToolStripDropDownButton1.Enabled = True
                Me.Label1.Text = ""
            End If


        End If
    End Sub
    ''' <summary>
    ''' Processes an edited cell. In cell-name picking mode it only updates the search window's
    ''' flag. Otherwise it stores the formula or value and recalculates.
    ''' </summary>
    Private Sub GridCellChange(ByVal Row As Integer, ByVal Col As Integer)
        If bMoShi模式为浏览 Then Exit Sub
        If bJLQu单元名 Then
            If Not bchaxun Is Nothing Then
                If bchaxun.Created Then
                    If bchaxun.Visible Then
                        bTGridXinXi.SetOrGet属性("正发生", "单元名", True) = "1"
                        Me.Grid1.Tag = bTGridXinXi.GText
                    End If

                End If
            End If
        Else
            If Not bchaxun Is Nothing Then
                If bchaxun.Created Then
                    If bchaxun.Visible Then
                        bTGridXinXi.SetOrGet属性("正发生", "单元名", True) = ""
                        Me.Grid1.Tag = bTGridXinXi.GText
                    End If

                End If
            End If
            ' bxg is True while a calculation runs. The cell writes below fire CellChange again,
            ' and this check makes those nested calls return.
            If Not bxg Then
                bJLXiuGaiGell = True
                ' Text equal to the value shown before editing means the value was not changed.
                ' The formula is then taken back from TextBox1 instead of being cleared.
                If Grid1.Cell(Row, Col).Text = bYuanzhi Then
                    Grid1.Cell(Row, Col).Tag = Me.TextBox1.Text
                Else
                    If Not Trim(Grid1.Cell(Row, Col).Text) = "" Then
                        ' Text starting with "=" is a formula and goes into Tag. Any other text
                        ' clears Tag, so the cell becomes a plain value.
                        If Mid(Trim(Grid1.Cell(Row, Col).Text), 1, 1) = "=" Then
                            If Not Grid1.Cell(Row, Col).Text = bYuanzhitag Then
                                Grid1.Cell(Row, Col).Tag = Trim(Grid1.Cell(Row, Col).Text)
                                Me.TextBox1.Text = Grid1.Cell(Row, Col).Tag
                            End If
                        Else
                            Grid1.Cell(Row, Col).Tag = ""
                        End If
                    Else
                        Grid1.Cell(Row, Col).Tag = ""
                    End If

                End If

                If bxg Then
                    MsgBox("正在进行计算，请稍后！", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If

                bxg = True
                ' Redraw stays off during the calculation and is restored below.
                Grid1.AutoRedraw = False

                ' Row 0 and column 0 are headers.
                If Row > 0 And Col > 0 Then
                    ' Each of the three branches calls SetGrid计算单格, so formulas that depend on
                    ' this cell are recalculated whether it now holds a formula ("=A1+B1"), a
                    ' plain value or nothing. An error only changes the status text.
                    If Not Trim(Me.TextBox1.Text) = "" Then
                        If Mid(Trim(Me.TextBox1.Text), 1, 1) = "=" Then

                            Grid1.Cell(Row, Col).Tag = Trim(Me.TextBox1.Text)
                            Me.Label1.Text = "开始计算"
                            Try
                                Call bb.SetGrid计算单格(Grid1, Row, Col, Trim(Me.TextBox1.Text))
                            Catch ex As Exception
                                Me.Label1.Text = "计算公式出错"
                            End Try
                        Else

                            Grid1.Cell(Row, Col).Tag = ""
                            Grid1.Cell(Row, Col).Text = Me.TextBox1.Text
                            Me.Label1.Text = "开始计算"
                            Try
                                Call bb.SetGrid计算单格(Grid1, Row, Col, Trim(Me.TextBox1.Text))
                            Catch ex As Exception
                                Me.Label1.Text = "计算时公式出错"
                            End Try

                        End If
                    Else
                        Grid1.Cell(Row, Col).Tag = ""
                        Grid1.Cell(Row, Col).Text = ""
                        Me.Label1.Text = "开始计算"
                        Try
                            Call bb.SetGrid计算单格(Grid1, Row, Col, "")

                        Catch ex As Exception
                            Me.Label1.Text = "计算公式出错"
                        End Try
                    End If
                Else

                    MsgBox("请选择一个单元格！", MsgBoxStyle.Information, "提示")

                End If
                ' During a paste, each pasted cell ends up here. Redrawing is left to the paste
                ' handler, which refreshes once at the end.
                If Not Me.Now正粘贴 Then
                    Grid1.AutoRedraw = True
                    Me.Grid1.Refresh()

                End If

                ' Marks the sheet as having unsaved changes.
                Me.b提示保存 = True
                Me.bxg = False
                Me.Label1.Text = "就绪"
            End If

        End If


    End Sub
    ''' <summary>
    ''' Returns True for the characters after which a cell name can be inserted. Any other character
    ''' falls through to the Boolean default, False. For example, "=A1+" ends in "+" and gives True,
    ''' while "=A1" gives False.
    ''' </summary>
    Private Function jc是否为运算符或括号(ByVal T As String) As Boolean
        If T = "+" Or T = "-" Or T = "*" Or T = "/" Or T = "(" Or T = "=" Or T = ":" Or T = "," Then
            Return True
        End If

    End Function
    ''' <summary>
    ''' Loads the cell about to be edited into TextBox1 and decides whether the user is picking cell
    ''' names. A formula ending in an operator switches picking on and records the insert position
    ''' at the end of the text. Anything else switches it off.
    ''' </summary>
    Private Sub Grid1_CellChanging(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangingEventArgs) Handles Grid1.CellChanging
        If Not bMoShi模式为浏览 Then
            If bJLNow自动取名 Then Exit Sub

            If Not bxg And e.Row > 0 And e.Col > 0 Then
                TextBox1.Text = Grid1.Cell(e.Row, e.Col).Text

                If Not bJLNow自动取名 Then
                    If Mid(Trim(TextBox1.Text), 1, 1) = "=" Then
                        If jc是否为运算符或括号(Microsoft.VisualBasic.Right(TextBox1.Text, 1)) Then

                            bJLQu单元名 = True

                            bJLWei插入位 = TextBox1.Text.Length
                            bJL是否自动选回 = False

                            Me.chru插入屏蔽(True)
                        Else
                            bJLQu单元名 = False

                            Me.chru插入屏蔽(False)
                        End If
                    Else
                        bJLQu单元名 = False
                        Me.chru插入屏蔽(False)
                    End If
                    If TextBox1.Text = "" Then
                        bJLQu单元名 = False
                        Me.chru插入屏蔽(False)
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' In browse mode, a click elsewhere on the grid hides the reference list.
    ''' </summary>
    Private Sub Grid1_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Grid1.Click
        If Me.bMoShi模式为浏览 Then
            Me.Grid3.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' On an editable, unlocked formula cell, the cell's text is swapped for its formula so the
    ''' editor shows it. bxg is set around the write so GridCellChange ignores it. bJL原 keeps the
    ''' displayed value, and bJLWeiR and bJLWeic keep the cell's position.
    ''' </summary>
    Private Sub Grid1_DoubleClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If Me.Grid1.EditorVisible Then
            If Not bMoShi模式为浏览 Then
                If Not Me.Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Locked Then
                    If Not Me.Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag = "" Then
                        bxg = True
                        bJL原 = Me.Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Text


                        Me.Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Text = Me.Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag
                        bJLWeiR = Grid1.Selection.FirstRow
                        bJLWeic = Grid1.Selection.FirstCol
                        bxg = False

                        Exit Sub
                    End If
                End If
            End If


            Exit Sub
        End If
    End Sub
    Private Sub Grid1_HyperLinkClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.HyperLinkClickEventArgs) Handles Grid1.HyperLinkClick
        ' The URL is blanked and Changed is set so the link target is replaced by the handling
        ' below.
        e.Changed = True
        e.URL = ""
        ' In edit mode a link opens the reference dialog. In browse mode it navigates through the
        ' references.
        If Not bMoShi模式为浏览 Then
            Call Me.ToolStripButton6_Click(Sender, e)
            Exit Sub
        End If

        Call Me.Show引用的表(Grid3, bLiuLan浏览表的条件, e.Row, e.Col)

        ' Rows counts the header. More than one reference row shows the list to choose from.
        ' Exactly one row opens that sheet directly. Zero rows hides the list.
        If Grid3.Rows > 1 Then
            If Grid3.Rows > 2 Then
                Grid3.Visible = True
                Grid3.BringToFront()
                Grid3.Column(1).CellType = 5
            Else
                Dim vv As String = ""
                Dim w As String = ""
                vv = Grid3.Cell(1, 0).Tag

                ' The condition is passed only when the reference names a sheet. Otherwise the
                ' target opens with an empty condition.
                If Not Grid3.Cell(1, bgset.GetColindex("子表名", Grid3, 0)).Text = "" Then
                    w = Grid3.Cell(1, bgset.GetColindex("条件", Grid3, 0)).Text
                Else
                    w = ""
                End If
                Call Me.showGrid浏览模式(vv, w, True, Grid3.Cell(1, bgset.GetColindex("单元格", Grid3, 0)).Text)

            End If
        Else
            Grid3.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Browse history kept in bJLLiuLan浏览历史 as entries joined by "&lt;F&gt;". Get returns the entry
    ''' after (前) or before (退) dangqian当前, and "" at either end. Set records value as the step
    ''' after dangqian当前.
    ''' </summary>
    Private Property lishi浏览历史(ByVal dangqian当前 As String, ByVal cz操作 As 前进or退) As String
        Get
            Dim weizhi As Integer
            Dim jieguo As String = ""
            Dim zs As Integer

            If Not dangqian当前 = "" Then
                zs = bLouLanFen.ZuShu(bJLLiuLan浏览历史)
                If zs > 0 Then
                    ' The loop does not stop at a match, so the last occurrence of the current
                    ' entry is used. For example, with "A<F>B<F>C" and current B, 前 gives C and 退
                    ' gives A.
                    For i As Integer = 1 To zs
                        If bLouLanFen.QuShu(bJLLiuLan浏览历史, i) = dangqian当前 Then
                            weizhi = i
                        End If
                    Next

                    If cz操作 = 前进or退.前 Then
                        If weizhi = zs Then
                            jieguo = ""
                        Else
                            jieguo = bLouLanFen.QuShu(bJLLiuLan浏览历史, weizhi + 1)
                        End If
                    ElseIf cz操作 = 前进or退.退 Then
                        If weizhi = 1 Then
                            jieguo = ""
                        Else
                            jieguo = bLouLanFen.QuShu(bJLLiuLan浏览历史, weizhi - 1)
                        End If
                    End If
                Else
                    jieguo = ""
                End If
            End If

            Return jieguo
        End Get
        Set(ByVal value As String)
            Dim zs As Integer
            Dim xin As String
            Dim meiyou As Boolean

            If Not value = "" Then
                ' An empty value, or a value equal to the current entry, leaves the history
                ' unchanged.
                If value = dangqian当前 Then
                    Exit Property
                End If

                zs = bLouLanFen.ZuShu(bJLLiuLan浏览历史)
                If zs > 0 Then
                    xin = ""
                    meiyou = True
                    ' Entries before the first occurrence of the current entry are kept. The
                    ' current entry and value follow them, and everything after is dropped. For
                    ' example, with "A<F>B<F>C", current B and value D, the result is "A<F>B<F>D".
                    For i As Integer = 1 To zs
                        If Not dangqian当前 = bLouLanFen.QuShu(bJLLiuLan浏览历史, i) Then
                            If xin = "" Then
                                xin = bLouLanFen.QuShu(bJLLiuLan浏览历史, i)
                            Else
                                xin = xin & "<F>" & bLouLanFen.QuShu(bJLLiuLan浏览历史, i)
                            End If
                        Else
                            If xin = "" Then
                                xin = dangqian当前 & "<F>" & value
                            Else
                                xin = xin & "<F>" & dangqian当前 & "<F>" & value
                            End If
                            meiyou = False
                            Exit For
                        End If
                    Next

                    ' If the current entry is not in the history, the current entry and value are
                    ' appended to the end.
                    If meiyou Then
                        If xin = "" Then
                            xin = dangqian当前 & "<F>" & value
                        Else
                            xin = xin & "<F>" & dangqian当前 & "<F>" & value
                        End If
                    End If

                    bJLLiuLan浏览历史 = xin
                Else
                    bJLLiuLan浏览历史 = dangqian当前 & "<F>" & value
                End If
            End If
        End Set
    End Property


End Class
