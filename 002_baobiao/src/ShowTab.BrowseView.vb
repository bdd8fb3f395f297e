Imports gl
Imports System.IO
Imports FlexCell
Imports System.Data.OleDb


Partial Public Class ShowTab
    Inherits System.Windows.Forms.Form
#Region "数据处理"
    ''' <summary>
    ''' Locks every data cell (row 0 and column 0 excluded) and makes the edit bar read-only, so a
    ''' shown table cannot be edited; the loop bounds come from Grid1, and every call shown passes
    ''' Grid1.
    ''' </summary>
    Sub grid锁定(ByVal g As Grid)
        Dim r As Integer, c As Integer
        For r = 1 To Grid1.Rows - 1 '锁定单元格
            For c = 1 To Grid1.Cols - 1
                g.Cell(r, c).Locked = True
            Next
        Next
        TextBox1.ReadOnly = True
    End Sub
    Public Sub WCombox历史()
        ' Refills ComboBox1 with the table names of the browse history; with no history nothing is
        ' touched.
        If bJLLiuLan浏览历史 <> "" Then
            Dim dt As New DataTable
            ' History entries are joined by "<F>"; they become a comma list for the batch name
            ' lookup.
            dt = GetziBiaoName批量(gllei.ts.Replace替换(bJLLiuLan浏览历史, "<F>", ",", ""))
            If dt Is Nothing = False Then
                If dt.Rows.Count > 0 Then
                    ' The box is cleared only once the lookup returns rows, so an empty result
                    ' keeps the old items.
                    ComboBox1.Items.Clear()
                    Dim indx As Integer = -1
                    For i As Integer = 0 To dt.Rows.Count - 1
                        ComboBox1.Items.Add(dt.Rows(i)("表名").ToString)
                        ' Rows are matched to history entries by position: row i is compared with
                        ' history field i + 1.
                        If bx记录当前名称 = bLouLanFen.QuShu(bJLLiuLan浏览历史, i + 1) Then
                            indx = i
                        End If
                    Next
                End If
            End If
        End If
    End Sub
#End Region
#Region "显示数据"
    '主窗体显示数据
    Public Sub showGrid浏览模式(ByVal mobanBid As String, ByVal TiaoJian As String, Optional ByVal change改历史 As Boolean = True, Optional ByVal 选择单元格 As String = "")
        Dim mobanRW As DataRow
        Dim boo浏览权限 As Boolean = False

        TextBox3.Text = ""
        ' The template row is looked up first; if it is gone, the method leaves before the grid is
        ' touched.
        mobanRW = bxmoban.GetMoBanRow(mobanBid, "")
        If mobanRW Is Nothing Then
            MsgBox("要打开的表已不存在！", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If
        ' The trace-all right is checked on bJLMoBanRow, the template the form already holds,
        ' while the view right is checked on the row being opened, whose quanxian text must be in
        ' bxt before qx查看表 runs.
        If bxmoban.qx有权追踪所有系统内置表(bJLMoBanRow) = False Then
            bxmoban.bxt.GText = mobanRW("quanxian").ToString
            If bxmoban.qx查看表(mobanRW) = True Then
                boo浏览权限 = True
            End If
        Else
            boo浏览权限 = True
        End If
        If boo浏览权限 = False Then
            MsgBox("你没有权限进行此项操作", MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If
        ' Three cases: a bid and a condition open the stored sub-table data, a bid alone opens the
        ' bare template, and anything else is refused.
        If mobanBid <> "" And TiaoJian <> "" Then
            ' Redraw stays off while the data loads; the error exit and the success path both turn
            ' it back on.
            Grid1.AutoRedraw = False
            Dim ts As String = bxmoban.Opensj显示数据打开(mobanBid, TiaoJian, Grid1)
            If ts <> "" Then
                MsgBox(ts, MsgBoxStyle.Exclamation, "提示")
                Grid1.AutoRedraw = True
                Exit Sub
            End If
            ' The condition is stored only after a successful load, and the loaded cells are then
            ' locked.
            bLiuLan浏览表的条件 = TiaoJian
            grid锁定(Grid1)
            标记外表取数单元格ToolStripMenuItem_Click(Nothing, Nothing)
            Grid3.Visible = False
            ' The sub-table row gives the status and editor name shown in the labels and the
            ' caption.
            Dim ziBRW As DataRow = bxmoban.Getzibiaorow(mobanBid, TiaoJian)
            Label2.Text = "当前显示：子表数据,状态为""" & ziBRW("ZhuangTai").ToString & """  制表：" & ziBRW("XiuGairenName").ToString

            Label3.Text = "状态：" & ziBRW("ZhuangTai").ToString
            Me.Text = ziBRW("name").ToString & " (浏览模式)"
            ' The history gets the key "bid|condition", e.g. "X|T1", under the page shown before;
            ' bx记录当前名称 moves to the new page only afterwards, so this must stay before that line.
            If change改历史 = True Then
                Me.lishi浏览历史(bx记录当前名称, 前进or退.前) = mobanBid & "|" & TiaoJian
            End If
            Grid1.Refresh()
            Grid1.AutoRedraw = True
            选择指定的单元格(选择单元格, mobanRW("bieMingAll").ToString)
            bx记录当前名称 = mobanBid & "|" & TiaoJian
        ElseIf mobanBid <> "" And TiaoJian = "" Then
            ' A template-only open stores an empty condition, and its history key ends in a bar,
            ' e.g. "X|".
            Dim ts As String = bxmoban.Open只打开模板(mobanBid, Grid1)
            If ts <> "" Then
                MsgBox(ts, MsgBoxStyle.Exclamation, "提示")
                Grid1.AutoRedraw = True
                Exit Sub
            End If
            If mobanRW Is Nothing Then
                mobanRW = bxmoban.GetMoBanRow(mobanBid, "")
                If mobanRW Is Nothing Then
                    MsgBox("模板文件已不存在", MsgBoxStyle.OkOnly, "提示")
                    Exit Sub
                End If
            End If

            bLiuLan浏览表的条件 = ""
            标记外表取数单元格ToolStripMenuItem_Click(Nothing, Nothing)
            Grid3.Visible = False


            Dim hangR As DataRow = mobanRW
            Label2.Text = "当前显示：模板数据  制表：" & byhlei.GetNameforBid(hangR("Chuangjianren").ToString)
            Label3.Text = "状态：模板"
            Me.Text = hangR("bianhao").ToString & " " & hangR("name").ToString & " (浏览模式)"
            grid锁定(Grid1)
            If change改历史 = True Then
                Me.lishi浏览历史(bx记录当前名称, 前进or退.前) = mobanBid & "|" & TiaoJian
            End If

            Grid1.Refresh()
            Grid1.AutoRedraw = True
            选择指定的单元格(选择单元格, mobanRW("bieMingAll").ToString)
            bx记录当前名称 = mobanBid & "|" & TiaoJian
        Else
            Grid1.AutoRedraw = True
            MsgBox("地址无效，不可以打开", MsgBoxStyle.OkOnly, "提示")
        End If

    End Sub

    ''' <summary>
    ''' Selects the cell named by 选择单元格 and restarts Timer1 with its count at zero; an empty name
    ''' does nothing, and a cell outside the grid is skipped.
    ''' </summary>
    Private Sub 选择指定的单元格(ByVal 选择单元格 As String, ByVal 别名 As String)
        If 选择单元格 <> "" Then
            Dim c As Integer, r As Integer
            ' A valid cell address takes its two numbers from getRC; anything else is treated as
            ' an alias.
            If bb.jiance单元格名称检测(选择单元格) = True Then '检测不是别名
                c = bb.getRC(选择单元格, 1)
                r = bb.getRC(选择单元格, 2)
                ' The first number is checked against Rows and the second against Cols, matching
                ' their use as row and column in Range.
                If c < Grid1.Rows And r < Grid1.Cols Then
                    Grid1.Range(c, r, c, r).SelectCells()
                    Timer1次数 = 0
                    Timer1.Enabled = True
                End If
            Else '检测别名
                ' The alias list is the template's bieMingAll text, parsed with the same
                ' separators as the chart settings.
                Dim xx As New TextSet.XMLfast类似(别名, "|<|>|#|;", "|#>>")
                Dim str As String = xx.SetOrGet属性("", 选择单元格, True)
                If str <> "" Then
                    ' The stored value holds both numbers on either side of the bar GetGangText树杠
                    ' splits on; Val turns a missing or non-numeric part into 0, which the > 0
                    ' checks reject.
                    c = Val(gllei.ts.GetGangText树杠(str, TextSet.TextSet.Gang树杠前后.树杠前))
                    r = Val(gllei.ts.GetGangText树杠(str, TextSet.TextSet.Gang树杠前后.树杠后))
                    If c < Grid1.Rows And r < Grid1.Cols And c > 0 And r > 0 Then
                        Grid1.Range(c, r, c, r).SelectCells()
                        Timer1次数 = 0
                        Timer1.Enabled = True
                    End If
                End If
            End If
        End If
    End Sub
#End Region
#Region "浏览模式主窗体事件"
    Private Sub Grid1_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid1.KeyDown
        If bMoShi模式为浏览 = False Then
            Select Case e.KeyCode
                Case Keys.Delete
                    ' Delete does nothing on a locked grid; while the cell editor is open it
                    ' leaves the key to the editor and also skips the Ctrl shortcuts below.
                    If Grid1.Locked = True Then
                        Exit Select
                    End If
                    If Grid1.EditorVisible = True Then '在编辑的时候按删除按纽
                        Exit Sub
                    End If
                    选择的内容ToolStripMenuItem_Click(Sender, e)
                Case Keys.Enter '回车键
                    ' Enter ends cell-name picking: the flag is cleared, the insert block is
                    ' lifted and the cell at bJLWeiR, bJLWeic is recalculated.
                    If bJLQu单元名 = True Then
                        bJLQu单元名 = False
                        chru插入屏蔽(False)
                        GridCellChange(bJLWeiR, bJLWeic)
                    End If
                Case Keys.Escape
                    ' Escape drops the edit and pick flags and puts back the text and tag saved in
                    ' bJL原 and bJL原tag, with bxg raised around the writes as getshow does.
                    bJLXiuGaiGell = False
                    bJLQu单元名 = False
                    chru插入屏蔽(False)
                    If bJLWeiR > 0 And bJLWeic > 0 Then
                        bxg = True
                        Grid1.Cell(bJLWeiR, bJLWeic).Text = bJL原
                        Grid1.Cell(bJLWeiR, bJLWeic).Tag = bJL原tag
                        bxg = False
                    End If
            End Select
            ' Ctrl+V is marked handled so the key goes no further, and the paste runs through the
            ' menu handler.
            If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
                e.Handled = True
                粘贴ToolStripMenuItem_Click(Sender, e)
            End If
            If e.Modifiers = Keys.Control And e.KeyCode = Keys.C Then
                复制ToolStripMenuItem_Click(Sender, e)
            End If
            If e.Modifiers = Keys.Control And e.KeyCode = Keys.D Then
                Byy引用格显示()
            End If
            If e.KeyCode = Keys.F2 Then
                ' Timer3 is started only while bJLNow自动取名 is False.
                If bJLNow自动取名 = False Then
                    Timer3.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub ShowTab_RegionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.RegionChanged
    End Sub
    Private Sub ShowTab_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The grid first takes the whole client area; its top and height are then cut down for the
        ' bars above and below it.
        Grid1.Size = Me.ClientSize
        Grid1.Left = 1
        Grid1.Top = MenuStrip1.Height + TextBox1.Height + 3 + Label1.Height + ToolStrip1.Height + Label2.Height
        Button1.Top = ToolStrip1.Top + ToolStrip1.Height
        Button2.Top = ToolStrip1.Top + ToolStrip1.Height
        TextBox1.Top = ToolStrip1.Top + ToolStrip1.Height

        PictureBox1.Top = TextBox1.Top + TextBox1.Height + 1
        Label2.Top = PictureBox1.Top + (PictureBox1.Height - Label2.Height)
        Grid1.Height = Grid1.Height - TextBox1.Height - 4 - Label1.Height * 4 - 2 - ToolStrip1.Height - Label2.Height
        ' This width uses Button2's old position; it is computed again at the end, once Button1
        ' and Button2 have moved.
        TextBox1.Width = ClientSize.Width - Button2.Left - Button2.Width - 1
        TextBox1.Left = Button2.Left + Button2.Width
        ' Browse mode puts Panel1 across the top and Label2 under Button4, and lets the grid fill
        ' what is left, overriding the top and height set above.
        If bMoShi模式为浏览 Then
            Label2.Top = Button4.Top + Button4.Height + 2
            Panel1.Top = 1
            Panel1.Left = 1
            Panel1.Width = Me.ClientSize.Width
            Grid1.Top = Label2.Top + Label2.Height + 1
            Grid1.Height = Me.ClientSize.Height - Panel1.Height - Label2.Height - 7
        End If
        Label1.Top = Grid1.Top + Grid1.Height + 1
        PictureBox1.Left = 3
        Label1.Left = 10
        Label2.Left = PictureBox1.Width + PictureBox1.Left + 1
        TextBox2.Top = ToolStrip1.Top + ToolStrip1.Height '命令条下
        TextBox2.Left = 1
        Button1.Left = TextBox2.Left + TextBox2.Width
        Button2.Left = Button1.Left + Button1.Width
        ' The edit bar is placed for the last time, now that Button1 and Button2 have their new
        ' lefts, and it stretches to the right edge.
        TextBox1.Left = Button2.Left + Button2.Width
        TextBox1.Width = Me.ClientSize.Width - TextBox1.Left

        ' TextBox3 and Label3 are right-aligned on the rows of Label1 and Label2.
        TextBox3.Top = Label1.Top
        TextBox3.Left = Me.ClientSize.Width - TextBox3.Width - 3
        Label3.Top = Label2.Top
        Label3.Left = Me.ClientSize.Width - Label3.Width - 5
    End Sub

#End Region

#Region "窗体属性_浏览"
    ''' <summary>
    ''' Fills Grid1 from the sub-table of gbtabNamebid for condition bJLTiaoJian: saved values plus
    ''' their formulas when the version allows, or else only the current user's own formulas.
    ''' </summary>
    Private Sub getshow()
        ' Any failing step, such as a stored row or column outside the grid, is skipped, and the
        ' load goes on with the next statement.
        On Error Resume Next
        Dim ZiBiaoName As String = GetBaoBiaoShuJuName(gbtabNamebid)

        bxg = True
        Dim dt子 As New DataTable
        ' Value rows have GongShi null; quotes in the bid and condition are doubled for the SQL
        ' literals.
        dt子 = gllei.GetDataTable("select row,col,text,tag from  " & ZiBiaoName & "  where  baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "' and tiaoJian='" & Replace(bJLTiaoJian, "'", "''") & "' and GongShi is null")
        ' An empty savefanwei means every stored cell is restored; otherwise it lists the ranges
        ' whose cells are restored.
        Dim bName As String = bJLMoBanRow("savefanwei").ToString

        Dim Boo要保存公式 As Boolean = False
        ' Saved formulas load only when the sub-table's filebanben equals the template's; a
        ' mismatch warns if values exist, and an empty sub-table version never loads formulas.
        If bZiBiaoRow("filebanben").ToString <> "" Then
            If bZiBiaoRow("filebanben").ToString <> bJLMoBanRow("filebanben").ToString Then
                Boo要保存公式 = False
                If dt子.Rows.Count > 0 Then
                    MsgBox("模板文件发生了改变，对用户保存于子表的公式将不进行加载，一些公式可能要重设置。防止模板改变影响到公式，你可以将重要公式设入""我的公式""中！", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "提示")
                End If

            Else
                Boo要保存公式 = True
            End If
        Else
            Boo要保存公式 = False
        End If

        If Boo要保存公式 = True Then
            ' Even a matching version loads no formulas without the save-formula right.
            If bxmoban.qx保存公式权(bJLMoBanRow) = False Then
                Boo要保存公式 = False
            End If
        End If

        Dim dtR As New DataTable
        ' dtR holds the rows whose GongShi is the current user, for any condition; it is applied
        ' only when the sub-table has no value rows, and it sets tags only.
        dtR = gllei.GetDataTable("select row,col,tag from  " & ZiBiaoName & "  where baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "' and GongShi='" & Replace(gllei.gShezhi公设置.G_yonghu, "'", "''") & "'")
        If dtR.Rows.Count > 0 And dt子.Rows.Count = 0 Then

            If bName = "" Then '运行全部
                For i As Integer = 0 To dtR.Rows.Count - 1
                    Grid1.Cell(Val(dtR.Rows(i)("row").ToString), Val(dtR.Rows(i)("col").ToString)).Tag = dtR.Rows(i)("tag").ToString
                Next
            Else '无全部
                Dim dq As New MoBanAndZiBiao
                ' Each listed range is split into bounds, and a stored cell is applied only inside
                ' them: with rows 2 to 6 and columns 2 to 4, a cell at row 3, column 5 is skipped.
                For j As Integer = 1 To gllei.ts.ZuShu(bName)
                    Dim fw As New MoBanAndZiBiao.fanwei
                    fw.row1 = bb.Getfanweizhi范围号(gllei.ts.QuShu(bName, j), yonghubaobiao.Selecton.row1)
                    fw.row2 = bb.Getfanweizhi范围号(gllei.ts.QuShu(bName, j), yonghubaobiao.Selecton.row2)
                    fw.col1 = bb.Getfanweizhi范围号(gllei.ts.QuShu(bName, j), yonghubaobiao.Selecton.col1)
                    fw.col2 = bb.Getfanweizhi范围号(gllei.ts.QuShu(bName, j), yonghubaobiao.Selecton.col2)
                    For i As Integer = 0 To dtR.Rows.Count - 1
                        If Val(dtR.Rows(i)("row").ToString) >= fw.row1 And Val(dtR.Rows(i)("row").ToString) <= fw.row2 Then
                            If Val(dtR.Rows(i)("col").ToString) >= fw.col1 And Val(dtR.Rows(i)("col").ToString) <= fw.col2 Then
                                Grid1.Cell(Val(dtR.Rows(i)("row").ToString), Val(dtR.Rows(i)("col").ToString)).Tag = dtR.Rows(i)("tag").ToString
                            End If
                        End If
                    Next
                Next
            End If
        End If
        If dt子.Rows.Count > 0 Then
            If bName = "" Then '运行全部
                For i As Integer = 0 To dt子.Rows.Count - 1
                    ' Text is always restored; the tag follows only when formulas may be loaded.
                    Grid1.Cell(Val(dt子.Rows(i)("row").ToString), Val(dt子.Rows(i)("col").ToString)).Text = dt子.Rows(i)("text").ToString
                    If Boo要保存公式 = True Then
                        Grid1.Cell(Val(dt子.Rows(i)("row").ToString), Val(dt子.Rows(i)("col").ToString)).Tag = dt子.Rows(i)("tag").ToString
                    End If
                Next
            Else '无全部
                Dim dq As New MoBanAndZiBiao
                For j As Integer = 1 To gllei.ts.ZuShu(bName)
                    Dim fw As New MoBanAndZiBiao.fanwei
                    fw.row1 = bb.Getfanweizhi范围号(gllei.ts.QuShu(bName, j), yonghubaobiao.Selecton.row1)
                    fw.row2 = bb.Getfanweizhi范围号(gllei.ts.QuShu(bName, j), yonghubaobiao.Selecton.row2)
                    fw.col1 = bb.Getfanweizhi范围号(gllei.ts.QuShu(bName, j), yonghubaobiao.Selecton.col1)
                    fw.col2 = bb.Getfanweizhi范围号(gllei.ts.QuShu(bName, j), yonghubaobiao.Selecton.col2)
                    For i As Integer = 0 To dt子.Rows.Count - 1
                        If Val(dt子.Rows(i)("row").ToString) >= fw.row1 And Val(dt子.Rows(i)("row").ToString) <= fw.row2 Then
                            If Val(dt子.Rows(i)("col").ToString) >= fw.col1 And Val(dt子.Rows(i)("col").ToString) <= fw.col2 Then
                                Grid1.Cell(Val(dt子.Rows(i)("row").ToString), Val(dt子.Rows(i)("col").ToString)).Text = dt子.Rows(i)("text").ToString
                                If Boo要保存公式 = True Then
                                    Grid1.Cell(Val(dt子.Rows(i)("row").ToString), Val(dt子.Rows(i)("col").ToString)).Tag = dt子.Rows(i)("tag").ToString
                                End If
                            End If
                        End If

                    Next
                Next
            End If
        End If
        bxg = False
    End Sub
    ''' <summary>
    ''' Reads or writes one column of the BaoBiaoName row of gbtabNamebid; the setter mirrors the
    ''' value into bJLMoBanRow, with DBNull there for an empty value, and does nothing when the row
    ''' is missing.
    ''' </summary>
    Private Property GetTabLie(ByVal lei As String) As String
        Get
            Dim s As New gl.shuju数据控制
            s.Begin("BaoBiaoName", "bid='" & Replace(gbtabNamebid, "'", "''") & "'")
            Return s.row(lei)
        End Get
        Set(ByVal Value As String)
            Dim s As New gl.shuju数据控制
            s.Begin("BaoBiaoName", "bid='" & Replace(gbtabNamebid, "'", "''") & "'")
            If s.re.Tables("b").Rows.Count > 0 Then
                s.row(lei) = Value
                s.update()
                If Value <> "" Then
                    bJLMoBanRow(lei) = Value
                Else
                    bJLMoBanRow(lei) = System.DBNull.Value
                End If
            End If
        End Set
    End Property
#End Region

#Region "窗体事件_浏览"
    Private Sub 刷新ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 刷新ToolStripMenuItem.Click
        ' Calls New2 with the current template bid, the current condition and an empty third
        ' value, then open, to show the page again.
        New2(gbtabNamebid, bJLTiaoJian, "")
        open()
        Me.UseWaitCursor = False

    End Sub

    Private Sub 保存为格式ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 保存为格式ToolStripMenuItem.Click
        Dim boo As Boolean

        ' Either the format-edit right or the direct-save right is enough; without both, boo stays
        ' False and nothing is saved.
        If bxmoban.qx可以修改本模板格式(bJLMoBanRow) = True Then
            boo = True
        Else
            If bxmoban.qx可以直接保存模板(bJLMoBanRow) = True Then
                boo = True
            Else
                MsgBox("你没有权对该表的模板进行修改或保存！", MsgBoxStyle.OkOnly, "提示")
            End If
        End If
        If boo = True Then
            ' The grid is written to bxlujing as <bid>.flx and then stored into the file record
            ' named by the template's filebid; with no filebid, only the local file is written.
            Grid1.SaveFile(bxlujing & gbtabNamebid & ".flx")
            Dim file As New easyFileSave
            Dim mobabFileBid As String = bJLMoBanRow("filebid").ToString
            If mobabFileBid <> "" Then
                Dim fileBid As String = file.saveAddOrEditFile(bxlujing & gbtabNamebid & ".flx", mobabFileBid, "", "", "", True)
                ' The record updates below run only when saveAddOrEditFile returns an empty
                ' string.
                If fileBid = "" Then
                    ' A new filebanben makes getshow see a version mismatch for sub-tables saved
                    ' under the old format, so their formulas stop loading.
                    Dim banben As String = gllei.ts.GetRnd生成随机字符(Now.Date, 6, "0", "")
                    Dim bieming As String = GetAndSet别名togrid
                    Dim s As New gl.shuju数据控制
                    s.Begin("BaoBiaoName", "bid='" & Replace(gbtabNamebid, "'", "''") & "' and Zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "'")
                    If s.re.Tables("b").Rows.Count > 0 Then
                        ' Each column is written to the table and mirrored into bJLMoBanRow, with
                        ' DBNull there for an empty value.
                        s.row("filebanben") = banben
                        If banben <> "" Then
                            bJLMoBanRow("filebanben") = banben
                        Else
                            bJLMoBanRow("filebanben") = System.DBNull.Value
                        End If
                        s.row("bieMingAll") = bieming
                        If bieming <> "" Then
                            bJLMoBanRow("bieMingAll") = bieming
                        Else
                            bJLMoBanRow("bieMingAll") = System.DBNull.Value
                        End If
                        s.row("TuBiaoXingXi") = bTuBiaoSet图表设置
                        If bTuBiaoSet图表设置 <> "" Then
                            bJLMoBanRow("TuBiaoXingXi") = bTuBiaoSet图表设置
                        Else
                            bJLMoBanRow("TuBiaoXingXi") = System.DBNull.Value
                        End If
                        s.row("findget") = bJLMoBanRow("findget").ToString
                        ' A failed date only warns; the other columns are still saved.
                        Try
                            s.row("editdate") = gllei.ts.DateToZhengChang得到正常日期(Date.Now, "时间")
                        Catch ex As Exception
                            MsgBox("日期没有保存成功", MsgBoxStyle.Information, "提示")
                        End Try

                        s.row("editEndRen") = gllei.gShezhi公设置.G_yonghu
                        s.update()
                    End If
                    Label1.Text = "格式已保存"
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works in edit mode only: the edit bar shows the selected cell's tag when it has one, or else
    ''' its text, the alias bar shows the same cell of Grid记录别名, and both bars are read-only on a
    ''' locked cell.
    ''' </summary>
    Private Sub TextShow()
        If bMoShi模式为浏览 = False Then
            If Grid1.Selection.FirstRow > 0 And Grid1.Selection.FirstCol > 0 Then
                If Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag <> "" Then
                    TextBox1.Text = Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag
                Else
                    TextBox1.Text = Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Text
                End If
                TextBox2.Text = Grid记录别名.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Text
                If Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Locked = True Then
                    TextBox1.ReadOnly = True
                    TextBox2.ReadOnly = True
                Else
                    TextBox1.ReadOnly = False
                    TextBox2.ReadOnly = False
                End If
            Else
                TextBox1.Text = ""
            End If
        End If
    End Sub

    Private Sub 删除行ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 删除行ToolStripMenuItem.Click
        If MsgBox("删除""行""操作，同时会对子表中的行数据进行删除，而且将不可以恢复，是否继续？", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "提示") = MsgBoxResult.No Then
            Exit Sub
        End If
        If Grid1.Selection.FirstRow > 0 Then
            Dim ZiBiaoName As String = GetBaoBiaoShuJuName(gbtabNamebid)
            ' The delete runs only while the mode item's caption differs from 格式修改模式.
            If 格式修改模式ToolStripMenuItem1.Text <> "格式修改模式" Then
                ' The bounds are saved before the rows go, since the selection changes afterwards;
                ' rows 5 to 7 give di = 3.
                Dim r1 As Integer = Grid1.Selection.FirstRow
                Dim r2 As Integer = Grid1.Selection.LastRow
                Dim c1 As Integer = Grid1.Selection.FirstCol
                Dim c2 As Integer = Grid1.Selection.LastCol
                Dim di As Integer = r2 - r1 + 1
                ' Formulas are adjusted for the removal before the rows are deleted.
                bb.grid表格操作改公式(yonghubaobiao.grid操作.删除行, Grid1)
                ' The alias grid gets the same selection, so its rows are deleted in step with
                ' Grid1's.
                Grid记录别名.Range(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol, Grid1.Selection.LastRow, Grid1.Selection.LastCol).SelectCells()
                bJLWeiR = 0
                Grid1.Selection.DeleteByRow()
                TextShow()
                Grid记录别名.Selection.DeleteByRow()


                lie行列名(True)

                ' The sub-table follows the grid for every condition: rows r1 to r2 are deleted
                ' and later rows move up by di, so with rows 5 to 7 removed, row 10 becomes row 7.
                gllei.SQLdel("delete  " & ZiBiaoName & "   where baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "' and  row >=" & Str(r1) & " and   row <=" & Str(r2))
                gllei.UpDatadata("update  " & ZiBiaoName & "  set row= row - " & Str(di) & " where baobiaoBid='" & Replace(gbtabNamebid, "'", "''") & "' and row >" & Str(r1))
                ' The table is recalculated, and then the format save runs through the same rights
                ' check and version change as the menu item.
                bb.sj计算表格(Grid1, True, yonghubaobiao.GetTabCell取值的方法.d单格)
                保存为格式ToolStripMenuItem_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub 格式修改模式ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
#End Region

End Class
