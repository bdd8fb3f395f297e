' Manages the report grid Grid1 in several modes: a format-edit mode, cell-formatting commands, a
' read-only browse mode with back/forward navigation, deletion of the table's stored data, and
' saving the user's own formulas. Format mode and freeze panes keep their on/off state in the text
' of their own menu item, while browse mode keeps it in bMoShi模式为浏览, which other handlers read to
' change how they behave. Browse navigation writes and reads "bid|condition" strings in bx记录当前名称
' and hands them to lishi浏览历史 and showGrid浏览模式. Most handlers work on Grid1.Selection and skip row
' 0 and column 0. Many toolbar buttons only forward to a menu handler so that both share one
' implementation.
Imports baobiao.Module1
Imports System.Data.SqlClient
Imports FlexCell
Imports bgset
Imports System.Data.OleDb
Partial Public Class ShowTab
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Clears every stored value of this table for the current condition. The steps run in a fixed
    ''' order: find the sub-table row, refuse if its status is 已完成, check the clear permission, ask
    ''' for confirmation, delete, then call tz通知, New2 and open. If Getzibiaorow returns Nothing,
    ''' the method ends without any message.
    ''' </summary>
    Private Sub 删除本表中数据ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除本表中数据ToolStripMenuItem.Click
        Dim bJLShuJuRow As DataRow
        bJLShuJuRow = bxmoban.Getzibiaorow(gbtabNamebid, bJLTiaoJian)
        If Not bJLShuJuRow Is Nothing Then

            If bJLShuJuRow("zhuangtai") = "已完成" Then
                MsgBox("表状态为已完成，不可以进行操作", vbInformation, "提示")
                Exit Sub
            End If

            Dim tb As String
            If bxmoban.qx清空子表数据(bJLMoBanRow) = True Then

                If MsgBox("真的要删除吗？", vbYesNo + vbInformation, "提示") = MsgBoxResult.Yes Then
                    tb = GetBaoBiaoShuJuName(gbtabNamebid)
                    ' The data table name comes from GetBaoBiaoShuJuName and is joined in as it
                    ' is. Only the two values have their single quotes doubled, so a condition
                    ' such as O'Neil is sent as O''Neil.
                    gllei.SQLdel("delete  " & tb & "  where baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "' and tiaoJian='" & Replace(bJLTiaoJian, "'", "''") & "'")


                    tz通知()

                    ' New2 gets the same bid and condition with an empty third argument, and
                    ' open() follows it. The label below tells the user that the values were
                    ' deleted and the grid refreshed.
                    New2(gbtabNamebid, bJLTiaoJian, "")
                    open()
                    Me.Label2.Text = "本表数据库中的值已删除并进行了刷新！"

                End If
            Else
                MsgBox("你无权进行此操作！", vbInformation, "提示")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Switches between format-edit mode and report mode. The menu item's own Text is the state
    ''' flag: "格式修改模式" means the grid is in report mode now and this click enters edit mode. The
    ''' grid is hidden and AutoRedraw is turned off while the many cell and visibility changes run,
    ''' and both are restored at the end.
    ''' </summary>
    Private Sub 格式修改模式ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 格式修改模式ToolStripMenuItem1.Click
        ' A table marked 已完成 is frozen for format changes in both directions, so a user cannot
        ' even leave edit mode from here once the status changes.
        If bZiBiaoRow.Item("ZhuangTai") = "已完成" Then
            MsgBox("本表已标记为""已完成""，不可以进行修改", vbInformation, "提示")
            Exit Sub
        End If
        Dim xt, bh As String
        xt = bJLMoBanRow.Item("xitong").ToString
        bh = bJLMoBanRow.Item("bianhao").ToString
        If bxmoban.qx可以修改本模板格式(bJLMoBanRow) = True Then

            Me.Grid1.Visible = False
            Me.Grid1.AutoRedraw = False
            If 格式修改模式ToolStripMenuItem1.Text = "格式修改模式" Then
                格式修改模式ToolStripMenuItem1.Text = "报表模式"
                Me.设置ToolStripMenuItem.Visible = True
                Dim ii, ie As Integer
                ' Unlocks every non-header cell. The loops start at 1 so row 0 and column 0 stay
                ' as they are. For example, with Rows=5 and Cols=4, cells (1..4, 1..3) become
                ' editable.
                For ii = 1 To Grid1.Rows - 1
                    For ie = 1 To Grid1.Cols - 1
                        Grid1.Cell(ii, ie).Locked = False
                    Next
                Next

                Me.ToolStripButton16.Visible = True
                Me.ToolStripButton15.Visible = True
                Me.加1行ToolStripMenuItem.Visible = True
                Me.加1列ToolStripMenuItem.Visible = True
                Me.剪切ToolStripMenuItem.Visible = True
                Me.清除ToolStripMenuItem.Visible = True
                Me.插入行ToolStripMenuItem.Visible = True
                Me.插入列ToolStripMenuItem.Visible = True
                Me.删除行ToolStripMenuItem.Visible = True
                Me.删除列ToolStripMenuItem.Visible = True
                Me.合并单元格ToolStripMenuItem.Visible = True
                Me.取消合并ToolStripMenuItem.Visible = True
                Me.设置行数ToolStripMenuItem.Visible = True
                Me.设置列数ToolStripMenuItem.Visible = True
                Me.ToolStripMenuItem9.Visible = True
                Me.ToolStripMenuItem10.Visible = True
                Me.只打开格式文件ToolStripMenuItem.Visible = True
                Me.设置ToolStripMenuItem.Visible = True

                Me.ToolStripDropDownButton1.Visible = True

                Me.ToolStripButton8.Visible = True
                Me.ToolStripButton9.Visible = True
                Me.ToolStripButton10.Visible = True
                Me.ToolStripButton11.Visible = True
                Me.ToolStripButton12.Visible = True
                Me.字体ToolStripMenuItemClickToolStripMenuItem.Visible = True

                Me.ToolStripDropDownButton2.Visible = True
                Me.ToolStripButton3.Visible = True
                Me.别名整理ToolStripMenuItem.Visible = True
                TextBox2.ReadOnly = False
            Else
                Me.ToolStripButton16.Visible = False
                Me.ToolStripButton15.Visible = False
                格式修改模式ToolStripMenuItem1.Text = "格式修改模式"

                Me.加1行ToolStripMenuItem.Visible = False
                Me.加1列ToolStripMenuItem.Visible = False
                Me.剪切ToolStripMenuItem.Visible = False
                Me.清除ToolStripMenuItem.Visible = False
                Me.插入行ToolStripMenuItem.Visible = False
                Me.插入列ToolStripMenuItem.Visible = False
                Me.删除行ToolStripMenuItem.Visible = False
                Me.删除列ToolStripMenuItem.Visible = False
                Me.合并单元格ToolStripMenuItem.Visible = False
                Me.取消合并ToolStripMenuItem.Visible = False
                Me.设置行数ToolStripMenuItem.Visible = False
                Me.设置列数ToolStripMenuItem.Visible = False
                Me.ToolStripDropDownButton1.Visible = False
                Me.只打开格式文件ToolStripMenuItem.Visible = False
                Me.设置ToolStripMenuItem.Visible = False

                Me.ToolStripButton8.Visible = False
                Me.ToolStripButton9.Visible = False
                Me.ToolStripButton10.Visible = False
                Me.ToolStripButton11.Visible = False
                Me.ToolStripButton12.Visible = False
                Me.字体ToolStripMenuItemClickToolStripMenuItem.Visible = False
                Me.ToolStripDropDownButton2.Visible = False
                TextBox2.ReadOnly = True
                Me.ToolStripButton3.Visible = False
                QuanXianSuo(False, True)

                Me.别名整理ToolStripMenuItem.Visible = False
                Me.ToolStripMenuItem10.Visible = False
                Me.ToolStripMenuItem9.Visible = False
            End If
            Me.Grid1.AutoRedraw = True
            Me.Grid1.Visible = True
        Else
            MsgBox("无权对该表模板进行修改", vbInformation, "提示")
        End If
    End Sub

    Private Sub 列小数位设置ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    '字体
    Private Sub 字体ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 字体ToolStripMenuItem.Click
        Dim sfdFontDialog As New FontDialog
        ' The dialog opens with the active cell's font, but the chosen font is applied to the
        ' whole selection. The dialog is disposed whether the user pressed OK or cancelled.
        sfdFontDialog.Font = Me.Grid1.ActiveCell.Font

        If sfdFontDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Me.Grid1.Selection.Font = sfdFontDialog.Font
        End If
        sfdFontDialog.Dispose()
    End Sub
    Private Sub 无边框ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 无边框ToolStripMenuItem.Click
        ' Each border handler sets one edge group of the selection to one line style. "No border"
        ' uses All with none, and the thin and thick outline handlers differ only in
        ' LineStyleEnum.
        Me.Grid1.Selection.Borders(EdgeEnum.All) = LineStyleEnum.none
    End Sub

    Private Sub 左边框ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 左边框ToolStripMenuItem.Click
        Me.Grid1.Selection.Borders(EdgeEnum.Left) = LineStyleEnum.single
    End Sub

    Private Sub 右边框ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 右边框ToolStripMenuItem.Click
        Me.Grid1.Selection.Borders(EdgeEnum.Right) = LineStyleEnum.single
    End Sub

    Private Sub 上边框ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上边框ToolStripMenuItem.Click
        Me.Grid1.Selection.Borders(EdgeEnum.Top) = LineStyleEnum.single
    End Sub

    Private Sub 下边框ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下边框ToolStripMenuItem.Click
        Me.Grid1.Selection.Borders(EdgeEnum.Bottom) = LineStyleEnum.single
    End Sub

    Private Sub 正斜线ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 正斜线ToolStripMenuItem.Click
        Me.Grid1.Selection.Borders(EdgeEnum.DiagUp) = LineStyleEnum.single
    End Sub

    Private Sub 反斜线ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 反斜线ToolStripMenuItem.Click
        Me.Grid1.Selection.Borders(EdgeEnum.DiagDown) = LineStyleEnum.single
    End Sub

    Private Sub 内部框线ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 内部框线ToolStripMenuItem.Click
        Me.Grid1.Selection.Borders(EdgeEnum.Inside) = LineStyleEnum.single
    End Sub

    Private Sub 外部框线细ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 外部框线细ToolStripMenuItem.Click
        Me.Grid1.Selection.Borders(EdgeEnum.Outline) = LineStyleEnum.single
    End Sub

    Private Sub 外部框线粗ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 外部框线粗ToolStripMenuItem.Click
        Me.Grid1.Selection.Borders(EdgeEnum.Outline) = LineStyleEnum.thicker
    End Sub

    Private Sub 全部框线ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全部框线ToolStripMenuItem.Click
        Me.Grid1.Selection.Borders(EdgeEnum.All) = LineStyleEnum.single
    End Sub

    Private Sub 文字颜色ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 文字颜色ToolStripMenuItem.Click
        Dim scdColorDialog As New ColorDialog
        ' A cancelled dialog leaves the text color unchanged. The dialog is disposed on both
        ' paths.
        If scdColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Me.Grid1.Selection.ForeColor = scdColorDialog.Color
        End If
        scdColorDialog.Dispose()

    End Sub

    Private Sub 背景颜色ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 背景颜色ToolStripMenuItem.Click
        Dim scdColorDialog As New ColorDialog
        If scdColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Me.Grid1.Selection.BackColor = scdColorDialog.Color
        End If
        scdColorDialog.Dispose()

    End Sub

    Private Sub 设置自动换行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 设置自动换行ToolStripMenuItem.Click
        ' Wrap text applies to every cell in the current selection, and the handler below undoes
        ' it in the same way.
        Me.Grid1.Selection.WrapText = True
    End Sub

    Private Sub 取消文本自动换行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消文本自动换行ToolStripMenuItem.Click
        Me.Grid1.Selection.WrapText = False
    End Sub

    Private Sub 设置单元格可打印ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 设置单元格可打印ToolStripMenuItem.Click
        ' The Printable flag decides whether the selected cells' content appears when the grid is
        ' printed.
        Me.Grid1.Selection.Printable = True
    End Sub

    Private Sub 设置单元格不可打印ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 设置单元格不可打印ToolStripMenuItem.Click
        Me.Grid1.Selection.Printable = False
    End Sub

    Private Sub 冻结窗口ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 冻结窗口ToolStripMenuItem.Click
        ' Toggles freeze panes, using the menu text as the state: "冻结窗格" means nothing is frozen
        ' yet. The frozen count is the selection's first row or column minus the fixed ones. For
        ' example, with FixedRows=1 and a selection starting at row 4, FrozenRows becomes 3.
        If 冻结窗口ToolStripMenuItem.Text = "冻结窗格" Then
            ' This test means FirstRow >= FixedRows. A selection on the first data row
            ' (FirstRow=1, FixedRows=1) therefore freezes 0 rows.
            If Me.Grid1.Selection.FirstRow + 1 > Me.Grid1.FixedRows Then
                ' Selections starting beyond row 20 or column 20 are refused with a message before
                ' anything is frozen on that axis.
                If Me.Grid1.Selection.FirstRow > 20 Then
                    MsgBox("最多可以冻结20行内", vbInformation, "提示")
                    Exit Sub
                End If
                Me.Grid1.FrozenRows = Me.Grid1.Selection.FirstRow - Me.Grid1.FixedRows
            End If
            If Me.Grid1.Selection.FirstCol + 1 > Me.Grid1.FixedCols Then
                If Me.Grid1.Selection.FirstCol > 20 Then
                    MsgBox("最多可以冻结20列内", vbInformation, "提示")
                    Exit Sub
                End If
                Me.Grid1.FrozenCols = Me.Grid1.Selection.FirstCol - Me.Grid1.FixedCols
            End If
            If Me.Grid1.Selection.FirstCol = 0 And Me.Grid1.Selection.FirstRow = 0 Then MsgBox("请选择有择窗格！", vbInformation, "提示")
            冻结窗口ToolStripMenuItem.Text = "消取冻结"
        Else
            冻结窗口ToolStripMenuItem.Text = "冻结窗格"
            ' Unfreezing always clears both axes, whatever was frozen before.
            Me.Grid1.FrozenCols = 0
            Me.Grid1.FrozenRows = 0
        End If
    End Sub

   
    '标记公式颜色
    Private Sub 公式标记颜色ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 公式标记颜色ToolStripMenuItem.Click
        ' Colors every formula cell, meaning any non-header cell whose Tag is not empty. The flag
        ' makes a cancelled dialog exit before any cell is touched.
        Dim scdColorDialog As New ColorDialog
        Dim jlColor As Color = Nothing
        Dim shifouxuanzelangse As Boolean = False

        If scdColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            jlColor = scdColorDialog.Color
            shifouxuanzelangse = True
        End If
        scdColorDialog.Dispose()
        If shifouxuanzelangse = False Then Exit Sub

        Dim i, j As Integer
        ' Redraw is suspended during the loop. Refresh is called before AutoRedraw is turned back
        ' on, so the new colors are painted in one pass.
        Me.Grid1.AutoRedraw = False
        For i = 1 To Me.Grid1.Rows - 1
            For j = 1 To Me.Grid1.Cols - 1
                If Me.Grid1.Cell(i, j).Tag <> "" Then
                    Me.Grid1.Cell(i, j).BackColor = jlColor
                End If
            Next
        Next
        Me.Grid1.Refresh()
        Me.Grid1.AutoRedraw = True
    End Sub

    Private Sub 打开引用的表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 打开引用的表ToolStripMenuItem.Click
        Me.ToolStripButton6_Click(sender, e)
    End Sub

    Private Sub 公式向导ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 公式向导ToolStripMenuItem.Click
        Me.ToolStripButton5_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Marks the cells whose formulas fetch from other tables. In browse mode no color dialog opens
    ''' and no color is set; the cells only become buttons, and only when the user has the web-style
    ''' browse right. In edit mode the cells get the chosen color.
    ''' </summary>
    Private Sub 标记外表取数单元格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 标记外表取数单元格ToolStripMenuItem.Click
        Dim jl颜色 As Color = Nothing
        '记录颜色
        If Not bMoShi模式为浏览 Then
            Dim scdColorDialog As New ColorDialog
            If scdColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                jl颜色 = scdColorDialog.Color
            End If
            scdColorDialog.Dispose()
            ' A cancelled dialog leaves jl颜色 as the empty Color, so the method stops before
            ' marking anything.
            If jl颜色.IsEmpty Then Exit Sub
        End If


        Dim jl网页风格 As Boolean = bxmoban.qx网页风格浏览权(bJLMoBanRow)
        ' gs holds a list of cell addresses. ZuShu gives how many it holds, QuShu(gs, i) gives the
        ' i-th one, and getRC takes part 1 as the row and part 2 as the column.
        Dim gs As String = Get有外表取数公式的单元格()
        If gs <> "" Then
            Dim zs As String = gllei.ts.ZuShu(gs)
            Dim i, r, c As Integer
            Me.Grid1.AutoRedraw = False
            For i = 1 To zs
                '根据R1C1格式求出行列。
                r = bb.getRC(gllei.ts.QuShu(gs, i), 1)
                c = bb.getRC(gllei.ts.QuShu(gs, i), 2)
                If jl网页风格 Then
                    Me.Grid1.Cell(r, c).CellType = CellTypeEnum.Button
                End If
                If bMoShi模式为浏览 = False Then Me.Grid1.Cell(r, c).BackColor = jl颜色
            Next
            Me.Grid1.Refresh()
            Me.Grid1.AutoRedraw = True
        End If

    End Sub

    ''' <summary>
    ''' Enters browse mode after checking the permission and, when b提示保存 is set, warning about
    ''' unsaved changes. The menus and edit controls are hidden, the grid is locked through
    ''' Suao锁单元格, and the browse history starts empty with the current table recorded as its
    ''' starting point. ShowTab_Resize runs at the end in every case except the two early exits.
    ''' </summary>
    Private Sub 浏览模式ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 浏览模式ToolStripMenuItem.Click
        If bxmoban.qx网页风格浏览权(bJLMoBanRow) = False Then
            MsgBox("你没有权限对此表进行本操作", vbInformation, "提示")
            Exit Sub
        End If
        If b提示保存 Then
            If MsgBox("您对表格的变动没有进行保存，执行本操作，未保存的数据会丢失，是否继续浏览？", vbYesNo + vbInformation, "提示") = vbNo Then
                Exit Sub
            End If
        End If
        If 浏览模式ToolStripMenuItem.Text = "浏览模式" Then
            If Not bFrmTouShi透视窗 Is Nothing Then
                If bFrmTouShi透视窗.Visible Then
                    bFrmTouShi透视窗.Close()
                End If
            End If

            Me.Panel1.Left = 2
            Me.Panel1.Top = 2
            ' The flag is set before 标记外表取数单元格ToolStripMenuItem_Click is called. That call
            ' therefore takes its browse path, which shows no color dialog and only turns
            ' cross-table cells into buttons.
            bMoShi模式为浏览 = True

            Me.MenuStrip1.Visible = False
            Me.ToolStrip1.Visible = False
            Me.退出浏览模式ToolStripMenuItem.Visible = True
            标记外表取数单元格ToolStripMenuItem_Click(sender, e)
            Me.Panel1.Visible = True
            Me.Button1.Visible = False
            Me.Button2.Visible = False
            Me.TextBox1.Visible = False
            Me.TextBox2.Visible = False

            bJLLiuLan浏览历史 = ""
            bLiuLan浏览表的条件 = bJLTiaoJian
            ' Recorded as "bid|condition". The back and forward buttons split this string again
            ' into the text before and after the bar.
            bx记录当前名称 = Me.gbtabNamebid & "|" & bJLTiaoJian
            Me.公式向导ToolStripMenuItem.Visible = False

            Me.表间取数ToolStripMenuItem.Visible = False
            Me.打开引用的表ToolStripMenuItem.Visible = False
            Me.字体ToolStripMenuItemClickToolStripMenuItem.Visible = False
            Me.PictureBox1.Visible = False
            Me.退出浏览模式ToolStripMenuItem.Visible = True
            bgset.Suao锁单元格(SetGrid.SetGrid.s锁定方式.sd锁定, Me.Grid1)

            If Not bchaxun Is Nothing Then
                If bchaxun.Visible Then
                    bchaxun.Visible = False
                End If
            End If
            If Not bFrmTouShi透视窗 Is Nothing Then
                If (bFrmTouShi透视窗.Visible) Then
                    bFrmTouShi透视窗.Visible = False
                End If
            End If

            Me.TextBox3.Text = ""
        End If

        Me.ShowTab_Resize(sender, e)

    End Sub

    ''' <summary>
    ''' Leaves browse mode. It restores the menus and edit controls, clears the mode flag, reloads
    ''' through 刷新ToolStripMenuItem2_Click, and wipes the browse history and the current name so a
    ''' later browse session starts fresh.
    ''' </summary>
    Private Sub 退出浏览模式ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出浏览模式ToolStripMenuItem.Click
        Me.退出浏览模式ToolStripMenuItem.Visible = False
        bMoShi模式为浏览 = False

        Me.MenuStrip1.Visible = True
        Me.ToolStrip1.Visible = True
        Me.Panel1.Visible = False
        Me.Button1.Visible = True
        Me.Button2.Visible = True
        Me.TextBox1.Visible = True
        Me.TextBox2.Visible = True

        Me.公式向导ToolStripMenuItem.Visible = True

        Me.表间取数ToolStripMenuItem.Visible = True
        Me.打开引用的表ToolStripMenuItem.Visible = True
        Me.字体ToolStripMenuItemClickToolStripMenuItem.Visible = True
        Me.退出浏览模式ToolStripMenuItem.Visible = False
        刷新ToolStripMenuItem2_Click(sender, e)
        bJLLiuLan浏览历史 = ""
        bx记录当前名称 = ""
        Me.Grid3.Visible = False
        ' zhuangtai记录状态没完成表 is a list whose item count, from ZuShu, is shown in red as the number
        ' of unfinished tables. An empty string gives a blank black label and hides the picture.
        If Not bb.zhuangtai记录状态没完成表 = "" Then
            Me.Label2.Text = "注意，有" & gllei.ts.ZuShu(bb.zhuangtai记录状态没完成表) & " 张表没有标记为已完成，双击查看详情。"
            Me.Label2.ForeColor = Color.Red
            Me.PictureBox1.Visible = True
        Else
            Me.Label2.Text = ""
            Me.Label2.ForeColor = Color.Black
            Me.PictureBox1.Visible = False
        End If
        Me.Label3.Text = "状态：" & bZiBiaoRow("ZhuangTai").ToString

        If Not bchaxun Is Nothing Then
            If bchaxun.Visible Then
                bchaxun.Visible = False
            End If
        End If

        Me.ShowTab_Resize(sender, e)
    End Sub

    Private Sub 冻结窗口ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 冻结窗口ToolStripMenuItem1.Click
        Me.冻结窗口ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 复制ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制ToolStripMenuItem1.Click
        Me.复制ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub Grid3_HyperLinkClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.HyperLinkClickEventArgs) Handles Grid3.HyperLinkClick
        ' The link's URL is cleared and the event is marked as changed, so the click drives
        ' in-form navigation instead.
        e.Changed = True
        e.URL = ""
        Dim xitong As String = ""
        Dim chk As String = ""
        ' The target table's bid is kept in the Tag of column 0 of the clicked row. The other
        ' columns are found by their header text in row 0 through GetColindex.
        xitong = Grid3.Cell(e.Row, 0).Tag
        ' The condition column is used only when the row names a sub-table; otherwise the target
        ' table is opened with an empty condition.
        If Me.Grid3.Cell(e.Row, bgset.GetColindex("子表名", Grid3, 0)).Text <> "" Then
            chk = Me.Grid3.Cell(e.Row, bgset.GetColindex("条件", Grid3, 0)).Text
        Else
            chk = ""
        End If

        bLiuLan浏览表的条件 = chk
        ' Here the third argument is True and the cell text is passed as well, while the back and
        ' forward buttons pass False and an empty string.
        showGrid浏览模式(xitong, chk, True, Me.Grid3.Cell(e.Row, bgset.GetColindex("单元格", Grid3, 0)).Text)
    End Sub

    Private Sub Grid3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid3.Load

    End Sub

    Private Sub Grid2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Steps back in the browse history. lishi浏览历史 returns the previous "bid|condition" entry,
        ' or an empty string when there is none, and in that case nothing happens.
        Dim hs As String = Me.lishi浏览历史(bx记录当前名称, ShowTab.前进or退.退)
        If hs = "" Then Exit Sub
        Dim 上一个表Bid As String = gllei.ts.GetGangText树杠(hs, TextSet.TextSet.Gang树杠前后.树杠前)
        Dim 上一个表条件 As String = gllei.ts.GetGangText树杠(hs, TextSet.TextSet.Gang树杠前后.树杠后)
        showGrid浏览模式(上一个表Bid, 上一个表条件, False, "")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Same as Button3, but moves forward through the history with 前 instead of 退.
        Dim hs As String = Me.lishi浏览历史(bx记录当前名称, ShowTab.前进or退.前)
        If hs = "" Then Exit Sub
        Dim 上一个表Bid As String = gllei.ts.GetGangText树杠(hs, TextSet.TextSet.Gang树杠前后.树杠前)
        Dim 上一个表条件 As String = gllei.ts.GetGangText树杠(hs, TextSet.TextSet.Gang树杠前后.树杠后)
        showGrid浏览模式(上一个表Bid, 上一个表条件, False, "")

    End Sub

    ''' <summary>
    ''' Flashes the selected cell over four ticks: yellow, red, blue, and then its original back
    ''' color, after which the timer stops itself. The original color is saved only when Timer1次数 is
    ''' 0, so the counter must be 0 when the timer is enabled.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Timer1次数 = 0 Then
            jlColor浏览 = Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).BackColor
        End If
        Timer1次数 = Timer1次数 + 1
        If Timer1次数 = 1 Then

            Me.Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).BackColor = Color.Yellow
        ElseIf Timer1次数 = 2 Then

            Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).BackColor = Color.Red
        ElseIf Timer1次数 = 3 Then

            Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).BackColor = Color.Blue
        ElseIf Timer1次数 = 4 Then
            Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).BackColor = jlColor浏览
        End If
        If Timer1次数 = 4 Then
            Timer1.Enabled = False
        End If
    End Sub

    Private Sub 批注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 批注ToolStripMenuItem.Click
        ' Notes can only be edited for non-header cells. The new text is written back only when
        ' the note form reports gyes as True, so closing the form otherwise keeps the old note.
        If Grid1.Selection.FirstRow > 0 And Grid1.Selection.FirstCol > 0 Then
            Dim jlFrm批注 As New frm批注
            jlFrm批注.TextBox1.Text = Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Comment
            jlFrm批注.ShowDialog()
            If jlFrm批注.gyes = True Then
                Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Comment = jlFrm批注.TextBox1.Text
            End If
        End If
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.保存ToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Saves the current user's formulas, meaning every cell with a non-empty Tag, into the same
    ''' data table as the report values. These rows are told apart by GongShi, which holds the user
    ''' name. Previous rows for this bid and user are deleted first, so saving replaces them rather
    ''' than appending.
    ''' </summary>
    Private Sub 保存我的公式ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存我的公式ToolStripMenuItem.Click
        If bxmoban.qx是否只读(bJLMoBanRow) = False Then
            If bxmoban.qx保存公式权(bJLMoBanRow) = False Then
                MsgBox("你没有权限保存自已的公式", vbInformation, "提示")
                Exit Sub
            End If
            Dim tb As String = Module1.GetBaoBiaoShuJuName(gbtabNamebid)
            Dim shuju As SqlDataAdapter
            Dim cb As SqlCommandBuilder
            gllei.SQLdel("delete " & tb & " where baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "' and GongShi='" & Replace(gllei.gShezhi公设置.G_yonghu, "'", "''") & "'")
            ' Run after the delete, this select finds no rows and only supplies the column layout
            ' that SqlCommandBuilder needs to generate the INSERT command.
            shuju = New SqlDataAdapter("select * from " & tb & " where  baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "' and GongShi='" & Replace(gllei.gShezhi公设置.G_yonghu, "'", "''") & "'", Conn)
            cb = New SqlCommandBuilder(shuju)
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            Dim jldata As New DataTable
            shuju.Fill(jldata)
            ' With only the header row or column there is nothing to store. The old rows are still
            ' gone, because the delete already ran.
            If Grid1.Rows > 1 And Grid1.Cols > 1 Then
                Dim r, c As Integer
                Dim jlrow As DataRow
                For r = 1 To Grid1.Rows - 1
                    For c = 1 To Grid1.Cols - 1
                        ' One row is added per tagged cell, holding its row, column and Tag. For
                        ' example, three formula cells produce three inserted rows for this user.
                        If Grid1.Cell(r, c).Tag <> "" Then
                            jlrow = jldata.NewRow
                            jlrow("baobiaoBid") = gbtabNamebid
                            jlrow("row") = r
                            jlrow("col") = c
                            jlrow("tag") = Grid1.Cell(r, c).Tag
                            jlrow("GongShi") = gllei.gShezhi公设置.G_yonghu
                            jldata.Rows.Add(jlrow)
                        End If
                    Next
                Next
            End If
            ' Update sends an INSERT for each row added above. The connection opened earlier, if
            ' it was closed, is closed after the save.
            shuju.Update(jldata)
            Conn.Close()
            MsgBox("保存完成", vbInformation, "提示")
        Else
            MsgBox("你没有权对表进行操作！", vbInformation, "提示")
        End If
    End Sub

    ''' <summary>
    ''' The toolbar buttons from here on forward to the matching menu handlers, so a change in
    ''' formatting behavior only needs to be made in the menu handler.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        合并单元格ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        靠左ToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        居中ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        右ToolStripMenuItem_Click(sender, e)
    End Sub


    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        全部框线ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 字体ToolStripMenuItemClickToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 字体ToolStripMenuItemClickToolStripMenuItem.Click
        字体ToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        标记我的工作完成ToolStripMenuItem1_Click(sender, e)

    End Sub

    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click
        向下ToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub ToolStripButton15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripButton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripButton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
