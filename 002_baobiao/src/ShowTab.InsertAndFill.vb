' Handles structural and editing work on the FlexCell report grid Grid1: inserting rows or
' columns, deleting columns, filling down or right, permission-based cell locking, and tracking
' the cell being edited. Insert and delete follow a fixed order. Formulas are rewritten by
' bb.grid表格操作改公式 while the grid still has its old layout. Next the same range is selected on
' Grid记录别名 and changed identically, so both grids stay aligned. Headers are then relabelled, the
' stored row or col numbers in the report's sub-table are shifted by SQL, the grid is recalculated
' and the format is saved. The fields bJLWeiR, bJLWeic, bJL原 and bJL原tag remember the current cell
' and its original contents, so an unmarked edit can be written back when the selection moves.
Imports System.Drawing
Imports System.Windows.Forms
Imports FlexCell

Imports System
Imports System.Data

Imports SetGrid


Partial Public Class ShowTab
    Inherits System.Windows.Forms.Form

#Region " 变量 "
    ''' <summary>
    ''' Report id. It is used both to look up the sub-table name through GetBaoBiaoShuJuName and as
    ''' the baobiaoBid filter in every SQL statement here, with single quotes doubled.
    ''' </summary>
    Private gbtabNamebid As String
    ''' <summary>
    ''' Raised only while this code writes cells itself (header labels in lie行列名, restored values in
    ''' TextHuanYuan还原) and lowered straight after.
    ''' </summary>
    Public bxg As Boolean

    ''' <summary>
    ''' Text and Tag of the cell most recently entered or re-entered after an insert.
    ''' </summary>
    Private bYuanzhi As String
    Private bYuanzhitag As String
    ''' <summary>
    ''' Template record. QuanXianSuo reads its "quanxian" and "savefanwei" columns and passes it to
    ''' every bxmoban permission check.
    ''' </summary>
    Public bJLMoBanRow As DataRow '模板记录

    ''' <summary>
    ''' Used only while picking cell names for a formula. The edited cell's text is cut to this many
    ''' characters and the clicked cell's address is appended. Nothing happens unless the value is
    ''' above zero.
    ''' </summary>
    Private bJLWei插入位 As Integer '记录用公式取名字时，起插入位置

    ''' <summary>
    ''' When this window is visible and its CheckBox1 is checked, each newly selected cell's address
    ''' is sent to it (outside browse mode).
    ''' </summary>
    Private bFrmTouShi透视窗 As Form透视查询
#End Region

    Friend WithEvents Grid1 As FlexCell.Grid
    Friend WithEvents 保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 编辑ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 保存为格式ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 标记我的工作完成ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 取消标记工作完成ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 公式重算ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 标记可修改的单元格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除本表中数据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 格式修改模式ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

    Private Sub 插入行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入行ToolStripMenuItem.Click
        ' Row 0 holds the column labels, so a selection starting there has no data row to insert
        ' above.
        If Grid1.Selection.FirstRow <= 0 Then Exit Sub

        ' The same menu-text test blocks inserting and deleting columns.
        If Me.格式修改模式ToolStripMenuItem1.Text = "格式修改模式" Then Exit Sub

        Dim zR As Integer
        Dim r1 As Integer
        Dim tablename As String = GetBaoBiaoShuJuName(gbtabNamebid) '子表名

        r1 = Grid1.Selection.FirstRow
        Dim tmpW As Integer = Grid1.Selection.LastRow
        Dim tmpC As Integer = Grid1.Selection.FirstCol
        Dim tmpC1 As Integer = Grid1.Selection.LastCol

        ' Example: selecting rows 4 to 6 gives zR = 3, so three rows are inserted above row 4.
        zR = tmpW - r1 + 1 '取插入的行数

        bb.grid表格操作改公式(yonghubaobiao.grid操作.插入行, Grid1)

        ' Mirrors Grid1's selection so that the InsertRows call on Grid记录别名 below inserts the same
        ' rows.
        Grid记录别名.Range(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol, Grid1.Selection.LastRow, Grid1.Selection.LastCol).SelectCells()

        ' Moves the remembered edit row by zR before the grid shifts, so the restore in
        ' TextHuanYuan还原 addresses the cell's new position.
        bJLWeiR = bJLWeiR + zR
        Grid1.Selection.InsertRows()
        TextHuanYuan还原(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol)
        bYuanzhi = Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Text
        bYuanzhitag = Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag
        Grid记录别名.Selection.InsertRows()
        TextShow()

        '设置行号列标
        Call lie行列名()

        ' Shifts the stored rows at or below the first selected row. Example: r1 = 4 and zR = 3
        ' turns a stored row 4 into row 7, matching the grid.
        gllei.UpDatadata("update  " + tablename + "  set row= row + " + Str(zR) + " where baobiaoBid='" + _
            Replace(gbtabNamebid, "'", "''") + "' and row >=" + Str(r1))

        bb.sj计算表格(Grid1, True, yonghubaobiao.GetTabCell取值的方法.d单格)


        保存为格式ToolStripMenuItem_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Opens Form1 as a dialog with Gtab表里开 set. An empty gbyes afterwards means nothing was
    ''' chosen. Otherwise, the values QuShu returns for indexes 1 and 2 of gbyes go to New2 before
    ''' open() runs.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim fr As Form1 = New Form1
        fr.Gtab表里开 = True
        fr.ShowDialog()
        If fr.gbyes = "" Then
            Exit Sub
        End If
        Call New2(gllei.ts.QuShu(fr.gbyes, 1), gllei.ts.QuShu(fr.gbyes, 2), "")

        open()
    End Sub

    Private Sub TextBox1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Only Enter (character 13) commits; every other key is left to the text box.
        If e.KeyChar <> Chr(13) Then
            Exit Sub
        End If

        If TextBox1.ReadOnly = True Then
            Exit Sub
        End If

        ' Commits through the same path as Button1. Focus then returns to the grid, and the
        ' selection moves one row down unless it is already on the last row.
        Button1_Click(sender, e)

        Grid1.Focus()
        If Grid1.Selection.FirstRow < Grid1.Rows - 1 Then
            bgset.ZhidingSelect选择并显示格(Grid1.Selection.FirstRow + 1, Grid1.Selection.FirstCol, Grid1)
        End If

    End Sub

    Private Sub TextBox1_StyleChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Writes bb.ExcelMode labels across row 0 and numbers 1 to Rows-1 down column 0. This is rerun
    ''' after every insert or delete so the headers stay consecutive. Pass False to skip the final
    ''' Refresh.
    ''' </summary>
    Private Sub lie行列名(Optional ByVal ch重画 As Boolean = True)
        '设置行号列标
        Dim i As Integer

        Grid1.AutoRedraw = False

        bxg = True
        For i = 1 To Grid1.Cols - 1
            Grid1.Cell(0, i).Text = bb.ExcelMode(i)
        Next i

        For i = 1 To Grid1.Rows - 1
            Grid1.Cell(i, 0).Text = i
        Next


        bxg = False

        Grid1.AutoRedraw = True

        If ch重画 = True Then Grid1.Refresh()

    End Sub

    ''' <summary>
    ''' Commits the selected cell. If formula name-picking is active, it also ends that mode, lifts
    ''' the insert block and commits the cell whose formula was being built (bJLWeiR, bJLWeic).
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GridCellChange(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol)


        If bJLQu单元名 = True Then
            '恢复先前公式
            bJLQu单元名 = False
            chru插入屏蔽(False)
            GridCellChange(bJLWeiR, bJLWeic)
        End If

    End Sub


    ''' <summary>
    ''' Does nothing in browse mode. Otherwise it writes the previous cell's original Text and Tag
    ''' back, unless that cell was marked modified, and then remembers the new cell.
    ''' </summary>
    Private Sub TextHuanYuan还原(ByVal Row As Integer, ByVal col As Integer)
        If bMoShi模式为浏览 = True Then Exit Sub

        If bCaXun查询模式 = "" Then

            ' Outside query mode, TextBox2 shows the matching cell of Grid记录别名.
            TextBox2.Text = Grid记录别名.Cell(Row, col).Text
        End If


        chru插入屏蔽(False)
        ' Both indexes must be above zero, so setting either to 0 skips the write-back.
        If bJLWeiR > 0 And bJLWeic > 0 Then
            If bJLXiuGaiGell = False Then
                bxg = True
                Grid1.Cell(bJLWeiR, bJLWeic).Text = bJL原
                Grid1.Cell(bJLWeiR, bJLWeic).Tag = bJL原tag
                bxg = False
            End If
        End If
        bJL原 = Grid1.Cell(Row, col).Text
        bJL原tag = Grid1.Cell(Row, col).Tag
        bJLWeiR = Row
        bJLWeic = col
        bJLXiuGaiGell = False
    End Sub


    Private Sub Grid1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.LostFocus
        bys取消标亮()
    End Sub

    Private Sub Grid1_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid1.MouseDown
        ' Errors in this handler are ignored.
        On Error Resume Next '选择单元格
        ' On a right-click inside the current selection, the selection is kept. Anywhere else,
        ' only the clicked cell is selected. Clicks on the header row or column are ignored.
        If e.Button = MouseButtons.Right Then
            If Grid1.MouseCol <= 0 Then Exit Sub
            If Grid1.MouseRow <= 0 Then Exit Sub
            Dim Now选择左上角row As Integer
            Dim Now选择右小角row As Integer
            Dim Now选择左上角col As Integer
            Dim Now选择右小角col As Integer

            ' Normalizes the bounds because FirstRow/FirstCol may exceed LastRow/LastCol. Example:
            ' FirstRow 5 and LastRow 2 give the range 2 to 5.
            If Grid1.Selection.FirstRow > Grid1.Selection.LastRow Then
                Now选择左上角row = Grid1.Selection.LastRow
                Now选择右小角row = Grid1.Selection.FirstRow
            Else
                Now选择右小角row = Grid1.Selection.LastRow
                Now选择左上角row = Grid1.Selection.FirstRow
            End If

            If Grid1.Selection.FirstCol > Grid1.Selection.LastCol Then
                Now选择左上角col = Grid1.Selection.LastCol
                Now选择右小角col = Grid1.Selection.FirstCol
            Else
                Now选择右小角col = Grid1.Selection.LastCol
                Now选择左上角col = Grid1.Selection.FirstCol
            End If

            Dim b选择中 As Boolean = False
            If Grid1.MouseRow >= Now选择左上角row And Grid1.MouseRow <= Now选择右小角row Then
                If Grid1.MouseCol >= Now选择左上角col And Grid1.MouseCol <= Now选择右小角col Then
                    b选择中 = True
                End If
            End If

            If b选择中 = False Then
                Grid1.Range(Grid1.MouseRow, Grid1.MouseCol, Grid1.MouseRow, Grid1.MouseCol).SelectCells()
            End If
        End If

    End Sub

    Private Sub Grid1_RowColChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid1.RowColChange
        bys取消标亮()

        ' Set just before the edited cell is reselected during name-picking. The next RowColChange
        ' is skipped once, and the flag is cleared.
        If bJL是否自动选回 = True Then
            bJL是否自动选回 = False
            Exit Sub

        End If

        If bJLQu单元名 = True Then
            ' Header clicks do not add an address.
            If e.Col > 0 And e.Row > 0 Then
                If bJLWei插入位 > 0 Then
                    bJLNow自动取名 = True
                    bJLXiuGaiGell = True
                    ' Example: with bJLWei插入位 = 5 and a click on row 3, column 2, the text becomes
                    ' its first 5 characters followed by ExcelMode(2) and "3".
                    Grid1.Cell(bJLWeiR, bJLWeic).Text = Mid(Grid1.Cell(bJLWeiR, bJLWeic).Text, 1, bJLWei插入位) + _
                        bb.ExcelMode(e.Col) + CStr(e.Row)


                    TextBox1.Text = Grid1.Cell(bJLWeiR, bJLWeic).Text
                    bJL是否自动选回 = True
                    Grid1.Range(bJLWeiR, bJLWeic, bJLWeiR, bJLWeic).SelectCells()

                    System.Windows.Forms.SendKeys.Send("{F2}")

                    bJLNow自动取名 = False
                End If
            End If

        Else

            ' The edit box shows the cell's Tag when it has one, otherwise its Text.
            If Grid1.Cell(e.Row, e.Col).Tag <> "" Then
                TextBox1.Text = Grid1.Cell(e.Row, e.Col).Tag
            Else
                TextBox1.Text = Grid1.Cell(e.Row, e.Col).Text
            End If

            TextHuanYuan还原(e.Row, e.Col)

            ' Locked cells, and a status label reading "状态：已完成", make both boxes read-only.
            ' Format-modification mode below additionally forces TextBox2 read-only.
            If Grid1.Cell(e.Row, e.Col).Locked = True Then
                TextBox1.ReadOnly = True
                TextBox2.ReadOnly = True
            Else
                If Label3.Text = "状态：已完成" Then
                    TextBox1.ReadOnly = True
                    TextBox2.ReadOnly = True
                Else
                    TextBox1.ReadOnly = False
                    TextBox2.ReadOnly = False
                End If

            End If

            If Me.格式修改模式ToolStripMenuItem1.Text = "格式修改模式" Then
                TextBox2.ReadOnly = True
            End If


            bYuanzhi = Grid1.Cell(e.Row, e.Col).Text
            bYuanzhitag = Grid1.Cell(e.Row, e.Col).Tag

            If bMoShi模式为浏览 = False Then
                If Not bFrmTouShi透视窗 Is Nothing Then
                    If bFrmTouShi透视窗.Visible = True Then
                        If bFrmTouShi透视窗.CheckBox1.Checked = True Then
                            bFrmTouShi透视窗.ShowGe显示(bb.ExcelMode(e.Col) + Trim(e.Row.ToString))
                        End If
                    End If
                End If
            End If


        End If

    End Sub

    Private Sub 插入列ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入列ToolStripMenuItem.Click
        ' Column 0 holds the row numbers, so a selection starting there cannot take inserted
        ' columns.
        If Grid1.Selection.FirstCol <= 0 Then Exit Sub

        If Me.格式修改模式ToolStripMenuItem1.Text = "格式修改模式" Then Exit Sub

        Dim zCol As Integer '  正常、插入列数
        Dim tablename As String = GetBaoBiaoShuJuName(gbtabNamebid) '子表名

        Dim tmpW As Integer = Grid1.Selection.FirstRow
        Dim tmpW1 As Integer = Grid1.Selection.LastRow
        Dim tmpC As Integer = Grid1.Selection.FirstCol
        Dim tmpC1 As Integer = Grid1.Selection.LastCol

        ' Example: selecting columns 3 to 4 gives zCol = 2.
        zCol = tmpC1 - tmpC + 1 '取插入的列数

        bb.grid表格操作改公式(yonghubaobiao.grid操作.插入列, Grid1)

        Grid记录别名.Range(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol, Grid1.Selection.LastRow, Grid1.Selection.LastCol).SelectCells()

        ' Moves the remembered edit column before the insert, as with bJLWeiR for rows.
        bJLWeic = bJLWeic + zCol
        Grid1.Selection.InsertCols()
        TextHuanYuan还原(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol)
        bYuanzhi = Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Text
        bYuanzhitag = Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag
        Grid记录别名.Selection.InsertCols()
        TextShow()

        '设置行号列标

        Call lie行列名()

        ' Shifts stored columns at or right of the first selected column. With tmpC = 3 and zCol =
        ' 2, stored col 3 becomes 5.
        gllei.UpDatadata("update  " + tablename + "  set col= col + " + Str(zCol) + " where baobiaoBid='" + _
            Replace(gbtabNamebid, "'", "''") + "'  and col >=" + Str(tmpC))

        Me.bb.sj计算表格(Grid1, True, yonghubaobiao.GetTabCell取值的方法.d单格)


        保存为格式ToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub 删除列ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除列ToolStripMenuItem.Click
        ' The confirmation is asked before the selection and mode checks, so it appears even when
        ' those checks then exit.
        If MsgBox("删除""列""操作，同时会对子表中的行数据进行删除，而且将不可以恢复，是否继续？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "提示") = MsgBoxResult.No Then
            Exit Sub
        End If

        If Grid1.Selection.FirstCol <= 0 Then Exit Sub

        If Me.格式修改模式ToolStripMenuItem1.Text = "格式修改模式" Then Exit Sub

        Dim zCol As Integer '  正常、删除列数
        Dim tablename As String = GetBaoBiaoShuJuName(gbtabNamebid) '子表名

        Dim tmpW As Integer = Grid1.Selection.FirstRow
        Dim tmpW1 As Integer = Grid1.Selection.LastRow
        Dim tmpC As Integer = Grid1.Selection.FirstCol
        Dim tmpC1 As Integer = Grid1.Selection.LastCol

        zCol = tmpC1 - tmpC + 1 '取删除的列数


        bb.grid表格操作改公式(yonghubaobiao.grid操作.删除列, Grid1)

        Grid记录别名.Range(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol, Grid1.Selection.LastRow, Grid1.Selection.LastCol).SelectCells()

        ' Clears the remembered column so the next TextHuanYuan还原 skips its write-back, since its
        ' test needs both indexes above zero.
        bJLWeic = 0


        Grid1.Selection.DeleteByCol()

        Grid记录别名.Selection.DeleteByCol()
        TextShow()

        '设置行号列标

        Call lie行列名()

        ' Removes the deleted columns' stored rows, then moves later columns left. Deleting
        ' columns 3 to 4 drops cols 3 and 4, and a stored col 5 becomes 3.
        gllei.SQLdel("delete  " + tablename + "   where baobiaoBid='" + Replace(gbtabNamebid, "'", "''") + _
            "' and  col >=" + Str(tmpC) + " and   col <=" + Str(tmpC1))


        gllei.UpDatadata("update  " + tablename + "  set col= col - " + Str(zCol) + " where baobiaoBid='" + _
            Replace(gbtabNamebid, "'", "''") + "'  and col >" + Str(tmpC))

        bb.sj计算表格(Grid1, True, yonghubaobiao.GetTabCell取值的方法.d单格)

        保存为格式ToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub 选择用户可操作范围ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub 标记可修改的格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Hides menu items the template's permissions deny, then locks every data cell. It then locks
    ''' or unlocks (per suo) the range string returned by the permission lookup. Pass False for ch重画
    ''' to skip the Refresh.
    ''' </summary>
    Private Sub QuanXianSuo(ByVal suo As Boolean, Optional ByVal ch重画 As Boolean = True)

        If bxmoban.qx可以修改本模板格式(bJLMoBanRow) = False And bxmoban.qx可以直接保存模板(bJLMoBanRow) = False Then
            保存为格式ToolStripMenuItem.Visible = False
            保存ToolStripMenuItem1.Visible = False
            Me.保存模板文件ToolStripMenuItem.Visible = False
        End If
        If bxmoban.qx保存公式权(bJLMoBanRow) = False Then
            Me.保存我的公式ToolStripMenuItem.Visible = False
            Me.保存我的公式ToolStripMenuItem1.Visible = False

        End If

        If bxmoban.qx是否只读(bJLMoBanRow) = True Then
            '这一句，没有其他，变成只读了
            保存ToolStripMenuItem.Visible = False
            保存数据ToolStripMenuItem.Visible = False
            ToolStripButton7.Visible = False
            Me.ToolStripMenuItem10.Visible = False
            Me.公式重算ToolStripMenuItem.Visible = False
            Me.删除本表中数据ToolStripMenuItem.Visible = False
            Me.取消标记工作完成ToolStripMenuItem1.Visible = False
            Me.标记我的工作完成ToolStripMenuItem1.Visible = False
            Me.ToolStripButton13.Visible = False
            Me.标记可修改的单元格ToolStripMenuItem.Visible = False
            Me.标可改ToolStripMenuItem.Visible = False
            Me.ToolStripButton14.Visible = False
            Me.编辑ToolStripMenuItem.Visible = False
            Me.格式修改模式ToolStripMenuItem1.Visible = False
        End If

        If bxmoban.qx清空子表数据(bJLMoBanRow) = False Then
            Me.删除本表中数据ToolStripMenuItem.Visible = False
        End If

        Dim r, c As Integer

        For r = 1 To Grid1.Rows - 1
            For c = 1 To Grid1.Cols - 1
                Grid1.Cell(r, c).Locked = True
            Next
        Next


        Dim XX As TextSet.XML类似 = New TextSet.XML类似("", "|<|>|#|;", "|#>>")


        XX.GText = bJLMoBanRow("quanxian").ToString


        Dim qxstr As String
        ' Users other than "admin" (compared case-insensitively) take their range from the
        ' "用户可操作区域" attribute stored under their name in the "quanxian" text. The admin user takes
        ' it from "savefanwei".
        If gllei.gShezhi公设置.G_yonghu.ToLower <> "admin" Then
            qxstr = XX.SetOrGet属性(gllei.gShezhi公设置.G_yonghu, "用户可操作区域")
        Else
            qxstr = bJLMoBanRow("savefanwei").ToString
        End If

        ' An empty range falls back to "savefanwei", but only when the user may modify the
        ' template format.
        If qxstr = "" Then
            If bxmoban.qx可以修改本模板格式(bJLMoBanRow) = True Then
                qxstr = bJLMoBanRow("savefanwei").ToString
            End If
        End If

        Grid1.AutoRedraw = False

        If qxstr <> "" Then
            If suo = False Then
                bb.SuoDing(Grid1, qxstr, yonghubaobiao.suoorkai.k开锁)
            Else
                bb.SuoDing(Grid1, qxstr, yonghubaobiao.suoorkai.s锁)

            End If
        Else
            ' With still no range, format editors get every cell unlocked. Everyone else keeps all
            ' cells locked.
            If bxmoban.qx可以修改本模板格式(bJLMoBanRow) = True Then
                For r = 1 To Grid1.Rows - 1
                    For c = 1 To Grid1.Cols - 1
                        Grid1.Cell(r, c).Locked = False
                    Next
                Next
            End If
        End If

        Grid1.AutoRedraw = True

        If ch重画 = True Then Grid1.Refresh()

    End Sub

    ''' <summary>
    ''' Copies the first selected row into each later selected row, for unlocked cells only. Cells
    ''' with a Tag go through bb.XiuGai修改单元格 with a row offset. Example: filling rows 3 to 5 gives
    ''' row 5 an offset of 2 and a column offset of 0.
    ''' </summary>
    Private Sub 向下ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 向下ToolStripMenuItem.Click
        Dim rw As Integer
        Dim c As Integer


        Me.UseWaitCursor = True

        ' A single-row selection has nothing to fill; only the wait cursor is toggled.
        If Grid1.Selection.FirstRow < Grid1.Selection.LastRow Then '填充
            Grid1.AutoRedraw = False

            ' Both flags are held True for the whole loop. The grid is then recalculated once,
            ' after they are cleared.
            bb.bxTianChong填充时 = True

            Now正粘贴 = True
            For rw = Grid1.Selection.FirstRow + 1 To Grid1.Selection.LastRow
                For c = Grid1.Selection.FirstCol To Grid1.Selection.LastCol
                    If Grid1.Cell(rw, c).Locked = False Then
                        If Grid1.Cell(Grid1.Selection.FirstRow, c).Tag <> "" Then
                            Grid1.Cell(rw, c).Text = bb.XiuGai修改单元格(Grid1.Cell(Grid1.Selection.FirstRow, c).Tag, rw - Grid1.Selection.FirstRow, 0)
                        Else
                            Grid1.Cell(rw, c).Text = Grid1.Cell(Grid1.Selection.FirstRow, c).Text
                        End If

                    End If
                Next
            Next
            Now正粘贴 = False
            bb.bxTianChong填充时 = False
            Me.bb.sj计算表格(Grid1, True, yonghubaobiao.GetTabCell取值的方法.d单格)

            Grid1.AutoRedraw = True

            Grid1.Refresh()
        End If
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Copies the first selected column rightward into unlocked cells. A Tag is passed with a
    ''' column offset of c minus FirstCol and a row offset of 0. Otherwise the text is copied as is.
    ''' </summary>
    Private Sub 向右ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 向右ToolStripMenuItem.Click
        Dim rw As Integer
        Dim c As Integer

        If Grid1.Selection.FirstCol < Grid1.Selection.LastCol Then '填充
            Me.UseWaitCursor = True
            bb.bxTianChong填充时 = True

            Now正粘贴 = True
            Grid1.AutoRedraw = False
            For c = Grid1.Selection.FirstCol + 1 To Grid1.Selection.LastCol
                For rw = Grid1.Selection.FirstRow To Grid1.Selection.LastRow
                    If Grid1.Cell(rw, c).Locked = False Then
                        If Grid1.Cell(rw, Grid1.Selection.FirstCol).Tag <> "" Then
                            Grid1.Cell(rw, c).Text = bb.XiuGai修改单元格(Grid1.Cell(rw, Grid1.Selection.FirstCol).Tag, 0, c - Grid1.Selection.FirstCol)
                        Else
                            Grid1.Cell(rw, c).Text = Grid1.Cell(rw, Grid1.Selection.FirstCol).Text
                        End If
                    End If
                Next
            Next
            Now正粘贴 = False
            bb.bxTianChong填充时 = False
            Me.bb.sj计算表格(Grid1, True, yonghubaobiao.GetTabCell取值的方法.d单格)
            Grid1.AutoRedraw = True

            Grid1.Refresh()
            Me.UseWaitCursor = False
        End If
    End Sub

End Class
