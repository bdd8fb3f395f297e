' Carries out the report form's toolbar and menu commands: swapping a column with its neighbour,
' merging cells, highlighting the cells a formula refers to, and opening the attachment, chart,
' find and formula dialogs, while many handlers only forward to another handler. A column swap
' runs in a fixed order: the grid cells first, then the database rows through a temporary column
' number, then recalculation, a format save and notification, and finally the same swap in
' Grid记录别名. Grid记录别名 is kept the same size as Grid1 and also serves as a backup of Grid1's
' background colours while Timer2 blinks the referenced cells. bTuBiaoSet图表设置 keeps the chart
' settings from one chart dialog to the next.
Option Strict Off
Option Explicit On
Imports gl

Partial Public Class ShowTab
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button2 As System.Windows.Forms.Button

    ''' <summary>
    ''' Passed into Frm图表 and replaced by what the dialog returns; the earlier value is still parsed
    ''' afterwards to find which cells held chart images.
    ''' </summary>
    Dim bTuBiaoSet图表设置 As String    '不管是当前报表模式下，还是其他模式下，只要曾设置了图表设置，用此变量保存图表设置内

    ''' <summary>
    ''' Only 0, 1 and 2 occur; Timer2_Tick uses it to pick red, yellow or blue and then moves it on
    ''' to the next value.
    ''' </summary>
    Private bys颜色值 As Integer              ' 表示哪个颜色

    Private Sub 列左移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 列左移ToolStripMenuItem.Click
        ' Column 0 holds the row headers and column 1 has no column to its left, so neither can
        ' move left.
        If Grid1.Selection.FirstCol <= 0 Then
            Exit Sub
        End If
        If Grid1.Selection.FirstCol = 1 Then
            Exit Sub
        End If
        ' The swap happens only while the menu item's text is not "格式修改模式"; otherwise the click
        ' does nothing.
        If 格式修改模式ToolStripMenuItem1.Text <> "格式修改模式" Then
            Dim bbiaomingc, bstr As String
            Dim i, j As Integer
            Dim dtb As DataTable
            Dim rowstr As DataRow
            bbiaomingc = GetBaoBiaoShuJuName(gbtabNamebid)
            ' Only the first selected column is moved, even when the selection covers several
            ' columns.
            j = Grid1.Selection.FirstCol                       '取得当前所选中的列数
            dtb = New DataTable
            ' Both columns are copied into the table before anything is written, so overwriting
            ' column j does not lose values still needed for column j-1. Grid row i is stored at
            ' table row i-1; with Rows = 4, grid rows 1 to 3 go to table rows 0 to 2.
            dtb = gllei.GetNewDateTableStrOrDouble新表("本text,本tag,换text,换tag", "")      '为与数据库保持一至，告诉函数中要把text,tag都要加入
            For i = 1 To Grid1.Rows - 1
                rowstr = dtb.NewRow
                rowstr.Item("本text") = Grid1.Cell(i, j).Text
                rowstr.Item("本tag") = Grid1.Cell(i, j).Tag
                rowstr.Item("换text") = Grid1.Cell(i, j - 1).Text
                rowstr.Item("换tag") = Grid1.Cell(i, j - 1).Tag
                dtb.Rows.Add(rowstr)
            Next
            For i = 1 To Grid1.Rows - 1
                Grid1.Cell(i, j).Text = dtb.Rows(i - 1).Item("换text")
                Grid1.Cell(i, j).Tag = dtb.Rows(i - 1).Item("换tag")
                Grid1.Cell(i, j - 1).Text = dtb.Rows(i - 1).Item("本text")
                Grid1.Cell(i, j - 1).Tag = dtb.Rows(i - 1).Item("本tag")
            Next
            ' The stored records are swapped in three steps, with 100000 as a temporary column
            ' number. If column j were renumbered to j-1 directly, both columns' records would
            ' share one number and could no longer be told apart. For j = 3: col 3 becomes 100000,
            ' col 2 becomes 3, then 100000 becomes 2. Every statement doubles single quotes in the
            ' report id.
            gllei.UpDatadata("update  " & bbiaomingc & "  set col= 100000  where baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "'   and col =" & Str(j)) '第几列保为临时下标  
            gllei.UpDatadata("update  " & bbiaomingc & "  set col=  " & Str(j) & " where baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "' and  col =" & Str(j - 1))
            gllei.UpDatadata("update  " & bbiaomingc & "  set col=  " & Str(j - 1) & " where baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "'  and col =100000")
            ' Recalculation runs after both the grid and the stored data agree on the new order.
            ' Then the format is saved and bxg is cleared before other parts are notified.
            bb.sj计算表格(Grid1, True, yonghubaobiao.GetTabCell取值的方法.d单格)
            保存为格式ToolStripMenuItem_Click(sender, e)
            bxg = False
            tz通知()
            If Grid1.Rows > 1 Then
                ' Grid记录别名 gets the same swap so its row and column layout still matches Grid1. It
                ' reads Grid1.Selection.FirstCol again rather than j, so the selection must still
                ' be on the moved column when this runs.
                Dim ar1(Grid1.Rows), ar2(Grid1.Rows) As String       '与左面互换的格文本
                For i = 1 To Grid1.Rows - 1
                    ar1(i) = Grid记录别名.Cell(i, Grid1.Selection.FirstCol).Text
                    ar2(i) = Grid记录别名.Cell(i, Grid1.Selection.FirstCol - 1).Text
                Next
                For i = 1 To Grid1.Rows - 1
                    Grid记录别名.Cell(i, Grid1.Selection.FirstCol - 1).Text = ar1(i)
                    Grid记录别名.Cell(i, Grid1.Selection.FirstCol).Text = ar2(i)
                Next
            End If
            ' Goes down by one for each left move, matching the +1 in the right-move handler.
            bJLWeic = bJLWeic - 1
            TextShow()
        End If
    End Sub


    ''' <summary>
    ''' Mirror of the left move. The last column, Cols-1, has no column to its right, so it cannot
    ''' move right.
    ''' </summary>
    Private Sub 列右移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 列右移ToolStripMenuItem.Click
        If Grid1.Selection.FirstCol <= 0 Then
            Exit Sub
        End If
        If Grid1.Selection.FirstCol = Grid1.Cols - 1 Then
            Exit Sub
        End If
        If 格式修改模式ToolStripMenuItem1.Text <> "格式修改模式" Then
            Dim bbiaomingc, bstr As String
            Dim i, j, k, m As Integer
            Dim dtb As DataTable
            Dim rowstr As DataRow
            bbiaomingc = GetBaoBiaoShuJuName(gbtabNamebid)
            k = Grid1.Selection.FirstRow
            m = Grid1.Selection.LastRow
            j = Grid1.Selection.FirstCol                       '取得当前所选中的列数
            i = Grid1.Selection.LastCol
            dtb = New DataTable
            dtb = gllei.GetNewDateTableStrOrDouble新表("本text,本tag,换text,换tag", "")   '为与数据库保持一至，告诉函数中要把text,tag都要加入
            ' Rows 1 to Rows-1 of column j and column j+1 are buffered, as in the left move,
            ' before either column is overwritten.
            For i = 1 To Grid1.Rows - 1
                rowstr = dtb.NewRow
                rowstr.Item("本text") = Grid1.Cell(i, j).Text
                rowstr.Item("本tag") = Grid1.Cell(i, j).Tag
                rowstr.Item("换text") = Grid1.Cell(i, j + 1).Text
                rowstr.Item("换tag") = Grid1.Cell(i, j + 1).Tag
                dtb.Rows.Add(rowstr)
            Next

            For i = 1 To Grid1.Rows - 1
                Grid1.Cell(i, j).Text = dtb.Rows(i - 1).Item("换text")
                Grid1.Cell(i, j).Tag = dtb.Rows(i - 1).Item("换tag")
                Grid1.Cell(i, j + 1).Text = dtb.Rows(i - 1).Item("本text")
                Grid1.Cell(i, j + 1).Tag = dtb.Rows(i - 1).Item("本tag")
            Next
            ' The three-step renumbering uses 100000 as the temporary value again. For j = 3: col
            ' 3 becomes 100000, col 4 becomes col-1 = 3, then 100000 becomes 4.
            gllei.UpDatadata("update  " & bbiaomingc & "  set col= 100000  where baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "'   and col =" & Str(j)) '第几列保为临时下标  
            gllei.UpDatadata("update  " & bbiaomingc & "  set col= col-1  where baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "' and  col =" & Str(j + 1))
            gllei.UpDatadata("update  " & bbiaomingc & "  set col=  " & Str(j + 1) & " where baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "'  and col =100000")
            bb.sj计算表格(Grid1, True, yonghubaobiao.GetTabCell取值的方法.d单格)
            保存为格式ToolStripMenuItem_Click(sender, e)
            bxg = False
            tz通知()

            ' Keeps Grid记录别名 in step with Grid1 and relies on the selection still being on column
            ' j.
            If Grid1.Rows > 1 Then
                Dim ar1(Grid1.Rows), ar2(Grid1.Rows) As String       '与右面互换的格文本
                For i = 1 To Grid1.Rows - 1
                    ar1(i) = Grid记录别名.Cell(i, Grid1.Selection.FirstCol).Text
                    ar2(i) = Grid记录别名.Cell(i, Grid1.Selection.FirstCol + 1).Text
                Next
                For i = 1 To Grid1.Rows - 1
                    Grid记录别名.Cell(i, Grid1.Selection.FirstCol + 1).Text = ar1(i)
                    Grid记录别名.Cell(i, Grid1.Selection.FirstCol).Text = ar2(i)
                Next
            End If
            bJLWeic = bJLWeic + 1
            TextShow()
        End If
    End Sub
    Private Sub 右填充ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 右填充ToolStripMenuItem.Click
        向右ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ToolStripDropDownButton1_Click(sender As Object, e As EventArgs) Handles ToolStripDropDownButton1.Click

    End Sub

    Private Sub 下填充ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 下填充ToolStripMenuItem.Click
        向下ToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Bolds every cell in the current selection. Any exception is swallowed, so a failure leaves
    ''' the grid as it was without a message.
    ''' </summary>
    Private Sub 加粗ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 加粗ToolStripMenuItem.Click

        Try
            Grid1.Selection.FontBold = True

        Catch ex As Exception
        End Try
    End Sub

    Private Sub ToolStripDropDownButton2_Click(sender As Object, e As EventArgs) Handles ToolStripDropDownButton2.Click
        字体ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 取消加粗ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 取消加粗ToolStripMenuItem.Click
        Try
            Grid1.Selection.FontBold = False

        Catch ex As Exception
        End Try
    End Sub

    Private Sub 取消标记完成ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 取消标记完成ToolStripMenuItem.Click
        取消标记工作完成ToolStripMenuItem1_Click(sender, e)
    End Sub

    Private Sub 无边框ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 无边框ToolStripMenuItem1.Click
        无边框ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 外边框粗ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 外边框粗ToolStripMenuItem.Click
        外部框线粗ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 表间取精ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 表间取精ToolStripMenuItem.Click
        表间取数ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ToolStripButton1_Click_1(sender As Object, e As EventArgs)

    End Sub

    Private Sub 粘贴ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 粘贴ToolStripMenuItem1.Click
        粘贴ToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Starts the Windows calculator by its program name. If the process cannot be started, the
    ''' user only sees a notice.
    ''' </summary>
    Private Sub ToolStripButton1_Click_2(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        '打开计算器
        Try
            Process.Start("calc")
        Catch ex As Exception
            MsgBox("计算器打开时出错！", MsgBoxStyle.Information, "提示")
        End Try
    End Sub
    Private Sub ToolStripButton7_ButtonClick(sender As Object, e As EventArgs) Handles ToolStripButton7.ButtonClick

    End Sub

    Private Sub 保存数据ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 保存数据ToolStripMenuItem.Click
        保存ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 保存ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 保存ToolStripMenuItem1.Click
        保存为格式ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 保存我的公式ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 保存我的公式ToolStripMenuItem1.Click
        保存我的公式ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        退出浏览模式ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 常用公式ToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub 常ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 常ToolStripMenuItem.Click
        ' The dialog is modal, so it is disposed only after the user closes it.
        Dim frm As New frm常用公式
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' The colour is applied to the range held in BCaXun_汇总的单元范围 only when the user confirms the
    ''' dialog; cancelling leaves the grid unchanged.
    ''' </summary>
    Private Sub 汇总ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 汇总ToolStripMenuItem.Click
        Dim MyRslt As Color, b选颜色标志 As Boolean
        Dim obj As New ColorDialog                 ''创建颜色窗体，并赋值
        MyRslt = New Color              ''创建颜色对象
        b选颜色标志 = False
        If obj.ShowDialog() = Windows.Forms.DialogResult.OK Then
            MyRslt = obj.Color
            b选颜色标志 = True   '表式己选了颜色
        End If
        obj.Dispose()
        If b选颜色标志 = False Then
        Else
            bb.Set区域背景颜色(Grid1, BCaXun_汇总的单元范围, MyRslt)
        End If
    End Sub

    Private Sub 加1行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 加1行ToolStripMenuItem.Click
        ' Both grids grow together so that cell addresses stay aligned between them; lie行列名(True)
        ' runs afterwards on the new size.
        Grid1.Rows = Grid1.Rows + 1
        Grid记录别名.Rows = Grid记录别名.Rows + 1
        lie行列名(True)


    End Sub
    Private Sub 加1列ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 加1列ToolStripMenuItem.Click
        Grid1.Cols = Grid1.Cols + 1
        Grid记录别名.Cols = Grid记录别名.Cols + 1
        lie行列名(True)
    End Sub

    ''' <summary>
    ''' Fetches the sub-table row again before opening attachments. If its endsave value differs
    ''' from the endsave field, the row was saved by someone else after it was loaded, and the
    ''' command stops. If the row is gone, the command also stops. The attachment window opens
    ''' read-only (boolok True) when the status is "已完成" or the template is read-only. Both limits
    ''' are set to 1048576 (1024 × 1024).
    ''' </summary>
    Private Sub 附件管理ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 附件管理ToolStripMenuItem.Click
        Dim dtb As DataRow
        Dim boolok, bxfujian As Boolean
        dtb = bxmoban.Getzibiaorow(gbtabNamebid, bJLTiaoJian)
        boolok = False
        If Not (dtb Is Nothing) Then
            If dtb.Item("endsave").ToString <> endsave Then
                MsgBox("数据已被其它人修改，不可以进行操作，可以将数据复制于电子表格中，再进行刷新数据。", vbInformation + vbOKOnly, "提示")
                Exit Sub
            End If
            If dtb.Item("ZhuangTai").ToString = "已完成" Then
                boolok = True
            End If
        Else
            MsgBox("当前子表已不存在，可能已被删除，请退出后刷新重进。", vbInformation + vbOKOnly, "提示")
            Exit Sub
        End If
        If bxmoban.qx是否只读(bJLMoBanRow) = True Then
            boolok = True
        End If
        Dim obj As New filesave文件系统窗体(gllei.gShezhi公设置.G_zhangTao, "", "", "报表系统子表中的附加文件", bZiBiaoRow.Item("bid").ToString, "", boolok)
        obj.bxfilelei.Max文件上限 = 1048576
        obj.bxfilelei.Max系统上限 = 1048576
        obj.ShowDialog()
        obj.Dispose()
    End Sub

    Private Sub ToolStripButton2_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        附件管理ToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' For a finished sub-table, the button is hidden when there are no attachments and otherwise
    ''' shows the count, for example "3个附件". For any other status, it always shows "附件" so files can
    ''' be added.
    ''' </summary>
    Private Sub 附加显示情况(zhuangtai As String)                '不显示自己附件
        If zhuangtai = "已完成" Then
            Dim obj As New filesave文件系统窗体(gllei.gShezhi公设置.G_zhangTao, "", "", "报表系统子表中的附加文件", bZiBiaoRow.Item("bid").ToString, "", False)

            If obj.bxfilelei.GetCount("", "", "") = 0 Then
                ToolStripButton2.Visible = False
            Else
                ToolStripButton2.Visible = True
                ToolStripButton2.Text = obj.bxfilelei.GetCount("", "", "").ToString & "个附件"
            End If
            obj.Dispose()
        Else
            ToolStripButton2.Text = "附件"
            ToolStripButton2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Deletes every row in this report's data table whose GongShi equals the current user name,
    ''' removing that user's own formulas. This requires the template not to be read-only,
    ''' formula-save permission and a Yes answer.
    ''' </summary>
    Private Sub ToolStripMenuItem16_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem16.Click
        Dim bStr, bbiaomingc As String
        If bxmoban.qx是否只读(bJLMoBanRow) = False Then
            If bxmoban.qx保存公式权(bJLMoBanRow) = False Then   '如果没有权限继续 
                MsgBox("你没有权限操作自已的公式", vbInformation + vbOKOnly, "提示")
                Exit Sub
            End If
            If MsgBox("真的要删除吗？", vbYesNo + vbInformation, "提示") = vbYes Then
                bbiaomingc = GetBaoBiaoShuJuName(gbtabNamebid)
                gllei.SQLdel("delete  " & bbiaomingc & "  where baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "' and GongShi='" & Replace(gllei.gShezhi公设置.G_yonghu, "'", "''") & "'")
                MsgBox("删除完成", vbInformation + vbOKOnly, "提示")
            End If
        Else
            MsgBox("你没有权对表进行操作！", vbInformation + vbOKOnly, "提示")
        End If
    End Sub

    '   图表处理

    Private Sub 插入图表ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 插入图表ToolStripMenuItem.Click
        ' The dialog starts from the settings kept in bTuBiaoSet图表设置. The field takes the dialog's
        ' result only when that result differs.
        Dim frm As New Frm图表(bTuBiaoSet图表设置, gbtabNamebid)
        frm.ShowDialog()
        Dim str As String
        Dim bxml As TextSet.XMLfast类似
        str = bTuBiaoSet图表设置
        If bTuBiaoSet图表设置 <> frm.bgset已设置内容 Then
            bTuBiaoSet图表设置 = frm.bgset已设置内容
        End If
        frm.Dispose()
        ' Images are cleared using the settings from before the dialog opened, so charts removed
        ' in the dialog also leave their cells. showTuBiao图表 then draws from the new settings.
        ' With no earlier settings, nothing is cleared.
        If str <> "" Then
            Dim id, bzhi As String
            ' Each id in the parsed settings can carry a "Chart位置" cell address; getRC with 1
            ' gives its row and with 2 gives its column.
            bxml = New TextSet.XMLfast类似(str, "|<|>|#|;", "|#>>")
            id = bxml.GetId文本串
            Dim leng, i, j As Integer
            leng = gllei.ts.ZuShu(id)
            For i = 1 To leng
                bzhi = bxml.SetOrGet属性(gllei.ts.QuShu(id, i), "Chart位置", True)
                If bzhi <> "" Then
                    Grid1.Cell(bb.getRC(bzhi, 1), bb.getRC(bzhi, 2)).SetImage("")
                End If
            Next
        End If
        showTuBiao图表()
    End Sub


    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)

    End Sub

    Private Sub ToolStripButton3_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        插入图表ToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Merges each selected row separately across the selected columns. A selection of rows 2–4 and
    ''' columns 1–3 gives three merged cells, one per row. Row and column 0 are raised to 1 so the
    ''' headers are never merged. Redraw is paused so the grid repaints once at the end instead of
    ''' after every merge.
    ''' </summary>
    Private Sub 左右合并ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 左右合并ToolStripMenuItem.Click
        Dim i, j, k As Integer
        Dim h, l As Integer

        Try
            h = Grid1.Selection.FirstRow
            l = Grid1.Selection.LastRow
            i = Grid1.Selection.FirstCol
            j = Grid1.Selection.LastCol
            If h = 0 Then
                h = 1
            End If
            If i = 0 Then
                i = 1                  '避免不可能的边界
            End If
            If l < 1 Or j < 1 Then
                Exit Sub  '不可能合并头
            End If
            Grid1.AutoRedraw = False
            For k = h To l
                Grid1.Range(k, i, k, j).Merge()
            Next
            Grid1.AutoRedraw = True
            Grid1.Refresh()
            Grid1.Selection.Alignment = 10
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Like the horizontal merge, but merges each selected column separately down the selected
    ''' rows. Rows 2–4 and columns 1–3 give three merged cells, one per column.
    ''' </summary>
    Private Sub 上下合并ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上下合并ToolStripMenuItem.Click
        Dim i, j, k As Integer
        Dim h, l As Integer
        Try
            h = Grid1.Selection.FirstRow
            l = Grid1.Selection.LastRow
            i = Grid1.Selection.FirstCol
            j = Grid1.Selection.LastCol
            If h = 0 Then
                h = 1
            End If
            If i = 0 Then
                i = 1                  '避免不可能的边界
            End If
            If l < 1 Or j < 1 Then
                Exit Sub  '不可能合并头
            End If
            Grid1.AutoRedraw = False
            For k = i To j
                Grid1.Range(h, k, l, k).Merge()
            Next
            Grid1.AutoRedraw = True
            Grid1.Refresh()
            Grid1.Selection.Alignment = 10
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub 保存模板文件ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 保存模板文件ToolStripMenuItem.Click
        Grid1.SaveFile("")
    End Sub

    ''' <summary>
    ''' Reuses one Frmfind window. When bchaxun is Nothing, the handler does nothing, and a new
    ''' window is built only when the field holds an instance whose Created is False. In browse
    ''' mode, Button2 and Button4 are disabled, RadioButton2 is hidden and RadioButton1 is forced
    ''' on, which leaves search only.
    ''' </summary>
    Private Sub 查找与替换ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查找与替换ToolStripMenuItem.Click
        If Not (bchaxun Is Nothing) Then
            If bchaxun.Created Then
                If bchaxun.Visible = False Then
                    If bMoShi模式为浏览 Then
                        bchaxun.Button2.Enabled = False
                        bchaxun.Button4.Enabled = False
                        bchaxun.RadioButton2.Visible = False
                        bchaxun.RadioButton1.Checked = True        '只能进行检索
                    Else
                        bchaxun.Button2.Enabled = True
                        bchaxun.Button4.Enabled = True
                        bchaxun.RadioButton2.Visible = True
                    End If
                    bchaxun.Visible = True
                Else
                    bchaxun.Activate()
                End If
            Else
                bchaxun = New Frmfind(Grid1)
                bchaxun.Owner = Me

                If bMoShi模式为浏览 Then
                    bchaxun.Button2.Enabled = False
                    bchaxun.Button4.Enabled = False
                    bchaxun.RadioButton2.Visible = False
                    bchaxun.RadioButton1.Checked = True        '只能进行检索
                Else
                    bchaxun.Button2.Enabled = True
                    bchaxun.Button4.Enabled = True
                    bchaxun.RadioButton2.Visible = True
                End If
                bchaxun.Show()
            End If
        End If
    End Sub

    Private Sub ToolStripButton4_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        Byy引用格显示()
    End Sub
    ''' <summary>
    ''' Takes the cells referenced by the formula in the selected cell's Tag; with no Tag or no
    ''' references, nothing changes. Any running highlight is cancelled before Grid1's background
    ''' colours are copied into Grid记录别名. If the order were reversed, the copy could capture blink
    ''' colours instead of the real ones. Timer2 then blinks the range stored in BFanWei要亮的格.
    ''' </summary>
    Private Sub Byy引用格显示()             ' 标亮引用到和被到
        Dim b寻找的公式, str As String
        Dim r, c, rr, cc As Integer
        Dim ua As Color
        If Grid记录别名.Rows <> Grid1.Rows Or Grid记录别名.Cols <> Grid1.Cols Then
            Grid记录别名.Rows = Grid1.Rows
            Grid记录别名.Cols = Grid1.Cols
        End If
        b寻找的公式 = ""
        If Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag <> "" Then
            b寻找的公式 = bb.Getyinyong公式中引用的单元格(Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag)
        End If
        If b寻找的公式 = "" Then
            Exit Sub
        End If
        bys取消标亮()
        For rr = 1 To Grid1.Rows - 1
            For cc = 1 To Grid1.Cols - 1
                Grid记录别名.Cell(rr, cc).BackColor = Grid1.Cell(rr, cc).BackColor
            Next
        Next

        BFanWei要亮的格 = b寻找的公式
        Timer2.Enabled = True
    End Sub
    ''' <summary>
    ''' Works only while Timer2 is running, so repeated calls do not overwrite Grid1 with a stale
    ''' backup. It stops the blinking and copies the saved background colours from Grid记录别名 back
    ''' into Grid1.
    ''' </summary>
    Private Sub bys取消标亮()
        If Timer2.Enabled = False Then
            Exit Sub
        End If
        Timer2.Enabled = False
        Dim r, c, rr, cc As Integer
        Dim ua As Color
        Grid1.AutoRedraw = False
        For rr = 1 To Grid1.Rows - 1
            For cc = 1 To Grid1.Cols - 1
                Grid1.Cell(rr, cc).BackColor = Grid记录别名.Cell(rr, cc).BackColor
            Next
        Next
        Grid1.AutoRedraw = True
        Grid1.Refresh()
    End Sub
    ''' <summary>
    ''' Each tick paints the whole range in one colour and moves bys颜色值 on: 0 gives red, 1 gives
    ''' yellow, 2 gives blue, then it returns to 0.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If Timer2.Enabled = False Then
            Exit Sub
        End If
        If BFanWei要亮的格 <> "" Then
            If bys颜色值 = 0 Then
                bb.Set区域背景颜色(Grid1, BFanWei要亮的格, Color.Red)
            ElseIf bys颜色值 = 1 Then
                bb.Set区域背景颜色(Grid1, BFanWei要亮的格, Color.Yellow)
            ElseIf bys颜色值 = 2 Then
                bb.Set区域背景颜色(Grid1, BFanWei要亮的格, Color.Blue)
            End If
            If bys颜色值 < 2 Then
                bys颜色值 = bys颜色值 + 1
            Else
                bys颜色值 = 0
            End If
        End If
    End Sub


    ''' <summary>
    ''' Opening this menu ends any highlight and restores the real colours; the settings and edit
    ''' menus below do the same.
    ''' </summary>
    Private Sub 查看VToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看VToolStripMenuItem.Click
        bys取消标亮()
    End Sub

    Private Sub 设置ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 设置ToolStripMenuItem.Click
        bys取消标亮()
    End Sub

    Private Sub 编辑ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 编辑ToolStripMenuItem.Click
        bys取消标亮()
    End Sub

    Private Sub 引用格ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 引用格ToolStripMenuItem.Click
        ToolStripButton4_Click_1(sender, e)
    End Sub


    ''' <summary>
    ''' A one-shot timer: it runs the grid's double-click handler unless bJLQu单元名 is True, and it
    ''' always disables itself afterwards.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick      '防止自己动自己的
        If bJLQu单元名 = False Then
            Grid1_DoubleClick(sender, e)
        End If
        Timer3.Enabled = False
    End Sub


    Private Sub ToolStripButton15_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton15.Click
        背景颜色ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 有效显示范围指定ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 有效显示范围指定ToolStripMenuItem.Click
        ' Opens the display-range dialog modally for the current report id.
        Dim frm As New frm有效范围指定(gbtabNamebid)
        frm.ShowDialog()
    End Sub
End Class
